' Starts the program's own main window in this process, as modStart.Main does, on a settings file
' and a Cacls store of the test's own.
Imports MiviRio

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Program
    Friend ReadOnly Property Main As frmMain
        Get
            Return Global.MiviRio.My.MyProject.Forms.frmMain
        End Get
    End Property

    ''' <summary>A new empty folder for one test; the settings file and the Cacls store live in it.</summary>
    Friend Function NewWorkDir() As String
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "mivirio-" & Guid.NewGuid.ToString("N"))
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
End Module
