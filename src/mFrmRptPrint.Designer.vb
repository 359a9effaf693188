<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mFrmRptPrint
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.ppcReport = New System.Windows.Forms.PrintPreviewControl
        Me.ppcReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ppcReport.Zoom = 1.0
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.ppcReport)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "エラーリスト"
    End Sub
    Friend WithEvents ppcReport As System.Windows.Forms.PrintPreviewControl
End Class
