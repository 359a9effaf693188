Imports MT1267

''' <summary>Shift+F9: the screen definition changed through FrmMT1267_変更.</summary>
Public Class DefinitionTests
    Inherits ScreenTest

    <Fact>
    Public Sub ShiftF9SavesDefinitionThatTheScreenThenUses()
        Dim frm = Start()
        Answer(Sub(dlg)
                   With DirectCast(dlg, FrmMT1267_変更)
                       ' The JAN line's last number is 0005, so below the 5-digit code passes and
                       ' the 6-digit code fails the byte check.
                       .txt名称.Text = "Dummy,OTC取込,Flag,col,Check,Num,Zero,Byte,,"
                       .txtJAN.Text = "Dummy,JAN,0001,001,00001,001,0001,0005,,"
                       .btnSave.PerformClick()
                   End With
               End Sub)
        Key(frm, 9, True)
        Assert.Equal("OTC取込", frm.lblTiTle.Text)
        Assert.Equal("Dummy,JAN,0001,001,00001,001,0001,0005,,", Xml(mstrDef, "XmlJAN"))
        ' Lines not edited in the dialog are saved as they were.
        Assert.Equal("Dummy,                 商品名漢字,0001,002,0000,0000,0000,0060,,", Xml(mstrDef, "Xml漢字"))

        AnswerFile(Csv("jan5.csv", "OTC", "JAN,商品名", "12345,かぜ薬Ａ", "123456,胃腸薬Ｂ"))
        Key(frm, 11)
        Key(frm, 10)
        Assert.Equal("1", frm.lblOK_Co.Text)
        Assert.Equal(" ,JAN(B)", gudtSyohn_Otc(2).mstrErr)
    End Sub

    <Fact>
    Public Sub ShiftF9RefusesLineThatDoesNotParse()
        Dim frm = Start()
        ' The bytes are kept so the test can show that a refused save leaves the file unchanged.
        Dim bytDef() As Byte = File.ReadAllBytes(mstrDef)
        Answer(Sub(dlg)
                   With DirectCast(dlg, FrmMT1267_変更)
                       .txtJAN.Text = "Dummy,JAN,0001,001"
                       .btnSave.PerformClick()
                       .Close()
                   End With
               End Sub)
        ' The message raised by the save is answered next, before the dialog's own Close runs.
        Answer(AddressOf Seen)
        Key(frm, 9, True)
        Assert.Equal("画面定義が読めません。", mcolSeen.Single())
        Assert.Equal(bytDef, File.ReadAllBytes(mstrDef))
        ' The loaded definition in memory also stays as before: entry 2 keeps byte limit 13 and
        ' there are still two columns.
        Assert.Equal(13, gudt項目Data(2).intByte)
        Assert.Equal(2, gintMax_colam)
    End Sub
End Class
