' Stand-in for System.Data.OracleClient (not on this machine): only the members MT1267 calls,
' each handed on to Npgsql and the local PostgreSQL that stubs/setup.sh starts.
Imports System.Data
Imports System.Data.Common
Imports Npgsql

Namespace System.Data.OracleClient

    Public Class OracleConnection
        Friend mcnn As NpgsqlConnection

        Public Sub New()
            mcnn = New NpgsqlConnection()
        End Sub

        ''' <summary>Oracle's "Data Source=host:port/name;User Id=..;Password=.." becomes Npgsql's form.</summary>
        Public Sub New(ByVal strConnect As String)
            Dim objOra As New DbConnectionStringBuilder With {.ConnectionString = strConnect}
            ' A Data Source without a slash, such as a plain TNS alias, throws here because
            ' aryDS(1) does not exist, unlike System.Data.OracleClient, which accepts an alias.
            Dim aryDS() As String = CStr(objOra("Data Source")).Split("/"c)
            Dim aryHost() As String = aryDS(0).Split(":"c)
            Dim objPg As New NpgsqlConnectionStringBuilder With {.Host = aryHost(0), .Database = aryDS(1),
                .Username = CStr(objOra("User Id")), .Password = CStr(objOra("Password"))}
            If aryHost.Length > 1 Then objPg.Port = CInt(aryHost(1))
            mcnn = New NpgsqlConnection(objPg.ConnectionString)
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return mcnn.State
            End Get
        End Property

        Public Sub Open()
            mcnn.Open()
        End Sub

        Public Sub Close()
            mcnn.Close()
        End Sub

        Public Function BeginTransaction() As OracleTransaction
            Return New OracleTransaction With {.mtrn = mcnn.BeginTransaction()}
        End Function
    End Class

    Public Class OracleTransaction
        Friend mtrn As NpgsqlTransaction

        Public Sub Commit()
            mtrn.Commit()
        End Sub

        Public Sub Rollback()
            mtrn.Rollback()
        End Sub
    End Class

    Public Class OracleCommand
        Private mcmd As NpgsqlCommand

        ''' <summary>Bind variables stay as :NAME, which Npgsql takes as they are.</summary>
        Public Sub New(ByVal strSQL As String, ByVal cnn As OracleConnection, Optional ByVal trn As OracleTransaction = Nothing)
            mcmd = New NpgsqlCommand(strSQL, cnn.mcnn, If(trn Is Nothing, Nothing, trn.mtrn))
            Parameters = New OracleParameterCollection With {.mcol = mcmd.Parameters}
        End Sub

        Public ReadOnly Property Parameters As OracleParameterCollection

        Public Function ExecuteNonQuery() As Integer
            Return mcmd.ExecuteNonQuery()
        End Function

        Public Function ExecuteReader() As OracleDataReader
            Return New OracleDataReader With {.mdr = mcmd.ExecuteReader()}
        End Function
    End Class

    Public Class OracleParameterCollection
        Friend mcol As NpgsqlParameterCollection

        Public Sub AddWithValue(ByVal strName As String, ByVal objValue As Object)
            mcol.AddWithValue(strName, objValue)
        End Sub
    End Class

    Public Class OracleDataReader
        Friend mdr As NpgsqlDataReader

        Public Function Read() As Boolean
            Return mdr.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal intI As Integer) As Object
            Get
                Return mdr(intI)
            End Get
        End Property

        Public Sub Close()
            mdr.Close()
        End Sub
    End Class

End Namespace
