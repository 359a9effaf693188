''' <summary>The password dialog: Enter or OK takes the number typed, Esc or cancel gives 0.</summary>
Public Class frmPassWord
    Public mintPassWord As Integer

    Private Sub frmPassWord_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        mintPassWord = 0
        txtPassWord.Text = ""
        txtPassWord.Focus()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        mintPassWord = CInt(Val(txtPassWord.Text))
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        mintPassWord = 0
        Me.Close()
    End Sub
End Class
