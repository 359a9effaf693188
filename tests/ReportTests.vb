Imports MT1267

''' <summary>The error report behind F7: the PDF of the error rows, through the screen's slot-7 code.</summary>
Public Class ReportTests
    Inherits ScreenTest

    <Fact>
    Public Sub SlotSevenWritesErrorRowsAsPdf()
        Dim frm = Start()
        ' 33 error rows: one page holds 32.
        AnswerFile(Csv("otc.csv", {"OTC", "JAN,商品名", "4987000000011,かぜ薬Ａ"}.Concat(Enumerable.Repeat("abc,胃腸薬Ｂ", 33)).ToArray()))
        Key(frm, 11)
        Key(frm, 10)
        Dim strPdf As String = Path.Combine(mstrWork, "err.pdf")
        AnswerFile(strPdf)
        Slot(frm, 7)
        Assert.Empty(mcolSeen)
        Assert.Equal("ＰＤＦ書出し中です。", frm.CntFP.mcntFPstrMsg)
        Dim strPdf本文 As String = File.ReadAllText(strPdf, Text.Encoding.ASCII)
        Assert.StartsWith("%PDF", strPdf本文)
        Assert.Equal(2, Text.RegularExpressions.Regex.Matches(strPdf本文, "/Type /Page\b").Count)
    End Sub
End Class
