Imports System.Drawing.Printing
Imports PdfSharpCore.Drawing
Imports PdfSharpCore.Pdf

''' <summary>
''' The error report: the rows of gudtSyohn_Otc with errors, on A4 landscape pages. gintPrintType
''' 1 shows it, 2 prints it to gstrPrinterNm, 3 writes it as a PDF to the file the screen chose.
''' </summary>
Public Class mFrmRptPrint
    Private Const mstrFont As String = "IPAGothic"
    ''' <summary>
    ''' 32 rows at 15 points from y 80 put the top of the last row at 545, inside the 595-point
    ''' height of A4 landscape.
    ''' </summary>
    Private Const mintRows As Integer = 32
    ''' <summary>
    ''' One list per page; each row holds the index, code, name and error text as strings.
    ''' </summary>
    Private mcolPage As New List(Of List(Of String()))
    ''' <summary>
    ''' The next page for PrintPage. BeginPrint resets it, so each preview render or print starts at
    ''' page 1.
    ''' </summary>
    Private mintPage As Integer
    Private WithEvents mdoc As New PrintDocument

    Private Sub mFrmRptPrint_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' An empty first page is added up front, so with no error rows the report still has one
        ' page of headings.
        mcolPage.Add(New List(Of String()))
        ' Index 0 is skipped, and the printed row number is the array index; 33 error rows make
        ' pages of 32 and 1.
        For intI As Integer = 1 To gudtSyohn_Otc.Length - 1
            With gudtSyohn_Otc(intI)
                If .mintERR <> 0 Then
                    If mcolPage(mcolPage.Count - 1).Count = mintRows Then
                        mcolPage.Add(New List(Of String()))
                    End If
                    mcolPage(mcolPage.Count - 1).Add(New String() {Format(intI, "#0"), Format(.mlngCD, "#0"), .mstrNM, .mstrErr})
                End If
            End With
        Next
        mdoc.DefaultPageSettings.Landscape = True
        If gintPrintType = 1 Then
            ' Only the preview is bound to the document; types 2 and 3 produce their output in
            ' Shown.
            ppcReport.Document = mdoc
        End If
    End Sub

    Private Sub mFrmRptPrint_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Printing and PDF wait for Shown, and then the form closes itself whether the output
        ' worked or not.
        If gintPrintType = 1 Then
            Exit Sub
        End If
        Try
            If gintPrintType = 2 Then
                ' A blank name keeps the default printer.
                If Trim(gstrPrinterNm) <> "" Then
                    mdoc.PrinterSettings.PrinterName = Trim(gstrPrinterNm)
                End If
                mdoc.Print()
            Else
                ' This is the file chosen by pfcCSV_Write_Main, so it must have run first; Save
                ' replaces the empty file it created.
                subPDF出力(gobjCommDB.mstrCSV_Write_File_Name)
            End If
        Catch ex As Exception
            gobjCommDB.psbログ出力("帳票出力失敗:" & ex.Message)
            If gobjCommDB.FncGET_MSG(20, 20) Then
                MsgBox(gobjCommDB.mstrMsg_1)
            End If
        End Try
        Me.Close()
    End Sub

    ''' <summary>One page in points: the title, the column names of report header 0, the rows.</summary>
    Private Sub subPage描画(ByVal intPage As Integer, ByVal drw As Action(Of String, Single, Single, Single))
        ' drw takes text, x, y and size in points, so print and PDF share this layout. The title
        ' drops full-width and half-width spaces, and page index 1 of 3 prints as 2 / 3.
        Dim sngX() As Single = {30, 70, 170, 440}
        drw(Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(" & gstrPGMID & ")", 30, 24, 14)
        drw(Format(intPage + 1, "#0") & " / " & Format(mcolPage.Count, "#0"), 720, 30, 9)
        With gudt帳票ヘッダー項目Data(0)
            Dim strHead() As String = {.mstrHeaderNm1, .mstrHeaderNm2, .mstrHeaderNm3, .mstrHeaderNm4}
            For intI As Integer = 0 To 3
                drw(strHead(intI), sngX(intI), 60, 9)
            Next
        End With
        For intRow As Integer = 0 To mcolPage(intPage).Count - 1
            For intI As Integer = 0 To 3
                drw(mcolPage(intPage)(intRow)(intI), sngX(intI), 80 + intRow * 15, 9)
            Next
        Next
    End Sub

    Private Sub mdoc_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles mdoc.BeginPrint
        mintPage = 0
    End Sub

    Private Sub mdoc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles mdoc.PrintPage
        ' Points make the print coordinates match those of the PDF.
        e.Graphics.PageUnit = GraphicsUnit.Point
        subPage描画(mintPage, Sub(strText, sngX, sngY, sngSize) e.Graphics.DrawString(strText, New Font(mstrFont, sngSize), Brushes.Black, sngX, sngY))
        mintPage += 1
        e.HasMorePages = mintPage < mcolPage.Count
    End Sub

    Private Sub subPDF出力(ByVal strFile As String)
        Dim pdf As New PdfDocument
        For intPage As Integer = 0 To mcolPage.Count - 1
            Dim page As PdfPage = pdf.AddPage()
            page.Size = PdfSharpCore.PageSize.A4
            page.Orientation = PdfSharpCore.PageOrientation.Landscape
            Using gfx As XGraphics = XGraphics.FromPdfPage(page)
                ' Each text goes top-left in a box 800 wide and twice the font size high; Unicode
                ' encoding lets Japanese text display.
                subPage描画(intPage, Sub(strText, sngX, sngY, sngSize) gfx.DrawString(strText,
                    New XFont(mstrFont, sngSize, XFontStyle.Regular, New XPdfFontOptions(PdfFontEncoding.Unicode)),
                    XBrushes.Black, New XRect(sngX, sngY, 800, sngSize * 2), XStringFormats.TopLeft))
            End Using
        Next
        pdf.Save(strFile)
    End Sub
End Class
