Imports MT1267

Public Class StartTests
    Inherits ScreenTest

    <Fact>
    Public Sub StartFillsHeaderFromSettingsAndOperator()
        Dim frm = Start()
        Assert.Equal("山田 太郎", frm.CntHP.mcntHP_NAME(9))
        ' Slot 8 shows the operator code as a number and slot 9 shows the name.
        Assert.Equal("1", frm.CntHP.mcntHP_NAME(8))
        Assert.Equal("セルフメディケーションＣＳＶ取込  処理", frm.CntHP.mcntHP_NAME(0))
        Assert.Equal("1,3,11,13,21", Enabled(frm))
        ' The constructor deleted the definition, so Start has written a new one.
        Assert.True(File.Exists(mstrDef))
    End Sub

    <Fact>
    Public Sub UnreadableDefinitionClosesScreenAfterMessage()
        ' A definition that is not XML makes Start show this message and close the screen.
        File.WriteAllText(mstrDef, "not xml")
        Dim frm = Start()
        Assert.Equal("画面定義が読めません。", mcolSeen.Single())
        Assert.True(frm.IsDisposed)
    End Sub
End Class
