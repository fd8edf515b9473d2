Imports MiviRio

Public Class StartTests
    Inherits FormTest

    <Fact>
    Public Sub StartWithFolderListsItsSubfoldersToCheck()
        ' Beta is made before Alpha, yet the tree lists Alpha first; Inner sits one level lower
        ' and is not a child of the root.
        Dim sTopDir As String = NewTree(Path.Combine(NewWorkDir(), "Top"), "Beta", "Alpha", "Alpha/Inner")
        Dim f As frmMain = Start(sTopDir)

        Assert.Equal(sTopDir, f.tvFolds.Nodes(0).Name)
        Assert.Equal("Top", f.lblTopFolder.Text)
        Dim oChildren As New List(Of String)
        For Each oNode As TreeNode In f.tvFolds.Nodes(0).Nodes
            oChildren.Add(oNode.Text)
            Assert.False(oNode.Checked)
        Next
        Assert.Equal({"Alpha", "Beta"}, oChildren)
        Assert.Equal("Отметьте папки для поиска прав доступа и нажмите на кнопку ""Обновить""", f.lblStatus.Text)
        ' The opened folder becomes the first recent folder, both in the list and in the settings.
        Assert.Equal(sTopDir, f.cboLastDir.Items(0))
        Assert.Equal(sTopDir, oSett.GetSett("LastDir0", ""))
    End Sub

    <Fact>
    Public Sub FolderWithSpacesOnTheCommandLineOpens()
        Dim sWork As String = NewWorkDir()
        Dim sTopDir As String = NewTree(Path.Combine(sWork, "My Data"))
        For Each sFile As String In Directory.GetFiles(Path.GetDirectoryName(GetType(frmMain).Assembly.Location))
            ' The program's files are copied next to the new folder so that it runs from the work
            ' folder; the settings file is left out.
            If Path.GetFileName(sFile) <> "MiviRio.ini" Then File.Copy(sFile, Path.Combine(sWork, Path.GetFileName(sFile)))
        Next

        ' Both the program path and the folder are quoted, since the folder name holds a space.
        Dim oInfo As New Diagnostics.ProcessStartInfo("mono", """" & Path.Combine(sWork, "MiviRio.exe") & """ """ & sTopDir & """") With {.UseShellExecute = False}
        Using oProcess As Diagnostics.Process = Diagnostics.Process.Start(oInfo)
            ' The program keeps the folder it opens as the first recent folder.
            Do Until oSett.GetSett("LastDir0", "") = sTopDir OrElse oProcess.WaitForExit(200) OrElse Date.Now > oProcess.StartTime.AddSeconds(30)
            Loop
            If Not oProcess.HasExited Then oProcess.Kill()
        End Using
        Assert.Equal(sTopDir, oSett.GetSett("LastDir0", ""))
    End Sub

    <Fact>
    Public Sub CheckingSubfoldersListsTheirNames()
        Dim sTopDir As String = NewTree(Path.Combine(NewWorkDir(), "Top"), "Alpha", "Beta", "Gamma")
        Dim f As frmMain = Start(sTopDir)

        f.tvFolds.Nodes(0).Nodes(0).Checked = True
        f.tvFolds.Nodes(0).Nodes(2).Checked = True

        ' Checked children are listed by name in tree order, one per line.
        Assert.Equal("Alpha" & vbCrLf & "Gamma", f.txtSubfolders.Text)
        Assert.True(f.tvFolds.Nodes(0).Checked)
        ' The root and two of the three children are checked, giving 3 of 4 folders.
        Assert.Equal("Папок — 3 / 4", f.lblFoldersCount.Text)
    End Sub

    <Fact>
    Public Sub OnlyInventorProjectsAreListedWhenAsked()
        Dim sTopDir As String = NewTree(Path.Combine(NewWorkDir(), "Top"), "Gear/Gear.ipj", "Plain", "Other/Gear.ipj")
        oSett.SaveSett("OnlyFoldsAI", "1")
        Dim f As frmMain = Start(sTopDir)

        ' Other holds a Gear.ipj too but is not listed, so the project file must bear the folder's
        ' own name.
        Assert.Equal(1, f.tvFolds.Nodes(0).Nodes.Count)
        Assert.Equal("Gear", f.tvFolds.Nodes(0).Nodes(0).Text)
    End Sub

    <Fact>
    Public Sub SettingsRoundTripThroughTheIniFile()
        NewWorkDir()
        oSett.SaveSett("Fam0", "Иванов Пётр")
        oSett.SaveSett("Dep0", "Отдел 1")
        oSett.SaveSett("Fam0", "Петров Иван")

        ' Keys ignore case, and a second save replaces the first value.
        Assert.Equal("Петров Иван", oSett.GetSett("FAM0", "x"))
        Assert.Equal("Отдел 1", oSett.GetSett("Dep0", "x"))
        Assert.Equal("none", oSett.GetSett("Tel0", "none"))
        ' A value holds one line: the rest after a line break is not kept.
        oSett.SaveSett("Dep0", "A" & vbCrLf & "B")
        Assert.Equal("A", oSett.GetSett("Dep0", ""))
    End Sub
End Class
