<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMT1267_選択
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lstFile = New System.Windows.Forms.ListBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lstFile.SetBounds(8, 8, 384, 300)
        Me.btnOK.SetBounds(216, 316, 84, 30)
        Me.btnOK.Text = "選択"
        Me.btnCancel.SetBounds(308, 316, 84, 30)
        Me.btnCancel.Text = "キャンセル"
        Me.AcceptButton = Me.btnOK
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(400, 356)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lstFile, Me.btnOK, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "取込ファイル選択"
    End Sub
    Friend WithEvents lstFile As System.Windows.Forms.ListBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
