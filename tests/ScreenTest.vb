Imports System.Data.OracleClient
Imports System.Reflection
Imports System.Text
Imports System.Xml.Linq
Imports MT1267

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the screen as the program joins it: its default instance, its key handler, its
''' sub-forms. Modal dialogs are answered by a timer, in the order they open.
''' </summary>
Public MustInherit Class ScreenTest
    Implements IDisposable

    Protected ReadOnly mstrDir As String = AppDomain.CurrentDomain.BaseDirectory
    Protected ReadOnly mstrIni As String = Path.Combine(mstrDir, "INI", "初期設定.xml")
    Protected ReadOnly mstrDef As String = Path.Combine(mstrDir, "INI", "MT1267_セルフメディケーションCSV取込.xml")
    Protected ReadOnly mstrWork As String = Path.Combine(Path.GetTempPath(), "mt1267test")
    Private ReadOnly mbytIni() As Byte = File.ReadAllBytes(mstrIni)
    Private mcolAnswer As New Queue(Of Action(Of Form))
    Private WithEvents mtmr As New Timer With {.Interval = 150}
    Protected mcolSeen As New List(Of String)

    Protected Sub New()
        If File.Exists(mstrDef) Then File.Delete(mstrDef)
        If Directory.Exists(mstrWork) Then Directory.Delete(mstrWork, True)
        Directory.CreateDirectory(mstrWork)
        SQL("DELETE FROM M_SYOHN_OTC")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mtmr.Stop()
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            frm.Close()
        Next
        File.WriteAllBytes(mstrIni, mbytIni)
    End Sub

    ''' <summary>Starts the screen as the start does, with fresh shared objects.</summary>
    Protected Function Start() As mFrmMT1267
        gobjCommDB = New clsCommDB
        gobjTanto = New clsTanto
        gobjSyohn_Otc = New clsSyohn_Otc
        gobjPassWord = New frmPassWord
        Dim frm As mFrmMT1267 = Global.MT1267.My.MyProject.Forms.mFrmMT1267
        mtmr.Start()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Presses a function key (1-12) through the screen's key handler, with Shift when asked.</summary>
    Protected Sub Key(ByVal frm As Form, ByVal intF As Integer, Optional ByVal blnShift As Boolean = False)
        mtmr.Start()
        Dim mi As MethodInfo = GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance)
        If blnShift Then mi.Invoke(frm, {New KeyEventArgs(Keys.ShiftKey Or Keys.Shift)})
        mi.Invoke(frm, {New KeyEventArgs((Keys.F1 + intF - 1) Or If(blnShift, Keys.Shift, Keys.None))})
        If blnShift Then GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {New KeyEventArgs(Keys.ShiftKey)})
        Application.DoEvents()
    End Sub

    ''' <summary>Runs the screen's slot handler directly, for slots its key logic never enables.</summary>
    Protected Sub Slot(ByVal frm As mFrmMT1267, ByVal intSlot As Integer)
        mtmr.Start()
        GetType(mFrmMT1267).GetMethod("CntFP_cntFkey_Down", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {intSlot})
        Application.DoEvents()
    End Sub

    Protected Sub Answer(ByVal act As Action(Of Form))
        mcolAnswer.Enqueue(act)
    End Sub

    ''' <summary>A file dialog: the name typed into its name box, then its accept button.</summary>
    Protected Sub AnswerFile(ByVal strFile As String)
        Answer(Sub(frm)
                   All(frm).OfType(Of ComboBox).First(Function(cbo) cbo.DropDownStyle = ComboBoxStyle.DropDown).Text = strFile
                   All(frm).OfType(Of Button).First(Function(btn) btn Is frm.AcceptButton).PerformClick()
               End Sub)
    End Sub

    Protected Sub AnswerClose()
        Answer(Sub(frm) frm.Close())
    End Sub

    Protected Shared Function All(ByVal ctl As Control) As IEnumerable(Of Control)
        Return ctl.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(All(c)))
    End Function

    ''' <summary>Answers the newest modal form; MsgBox texts are kept in mcolSeen.</summary>
    Private Sub mtmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mtmr.Tick
        Dim frm As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If frm Is Nothing OrElse frm.Tag Is "answered" Then Exit Sub
        frm.Tag = "answered"
        AddHandler frm.FormClosed, Sub() frm.Tag = Nothing
        ' Run from the message loop, so that a dialog the answer opens is answered in turn.
        frm.BeginInvoke(If(mcolAnswer.Count = 0, AddressOf Seen, mcolAnswer.Dequeue()), frm)
    End Sub

    ''' <summary>A MsgBox: its text kept in mcolSeen, then closed.</summary>
    Protected Sub Seen(ByVal frm As Form)
        mcolSeen.Add(CStr(frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(frm)))
        frm.Close()
    End Sub

    ''' <summary>Sets one element of a Shift_JIS settings or definition file; returns the old value.</summary>
    Protected Function Xml(ByVal strFile As String, ByVal strName As String, Optional ByVal strValue As String = Nothing) As String
        Dim doc As XDocument
        Using sr As New StreamReader(strFile, Encoding.GetEncoding("Shift_JIS"))
            doc = XDocument.Load(sr)
        End Using
        Xml = doc.Root.Element(strName).Value
        If strValue Is Nothing Then Exit Function
        doc.Root.Element(strName).Value = strValue
        Using sw As New StreamWriter(strFile, False, Encoding.GetEncoding("Shift_JIS"))
            doc.Save(sw)
        End Using
    End Function

    Protected Function Csv(ByVal strName As String, ByVal ParamArray strLine() As String) As String
        Dim strFile As String = Path.Combine(mstrWork, strName)
        File.WriteAllText(strFile, String.Join(vbCrLf, strLine) & vbCrLf, New UTF8Encoding(False))
        Return strFile
    End Function

    Protected Shared Function SQL(ByVal strSQL As String) As List(Of String)
        Dim cnn As New OracleConnection("Data Source=localhost:5432/mate;User Id=mate;Password=mate")
        cnn.Open()
        Dim dr As OracleDataReader = New OracleCommand(strSQL, cnn).ExecuteReader()
        Dim col As New List(Of String)
        Do While dr.Read()
            col.Add(CStr(dr(0)))
        Loop
        dr.Close()
        cnn.Close()
        Return col
    End Function

    Protected Shared Function Enabled(ByVal frm As mFrmMT1267) As String
        Return String.Join(",", Enumerable.Range(1, 24).Where(Function(i) frm.CntFP.mcntFPintF_FUNC(i)))
    End Function
End Class
