''' <summary>
''' A dialog that stages two settings, grid lines in the main file list and a context-menu entry,
''' and applies them only on Apply or OK. Load fills the checkboxes from the current state. Each
''' checkbox handler stores the new value and uses Xor against the current value to flag whether it
''' differs. Apply acts only on flagged settings, and Apply and OK stay enabled only while a change
''' is still pending.
''' </summary>
Public Class frmOptions
    Private mbRunFromMenu As Boolean
    Private mbNewShowGrid As Boolean
    Private mbNewRunFromMenu As Boolean
    Private mbShowGridChange As Boolean
    Private mbRunFromMenuChange As Boolean
    ''' <summary>
    ''' Set only during Load, so the Checked assignments made there are not recorded as user
    ''' changes.
    ''' </summary>
    Private mbLoad As Boolean

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mbLoad = True
        chkShowGrid.Checked = gbShowGrid
        ' With gbIni set, the context-menu option is disabled and shown as off.
        chkRunFromMenu.Enabled = Not gbIni
        If gbIni Then
            mbRunFromMenu = False
        Else
            mbRunFromMenu = IsRunPravdosFromContextMenu()
        End If
        chkRunFromMenu.Checked = mbRunFromMenu
        btnApplyEnabled()
        mbLoad = False
    End Sub

    Private Sub chkShowGrid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowGrid.CheckedChanged
        If mbLoad Then Exit Sub
        mbNewShowGrid = chkShowGrid.Checked
        mbShowGridChange = mbNewShowGrid Xor gbShowGrid
        btnApplyEnabled()
    End Sub

    Private Sub chkRunFromMenu_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRunFromMenu.CheckedChanged
        If mbLoad Then Exit Sub
        mbNewRunFromMenu = chkRunFromMenu.Checked
        ' Compares with the state read at load or after the last Apply, not with the checkbox's
        ' previous value.
        mbRunFromMenuChange = mbNewRunFromMenu Xor mbRunFromMenu
        btnApplyEnabled()
    End Sub

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        If mbShowGridChange Then
            oSett.SaveSett(SHOW_GRID, IIf(mbNewShowGrid, "1", "0"))
            gbShowGrid = mbNewShowGrid
            mbShowGridChange = False
            frmMain.lvFiles.GridLines = gbShowGrid
        End If

        If mbRunFromMenuChange Then
            If mbNewRunFromMenu Then
                mbRunFromMenu = AddPravdosToContextMenu()
            Else
                mbRunFromMenu = Not (DeletePravdosFromContextMenu)
            End If
            ' A failed add or delete leaves the flag set, for example True Xor False gives True,
            ' so Apply stays enabled for a retry.
            mbRunFromMenuChange = mbNewRunFromMenu Xor mbRunFromMenu
        End If

        btnApplyEnabled()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' OK applies first and then closes, even if part of the apply failed.
        btnApply_Click(btnApply, Nothing)
        btnExit_Click(btnExit, Nothing)
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnApplyEnabled()
        btnApply.Enabled = mbShowGridChange Or mbRunFromMenuChange
        btnOK.Enabled = btnApply.Enabled
    End Sub

End Class
