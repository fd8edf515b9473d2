' Starts the program's own main window in this process, as modStart.Main does, on a settings file
' and a Cacls store of the test's own.
Imports MiviRio

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Each test starts its own main window; this closes it.</summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Global.MiviRio.My.MyProject.Forms.frmMain = Nothing
    End Sub
End Class

Friend Module Program
    Friend ReadOnly Property Main As frmMain
        Get
            Return Global.MiviRio.My.MyProject.Forms.frmMain
        End Get
    End Property

    ''' <summary>A new empty folder for one test; the settings file and the Cacls store live in it.</summary>
    Friend Function NewWorkDir() As String
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "мивирио-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(sDir)
        gsAppDir = sDir
        gsAppVer = "1.05"
        gbIni = True
        gsFileINI = Path.Combine(sDir, "MiviRio.ini")
        gffnMiviRio = Path.Combine(sDir, "MiviRio.txt")
        Environment.SetEnvironmentVariable("CACLS_STORE", Path.Combine(sDir, "cacls.store"))
        Return sDir
    End Function

    ''' <summary>Makes the folders (and the files, "name" = "folder/file") below sTopDir.</summary>
    Friend Function NewTree(ByVal sTopDir As String, ByVal ParamArray sItems() As String) As String
        Directory.CreateDirectory(sTopDir)
        For Each sItem As String In sItems
            Dim sPath As String = Path.Combine(sTopDir, sItem)
            If Path.HasExtension(sPath) OrElse sItem.EndsWith("!") Then
                sPath = sPath.TrimEnd("!"c)
                Directory.CreateDirectory(Path.GetDirectoryName(sPath))
                File.WriteAllText(sPath, sItem)
            Else
                Directory.CreateDirectory(sPath)
            End If
        Next
        Return sTopDir
    End Function

    ''' <summary>Opens the main window with sFolder on the command line, as Main does.</summary>
    Friend Function Start(Optional ByVal sFolder As String = "") As frmMain
        Global.MiviRio.My.MyProject.Forms.frmMain = Nothing
        gsCmdArg = sFolder
        Main.Show()
        Application.DoEvents()
        Return Main
    End Function

    ''' <summary>Runs the action and returns the text of the message box it shows ("" when none), closing it.</summary>
    Friend Function MessageOf(ByVal oAction As Action) As String
        Dim sText As String = ""
        Dim oTimer As New Timer With {.Interval = 100}
        AddHandler oTimer.Tick, Sub()
                                    For Each oForm As Form In Application.OpenForms
                                        If oForm.GetType.Name <> "MessageBoxForm" Then Continue For
                                        sText = CStr(oForm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(oForm))
                                        oForm.Close()
                                        Exit For
                                    Next
                                End Sub
        oTimer.Start()
        oAction()
        oTimer.Stop()
        Return sText
    End Function

    ''' <summary>What the Cacls stand-in lists for sPath (with /T, the tree), with paths shown from sPath on.</summary>
    Friend Function Cacls(ByVal sPath As String, Optional ByVal sArgs As String = "/C") As String
        Dim oInfo As New Diagnostics.ProcessStartInfo("Cacls.exe", """" & sPath & """ " & sArgs) With {
            .UseShellExecute = False, .RedirectStandardOutput = True,
            .StandardOutputEncoding = Text.Encoding.GetEncoding(866)}
        Using oProcess As Diagnostics.Process = Diagnostics.Process.Start(oInfo)
            Return oProcess.StandardOutput.ReadToEnd
        End Using
    End Function

    ''' <summary>Checks the tree node of sPath and the account sName, as a user does, and presses the button.</summary>
    Friend Sub PressRight(ByVal f As frmMain, ByVal sName As String, ByVal sPath As String, ByVal oButton As Button)
        For Each oItem As ListViewItem In f.lvRdn0.Items
            oItem.Checked = (oItem.Name = sName)
        Next
        f.tvFolds.Nodes.Find(sPath, True)(0).Checked = True
        oButton.PerformClick()
    End Sub
End Module
