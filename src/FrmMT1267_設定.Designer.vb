<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMT1267_設定
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lbl取込パス = New System.Windows.Forms.Label
        Me.txt取込パス = New System.Windows.Forms.TextBox
        Me.lbl取込ファイル = New System.Windows.Forms.Label
        Me.txt取込ファイル = New System.Windows.Forms.TextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lbl取込パス.SetBounds(8, 12, 100, 24)
        Me.lbl取込パス.Text = "取込パス"
        Me.txt取込パス.SetBounds(112, 8, 460, 24)
        Me.lbl取込ファイル.SetBounds(8, 44, 100, 24)
        Me.lbl取込ファイル.Text = "取込ファイル"
        Me.txt取込ファイル.SetBounds(112, 40, 460, 24)
        Me.btnSave.SetBounds(396, 76, 84, 30)
        Me.btnSave.Text = "保存"
        Me.btnCancel.SetBounds(488, 76, 84, 30)
        Me.btnCancel.Text = "閉じる"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(584, 116)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lbl取込パス, Me.txt取込パス, Me.lbl取込ファイル, Me.txt取込ファイル, Me.btnSave, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "取込設定"
    End Sub
    Friend WithEvents lbl取込パス As System.Windows.Forms.Label
    Friend WithEvents txt取込パス As System.Windows.Forms.TextBox
    Friend WithEvents lbl取込ファイル As System.Windows.Forms.Label
    Friend WithEvents txt取込ファイル As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
