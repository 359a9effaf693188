Imports MT1267

''' <summary>The CSV jobs in the standard mode: F11, F10, F8, F12, F3, F1.</summary>
Public Class CsvJobTests
    Inherits ScreenTest

    ''' <summary>
    ''' The file starts with the type line OTC and then the column line. After them come six data
    ''' rows, in order: a valid code, a non-numeric code, an empty code, a 31-character name, a
    ''' repeat of the first code under another name, and a row with a third field.
    ''' </summary>
    Private Function Sample() As String
        Return Csv("otc.csv", "OTC", "JAN,商品名", "4987000000011,かぜ薬Ａ", "abc,胃腸薬Ｂ", ",目薬Ｃ",
                   "4987000000028," & New String("Ａ"c, 31), "4987000000011,かぜ薬Ａ２", "4987000000035,鼻炎薬Ｄ,extra")
    End Function

    ''' <summary>F11 then F10 on the sample: six rows, three valid.</summary>
    Private Function ReadSample() As mFrmMT1267
        Dim frm = Start()
        AnswerFile(Sample())
        Key(frm, 11)
        Key(frm, 10)
        Return frm
    End Function

    <Fact>
    Public Sub SearchChecksShapeAndLeavesOnlyReadKeys()
        Dim frm = Start()
        AnswerFile(Sample())
        Key(frm, 11)
        ' F11 counts the six data rows, leaving the type and column lines out of the count. Only
        ' keys 1, 3 and 10 stay enabled, so F10 is the one step forward.
        Assert.Equal("6", frm.lblRead_Co.Text)
        Assert.Equal(Path.Combine(mstrWork, "otc.csv"), frm.txtCSV_File.Text)
        Assert.Equal("1,3,10", Enabled(frm))
    End Sub

    <Fact>
    Public Sub SearchCancelledResets()
        Dim frm = Start()
        AnswerClose()
        Key(frm, 11)
        Assert.Equal("", frm.txtCSV_File.Text)
        Assert.Equal("1,3,11,13,21", Enabled(frm))
    End Sub

    <Fact>
    Public Sub SearchRejectsShortLineNoDataAndWrongType()
        Dim frm = Start()
        AnswerFile(Csv("short.csv", "OTC", "JAN,商品名", "4987000000011,かぜ薬Ａ", "4987000000028"))
        Key(frm, 11)
        ' A file with its column line but no data rows is refused with its own message. Neither
        ' refusal leaves a read count.
        AnswerFile(Csv("empty.csv", "OTC", "JAN,商品名"))
        Key(frm, 11)
        Assert.Equal(2, mcolSeen.Count)
        Assert.Contains("行番号 : 4", mcolSeen(0))
        Assert.Contains("有効なデーターがありません。", mcolSeen(1))
        Assert.Equal("", frm.lblRead_Co.Text)
        Assert.Equal("1,3,11,13,21", Enabled(frm))
        frm.Close()

        ' The definition written by the first Start now expects the type POS, so the sample's OTC
        ' line is refused.
        Xml(mstrDef, "Xml種別", "Dummy,POS,0001,000,00000,000,0000,0000,,")
        frm = Start()
        AnswerFile(Sample())
        Key(frm, 11)
        Assert.Contains("ファイルの種別が違います。", mcolSeen(2))
        Assert.Equal("1,3,11,13,21", Enabled(frm))
    End Sub

    <Fact>
    Public Sub ReadChecksNumericZeroAndByteOfEveryRow()
        Dim frm = ReadSample()
        Assert.Equal("3", frm.lblOK_Co.Text)
        Assert.Equal("3", frm.lblNG_Co.Text)
        ' Entries are numbered by data row from 1. Row 2 fails the numeric check, row 3 the zero
        ' check, and row 4 the byte check on its 31-character name.
        Assert.Equal(" ,JAN(N)", gudtSyohn_Otc(2).mstrErr)
        Assert.Equal(" ,JAN(Z)", gudtSyohn_Otc(3).mstrErr)
        Assert.Equal(" ,商品名漢字(B)", gudtSyohn_Otc(4).mstrErr)
        ' Row 6 is one of the three valid rows even with its third field, and its code is kept as
        ' a number.
        Assert.Equal(4987000000035, gudtSyohn_Otc(6).mlngCD)
        Assert.Equal("1,3,8,12", Enabled(frm))
    End Sub

    <Fact>
    Public Sub ErrorCsvHoldsHeadColumnsAndErrorRows()
        Dim frm = ReadSample()
        Dim strOut As String = Path.Combine(mstrWork, "err.csv")
        AnswerFile(strOut)
        Key(frm, 8)
        Assert.Equal("ＣＳＶ書出しが終了しました。", frm.CntFP.mcntFPstrMsg)
        ' After the title line and the column line, each error row gives its row number, its code
        ' (0 when the code did not parse), its name and its error text. The row-4 name is written
        ' blank.
        Assert.Equal({"セルフメディケーションＣＳＶ取込処理(MT1267)", "ライン,商品,商品名,", "2,0,胃腸薬Ｂ, ,JAN(N),",
                      "3,0,目薬Ｃ, ,JAN(Z),", "4,4987000000028, , ,商品名漢字(B),"}, File.ReadAllLines(strOut))
        ' The folder of the saved file is remembered for the next save.
        Assert.Equal(mstrWork, gstrIniCSV_WRITE_PATHLast)

        ' A name without the .csv extension is refused, and closing the dialog cancels the save.
        AnswerFile(Path.Combine(mstrWork, "err.txt"))
        Key(frm, 8)
        Assert.Equal("ファイルの種類が違います。", frm.CntFP.mcntFPstrMsg)
        AnswerClose()
        Key(frm, 8)
        Assert.Equal("処理を中止しました。", frm.CntFP.mcntFPstrMsg)
    End Sub

    <Fact>
    Public Sub RegisterStoresDistinctValidCodesAndUpdatesExisting()
        ' One code from the sample is already stored with other values, so registering must
        ' overwrite it.
        SQL("INSERT INTO M_SYOHN_OTC VALUES (1, 4987000000035, '旧名称', 9, 'OLD', 20200101, 0)")
        Dim frm = ReadSample()
        Dim strCounts As String = ""
        ' The counts are read while the message shown after registering is still open.
        Answer(Sub(dlg)
                   strCounts = frm.lblSyori_Co.Text & "/" & frm.lblTouroku_Co.Text
                   dlg.Close()
               End Sub)
        Key(frm, 12)
        ' All three valid rows are processed but only two distinct codes are stored. The repeated
        ' 4987000000011 keeps its first name かぜ薬Ａ, and 4987000000035 has its old name, TNMTNO and
        ' PGMID replaced.
        Assert.Equal("3/2", strCounts)
        Assert.Equal({"4987000000011 かぜ薬Ａ 1 MT1267", "4987000000035 鼻炎薬Ｄ 1 MT1267"},
                     SQL("SELECT CD || ' ' || NM || ' ' || TNMTNO || ' ' || PGMID FROM M_SYOHN_OTC ORDER BY CD"))
        Assert.Equal("", frm.txtCSV_File.Text)
        Assert.Equal("1,3,11,13,21", Enabled(frm))
    End Sub

    <Fact>
    Public Sub ResetClearsFileAndCounts()
        Dim frm = ReadSample()
        ' F3 clears the file name and counts and restores the starting keys.
        Key(frm, 3)
        Assert.Equal("", frm.txtCSV_File.Text)
        Assert.Equal("", frm.lblOK_Co.Text)
        Assert.Equal("1,3,11,13,21", Enabled(frm))
    End Sub

    <Fact>
    Public Sub ExitWritesOperatorAndLastPathsBack()
        Dim frm = ReadSample()
        AnswerFile(Path.Combine(mstrWork, "err.csv"))
        ' A CSV save comes first so the remembered write folder has a value to be written back
        ' with the operator code.
        Key(frm, 8)
        Key(frm, 1)
        Assert.True(frm.IsDisposed)
        Assert.Equal("00001", Xml(mstrIni, "Xml担当者"))
        Assert.Equal(mstrWork, Xml(mstrIni, "XmlCSV_WRITE_PATHLast"))
    End Sub
End Class
