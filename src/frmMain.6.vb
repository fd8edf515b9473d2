' Scans access permissions under a chosen top folder and fills the form's account list, folder
' tree and file list from the shared arrays gArrUsers, gArrFolds and gArrFiles. ViewRefresh drives
' the sequence. It puts the form into a busy state and builds the list of folders to scan: the top
' folder alone, or the checked subfolders of the tree that FillingSubfolders builds. It calls
' GetPermissions to fill the shared arrays, then runs FillingRdns0, FillingFolders and PaintNodes
' for the first account before restoring the controls. FillingFiles and AddFile later build the
' file list for the selected node and account, with TextForSortByPerm giving rows a sortable
' permission rank. The flag mbLoad stays set for the whole refresh, so handlers that test it, such
' as chkModeFiles_CheckStateChanged, ignore the changes the code makes itself.
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Text
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Procedures of refresh"

#Region "Refresh from MiviRio"

    '
    ' Процедура обновления
    '
    Public Sub ViewRefresh( _
        Optional ByVal bPermFromMiviRio As Boolean = False _
    )

        ' With no top folder chosen there is nothing to scan, so the refresh does nothing and
        ' leaves the current lists as they are.
        If Me.lblTopFolder.Text.Length = 0 Then : Return : End If

        Dim i As Integer
        Dim iCBound As Integer

        ' Index 0 always holds the top folder. Later indexes, when used, hold only the checked
        ' subfolders that are passed to GetPermissions.
        Dim arrDirs(0) As String                    'Массив каталогов, по которым получаем информацию о правах доступа

        arrDirs(0) = Me.mArrLastDir(0)              'Верхний холдер

        ' The status text CHECK_SUBFOLDS is the one FillingSubfolders sets. It marks that the tree
        ' currently shows the top folder with its direct subfolders for checking, not permission
        ' results.
        If Me.lblStatus.Text.Equals(CHECK_SUBFOLDS) AndAlso Me.tvFolds.Nodes.Count > 0 Then
            ' GetNodeCount(True) counts the top node as well, so the array gets one slot more than
            ' the subfolders need. Slots of unchecked subfolders stay Nothing.
            ReDim Preserve arrDirs(Me.tvFolds.GetNodeCount(True))

            Dim ndTop As TreeNode = tvFolds.Nodes(0)

            For i = 0 To ndTop.Nodes.Count - 1
                If ndTop.Nodes(i).Checked Then
                    ' A checked child at tree position i goes to slot i+1, keeping the slot order
                    ' of the tree. The node Name is the full path given when FillingSubfolders
                    ' added it.
                    arrDirs(i + 1) = ndTop.Nodes(i).Name
                End If
            Next i
            ndTop = Nothing

            ' When the option is checked and enabled, the list of checked subfolders is kept as it
            ' is and the shrink test below is skipped.
            If chkOnlyFoldsAI.Checked And chkOnlyFoldsAI.Enabled Then : GoTo StartRefresh : End If

            iCBound = 0
            ' Finds the first empty slot. If none is found, the loop leaves iCBound one past the
            ' upper bound.
            For iCBound = 1 To arrDirs.GetUpperBound(0)
                If arrDirs(iCBound) Is Nothing Then : Exit For
                End If
            Next iCBound

            ' With the tree FillingSubfolders builds, the last slot is never filled, so the first
            ' empty slot reaches the upper bound only when every subfolder is checked. Example: 3
            ' subfolders, all checked, gives slots 0..4 with slot 4 empty, so iCBound is 4 and the
            ' list shrinks to the top folder alone.
            If iCBound >= arrDirs.GetUpperBound(0) Then : ReDim Preserve arrDirs(0)
            End If
        End If

