''' <summary>
''' Checks that the source folder exists and that a destination was typed. It then passes both, the
''' overwrite choice and the status labels of the main window and of this form to
''' CopyWithPermissions, under a wait cursor.
''' </summary>
Public Class frmCopy

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        Dim sFrom As String = txtFrom.Text.Trim
        Dim sTo As String = txtTo.Text.Trim
        ' Nothing is refused silently: a missing source or an empty destination is reported.
        If Not DirectoryExists(sFrom) Then
            MsgExcl("Путь не найден" & ControlChars.CrLf & sFrom)
            Exit Sub
        End If
        ' The destination need not exist yet; only an entry that is blank after trimming is
        ' refused.
        If sTo.Length = 0 Then
            MsgExcl("Укажите папку назначения")
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        CopyWithPermissions(sFrom, sTo, chkOverwrite.Checked, frmMain.lblStatus, lblCopy, lblCopyFrom, lblCopyTo)
        Me.Cursor = Cursors.Default
        lblCopy.Text = "Копирование завершено"
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

End Class
