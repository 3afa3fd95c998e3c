' Stand-in for Oracle's OracleCommand: hands on to MySqlConnector's MySqlCommand, the SQL as it is given.
Public Class OracleCommand
    Implements IDisposable

    Private ReadOnly command As New MySqlCommand()

    Public Sub New()
    End Sub

    Public Sub New(commandText As String, connection As OracleConnection)
        Me.CommandText = commandText
        Me.Connection = connection
    End Sub

    Public Property CommandText As String
    Public Property CommandType As CommandType = CommandType.Text
    Public Property Connection As OracleConnection

    Public Function ExecuteReader() As OracleDataReader
        ' Only ExecuteReader and ExecuteNonQuery are offered here, whereas Oracle's command also
        ' has ExecuteScalar and an ExecuteReader overload that takes a CommandBehavior.
        Return New OracleDataReader(Prepared().ExecuteReader())
    End Function

    Public Function ExecuteNonQuery() As Integer
        Return Prepared().ExecuteNonQuery()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        command.Dispose()
    End Sub

    Private Function Prepared() As MySqlCommand
        command.CommandText = CommandText
        command.CommandType = CommandType
        command.Connection = Connection.Connection
        Return command
    End Function
End Class