StartRefresh:
        ' Both lists and the tree are emptied before the new scan. The extension icon list is
        ' cleared too, so stale keys do not stay behind.
        Call Me.ItemsClear(True, True)

        Me.milIcon.Images.Clear()

        ' While the scan runs, the refresh button becomes a stop button. It is selected so that it
        ' keeps focus while the other panels are disabled.
        Me.btnRefresh.Text = TEXT_STOP
        Me.ToolTip1.SetToolTip(Me.btnRefresh, TEXT_STOP.Replace("&", ""))
        Me.btnRefresh.Image = Me.ilIcon.Images.Item("break")
        Me.btnRefresh.Select()
        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()

        Me.mnuMain.Enabled = False
        Me.pnlTop.Enabled = False

        Me.txtSubfolders.Text = ""

        Me.Panel3.BackColor = Color.FromName(COLOR_CONTROL)
        ' The files mode is read from the saved settings on every refresh. That is why a change
        ' made by chkModeFiles_CheckStateChanged only takes effect here.
        Me.mbModeFiles = CBool(oSett.GetSett(MODE_FILES, "1"))
        If Me.mbModeFoldsAndFiles Then
            Me.picFldOrGrp.Image = ilIcon.Images.Item("perm_folders_dis")
            Me.picFileOrUsr.Image = ilIcon.Images.Item("perm_files_dis")
        Else
            Me.picFldOrGrp.Image = ilIcon.Images.Item("group_dis")
            Me.picFileOrUsr.Image = ilIcon.Images.Item("user_dis")
        End If
        Me.SplitMain.Enabled = False

        Call Me.ControlsBackColor(True)

        ' BeginUpdate on the three views is paired with the EndUpdate calls after EndOfSub. Both
        ' exit paths, normal and empty, pass through that label, so every Begin gets its End.
        Me.lvRdn0.BeginUpdate()
        Me.tvFolds.BackColor = Color.FromName(COLOR_CONTROL)
        Me.tvFolds.BeginUpdate()
        Me.lvFiles.BeginUpdate()

        Me.mbLoad = True  ' Для того, чтобы обработчики не обрабатывались

        Me.btnExit.Enabled = False

        ' 4 Заполнение массива папок
        Call modStart.StatusMessage(Me.lblStatus, WAIT_WHILE_READING)

        ReDim gArrUsers(I_RDN_FOLD, MAX_USERS)   'Выделение памяти больше необходимого, чтобы потом не делать перевыделение
        ' GetPermissions fills gArrFolds, gArrFiles and gArrUsers from arrDirs. The flag
        ' bPermFromMiviRio is passed on unchanged.
        GetPermissions(arrDirs, gArrFolds, gArrFiles, FOR_ALL_SUBFOLDERS, Me.mbModeFiles, lblStatus, bPermFromMiviRio, True)   'Заполнение массива папок и пользователей

        Me.lblFoldersCount.Text = FoldsOrFilesCount(FOLDERS, gArrFolds)
        Me.lblFilesCount.Text = FoldsOrFilesCount(FILES, gArrFiles)

        ' 5 Заполняем список их названий, устанавливая чек на таймере
        Call FillingRdns0()   ' Заполнение списка пользователей

        ' When no account matched the mask or had rights, the tree and selection steps are skipped
        ' and the form is only restored.
        If Me.lvRdn0.Items.Count = 0 Then : GoTo EndOfSub
        End If

        ' 6 выделение первой записи в списках RDN
        Me.lvRdn0.Items(0).Checked = False
        ' Clearing and then setting Checked makes the value change even if the item was already
        ' checked, so the list raises its check event again for the first account.
        Me.lvRdn0.Items(0).Checked = True
        ' mbRdnSelected is true only while the first item is being selected, so that selection
        ' change is made with the flag up.
        mbRdnSelected = True
        Me.lvRdn0.Items(0).Selected = True
        mbRdnSelected = False

        Call FillingFolders(mArrLastDir(0))

        ' Colours the tree for the first account, which was just checked and selected, so the tree
        ' reflects a real account from the start.
        Call PaintNodes( _
            Me.tvFolds.Nodes(0), Me.lvRdn0.Items(0).Name, False, True, 0, 0 _
        )

        Me.tvFolds.Nodes(0).EnsureVisible()

EndOfSub:

        ' The Win32 call freezes drawing of the whole form until LockWindowUpdate(0) at the end.
        ' The many control changes below then show at once.
        LockWindowUpdate(CInt(Me.Handle))

        ' If the stop button set gbBreak during the scan, the partial results are thrown away.
        If gbBreak Then : Call ItemsClear(True, True)
        End If

        Me.Cursor = Cursors.Default

        Me.btnRefresh.Text = TEXT_REFRESH
        Me.ToolTip1.SetToolTip(Me.btnRefresh, TEXT_REFRESH.Replace("&", ""))
        Me.btnRefresh.Image = Me.ilIcon.Images.Item("refresh")

        Me.mnuMain.Enabled = True
        Me.pnlTop.Enabled = True

        Me.Panel3.BackColor = Color.White
        If Me.mbModeFoldsAndFiles Then
            Me.picFldOrGrp.Image = Me.ilIcon.Images.Item(ICON_PERM_FOLDS)
            Me.picFileOrUsr.Image = Me.ilIcon.Images.Item(ICON_PERM_FILES)
        Else
            Me.picFldOrGrp.Image = Me.ilIcon.Images.Item(ICON_PERM_GROUP)
            Me.picFileOrUsr.Image = Me.ilIcon.Images.Item(ICON_PERM_USER)
        End If


        Me.lvRdn0.EndUpdate()
        Me.tvFolds.BackColor = Color.White
        Me.tvFolds.EndUpdate()
        Me.lvFiles.EndUpdate()

        ' The account detail fields can be edited only when gbAdmin is set.
        Me.lblRDN.Enabled = gbAdmin
        Me.txtRDN.Enabled = gbAdmin
        Me.lblFamily.Enabled = gbAdmin
        Me.txtFamily.Enabled = gbAdmin
        Me.lblDepartment.Enabled = gbAdmin
        Me.txtDepartment.Enabled = gbAdmin
        Me.lblTelephone.Enabled = gbAdmin
        Me.txtTelephone.Enabled = gbAdmin

        Me.SplitMain.Enabled = True

        ' When files mode is off, the show-files box is forced off before its state is handled
        ' below.
        If Not Me.mbModeFiles Then : Me.chkShowFiles.Checked = False
        End If

        Call Me.ControlsBackColor(False)

        ' Setting Checked to a value it already has raises no CheckStateChanged event. So when the
        ' box is already in the wanted state, the handler is called directly, and otherwise the
        ' assignment raises it. Either way the file list is rebuilt exactly once.
        If Me.mbModeFiles And Me.mbShowFiles Then
            If Me.chkShowFiles.Checked Then
                Call Me.chkShowFiles_CheckStateChanged(Me.chkShowFiles, Nothing)
            Else : Me.chkShowFiles.Checked = True
            End If
        ElseIf Me.chkShowFiles.Checked Then : Me.chkShowFiles.Checked = False
        Else : Call Me.chkShowFiles_CheckStateChanged(Me.chkShowFiles, Nothing)
        End If

        Me.chkShowFiles.Enabled = Me.mbModeFiles
        Me.mnuShowFiles.Enabled = Me.mbModeFiles

        Me.btnExit.Enabled = True

        Call modStart.StatusMessage(Me.lblStatus, "")

        ' Ends the redraw freeze set above. mbLoad is cleared last, so no handler runs on a
        ' half-restored form.
        LockWindowUpdate(0)
        Me.mbLoad = False
    End Sub
