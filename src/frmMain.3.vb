' Sets up the main window when it loads and saves its bounds whenever it moves. Load builds the
' caption, reads saved settings through GetSettingReg, restores the window bounds and fills the
' combo boxes, radio buttons and check boxes from module arrays and flags. It then fills the
' subfolder list, and if the command-line argument is an existing directory it shows the form and
' opens that directory. The mbLoad flag ties the two handlers together: while it is True, Move
' saves nothing, so moves made by Load itself are not written back.
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Stays True until every control is set, so the bound changes below do not reach the saved
        ' setting through frmMain_Move.
        mbLoad = True

        ' Column captions: three for the first list, two for the second, three for the file list.
        mArrRdn0Col(0) = msHeadFamR
        mArrRdn0Col(1) = msHeadDepaR
        mArrRdn0Col(2) = msHeadTeleR

        mArrRdn1Col(0) = msHeadFamU
        mArrRdn1Col(1) = msHeadDepaU

        mArrFileCol(0) = msHeadName
        mArrFileCol(1) = msHeadSize
        mArrFileCol(2) = msHeadDateM

        milIcon = New ImageList
        milIcon.ImageSize = New Size(16, 16)
        milIcon.ColorDepth = ColorDepth.Depth32Bit

        ' Runs before the caption is built, and the caption calls modPerm.FamilyByRDN.
        Call modPerm.FillingArrayRdnFam()

        With New Text.StringBuilder("ПросмотрПрав")
            .Append(" ").Append(gsAppVer)
            .Append("   ").Append(DOMEN_COLON & Environment.UserDomainName)
            ' IIf returns an Object, so the admin or user label is chosen by gbAdmin before
            ' Append.
            .Append("   ").Append(IIf(gbAdmin, ADMIN_COLON, USER_COLON))
            .Append(modPerm.FamilyByRDN(Environment.UserName))
            Me.Text = .ToString
        End With

        ' ПОЛУЧИТЬ размер формы из регистра
        GetSettingReg()

        ' A missing or malformed setting splits into fewer or more than four parts, for example an
        ' empty string gives one part, so the default start position stays.
        With Split(msWindowSize, ",")
            If (.Length = 4) Then
                ' Manual, so the saved place is kept rather than centred again after Load.
                Me.StartPosition = FormStartPosition.Manual
                Me.Left = .GetValue(0)
                Me.Top = .GetValue(1)
                Me.Width = .GetValue(2)
                Me.Height = .GetValue(3)
            End If
        End With

        lvRdn0.ListViewItemSorter = Comparer
        ' In folders-and-files mode the selection stays highlighted even when the list loses
        ' focus.
        lvRdn0.HideSelection = Not mbModeFoldsAndFiles

        ' The handler is called directly so the menu's saved check state takes effect at startup.
        Call mnuShowUsersAttr_CheckStateChanged(mnuShowUsersAttr, Nothing)

        lvFiles.ListViewItemSorter = Comparer

        lvFiles.GridLines = gbShowGrid

        With Me.ToolTip1
            .AutoPopDelay = 3000
            .InitialDelay = 200
            .ReshowDelay = 50
            .Active = True
            .ShowAlways = True

            ' Removes the '&' mnemonic markers, which would otherwise appear in the tooltip text.
            Call .SetToolTip(Me.btnRefresh, TEXT_REFRESH.Replace("&", ""))
            Call .SetToolTip(Me.btnExit, Me.btnExit.Text.Replace("&", ""))
        End With

        With Me.SplitRdnAndFolder
            .Panel1MinSize = 190
            .Panel2MinSize = 240
        End With

        With Me.SplitMain
            .Panel1MinSize = 430
            .Panel2MinSize = 320
        End With

        With cboLastDir
            .MaxDropDownItems = COMBO_FOLD_LEN
            .Items.Clear()

            ' The bounds are inclusive, so the array holds MAX_LAST_DIR + 1 slots; if every slot
            ' is empty, .Items(0) raises ArgumentOutOfRangeException.
            For i As Integer = 0 To MAX_LAST_DIR
                If mArrLastDir(i).Length > 0 Then
                    .Items.Add(mArrLastDir(i))
                End If
            Next

            .Text = .Items(0).ToString
        End With

        ' A path ending in B_S is shown whole, while any other path shows only its last part, so
        ' "D:\Share\Docs" gives "Docs"; an empty entry gives -1 on both sides and shows empty.
        If mArrLastDir(0).LastIndexOf(B_S) = mArrLastDir(0).Length - 1 Then
            lblTopFolder.Text = mArrLastDir(0)
        Else
            lblTopFolder.Text = Path.GetFileName(mArrLastDir(0))
        End If

        txtSubfolders.Text = ""

        With cboMaskUser
            .MaxDropDownItems = COMBO_FOLD_LEN - 5
            .Items.Clear()
            ' Empty entries are skipped.
            For i As Integer = 0 To MAX_MASK_USER
                If mArrMaskUser(i).Length > 0 Then
                    .Items.Add(mArrMaskUser(i))
                End If
            Next

            ' As with the folder list, this throws if every mask entry is empty.
            .SelectedIndex = 0
        End With

        With cboMaskFolder
            .MaxDropDownItems = COMBO_FOLD_LEN - 5
            .Items.Clear()
            For i As Integer = 0 To MAX_MASK_FOLDER
                If mArrMaskFolder(i).Length > 0 Then
                    .Items.Add(mArrMaskFolder(i))
                End If
            Next

            .SelectedIndex = 0
        End With

        With cboMaskFile
            .MaxDropDownItems = COMBO_FOLD_LEN - 5
            .Items.Clear()
            For i As Integer = 0 To MAX_MASK_FILE
                If mArrMaskFile(i).Length > 0 Then
                    .Items.Add(mArrMaskFile(i))
                End If
            Next

            .SelectedIndex = 0
        End With


        ' ПОЗИЦИИ НАСТРОЕК ИЗ РЕГИСТРА


        rbModeFoldsAndFiles.Checked = mbModeFoldsAndFiles
        rbGroupsAndUsers.Checked = Not mbModeFoldsAndFiles

        rbShowUsersAll.Checked = mbShowUsersAll
        rbShowUsersPerm.Checked = Not mbShowUsersAll

        rbShowFoldersAll.Checked = mbShowFoldsAll
        rbShowFoldersPerm.Checked = Not mbShowFoldsAll

        rbShowFilesAll.Checked = mbShowFilesAll
        rbShowFilesPerm.Checked = Not mbShowFilesAll

        rbAllSubDir.Checked = mbShowSubFold
        rbCurDir.Checked = Not mbShowSubFold

        chkOnlyFoldsAI.Checked = mbOnlyFoldsAI
        chkModeFiles.Checked = mbModeFiles

        ' Checking the box raises its handler only on a change; otherwise the handler is called
        ' directly so the unchecked state is still applied.
        If mbModeFiles And mbShowFiles Then
            chkShowFiles.Checked = True
        Else
            Call Me.chkShowFiles_CheckStateChanged(chkShowFiles, Nothing)
        End If

        mnuShowFiles.Enabled = mbModeFiles

        chkShowFiles.Enabled = mbModeFiles

        Call FillingSubfolders()

        mbLoad = False

        ' The form is shown first, so the window is visible while the directory loads.
        If DirectoryExists(gsCmdArg) Then
            Me.Show()
            Call TopDirChange(gsCmdArg, True)
        End If

    End Sub

    Private Sub frmMain_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move

        ' Saved in the form Load reads back: "left,top,width,height".
        If mbLoad Or Me.WindowState <> FormWindowState.Normal Then Exit Sub
        ' For example, it writes "100,50,800,600".
        oSett.SaveSett(WINDOW_SIZE, String.Join(",", Me.Left, Me.Top, Me.Width, Me.Height))

    End Sub

End Class
