Imports System.Data.OracleClient

Namespace frmMASTER_GET

    ''' <summary>
    ''' The master picker: lists master mintInMaster of company mintInKaisya (14 = operators). A
    ''' chosen row sets mblnOutFlag and mlngOutCD.
    ''' </summary>
    Public Class mfrmMASTER_GET
        Public mobjCmn As clsCommDB
        ''' <summary>
        ''' Must be open before the form loads, because the list is queried in Load.
        ''' </summary>
        Public mcnnMate As OracleConnection
        Public mblnInCond1_Flag As Boolean
        Public mstrInCond1_Name As String
        Public mlngInCond1_From As Long
        Public mlngInCond1_To As Long
        Public mblnInCond2_Flag As Boolean
        Public mstrInCond2_Name As String
        Public mlngInCond2_From As Long
        Public mlngInCond2_To As Long
        ''' <summary>
        ''' Only 14 is handled; any other value leaves the list empty, and OK then does nothing.
        ''' </summary>
        Public mintInMaster As Integer
        Public mintInKaisya As Integer
        Public mblnOutFlag As Boolean
        Public mlngOutCD As Long

        Private Sub mfrmMASTER_GET_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            ' Reset so that a form closed without a choice reads False.
            mblnOutFlag = False
            lvwMaster.Items.Clear()
            Select Case mintInMaster
                Case 14
                    Me.Text = "担当者マスター"
                    Dim cmd As New OracleCommand("SELECT CD, NM FROM M_TANTO WHERE KAISYA = :KAISYA ORDER BY CD", mcnnMate)
                    cmd.Parameters.AddWithValue("KAISYA", mintInKaisya)
                    Dim dr As OracleDataReader = cmd.ExecuteReader()
                    Do While dr.Read()
                        ' Codes show as five digits, so 42 appears as 00042, and btnOK_Click reads
                        ' the number back with CLng.
                        lvwMaster.Items.Add(Format(CLng(dr(0)), "00000")).SubItems.Add(CStr(dr(1)))
                    Loop
                    dr.Close()
            End Select
            ' The first row is preselected so OK picks it without a click.
            If lvwMaster.Items.Count > 0 Then
                lvwMaster.Items(0).Selected = True
                lvwMaster.Items(0).Focused = True
            End If
        End Sub

        ''' <summary>
        ''' OK and a double-click on the list both land here; with nothing selected the form stays
        ''' open.
        ''' </summary>
        Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click, lvwMaster.DoubleClick
            If lvwMaster.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            mlngOutCD = CLng(lvwMaster.SelectedItems(0).Text)
            mblnOutFlag = True
            Me.Close()
        End Sub
    End Class

End Namespace
