Imports System.IO

''' <summary>
''' Changes (or, with gblnRead_only, shows) the screen definition. Saving applies it through the
''' screen's subXml_to_項目Data and writes it to the screen's definition file.
''' </summary>
Public Class FrmMT1267_変更
    Public mXml画面定義 As mFrmMT1267.XmlData = mFrmMT1267.mXml画面定義
    Public gblnRead_only As Boolean
    Public gblnSetFlag As Boolean

    Private Sub FrmMT1267_変更_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        txt名称.Text = mXml画面定義.Xml名称
        txtタイトル.Text = mXml画面定義.Xmlタイトル
        txt種別.Text = mXml画面定義.Xml種別
        txtヘダー.Text = mXml画面定義.Xmlヘダー
        txtJAN.Text = mXml画面定義.XmlJAN
        txt帳票ヘッダーA.Text = mXml画面定義.Xml帳票ヘッダーA
        txtプリンター.Text = mXml画面定義.Xmlプリンター
        For Each txt As TextBox In New TextBox() {txt名称, txtタイトル, txt種別, txtヘダー, txtJAN, txt帳票ヘッダーA, txtプリンター}
            txt.ReadOnly = gblnRead_only
        Next
        btnSave.Visible = Not gblnRead_only
        Me.Text = If(gblnRead_only, "画面定義確認", "画面定義変更")
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        mXml画面定義.Xml名称 = txt名称.Text
        mXml画面定義.Xmlタイトル = txtタイトル.Text
        mXml画面定義.Xml種別 = txt種別.Text
        mXml画面定義.Xmlヘダー = txtヘダー.Text
        mXml画面定義.XmlJAN = txtJAN.Text
        mXml画面定義.Xml帳票ヘッダーA = txt帳票ヘッダーA.Text
        mXml画面定義.Xmlプリンター = txtプリンター.Text
        If psb画面定義保存(mXml画面定義) Then
            gblnSetFlag = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Applies a definition to the screen and writes it to its file. One the screen can't take is
    ''' refused with message 90: the screen's definition is put back and nothing is written.
    ''' </summary>
    Friend Shared Function psb画面定義保存(ByVal xmlNew As mFrmMT1267.XmlData) As Boolean
        Dim xmlOld As mFrmMT1267.XmlData = mFrmMT1267.mXml画面定義
        Try
            mFrmMT1267.mXml画面定義 = xmlNew
            mFrmMT1267.subXml_to_項目Data()
        Catch ex As Exception
            mFrmMT1267.mXml画面定義 = xmlOld
            mFrmMT1267.subXml_to_項目Data()
            If gobjCommDB.FncGET_MSG(90, 90) Then
                MsgBox(gobjCommDB.mstrMsg_1)
            End If
            Return False
        End Try
        Using sw As New StreamWriter(mFrmMT1267.mstrXml画面定義_File, False, mFrmMT1267.Shift_JIS)
            mFrmMT1267.serializer.Serialize(sw, xmlNew)
        End Using
        Return True
    End Function
End Class
