Imports MT1267

''' <summary>Shift+F1 and an unknown operator at start: the master picker and the password dialog.</summary>
Public Class OperatorTests
    Inherits ScreenTest

    ''' <summary>
    ''' Selects the one list item whose text equals the code, then presses the dialog's accept
    ''' button. The picker must hold exactly one list view.
    ''' </summary>
    Private Shared Sub Pick(ByVal dlg As Form, ByVal strCD As String)
        Dim lvw = All(dlg).OfType(Of ListView).Single()
        lvw.SelectedItems.Clear()
        lvw.Items.Cast(Of ListViewItem).First(Function(itm) itm.Text = strCD).Selected = True
        dlg.AcceptButton.PerformClick()
    End Sub

    Private Sub AnswerPick(ByVal strCD As String)
        Answer(Sub(dlg) Pick(dlg, strCD))
    End Sub

    Private Sub AnswerPassWord(ByVal strPassWord As String)
        Answer(Sub(dlg)
                   All(dlg).OfType(Of TextBox).Single().Text = strPassWord
                   dlg.AcceptButton.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub ShiftF1ChangesOperatorBehindPassword()
        Dim frm = Start()
        ' Closing the picker without a choice keeps the current operator.
        AnswerClose()
        Key(frm, 1, True)
        Assert.Equal("山田 太郎", frm.CntHP.mcntHP_NAME(9))

        ' These answers are queued in the order the dialogs open within one key press: picker,
        ' wrong password, its message, picker again, right password.
        AnswerPick("00002")
        AnswerPassWord("9999")
        Answer(AddressOf Seen)
        AnswerPick("00002")
        AnswerPassWord("1234")
        Key(frm, 1, True)
        Assert.Contains("パスワードが違います。担当者入力できません", mcolSeen.Single())
        ' Header slot 8 holds the operator code and slot 9 the operator name.
        Assert.Equal("00002", frm.CntHP.mcntHP_NAME(8))
        Assert.Equal("鈴木 花子", frm.CntHP.mcntHP_NAME(9))
        Assert.Equal("1,3,11,13,21", Enabled(frm))

        ' F1 exits and writes the new operator back to the settings file.
        Key(frm, 1)
        Assert.Equal("00002", Xml(mstrIni, "Xml担当者"))
    End Sub

    <Fact>
    Public Sub UnknownOperatorAtStartOpensPicker()
        Xml(mstrIni, "Xml担当者", "00009")
        Dim strName As String = ""
        ' The picker opens while Start is still running, so the header is read through the default
        ' instance.
        Answer(Sub(dlg)
                   strName = Global.MT1267.My.MyProject.Forms.mFrmMT1267.CntHP.mcntHP_NAME(9)
                   Pick(dlg, "00001")
               End Sub)
        Dim frm = Start()
        Assert.Equal("担当者未登録", strName)
        Assert.Equal("山田 太郎", frm.CntHP.mcntHP_NAME(9))
        ' The chosen code 00001 is kept as the number 1.
        Assert.Equal(1, glngIni担当者)
    End Sub
End Class
