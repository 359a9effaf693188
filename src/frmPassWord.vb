''' <summary>The password dialog: Enter or OK takes the number typed, Esc or cancel gives 0.</summary>
Public Class frmPassWord
    Public mintPassWord As Integer

    ''' <summary>The same instance is shown at each operator change: it starts empty each time.</summary>
    Private Sub frmPassWord_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        mintPassWord = 0
        txtPassWord.Text = ""
        Me.ActiveControl = txtPassWord
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        mintPassWord = CInt(Val(txtPassWord.Text))
        Me.Close()
    End Sub
End Class
