' Keeps the permission screen in step with the user's choices. It switches between two modes: a
' folder-and-file mode, where the entry selected in lvRdn0 decides how the folder tree tvFolds is
' coloured, and a user mode, where the folder selected in tvFolds fills lvRdn0. lvRdn1 is rebuilt
' from numbered settings slots read and written through oSett, and the detail text boxes edit the
' selected row. Flags such as mbLoad, mbRdnSelected, mbFolderSelected, mbFillTreeView,
' mbFolderChecked and mbSubfolderChecked are set around code that changes controls, so the event
' handlers fired by those changes return early. The status label text CHECK_SUBFOLDS acts as a
' mode switch that stops most tree handlers.
Imports System.Text
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' Включает/выключает кнопки и меню согласно активных режимов
    '
    Private Sub ShowPermChange(ByVal bFilesChecked As Boolean, ByVal bUsersChecked As Boolean)

        ' Icons are picked from the radio button itself, while the enable states below use the
        ' stored flag mbModeFoldsAndFiles, which is refreshed from the radio button only further
        ' down.
        Dim sUsersFolds As String
        Dim sFiles As String
        If rbModeFoldsAndFiles.Checked Then
            sUsersFolds = ICON_PERM_FOLDS
            sFiles = ICON_PERM_FILES
        Else
            sUsersFolds = ICON_PERM_GROUP
            sFiles = ICON_PERM_USER
        End If
        picFldOrGrp.Image = ilIcon.Images(sUsersFolds)
        picFileOrUsr.Image = ilIcon.Images(sFiles)

        ' The menu items and radio buttons mirror each other: the user-permission view is offered
        ' only outside folder-and-file mode, and the folder and file views only inside it.
        mnuViewModeFiles.Checked = mbModeFoldsAndFiles
        mnuViewModeUsers.Checked = Not mbModeFoldsAndFiles

        mnuShowUsersPerm.Enabled = Not mbModeFoldsAndFiles
        rbShowUsersPerm.Enabled = Not mbModeFoldsAndFiles

        mnuShowFoldersPerm.Enabled = mbModeFoldsAndFiles
        rbShowFoldersPerm.Enabled = mbModeFoldsAndFiles

        ' All twelve folder buttons, six letters each with a P variant, are usable only in
        ' folder-and-file mode.
        btnFoldF.Enabled = mbModeFoldsAndFiles
        btnFoldFP.Enabled = mbModeFoldsAndFiles
        btnFoldC.Enabled = mbModeFoldsAndFiles
        btnFoldCP.Enabled = mbModeFoldsAndFiles
        btnFoldW.Enabled = mbModeFoldsAndFiles
        btnFoldWP.Enabled = mbModeFoldsAndFiles
        btnFoldR.Enabled = mbModeFoldsAndFiles
        btnFoldRP.Enabled = mbModeFoldsAndFiles
        btnFoldN.Enabled = mbModeFoldsAndFiles
        btnFoldNP.Enabled = mbModeFoldsAndFiles
        btnFoldE.Enabled = mbModeFoldsAndFiles
        btnFoldEP.Enabled = mbModeFoldsAndFiles

        mnuShowFilesPerm.Enabled = mbModeFoldsAndFiles
        rbShowFilesPerm.Enabled = mbModeFoldsAndFiles

        ' During load only the visual state is set; no settings are written and no list is
        ' refilled.
        If mbLoad Then Exit Sub

        ' When this runs once with bFilesChecked and once with bUsersChecked, the paired flags let
        ' only the first call go on. For example, a files call first sets mbFilesChecked and
        ' continues; the users call then finds it set, clears it and exits. If both arguments are
        ' False, neither flag is touched.
        If bFilesChecked Then
            If mbRdnChecked Then
                mbRdnChecked = False
                Exit Sub
            End If
            mbFilesChecked = True
        ElseIf bUsersChecked Then
            If mbFilesChecked Then
                mbFilesChecked = False
                Exit Sub
            End If
            mbRdnChecked = True
        End If

        ' The mode is taken from the radio button and saved as "1" or "0"; mbModeFiles is saved
        ' alongside without being changed here.
        mbModeFoldsAndFiles = rbModeFoldsAndFiles.Checked
        oSett.SaveSett(MODE_FOLDS_AND_FILES, CStr(IIf(mbModeFoldsAndFiles, "1", "0")))
        oSett.SaveSett(MODE_FILES, CStr(IIf(mbModeFiles, "1", "0")))

        ' There is nothing to refresh until both the entry list and the folder tree have content.
        If lvRdn0.Items.Count = 0 Then Exit Sub
        If tvFolds.Nodes.Count = 0 Then Exit Sub

        ' The selected folder's key is kept so that the same folder can be selected again after
        ' FillingFiles in user mode.
        Dim sFold As String = ""
        If tvFolds.SelectedNode IsNot Nothing Then _
            sFold = tvFolds.SelectedNode.Name

        ' In folder-and-file mode the lvRdn0 selection stays highlighted without focus, because it
        ' decides how the tree is drawn.
        lvRdn0.HideSelection = Not mbModeFoldsAndFiles
        If mbModeFoldsAndFiles Then
            ' With a selection already present only the files are refreshed; otherwise selecting
            ' item 0 raises lvRdn0_ItemSelectionChanged, which redraws folders and files itself.
            If lvRdn0.SelectedItems.Count > 0 Then
                FillingFiles(True) ' Заполняем файлы тек. папки
            Else
                lvRdn0.Items.Item(0).Selected = True
            End If
            FillingRdns0(Nothing)
            ' This reads SelectedItems(0), so an item must still be selected after FillingRdns0.
            With lvRdn0.SelectedItems.Item(0).SubItems.Item(0)
                txtRdns.Text = .Text
                txtFolder.Text = .Text
                txtFile.Text = .Text
            End With
        Else
            FillingFiles(True)
            If sFold.Length > 0 Then
                ' Find searches all levels and returns an array; an empty result, when the key is
                ' no longer in the tree, makes index 0 throw.
                tvFolds.SelectedNode = tvFolds.Nodes.Find(sFold, True)(0)
            Else
                tvFolds.SelectedNode = tvFolds.Nodes.Item(0)
            End If
            ' A node's Tag holds its index into modPerm.gArrFolds, and that record's
            ' GroupOrUserPerm fills lvRdn0 for the folder.
            With modPerm.gArrFolds(CInt(tvFolds.SelectedNode.Tag))
                FillingRdns0(.GroupOrUserPerm)
            End With
            txtRdns.Text = tvFolds.SelectedNode.Text
            txtFolder.Text = tvFolds.SelectedNode.Text
            txtFile.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Makes checks follow the selection: every item is unchecked, and only when exactly one item
    ''' is selected does that item become checked. With several items selected, none stays checked.
    ''' </summary>
    Private Sub lvUsersItemSelect()

        Dim oI As ListViewItem
        For Each oI In lvRdn0.Items
            oI.Checked = False
        Next oI
        If 1 = lvRdn0.SelectedItems.Count Then _
            lvRdn0.SelectedItems.Item(0).Checked = True

    End Sub

    ''' <summary>
    ''' Checked rows are drawn bold and unchecked rows regular, except while mbFillingUsers is set.
    ''' When exactly one row remains checked it is also selected, which raises the selection
    ''' handler. The caption and the count label are then rebuilt.
    ''' </summary>
    Private Sub lvRdn0_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lvRdn0.ItemChecked

        If mbFillingUsers Then Exit Sub
        If e.Item.Checked Then
            e.Item.Font = New Drawing.Font(MS_SANS_SERIF, 8, FontStyle.Bold)
        Else
            e.Item.Font = New Drawing.Font(MS_SANS_SERIF, 8, FontStyle.Regular)
        End If
        If 1 = lvRdn0.CheckedItems.Count Then _
            lvRdn0.CheckedItems.Item(0).Selected = True

        txtRdns.Text = UsersList()
        RdnsCount(lvRdn0)

    End Sub

    '  Обработка Строки для Пользователей - Пользователь выбран
    Private Sub lvRdn0_ItemSelectionChanged(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) _
                                           Handles lvRdn0.ItemSelectionChanged

        ' mbRdnSelected blocks nested passes: lvUsersItemSelect changes checks, ItemChecked may
        ' select a row again, and that second selection event returns here at once.
        If lvRdn0.SelectedItems.Count = 0 Then Exit Sub

        If mbRdnSelected Then Exit Sub
        mbRdnSelected = True

        lvUsersItemSelect()
        AttrRdnToText(e.Item)

        With e.Item
            Dim sUser As String = .SubItems.Item(0).Text
            ' In folder-and-file mode the chosen entry redraws the tree with bUserChange True, so
            ' the visible nodes are kept.
            If mbModeFoldsAndFiles Then
                txtFolder.Text = sUser
                txtFile.Text = CStr(IIf(mbShowFiles, sUser, ""))
                FillingFoldersAndFiles(mbShowFiles, True)
            End If

        End With

        mbRdnSelected = False

    End Sub

    Private Sub lvRdn0_ColumnClick(ByVal sender As Object, _
                       ByVal e As System.Windows.Forms.ColumnClickEventArgs) _
                       Handles lvRdn0.ColumnClick
        ' Sorting is handed to the shared ColumnClick routine.
        ColumnClick(sender, e)
    End Sub

    ''' <summary>
    ''' Fills txtRDN from the item's Name rather than its visible text. The other boxes come from
    ''' subitems found by the LV_ITEM_* indexes, so the item must have the columns that
    ''' ListViewItemAdd creates.
    ''' </summary>
    Private Sub AttrRdnToText(ByVal oRDN As ListViewItem)
        ' Заполняем аттрибуты в RDN в поля ввода
        txtRDN.Text = oRDN.Name
        txtFamily.Text = oRDN.SubItems.Item(LV_ITEM_FAMI).Text
        txtDepartment.Text = oRDN.SubItems.Item(LV_ITEM_DEPA).Text
        txtTelephone.Text = oRDN.SubItems.Item(LV_ITEM_TELE).Text

    End Sub

    Private Sub lvRdn1_AfterLabelEdit(ByVal sender As Object, _
                   ByVal e As System.Windows.Forms.LabelEditEventArgs) _
                   Handles lvRdn1.AfterLabelEdit

        ' A Nothing label means the edit was cancelled. A trimmed name is accepted only if neither
        ' list already has it. The edited row then gets that name and an icon, a new gray
        ' ICON_USER_PLUS row is appended for the next entry, and label editing is switched off. A
        ' blank, duplicate or rejected name falls through to CancelEdit, so the old text stays.
        If e.Label Is Nothing Then Exit Sub
        Dim sText As String = e.Label.Trim
        If sText.Length > 0 Then
            If RdnIsExist(lvRdn0, sText) Then
                MsgExcl(RDN_EXIST_IN_PERM_LIST)
            ElseIf RdnIsExist(lvRdn1, sText) Then
                MsgExcl(RDN_EXIST_IN_THIS_LIST)
            Else
                With lvRdn1.SelectedItems.Item(0)
                    .Name = sText
                    .ImageKey = IconGroupOrUser("", sText)
                End With
                With ListViewItemAdd(lvRdn1, mArrRdn1Col, ICON_USER_PLUS, , , , , , True)
                    .ToolTipText = INSERT_RDN
                End With
                lvRdn1.LabelEdit = False
                Exit Sub
            End If
        End If
        e.CancelEdit = True

    End Sub

    '  Обработка Строки для Пользователей - при изменении Чекбокса
    Private Sub lvRdn1_ItemChecked(ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.ItemCheckedEventArgs) _
                    Handles lvRdn1.ItemChecked

        ' Ignored while FillingRdns1 builds the list under mbLoad.
        If mbLoad Then Exit Sub
        With e.Item
            ' A row whose text and Name are both empty cannot stay checked.
            If "" = .Text Then
                If .Checked And .Name.Length = 0 Then
                    .Checked = False
                    Exit Sub
                End If
            Else
                ' The text is trimmed before the prefix is added, so toggling never piles up
                ' spaces: "abc" checked becomes " abc", and unchecked becomes "abc" again. Checked
                ' rows use the window text colour and unchecked rows are gray.
                .Text = CStr(IIf(.Checked, " ", "")) & .Text.Trim
                .ForeColor = CType(IIf(.Checked, _
                               Color.FromName(WIN_TEXT), Color.Gray), Color)
                If .Checked And .ListView.CheckedItems.Count = 1 Then _
                  .Selected = True
            End If
        End With

        ' After the text changes the list is re-sorted, the row is scrolled back into view and the
        ' counter is updated.
        lvRdn1.Sort()
        e.Item.EnsureVisible()
        RdnsCount(lvRdn1)

    End Sub

    '  Обработка Строки для Пользователей - Пользователь выбран
    Private Sub lvRdn1_ItemSelectionChanged(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) _
                                            Handles lvRdn1.ItemSelectionChanged

        ' Selection changes while lvRdn1 lacks focus are ignored.
        If Not lvRdn1.Focused Then Exit Sub
        If lvRdn1.SelectedItems.Count = 0 Then Exit Sub

        If mbRdnSelected Then Exit Sub
        mbRdnSelected = True

        AttrRdnToText(e.Item)
        ' Label editing is allowed only on a row with no Name, so named entries keep their names.
        lvRdn1.LabelEdit = (lvRdn1.SelectedItems.Item(0).Name.Length = 0)

        mbRdnSelected = False

    End Sub

    Private Sub tcRDN_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) _
                Handles tcRDN.Selected
        ' btnFoldE, btnFoldEP and btnFileE work only on the first tab, and btnFileE also needs
        ' both mbModeFiles and mbShowFiles. Enabled buttons are white; disabled buttons get
        ' COLOR_CONTROL.
        If e.TabPageIndex = 0 Then
            btnFoldE.Enabled = True
            btnFoldE.BackColor = Color.White
            btnFoldEP.Enabled = True
            btnFoldEP.BackColor = Color.White
            If mbModeFiles And mbShowFiles Then
                btnFileE.Enabled = True
                btnFileE.BackColor = Color.White
            Else
                btnFileE.Enabled = False
                btnFileE.BackColor = Color.FromName(COLOR_CONTROL)
            End If
        Else
            btnFoldE.Enabled = False
            btnFoldE.BackColor = Color.FromName(COLOR_CONTROL)
            btnFoldEP.Enabled = False
            btnFoldEP.BackColor = Color.FromName(COLOR_CONTROL)
            btnFileE.Enabled = False
            btnFileE.BackColor = Color.FromName(COLOR_CONTROL)
        End If

        ' Lists are left alone while the tree is empty or a subfolder check is running. Otherwise
        ' tab 0 only recounts and tab 1 rebuilds lvRdn1 from settings.
        If tvFolds.Nodes.Count = 0 Then Exit Sub

        If lblStatus.Text.Equals(CHECK_SUBFOLDS) Then _
            Exit Sub

        Select Case e.TabPageIndex
            Case 0
                RdnsCount(lvRdn0)

            Case 1
                FillingRdns1()
        End Select

    End Sub

    Private Sub FillingRdns1()

        ' Rebuilds lvRdn1 from settings slots 0 to I_INI_MAX, with mbLoad suppressing
        ' lvRdn1_ItemChecked. Empty slots are skipped, and so are names already in lvRdn0 or
        ' already added, so a name stored twice appears once. Every row is added gray. The
        ' ICON_USER_PLUS row goes last, before sorting, so item 0 can always be selected even when
        ' no slot yields a row.
        mbLoad = True

        lvRdn1.Items.Clear()

        Dim i As Integer
        For i = 0 To I_INI_MAX
            Dim sName As String = oSett.GetSett(KEY_RDN & i.ToString, "")
            If sName.Length = 0 Then Continue For
            If RdnIsExist(lvRdn0, sName) Then Continue For
            If RdnIsExist(lvRdn1, sName) Then Continue For
            Dim sFam As String = oSett.GetSett(KEY_FAM & i.ToString, "")
            Dim sDep As String = oSett.GetSett(KEY_DEP & i.ToString, "")
            Dim sTel As String = oSett.GetSett(KEY_TEL & i.ToString, "")
            ListViewItemAdd(lvRdn1, mArrRdn1Col, , sName, sFam, sDep, sTel, , True)
        Next i

        ListViewItemAdd(lvRdn1, mArrRdn1Col, ICON_USER_PLUS, , , , , , True)

        lvRdn1.Sort()

        lvRdn1.Items.Item(0).Selected = True

        mbLoad = False

        RdnsCount(lvRdn1)

    End Sub

    ''' <summary>
    ''' Focused is read late-bound on an Object sender, which compiles only with Option Strict Off.
    ''' </summary>
    Private Sub txtRdnData_TextChanged(ByVal sender As Object, _
                 ByVal e As System.EventArgs) _
                 Handles txtDepartment.TextChanged, txtFamily.TextChanged, _
                 txtTelephone.TextChanged

        ' Выходим если Текст меняется в данном Окне программно, а не пользователем
        If Not sender.Focused Then Exit Sub

        ' The edit is saved for the selected row of the list on the active tab.
        Select Case tcRDN.SelectedIndex
            Case 0 : AttrRdnSett(lvRdn0)
            Case 1 : AttrRdnSett(lvRdn1)
        End Select

    End Sub

    ''' <summary>
    ''' AddRange puts the column texts after the item's own text subitem, so subitem 0 is the item
    ''' text, which stays empty here, and the LV_ITEM_* indexes reach into the added columns. Only
    ''' Name receives sRDN. The folder column is filled only when the column array has exactly three
    ''' elements (upper bound 2). Without sIcon, the icon comes from IconGroupOrUser.
    ''' </summary>
    Private Function ListViewItemAdd(ByVal lvRDN As ListView,
                   ByVal sArrRdnCol As String(), _
    Optional ByVal sIcon As String = "", _
    Optional ByVal sRDN As String = "", _
    Optional ByVal sFami As String = "", _
    Optional ByVal sDepa As String = "", _
    Optional ByVal sTele As String = "", _
    Optional ByVal sFold As String = "", _
    Optional ByVal bForeColorGray As Boolean = False _
                                    ) As ListViewItem
        ' Добавление строки в КВ
        ' Возвращает Добавленную строку

        Dim oNLI As New ListViewItem
        With oNLI
            .SubItems.AddRange(sArrRdnCol)
            .Name = sRDN
            If sIcon.Length > 0 Then
                .ImageKey = sIcon
            Else
                .ImageKey = IconGroupOrUser("", sRDN)
            End If
            .SubItems.Item(LV_ITEM_FAMI).Text = sFami
            .SubItems.Item(LV_ITEM_DEPA).Text = sDepa
            .SubItems.Item(LV_ITEM_TELE).Text = sTele
            If sArrRdnCol.GetUpperBound(0) = 2 Then .SubItems.Item(LV_ITEM_FOLD).Text = sFold
            If bForeColorGray Then .ForeColor = Color.Gray
        End With

        Return lvRDN.Items.Add(oNLI)

    End Function

    Private Sub AttrRdnSett(ByVal lvRdn As ListView)
        ' Сохраняем Аттрибуты RDN в Настройки

        If 0 = lvRdn.Items.Count Then Exit Sub
        ' Scans the slots in order and stops at the first empty slot or the first name equal to
        ' the row's Name, ignoring case under the current culture. An empty slot receives a whole
        ' new record; a match has only its three fields overwritten. Either way the row's columns
        ' are updated too. For example, with slots "a", "b", "": saving "B" overwrites slot 1, and
        ' saving "c" fills slot 2.
        If lvRdn.SelectedItems Is Nothing OrElse lvRdn.SelectedItems.Count = 0 Then Exit Sub

        Dim oLI As ListViewItem = lvRdn.SelectedItems.Item(0)
        Dim sRdn As String = oLI.Name
        Dim sFamily As String = txtFamily.Text.Trim
        Dim sDepartment As String = txtDepartment.Text.Trim
        Dim sTelephone As String = txtTelephone.Text.Trim

        Dim i As Integer
        For i = 0 To I_INI_MAX
            Dim sName As String = oSett.GetSett(KEY_RDN & i.ToString, "")
            If sName.Length = 0 Then
                oSett.SaveSett(KEY_RDN & i.ToString, sRdn)
                oSett.SaveSett(KEY_FAM & i.ToString, sFamily)
                oSett.SaveSett(KEY_DEP & i.ToString, sDepartment)
                oSett.SaveSett(KEY_TEL & i.ToString, sTelephone)
                With oLI
                    .SubItems.Item(LV_ITEM_FAMI).Text = sFamily
                    .SubItems.Item(LV_ITEM_DEPA).Text = sDepartment
                    .SubItems.Item(LV_ITEM_TELE).Text = sTelephone
                End With
                Exit Sub
            ElseIf sName.Equals(sRdn, StringComparison.CurrentCultureIgnoreCase) Then
                oSett.SaveSett(KEY_FAM & i.ToString, sFamily)
                oSett.SaveSett(KEY_DEP & i.ToString, sDepartment)
                oSett.SaveSett(KEY_TEL & i.ToString, sTelephone)
                With oLI
                    .SubItems.Item(LV_ITEM_FAMI).Text = sFamily
                    .SubItems.Item(LV_ITEM_DEPA).Text = sDepartment
                    .SubItems.Item(LV_ITEM_TELE).Text = sTelephone
                End With
                Exit Sub
            End If
        Next i

        ' This is reached only when every slot holds some other name; nothing is saved then.
        FillingArrayRdnFam()

    End Sub

    ''' <summary>
    ''' Builds text only in folder-and-file mode; in user mode the result is always empty. It joins
    ''' the first-column texts of checked rows with COMMA_S1 and then cuts the last two characters.
    ''' With nothing checked it falls back to the selected row's text, or returns empty.
    ''' </summary>
    Private Function UsersList() As String
        ' СДЕЛАЕМ строку Пользователей или Групп
        '
        Dim sbList As New StringBuilder
        If mbModeFoldsAndFiles Then
            Dim lvI As ListViewItem
            For Each lvI In lvRdn0.CheckedItems
                sbList.Append(lvI.SubItems.Item(0).Text).Append(COMMA_S1)
            Next lvI
            If sbList.Length > 0 Then
                sbList.Length -= 2
            ElseIf Not lvRdn0.SelectedItems Is Nothing Then
                If 0 < lvRdn0.SelectedItems.Count Then _
                sbList.Append(lvRdn0.SelectedItems.Item(0).SubItems.Item(0).Text)
            End If
        End If

        Return sbList.ToString

    End Function

    Private Sub RdnsCount(ByVal lvRdn As ListView)

        ' The label reads USERS, then the checked count, then S1_SLASH_S1, then the total. For
        ' lvRdn1 the total leaves out one row, the ICON_USER_PLUS row added by FillingRdns1. For
        ' example, 3 checked rows out of 5 in lvRdn1 give 3 and 4.
        Dim sb As New System.Text.StringBuilder(USERS)
        If lvRdn.CheckedItems.Count = 0 Then
            sb.Append("0")
        Else
            sb.Append(lvRdn.CheckedItems.Count.ToString)
        End If
        sb.Append(S1_SLASH_S1)
        If lvRdn Is lvRdn0 Then
            sb.Append(lvRdn.Items.Count.ToString)
        Else
            ' 20.10.2012
            sb.Append((lvRdn.Items.Count - 1).ToString)
            ' 20.10.2012
        End If
        lblRdnsCount.Text = sb.ToString
    End Sub

    Private Sub tvFolders_AfterCheck(ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.TreeViewEventArgs) _
                    Handles tvFolds.AfterCheck

        ' mbFolderChecked stops this handler from running again while SelectFirstCheckedFolder
        ' changes nodes.
        If mbFolderChecked Then Exit Sub

        ' Only nodes that have their own NodeFont are restyled. BeginUpdate is skipped during a
        ' cascade because the cascade already holds one.
        If e.Node.NodeFont IsNot Nothing Then
            If Not mbSubfolderChecked Then _
                tvFolds.BeginUpdate()
            If e.Node.Checked Then
                ' The text is padded to twice its length while the bold font is applied, then
                ' trimmed again, so the text ends unchanged apart from any trailing spaces it had.
                e.Node.Text = e.Node.Text & StrDup(e.Node.Text.Length, " ")
                e.Node.NodeFont = New Drawing.Font(MS_SANS_SERIF, e.Node.NodeFont.Size, FontStyle.Bold)
                e.Node.Text = e.Node.Text.TrimEnd
                e.Node.ForeColor = Color.Black
            Else
                e.Node.NodeFont = New Drawing.Font(MS_SANS_SERIF, e.Node.NodeFont.Size, FontStyle.Regular)
                ' An unchecked node in an 8-point font turns gray; one in any other size stays
                ' black.
                If 8 = e.Node.NodeFont.Size Then
                    e.Node.ForeColor = Color.Gray
                Else
                    e.Node.ForeColor = Color.Black
                End If
            End If
            If Not mbSubfolderChecked Then _
                tvFolds.EndUpdate()
        End If

        ' While subfolders are being checked, checking the root copies its state to its direct
        ' children only. Checking any other node checks the root again if any direct child is
        ' checked; the root is never unchecked here. mbSubfolderChecked stops the nested events
        ' that this raises from cascading again.
        If lblStatus.Text.Equals(CHECK_SUBFOLDS) Then
            If mbSubfolderChecked Then Exit Sub
            tvFolds.BeginUpdate()
            mbSubfolderChecked = True
            If e.Node Is tvFolds.Nodes.Item(0) Then
                Dim oTN As TreeNode
                For Each oTN In tvFolds.Nodes.Item(0).Nodes
                    oTN.Checked = e.Node.Checked
                Next oTN
            Else
                Dim oTN As TreeNode
                For Each oTN In tvFolds.Nodes.Item(0).Nodes
                    If oTN.Checked Then
                        tvFolds.Nodes.Item(0).Checked = True
                        Exit For
                    End If
                Next oTN
            End If
            mbSubfolderChecked = False
            TextBoxSubfoldersText()
            FoldersCount()
            tvFolds.EndUpdate()
            Exit Sub
        End If

        ' Outside that mode, if the selected folder is not checked, the first checked folder under
        ' the root is selected instead.
        txtSubfolders.Text = ""
        FoldersCount()

        ' Включаем Папку Selected
        If tvFolds.SelectedNode IsNot Nothing Then
            If tvFolds.SelectedNode.Checked Then Exit Sub
        End If
        mbFolderChecked = True
        SelectFirstCheckedFolder(tvFolds.Nodes.Item(0))
        mbFolderChecked = False

    End Sub

    Private Sub tvFolds_AfterCollapse(ByVal sender As Object, _
                       ByVal e As System.Windows.Forms.TreeViewEventArgs) _
                       Handles tvFolds.AfterCollapse
        ' The collapse work is handed to CollapseSubNodes.
        CollapseSubNodes(e.Node)
    End Sub

    Private Sub tvFolders_AfterSelect(ByVal sender As Object, _
                ByVal e As System.Windows.Forms.TreeViewEventArgs) _
                Handles tvFolds.AfterSelect

        ' Skipped while FillingFoldersAndFiles reselects a folder under mbFillTreeView, while this
        ' handler is already running, and during a subfolder check.
        If mbFillTreeView Then Exit Sub
        If mbFolderSelected Then Exit Sub

        ' Проверка - идёт ли проверка подпапок ?
        If lblStatus.Text.Equals(CHECK_SUBFOLDS) Then _
            Exit Sub

        mbFolderSelected = True
        If chkShowFiles.Checked Then FillingFiles(False)

        ' In user mode the folder's record, found by its Tag index, refills lvRdn0.
        If Not mbModeFoldsAndFiles Then
            txtRdns.Text = e.Node.Text
            txtFolder.Text = e.Node.Text
            txtFile.Text = ""
            With modPerm.gArrFolds(CInt(e.Node.Tag))
                FillingRdns0(.GroupOrUserPerm)
            End With
        End If
        ViewNodesFolderWithShowFilesChange(e.Node, True)

        StatusMessage(lblStatus, e.Node.Name)
        mbFolderSelected = False

    End Sub

    Private Sub tvFolders_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvFolds.LostFocus

        ' Leaving the tree clears the status text, except during a subfolder check.
        If lblStatus.Text.Equals(CHECK_SUBFOLDS) Then _
            Exit Sub
        StatusMessage(lblStatus, "")

    End Sub

    Public Sub FillingFoldersAndFiles(ByRef bLvFilesUpdate As Boolean, Optional ByVal bUserChange As Boolean = False)
        ' Заполняет Папки или Файлы для группы
        'bUserChange - означает что работаем дальше 
        ' только с изменением прав доступа
        ' которые происходят в результате выбора пользователем

        If lvRdn0.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        If tvFolds.Nodes.Count = 0 Then Exit Sub

        Dim sFold As String = "" ' Свойство - выбр. папка
        Dim sUser As String = ""

        If mbModeFoldsAndFiles Then
            If lvRdn0.Items.Count = 0 Then
                ItemsClear(True, True)
                Exit Sub
            End If
            sUser = lvRdn0.SelectedItems.Item(0).Name
        End If

        Me.Cursor = Cursors.WaitCursor


        Dim arTNod() As TreeNode = Nothing

        ' With bUserChange the visible nodes are saved and restored around the repaint, because
        ' PaintNodes calls EnsureVisible on many nodes and expands the root.
        If bUserChange Then
            arTNod = GetVisibleNodes() ' Запоминаем видимые Поля
        End If

        If tvFolds.SelectedNode IsNot Nothing Then
            sFold = tvFolds.SelectedNode.Name
        End If

        Me.Refresh()

        tvFolds.BeginUpdate()


        ' The tree is rebuilt from lblTopFolder only when it has fewer nodes than gArrFolds has
        ' records, as after pruning. For example, 10 records but 7 nodes causes a refill.
        If tvFolds.GetNodeCount(True) < (gArrFolds.GetUpperBound(0) + 1) Then _
            FillingFolders(lblTopFolder.Text)
        PaintNodes(tvFolds.Nodes.Item(0), sUser)


        tvFolds.Nodes.Item(0).EnsureVisible()
        SetVisibleNodes(arTNod)


        ' mbFillTreeView keeps the reselection from running tvFolders_AfterSelect.
        If sFold.Length > 0 Then
            mbFillTreeView = True
            SelectFolderNode(sFold)
            mbFillTreeView = False
        End If

        If bLvFilesUpdate Then FillingFiles(False)

        FoldersCount()


        tvFolds.EndUpdate()
        ' LockWindowUpdate(0) is the Win32 call that releases any window locked for drawing.
        LockWindowUpdate(0)
        StatusMessage(lblStatus, "")
        Me.Cursor = Cursors.Default

    End Sub

    Public Sub DeleteFoldersWithoutUsers()

        ' If pruning removes every node, root included, a single root is added back for
        ' gArrFolds(0) with the FOLD_E_COLL icon and Tag 0. Its text is the last path segment, or
        ' the whole path when that ends in a separator: "C:\Data" shows "Data", while "C:\" shows
        ' "C:\".
        StatusMessage(lblStatus, FOLDERS_DELETE & SYM_0)

        Dim iCount As Integer
        DeleteBranchesWithoutUser(tvFolds.Nodes.Item(0), iCount)

        With tvFolds.Nodes
            If .Count = 0 Then
                Dim sFolder As String = gArrFolds(0).FullPath
                Dim iPos As Integer = sFolder.LastIndexOf(System.IO.Path.DirectorySeparatorChar)
                Dim sFoldEnd As String = ""
                If iPos = sFolder.Length - 1 Then
                    sFoldEnd = sFolder
                Else
                    sFoldEnd = sFolder.Substring(iPos + 1)
                End If
                .Add(gArrFolds(0).FullPath, sFoldEnd, FOLD_E_COLL)
                .Item(0).Name = gArrFolds(0).FullPath
                .Item(0).Tag = 0
            End If
        End With
    End Sub

    Private Function PaintNodes( _
                            ByVal oNode As TreeNode, _
                            ByRef sUser As String, _
                   Optional ByRef bOnlyOneFolder As Boolean = False, _
                   Optional ByRef bOnlySubFolder As Boolean = False, _
                   Optional ByVal iLevel As Integer = 0, _
                   Optional ByRef iCount As Integer = 0 _
                  ) As Integer

        ' Walks oNode and its following siblings, recursing into children with iLevel + 1 and
        ' sharing the ByRef counter iCount. The part of the old key after the last U_LINE is kept,
        ' or SUFF_COLL if that part is empty, so the expanded or collapsed look survives a
        ' repaint. The front is FOLD_ with no user, otherwise the letter stored for sUser in the
        ' folder's gArrFolds record, or FOLD_E when that is empty, followed by U_LINE. The
        ' selected key swaps SUFF_COLL for SUFF_EXP.
        Do
            Dim bDrawFolder As Boolean = True
            With oNode
                Dim sLetter As String = ""
                Dim sImageKeyOld As String = .ImageKey
                Dim iPos As Integer = sImageKeyOld.LastIndexOf(U_LINE)
                Dim sSuff As String = sImageKeyOld.Substring(iPos + 1)
                If sSuff.Length = 0 Then sSuff = SUFF_COLL
                Dim sImageKey As String = ""
                If 0 = sUser.Length Then
                    sImageKey = FOLD_
                Else
                    sLetter = gArrFolds(CInt(oNode.Tag))(sUser)
                    If sLetter.Length = 0 Then
                        sImageKey = FOLD_E
                    Else
                        sImageKey = sLetter
                    End If
                    sImageKey = sImageKey & U_LINE
                End If
                sImageKey = sImageKey & sSuff
                If sImageKey.Length > 0 Then
                    .ImageKey = sImageKey
                    .SelectedImageKey = (sImageKey.Replace(SUFF_COLL, SUFF_EXP))
                Else
                    .ImageKey = FOLD_ & sSuff
                    .SelectedImageKey = FOLD_EXP
                End If

                FolderFont(oNode)

                iCount += 1
                ' Progress is shown at 20, 40, 60 and so on.
                If iCount Mod 20 = 0 Then
                    StatusMessage(lblStatus, FOLDERS_ACCESS & iCount.ToString)
                End If
                If .FirstNode IsNot Nothing Then PaintNodes(.FirstNode, sUser, , , iLevel + 1, iCount)

                ' Compares the first six characters of the node's key with those of its parent, so
                ' every key must be at least six characters long. bDrawFolder is always True here,
                ' so a node whose prefix differs from its parent's, or that is checked, is
                ' scrolled into view, which expands its ancestors.
                If oNode.Parent IsNot Nothing Then
                    Dim sLetterFolder As String = oNode.ImageKey.Substring(0, 6)
                    Dim sLetterFolderParent As String = oNode.Parent.ImageKey.Substring(0, 6)
                    If bDrawFolder = (Not sLetterFolder.Equals(sLetterFolderParent)) Then
                        oNode.EnsureVisible()
                    ElseIf bDrawFolder = oNode.Checked Then
                        oNode.EnsureVisible()
                    End If
                End If

                oNode = .NextNode
            End With
            ' With bOnlySubFolder only the first node is painted; by default the whole chain of
            ' siblings is.
            If bOnlySubFolder Then Exit Function

        Loop Until oNode Is Nothing
        ' Only the outermost call reports the final count, prunes the tree when rbShowFoldersPerm
        ' is checked, and expands the root.
        If iLevel = 0 Then
            StatusMessage(lblStatus, FOLDERS_ACCESS & iCount.ToString)
            If rbShowFoldersPerm.Checked Then DeleteFoldersWithoutUsers()
            tvFolds.Nodes.Item(0).Expand()

        End If
    End Function

    ''' <summary>
    ''' Works recursively on the whole sibling chain. At a leaf it walks forward through the
    ''' siblings, starting with the leaf itself. It stops at a checked node or at a key whose first
    ''' six characters differ from the parent's, and descends into each later sibling's children on
    ''' the way. If the walk runs past the last sibling the parent collapses; otherwise the node
    ''' where it stopped is made visible.
    ''' </summary>
    Private Sub CollapsedNodes(ByVal oNode As TreeNode)
        ' Сворачиваем всё ниже выделенного узла
        Dim oTNseled As TreeNode = Nothing
        Dim oTN As TreeNode = Nothing

        Do Until oNode Is Nothing
            With oNode
                If .FirstNode IsNot Nothing Then
                    CollapsedNodes(.FirstNode)
                Else
                    oTN = .Parent
                    oTNseled = oNode
                    Dim sLetterFolder As String = oTN.ImageKey.Substring(0, 6)
                    Do
                        If oTNseled.Checked Then Exit Do
                        If Not oTNseled.ImageKey.Substring(0, 6).Equals(sLetterFolder) Then _
                          Exit Do
                        oTNseled = oTNseled.NextNode
                        If oTNseled IsNot Nothing Then _
                            CollapsedNodes(oTNseled.FirstNode)

                    Loop Until oTNseled Is Nothing
                    If oTNseled Is Nothing Then
                        oTN.Collapse()
                    Else
                        oTNseled.EnsureVisible()
                    End If

                End If

                oNode = .NextNode
            End With
        Loop

    End Sub

    ''' <summary>
    ''' Prunes depth-first, children before parents. A node without children is removed when its key
    ''' equals FOLD_E_COLL, FOLD_E_EXP, FOLD_COLL or FOLD_EXP. The next sibling is taken before
    ''' Remove because a removed node no longer links to it. A parent is judged only after its
    ''' children, so a whole branch goes when every node in it has one of those keys. For example,
    ''' with parent A and children B and C, where only C has another key, B is removed and A stays
    ''' because C remains. iRemoveCount adds up removals across the whole recursion for the status
    ''' text.
    ''' </summary>
    Public Sub DeleteBranchesWithoutUser(ByVal oNode As TreeNode, ByRef iRemoveCount As Integer)
        ' Для найденной выбранного Пользователя находит все подпапки, не имеющие его прав. Удаляет их.

        Dim oTN As TreeNode
        Do
            With oNode
                If .FirstNode Is Nothing Then
                    If _
                       .ImageKey.Equals(FOLD_E_COLL) Or _
                       .ImageKey.Equals(FOLD_E_EXP) Or _
                       .ImageKey.Equals(FOLD_COLL) Or _
                       .ImageKey.Equals(FOLD_EXP) _
                        Then
                        oTN = .NextNode
                        .Remove()
                        iRemoveCount += 1
                        StatusMessage(lblStatus, FOLDERS_DELETE & iRemoveCount.ToString)
                        oNode = oTN
                    Else
                        oNode = .NextNode
                    End If
                Else
                    DeleteBranchesWithoutUser(.FirstNode, iRemoveCount)
                    If .FirstNode Is Nothing Then
                        If _
                            .ImageKey.Equals(FOLD_E_COLL) Or _
                            .ImageKey.Equals(FOLD_E_EXP) Or _
                            .ImageKey.Equals(FOLD_COLL) Or _
                            .ImageKey.Equals(FOLD_EXP) _
                        Then
                            oTN = .NextNode
                            .Remove()
                            iRemoveCount += 1
                            StatusMessage(lblStatus, FOLDERS_DELETE & iRemoveCount.ToString)
                            oNode = oTN
                        Else
                            oNode = .NextNode
                        End If
                    Else
                        oNode = .NextNode
                    End If

                End If
            End With
        Loop Until oNode Is Nothing
    End Sub

    Public Sub DeleteOneBranch(ByRef oNode As TreeNode)
        ' Removes oNode, then climbs through its ancestors, removing each one whose key is
        ' FOLD_E_COLL along with any other children it still has. The climb stops at the first
        ' ancestor with another key or when it reaches the root, which is never examined. Because
        ' oNode is ByRef, the caller's variable ends on the last node reached.
        Do
            With oNode
                Dim oTNp As TreeNode = .Parent
                If Not oNode.ImageKey.Equals(FOLD_E_COLL) Then _
                 Exit Sub
                oNode.Remove()
                oNode = oTNp
            End With
        Loop Until oNode.Parent Is Nothing
    End Sub

End Class