#End Region


    ''' <summary>
    ''' Returns the label prefix with the entry count appended. For example, an array with upper
    ''' bound 11 gives the prefix followed by 12. A Nothing array, an empty array, or one whose
    ''' first slot is Nothing gives the prefix alone.
    ''' </summary>
    Private Function FoldsOrFilesCount( _
        ByVal sEntryes As String, _
        ByRef arrEntryes() As clsEntry _
    ) As String

        Dim sbCount As StringBuilder = New StringBuilder(sEntryes)

        If arrEntryes Is Nothing Then : Return sbCount.ToString
        ElseIf arrEntryes.Length = 0 Then : Return sbCount.ToString
        ElseIf arrEntryes(0) Is Nothing Then : Return sbCount.ToString
        End If

        Return sbCount.Append(arrEntryes.GetUpperBound(0) + 1).ToString
    End Function

    '
    ' Установка цвета контролов
    '
    Private Sub ControlsBackColor( _
        ByVal bAsControl As Boolean _
    )

        ' True gives the busy look: the top split is disabled and the checked option buttons are
        ' grey. False gives the normal look, with white buttons. Only the checked button of each
        ' group is recoloured.
        Me.SplitTop.Enabled = Not bAsControl

        Dim clrControl As Color = Color.FromName(COLOR_CONTROL)

        If Me.rbShowUsersAll.Checked Then : Me.rbShowUsersAll.BackColor = CType(IIf(bAsControl, clrControl, Color.White), Color)
        End If
        If Me.rbShowUsersPerm.Checked Then : Me.rbShowUsersPerm.BackColor = CType(IIf(bAsControl, clrControl, Color.White), Color)
        End If

        If Me.rbShowFoldersAll.Checked Then : Me.rbShowFoldersAll.BackColor = CType(IIf(bAsControl, clrControl, Color.White), Color)
        End If
        If Me.rbShowFoldersPerm.Checked Then : Me.rbShowFoldersPerm.BackColor = CType(IIf(bAsControl, clrControl, Color.White), Color)
        End If
        ' The folder and file permission panels are shown only outside the busy state.
        Call Me.FoldsPermShow(Not bAsControl)

        If Me.rbShowFilesAll.Checked Then : Me.rbShowFilesAll.BackColor = CType(IIf(bAsControl, clrControl, Color.White), Color)
        End If
        If Me.rbShowFilesPerm.Checked Then : Me.rbShowFilesPerm.BackColor = CType(IIf(bAsControl, clrControl, Color.White), Color)
        End If
        ' The current-folder and all-subfolders buttons are recoloured only when mbShowFiles is
        ' set.
        If Me.rbCurDir.Checked And Me.mbShowFiles Then : Me.rbCurDir.BackColor = CType(IIf(bAsControl, clrControl, Color.White), Color)
        End If
        If Me.rbAllSubDir.Checked And Me.mbShowFiles Then : Me.rbAllSubDir.BackColor = CType(IIf(bAsControl, clrControl, Color.White), Color)
        End If
        Call Me.FilesPermShow(Not bAsControl)

        ' Чекбокс и меню показа файлов для пользователей показывать или отключать
        If Not bAsControl Then : Me.chkShowFiles.Checked = Me.mbShowFiles
        End If

    End Sub

    '
    ' Заполнение списка RDNs
    '
    Public Sub FillingRdns0( _
        Optional ByRef arrGup(,) As String = Nothing _
    )

        Dim i As Integer
        Dim j As Integer

        Dim itFam As ListViewItem = Nothing

        Dim sIcon As String
        Dim sPerm As String

        ' The account mask is matched with the VB Like operator against the upper-cased name, and
        ' an empty mask becomes "*" so that every account matches.
        Dim sCB As String = Me.cboMaskUser.Text.ToUpper
        Dim iCountRDN As Integer = 0

        FillingArrayRdnFam()
        ' mbFillingUsers stays true for the whole fill, so other code can tell that the list is
        ' being rebuilt.
        mbFillingUsers = True

        If sCB.Length = 0 Then : sCB = "*"
        End If

        ' The bound matches the second dimension given to gArrUsers in ViewRefresh. The loop stops
        ' at the first empty name, so the filled part of the array must have no gaps.
        For i = 0 To MAX_USERS
            If gArrUsers(I_RDN_NAME, i) Is Nothing Then : Exit For
            End If

            iCountRDN += 1

            If gArrUsers(I_RDN_NAME, i).ToUpper Like sCB Then
                Dim sInFolder As String = gArrUsers(I_RDN_FOLD, i)

                sIcon = Me.IconGroupOrUser(sInFolder, gArrUsers(I_RDN_NAME, i))

                ' With a permission table arrGup, the icon key gets a suffix for the account's
                ' permission, with the FOLD_ and FILE_ prefixes removed. An account missing from
                ' the table gets the suffix "_E" and PERM_E.
                If Not arrGup Is Nothing Then
                    sPerm = ""

                    For j = 0 To arrGup.GetUpperBound(1)
                        If gArrUsers(I_RDN_NAME, i).Equals(arrGup(I_USER, j)) Then
                            sIcon &= U_LINE & arrGup(I_PERM, j).Replace(FOLD_, "").Replace(FILE_, "")
                            sPerm = arrGup(I_PERM, j)

                            Exit For
                        End If
                    Next j

                    ' j runs past the upper bound only when the loop ended without Exit For, that
                    ' is, when no row of arrGup names this account.
                    If j > arrGup.GetUpperBound(1) Then
                        sIcon &= "_E"
                        sPerm = PERM_E

                    End If

                    Select Case sPerm


                        Case PERM_F
                            sPerm = SYM_0
                        Case PERM_C
                            sPerm = SYM_1
                        Case PERM_W
                            sPerm = SYM_2
                        Case PERM_R
                            sPerm = SYM_3
                        Case PERM_N
                            sPerm = SYM_4
                        Case PERM_E
                            sPerm = SYM_5

                    End Select

                End If

                ' Прорисовка элемента списка только при наличии прав текущего пользователя в рассматриваемых
                ' папках (в массиве прав), либо это одна из системных учетных записей
                If Not sIcon Like "*_E" Or Me.mbShowUsersAll Then
                    ' Поиск фамилии пользователя в массиве пользователей
                    Dim sFamily As String = FamilyByRDN(gArrUsers(I_RDN_NAME, i))
                    Dim sDeparts As String = DepartmentByRDN(gArrUsers(I_RDN_NAME, i))
                    Dim sTelephone As String = TelephoneByRDN(gArrUsers(I_RDN_NAME, i))

                    If Me.lvRdn0.Items.Count > 0 Then
                        ' The account's own row is found by its name, the item key. A match only
                        ' gets its icon updated, so an account already shown is not added again.
                        itFam = Me.lvRdn0.Items.Item(gArrUsers(I_RDN_NAME, i))
                    Else : itFam = Nothing
                    End If

                    If itFam Is Nothing Then
                        Call ListViewItemAdd(Me.lvRdn0, mArrRdn0Col, sIcon, gArrUsers(I_RDN_NAME, i), sFamily, sDeparts, sTelephone, sInFolder, False)
                    Else
                        itFam.ImageKey = sIcon
                    End If

                Else
                    ' The key lookup returns Nothing when the account has no row, and Remove then
                    ' throws. The empty Catch makes removing an absent row do nothing.
                    Try
                        Me.lvRdn0.Items.Item(gArrUsers(I_RDN_NAME, i)).Remove()
                    Catch ex As Exception
                    End Try
                End If
            Else
                ' A name that fails the mask loses its row, with the same empty Catch for a row
                ' that is not there.
                Try
                    Me.lvRdn0.Items.Item(gArrUsers(I_RDN_NAME, i)).Remove()
                Catch ex As Exception
                End Try
            End If
        Next i

        ' The count label is refreshed after all additions and removals.
        Call Me.RdnsCount(Me.lvRdn0)

        mbFillingUsers = False
    End Sub

    '
    ' Метод определения приоритетов больше определения для групп
    '
    Private Function IconGroupOrUser( _
        ByVal sInFolder As String, _
        ByVal sRDN As String _
    ) As String


        ' Anything in the BUILTIN_E container, any of the listed well-known accounts, and any name
        ' containing an underscore gets the group icon. In Like, "_" is a literal character, so
        ' for example "Sales_Team" gets the group icon and "Ivanov" the user icon. All comparisons
        ' ignore case.
        If sInFolder.Equals(BUILTIN_E, StringComparison.CurrentCultureIgnoreCase) Then
            Return ICON_GROUP

        ElseIf sRDN.Equals(USERS_R, StringComparison.CurrentCultureIgnoreCase) Then : Return ICON_GROUP
        ElseIf sRDN.Equals(USERS_E, StringComparison.CurrentCultureIgnoreCase) Then : Return ICON_GROUP

        ElseIf sRDN.Equals(GUESTS_R, StringComparison.CurrentCultureIgnoreCase) Then : Return ICON_GROUP
        ElseIf sRDN.Equals(GUESTS_E, StringComparison.CurrentCultureIgnoreCase) Then : Return ICON_GROUP

        ElseIf sRDN.Equals(SYSTEM_E, StringComparison.CurrentCultureIgnoreCase) Then : Return ICON_GROUP
        ElseIf sRDN.Equals(SYSTEM_R, StringComparison.CurrentCultureIgnoreCase) Then : Return ICON_GROUP

        ElseIf sRDN.Equals(OWNER_R, StringComparison.CurrentCultureIgnoreCase) Then : Return ICON_GROUP
        ElseIf sRDN.Equals(OWNER_E, StringComparison.CurrentCultureIgnoreCase) Then : Return ICON_GROUP

        ElseIf sRDN.Equals(ALL_R, StringComparison.CurrentCultureIgnoreCase) Then : Return ICON_GROUP
        ElseIf sRDN.Equals(ALL_E, StringComparison.CurrentCultureIgnoreCase) Then : Return ICON_GROUP

        ElseIf sRDN.Equals(ADMINS_R, StringComparison.CurrentCultureIgnoreCase) Then : Return ICON_GROUP
        ElseIf sRDN.Equals(ADMINS_E, StringComparison.CurrentCultureIgnoreCase) Then : Return ICON_GROUP

        ElseIf sRDN.Equals(POWER_USERS_R, StringComparison.CurrentCultureIgnoreCase) Then : Return ICON_GROUP
        ElseIf sRDN.Equals(POWER_USERS_E, StringComparison.CurrentCultureIgnoreCase) Then : Return ICON_GROUP

        ElseIf sRDN Like "*_*" Then : Return ICON_GROUP
        End If

        Return ICON_USER
    End Function


    '
    ' Очитска всякой всячины
    '
    Public Sub ItemsClear( _
        ByRef bBeforeRefresh As Boolean, _
        ByRef bFilesClear As Boolean _
    )
        ' The first flag resets everything an account scan fills: both account lists, the detail
        ' fields, the tab choice and the folder tree. The second flag resets only the file list
        ' and its counter. The status line is cleared in every case.
        If bBeforeRefresh Then
            Me.txtRdns.Text = ""
            Me.lvRdn0.Items.Clear()
            Me.lvRdn1.Items.Clear()

            Me.tcRDN.SelectedIndex = 0
            Me.txtRDN.Text = ""
            Me.txtFamily.Text = ""
            Me.txtDepartment.Text = ""
            Me.txtTelephone.Text = ""

            Me.lblRdnsCount.Text = USERS

            Me.txtFolder.Text = ""
            Me.tvFolds.Nodes.Clear()
            Me.lblFoldersCount.Text = FOLDERS
        End If

        If bFilesClear Then
            Me.txtFile.Text = ""
            Me.lvFiles.Items.Clear()
            Me.lblFilesCount.Text = FILES
        End If

        Call modStart.StatusMessage(Me.lblStatus, "")
    End Sub

    '
    ' Заполнение списка файлов
    '
    Public Sub FillingFiles( _
        Optional ByRef bNodesColorChange As Boolean = True _
    )
        ' There must be a tree node to list files for. Without a selected node the file list is
        ' just emptied.
        If Me.tvFolds.Nodes.Count = 0 Then : Exit Sub : End If

#Region "Declaration  of variable"

        Dim bSubDirs As Boolean
        Dim bFolder As Boolean
        Dim bModeFoldsAndFiles As Boolean

        Dim i As Integer
        Dim iFilesCount As Integer
        Dim iFilesUBound As Integer
        Dim sFirstDirect As String

        Dim ndCur As TreeNode = Me.tvFolds.SelectedNode
        Dim sFullPath As String
        Dim sNodeDir As String
        Dim sFullDirName As String
        Dim sbStatus As New StringBuilder(100)

        Dim sCurRDN As String
        Dim sFileExt As String

        Dim iNodeNameLen As Integer

        Dim sFileMask As String

        sCurRDN = ""
        iFilesCount = 0
        iFilesUBound = 0
        sFirstDirect = ""

#End Region

        If ndCur Is Nothing Then : Call Me.lvFiles.Items.Clear() : Exit Sub : End If

        sFileMask = Me.cboMaskFile.Text.ToUpper
        If sFileMask.Length = 0 Then : sFileMask = "*"
        End If

        iFilesUBound = gArrFiles.GetUpperBound(0)
        sFullPath = ndCur.Name
        ' The node path with one separator at its end, so a sibling that only starts with the same
        ' name does not count as below it.
        sNodeDir = sFullPath.TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        ' A file directory shorter than the node path cannot be the node or lie below it, so such
        ' files are skipped before any string search.
        iNodeNameLen = sFullPath.Length
        bSubDirs = Me.rbAllSubDir.Checked

        With Me.lvRdn0
            If .Items.Count = 0 Then : MsgExcl("Группы или пользователи с правами доступа не найдены") : Exit Sub

            ElseIf Me.mbModeFoldsAndFiles Then

                ' In folders-and-files mode, permissions are shown for the selected account, or
                ' for the first checked one when none is selected. If there is neither, the user
                ' gets a message and nothing changes.
                If .SelectedItems.Count > 0 Then : sCurRDN = .SelectedItems.Item(0).Name
                ElseIf .CheckedItems.Count > 0 Then : sCurRDN = .CheckedItems.Item(0).Name
                Else : MsgExcl("Группы или пользователи с правами не отмечены") : Exit Sub
                End If

            End If

        End With

        ' 4 Делаем очистку от старых элементов
        Me.Cursor = Cursors.WaitCursor
        Me.lvFiles.BeginUpdate()

        bModeFoldsAndFiles = Me.rbModeFoldsAndFiles.Checked

        ' With show-files off, the file list is only cleared. With it on, ItemsClear only resets
        ' the status line, and the list is rebuilt below.
        If Not Me.chkShowFiles.Checked Then : Call Me.ItemsClear(False, True)
        Else
            Call Me.ItemsClear(False, False)

            ' The buffer is sized for every scanned file and trimmed to the number actually added
            ' before AddRange. When nothing is added, the trim leaves an empty array.
            ReDim Me.mlvItem(iFilesUBound)

            If bModeFoldsAndFiles Then
                ' Permission mode uses the permission icons of ilIcon. Otherwise the icons come
                ' from milIcon, keyed by file extension.
                Me.lvFiles.SmallImageList = Me.ilIcon
            Else
                Me.lvFiles.SmallImageList = Me.milIcon
            End If

            If bModeFoldsAndFiles Then

                For i = 0 To iFilesUBound

                    If gArrFiles(i).FileName.ToUpper Like sFileMask Then
                        If gArrFiles(i).FullDirName.Length < iNodeNameLen Then : Continue For
                        End If

                        If bSubDirs Then
                            ' The file's directory must be the node path or lie below it.
                            If (gArrFiles(i).FullDirName & IO.Path.DirectorySeparatorChar).IndexOf(sNodeDir) <> 0 Then : Continue For
                            End If
                            Call AddFile(i, iFilesCount, sCurRDN)

                            ' A nonzero remainder counts as True, so the status line is rewritten
                            ' only when the running count is a multiple of 30. This limits status
                            ' redraws on large folders.
                            If iFilesCount Mod 30 Then : Continue For
                            End If
                            sbStatus.Remove(0, sbStatus.Length)
                            sbStatus.Append(FILES_ACCESS)
                            sbStatus.AppendFormat("{0}", iFilesCount)
                            Call modStart.StatusMessage(Me.lblStatus, sbStatus.ToString)

                        Else
                            ' CompareTo returns nonzero when the directory differs from the node
                            ' path, so in current-folder mode only files lying directly in the
                            ' node's folder are kept.
                            If gArrFiles(i).FullDirName.CompareTo(sFullPath) Then : Continue For
                            End If
                            Call AddFile(i, iFilesCount, sCurRDN)

                            If iFilesCount Mod 30 Then : Continue For
                            End If
                            sbStatus.Remove(0, sbStatus.Length).Append(FILES_ACCESS)
                            sbStatus.AppendFormat("{0}", iFilesCount)
                            Call modStart.StatusMessage(Me.lblStatus, sbStatus.ToString)

                        End If
                    End If

                Next i

            Else
                For i = 0 To iFilesUBound

                    If Not gArrFiles(i).FileName.ToUpper Like sFileMask Then : Continue For
                    End If
                    sFullDirName = gArrFiles(i).FullDirName

                    ' The same filters as above, but every file that passes becomes a row with its
                    ' extension as the icon key. Files without an extension get ICON_NO_EXT.
                    If bSubDirs Then : bFolder = (sFullDirName & IO.Path.DirectorySeparatorChar).IndexOf(sNodeDir) = 0
                    Else : bFolder = sFullDirName.CompareTo(sFullPath) = 0
                    End If

                    If bFolder Then

                        sFileExt = gArrFiles(i).FileExtension

                        Me.mlvItem(iFilesCount) = New ListViewItem

                        With Me.mlvItem(iFilesCount)
                            .SubItems.AddRange(Me.mArrFileCol)
                            .SubItems.Item(1).Text = gArrFiles(i).FileNameWithoutExtension
                            .SubItems.Item(2).Text = gArrFiles(i).FileExtension
                            .Name = gArrFiles(i).FullPath
                            ' Tag keeps the file's index in gArrFiles, so a row can be traced back
                            ' to its entry.
                            .Tag = i

                            If sFileExt.Length > 0 Then
                                .ImageKey = sFileExt
                            Else : .ImageKey = ICON_NO_EXT
                            End If
                        End With ' Me.mlvItem(iFilesCount)

                        iFilesCount += 1
                        If iFilesCount Mod 30 = 0 Then : Continue For
                        End If

                        sbStatus.Remove(0, sbStatus.Length)
                        sbStatus.Append(FILES_ACCESS)
                        sbStatus.AppendFormat("{0}", iFilesCount)
                        Call modStart.StatusMessage(Me.lblStatus, sbStatus.ToString)

                    End If ' If bFolder ... Then

                Next i

            End If ' If bModeFoldsAndFiles ... Else

            With Me.lvFiles
                .Items.Clear()
                ReDim Preserve Me.mlvItem(iFilesCount - 1)
                .Items.AddRange(Me.mlvItem)
            End With

        End If


        ' FilesCount updates the file counter after the list is rebuilt or cleared.
        Call FilesCount()

        Me.lvFiles.EndUpdate()

        Call modStart.StatusMessage(Me.lblStatus, "")

        Me.Cursor = Cursors.Default
    End Sub

    '
    ' Доавление файла
    '
    Public Sub AddFile( _
        ByRef i As Integer, _
        ByRef v As Integer, _
        ByRef sUser As String _
    )
        Dim bProfile As Boolean = False
        Dim sFilePath As String
        ' i is the index into gArrFiles, and v is the next free slot in mlvItem. v goes up only
        ' when a row is written, so the caller's counter tracks rows added.
        Dim sPerm As String = gArrFiles(i).PermByUser(sUser)
        sFilePath = gArrFiles(i).FileName

        ' Отрисовываем элемент только при наличии в нем явных видимых прав
        If gArrFiles(i).UserIsExist(sUser) Then
            ' A row with the permission icon is drawn only when the account has an explicit entry
            ' on the file and that entry is one of the six listed codes.
            Select Case True
                Case sPerm = FILE_F : bProfile = True
                Case sPerm = FILE_C : bProfile = True
                Case sPerm = FILE_W : bProfile = True
                Case sPerm = FILE_R : bProfile = True
                Case sPerm = FILE_N : bProfile = True
                Case sPerm = FILE_Q : bProfile = True
            End Select
        End If

        If bProfile Then

            Me.mlvItem(v) = New ListViewItem

            With mlvItem(v)
                .SubItems.AddRange(Me.mArrFileCol)
                .ImageKey = sPerm
                .Text = TextForSortByPerm(sPerm)
                .SubItems.Item(1).Text = gArrFiles(i).FileNameWithoutExtension
                .SubItems.Item(2).Text = gArrFiles(i).FileExtension
                .Name = gArrFiles(i).FullPath
                .Tag = i
            End With ' mlvItem(v)

            v += 1

        ElseIf Me.mbShowFilesAll Then

            Me.mlvItem(v) = New ListViewItem

            With Me.mlvItem(v)
                .ImageKey = FILE_E
                .SubItems.AddRange(Me.mArrFileCol)
                .Text = TextForSortByPerm(sPerm)
                .SubItems.Item(1).Text = gArrFiles(i).FileNameWithoutExtension
                .SubItems.Item(2).Text = gArrFiles(i).FileExtension
                .Name = gArrFiles(i).FullPath
                .Tag = i
            End With

            v += 1
        End If

    End Sub

    '
    ' Текст строки для сортировки по правам
    '
    Public Function TextForSortByPerm( _
        ByRef sPerm As String _
    ) As String

        ' The item text is a rank with leading spaces, so sorting by the first column orders rows
        ' by permission level. For example, FILE_F gives "  0", FILE_R gives "  3", and an unknown
        ' code gives "  7", sorting last.
        Select Case sPerm

            Case FILE_F : Return "  0"
            Case FILE_C : Return "  1"
            Case FILE_W : Return "  2"
            Case FILE_R : Return "  3"
            Case FILE_N : Return "  4"
            Case FILE_E : Return "  5"
            Case FILE_Q : Return "  6"

            Case Else : Return "  7"

        End Select

    End Function


    '
    ' Замолнение списка каталогов
    '
    Public Sub FillingFolders( _
        ByRef sTopFld As String _
    )

        ' gArrFolds(0) becomes the root node. With no folders, or a Nothing first slot, the tree
        ' is left alone.
        If gArrFolds Is Nothing Then : Exit Sub
        ElseIf gArrFolds.Length = 0 Then : Exit Sub
        ElseIf gArrFolds(0) Is Nothing Then : Exit Sub
        End If

        Dim i As Integer
        Dim iFrstBS As Integer = gArrFolds(0).FullPath.LastIndexOf(System.IO.Path.DirectorySeparatorChar)

        Dim sbStatus As New StringBuilder(100)
        Dim sbPath As New StringBuilder

        Dim sMask As String = Me.cboMaskFolder.Text

        ' If the last separator is the final character, as in a drive root such as "C:\", the
        ' whole path is the label. Otherwise only the last segment is, so "D:\Data\Projects" shows
        ' as "Projects".
        If iFrstBS = gArrFolds(0).FullPath.Length - 1 Then
            sbPath.Append(gArrFolds(0).FullPath)
        Else
            sbPath.Append(gArrFolds(0).FullPath.Remove(0, iFrstBS + 1))
        End If

        ' The root is added only if no node already has its path as the key.
        If Me.tvFolds.Nodes.Item(gArrFolds(0).FullPath) Is Nothing Then : With Me.tvFolds.Nodes.Add(gArrFolds(0).FullPath, sbPath.ToString, FOLD_COLL, FOLD_EXP)
                .Name = gArrFolds(0).FullPath
                .Tag = 0
            End With
        End If

        For i = 1 To gArrFolds.GetUpperBound(0)
            Dim arrtvItem() As TreeNode

            ' Nodes are keyed by full path, so a recursive Find shows whether this folder is
            ' already in the tree. A match of length greater than 0 means it is skipped.
            arrtvItem = Me.tvFolds.Nodes.Find(gArrFolds(i).FullPath, True)

            If arrtvItem Is Nothing Then : GoTo ProgressStatus
            ElseIf arrtvItem.Length > 0 Then : GoTo ProgressStatus
            Else
                iFrstBS = gArrFolds(i).FullPath.LastIndexOf(System.IO.Path.DirectorySeparatorChar)
                sbPath.Remove(0, sbPath.Length).Append(gArrFolds(i).FullPath.Remove(0, iFrstBS + 1))

                ' Walks up the path one level at a time until some ancestor is already a node, so
                ' a folder whose parent is missing hangs under its nearest shown ancestor. The
                ' loop ends only by finding one, so every later path must lie under a path already
                ' in the tree.
                Dim sParentDir As String = System.IO.Path.GetDirectoryName(gArrFolds(i).FullPath)
                arrtvItem = Me.tvFolds.Nodes.Find(sParentDir, True)

                While arrtvItem.Length <= 0
                    sParentDir = System.IO.Path.GetDirectoryName(sParentDir)
                    arrtvItem = Me.tvFolds.Nodes.Find(sParentDir, True)
                End While

                Dim it As TreeNode = arrtvItem(0)

                it = it.Nodes.Add(gArrFolds(i).FullPath, sbPath.ToString, FOLD_COLL, FOLD_EXP)
                it.Name = gArrFolds(i).FullPath
                it.Tag = i

                it.Collapse()
            End If
ProgressStatus:
            ' Status is written only when i is a multiple of 20. The final line then reports
            ' giFoldsCount.
            If i Mod 20 Then : Continue For
            End If

            sbStatus.Remove(0, sbStatus.Length)
            sbStatus.Append(FILLING_FOLDS).AppendFormat("{0}", i)

            Call modStart.StatusMessage(Me.lblStatus, sbStatus.ToString)
        Next i

        sbStatus.Remove(0, sbStatus.Length)
        sbStatus.Append(FILLING_FOLDS).AppendFormat("{0}", giFoldsCount)

        Call modStart.StatusMessage(Me.lblStatus, sbStatus.ToString)

    End Sub

    '
    ' Заполнение дерева верхней папкой и её подпапками для отметки
    '
    Public Sub FillingSubfolders()
        ' Builds the checking tree that ViewRefresh reads: one top node keyed by mArrLastDir(0),
        ' with direct subfolders keyed by full path and sorted case-insensitively.
        Call Me.ItemsClear(True, True)

        Dim ndTop As TreeNode = Me.tvFolds.Nodes.Add(mArrLastDir(0), Me.lblTopFolder.Text, FOLD_COLL, FOLD_EXP)
        Call Me.FolderFont(ndTop)

        Dim arrSubdirs() As String = ArraySubdirs(mArrLastDir(0))
        If arrSubdirs IsNot Nothing Then
            Array.Sort(arrSubdirs, StringComparer.OrdinalIgnoreCase)
            For Each sSubdir As String In arrSubdirs
                ' С отметкой chkOnlyFoldsAI в дерево попадают только проекты Autodesk Inventor
                If Me.chkOnlyFoldsAI.Checked AndAlso Not IsInventorProject(sSubdir) Then : Continue For
                End If
                Call Me.FolderFont(ndTop.Nodes.Add(sSubdir, System.IO.Path.GetFileName(sSubdir), FOLD_COLL, FOLD_EXP))
            Next
        End If
        ndTop.Expand()

        ' ViewRefresh checks for this exact status text to decide whether the checked subfolders
        ' define the scan.
        Call modStart.StatusMessage(Me.lblStatus, CHECK_SUBFOLDS)
        Call Me.FoldersCount()
    End Sub

    '
    ' Имена отмеченных подпапок, по одному в строке
    '
    Private Sub TextBoxSubfoldersText()
        Dim lstNames As New List(Of String)
        ' Assumes the checking tree is present: node 0 is the top folder and its children are the
        ' subfolders.
        For Each ndSub As TreeNode In Me.tvFolds.Nodes(0).Nodes
            If ndSub.Checked Then : lstNames.Add(ndSub.Text)
            End If
        Next
        Me.txtSubfolders.Text = String.Join(ControlChars.CrLf, lstNames)
    End Sub

    '
    ' Установка состояния меню
    '
    Public Sub MenuState( _
        ByRef oMenu As System.Windows.Forms.MenuItem _
    )
        ' Resets the item to radio-style, unchecked and hidden.
        With oMenu
            .RadioCheck = True
            .Checked = False
            .Visible = False
        End With
    End Sub

#End Region

#Region "Handles of main form"

    Private Sub chkModeFiles_CheckStateChanged( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs _
    ) Handles chkModeFiles.CheckStateChanged

        ' Changes made by code during a refresh are ignored. Only a user click saves the setting.
        If Me.mbLoad Then : Exit Sub
        End If

        MsgExcl("Новое значение опции начнет действовать после следующего обновления")
        ' The setting is stored as "1" or "0" and read back with CBool at the start of the next
        ' ViewRefresh.
        oSett.SaveSett(MODE_FILES, IIf(Me.chkModeFiles.Checked, "1", "0"))

    End Sub
#End Region

End Class
