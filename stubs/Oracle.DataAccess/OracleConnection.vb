' Stand-in for Oracle's OracleConnection: hands on to MySqlConnector's MySqlConnection.
Public Class OracleConnection
    Friend ReadOnly Connection As New MySqlConnection()

    ' As in Oracle, the string can't be changed while the connection is open.
    Public Property ConnectionString As String
        Get
            Return Connection.ConnectionString
        End Get
        Set(value As String)
            Connection.ConnectionString = value
        End Set
    End Property

    Public Sub Open()
        Dim builder As New MySqlConnectionStringBuilder(ConnectionString)
        ' As in Oracle, where a user's tables are its own schema, the database is the one named after the user.
        builder.Database = builder.UserID
        Connection.ConnectionString = builder.ConnectionString
        Connection.Open()
    End Sub
End Class
