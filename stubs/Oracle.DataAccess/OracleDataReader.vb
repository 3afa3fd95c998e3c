' Stand-in for Oracle's OracleDataReader: hands on to MySqlConnector's MySqlDataReader.
Public Class OracleDataReader
    Implements IDisposable

    ''' <summary>
    ''' Unlike Oracle's reader, this one exposes no column values.
    ''' </summary>
    Private ReadOnly reader As MySqlDataReader

    Friend Sub New(reader As MySqlDataReader)
        Me.reader = reader
    End Sub

    Public Function Read() As Boolean
        Return reader.Read()
    End Function

    Public Sub Close()
        reader.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        reader.Dispose()
    End Sub
End Class
