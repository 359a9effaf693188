Imports System.Data.OracleClient

''' <summary>The product class: registers the self-medication products in M_SYOHN_OTC.</summary>
Public Class clsSyohn_Otc
    ''' <summary>
    ''' The caller must set both fields, with mcnnMate already open, because the transaction is
    ''' begun on it.
    ''' </summary>
    Public mcnnMate As OracleConnection
    Public mobjcommDB As clsCommDB
    Public mbln有効(80) As Boolean
    Public mudtSYOHN_OTC() As udtSYOHN_OTC

    ''' <summary>
    ''' Every entry of mudtSYOHN_OTC in one transaction: the row of the same company and code is
    ''' updated, or inserted when there is none.
    ''' </summary>
    Public Function fncセルフメディケーション商品登録() As Boolean
        Dim trn As OracleTransaction = Nothing
        Try
            ' Read once before the loop, so every row of one run gets the same UPD_DATE and
            ' UPD_TIME.
            mobjcommDB.pfcGetSysdate()
            trn = mcnnMate.BeginTransaction()
            For Each udt As udtSYOHN_OTC In mudtSYOHN_OTC
                ' ExecuteNonQuery gives the number of rows changed. A 0 means no row has this
                ' company and code yet, so the row is inserted.
                If fncSQL実行("UPDATE M_SYOHN_OTC SET NM = :NM, TNMTNO = :TNMTNO, PGMID = :PGMID, UPD_DATE = :UPD_DATE, UPD_TIME = :UPD_TIME " _
                            & "WHERE KAISYA = :KAISYA AND CD = :CD", udt, trn) = 0 Then
                    fncSQL実行("INSERT INTO M_SYOHN_OTC (KAISYA, CD, NM, TNMTNO, PGMID, UPD_DATE, UPD_TIME) " _
                            & "VALUES (:KAISYA, :CD, :NM, :TNMTNO, :PGMID, :UPD_DATE, :UPD_TIME)", udt, trn)
                End If
            Next
            trn.Commit()
            Return True
        Catch ex As Exception
            ' trn is still Nothing when pfcGetSysdate or BeginTransaction fails. Any later error,
            ' including an unset mudtSYOHN_OTC, undoes every row of the run.
            If trn IsNot Nothing Then
                trn.Rollback()
            End If
            mobjcommDB.psbログ出力("セルフメディケーション商品登録失敗:" & ex.Message)
            Return False
        End Try
    End Function

    Private Function fncSQL実行(ByVal strSQL As String, ByVal udt As udtSYOHN_OTC, ByVal trn As OracleTransaction) As Integer
        ' Both statements use all seven names, so one binding routine serves the update and the
        ' insert.
        Dim cmd As New OracleCommand(strSQL, mcnnMate, trn)
        With cmd.Parameters
            .AddWithValue("KAISYA", udt.mintKAISYA)
            .AddWithValue("CD", udt.mlngCD)
            .AddWithValue("NM", udt.mstrNM)
            .AddWithValue("TNMTNO", udt.mintTNMTNO)
            .AddWithValue("PGMID", udt.mstrPGMID)
            .AddWithValue("UPD_DATE", mobjcommDB.mintSYSDATE)
            .AddWithValue("UPD_TIME", mobjcommDB.mintSYSDATE_Time)
        End With
        Return cmd.ExecuteNonQuery()
    End Function
End Class
