<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Me.btnApply = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.chkShowGrid = New System.Windows.Forms.CheckBox
        Me.chkRunFromMenu = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'btnApply
        '
        Me.btnApply.Location = New System.Drawing.Point(121, 70)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(77, 22)
        Me.btnApply.TabIndex = 2
        Me.btnApply.Text = "&Применить"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(204, 70)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(77, 22)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(287, 70)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(77, 22)
        Me.btnExit.TabIndex = 4
        Me.btnExit.Text = "В&ыход"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'chkShowGrid
        '
        Me.chkShowGrid.Location = New System.Drawing.Point(24, 12)
        Me.chkShowGrid.Name = "chkShowGrid"
        Me.chkShowGrid.Size = New System.Drawing.Size(330, 23)
        Me.chkShowGrid.TabIndex = 6
        Me.chkShowGrid.Text = "О&тображать линии сетки в поле ""Файлы"""
        Me.chkShowGrid.UseVisualStyleBackColor = True
        '
        'chkRunFromMenu
        '
        Me.chkRunFromMenu.Location = New System.Drawing.Point(24, 36)
        Me.chkRunFromMenu.Name = "chkRunFromMenu"
        Me.chkRunFromMenu.Size = New System.Drawing.Size(330, 23)
        Me.chkRunFromMenu.TabIndex = 7
        Me.chkRunFromMenu.Text = "&Запуск программы из контекстного меню папки"
        Me.chkRunFromMenu.UseVisualStyleBackColor = True
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(383, 112)
        Me.Controls.Add(Me.chkRunFromMenu)
        Me.Controls.Add(Me.chkShowGrid)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnApply)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Настройки"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents chkShowGrid As System.Windows.Forms.CheckBox
    Friend WithEvents chkRunFromMenu As System.Windows.Forms.CheckBox
End Class
