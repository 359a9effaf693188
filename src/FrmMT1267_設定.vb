''' <summary>The import settings of the screen definition: the import folder and the fixed file name.</summary>
Public Class FrmMT1267_設定

    Private Sub FrmMT1267_設定_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        txt取込パス.Text = mFrmMT1267.mXml画面定義.Xml取込パス
        txt取込ファイル.Text = mFrmMT1267.mXml画面定義.Xml取込ファイル
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Dim xmlNew As mFrmMT1267.XmlData = mFrmMT1267.mXml画面定義
        xmlNew.Xml取込パス = txt取込パス.Text
        xmlNew.Xml取込ファイル = txt取込ファイル.Text
        If FrmMT1267_変更.psb画面定義保存(xmlNew) Then
            Me.Close()
        End If
    End Sub
End Class
