' Stand-in for Oracle's ODP.NET client (Oracle.DataAccess.Client): only the members that this
' program calls, each handed on to PostgreSQL through Npgsql. The connection string is Npgsql's.
Imports Npgsql

Public Class OracleConnection

    Friend mcnnPg As New NpgsqlConnection

    Public Property ConnectionString As String
        Get
            Return mcnnPg.ConnectionString
        End Get
        Set(value As String)
            mcnnPg.ConnectionString = value
        End Set
    End Property

    Public ReadOnly Property State As ConnectionState
        Get
            Return mcnnPg.State
        End Get
    End Property

    Public Sub Open()
        mcnnPg.Open()
    End Sub

    Public Sub Close()
        mcnnPg.Close()
    End Sub

End Class

Public Class OracleParameter

    Public Property ParameterName As String
    Public Property Value As Object

    Public Sub New(ByVal strName As String, ByVal objValue As Object)
        ParameterName = strName
        Value = objValue
    End Sub

End Class

Public Class OracleCommand

    Public Property CommandText As String
    Public Property Connection As OracleConnection
    Public ReadOnly Property Parameters As New List(Of OracleParameter)

    Public Sub New()
    End Sub

    Public Sub New(ByVal strSQL As String, ByVal cnn As OracleConnection)
        CommandText = strSQL
        Connection = cnn
    End Sub

End Class

Public Class OracleDataAdapter

    Private mcmd As OracleCommand

    Public Sub New(ByVal cmd As OracleCommand)
        mcmd = cmd
    End Sub

    ' Oracle's :name placeholders are also Npgsql's, so the SQL goes on as it is.
    Public Function Fill(ByVal dtb As DataTable) As Integer
        Using cmdPg As New NpgsqlCommand(mcmd.CommandText, mcmd.Connection.mcnnPg)
            For Each prm As OracleParameter In mcmd.Parameters
                cmdPg.Parameters.AddWithValue(prm.ParameterName, prm.Value)
            Next
            Using da As New NpgsqlDataAdapter(cmdPg)
                Fill = da.Fill(dtb)
            End Using
        End Using
        ' Oracle gives unquoted names in upper case, PostgreSQL in lower case.
        For Each col As DataColumn In dtb.Columns
            col.ColumnName = col.ColumnName.ToUpper
        Next
    End Function

End Class
