' Stand-in for System.Data.OleDb with the SQLNCLI11 provider and SQL Server, neither of which works here:
' each call is handed on to MySqlConnector and MariaDB in sql_mode MSSQL, which takes the [bracketed] SQL as it is.
Namespace OleDb
    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Connection As MySqlConnector.MySqlConnection

        Public Sub New(ByVal connectionString As String)
            Dim keys As New System.Data.Common.DbConnectionStringBuilder() With {.ConnectionString = connectionString}
            keys.Remove("Provider")
            Connection = New MySqlConnector.MySqlConnection(keys.ConnectionString)
        End Sub

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Connection.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Private ReadOnly Command As MySqlConnector.MySqlCommand
        Public ReadOnly Parameters As OleDbParameterCollection

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            Command = New MySqlConnector.MySqlCommand(sql, connection.Connection)
            Parameters = New OleDbParameterCollection(Command)
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Return Command.ExecuteNonQuery()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Command.Dispose()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly Command As MySqlConnector.MySqlCommand

        Friend Sub New(ByVal command As MySqlConnector.MySqlCommand)
            Me.Command = command
        End Sub

        ''' <summary>OleDb binds ? placeholders by position, so the value goes on without its name.</summary>
        Public Sub AddWithValue(ByVal name As String, ByVal value As Object)
            Command.Parameters.Add(New MySqlConnector.MySqlParameter() With {.Value = value})
        End Sub
    End Class
End Namespace
