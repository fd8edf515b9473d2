Imports MiviRio

Public Class RightsTests
    Inherits FormTest

    ''' <summary>
    ''' This is the same domain that Cacls puts before a local account, so expected entries match
    ''' its output.
    ''' </summary>
    Private ReadOnly Domain As String = Environment.UserDomainName
    Private sTopDir As String

    ''' <summary>
    ''' Waits for the command to end, so chgrp and chmod take effect before the window reads the
    ''' tree.
    ''' </summary>
    Private Shared Sub Shell(ByVal sCommand As String, ByVal sArgs As String)
        Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo(sCommand, sArgs) With {.UseShellExecute = False}).WaitForExit()
    End Sub

    Private Function Sub1() As String
        Return Path.Combine(sTopDir, "Sub One")
    End Function

    ''' <summary>Top: "Sub One" (Deep, notes, отчёт.rtf), "Sub One2" (c.txt), Проект (план.doc, mode 750), b.txt; group staff; all read.</summary>
    Private Function Refreshed(Optional ByVal sStore As String = "") As frmMain
        ' notes ends in !, so it is made as a file though it has no extension; Deep has neither
        ' and becomes a folder.
        sTopDir = NewTree(Path.Combine(NewWorkDir(), "Top"), "Sub One/Deep", "Sub One/notes!", "Sub One/отчёт.rtf", "Sub One2/c.txt", "Проект/план.doc", "b.txt")
        ' The store is written before any Cacls call, so paths named in it keep the listed rights
        ' instead of rights derived from mode bits.
        File.WriteAllText(Environment.GetEnvironmentVariable("CACLS_STORE"), sStore.Replace("%TOP%", sTopDir))
        Shell("chgrp", "-R staff """ & sTopDir & """")
        ' Mode 750 gives others no bits, so Everyone reads as N on Проект.
        Shell("chmod", "750 """ & Path.Combine(sTopDir, "Проект") & """")
        Dim f As frmMain = Start(sTopDir)
        For Each oNode As TreeNode In f.tvFolds.Nodes(0).Nodes
            oNode.Checked = True
        Next
        f.btnRefresh.PerformClick()
        Return f
    End Function

    ''' <summary>
    ''' Returns Nothing when no folder entry has exactly that path.
    ''' </summary>
    Private Shared Function Fold(ByVal sPath As String) As clsEntry
        Return Array.Find(gArrFolds, Function(oEntry) oEntry.FullPath = sPath)
    End Function

    <Fact>
    Public Sub ReadingListsAccountsFoldersAndFiles()
        ' A path edited before keeps the store's list; its first account is new, and one name starts another.
        Dim f As frmMain = Refreshed("%TOP%/Sub One/Deep" & vbTab & Domain & "\petrov:F" & vbTab & "Everyone:W" & vbTab &
                                     Domain & "\ivanov:R" & vbTab & Domain & "\ivan:R" & vbTab & "Пользователи:R" & vbLf)
        Dim sDeep As String = Path.Combine(Sub1, "Deep")

        Dim oNames As New List(Of String)
        For Each oItem As ListViewItem In f.lvRdn0.Items
            oNames.Add(oItem.Name)
        Next
        Assert.Contains(Environment.UserName, oNames)
        Assert.Contains("staff", oNames)
        Assert.Contains("Everyone", oNames)
        Assert.Contains("petrov", oNames)
        Assert.Contains("ivanov", oNames)
        Assert.Contains("ivan", oNames)
        ' Column 3 holds the domain taken from the stored DOMAIN\petrov entry.
        Assert.Equal(Domain, f.lvRdn0.Items("petrov").SubItems(3).Text)
        Assert.StartsWith("group", f.lvRdn0.Items("Пользователи").ImageKey)
        Assert.Equal("Deep", f.tvFolds.Nodes.Find(sDeep, True)(0).Text)
        Assert.Equal("Проект", f.tvFolds.Nodes.Find(Path.Combine(sTopDir, "Проект"), True)(0).Text)
        ' The expected F for folders and C for files follow from the owner having read, write and
        ' execute on new folders, and read and write without execute on new files.
        Assert.Equal("fold_F", Fold(sTopDir)(Environment.UserName))
        Assert.Equal("fold_R", Fold(Sub1)("Everyone"))
        Assert.Equal("fold_N", Fold(Path.Combine(sTopDir, "Проект"))("Everyone"))
        Assert.Equal("fold_W", Fold(sDeep)("Everyone"))
        ' Deep's stored list has no staff entry, and a stored list replaces the derived one whole,
        ' so staff has no right there.
        Assert.Equal("", Fold(sDeep)("staff"))
        Dim oFiles As New List(Of String)
        For Each oEntry As clsEntry In gArrFiles
            oFiles.Add(oEntry.FullPath.Substring(sTopDir.Length))
        Next
        oFiles.Sort(StringComparer.Ordinal)
        Assert.Equal({"/Sub One/notes", "/Sub One/отчёт.rtf", "/Sub One2/c.txt", "/b.txt", "/Проект/план.doc"}, oFiles)
        Assert.Equal("file_C", gArrFiles(0)(Environment.UserName))
        Assert.StartsWith("MiviRio ", File.ReadAllText(gffnMiviRio))
        Assert.Contains("cmd.exe /C Cacls.exe " & sTopDir & " /T /C", File.ReadAllText(gffnMiviRio))

        ' With subfolders, a folder's files are its own and those below it, not a sibling's.
        f.rbAllSubDir.Checked = True
        f.lvRdn0.Items("Everyone").Selected = True
        f.tvFolds.SelectedNode = f.tvFolds.Nodes.Find(Sub1, True)(0)
        Dim oListed As New List(Of String)
        For Each oItem As ListViewItem In f.lvFiles.Items
            oListed.Add(oItem.Name.Substring(sTopDir.Length))
        Next
        oListed.Sort(StringComparer.Ordinal)
        ' Sub One2 begins with the text Sub One, yet its c.txt is not listed: a file counts as
        ' below a folder only across a path separator.
        Assert.Equal({"/Sub One/notes", "/Sub One/отчёт.rtf"}, oListed)
    End Sub

    <Fact>
    Public Sub RightButtonsChangeFoldersAndFiles()
        Dim f As frmMain = Refreshed()
        Dim sDeep As String = Path.Combine(Sub1, "Deep")

        PressRight(f, "Everyone", Sub1, f.btnFoldW)
        Assert.Equal("fold_W", Fold(Sub1)("Everyone"))
        ' The folder button changes only the checked folder, so Deep below it keeps R.
        Assert.Equal("fold_R", Fold(sDeep)("Everyone"))
        Assert.Contains("Everyone:(OI)(CI)W", Cacls(Sub1))

        PressRight(f, "Everyone", Sub1, f.btnFoldNP)
        ' NP reaches down the tree: Deep and the file notes both get N, and the file gets it
        ' without the folder flags.
        Assert.Equal("fold_N", Fold(sDeep)("Everyone"))
        Assert.Contains("Everyone:N", Cacls(Path.Combine(Sub1, "notes")))

        PressRight(f, "Everyone", Sub1, f.btnFoldE)
        ' E removes the account, so the folder has no Everyone right left.
        Assert.Equal("", Fold(Sub1)("Everyone"))
        Assert.DoesNotContain("Everyone", Cacls(Sub1))

        ' A file button works on the selected files.
        f.tvFolds.SelectedNode = f.tvFolds.Nodes(0)
        For Each oItem As ListViewItem In f.lvRdn0.Items
            oItem.Checked = (oItem.Name = "staff")
        Next
        f.lvFiles.Items(Path.Combine(sTopDir, "b.txt")).Selected = True
        f.btnFileW.PerformClick()
        ' The group entry derived from mode bits carries the domain, and editing keeps that stored
        ' name.
        Assert.Contains(Domain & "\staff:W", Cacls(Path.Combine(sTopDir, "b.txt")))
        Assert.Equal("file_W", Array.Find(gArrFiles, Function(o) o.FullPath.EndsWith("b.txt"))("staff"))
    End Sub

    <Fact>
    Public Sub EmptyChecksAreReported()
        Dim f As frmMain = Refreshed()
        For Each oItem As ListViewItem In f.lvRdn0.Items
            oItem.Checked = False
        Next
        ' Folders are still checked from Refreshed, so only the empty account list can cause this
        ' message.
        Assert.Equal("Нет отмеченных групп или пользователей", MessageOf(Sub() f.btnFoldF.PerformClick()))
        f.lvRdn0.Items(0).Checked = True
        For Each oNode As TreeNode In f.tvFolds.Nodes.Find(sTopDir, True)(0).Nodes
            oNode.Checked = False
        Next
        ' Checking a child also checks the root, so the root is unchecked on its own as well.
        f.tvFolds.Nodes(0).Checked = False
        Assert.Equal("Нет отмеченных папок", MessageOf(Sub() f.btnFoldF.PerformClick()))
        f.lvFiles.SelectedItems.Clear()
        ' Accounts are checked and folders are not, yet the file button reports the missing file
        ' selection.
        Assert.Equal("Нет выделенных файлов", MessageOf(Sub() f.btnFileF.PerformClick()))
    End Sub

    <Fact>
    Public Sub NewAccountGetsTheRightAndShowsOnTheFirstTab()
        Dim f As frmMain = Refreshed()
        f.tcRDN.SelectedIndex = 1
        ' The last row of the second tab is given a name that no list holds yet.
        Dim oNew As ListViewItem = f.lvRdn1.Items(f.lvRdn1.Items.Count - 1)
        oNew.Name = "ivanov"
        oNew.Checked = True
        f.tvFolds.Nodes.Find(Sub1, True)(0).Checked = True

        f.btnFoldW.PerformClick()

        ' A name given without a domain is stored with this machine's domain before the right.
        Assert.Contains(Domain & "\ivanov:(OI)(CI)W", Cacls(Sub1))
        ' After the change, the window returns to the first tab and selects and checks the new
        ' account there, and the folder stays checked.
        Assert.Equal(0, f.tcRDN.SelectedIndex)
        Assert.Equal("ivanov", f.lvRdn0.SelectedItems(0).Name)
        Assert.True(f.lvRdn0.SelectedItems(0).Checked)
        Assert.True(f.tvFolds.Nodes.Find(Sub1, True)(0).Checked)
        Assert.Equal("fold_W", Fold(Sub1)("ivanov"))
    End Sub

    <Fact>
    Public Sub SnapshotIsReadFromTheFileNotTheUtility()
        Dim f As frmMain = Refreshed()
        ' The rights are changed straight through Cacls, without the program knowing.
        Cacls(Sub1, "/E /C /P Everyone:F")

        ' Reading the saved snapshot file, instead of running Cacls, still shows the old R and the
        ' three accounts the snapshot held.
        f.mnuCmdReadMiviRio.PerformClick()

        Assert.Equal("fold_R", Fold(Sub1)("Everyone"))
        Assert.Equal(3, f.lvRdn0.Items.Count)
    End Sub
End Class
