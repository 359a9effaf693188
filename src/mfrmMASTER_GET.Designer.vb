Namespace frmMASTER_GET

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class mfrmMASTER_GET
        Inherits System.Windows.Forms.Form

        Public Sub New()
            InitializeComponent()
        End Sub

        Private Sub InitializeComponent()
            Me.lvwMaster = New System.Windows.Forms.ListView
            Me.btnOK = New System.Windows.Forms.Button
            Me.btnCancel = New System.Windows.Forms.Button
            Me.lvwMaster.SetBounds(8, 8, 384, 400)
            Me.lvwMaster.View = System.Windows.Forms.View.Details
            Me.lvwMaster.FullRowSelect = True
            Me.lvwMaster.HideSelection = False
            Me.lvwMaster.MultiSelect = False
            Me.lvwMaster.Columns.Add("コード", 80)
            Me.lvwMaster.Columns.Add("名称", 280)
            Me.btnOK.SetBounds(216, 416, 84, 30)
            Me.btnOK.Text = "選択"
            Me.btnCancel.SetBounds(308, 416, 84, 30)
            Me.btnCancel.Text = "キャンセル"
            Me.AcceptButton = Me.btnOK
            Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.CancelButton = Me.btnCancel
            Me.ClientSize = New System.Drawing.Size(400, 456)
            Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lvwMaster, Me.btnOK, Me.btnCancel})
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        End Sub
        Friend WithEvents lvwMaster As System.Windows.Forms.ListView
        Friend WithEvents btnOK As System.Windows.Forms.Button
        Friend WithEvents btnCancel As System.Windows.Forms.Button
    End Class

End Namespace
