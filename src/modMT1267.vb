Imports System.Data.OracleClient

''' <summary>
''' The globals the screen and its sub-forms share: settings copies, definition items, the rows
''' read from the CSV and the shared objects.
''' </summary>
Public Module modMT1267
    Public gstrVER As String
    Public gstrAPL_PATH As String
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer

    '初期設定の写し
    Public gintIni会社 As Integer
    Public gintIni店舗 As Integer
    Public gstrIni名称 As String
    Public gintIni端末 As Integer
    Public gstrIni端末名称 As String
    Public glngIni担当者 As Long
    Public gintInt複数起動 As Integer
    Public gstrIniオラクル As String
    Public gstrIniCSV_READ_PATH As String
    Public gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH As String
    Public gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH As String
    Public gstrIniPDF_PATH As String
    Public gstrIniLOG_PATH As String
    Public gstrIniLOG As String
    Public gintIni端末Level As Integer
    Public gintIni担当Level As Integer
    Public gintIniメンテMode As Integer
    ''' <summary>
    ''' Boolean here, while the settings file holds every value as text.
    ''' </summary>
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord As Integer
    Public gintIniPrintNo As Integer
    Public gintIni検索 As Integer
    Public gintIni処理店舗 As Integer
    Public gstrIniプリンター As String
    Public gintIni週開始曜日 As Integer
    Public gintIni下代表示 As Integer
    Public gintIniTotalPage As Integer

    '画面定義
    Public gHeaderTitle As String
    ''' <summary>
    ''' gstrName and gstrPGMID both start as MT1267; gstrPGMID names the log file and goes into the
    ''' report title.
    ''' </summary>
    Public gstrName As String = "MT1267"
    Public gstrMT1267Title As String
    Public gstr種別 As String
    Public gint1LineFlag As Integer
    Public gint2LineFlag As Integer
    Public gintMax_colam As Integer
    Public gstrPrinterNm As String
    Public gstrPGMID As String = "MT1267"

    '取込ファイル
    Public gstrImpPath As String
    Public gstrBackUpPath As String
    Public gstrCsvFileName As String
    ''' <summary>
    ''' Holds full paths, of which FrmMT1267_選択 lists only the file names.
    ''' </summary>
    Public gobjFileNameAry As New ArrayList
    ''' <summary>
    ''' Read by mFrmRptPrint: 1 preview, 2 printer, 3 PDF.
    ''' </summary>
    Public gintPrintType As Integer
    Public gstrCSV_File_Name As String
    Public gstrCSV_File_Co As Integer
    Public gintOK_Co As Integer
    Public gintNG_Co As Integer
    Public gintWrite_Co As Integer
    Public gintTouroku_Co As Integer

    'ファンクションキーの色
    Public gcolBフリー As Color = Color.LightYellow
    Public gcolFフリー As Color = Color.Black
    Public gcolB新規 As Color = Color.LightSkyBlue
    Public gcolF新規 As Color = Color.Black
    Public gcolB変更 As Color = Color.LightGreen
    Public gcolF変更 As Color = Color.Black
    Public gcolB削除 As Color = Color.LightSalmon
    Public gcolF削除 As Color = Color.Black
    Public gcolB印字 As Color = Color.Plum
    Public gcolF印字 As Color = Color.Black

    ''' <summary>One line of the screen definition: dummy, name, flag, column, check, numeric, zero, byte.</summary>
    Public Structure udt項目Data
        Dim strDummy As String
        Dim strName As String
        Dim intFlag As Integer
        Dim intColam As Integer
        Dim intCheck As Integer
        Dim intNumeric As Integer
        Dim intZero As Integer
        Dim intByte As Integer
    End Structure
    ''' <summary>
    ''' VB bounds are inclusive, so (80) gives 81 entries, indexes 0 to 80.
    ''' </summary>
    Public gudt項目Data(80) As udt項目Data

    Public Structure udt帳票ヘッダー項目Data
        Dim mstrHeaderNm1, mstrHeaderNm2, mstrHeaderNm3, mstrHeaderNm4, mstrHeaderNm5 As String
        Dim mstrHeaderNm6, mstrHeaderNm7, mstrHeaderNm8, mstrHeaderNm9, mstrHeaderNm10 As String
        Dim mstrHeaderNm11, mstrHeaderNm12, mstrHeaderNm13, mstrHeaderNm14, mstrHeaderNm15 As String
        Dim mstrHeaderNm16, mstrHeaderNm17, mstrHeaderNm18, mstrHeaderNm19, mstrHeaderNm20 As String
        Dim mstrHeaderNm21, mstrHeaderNm22, mstrHeaderNm23, mstrHeaderNm24, mstrHeaderNm25 As String
        Dim mstrHeaderNm26, mstrHeaderNm27, mstrHeaderNm28, mstrHeaderNm29, mstrHeaderNm30 As String
    End Structure
    ''' <summary>
    ''' Two entries; the report uses only entry 0, and only its first four names, as column
    ''' headings.
    ''' </summary>
    Public gudt帳票ヘッダー項目Data(1) As udt帳票ヘッダー項目Data

    ''' <summary>One product row: read from the CSV, then registered in M_SYOHN_OTC.</summary>
    Public Structure udtSYOHN_OTC
        Dim mintKAISYA As Integer
        Dim mlngCD As Long
        Dim mstrNM As String
        Dim mintTNMTNO As Integer
        Dim mstrPGMID As String
        ''' <summary>
        ''' Non-zero marks a row with an error; only such rows, together with mstrErr, go into the
        ''' error report.
        ''' </summary>
        Dim mintERR As Integer
        Dim mstrErr As String
    End Structure
    ''' <summary>
    ''' Not allocated here; the report reads it from index 1, so element 0 is never listed.
    ''' </summary>
    Public gudtSyohn_Otc() As udtSYOHN_OTC

    ''' <summary>
    ''' A connection with no connection string, separate from the one pfcDBOpen opens in
    ''' gobjCommDB.mcnnMate.
    ''' </summary>
    Public mcnnMate As New OracleConnection
    Public gobjCommDB As New clsCommDB
    ''' <summary>
    ''' These leave their own mcnnMate and mobjcommDB fields Nothing until they are set.
    ''' </summary>
    Public gobjTanto As New clsTanto
    Public gobjSyohn_Otc As New clsSyohn_Otc
    ''' <summary>
    ''' One dialog instance is shared, which is why frmPassWord clears its entry each time it is
    ''' shown.
    ''' </summary>
    Public gobjPassWord As New frmPassWord
End Module
