Imports System.Data.OracleClient

''' <summary>The operator class: one operator of M_TANTO.</summary>
Public Class clsTanto
    Public mcnnMate As OracleConnection
    Public mobjcommDB As clsCommDB
    Public mintKAISYA As Integer
    Public mlngCD As Long
    Public mstrTANTO_Name As String
    Public mintPassWord As Integer
    Public mintLevel As Integer

    ''' <summary>Reads operator mlngCD of company mintKAISYA; False when M_TANTO doesn't hold it.</summary>
    Public Function fncTANTO_Check() As Boolean
        Dim cmd As New OracleCommand("SELECT NM, PASSWORD, LVL FROM M_TANTO WHERE KAISYA = :KAISYA AND CD = :CD", mcnnMate)
        cmd.Parameters.AddWithValue("KAISYA", mintKAISYA)
        cmd.Parameters.AddWithValue("CD", mlngCD)
        Dim dr As OracleDataReader = cmd.ExecuteReader()
        fncTANTO_Check = dr.Read()
        If fncTANTO_Check Then
            mstrTANTO_Name = CStr(dr(0))
            mintPassWord = CInt(dr(1))
            mintLevel = CInt(dr(2))
        End If
        dr.Close()
    End Function
End Class
