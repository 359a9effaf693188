<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMT1267_変更
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.txt名称 = New System.Windows.Forms.TextBox
        Me.txtタイトル = New System.Windows.Forms.TextBox
        Me.txt種別 = New System.Windows.Forms.TextBox
        Me.txtヘダー = New System.Windows.Forms.TextBox
        Me.txtJAN = New System.Windows.Forms.TextBox
        Me.txt帳票ヘッダーA = New System.Windows.Forms.TextBox
        Me.txtプリンター = New System.Windows.Forms.TextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Dim strName() As String = {"名称", "タイトル", "種別", "ヘダー", "JAN", "帳票ヘッダーA", "プリンター"}
        Dim txtLine() As System.Windows.Forms.TextBox = {Me.txt名称, Me.txtタイトル, Me.txt種別, Me.txtヘダー, Me.txtJAN, Me.txt帳票ヘッダーA, Me.txtプリンター}
        For intI As Integer = 0 To 6
            Dim lbl As New System.Windows.Forms.Label With {.Text = strName(intI)}
            lbl.SetBounds(8, 12 + intI * 32, 100, 24)
            txtLine(intI).SetBounds(112, 8 + intI * 32, 660, 24)
            Me.Controls.Add(lbl)
            Me.Controls.Add(txtLine(intI))
        Next
        Me.btnSave.SetBounds(596, 236, 84, 30)
        Me.btnSave.Text = "保存"
        Me.btnCancel.SetBounds(688, 236, 84, 30)
        Me.btnCancel.Text = "閉じる"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(784, 276)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    End Sub
    Friend WithEvents txt名称 As System.Windows.Forms.TextBox
    Friend WithEvents txtタイトル As System.Windows.Forms.TextBox
    Friend WithEvents txt種別 As System.Windows.Forms.TextBox
    Friend WithEvents txtヘダー As System.Windows.Forms.TextBox
    Friend WithEvents txtJAN As System.Windows.Forms.TextBox
    Friend WithEvents txt帳票ヘッダーA As System.Windows.Forms.TextBox
    Friend WithEvents txtプリンター As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
