<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPassWord
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblPassWord = New System.Windows.Forms.Label
        Me.txtPassWord = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblPassWord.SetBounds(12, 16, 90, 24)
        Me.lblPassWord.Text = "パスワード :"
        Me.txtPassWord.SetBounds(104, 12, 140, 24)
        Me.txtPassWord.PasswordChar = "*"c
        Me.txtPassWord.MaxLength = 9
        Me.btnOK.SetBounds(88, 52, 76, 28)
        Me.btnOK.Text = "OK"
        Me.btnCancel.SetBounds(168, 52, 76, 28)
        Me.btnCancel.Text = "キャンセル"
        Me.AcceptButton = Me.btnOK
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(260, 92)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblPassWord, Me.txtPassWord, Me.btnOK, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "担当者パスワード"
    End Sub
    Friend WithEvents lblPassWord As System.Windows.Forms.Label
    Friend WithEvents txtPassWord As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
