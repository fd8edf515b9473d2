' Part of the main form that turns the file list on and off, applies access rights for the checked
' accounts to the checked folders or selected files, and reads the result back into the folder
' tree and the file list. It also keeps the splitters in step and loads saved settings and the top
' folder. Permission buttons are decoded from their control names: the prefix picks folders or
' files, the character after the seven-letter prefix gives the right, and a trailing P adds the
' subfolder flag. List items and tree nodes hold an index into gArrFiles or gArrFolds in their Tag
' and are looked up by key (account name or full path), so those keys must match the ones used
' when the controls were filled. Settings go through oSett under keys built from the constants
' below, numbered per list slot.
Imports System.ComponentModel
Imports System.Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These messages are passed to ObjectIsEmpty and go with the empty-account, empty-folder and
    ''' empty-file-selection checks in ButtonPermClick and AddRDN.
    ''' </summary>
    Private Const NOT_CHECKED_RDNS As String = "Нет отмеченных групп или пользователей"
    Private Const NOT_CHECKED_FOLDS As String = "Нет отмеченных папок"
    Private Const NOT_SELECTED_FILES As String = "Нет выделенных файлов"
    Private Const SELECT_TOP_FOLDER As String = "Выберите папку для считывания прав доступа к файлам"
    ''' <summary>
    ''' Image keys: a file without an extension is shown with ICON_NO_EXT, and ICON_NOT_FOUND is the
    ''' fallback when no system icon handle is returned. Both images are copied from ilIcon into
    ''' milIcon.
    ''' </summary>
    Private Const ICON_NO_EXT As String = "icon_no_ext"
    Private Const ICON_NOT_FOUND As String = "icon_not_found"
    'Массивы с последними открытыми каталогами, масками папок, файлов и пользователей
    Private Const LAST_DIR As String = "LastDir"
    Private Const MASK_FOLDER As String = "MaskFolder"
    Private Const MASK_FILE As String = "MaskFile"
    Private Const MASK_USER As String = "MaskUser"
    ''' <summary>
    ''' Like patterns matched against the sender's name in ButtonPermClick to choose between checked
    ''' folders and selected files.
    ''' </summary>
    Private Const MSK_BTN_FOLD As String = "btnFold*"
    Private Const MSK_BTN_FILE As String = "btnFile*"
    ''' <summary>
    ''' Setting keys for the flags read in GetSettingReg, which stores "1" for true and anything
    ''' else for false.
    ''' </summary>
    Private Const ONLY_FOLDS_AI As String = "OnlyFoldsAI"
    Private Const MODE_FOLDS_AND_FILES As String = "ModeFoldsAndFiles"
    Private Const MODE_FILES As String = "ModeFiles"
    Private Const SHOW_ALL_USERS As String = "ShowAllUsers"
    Private Const SHOW_ALL_FOLDS As String = "ShowAllFolds"
    Private Const SHOW_ALL_FILES As String = "ShowAllFiles"
    Private Const VIEW_SUBFOLDERS As String = "ViewFilesInSubfolders"
    Private Const SHOW_FILES As String = "ShowFiles"
    ''' <summary>
    ''' Color.FromName turns this into the system Control colour, used to grey out the checked radio
    ''' buttons in FilesEnabled.
    ''' </summary>
    Private Const COLOR_CONTROL As String = "Control"
    Private Const FILES_ACCESS As String = "Права доступа к файлам... "
    Private Const FILE_E As String = "file_E"
    Private Const WINDOW_SIZE As String = "WindowSize"
    ''' <summary>
    ''' A button name ending in P matches this and gets FOR_ALL_SUBFOLDERS as its subfolder flag.
    ''' </summary>
    Private Const MSK_P As String = "*P"
    Private Const MANUAL As String = "MiviRio.htm"

    ''' <summary>
    ''' Keeps the menu item, the file panels and the mask box in step with the check box every time.
    ''' While mbLoad is set it stops there, so loading the saved state neither writes the setting
    ''' back nor refills the lists.
    ''' </summary>
    Private Sub chkShowFiles_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkShowFiles.CheckStateChanged
        Dim bChecked As Boolean = chkShowFiles.Checked
        mnuShowFiles.Checked = bChecked
        pnShowFilesDirOrAll.Enabled = bChecked
        pnShowFilesPermOrAll.Enabled = bChecked
        cboMaskFile.Enabled = bChecked
        mnuShowFilesFrom.Enabled = bChecked
        mnuShowFilesPermOrAll.Enabled = bChecked
        FilesEnabled(bChecked)

        If mbLoad Then Return

        mbShowFiles = bChecked
        oSett.SaveSett(SHOW_FILES, IIf(mbShowFiles, "1", "0"))

        ' Turning files on refills folders and files. In folders-and-files mode the file caption
        ' copies the account caption.
        If mbShowFiles Then
            FillingFoldersAndFiles(True, False)
            If mbModeFoldsAndFiles Then txtFile.Text = txtRdns.Text
        Else
            txtFile.Text = ""
        End If
    End Sub
    Private Sub mnuShowUsersAttr_CheckStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mnuShowUsersAttr.CheckStateChanged
        ' The name attribute fields show while the menu item is checked.
        Dim bVisible As Boolean = mnuShowUsersAttr.Checked
        lblRDN.Visible = bVisible
        txtRDN.Visible = bVisible
        lblFamily.Visible = bVisible
        txtFamily.Visible = bVisible
        lblDepartment.Visible = bVisible
        txtDepartment.Visible = bVisible
        lblTelephone.Visible = bVisible
        txtTelephone.Visible = bVisible
    End Sub
    ''' <summary>
    ''' Only the radio button that is checked in each pair gets its back colour changed: white when
    ''' files are enabled, the system Control colour when they are not. Disabling also empties
    ''' lvFiles before FilesPermShow and the Enabled flag are applied.
    ''' </summary>
    Private Sub FilesEnabled(ByVal bChecked As Boolean)
        If bChecked Then
            If rbCurDir.Checked Then
                rbCurDir.BackColor = Color.White
            End If
            If rbAllSubDir.Checked Then
                rbAllSubDir.BackColor = Color.White
            End If
            If rbShowFilesPerm.Checked Then
                rbShowFilesPerm.BackColor = Color.White
            End If
            If rbShowFilesAll.Checked Then
                rbShowFilesAll.BackColor = Color.White
            End If
        Else
            If lvFiles.Items.Count > 0 Then lvFiles.Items.Clear()
            If rbCurDir.Checked Then
                rbCurDir.BackColor = Color.FromName(COLOR_CONTROL)
            End If
            If rbAllSubDir.Checked Then
                rbAllSubDir.BackColor = Color.FromName(COLOR_CONTROL)
            End If
            If rbShowFilesPerm.Checked Then
                rbShowFilesPerm.BackColor = Color.FromName(COLOR_CONTROL)
            End If
            If rbShowFilesAll.Checked Then
                rbShowFilesAll.BackColor = Color.FromName(COLOR_CONTROL)
            End If
        End If
        FilesPermShow(bChecked)
        lvFiles.Enabled = bChecked
    End Sub
    ''' <summary>
    ''' Returns Nothing when no file is selected; otherwise returns one entry per selected item, in
    ''' SelectedItems order. Each item's Tag is used as an index into gArrFiles.
    ''' </summary>
    Private Function GetSelectedFiles() As clsEntry()
        Dim Length As Integer = lvFiles.SelectedIndices.Count
        If Length = 0 Then
            GetSelectedFiles = Nothing
            Exit Function
        End If

        Dim oFiles(Length - 1) As clsEntry

        Dim i As Integer
        With lvFiles.SelectedItems
            For i = 0 To Length - 1
                oFiles(i) = gArrFiles(.Item(i).Tag)
            Next i
        End With

        GetSelectedFiles = oFiles
    End Function
    ''' <summary>
    ''' The tab index chooses which account list supplies the checked names; with any other tab
    ''' index sArrRDN stays Nothing and the empty check ends the call.
    ''' </summary>
    Private Sub ButtonPermClick(ByVal sender As Object)
        Dim sArrRDN As String() = Nothing
        Select Case tcRDN.SelectedIndex
            Case 0 'Группы и пользователи
                sArrRDN = ArrayCheckedRDN(lvRdn0)
            Case 1 'Пользователи и группы
                sArrRDN = ArrayCheckedRDN(lvRdn1)
        End Select
        If ObjectIsEmpty(sArrRDN, NOT_CHECKED_RDNS) Then Return

        Dim bButtonFolder As Boolean = sender.name Like MSK_BTN_FOLD
        Dim bButtonFiles As Boolean = sender.name Like MSK_BTN_FILE
        Dim oEntries() As clsEntry = Nothing
        If bButtonFolder Then
            GetCheckedFolds(tvFolds.Nodes(0), oEntries)
            If ObjectIsEmpty(oEntries, NOT_CHECKED_FOLDS) Then Return
        ElseIf bButtonFiles Then
            oEntries = GetSelectedFiles()
            If ObjectIsEmpty(oEntries, NOT_SELECTED_FILES) Then Return
        End If
        ' Both name prefixes are seven characters long, so index 7 is the first character after
        ' the prefix. A button named like btnFoldRP would give the right "R" and, through MSK_P,
        ' the subfolder flag.
        Dim sTypeOfAccess As String = sender.Name.Substring(7, 1).ToUpper
        ' The SYM_E letter is sent to SetPermissions as an empty right.
        If sTypeOfAccess.Equals(SYM_E) Then sTypeOfAccess = ""
        Dim sFlagSubfolders As String = IIf(sender.Name Like MSK_P, FOR_ALL_SUBFOLDERS, "")
        ' The wait cursor is set and the form repainted before the possibly long SetPermissions
        ' call, which also reports progress through lblStatus.
        Cursor = Cursors.WaitCursor
        Refresh()
        SetPermissions(oEntries, sArrRDN, sTypeOfAccess, bButtonFolder, sFlagSubfolders, mbModeFiles, lblStatus, False, False)
        Cursor = Cursors.Default
    End Sub
    Private Sub AddFoldRDN(ByVal sButtonName As String)
        AddRDN(sButtonName, True)
    End Sub
    Private Sub AddFileRDN(ByVal sButtonName As String)
        AddRDN(sButtonName, False)
    End Sub
    ''' <summary>
    ''' Gives the accounts checked on tab 1 the button's right on the checked folders (bFolder) or
    ''' the selected files, reads each changed entry back and returns to tab 0 with those accounts.
    ''' </summary>
    Private Sub AddRDN(ByVal sButtonName As String, ByVal bFolder As Boolean)
        ' Accounts always come from the tab 1 list here, whatever tab is showing.
        Dim sArrRDN As String() = ArrayCheckedRDN(lvRdn1)
        If ObjectIsEmpty(sArrRDN, NOT_CHECKED_RDNS) Then Return
        Dim oEntries() As clsEntry = Nothing
        If bFolder Then
            GetCheckedFolds(tvFolds.Nodes(0), oEntries)
            If ObjectIsEmpty(oEntries, NOT_CHECKED_FOLDS) Then Return
        Else
            oEntries = GetSelectedFiles()
            If ObjectIsEmpty(oEntries, NOT_SELECTED_FILES) Then Return
        End If
        ' Unlike ButtonPermClick, the letter is passed on as it is, even when it equals SYM_E.
        Dim sTypeOfAccess As String = sButtonName.Substring(7, 1).ToUpper
        Dim sFlagSubfolders As String = IIf(sButtonName Like MSK_P, FOR_ALL_SUBFOLDERS, "")
        Cursor = Cursors.WaitCursor
        Refresh()
        SetPermissions(oEntries, sArrRDN, sTypeOfAccess, bFolder, sFlagSubfolders, mbModeFiles, lblStatus, True, False)
        For Each oEntry As clsEntry In oEntries
            ' Each changed path is read back, and only the first checked account, sArrRDN(0), is
            ' used to repaint folders and file icons.
            GetPermissionsOfPath(oEntry.FullPath, bFolder, sFlagSubfolders, sArrRDN(0))
        Next
        tcRDN.SelectedIndex = 0
        ' The selection is cleared first so that SelectRdns0 selects the first account it finds
        ' and checks the rest.
        lvRdn0.SelectedItems.Clear()
        SelectRdns0(sArrRDN)
        ' The folder checks or file selections are put back after the lists were refilled.
        If bFolder Then
            SetCheckedFolders(oEntries)
        Else
            SelectFiles(oEntries)
        End If
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns Nothing when nothing is checked; otherwise returns the Name (item key) of each
    ''' checked item, in CheckedItems order. The single-item branch writes index 0, which is where
    ''' the counter would put it anyway.
    ''' </summary>
    Private Function ArrayCheckedRDN(ByVal lvRdn As ListView) As String()
        If lvRdn.CheckedItems.Count = 0 Then
            ArrayCheckedRDN = Nothing
            Exit Function
        End If

        Dim sArr(lvRdn.CheckedItems.Count - 1) As String
        Dim i As Integer = -1
        For Each LvItem As ListViewItem In lvRdn.CheckedItems()
            If lvRdn.CheckedItems.Count = 1 Then
                sArr(0) = LvItem.Name
            Else
                i += 1
                sArr(i) = LvItem.Name
            End If
        Next

        ArrayCheckedRDN = sArr
    End Function
    ''' <summary>
    ''' Wraps the one path in an array for GetPermissions, which fills arrFolders and arrFiles. For
    ''' a folder, file items are refreshed only when the subfolder flag is non-empty; for a file
    ''' they always are. Afterwards the account list, the counters and the file sort order are
    ''' refreshed and the status text is cleared.
    ''' </summary>
    Public Sub GetPermissionsOfPath(ByVal pt As String, ByVal bFolder As Boolean, ByVal sForAllSubFolders As String, ByVal sRDN As String, Optional ByVal bReadFromMiviRio As Boolean = False)
        Dim arrFolders() As clsEntry = Nothing
        Dim arrFiles() As clsEntry = Nothing
        Dim arrPath(0) As String
        arrPath(0) = pt
        GetPermissions(arrPath, arrFolders, arrFiles, sForAllSubFolders, mbModeFiles, lblStatus, bReadFromMiviRio, False)

        If bFolder Then
            SetNewFoldersPermissions(arrFolders)
            If sForAllSubFolders.Length > 0 Then SetFilesNewPermissions(arrFiles, sRDN)
        Else
            SetFilesNewPermissions(arrFiles, sRDN)
        End If

        If bFolder Then FillingFoldersAfterUpdate(sRDN, sForAllSubFolders)

        FillingRdns0(Nothing)
        FoldersCount()
        FilesCount()
        lvFiles.Sort()
        StatusMessage(lblStatus, "")
    End Sub
    ''' <summary>
    ''' The tree is refilled only when it shows just folders with permissions, because a change can
    ''' add or drop folders there. In every case the nodes are repainted for sRDN, and the
    ''' previously selected node is restored between BeginUpdate and EndUpdate. mbFillTreeView is
    ''' True only while that selection is being restored.
    ''' </summary>
    Public Sub FillingFoldersAfterUpdate(ByRef sRDN As String, ByRef sForAllSubFolders As String)
        Dim sSelNodeKey As String = SelectedNodeKey()
        tvFolds.BeginUpdate()
        If rbShowFoldersPerm.Checked Then FillingFolders(lblTopFolder.Text)
        PaintNodes(tvFolds.Nodes(0), sRDN, sForAllSubFolders.Length = 0, True, 0, 0)
        mbFillTreeView = True
        SelectFolderNode(sSelNodeKey)
        mbFillTreeView = False
        tvFolds.EndUpdate()
    End Sub
    ''' <summary>
    ''' Returns "" when the tree is empty or nothing is selected.
    ''' </summary>
    Private Function SelectedNodeKey() As String
        If tvFolds.Nodes.Count > 0 AndAlso tvFolds.SelectedNode IsNot Nothing Then SelectedNodeKey = tvFolds.SelectedNode.Name : Exit Function
        SelectedNodeKey = ""
    End Function
    ''' <summary>
    ''' If the key is no longer found, Find returns an empty array and indexing it throws; that is
    ''' caught, and the root node is selected instead. The second Try ends the call silently if the
    ''' tree itself is empty.
    ''' </summary>
    Private Sub SelectFolderNode(ByVal sSelNodeKey As String)
        If ObjectIsEmpty(sSelNodeKey, "") Then Return
        Dim node As TreeNode = Nothing
        Try
            node = tvFolds.Nodes.Find(sSelNodeKey, True)(0)
        Catch ex As Exception

        End Try
        Try
            If node Is Nothing Then node = tvFolds.Nodes(0)
            node.EnsureVisible()
            tvFolds.SelectedNode = node
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Does nothing unless file mode is on. Each entry's list item is found by its FullPath key,
    ''' and entries with no item are skipped. A changed non-empty right updates the sort text and
    ''' the icon key. An empty right keeps the item with the FILE_E icon when all files are shown,
    ''' and removes it otherwise.
    ''' </summary>
    Public Sub SetFilesNewPermissions(ByRef arrFiles As clsEntry(), ByRef sRDN As String)
        If Not mbModeFiles Then Return

        Dim sCountFiles As String = "/" & (arrFiles.GetUpperBound(0) + 1).ToString
        Dim i As Integer = 0
        Dim LvItem As ListViewItem
        Dim sPerm As String
        For i = 0 To arrFiles.GetUpperBound(0)
            LvItem = lvFiles.Items(arrFiles(i).FullPath)
            sPerm = arrFiles(i).PermByUser(sRDN)
            If LvItem IsNot Nothing Then
                With LvItem
                    If sPerm.Length > 0 Then
                        If Not .ImageKey.Equals(sPerm) Then
                            .Text = TextForSortByPerm(sPerm)
                            .ImageKey = sPerm
                        End If
                    Else
                        If mbShowFilesAll Then
                            .Text = TextForSortByPerm(sPerm)
                            .ImageKey = FILE_E
                        Else
                            .Remove()
                        End If
                    End If
                End With
            End If
            ' The status text is refreshed on files 0, 20, 40 and so on.
            If i Mod 20 = 0 Then StatusMessage(lblStatus, FILES_ACCESS & i.ToString & sCountFiles)
        Next i
        ' After the loop i is one past the last index, so for 50 files the final message reads
        ' 49/50.
        StatusMessage(lblStatus, FILES_ACCESS & (i - 1).ToString & sCountFiles)
        ' When gbBreak is set, the list items are already updated but the new rights are not
        ' written into the file array.
        If gbBreak Then Return
        NewPermToArrFiles(arrFiles)
    End Sub
    ''' <summary>
    ''' The icon is cached in milIcon under the extension without its dot, so "report.txt" uses key
    ''' "txt" and the system icon is fetched only the first time that extension appears. A zero or
    ''' negative handle stores the not-found image under that key instead, so it is not asked for
    ''' again.
    ''' </summary>
    Public Sub ImageListAddIcon(ByRef ffn As String)
        Dim sExt As String = System.IO.Path.GetExtension(ffn)
        Dim hIcon As Integer
        Dim icExt As Icon
        If sExt.Length > 0 Then
            sExt = sExt.Substring(1)
            If Not milIcon.Images.ContainsKey(sExt) Then
                hIcon = GetIconHandle(ffn)
                If hIcon > 0 Then
                    icExt = Icon.FromHandle(hIcon)
                    milIcon.Images.Add(sExt, icExt)
                Else
                    milIcon.Images.Add(sExt, ilIcon.Images.Item(ICON_NOT_FOUND))
                End If
            End If
        ElseIf Not milIcon.Images.ContainsKey(ICON_NO_EXT) Then
            milIcon.Images.Add(ICON_NO_EXT, ilIcon.Images.Item(ICON_NO_EXT))
        End If
    End Sub
    ''' <summary>
    ''' The first move after mbResize was cleared only sets the flag and returns. Later moves copy
    ''' the main and the account/folder splitter distances onto the top splitters so both rows line
    ''' up.
    ''' </summary>
    Private Sub SplitMain_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles SplitMain.SplitterMoved
        If Not mbResize Then mbResize = True : Return

        SplitTop.SplitterDistance = SplitMain.SplitterDistance
        SplitTopRdnFolder.SplitterDistance = SplitRdnAndFolder.SplitterDistance
        Me.Validate()
    End Sub
    ''' <summary>
    ''' Resizing the top container can shift its splitters, so the distances are reapplied on every
    ''' size change without checking mbResize.
    ''' </summary>
    Private Sub SplitTop_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SplitTop.SizeChanged
        SplitTop.SplitterDistance = SplitMain.SplitterDistance
        SplitTopRdnFolder.SplitterDistance = SplitRdnAndFolder.SplitterDistance
    End Sub
    Private Sub SplitRdnAndFolder_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles SplitRdnAndFolder.SplitterMoved
        If Not mbResize Then mbResize = True : Return
        SplitTopRdnFolder.SplitterDistance = SplitRdnAndFolder.SplitterDistance
    End Sub
    ''' <summary>
    ''' For recent folders the default is gsAppDir. Slot 0 falls back to the startup folder when the
    ''' saved folder is missing or the check throws, while other slots become "". For masks the
    ''' default is "*", and slot 0 is forced back to "*" when the stored value is empty. sRes is
    ''' cleared before each read and reused.
    ''' </summary>
    Public Sub GetSettingReg()
        Dim sRes As New StringBuilder
        Dim i As Integer
        For i = 0 To mArrLastDir.GetUpperBound(0)
            sRes.Remove(0, sRes.Length)
            sRes.Append(oSett.GetSett(LAST_DIR & i.ToString, gsAppDir))
            If i > 0 Then
                Try
                    If DirectoryExists(sRes.ToString) Then
                        mArrLastDir(i) = sRes.ToString
                    Else
                        mArrLastDir(i) = ""
                    End If
                Catch ex As Exception
                    mArrLastDir(i) = ""
                End Try
            Else
                Try
                    If DirectoryExists(sRes.ToString) Then
                        mArrLastDir(i) = sRes.ToString
                    Else
                        mArrLastDir(i) = System.Windows.Forms.Application.StartupPath
                    End If
                Catch ex As Exception
                    mArrLastDir(i) = System.Windows.Forms.Application.StartupPath
                End Try
            End If
        Next i
        ' Repeated folder entries are passed to oCbList.RemoveRepeatItems after loading.
        oCbList.RemoveRepeatItems(mArrLastDir)

        For i = 0 To mArrMaskUser.GetUpperBound(0)
            sRes.Remove(0, sRes.Length)
            sRes.Append(oSett.GetSett(MASK_USER & i.ToString, "*"))
            If i > 0 Then
                mArrMaskUser(i) = sRes.ToString
            Else
                mArrMaskUser(i) = CStr(IIf(sRes.Length > 0, sRes.ToString, "*"))
            End If
        Next i
        oCbList.RemoveRepeatItems(mArrMaskUser)

        For i = 0 To mArrMaskFolder.GetUpperBound(0)
            sRes.Remove(0, sRes.Length)
            sRes.Append(oSett.GetSett(MASK_FOLDER & i.ToString, "*"))
            If i > 0 Then
                mArrMaskFolder(i) = sRes.ToString
            Else
                mArrMaskFolder(i) = CStr(IIf(sRes.Length > 0, sRes.ToString, "*"))
            End If
        Next i
        oCbList.RemoveRepeatItems(mArrMaskFolder)

        For i = 0 To mArrMaskFile.GetUpperBound(0)
            sRes.Remove(0, sRes.Length)
            sRes.Append(oSett.GetSett(MASK_FILE & i.ToString, "*"))
            If i > 0 Then
                mArrMaskFile(i) = sRes.ToString
            Else
                mArrMaskFile(i) = CStr(IIf(sRes.Length > 0, sRes.ToString, "*"))
            End If
        Next i
        oCbList.RemoveRepeatItems(mArrMaskFile)

        msWindowSize = oSett.GetSett(WINDOW_SIZE, "")
        mbOnlyFoldsAI = oSett.GetSett(ONLY_FOLDS_AI, "0").Equals("1")
        ' Folders-and-files mode is forced on whenever the groups-and-users option is disabled,
        ' whatever was saved.
        mbModeFoldsAndFiles = oSett.GetSett(MODE_FOLDS_AND_FILES, "1").Equals("1") Or Not rbGroupsAndUsers.Enabled
        mbModeFiles = oSett.GetSett(MODE_FILES, "1").Equals("1")
        mbShowUsersAll = oSett.GetSett(SHOW_ALL_USERS, "1").Equals("1")
        mbShowFoldsAll = oSett.GetSett(SHOW_ALL_FOLDS, "1").Equals("1")
        mbShowFilesAll = oSett.GetSett(SHOW_ALL_FILES, "1").Equals("1")
        mbShowSubFold = oSett.GetSett(VIEW_SUBFOLDERS, "1").Equals("1")
        mbShowFiles = oSett.GetSett(SHOW_FILES, "1").Equals("1")
        gbShowGrid = oSett.GetSett(SHOW_GRID, "0").Equals("1")
    End Sub
    ''' <summary>
    ''' Unchecks every account on tab 0, then finds each name by item key. With names A, B and C all
    ''' present and nothing selected, A becomes selected (not checked) and B and C are checked.
    ''' Names that are not found are skipped.
    ''' </summary>
    Private Sub SelectRdns0(ByVal sArrRDN As String())
        If lvRdn0.CheckedItems.Count > 0 Then
            For Each LvItem As ListViewItem In lvRdn0.CheckedItems()
                LvItem.Checked = False
            Next
        End If
        Dim i As Integer
        For i = 0 To sArrRDN.GetUpperBound(0)
            Dim itms() As ListViewItem = lvRdn0.Items.Find(sArrRDN(i), False)
            If itms IsNot Nothing AndAlso itms.Length > 0 AndAlso itms(0) IsNot Nothing Then
                If lvRdn0.SelectedItems.Count = 0 Then
                    itms(0).Selected = True
                Else
                    itms(0).Checked = True
                End If
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Returns Nothing when no node is selected; otherwise the node's Tag indexes gArrFolds.
    ''' </summary>
    Private Function GetSelectedFolder() As clsEntry
        Dim nd As TreeNode = tvFolds.SelectedNode
        If nd Is Nothing Then GetSelectedFolder = Nothing : Exit Function
        GetSelectedFolder = gArrFolds(nd.Tag)
    End Function
    ''' <summary>
    ''' Returns silently on a null or empty name or when no node has that key. Otherwise the first
    ''' match is scrolled into view and selected.
    ''' </summary>
    Private Sub SelectFolder(ByVal sNodeName As String)
        If sNodeName Is Nothing Then Return
        If sNodeName.Length = 0 Then Return
        Dim node As TreeNode() = tvFolds.Nodes.Find(sNodeName, True)
        If node Is Nothing Then Return
        If node.Length = 0 Then Return
        If node(0) Is Nothing Then Return
        node(0).EnsureVisible()
        tvFolds.SelectedNode = node(0)
    End Sub
    ''' <summary>
    ''' Checks the node whose key equals each entry's FullPath and skips entries with no node. It
    ''' does not uncheck any other nodes.
    ''' </summary>
    Private Sub SetCheckedFolders(ByRef oCheckedFolders() As clsEntry)
        tvFolds.BeginUpdate()
        Dim i As Integer
        For i = 0 To oCheckedFolders.GetUpperBound(0)
            Dim node As TreeNode() = tvFolds.Nodes.Find(oCheckedFolders(i).FullPath, True)
            If node Is Nothing Then Continue For
            If node.Length = 0 Then Continue For
            If node(0) Is Nothing Then Continue For
            node(0).Checked = True
        Next i
        tvFolds.EndUpdate()
    End Sub
    ''' <summary>
    ''' Makes sTopFold the top folder: first in the recent-folders list (its LastDir keys saved),
    ''' named above the tree, and with bFillSubfolders its subfolders listed to be checked.
    ''' </summary>
    Public Sub TopDirChange(ByVal sTopFold As String, ByVal bFillSubfolders As Boolean)
        oCbList.ComboBoxTextChange(sTopFold, cboLastDir, mArrLastDir, LAST_DIR, mbNotComboChanged)
        ' A path whose last character is B_S is shown whole; otherwise Path.GetFileName shows only
        ' its last segment.
        If mArrLastDir(0).LastIndexOf(B_S) = mArrLastDir(0).Length - 1 Then
            lblTopFolder.Text = mArrLastDir(0)
        Else
            lblTopFolder.Text = System.IO.Path.GetFileName(mArrLastDir(0))
        End If
        If bFillSubfolders Then FillingSubfolders()
    End Sub
    ''' <summary>
    ''' The dialog result is not read. Cancelling leaves SelectedPath at the current folder, so the
    ''' equality check then returns. The case-insensitive comparison means a change that only
    ''' differs in letter case is ignored.
    ''' </summary>
    Public Sub GetTopDir()
        Dim sPath As String = mArrLastDir(0)
        fbdDir.Description = SELECT_TOP_FOLDER
        fbdDir.SelectedPath = sPath
        fbdDir.ShowDialog()
        Dim sTopFold As String = fbdDir.SelectedPath
        If sTopFold.Length = 0 Then Return
        If sPath.Equals(sTopFold, StringComparison.CurrentCultureIgnoreCase) Then Return
        TopDirChange(sTopFold, True)
    End Sub
End Class
