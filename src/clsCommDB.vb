Imports System.Data.OracleClient
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization

''' <summary>
''' The common DB class: the settings file, the connection, the database time, messages, the log
''' and the CSV file dialogs.
''' </summary>
Public Class clsCommDB
    ''' <summary>
    ''' The settings file is read from and written to mstrPATH\INI\初期設定.xml, so this must be set
    ''' before pfc共通開始 and psb共通終了.
    ''' </summary>
    Public mstrPATH As String
    Public Xml初期設定 As XmlIniData
    ''' <summary>
    ''' Both are parsed by pfc共通開始 from the text of XmlSYS_TYPE and Xml社内TS.
    ''' </summary>
    Public gintSYS_TYPE As Integer
    Public gint社内TS As Integer
    Public mcnnMate As OracleConnection
    ''' <summary>
    ''' Set only by pfcGetSysdate, as YYYYMMDD and HHMMSS numbers from the database clock; an early
    ''' time loses its leading zero, so 09:30:15 is stored as 93015.
    ''' </summary>
    Public mintSYSDATE As Integer
    Public mintSYSDATE_Time As Integer
    ''' <summary>
    ''' Filled by FncGET_MSG and left unchanged when no message is found, so read it only after a
    ''' True result.
    ''' </summary>
    Public mstrMsg_1 As String

    ''' <summary>
    ''' pfcCSV_READ_Main is driven by Path, Name and Title, and it sets File_Name and Status as its
    ''' outputs.
    ''' </summary>
    Public mstrCSV_Read_Path As String
    Public mstrCSV_Read_Name As String
    Public mstrCSV_Read_Title As String
    Public mstrCSV_Read_File_Name As String
    Public mintCSV_Read_Status As Integer

    ''' <summary>
    ''' These are the inputs of pfcCSV_Write_Main. It writes back File_Name and Status, and on
    ''' success also Path; pfcCSV_Write_Item and the report then use File_Name.
    ''' </summary>
    Public mstrCSV_Write_Title As String
    Public mstrCSV_Write_Path As String
    Public mstrCSV_Write_Name As String
    Public mstrCSV_Write_Filter As String
    Public mstrCSV_Write_Filter_Chk As String
    Public mstrCSV_Write_File_Name As String
    Public mintCSV_Write_Status As Integer

    Private mserIni As New XmlSerializer(GetType(XmlIniData))
    Private mShift_JIS As Encoding = Encoding.GetEncoding("Shift_JIS")

    ''' <summary>INI\初期設定.xml: every value is text, as the screen converts it itself.</summary>
    Public Class XmlIniData
        ''' <summary>
        ''' XmlSerializer maps each public field to an element of the same name, so a renamed field
        ''' is left Nothing when an existing file is read.
        ''' </summary>
        Public Xml会社, Xml店舗, Xml名称, Xml端末, Xml端末名称, Xml担当者, Xml複数起動, Xmlオラクル As String
        Public XmlCSV_READ_PATH, XmlCSV_READ_PATHLast, XmlCSV_READ_Last As String
        Public XmlCSV_WRITE_PATH, XmlCSV_WRITE_PATHLast, XmlCSV_WRITE_Last As String
        Public XmlEXCEL_PATH, XmlPDF_PATH, XmlLOG_PATH, XmlLOG, Xml端末Level, Xml担当Level As String
        Public XmlメンテMode, Xml実行チェック, XmlSuperPassWord, XmlPrintNo, Xml検索, Xml処理店舗 As String
        Public Xmlプリンター, Xml週開始曜日, Xml下代表示, XmlTotalPage, XmlSYS_TYPE, Xml社内TS As String
    End Class

    Private ReadOnly Property mstrIniFile As String
        Get
            Return mstrPATH & "\INI\初期設定.xml"
        End Get
    End Property

    ''' <summary>
    ''' Deserializes the settings file as Shift_JIS and parses the two type numbers. Any failure,
    ''' such as a missing file or non-numeric text, gives False; when only the parse fails, Xml初期設定
    ''' is already replaced.
    ''' </summary>
    Public Function pfc共通開始(ByVal obj As Object) As Boolean
        Try
            Using sr As New StreamReader(mstrIniFile, mShift_JIS)
                Xml初期設定 = CType(mserIni.Deserialize(sr), XmlIniData)
            End Using
            gintSYS_TYPE = CInt(Xml初期設定.XmlSYS_TYPE)
            gint社内TS = CInt(Xml初期設定.Xml社内TS)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub psb共通終了()
        ' Overwrites the settings file with the current Xml初期設定, so changes made in memory since
        ' pfc共通開始 are kept; errors are not caught here.
        Using sw As New StreamWriter(mstrIniFile, False, mShift_JIS)
            mserIni.Serialize(sw, Xml初期設定)
        End Using
    End Sub

    Public Function pfcDBOpen() As Boolean
        Try
            ' On failure the error is logged, and mcnnMate keeps the unopened connection object.
            mcnnMate = New OracleConnection(Xml初期設定.Xmlオラクル)
            mcnnMate.Open()
            Return True
        Catch ex As Exception
            psbログ出力("DB接続失敗:" & ex.Message)
            Return False
        End Try
    End Function

    Public Sub pfcGetSysdate()
        ' The date and time come from one query, so both belong to the same SYSDATE instant;
        ' errors are not caught here.
        Dim cmd As New OracleCommand("SELECT TO_CHAR(SYSDATE,'YYYYMMDD'), TO_CHAR(SYSDATE,'HH24MISS') FROM DUAL", mcnnMate)
        Dim dr As OracleDataReader = cmd.ExecuteReader()
        If dr.Read() Then
            mintSYSDATE = CInt(dr(0))
            mintSYSDATE_Time = CInt(dr(1))
        End If
        dr.Close()
    End Sub

    Public Sub psbログ出力(ByVal strText As String)
        ' Logging happens only when XmlLOG is "1". Each line goes to gstrPGMID.log in XmlLOG_PATH
        ' with a timestamp, and write errors are swallowed so the caller carries on.
        If Xml初期設定 Is Nothing OrElse Xml初期設定.XmlLOG <> "1" Then
            Exit Sub
        End If
        Try
            File.AppendAllText(Xml初期設定.XmlLOG_PATH & "\" & gstrPGMID & ".log",
                               Now.ToString("yyyy/MM/dd HH:mm:ss ") & strText & vbCrLf, mShift_JIS)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>The text of the first message numbered from intFrom to intTo goes into mstrMsg_1.</summary>
    Public Function FncGET_MSG(ByVal intFrom As Integer, ByVal intTo As Integer) As Boolean
        ' BETWEEN is inclusive and ORDER BY puts the lowest number first, so FncGET_MSG(90, 90)
        ' asks for exactly message 90.
        Dim cmd As New OracleCommand("SELECT MSG FROM M_MSG WHERE MSG_NO BETWEEN :MSG_FROM AND :MSG_TO ORDER BY MSG_NO", mcnnMate)
        cmd.Parameters.AddWithValue("MSG_FROM", intFrom)
        cmd.Parameters.AddWithValue("MSG_TO", intTo)
        Dim dr As OracleDataReader = cmd.ExecuteReader()
        FncGET_MSG = dr.Read()
        If FncGET_MSG Then
            mstrMsg_1 = CStr(dr(0))
        End If
        dr.Close()
    End Function

    ''' <summary>
    ''' A blank or wildcard name opens the file dialog in mstrCSV_Read_Path; a file name is taken as
    ''' it is. Status 0 found, 1 cancelled, 2 no such file, 3 failed.
    ''' </summary>
    Public Function pfcCSV_READ_Main() As Boolean
        Try
            ' A blank name or one such as *.csv opens the dialog, while data.csv is looked up
            ' directly in mstrCSV_Read_Path.
            If Trim(mstrCSV_Read_Name) = "" OrElse mstrCSV_Read_Name.IndexOfAny("*?".ToCharArray) >= 0 Then
                Using dlg As New OpenFileDialog
                    dlg.Title = mstrCSV_Read_Title
                    dlg.InitialDirectory = mstrCSV_Read_Path
                    dlg.Filter = "CSVファイル(*.csv)|*.csv;*.CSV|すべてのファイル(*.*)|*.*"
                    If dlg.ShowDialog() = DialogResult.OK Then
                        mstrCSV_Read_File_Name = dlg.FileName
                        mintCSV_Read_Status = 0
                    Else
                        mintCSV_Read_Status = 1
                    End If
                End Using
            ElseIf File.Exists(mstrCSV_Read_Path & "\" & mstrCSV_Read_Name) Then
                mstrCSV_Read_File_Name = mstrCSV_Read_Path & "\" & mstrCSV_Read_Name
                mintCSV_Read_Status = 0
            Else
                mintCSV_Read_Status = 2
            End If
        Catch ex As Exception
            psbログ出力("CSV読込失敗:" & ex.Message)
            mintCSV_Read_Status = 3
        End Try
        ' True only for status 0; callers tell cancel, missing file and failure apart by
        ' mintCSV_Read_Status.
        Return mintCSV_Read_Status = 0
    End Function

    ''' <summary>
    ''' The save dialog. Status 0 created empty, 1 cancelled, 2 not the extension
    ''' mstrCSV_Write_Filter_Chk, 3 failed.
    ''' </summary>
    Public Function pfcCSV_Write_Main() As Boolean
        Try
            Using dlg As New SaveFileDialog
                dlg.Title = mstrCSV_Write_Title
                dlg.InitialDirectory = mstrCSV_Write_Path
                dlg.FileName = mstrCSV_Write_Name
                dlg.Filter = mstrCSV_Write_Filter
                If dlg.ShowDialog() <> DialogResult.OK Then
                    mintCSV_Write_Status = 1
                ElseIf UCase(Path.GetExtension(dlg.FileName)) <> UCase(mstrCSV_Write_Filter_Chk) Then
                    mintCSV_Write_Status = 2
                Else
                    ' Creates the file or empties an existing one, so the appends of
                    ' pfcCSV_Write_Item start from zero bytes.
                    File.Create(dlg.FileName).Close()
                    mstrCSV_Write_File_Name = dlg.FileName
                    mstrCSV_Write_Path = Path.GetDirectoryName(dlg.FileName)
                    mintCSV_Write_Status = 0
                End If
            End Using
        Catch ex As Exception
            psbログ出力("CSV書出失敗:" & ex.Message)
            mintCSV_Write_Status = 3
        End Try
        Return mintCSV_Write_Status = 0
    End Function

    ''' <summary>Appends strText, and a line end when blnLine, in the encoding the screen reads CSV with.</summary>
    Public Function pfcCSV_Write_Item(ByVal strPGMID As String, ByVal blnLine As Boolean, ByVal strText As String) As Boolean
        Try
            ' Uses Encoding.Default, unlike the Shift_JIS field used for settings and log. Each
            ' call opens, appends to and closes the file chosen by pfcCSV_Write_Main; strPGMID
            ' only labels the log line on failure.
            Dim bytText() As Byte = Encoding.Default.GetBytes(strText & If(blnLine, vbCrLf, ""))
            Using fs As New FileStream(mstrCSV_Write_File_Name, FileMode.Append)
                fs.Write(bytText, 0, bytText.Length)
            End Using
            Return True
        Catch ex As Exception
            psbログ出力(strPGMID & " CSV書込失敗:" & ex.Message)
            Return False
        End Try
    End Function
End Class
