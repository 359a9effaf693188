' Imports an item CSV in three steps, driven by function keys. Shown reads a comma-separated
' screen definition from XML into the global item table, builds the header and key panels and
' insists on a staff code. F11 picks a file and checks its layout, F10 validates every field into
' gudtSyohn_Otc, and F12 registers the first occurrence of each valid code through gobjSyohn_Otc.
' The Fkey array holds which keys the current step allows, and subFkey_Function pushes it to CntFP
' after each step. Error rows can be exported to CSV with F8, and closing the form stores the
' staff code and last-used paths back into gobjCommDB's initial settings.
Option Strict Off
Option Explicit On
Imports System
Imports System.Data.OracleClient

Imports System.Xml.Serialization
Imports System.IO
Imports System.Text

Public Class mFrmMT1267
    ''' <summary>
    ''' True only when Load opened the connection itself; FormClosed closes mcnnMate only in that
    ''' case, so a connection that was already open stays open.
    ''' </summary>
    Private mblnDBOpen As Boolean
    ''' <summary>
    ''' Wanted enable state of function-key slots 1 to 24 (index 0 is never copied); each workflow
    ''' step sets entries here and subFkey_Function pushes them all to CntFP at once.
    ''' </summary>
    Dim Fkey(24) As Boolean
    ''' <summary>
    ''' While True, subTANTO_Get skips the staff lookup. subHome_Key_Down sets it before its dialog,
    ''' the staff-code branch clears it before rechecking, and subTANTO_Get clears it on exit.
    ''' </summary>
    Private mblnChk_Cancel As Boolean
    Private mblnERR_On As Boolean
    Private mblnFButton_On As Boolean
    Private mconCONTROL As New Control
    Private mlbl処理区分 As New Label
    ''' <summary>
    ''' Ten comma-separated definition lines deserialized from the screen-definition XML;
    ''' subXml_to_項目Data splits them into gudt項目Data and the other globals.
    ''' </summary>
    Public mXml画面定義 As XmlData

    ''' <summary>
    ''' Appended to Application.StartupPath. It is used when no copy of the definition exists under
    ''' the CSV read path, and it is where subXML_NoFile writes the defaults.
    ''' </summary>
    Public mstr画面定義_File As String = "\INI\MT1267_セルフメディケーションCSV取込.xml"
    Public mstrXml画面定義_File As String
    ''' <summary>
    ''' The XML definition is read and written with Shift_JIS, while the CSV files are read with
    ''' Encoding.Default.
    ''' </summary>
    Public Shift_JIS As Encoding = Encoding.GetEncoding("Shift_JIS")
    Public serializer As New XmlSerializer(GetType(XmlData))

    Private Sub mFrmMT1267_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        gstrVER = "Ver " & Me.ProductVersion
        gstrAPL_PATH = Application.StartupPath
        ' The startup path is given to gobjCommDB before pfc共通開始. A failure there or in opening
        ' the database ends the process at once with End, so no later code runs without settings
        ' or a connection.
        gobjCommDB.mstrPATH = gstrAPL_PATH

        If Not gobjCommDB.pfc共通開始(Nothing) Then
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If
        ' If mcnnMate is already open, it is lent to gobjCommDB and marked as not owned; otherwise
        ' gobjCommDB opens one and this form adopts it. Either way, the staff and item objects
        ' below share that one connection and gobjCommDB.
        If mcnnMate.State = ConnectionState.Closed Then
            If Not gobjCommDB.pfcDBOpen Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End
            End If
            mcnnMate = gobjCommDB.mcnnMate
            mblnDBOpen = True
        Else
            gobjCommDB.mcnnMate = mcnnMate
            mblnDBOpen = False
        End If
        gobjSyohn_Otc.mcnnMate = gobjCommDB.mcnnMate
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        gobjSyohn_Otc.mobjcommDB = gobjCommDB
        gobjTanto.mobjcommDB = gobjCommDB

        With gobjCommDB
            ' The system date and time are captured once as the run's start stamp.
            .pfcGetSysdate()
            gintSTART_Date = .mintSYSDATE
            gintSTART_Time = .mintSYSDATE_Time

            ' Each setting is a string in the initial-settings XML; CInt, CLng and CBool raise an
            ' exception on a value they cannot convert, which stops Load.
            gintIni会社 = CInt(.Xml初期設定.Xml会社)
            gintIni店舗 = CInt(.Xml初期設定.Xml店舗)
            gstrIni名称 = .Xml初期設定.Xml名称
            gintIni端末 = CInt(.Xml初期設定.Xml端末)
            gstrIni端末名称 = .Xml初期設定.Xml端末名称
            glngIni担当者 = CLng(.Xml初期設定.Xml担当者)
            gintInt複数起動 = CInt(.Xml初期設定.Xml複数起動)

            gstrIniオラクル = .Xml初期設定.Xmlオラクル
            gstrIniCSV_READ_PATH = .Xml初期設定.XmlCSV_READ_PATH
            gstrIniCSV_READ_PATHLast = .Xml初期設定.XmlCSV_READ_PATHLast
            gintIniCSV_READ_Last = CInt(.Xml初期設定.XmlCSV_READ_Last)
            gstrIniCSV_WRITE_PATH = .Xml初期設定.XmlCSV_WRITE_PATH
            gstrIniCSV_WRITE_PATHLast = .Xml初期設定.XmlCSV_WRITE_PATHLast
            gintIniCSV_WRITE_Last = CInt(.Xml初期設定.XmlCSV_WRITE_Last)
            gstrIniEXCEL_PATH = .Xml初期設定.XmlEXCEL_PATH
            gstrIniPDF_PATH = .Xml初期設定.XmlPDF_PATH
            gstrIniLOG_PATH = .Xml初期設定.XmlLOG_PATH
            gstrIniLOG = .Xml初期設定.XmlLOG

            gintIni端末Level = CInt(.Xml初期設定.Xml端末Level)
            gintIni担当Level = CInt(.Xml初期設定.Xml担当Level)

            gintIniメンテMode = CInt(.Xml初期設定.XmlメンテMode)
            gblnIni実行chk = CBool(.Xml初期設定.Xml実行チェック)
            gintIniSuperPassWord = CInt(.Xml初期設定.XmlSuperPassWord)
            gintIniPrintNo = CInt(.Xml初期設定.XmlPrintNo)
            gintIni検索 = CInt(.Xml初期設定.Xml検索)
            gintIni処理店舗 = CInt(.Xml初期設定.Xml処理店舗)
            gstrIniプリンター = .Xml初期設定.Xmlプリンター
            gintIni週開始曜日 = CInt(.Xml初期設定.Xml週開始曜日)
            gintIni下代表示 = CInt(.Xml初期設定.Xml下代表示)
            gintIniTotalPage = CInt(.Xml初期設定.XmlTotalPage)
        End With
    End Sub

    Private Sub FrmMT1267_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim intI As Integer
        ' Clears the 81 flags 0 to 80 of gobjSyohn_Otc before the definition is read.
        For intI = 0 To 80
            gobjSyohn_Otc.mbln有効(intI) = False
        Next intI

        subXml_画面定義_Read()
        ' A definition that cannot be read has closed the form already.
        If Me.IsDisposed Then Exit Sub

        ' Header slots 0 to 8 hold the title, name, version and the store, terminal and staff
        ' captions with their numbers; slot 9 is filled later with the staff name.
        CntHP.mcntHP_Init()
        CntFP.mcntFP_Init()

        CntHP.mcntHP_NAME(0) = gHeaderTitle
        CntHP.mcntHP_NAME(1) = gstrName
        CntHP.mcntHP_NAME(2) = gstrVER
        CntHP.mcntHP_NAME(3) = "店舗番号:"
        CntHP.mcntHP_NAME(4) = Format(gintIni店舗, "####0")
        CntHP.mcntHP_NAME(5) = "端末番号:"
        CntHP.mcntHP_NAME(6) = Format(gintIni端末, "####0")
        CntHP.mcntHP_NAME(7) = "担当者:"
        CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")
        CntHP.mcntHP_Disp()

        ' Slot 0 is set too, but only slots 1 to 24 are copied into Fkey below. Slots 13, 17 and
        ' 21 carry the labels F1, F5 and F9 with a trailing space, each 12 above the key number it
        ' shows.
        CntFP.mcntFPintF_FUNC(0) = True
        CntFP.mcntFPintF_FUNC(1) = True
        CntFP.mcntFPstrL_NAME(1) = "F1"
        CntFP.mcntFPstrB_NAME(1) = "終了"
        CntFP.mcntFPcolBColor(1) = Color.LightCoral
        CntFP.mcntFPcolFColor(1) = Color.Black

        CntFP.mcntFPintF_FUNC(3) = True
        CntFP.mcntFPstrL_NAME(3) = "F3"
        CntFP.mcntFPstrB_NAME(3) = "中止"
        CntFP.mcntFPcolBColor(3) = Color.LightPink
        CntFP.mcntFPcolFColor(3) = Color.Red

        CntFP.mcntFPintF_FUNC(5) = True
        CntFP.mcntFPstrL_NAME(5) = "F5"
        CntFP.mcntFPstrB_NAME(5) = "ｴﾗｰ表示"
        CntFP.mcntFPcolBColor(5) = gcolBフリー
        CntFP.mcntFPcolFColor(5) = gcolFフリー

        CntFP.mcntFPintF_FUNC(6) = True
        CntFP.mcntFPstrL_NAME(6) = "F6"
        CntFP.mcntFPstrB_NAME(6) = "ｴﾗｰ印字"
        CntFP.mcntFPcolBColor(6) = gcolB新規
        CntFP.mcntFPcolFColor(6) = gcolF新規

        CntFP.mcntFPintF_FUNC(7) = True
        CntFP.mcntFPstrL_NAME(7) = "F7"
        CntFP.mcntFPstrB_NAME(7) = "ｴﾗｰＰＤＦ"
        CntFP.mcntFPcolBColor(7) = gcolB変更
        CntFP.mcntFPcolFColor(7) = gcolF変更

        CntFP.mcntFPintF_FUNC(8) = True
        CntFP.mcntFPstrL_NAME(8) = "F8"
        CntFP.mcntFPstrB_NAME(8) = "ｴﾗｰＣＳＶ"
        CntFP.mcntFPcolBColor(8) = gcolB削除
        CntFP.mcntFPcolFColor(8) = gcolF削除

        CntFP.mcntFPintF_FUNC(9) = False
        CntFP.mcntFPstrL_NAME(9) = "F9"
        CntFP.mcntFPstrB_NAME(9) = "定義確認"
        CntFP.mcntFPcolBColor(9) = gcolB印字
        CntFP.mcntFPcolFColor(9) = gcolF印字

        CntFP.mcntFPintF_FUNC(10) = True
        CntFP.mcntFPstrL_NAME(10) = "F10"
        CntFP.mcntFPstrB_NAME(10) = "読込"
        CntFP.mcntFPcolBColor(10) = Color.LightGray
        CntFP.mcntFPcolFColor(10) = Color.Black

        CntFP.mcntFPintF_FUNC(11) = True ' Chk
        CntFP.mcntFPstrL_NAME(11) = "F11"
        CntFP.mcntFPstrB_NAME(11) = "検索"
        CntFP.mcntFPcolBColor(11) = Color.LightGray
        CntFP.mcntFPcolFColor(11) = Color.Black

        CntFP.mcntFPintF_FUNC(12) = True ' 実行
        CntFP.mcntFPstrL_NAME(12) = "F12"
        CntFP.mcntFPstrB_NAME(12) = "実行"
        CntFP.mcntFPcolBColor(12) = Color.WhiteSmoke
        CntFP.mcntFPcolFColor(12) = Color.DarkGreen

        CntFP.mcntFPintF_FUNC(13) = True
        CntFP.mcntFPstrL_NAME(13) = "F1 "
        CntFP.mcntFPstrB_NAME(13) = "担当者"
        CntFP.mcntFPcolBColor(13) = Color.LightGray
        CntFP.mcntFPcolFColor(13) = Color.Black

        CntFP.mcntFPintF_FUNC(21) = False
        CntFP.mcntFPstrL_NAME(21) = "F9 "
        CntFP.mcntFPstrB_NAME(21) = "定義変更"
        CntFP.mcntFPcolBColor(21) = Color.LightPink
        CntFP.mcntFPcolFColor(21) = Color.Red

        CntFP.mcntFPintF_FUNC(17) = True
        CntFP.mcntFPstrL_NAME(17) = "F5 "
        CntFP.mcntFPstrB_NAME(17) = "設定"
        CntFP.mcntFPcolBColor(17) = Color.LightGray
        CntFP.mcntFPcolFColor(17) = Color.Black

        ' Snapshot of the initial enable states; sub画面初期化 below overwrites them with the
        ' start-of-workflow state before any key can be pressed.
        For intI = 1 To 24
            Fkey(intI) = CntFP.mcntFPintF_FUNC(intI)
        Next intI

        CntFP.cntsubFP_Disp(1)
        Try
            ' Only when gintSYS_TYPE is 1 and gint社内TS is 0 does the import work from a fixed
            ' directory: the definition's import path or, if it is blank, the default path in the
            ' code. That directory and its BackUp subdirectory are created if absent. Any failure
            ' is only logged, and the form carries on.
            If gobjCommDB.gintSYS_TYPE = 1 And gobjCommDB.gint社内TS = 0 Then
                If Trim(mXml画面定義.Xml取込パス) <> Nothing Then
                    gstrImpPath = Trim(mXml画面定義.Xml取込パス)
                Else
                    gstrImpPath = "\\tsclient\C\MATE\CSV"
                End If

                gobjCommDB.psbログ出力("作業ディレクトリ  :" & gstrImpPath)

                If System.IO.Directory.Exists(gstrImpPath) = False Then
                    System.IO.Directory.CreateDirectory(gstrImpPath)
                End If

                gstrBackUpPath = gstrImpPath & "\BackUp"
                gobjCommDB.psbログ出力("BackUpディレクトリ:" & gstrBackUpPath)

                If System.IO.Directory.Exists(gstrBackUpPath) = False Then
                    System.IO.Directory.CreateDirectory(gstrBackUpPath)
                End If

            End If
        Catch ex As Exception
            gobjCommDB.psbログ出力("ディレクトリ作成失敗:" & ex.Message)
        End Try

        sub画面初期化()

        ' The first staff check runs without a password. If the code is unknown, subTANTO_Get
        ' opens the staff lookup, and the loop below repeats the check until the header holds a
        ' positive code, so the form does not go on without a staff member.
        mblnChk_Cancel = False
        subTANTO_Get(False)

        ' Slot 8 is reset from the global staff code, which only subTANTO_OK changes, before the
        ' loop tests it.
        CntHP.mcntHP_NAME(8) = Format(glngIni担当者, "####0")

        Do Until CLng(CntHP.mcntHP_NAME(8)) > 0
            subTANTO_Get(False)
        Loop

        CntHP.mcntHP_Disp()

        chkNEW.Checked = True
        chkUPDATE.Checked = True

    End Sub

    ''' <summary>
    ''' Copies all 24 wanted states from Fkey to the panel and redraws display 1. The workflow steps
    ''' call this after changing Fkey, so a key's state in Fkey has no effect until this runs.
    ''' </summary>
    Private Sub subFkey_Function()
        Dim intI As Integer
        For intI = 1 To 24
            CntFP.mcntFPintF_FUNC(intI) = Fkey(intI)
        Next intI
        CntFP.cntsubFP_Disp(1)
    End Sub

    Private Sub subTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        mconCONTROL = Me.ActiveControl
    End Sub

    ''' <summary>
    ''' Keys.F1 to Keys.F24 become panel slots 1 to 24. Shift switches the panel display while
    ''' held, and KeyUp switches it back.
    ''' </summary>
    Private Sub FrmMT1267_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.ShiftKey Then
            CntFP.cntsubFP_Disp(2)
        ElseIf e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F24 Then
            CntFP.cntFkey_Down_Chk(e.KeyCode - Keys.F1 + 1)
        ElseIf e.KeyCode = Keys.Home Then
        End If

    End Sub

    Private Sub subForcus実行(ByVal intTabIndex As Integer)


    End Sub

    Private Sub FrmMT1267_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.ShiftKey Then
            CntFP.cntsubFP_Disp(1)
        End If
        ' Every key-up is marked handled, not only Shift.
        e.Handled = True
    End Sub

    Private Sub CntFP_cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer) Handles CntFP.cntFkey_Mouse

    End Sub


    ''' <summary>
    ''' Receives a panel slot number and runs that step; a slot with no Case does nothing. Steps
    ''' that change the workflow set Fkey and call subFkey_Function; the dialogs restore display 1
    ''' afterwards.
    ''' </summary>
    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down
        Dim intFile_Status As Integer
        Select Case e

            Case 1
                Me.Close()
            Case 3 ''画面初期化
                sub画面初期化()
            Case 5
                ' F5, F6 and F7 set gintPrintType to 1, 2 and 3 before opening mFrmRptPrint.
                Dim FrmRptPrint As New mFrmRptPrint
                gintPrintType = 1
                FrmRptPrint.ShowDialog()
                FrmRptPrint = Nothing
            Case 6
                Dim FrmRptPrint As New mFrmRptPrint
                gintPrintType = 2
                With gobjCommDB
                    ' Message 24 is shown and the panel repainted before the modal dialog, so it
                    ' is visible while the dialog is open; message 25 replaces it once the dialog
                    ' closes.
                    If .FncGET_MSG(24, 24) Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                CntFP.cntsubFP_Disp(5)
                CntFP.Refresh()
                FrmRptPrint.ShowDialog()
                FrmRptPrint = Nothing

                With gobjCommDB
                    If .FncGET_MSG(25, 25) Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                CntFP.cntsubFP_Disp(5)

            Case 7
                Dim FrmRptPrint As New mFrmRptPrint
                With gobjCommDB
                    If .FncGET_MSG(28, 28) Then
                        CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                CntFP.cntsubFP_Disp(5)

                ' The print dialog opens only when the file dialog in subPDFFile_Out returned
                ' status 0; otherwise only the message set there remains.
                intFile_Status = subPDFFile_Out()
                If intFile_Status = 0 Then
                    gintPrintType = 3
                    FrmRptPrint.ShowDialog()
                    FrmRptPrint = Nothing
                End If

            Case 8
                subＣＳＶ書出処理()
            Case 9
                ' F9 opens the definition dialog read-only; slot 21, labelled F9 with a trailing
                ' space, opens it in editable form.
                Dim FrmMT1267_変更 As FrmMT1267_変更
                FrmMT1267_変更 = New FrmMT1267_変更
                FrmMT1267_変更.gblnRead_only = True
                FrmMT1267_変更.ShowDialog()
                FrmMT1267_変更 = Nothing
                CntFP.cntsubFP_Disp(1)
            Case 11
                ' After a successful search, the keys set here leave only F1, F3 and F10 on, so
                ' the only next step is loading the chosen file, and focus moves to F10. A failed
                ' or cancelled search resets the screen.
                If FncCSV検索処理() Then
                    ' And binds tighter than Or, so the file name is shown for gintSYS_TYPE 0, or
                    ' for 1 with gint社内TS 1. In the fixed-directory case, the box already holds
                    ' the path and file from sub画面初期化 or the selection dialog.
                    If gobjCommDB.gintSYS_TYPE = 0 Or gobjCommDB.gintSYS_TYPE = 1 And gobjCommDB.gint社内TS = 1 Then
                        txtCSV_File.Text = gstrCSV_File_Name
                    End If
                    lblRead_Co.Text = Format(gstrCSV_File_Co, "#,##0")
                    Fkey(1) = True
                    Fkey(3) = True
                    Fkey(5) = False
                    Fkey(6) = False
                    Fkey(7) = False
                    Fkey(8) = False
                    Fkey(9) = False
                    Fkey(10) = True '読込
                    Fkey(9) = False
                    Fkey(11) = False 'Chk
                    Fkey(12) = False '　済
                    Fkey(13) = False
                    Fkey(21) = False 'F9
                    Fkey(17) = False
                    subFkey_Function()
                    CntFP.cntsubFP_Focus(10)
                Else
                    sub画面初期化()
                End If
            Case 10
                ' Loads and validates gstrCSV_File_Name, the file that FncCSV_File_Check accepted.
                ' F12 is enabled only if at least one row passed, and F8 only if one failed. For
                ' example, 98 OK and 2 NG enables both, while 0 OK and 5 NG leaves F1, F3 and F8.
                If FncCSV読込処理(gstrCSV_File_Name) Then
                    lblOK_Co.Text = Format(gintOK_Co, "#0")
                    lblNG_Co.Text = Format(gintNG_Co, "#0")
                    Fkey(1) = True
                    Fkey(3) = True
                    If gintNG_Co = 0 Then
                        Fkey(5) = False
                        Fkey(6) = False
                        Fkey(7) = False
                        Fkey(8) = False
                    Else
                        Fkey(8) = True
                    End If

                    Fkey(10) = False '読込
                    Fkey(9) = False
                    Fkey(11) = False 'Chk
                    If gintOK_Co = 0 Then
                        Fkey(12) = False '　実行
                    Else
                        Fkey(12) = True '　実行
                    End If
                    Fkey(13) = False
                    Fkey(21) = False 'F9
                    Fkey(17) = False
                    subFkey_Function()
                    CntFP.cntsubFP_Focus(12)
                Else
                    sub画面初期化()
                End If
            Case 12
                sub実行処理()
            Case 13
                ' Opens the staff lookup directly; the cancel flag keeps subTANTO_Get from
                ' checking anything until a code is picked.
                mblnChk_Cancel = True
                subHome_Key_Down(0)
            Case 17
                Dim FrmMT1267_設定 As FrmMT1267_設定
                FrmMT1267_設定 = New FrmMT1267_設定
                FrmMT1267_設定.ShowDialog()
                FrmMT1267_設定 = Nothing
                CntFP.cntsubFP_Disp(1)
            Case 21
                Dim FrmMT1267_変更 As FrmMT1267_変更
                FrmMT1267_変更 = New FrmMT1267_変更
                ' Seven of the ten definition fields are copied into the editable dialog; Xml漢字,
                ' Xml取込パス and Xml取込ファイル are not. If the dialog reports a change through
                ' gblnSetFlag, the screen is reset.
                FrmMT1267_変更.mXml画面定義.Xml名称 = mXml画面定義.Xml名称
                FrmMT1267_変更.mXml画面定義.Xmlタイトル = mXml画面定義.Xmlタイトル
                FrmMT1267_変更.mXml画面定義.Xml種別 = mXml画面定義.Xml種別
                FrmMT1267_変更.mXml画面定義.Xmlヘダー = mXml画面定義.Xmlヘダー
                FrmMT1267_変更.mXml画面定義.XmlJAN = mXml画面定義.XmlJAN
                FrmMT1267_変更.mXml画面定義.Xml帳票ヘッダーA = mXml画面定義.Xml帳票ヘッダーA
                FrmMT1267_変更.mXml画面定義.Xmlプリンター = mXml画面定義.Xmlプリンター
                FrmMT1267_変更.gblnRead_only = False
                FrmMT1267_変更.ShowDialog()
                If FrmMT1267_変更.gblnSetFlag Then
                    sub画面初期化()
                End If
                FrmMT1267_変更 = Nothing
                CntFP.cntsubFP_Disp(1)

        End Select
        e = 0
    End Sub

    Private Sub sub処理区分画面設定()


    End Sub

    ''' <summary>
    ''' Opens the master lookup for the kind stored in gudt項目Data(intTag).intColam. For tag 0 that
    ''' is the title line's column field, 14 in the default definition, which the Case 14 branch
    ''' below treats as a staff code.
    ''' </summary>
    Private Sub subHome_Key_Down(ByVal intTag As Integer)
        Dim intColam As Integer

        intColam = gudt項目Data(intTag).intColam
        Dim objMASTER_GET As New frmMASTER_GET.mfrmMASTER_GET
        With objMASTER_GET
            .mobjCmn = gobjCommDB
            .mcnnMate = gobjCommDB.mcnnMate
            .mblnInCond1_Flag = False
            .mstrInCond1_Name = ""
            .mlngInCond1_From = 0
            .mlngInCond1_To = 0
            .mblnInCond2_Flag = False
            .mstrInCond2_Name = ""
            .mlngInCond2_From = 0
            .mlngInCond2_To = 0
            .mintInMaster = intColam
            .mintInKaisya = gintIni会社
            ' Set before the dialog so that no staff check runs while it is open.
            mblnChk_Cancel = True
            Dim intMaster As Integer = .mintInMaster
            If .mblnInCond1_Flag Then
                .Height = 500
                If .mblnInCond2_Flag Then
                    .Height = 525
                End If
            End If
            .ShowDialog()
            ' On a pick of kind 14, the returned code goes into header slot 8 as four digits, the
            ' cancel flag is cleared and subTANTO_Get(True) checks it with the password. For
            ' example, 12 becomes "0012", and subTANTO_OK rewrites it as "00012".
            If .mblnOutFlag = True Then
                Select Case .mintInMaster
                    Case 14
                        CntHP.mcntHP_NAME(8) = Format(.mlngOutCD, "0000")
                        mblnChk_Cancel = False
                        subTANTO_Get(True)
                        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                        subFkey_Function()
                    Case 25

                End Select
            Else
                ' On a cancel from the staff prompt (tag 0), the function keys are restored from
                ' Fkey; for other tags nothing is restored.
                If intTag = 0 Then
                    subFkey_Function()
                End If
            End If
        End With
        objMASTER_GET = Nothing
    End Sub

    Private Sub subTANTO_Get(ByVal blnCheck As Boolean)
        Dim lngTANTO As Long
        Dim blnFind As Boolean
        mblnERR_On = True
        If mblnChk_Cancel Then
        Else
            ' The code is read back from header slot 8, so callers place the candidate there
            ' first. With blnCheck True, a nonzero stored password must equal what the password
            ' dialog returns. A mismatch or an unknown code reopens the staff lookup, which calls
            ' back into this method, so the two nest until a valid code is chosen or the lookup is
            ' cancelled.
            lngTANTO = CLng(CntHP.mcntHP_NAME(8))
            gobjTanto.mintKAISYA = gintIni会社
            gobjTanto.mlngCD = lngTANTO
            blnFind = gobjTanto.fncTANTO_Check()
            If blnFind Then
                If blnCheck Then
                    If gobjTanto.mintPassWord = 0 Then
                        Call subTANTO_OK(lngTANTO)
                    Else
                        gobjPassWord.ShowDialog()
                        If gobjTanto.mintPassWord = gobjPassWord.mintPassWord Then
                            Call subTANTO_OK(lngTANTO)
                        Else
                            MsgBox("パスワードが違います。担当者入力できません")
                            mblnERR_On = True
                            subHome_Key_Down(0)
                        End If
                    End If
                Else
                    Call subTANTO_OK(lngTANTO)
                End If
            Else
                ' Slot 9 shows the not-registered text until a valid pick replaces it with the
                ' staff name.
                CntHP.mcntHP_NAME(9) = "担当者未登録"
                mblnERR_On = True
                subHome_Key_Down(0)
            End If
        End If

        ' Runs after any nested lookup has returned, so the header shows the final result, and the
        ' cancel flag is cleared for the next check.
        CntHP.mcntHP_Disp()
        mblnChk_Cancel = False
    End Sub

    ''' <summary>
    ''' Accepts a staff code: it shows the code as five digits beside the name, and it updates the
    ''' global staff code and level that FormClosed later stores.
    ''' </summary>
    Private Sub subTANTO_OK(ByVal lngTANTO As Long)
        CntHP.mcntHP_NAME(8) = Format(lngTANTO, "00000")
        CntHP.mcntHP_NAME(9) = gobjTanto.mstrTANTO_Name
        glngIni担当者 = lngTANTO
        gintIni担当Level = gobjTanto.mintLevel
        mblnERR_On = False

    End Sub


    Private Sub mFrmMT1267_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        '' グローバル初期設定値をＸｍｌファイルに登録する
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")
        ' These values are put into gobjCommDB.Xml初期設定 before psb共通終了 runs. gobjCommDB and the
        ' other shared objects are then set to Nothing, so nothing may use them after the form
        ' closes.
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast
        gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast = gstrIniCSV_READ_PATHLast

        gobjCommDB.psb共通終了()
        If mblnDBOpen Then
            gobjCommDB.mcnnMate.Close()
        End If
        gobjCommDB = Nothing
        gobjTanto = Nothing
        gobjSyohn_Otc = Nothing
        gobjPassWord = Nothing
    End Sub

    Private Sub subＣＳＶ書出処理()
        Dim intFile_Status As Integer


        With gobjCommDB
            If .FncGET_MSG(26, 26) Then
                CntFP.mcntFPstrMsg = .mstrMsg_1
            End If
        End With
        CntFP.cntsubFP_Disp(5)

        ' The title and file name have full-width and half-width spaces removed from gHeaderTitle.
        ' With the default definition, the file is named セルフメディケーションＣＳＶ取込処理, then an underscore,
        ' gstrPGMID and .csv.
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＣＳＶ書出し"
        ' A gintIniCSV_WRITE_Last of 1 starts the dialog in the last folder used; any other value
        ' starts it in the fixed CSV write folder.
        If gintIniCSV_WRITE_Last = 1 Then
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".csv"
        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"
        gobjCommDB.pfcCSV_Write_Main()
        intFile_Status = gobjCommDB.mintCSV_Write_Status

        ' Status 0 goes on to write, while 1, 2 and any other value show messages 21, 23 and 20.
        ' The last folder is remembered only after the head and all error rows are written.
        If intFile_Status = 0 Then
            If fncCSV_Write_Head() Then
                If fncCSV_Write_Item() Then
                    With gobjCommDB
                        If .FncGET_MSG(27, 27) Then
                            CntFP.mcntFPstrMsg = .mstrMsg_1
                        End If
                    End With
                    CntFP.cntsubFP_Disp(5)
                    gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path

                End If
            End If
        ElseIf intFile_Status = 1 Then
            With gobjCommDB
                If .FncGET_MSG(21, 21) Then
                    CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
                CntFP.cntsubFP_Disp(5)
            End With

        ElseIf intFile_Status = 2 Then
            With gobjCommDB
                If .FncGET_MSG(23, 23) Then
                    CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
                CntFP.cntsubFP_Disp(5)
            End With
        Else
            With gobjCommDB
                If .FncGET_MSG(20, 20) Then
                    CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
                CntFP.cntsubFP_Disp(5)
            End With

        End If
    End Sub

    Private Function fncCSV_Write_Head() As Boolean
        Dim strWrite_Item As String
        Dim blnFind As Boolean
        ' The first line is the title with the program id in brackets, and it is the only write in
        ' this file that passes False. The column title line follows; a failed write shows message
        ' 20 and returns False.
        strWrite_Item = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(" & gstrPGMID & ")" & vbCrLf
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, strWrite_Item) Then
            If fncCSV_Write_Title() Then
                blnFind = True
            Else
                blnFind = False
            End If
        Else
            With gobjCommDB
                If .FncGET_MSG(20, 20) Then
                    MsgBox(.mstrMsg_1)
                End If
            End With
            blnFind = False
        End If
        Return blnFind
    End Function

    Private Function fncCSV_Write_Title() As Boolean
        Dim strWrite_Item As String
        Dim intI As Integer
        Dim blnFind As Boolean

        strWrite_Item = ""
        intI = 0
        ' Only the first three report header names are written, each followed by a comma; in the
        ' default definition these are the line, code and name captions.
        strWrite_Item = strWrite_Item & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm1 & ","
        strWrite_Item = strWrite_Item & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm2 & ","
        strWrite_Item = strWrite_Item & gudt帳票ヘッダー項目Data(intI).mstrHeaderNm3 & ","

        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strWrite_Item) Then
            blnFind = True
        Else
            With gobjCommDB
                If .FncGET_MSG(20, 20) Then
                    MsgBox(.mstrMsg_1)
                End If
            End With
            blnFind = False
        End If

        Return blnFind
    End Function

    Private Function fncCSV_Write_Item() As Boolean
        Dim intI As Integer
        Dim strDATA As String
        fncCSV_Write_Item = True


        ' Index 0 of gudtSyohn_Otc holds no row, so the bar maximum is the row count. Only rows
        ' with mintERR not 0 are written, as line number, code, name and error text. For example,
        ' row 5 with a bad JAN gives "5,0,<name>, ,JAN(N)," because the code stays 0 and the error
        ' text starts with a space and a comma.
        CntFP.mcntFPintPbar(0) = gudtSyohn_Otc.Length - 1
        CntFP.mcntFPintPbar(1) = 0
        CntFP.cntsubFP_Disp(6)
        For intI = 1 To gudtSyohn_Otc.Length - 1
            strDATA = ""
            If Not gudtSyohn_Otc(intI).mintERR = 0 Then
                strDATA = strDATA & Format(intI, "#0") & ","
                strDATA = strDATA & Format(gudtSyohn_Otc(intI).mlngCD, "#0") & ","
                strDATA = strDATA & gudtSyohn_Otc(intI).mstrNM & ","
                strDATA = strDATA & gudtSyohn_Otc(intI).mstrErr & ","

                ' The first failed write stops the export and returns False, leaving only the rows
                ' written so far.
                If FncCSV_Write(strDATA) = False Then
                    fncCSV_Write_Item = False
                    Exit Function
                End If
                CntFP.mcntFPintPbar(1) = intI
                CntFP.cntsubFP_Disp(6)
            End If
        Next intI
        ' After the loop, intI is one past the last index, so this sets the bar to the full count.
        CntFP.mcntFPintPbar(1) = intI - 1
        CntFP.cntsubFP_Disp(6)
        CntFP.Refresh()

    End Function

    Private Function FncCSV_Write(ByVal strData As String) As Boolean
        FncCSV_Write = True
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strData) Then

        Else
            With gobjCommDB
                If .FncGET_MSG(20, 20) Then
                    MsgBox(.mstrMsg_1)
                End If
            End With
            FncCSV_Write = False
        End If
    End Function

    Private Function FncCSV検索処理() As Boolean
        Dim FrmMT1267_選択 As FrmMT1267_選択
        FncCSV検索処理 = True
        With gobjCommDB
            ' Applies in fixed-directory mode with no configured file name, unless sub画面初期化
            ' already found exactly one CSV. The directory is listed and the selection dialog
            ' picks a file. Cancelling or an empty directory returns False. If listing fails, the
            ' file dialog below still runs.
            If .gintSYS_TYPE = 1 And .gint社内TS = 0 Then
                If Trim(mXml画面定義.Xml取込ファイル) = Nothing Then
                    If gobjFileNameAry.Count <> 1 Then
                        'ファイル選択画面を開く
                        If FncGetFiles() Then
                            If gobjFileNameAry.Count <> 0 Then
                                FrmMT1267_選択 = New FrmMT1267_選択
                                FrmMT1267_選択.ShowDialog()

                                If FrmMT1267_選択.mblnOutFlag = True Then
                                    gstrCsvFileName = FrmMT1267_選択.mstrOutFileName
                                    txtCSV_File.Text += "\" & gstrCsvFileName
                                Else
                                    '中止 
                                    FncCSV検索処理 = False
                                    Exit Function
                                End If
                            Else
                                MsgBox("ファイルが存在しません。")

                                FncCSV検索処理 = False
                                Exit Function
                            End If

                        End If
                    End If
                End If
            End If


            .mstrCSV_Read_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＣＳＶ書出し"
            If gintIniCSV_READ_Last = 1 Then
                .mstrCSV_Read_Path = gstrIniCSV_READ_PATHLast
            Else
                .mstrCSV_Read_Path = gstrIniCSV_READ_PATH
            End If
            .mstrCSV_Read_File_Name = "*.CSV"
            .mstrCSV_Read_Name = "*.CSV"
            ' In SYS_TYPE 1, the dialog is pointed at the definition's import path and the chosen
            ' file name instead of the read folders.
            If .gintSYS_TYPE = 1 Then
                .mstrCSV_Read_Path = mXml画面定義.Xml取込パス
                .mstrCSV_Read_Name = gstrCsvFileName
            End If

            ' This second title assignment is the one in effect when pfcCSV_READ_Main runs.
            .mstrCSV_Read_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".csv"
            .pfcCSV_READ_Main()
            ' Only status 0 leads to FncCSV_File_Check, using the name left in
            ' mstrCSV_Read_File_Name; status 3 returns False without a message.
            Select Case .mintCSV_Read_Status
                Case 0  'OK
                    FncCSV検索処理 = FncCSV_File_Check(.mstrCSV_Read_File_Name)
                Case 1 '中止
                    With gobjCommDB
                        If .FncGET_MSG(21, 21) Then
                            CntFP.mcntFPstrMsg = .mstrMsg_1
                        End If
                        CntFP.cntsubFP_Disp(5)
                    End With
                    FncCSV検索処理 = False
                Case 2  'ファイルなし
                    With gobjCommDB
                        If .FncGET_MSG(22, 22) Then
                            CntFP.mcntFPstrMsg = .mstrMsg_1
                        End If
                        CntFP.cntsubFP_Disp(5)
                    End With
                    FncCSV検索処理 = False
                Case 3
                    FncCSV検索処理 = False
            End Select
        End With
    End Function

    Private Function FncCSV_File_Check(ByVal strFile As String) As Boolean
        Dim stdRead As System.IO.StreamReader
        stdRead = New StreamReader(strFile, System.Text.Encoding.Default)

        FncCSV_File_Check = True
        Dim strDATA As String
        Dim aryData() As String
        Dim intCo As Integer

        intCo = 0

        Do While stdRead.Peek <> -1
            intCo += 1
            strDATA = stdRead.ReadLine
            aryData = Split(strDATA, ",")

            ''一行目の処理 種別であれば次へ
            If gint1LineFlag > 0 And intCo = 1 And gstr種別 <> "" Then
                ' With a type row and a non-blank gstr種別, the first field must match after
                ' trimming; a blank gstr種別 accepts any type row.
                If Not aryData(0).Trim = gstr種別.Trim Then
                    MsgBox("ファイルの種別が違います。")
                    FncCSV_File_Check = False
                    Exit Do
                End If
            End If
            ''二行目の処理
            If intCo = 1 Then
                If gint1LineFlag > 0 Or gint2LineFlag > 0 Then

                Else
                    If aryData.Length < gintMax_colam Then
                        MsgBox("ファイルフォーマットエラーがありました" & vbCrLf & vbCrLf & "行番号 : " & Format(intCo, "#0") _
                                & vbCrLf & "カラムが : " & Format(aryData.Length, "#0") & " カラムしかありません。")

                        FncCSV_File_Check = False
                        Exit Do
                    End If
                End If
            End If
            If intCo = 2 Then
                If gint1LineFlag > 0 And gint2LineFlag > 0 Then
                Else
                    If aryData.Length < gintMax_colam Then
                        MsgBox("ファイルフォーマットエラーがありました" & vbCrLf & vbCrLf & "行番号 : " & Format(intCo, "#0") _
                                & vbCrLf & "カラムが : " & Format(aryData.Length, "#0") & " カラムしかありません。")

                        FncCSV_File_Check = False
                        Exit Do
                    End If
                End If
            End If

            '' 三行目以降の処理
            If intCo > 2 Then
                If aryData.Length < gintMax_colam Then

                    MsgBox("ファイルフォーマットエラーがありました" & vbCrLf & vbCrLf & "行番号 : " & Format(intCo, "#0") _
                                & vbCrLf & "カラムが : " & Format(aryData.Length, "#0") & " カラムしかありません。")

                    FncCSV_File_Check = False
                    Exit Do
                End If
            End If
        Loop

        stdRead.Close()

        ' The count drops one line for each set flag. For example, 5 lines with both flags give 3
        ' rows, and a file holding only type and header lines is refused. The accepted name and
        ' count are kept in globals for F10.
        If FncCSV_File_Check Then
            gstrCSV_File_Name = strFile
            If gint1LineFlag > 0 Then
                intCo -= 1
            End If
            If gint2LineFlag > 0 Then
                intCo -= 1
            End If
            If intCo < 1 Then
                MsgBox("有効なデーターがありません。")
                FncCSV_File_Check = False
            Else
                gstrCSV_File_Co = intCo
            End If
        End If
    End Function

    Private Function FncCSV読込処理(ByVal strFile As String) As Boolean
        Dim stdRead As System.IO.StreamReader
        stdRead = New StreamReader(strFile, System.Text.Encoding.Default)


        FncCSV読込処理 = True
        Dim strDATA As String
        Dim aryData() As String
        Dim intRec1 As Integer
        Dim intLine As Integer
        gintOK_Co = 0
        gintNG_Co = 0

        intRec1 = 0
        intLine = 0
        ' Index 0 stays an empty slot, and FncCSV_Data_処理 grows the array to each data row's
        ' number, so the rows run from 1 to the last intLine.
        ReDim gudtSyohn_Otc(0)

        ' The bar maximum is the count shown by F11, parsed back from the label.
        CntFP.mcntFPintPbar(0) = CInt(lblRead_Co.Text.Trim)
        CntFP.mcntFPintPbar(1) = 0
        CntFP.cntsubFP_Disp(6)
        Do While stdRead.Peek <> -1
            strDATA = stdRead.ReadLine
            aryData = Split(strDATA, ",")

            ''一行目の処理 種別であれば次へ
            intRec1 += 1
            ' These are the same skipping rules as in FncCSV_File_Check. intLine numbers only data
            ' rows from 1, so it matches the read count and the gudtSyohn_Otc index.
            If intRec1 = 1 Then
                If gint1LineFlag > 0 Or gint2LineFlag > 0 Then
                Else
                    intLine += 1
                    If Not FncCSV_Data_処理(strDATA, intLine) Then
                        FncCSV読込処理 = False
                        Exit Do
                    End If
                End If
            End If
            ''二行目の処理
            If intRec1 = 2 Then
                If gint1LineFlag > 0 And gint2LineFlag > 0 Then
                Else
                    intLine += 1
                    If Not FncCSV_Data_処理(strDATA, intLine) Then
                        FncCSV読込処理 = False
                        Exit Do
                    End If
                End If
            End If
            '' 三行目以降の処理

            If intRec1 > 2 Then
                intLine += 1
                If Not FncCSV_Data_処理(strDATA, intLine) Then
                    FncCSV読込処理 = False
                    Exit Do
                End If
            End If
            ' The OK and NG labels are repainted every 100 physical lines, and the progress bar on
            ' every line; the F10 handler writes the final counts.
            If intRec1 Mod 100 = 0 Then
                lblOK_Co.Text = Format(gintOK_Co, "#,##0")
                lblNG_Co.Text = Format(gintNG_Co, "#,##0")
                lblOK_Co.Refresh()
                lblNG_Co.Refresh()
            End If
            CntFP.mcntFPintPbar(1) = intLine
            CntFP.cntsubFP_Disp(6)
        Loop
        stdRead.Close()
    End Function

    Private Function FncCSV_Data_処理(ByVal strData As String, ByVal intLine As Integer) As Boolean
        FncCSV_Data_処理 = True
        ' Grows the row array by one slot and resets the new row before its fields are set.
        ReDim Preserve gudtSyohn_Otc(intLine)
        SubGobjSyohn_New(intLine)
        Dim aryData() As String
        Dim intI As Integer
        Dim intJ As Integer
        aryData = Split(strData, ",")

        ' Column numbers in the definition start at 1: an enabled item with intColam 1 takes
        ' aryData(0). Only items 2 to 80 are matched, so the title line at index 0 never reads a
        ' field. Fields are indexed up to gintMax_colam - 1, a width FncCSV_File_Check checked for
        ' each data line.
        For intI = 0 To gintMax_colam - 1
            For intJ = 2 To 80
                If gudt項目Data(intJ).intFlag = 1 And gudt項目Data(intJ).intColam = intI + 1 Then
                    If Not FncCSV_Data_Check_Main(intLine, intJ, aryData(intI).Trim) Then
                        FncCSV_Data_処理 = False
                        Exit For
                    End If
                End If
            Next
            If FncCSV_Data_処理 = False Then
                Exit For
            End If
        Next
        ' Each row adds to exactly one count, NG if any field failed, so OK plus NG equals the
        ' data rows read.
        If gudtSyohn_Otc(intLine).mintERR = 0 Then
            gintOK_Co += 1
        Else
            gintNG_Co += 1
        End If
    End Function

    Private Function FncCSV_Data_Check_Main(ByVal intLine As Integer, ByVal intXml As Integer, ByVal strData As String) As Boolean
        FncCSV_Data_Check_Main = True
        Dim strName As String
        Dim intNumeric As Integer       '0 文字列 1数値
        Dim intZero As Integer          '0 許可　1不可
        Dim intByte As Integer          '0 無制限 1以上バイト数
        strName = gudt項目Data(intXml).strName.Trim
        intNumeric = gudt項目Data(intXml).intNumeric
        intZero = gudt項目Data(intXml).intZero
        intByte = gudt項目Data(intXml).intByte

        ' An empty field becomes a single space for text or "0" for a number, so the checks below
        ' never see an empty string; a required non-zero numeric field that is left empty then
        ' fails the zero check.
        If strData = Nothing Then
            If intNumeric = 0 Then
                strData = " "
            Else
                strData = "0"
            End If
        End If

        ' Checks run in the order numeric, zero, byte length, and only the first failure is
        ' recorded. The row is marked through item 90, and the item name plus (N), (Z) or (B) is
        ' appended through item 91. A failure does not return False, so loading goes on and the
        ' row counts as NG. Only a field that passes all three checks is stored.
        If FncNumeric_check(strData, intNumeric) Then
            If FncZero_check(strData, intZero, intNumeric) Then
                If FncByte_check(strData, intByte, intNumeric) Then
                    FncCSV_Data_Set(intLine, intXml, strData)
                Else
                    FncCSV_Data_Set(intLine, 90, "1")
                    FncCSV_Data_Set(intLine, 91, strName & "(B)")
                End If
            Else
                FncCSV_Data_Set(intLine, 90, "1")
                FncCSV_Data_Set(intLine, 91, strName & "(Z)")
            End If
        Else
            FncCSV_Data_Set(intLine, 90, "1")
            FncCSV_Data_Set(intLine, 91, strName & "(N)")
        End If

    End Function

    Private Function FncNumeric_check(ByVal strData As String, _
                                    ByVal intNumeric As Integer) As Boolean
        FncNumeric_check = True
        ' Text fields (intNumeric 0) always pass; numeric ones must satisfy IsNumeric, which also
        ' accepts forms such as "1.5" or " 12 ".
        If intNumeric = 1 Then
            If IsNumeric(strData) Then
            Else
                FncNumeric_check = False
            End If
        End If
    End Function

    Private Function FncZero_check(ByVal strData As String, _
                                ByVal intZero As Integer, _
                                ByVal intNumeric As Integer) As Boolean
        FncZero_check = True
        ' Only numeric fields marked intZero 1 can fail here.
        If intNumeric = 1 And intZero = 1 Then
            ' Math.Round rounds as CLng does, so a fractional value such as 0.4 counts as zero
            ' here; the Double also takes numbers too large for a Long.
            If Math.Round(CDbl(strData)) = 0 Then
                FncZero_check = False
            End If
        End If
    End Function

    Private Function FncByte_check(ByVal strData As String, _
                                ByVal intByte As Integer, _
                                ByVal intnumeric As Integer) As Boolean
        FncByte_check = True
        Dim intLen As Integer
        Dim lng9Max As Long
        ' For text, intByte is a Shift_JIS byte limit, so each full-width character counts as 2;
        ' with the default 60, a name of 30 full-width characters passes and 31 fails. For
        ' numbers, it is a digit limit on the rounded value: 13 gives 9,999,999,999,999, so a
        ' 13-digit JAN passes and a 14-digit one fails.
        If intnumeric = 0 Then
            intLen = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(strData)
            If intLen > intByte Then
                FncByte_check = False
            End If
        Else
            lng9Max = (10 ^ intByte) - 1

            If Math.Round(CDbl(strData)) > lng9Max Then
                FncByte_check = False
            End If
        End If


    End Function

    Private Function FncCSV_Data_Set(ByVal intLine As Integer, _
                                    ByVal intXml As Integer, _
                                    ByVal strData As String) As Boolean
        FncCSV_Data_Set = True
        Dim strName As String
        Dim intCheck As Integer

        strName = ""
        intCheck = 0
        If intXml < 90 Then
            strName = gudt項目Data(intXml).strName.Trim
            intCheck = gudt項目Data(intXml).intCheck

        End If

        With gudtSyohn_Otc(intLine)
            ' Item 2 fills the code and item 3 the name. 90 and 91 are not definition items but
            ' the error mark and the error-text append, and any other item stores nothing. The
            ' code passes through CLng, so a fraction is rounded and a value too large for a Long
            ' raises an exception.
            Select Case intXml
                Case 2
                    .mlngCD = CLng(strData.Trim)
                Case 3
                    .mstrNM = strData.Trim
                Case 90
                    .mintERR = 1
                Case 91
                    .mstrErr = .mstrErr & "," & strData
            End Select
        End With
    End Function

    Private Sub SubGobjSyohn_New(ByVal intLine As Integer)
        With gudtSyohn_Otc(intLine)
            .mintKAISYA = 0
            .mlngCD = 0
            ' The name and error text start as one space; FncCSV_Data_Set appends error tags after
            ' that space.
            .mstrNM = " "

            .mintERR = 0
            .mstrErr = " "
        End With
    End Sub

    ''' <summary>
    ''' Replaces gobjFileNameAry with the full paths of the *.csv files directly inside gstrImpPath.
    ''' On any exception, it logs the message and returns False, leaving the list cleared.
    ''' </summary>
    Public Function FncGetFiles() As Boolean
        FncGetFiles = False
        gobjFileNameAry.Clear()

        Try
            Dim strFilter(0) As String
            strFilter(0) = "*.csv"
            gobjFileNameAry = New System.Collections.ArrayList(My.Computer.FileSystem.GetFiles(gstrImpPath, FileIO.SearchOption.SearchTopLevelOnly, strFilter))

            FncGetFiles = True
        Catch ex As Exception
            gobjCommDB.psbログ出力("ディレクトリ内のファイル名取得に失敗:" & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' In SYS_TYPE 1, a copy of the definition in the CSV read folder is preferred, with the one
    ''' under the startup path as fallback. If the file cannot be deserialized or converted, message
    ''' 90 is shown and the form closes. A missing file is replaced by the built-in defaults, which
    ''' are also written to disk.
    ''' </summary>
    Private Sub subXml_画面定義_Read()
        If gobjCommDB.gintSYS_TYPE = 1 Then
            mstrXml画面定義_File = gstrIniCSV_READ_PATH & "\MT1267_セルフメディケーションCSV取込.Xml"
            If System.IO.File.Exists(mstrXml画面定義_File) = False Then
                mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
            End If
        Else
            mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File
        End If

        If System.IO.File.Exists(mstrXml画面定義_File) Then
            Dim sr As New StreamReader(mstrXml画面定義_File, Shift_JIS)
            Try
                Me.mXml画面定義 = CType(serializer.Deserialize(sr), XmlData)
                sr.Close()
                subXml_to_項目Data()
            Catch ex As Exception
                With gobjCommDB
                    If .FncGET_MSG(90, 90) Then
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                sr.Close()
                Me.Close()
            End Try
        Else
            subXML_NoFile()
            subXml_to_項目Data()
        End If

    End Sub

    Private Sub subXML_NoFile()
        ' Each item line uses the fields read by sub各項目定義変換処理: dummy, name, flag, column, check,
        ' numeric, zero, bytes. So JAN is enabled in column 1 as a non-zero number of up to 13
        ' digits, and the kanji name in column 2 as text of up to 60 bytes. The type and header
        ' lines have flag 1, so both leading lines are skipped.
        mXml画面定義.Xml名称 = "Dummy,セルフメディケーションCSV取込オリジナル,Flag,col,Check,Num,Zero,Byte,,"
        mXml画面定義.Xmlタイトル = "Dummy,セルフメディケーションＣＳＶ取込" & "  " & "処理,0001,014,00000,000,0000,0000,,"
        mXml画面定義.Xml種別 = "Dummy,                           ,0001,000,00000,000,0000,0000,,"
        mXml画面定義.Xmlヘダー = "Dummy,                     商品,0001,000,00000,000,0000,0000,,"
        mXml画面定義.XmlJAN = "Dummy        ,                        JAN,0001,001,00001,001,0001,0013,,"
        mXml画面定義.Xml漢字 = "Dummy,                 商品名漢字,0001,002,0000,0000,0000,0060,,"

        mXml画面定義.Xml帳票ヘッダーA = "Dummy,ライン,商品,商品名,エラー内容 (No)=NULL(N)=Numeric(Z)=Zero(B)=Byte(C)=MFCheck,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xmlプリンター = " "
        mXml画面定義.Xml取込パス = "\\tsclient\C\MATE\CSV"
        mXml画面定義.Xml取込ファイル = "OTCITEM.CSV"


        ' The defaults are saved to the startup-path file so the next start reads them from there.
        Dim sw As New StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
        serializer.Serialize(sw, Me.mXml画面定義)
        sw.Close()
    End Sub

    Public Sub subXml_to_項目Data()
        gudt項目Data(0).intColam = 14

        Dim aryWork() As String

        aryWork = Split(mXml画面定義.Xml名称, ",")
        ' Field 1 of the name line becomes the screen title, and field 1 of the title line the
        ' header title used in output names. Field 2 of the type and header lines gives the two
        ' skip flags, and field 1 of the type line the expected type value.
        gstrMT1267Title = aryWork(1).Trim

        aryWork = Split(mXml画面定義.Xmlタイトル, ",")
        gHeaderTitle = aryWork(1).Trim

        aryWork = Split(mXml画面定義.Xml種別, ",")
        gint1LineFlag = CInt(aryWork(2))
        gstr種別 = aryWork(1).Trim

        aryWork = Split(mXml画面定義.Xmlヘダー, ",")
        gint2LineFlag = CInt(aryWork(2))

        aryWork = Split(mXml画面定義.Xmlタイトル, ",")
        Call sub各項目定義変換処理(aryWork, 0)
        ' Reset after the title line is converted, so its column value, 14 in the default, does
        ' not count; with the defaults, JAN and the kanji name leave the widest column at 2.
        gintMax_colam = 0
        aryWork = Split(mXml画面定義.XmlJAN, ",")
        Call sub各項目定義変換処理(aryWork, 2)
        aryWork = Split(mXml画面定義.Xml漢字, ",")
        Call sub各項目定義変換処理(aryWork, 3)

        aryWork = Split(mXml画面定義.Xml帳票ヘッダーA, ",")
        Call sub帳票ヘッダー項目定義変換処理(aryWork, 0)

        gstrPrinterNm = mXml画面定義.Xmlプリンター

    End Sub

    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        ' Needs at least eight fields: a missing one raises an index error, and a non-numeric
        ' flag, column, check, numeric, zero or byte field raises a cast error. Only enabled
        ' items, with intFlag above 0, can widen gintMax_colam.
        With gudt項目Data(intI)
            .strDummy = strData(0)
            .strName = strData(1)
            .intFlag = CInt(strData(2))
            .intColam = CInt(strData(3))
            .intCheck = CInt(strData(4))
            .intNumeric = CInt(strData(5))
            .intZero = CInt(strData(6))
            .intByte = CInt(strData(7))

            If .intFlag > 0 Then
                If .intColam > gintMax_colam Then
                    gintMax_colam = .intColam
                End If
            End If
        End With
    End Sub

    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)

    End Sub

    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intI As Integer)

        ' Fields 1 to 30 are copied, so the line must split into at least 31 parts, or an index
        ' error is raised.
        With gudt帳票ヘッダー項目Data(intI)
            .mstrHeaderNm1 = strData(1)
            .mstrHeaderNm2 = strData(2)
            .mstrHeaderNm3 = strData(3)
            .mstrHeaderNm4 = strData(4)
            .mstrHeaderNm5 = strData(5)
            .mstrHeaderNm6 = strData(6)
            .mstrHeaderNm7 = strData(7)
            .mstrHeaderNm8 = strData(8)
            .mstrHeaderNm9 = strData(9)
            .mstrHeaderNm10 = strData(10)
            .mstrHeaderNm11 = strData(11)
            .mstrHeaderNm12 = strData(12)
            .mstrHeaderNm13 = strData(13)
            .mstrHeaderNm14 = strData(14)
            .mstrHeaderNm15 = strData(15)
            .mstrHeaderNm16 = strData(16)
            .mstrHeaderNm17 = strData(17)
            .mstrHeaderNm18 = strData(18)
            .mstrHeaderNm19 = strData(19)
            .mstrHeaderNm20 = strData(20)
            .mstrHeaderNm21 = strData(21)
            .mstrHeaderNm22 = strData(22)
            .mstrHeaderNm23 = strData(23)
            .mstrHeaderNm24 = strData(24)
            .mstrHeaderNm25 = strData(25)
            .mstrHeaderNm26 = strData(26)
            .mstrHeaderNm27 = strData(27)
            .mstrHeaderNm28 = strData(28)
            .mstrHeaderNm29 = strData(29)
            .mstrHeaderNm30 = strData(30)
        End With
    End Sub

    ''' <summary>
    ''' Each field is one definition line stored as text. The item lines follow the layout parsed by
    ''' sub各項目定義変換処理, the report header line is split by sub帳票ヘッダー項目定義変換処理, and the last three hold
    ''' the printer name, import path and import file name as plain values.
    ''' </summary>
    Public Structure XmlData
        Dim Xml名称 As String                       '名称 
        Dim Xmlタイトル As String
        Dim Xml種別 As String
        Dim Xmlヘダー As String
        Dim XmlJAN As String
        Dim Xml漢字 As String
        Dim Xml帳票ヘッダーA As String
        Dim Xmlプリンター As String
        Dim Xml取込パス As String
        Dim Xml取込ファイル As String
    End Structure

    Private Sub subTextBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        DirectCast(sender, TextBox).SelectAll()
    End Sub

    ''' <summary>
    ''' Uses the same write dialog as the CSV export, pointed at the PDF folder with a .PDF name and
    ''' filter, and returns its status; here status 2 shows message 22 where the CSV export shows
    ''' 23.
    ''' </summary>
    Private Function subPDFFile_Out() As Integer
        Dim intFile_Status As Integer

        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＰＤＦ書出し"
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".PDF"
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"
        gobjCommDB.pfcCSV_Write_Main()
        intFile_Status = gobjCommDB.mintCSV_Write_Status

        If intFile_Status = 0 Then
            With gobjCommDB
                If .FncGET_MSG(29, 29) Then
                    CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
            End With
            CntFP.cntsubFP_Disp(5)
        ElseIf intFile_Status = 1 Then
            With gobjCommDB
                If .FncGET_MSG(21, 21) Then
                    CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
                CntFP.cntsubFP_Disp(5)
            End With
        ElseIf intFile_Status = 2 Then
            With gobjCommDB
                If .FncGET_MSG(22, 22) Then
                    CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
                CntFP.cntsubFP_Disp(5)
            End With
        Else
            With gobjCommDB
                If .FncGET_MSG(20, 20) Then
                    CntFP.mcntFPstrMsg = .mstrMsg_1
                End If
                CntFP.cntsubFP_Disp(5)
            End With
        End If
        Return intFile_Status
    End Function

    Private Sub sub実行処理()
        Call sub実行処理_Main()
    End Sub

    Private Sub sub実行処理_Main()
        Dim blnWrite_Chk As Boolean
        Dim intRead_Co As Integer
        Dim intI As Integer
        intRead_Co = CInt(lblRead_Co.Text)
        blnWrite_Chk = True
        gintWrite_Co = 0
        gintTouroku_Co = 0
        Me.Cursor = Cursors.WaitCursor

        ' The bar maximum is twice the array length. The loop below advances one step per array
        ' row, and the bar jumps to full after registration.
        CntFP.mcntFPintPbar(0) = gudtSyohn_Otc.Length * 2
        CntFP.mcntFPintPbar(1) = 0
        CntFP.cntsubFP_Disp(6)

        Dim dt As New DataTable
        Dim r As DataRow
        Dim ra As DataRow()
        ' A decimal JAN column, used only to detect codes already queued in this run.
        dt.Columns.Add("JAN", System.Type.GetType("System.Decimal"))

        Dim i As Integer = 0 '登録件数
        Dim u As Integer = 0 '更新件数

        With gobjSyohn_Otc
            For intI = 1 To gudtSyohn_Otc.GetUpperBound(0)
                ' Rows with errors are skipped and counted nowhere. The first occurrence of a code
                ' is queued in mudtSYOHN_OTC, starting at index 0, with company, terminal and
                ' program id, and later occurrences only add to u. For example, valid rows with
                ' codes A, B, A give i 2 and u 1, shown as 3 processed and 2 registered.
                If gudtSyohn_Otc(intI).mintERR = 0 Then

                    ra = dt.Select("JAN = " & gudtSyohn_Otc(intI).mlngCD.ToString)

                    If ra.Length = 0 Then

                        r = dt.NewRow
                        r.Item("JAN") = gudtSyohn_Otc(intI).mlngCD ' 値をセット
                        dt.Rows.Add(r)


                        ReDim Preserve .mudtSYOHN_OTC(i)
                        .mudtSYOHN_OTC(i).mintKAISYA = gintIni会社
                        .mudtSYOHN_OTC(i).mlngCD = gudtSyohn_Otc(intI).mlngCD
                        .mudtSYOHN_OTC(i).mstrNM = gudtSyohn_Otc(intI).mstrNM
                        .mudtSYOHN_OTC(i).mintTNMTNO = gintIni端末
                        .mudtSYOHN_OTC(i).mstrPGMID = gstrPGMID
                        i += 1
                    Else
                        u += 1
                    End If
                End If
                CntFP.mcntFPintPbar(1) += 1
                CntFP.cntsubFP_Disp(6)
            Next intI

            ' All queued rows are registered in this one call after the loop.
            blnWrite_Chk = .fncセルフメディケーション商品登録()
        End With
        CntFP.mcntFPintPbar(1) = CntFP.mcntFPintPbar(0)
        CntFP.cntsubFP_Disp(6)

        If blnWrite_Chk Then
            lblSyori_Co.Text = Format(i + u, "#,##0")
            lblTouroku_Co.Text = Format(i, "#,##0")

            ' On success in fixed-directory mode, the imported file is moved to BackUp with a
            ' yyyyMMddHHmmss timestamp inserted before each dot, so OTCITEM.CSV becomes OTCITEM_,
            ' the timestamp and .CSV, and the screen is then reset. On failure, the screen keeps
            ' its state and F12 stays enabled.
            If gobjCommDB.gintSYS_TYPE = 1 And gobjCommDB.gint社内TS = 0 Then
                My.Computer.FileSystem.MoveFile(gstrImpPath & "\" & gstrCsvFileName, _
                                    gstrBackUpPath _
                                    & "\" & Replace(gstrCsvFileName, ".", "_" & Now.ToString("yyyyMMddHHmmss") & "."))

                gobjCommDB.psbログ出力("バックアップディレクトリに移動しました From: " & gstrCsvFileName & "To: " & gstrBackUpPath & "\" _
                                       & Replace(gstrCsvFileName, ".", "_" & Now.ToString("yyyyMMddHHmmss") & "."))
            End If
            MsgBox("実行処理を終了しました。")
            sub画面初期化()
        Else
            MsgBox("実行中にエラーが発生しました。")
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Function FncWrite_Item_main(ByVal intLine As Integer) As Boolean
        FncWrite_Item_main = True

        With gobjSyohn_Otc


        End With
    End Function

    Public Sub sub画面初期化()
        lblTiTle.Text = gstrMT1267Title.Trim
        ' The labels report flags equal to 1, and a blank gstr種別 is shown without a value.
        If gint1LineFlag = 1 Then
            If gstr種別 = "" Then
                lbl種別.Text = "種別の行があります。"
            Else
                lbl種別.Text = "種別の行があります。種別は : " & gstr種別 & " です。 "
            End If
        Else
            lbl種別.Text = "種別の行はありません。"
        End If
        If gint2LineFlag = 1 Then
            lblヘッド.Text = "ヘッドの行があります。"
        Else
            lblヘッド.Text = "ヘッドの行はありません。"
        End If


        ' The counts, the file box and gstrCsvFileName are cleared, so a new search starts from
        ' nothing.
        txtCSV_File.Text = ""
        lblRead_Co.Text = ""
        lblOK_Co.Text = ""
        lblNG_Co.Text = ""
        lblSyori_Co.Text = ""
        lblTouroku_Co.Text = ""
        gstrCsvFileName = ""
        If gobjCommDB.gintSYS_TYPE = 1 And gobjCommDB.gint社内TS = 0 Then
            If gstrImpPath <> Nothing Then

                ' The box shows the import path without its \\tsclient\ prefix, so
                ' \\tsclient\C\MATE\CSV shows as C\MATE\CSV. It is followed by the configured file
                ' name, or, when none is configured and the directory holds exactly one CSV, by
                ' that file's name. With several files, the name is left for the selection in
                ' FncCSV検索処理.
                txtCSV_File.Text = Replace(Trim(mXml画面定義.Xml取込パス), "\\tsclient\", "")

                If Trim(mXml画面定義.Xml取込ファイル) <> Nothing Then

                    gstrCsvFileName = Trim(mXml画面定義.Xml取込ファイル)
                    txtCSV_File.Text += "\" & gstrCsvFileName
                Else
                    'ファイル選択画面を開く

                    If FncGetFiles() Then
                        If gobjFileNameAry.Count = 1 Then
                            Dim Arystr As String()
                            'ファイル一覧を表示
                            Arystr = Split(gobjFileNameAry(0).ToString(), System.IO.Path.DirectorySeparatorChar)

                            gstrCsvFileName = Arystr(Arystr.Length - 1)

                            txtCSV_File.Text += "\" & gstrCsvFileName
                        End If
                    End If
                End If

            End If
        End If

        ' Start-of-workflow keys: F1, F3, F11 search, slot 13 staff and slot 21 definition change
        ' are on; load, execute, settings and the error outputs are off.
        Fkey(1) = True
        Fkey(3) = True
        Fkey(5) = False
        Fkey(6) = False
        Fkey(7) = False
        Fkey(8) = False
        Fkey(10) = False
        Fkey(9) = False
        Fkey(11) = True 'Chk
        Fkey(12) = False '　済
        Fkey(13) = True
        Fkey(17) = False
        Fkey(21) = True 'F9

        subFkey_Function()

        ' The message line and progress bar are emptied for the next run.
        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(5)
        CntFP.mcntFPintPbar(0) = 0
        CntFP.mcntFPintPbar(1) = 0
        CntFP.cntsubFP_Disp(6)
    End Sub
End Class
