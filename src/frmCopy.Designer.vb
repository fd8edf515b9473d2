<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCopy
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblFrom = New System.Windows.Forms.Label
        Me.txtFrom = New System.Windows.Forms.TextBox
        Me.lblTo = New System.Windows.Forms.Label
        Me.txtTo = New System.Windows.Forms.TextBox
        Me.chkOverwrite = New System.Windows.Forms.CheckBox
        Me.lblCopy = New System.Windows.Forms.Label
        Me.lblCopyFrom = New System.Windows.Forms.Label
        Me.lblCopyTo = New System.Windows.Forms.Label
        Me.btnCopy = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblFrom
        '
        Me.lblFrom.Location = New System.Drawing.Point(12, 12)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(100, 20)
        Me.lblFrom.TabIndex = 0
        Me.lblFrom.Text = "&Из папки:"
        '
        'txtFrom
        '
        Me.txtFrom.Location = New System.Drawing.Point(118, 12)
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(400, 20)
        Me.txtFrom.TabIndex = 1
        '
        'lblTo
        '
        Me.lblTo.Location = New System.Drawing.Point(12, 40)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(100, 20)
        Me.lblTo.TabIndex = 2
        Me.lblTo.Text = "&В папку:"
        '
        'txtTo
        '
        Me.txtTo.Location = New System.Drawing.Point(118, 40)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(400, 20)
        Me.txtTo.TabIndex = 3
        '
        'chkOverwrite
        '
        Me.chkOverwrite.Location = New System.Drawing.Point(118, 66)
        Me.chkOverwrite.Name = "chkOverwrite"
        Me.chkOverwrite.Size = New System.Drawing.Size(400, 23)
        Me.chkOverwrite.TabIndex = 4
        Me.chkOverwrite.Text = "&Заменять существующие файлы"
        Me.chkOverwrite.UseVisualStyleBackColor = True
        '
        'lblCopy
        '
        Me.lblCopy.Location = New System.Drawing.Point(12, 96)
        Me.lblCopy.Name = "lblCopy"
        Me.lblCopy.Size = New System.Drawing.Size(506, 20)
        Me.lblCopy.TabIndex = 5
        '
        'lblCopyFrom
        '
        Me.lblCopyFrom.AutoEllipsis = True
        Me.lblCopyFrom.Location = New System.Drawing.Point(12, 118)
        Me.lblCopyFrom.Name = "lblCopyFrom"
        Me.lblCopyFrom.Size = New System.Drawing.Size(506, 20)
        Me.lblCopyFrom.TabIndex = 6
        '
        'lblCopyTo
        '
        Me.lblCopyTo.AutoEllipsis = True
        Me.lblCopyTo.Location = New System.Drawing.Point(12, 140)
        Me.lblCopyTo.Name = "lblCopyTo"
        Me.lblCopyTo.Size = New System.Drawing.Size(506, 20)
        Me.lblCopyTo.TabIndex = 7
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(358, 170)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(77, 22)
        Me.btnCopy.TabIndex = 8
        Me.btnCopy.Text = "&Копировать"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(441, 170)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(77, 22)
        Me.btnExit.TabIndex = 9
        Me.btnExit.Text = "В&ыход"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'frmCopy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(530, 204)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.lblCopyTo)
        Me.Controls.Add(Me.lblCopyFrom)
        Me.Controls.Add(Me.lblCopy)
        Me.Controls.Add(Me.chkOverwrite)
        Me.Controls.Add(Me.txtTo)
        Me.Controls.Add(Me.lblTo)
        Me.Controls.Add(Me.txtFrom)
        Me.Controls.Add(Me.lblFrom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCopy"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Копировать с правами доступа"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents txtFrom As System.Windows.Forms.TextBox
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents chkOverwrite As System.Windows.Forms.CheckBox
    Friend WithEvents lblCopy As System.Windows.Forms.Label
    Friend WithEvents lblCopyFrom As System.Windows.Forms.Label
    Friend WithEvents lblCopyTo As System.Windows.Forms.Label
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
End Class
