Imports MT1267

Public Class StartTests
    Inherits ScreenTest

    <Fact>
    Public Sub StartFillsHeaderFromSettingsAndOperator()
        Dim frm = Start()
        Assert.Equal("山田 太郎", frm.CntHP.mcntHP_NAME(9))
        Assert.Equal("1", frm.CntHP.mcntHP_NAME(8))
        Assert.Equal("セルフメディケーションＣＳＶ取込  処理", frm.CntHP.mcntHP_NAME(0))
        Assert.Equal("1,3,11,13,21", Enabled(frm))
        Assert.True(File.Exists(mstrDef))
    End Sub
End Class
