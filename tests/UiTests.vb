Imports MiviRio

Public Class UiTests
    Inherits FormTest

    <Fact>
    Public Sub RecentFoldersArePickedAndRemovedButTheLastStays()
        Dim sWork As String = NewWorkDir()
        Dim sTopDir As String = NewTree(Path.Combine(sWork, "Top"), "Inner")
        Dim f As frmMain = Start(sTopDir)
        ' Opening Top makes it the first recent folder, with the work folder after it.
        Assert.Equal({sTopDir, sWork}, f.cboLastDir.Items.Cast(Of String))

        ' Typing text that matches no entry, here the work path short by one character, opens
        ' nothing.
        f.cboLastDir.Text = sWork.Substring(0, sWork.Length - 1)
        Assert.Equal("Top", f.lblTopFolder.Text)
        f.cboLastDir.SelectedIndex = 1
        Assert.Equal(Path.GetFileName(sWork), f.lblTopFolder.Text)
        Assert.Equal(sWork, f.tvFolds.Nodes(0).Name)
        ' Picking the second entry opens it and moves it to the front, so Top slides to slot 1.
        Assert.Equal(sTopDir, oSett.GetSett("LastDir1", ""))

        ' Deleting removes the open folder from the list and reopens the one now first.
        f.btnLastDirDel.PerformClick()
        Assert.Equal({sTopDir}, f.cboLastDir.Items.Cast(Of String))
        Assert.Equal("Top", f.lblTopFolder.Text)
        ' The last folder cannot be deleted; slot 1 is saved empty, and a restart shows only Top.
        f.btnLastDirDel.PerformClick()
        Assert.Equal({sTopDir}, f.cboLastDir.Items.Cast(Of String))
        Assert.Equal("", oSett.GetSett("LastDir1", "x"))
        Assert.Equal({sTopDir}, Start().cboLastDir.Items.Cast(Of String))

        ' An unset slot is passed over when later repeats are blanked.
        Dim sSlots() As String = {sTopDir, Nothing, sTopDir.ToUpper}
        ' Repeats match without regard to case, so the upper-case copy is blanked to an empty
        ' string while the unset slot stays Nothing.
        Call New clsComboBoxList().RemoveRepeatItems(sSlots)
        Assert.Equal({sTopDir, Nothing, ""}, sSlots)
    End Sub

    <Fact>
    Public Sub InventorToggleRelistsAndIsKept()
        Dim sTopDir As String = NewTree(Path.Combine(NewWorkDir(), "Top"), "Gear/Gear.ipj", "Plain")
        Dim f As frmMain = Start(sTopDir)
        Assert.Equal(2, f.tvFolds.Nodes(0).Nodes.Count)

        ' Changing the box relists the folders at once and saves the choice as 1 or 0.
        f.chkOnlyFoldsAI.CheckState = CheckState.Checked
        Assert.Equal(1, f.tvFolds.Nodes(0).Nodes.Count)
        Assert.Equal("1", oSett.GetSett("OnlyFoldsAI", ""))
        ' Start makes a new main window, so the steps after it reach that window through Main, not
        ' f.
        Assert.Equal(1, Start(sTopDir).tvFolds.Nodes(0).Nodes.Count)
        Main.chkOnlyFoldsAI.CheckState = CheckState.Unchecked
        Assert.Equal(2, Main.tvFolds.Nodes(0).Nodes.Count)
        Assert.Equal("0", oSett.GetSett("OnlyFoldsAI", ""))
    End Sub

    <Fact>
    Public Sub ViewMenuItemsMoveTheirControls()
        NewWorkDir()
        Dim f As frmMain = Start()
        Dim oPairs As New List(Of Tuple(Of ToolStripMenuItem, RadioButton)) From {
            Tuple.Create(f.mnuShowUsersAll, f.rbShowUsersAll),
            Tuple.Create(f.mnuShowFoldersPerm, f.rbShowFoldersPerm), Tuple.Create(f.mnuShowFoldersAll, f.rbShowFoldersAll),
            Tuple.Create(f.mnuShowFilesPerm, f.rbShowFilesPerm), Tuple.Create(f.mnuShowFilesAll, f.rbShowFilesAll),
            Tuple.Create(f.mnuShowFilesFromCurDir, f.rbCurDir), Tuple.Create(f.mnuShowFilesFromAllSubDir, f.rbAllSubDir),
            Tuple.Create(f.mnuViewModeFiles, f.rbModeFoldsAndFiles)}
        ' Each menu item must check both its radio button and itself.
        For Each oPair In oPairs
            oPair.Item1.PerformClick()
            Assert.True(oPair.Item2.Checked, oPair.Item1.Name)
            Assert.True(oPair.Item1.Checked, oPair.Item1.Name)
        Next
        ' Both settings are 1 because the all-subfolders and all-folders items are clicked after
        ' their counterparts.
        Assert.Equal("1", oSett.GetSett("ViewFilesInSubfolders", ""))
        Assert.Equal("1", oSett.GetSett("ShowAllFolds", ""))

        f.mnuShowFiles.PerformClick()
        Assert.False(f.chkShowFiles.Checked)
        ' Hiding files disables the choice between files with rights and all files.
        Assert.False(f.mnuShowFilesPermOrAll.Enabled)
        f.mnuShowFiles.PerformClick()
        Assert.True(f.chkShowFiles.Checked)

        f.mnuShowUsersAttr.PerformClick()
        ' Each click flips the item, and the attribute fields follow its check.
        Assert.Equal(f.mnuShowUsersAttr.Checked, f.txtFamily.Visible)
        f.mnuShowUsersAttr.PerformClick()
        Assert.Equal(f.mnuShowUsersAttr.Checked, f.txtTelephone.Visible)
    End Sub

    <Fact>
    Public Sub WindowPlaceIsSavedAndReadBack()
        NewWorkDir()
        Dim f As frmMain = Start()
        f.Location = New Drawing.Point(33, 44)
        ' Moving the window saves left, top, width and height at once, here 33,44 and the current
        ' size.
        Assert.Equal("33,44," & f.Width & "," & f.Height, oSett.GetSett("WindowSize", ""))

        ' A new window takes its place from that setting.
        Assert.Equal(New Drawing.Point(33, 44), Start().Location)
    End Sub

    <Fact>
    Public Sub CopyKeepsTheTreeAndItsRights()
        Dim sWork As String = NewWorkDir()
        Dim sFrom As String = NewTree(Path.Combine(sWork, "From"), "Sub One/Deep", "Sub One/a.txt", "Проект/план.doc", "noext!")
        ' With /T, Everyone:W is set on Sub One, Deep and a.txt alike.
        Cacls(Path.Combine(sFrom, "Sub One"), "/T /E /C /P Everyone:W")
        ' ivanov has no domain, so Cacls stores it with this machine's domain.
        Cacls(Path.Combine(sFrom, "Проект", "план.doc"), "/E /C /P ivanov:C")
        Cacls(Path.Combine(sFrom, "noext"), "/E /C /P Everyone:N")
        ' The copy form writes to the main window's status label, so the main window is opened
        ' first.
        Start(sFrom)
        ' Neither the destination nor its parent exists yet.
        Dim sTo As String = Path.Combine(sWork, "To", "Copy")
        Dim oCopy As New frmCopy
        oCopy.Show()
        oCopy.txtFrom.Text = sFrom
        oCopy.txtTo.Text = sTo

        oCopy.btnCopy.PerformClick()

        Assert.True(File.Exists(Path.Combine(sTo, "Проект", "план.doc")))
        Assert.True(Directory.Exists(Path.Combine(sTo, "Sub One", "Deep")))
        ' The listings are compared with the roots cut out, so each path must have the same
        ' accounts, rights and order.
        Assert.Equal(Listing(sFrom), Listing(sTo))
        oCopy.txtFrom.Text = Path.Combine(sWork, "None")
        ' A missing source is reported, and the click ends before the copy call.
        Assert.StartsWith("Путь не найден", MessageOf(Sub() oCopy.btnCopy.PerformClick()))
        oCopy.Close()
    End Sub

    Private Shared Function Listing(ByVal sTopDir As String) As String()
        ' Continuation lines are indented by the path's length plus one, which differs between the
        ' two roots, so each line is trimmed after the root is removed.
        Return Array.ConvertAll(Cacls(sTopDir, "/T /C").Replace(sTopDir, "").Split({vbCrLf}, StringSplitOptions.None), Function(s) s.Trim)
    End Function

    <Fact>
    Public Sub ManualMissingIsReported()
        Dim sWork As String = NewWorkDir()
        Dim f As frmMain = Start()
        ' The manual is looked for in the program folder, which NewWorkDir set to the work folder.
        Assert.Equal("Не найден файл" & vbCrLf & Path.Combine(sWork, "MiviRio.htm"), MessageOf(Sub() f.mnuHelpMan.PerformClick()))
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(frmMain).Assembly.Location), "MiviRio.htm"), Path.Combine(sWork, "MiviRio.htm"))
        ' Once the file is there, no message box appears.
        Assert.Equal("", MessageOf(Sub() f.mnuHelpMan.PerformClick()))
    End Sub

    <Fact>
    Public Sub GridLinesOptionIsAppliedAndKept()
        NewWorkDir()
        Start()
        Dim oOptions As New frmOptions
        oOptions.Show()
        oOptions.chkShowGrid.Checked = True
        oOptions.btnOK.PerformClick()

        ' OK applies grid lines to the open main window, and a restart keeps them.
        Assert.True(Main.lvFiles.GridLines)
        Assert.True(Start().lvFiles.GridLines)
    End Sub

    <Fact>
    Public Sub MenuEntryOptionRegistersTheQuotedProgramPath()
        NewWorkDir()
        Start()
        gbIni = False
        ' The program path holds a space, so the registered command must quote it.
        gsAppPath = Path.Combine(gsAppDir, "Мои программы", "MiviRio.exe")
        Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("Folder\shell").Close()
        Dim oOptions As New frmOptions
        oOptions.Show()
        oOptions.chkRunFromMenu.Checked = True
        oOptions.btnOK.PerformClick()

        Using oKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("Folder\shell\MiviRio\Command")
            Assert.Equal("""" & gsAppPath & """ %1", oKey.GetValue(""))
        End Using
        Assert.True(IsRunPravdosFromContextMenu())
        ' Deleting the entry must report success.
        Assert.True(DeletePravdosFromContextMenu())
    End Sub

    <Fact>
    Public Sub UninstallRemovesSettingsAndMenuEntry()
        Dim sRegistry As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".mono", "registry")
        Using oKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\VB and VBA Program Settings\MiviRio\Settings")
            oKey.SetValue("LastDir0", "/tmp")
            ' Flush writes the key out as folders under .mono/registry, which the next lines check
            ' as directories.
            oKey.Flush()
        End Using
        Using oKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("Folder\shell\MiviRio\command")
            oKey.SetValue("", "/opt/MiviRio.exe %1")
            oKey.Flush()
        End Using
        Dim sSettings As String = Path.Combine(sRegistry, "CurrentUser", "software", "vb and vba program settings", "mivirio")
        Assert.True(Directory.Exists(sSettings))

        Dim sExe As String = Path.Combine(Path.GetDirectoryName(GetType(frmMain).Assembly.Location), "MiviRio.exe")
        Using oProcess As Diagnostics.Process = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("mono", """" & sExe & """ /Uninstall") With {.UseShellExecute = False})
            ' Uninstall must finish within 60 seconds.
            Assert.True(oProcess.WaitForExit(60000))
        End Using

        Assert.False(Directory.Exists(sSettings))
        ' No folder named mivirio remains anywhere in the registry, so the menu entry under
        ' Folder\shell is gone too.
        Assert.Empty(Directory.GetDirectories(sRegistry, "mivirio", SearchOption.AllDirectories))
    End Sub
End Class
