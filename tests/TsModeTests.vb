Imports MT1267

''' <summary>SYS_TYPE 1, 社内TS 0: the definition's import folder, the chooser and the BackUp archive.</summary>
Public Class TsModeTests
    Inherits ScreenTest

    Private ReadOnly mstrImp As String = Path.Combine(mstrWork, "imp")

    ''' <summary>Starts in this mode, with the definition's import folder set to mstrImp.</summary>
    Private Function StartTs() As mFrmMT1267
        ' A first start writes the default definition, which is then pointed at mstrImp with no
        ' fixed file name. SYS_TYPE 1 and the log folder go into the settings before the real
        ' start.
        Start().Close()
        Xml(mstrDef, "Xml取込パス", mstrImp)
        Xml(mstrDef, "Xml取込ファイル", "")
        Xml(mstrIni, "XmlSYS_TYPE", "1")
        Xml(mstrIni, "XmlLOG_PATH", mstrWork)
        Return Start()
    End Function

    <Fact>
    Public Sub SearchOpensChooserForSeveralFiles()
        Directory.CreateDirectory(mstrImp)
        Csv("imp/a.csv", "OTC", "JAN,商品名", "4987000000011,かぜ薬Ａ")
        Csv("imp/b.csv", "OTC", "JAN,商品名", "4987000000011,かぜ薬Ａ", "4987000000028,胃腸薬Ｂ")
        Dim frm = StartTs()
        ' Start on its own creates the BackUp folder under the import folder and logs its path.
        Assert.True(Directory.Exists(Path.Combine(mstrImp, "BackUp")))
        Assert.Contains("BackUpディレクトリ:" & mstrImp & "\BackUp", File.ReadAllText(Path.Combine(mstrWork, "MT1267.log"), Text.Encoding.GetEncoding("Shift_JIS")))
        ' With two files found, the file box shows only the folder.
        Assert.Equal(mstrImp, frm.txtCSV_File.Text)

        ' F11 then opens a chooser listing the CSV names. b.csv holds two data rows, so the read
        ' count becomes 2.
        Answer(Sub(dlg)
                   Dim lst = All(dlg).OfType(Of ListBox).Single()
                   Assert.Equal({"a.csv", "b.csv"}, lst.Items.Cast(Of String).OrderBy(Function(s) s))
                   lst.SelectedItem = "b.csv"
                   dlg.AcceptButton.PerformClick()
               End Sub)
        Key(frm, 11)
        Assert.Equal("2", frm.lblRead_Co.Text)
        Assert.Equal(mstrImp & "\b.csv", frm.txtCSV_File.Text)

        ' After F3, closing the chooser reads nothing.
        Key(frm, 3)
        AnswerClose()
        Key(frm, 11)
        Assert.Equal("", frm.lblRead_Co.Text)
    End Sub

    <Fact>
    Public Sub RegisterMovesSingleFileToBackUp()
        Directory.CreateDirectory(mstrImp)
        Csv("imp/otcitem.csv", "OTC", "JAN,商品名", "4987000000011,かぜ薬Ａ")
        Dim frm = StartTs()
        ' With a single file in the folder, Start fills in its full path.
        Assert.Equal(mstrImp & "\otcitem.csv", frm.txtCSV_File.Text)
        Key(frm, 11)
        Key(frm, 10)
        Key(frm, 12)
        Assert.Equal({"4987000000011"}, SQL("SELECT CD FROM M_SYOHN_OTC"))
        ' Registering empties the import folder, and the file reappears in BackUp with 14 digits
        ' appended to its name.
        Assert.Empty(Directory.GetFiles(mstrImp))
        Assert.Matches("otcitem_\d{14}\.csv$", Directory.GetFiles(Path.Combine(mstrImp, "BackUp")).Single())
    End Sub
End Class
