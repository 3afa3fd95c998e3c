' Times two ways of reading an Oracle row many times over one shared connection `cn`. The connect
' handler builds the connection string from the trimmed text boxes, opens `cn`, and only then
' enables the two timing buttons. One timing handler runs a client-side query once per requested
' count and reads one row each time. The other sends a single block that calls `ClrReader` with
' the count. Each handler writes the elapsed wall-clock time to its own label.
Imports Oracle.DataAccess.Client
Imports Oracle.DataAccess.Types

Public Class OracleReaderTest
    '
    'OracleReaderTest.vb
    '
    Private cn As New OracleConnection

    '接続
    Private Sub Connection_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Connection_Button.Click
        Dim ex As Exception

        Try
            cn.ConnectionString = "Data Source=" & Server_TextBox.Text.Trim() & ";" & _
                            "User Id=" & User_TextBox.Text.Trim() & ";" & _
                            "Password=" & Password_TextBox.Text.Trim() & ";"
            cn.Open()
            ' The buttons are enabled only if `Open` succeeds; on failure the catch shows the
            ' message and the buttons are left unchanged.
            Sql_Button.Enabled = True
            dotNet_Button.Enabled = True
        Catch ex
            MessageBox.Show(ex.Message, My.Application.Info.Title)
        Finally

        End Try
    End Sub

    'SQL
    Private Sub Sql_Button_Click(ByVal sender As Object, _
                                  ByVal e As EventArgs) Handles Sql_Button.Click
        Dim ex As Exception
        ' The count text converts implicitly to `Integer`, and non-numeric text throws into the
        ' catch; a count of zero or less runs no iterations.
        Try
            '件数
            Dim cnt As Integer = Me.Count_TextBox.Text
            'SQL
            Dim sql As String = "SELECT * FROM EMP WHERE EMPNO=7369"
            Dim start As DateTime
            Dim [end] As DateTime

            Me.Cursor = Cursors.WaitCursor

            ' Each iteration creates a command, executes it and reads one row, so a count of 1000
            ' makes 1000 client round trips.
            start = DateTime.Now()

            '実行
            For i As Integer = 1 To cnt
                Using cmd As New OracleCommand(sql, cn)
                    Using dr As OracleDataReader = cmd.ExecuteReader()
                        '読込み
                        dr.Read()
                        dr.Close()
                    End Using
                    cmd.Dispose()
                End Using
            Next

            [end] = DateTime.Now()
            ' The `TimeSpan` is shown in the form hh:mm:ss.fffffff.
            Me.Sql_Label.Text = [end].Subtract(start).ToString()
        Catch ex
            MessageBox.Show(ex.Message, My.Application.Info.Title)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    '.NETストアド
    Private Sub dotNet_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dotNet_Button.Click
        Dim ex As Exception
        Try
            '件数
            Dim cnt As Integer = Me.Count_TextBox.Text
            Dim start As DateTime
            Dim [end] As DateTime

            Me.Cursor = Cursors.WaitCursor

            start = DateTime.Now()
            Using cmd As New OracleCommand()
                ' The count is placed directly in the block text, so this is one call however
                ' large the count is.
                cmd.CommandText = "BEGIN ClrReader(" & cnt & "); END;"
                cmd.CommandType = CommandType.Text
                cmd.Connection = cn
                cmd.ExecuteNonQuery()
                cmd.Dispose()
            End Using

            [end] = DateTime.Now()
            Me.dotNet_Label.Text = [end].Subtract(start).ToString()
        Catch ex
            MessageBox.Show(ex.Message, My.Application.Info.Title)
        Finally
            ' The cursor is reset whether or not the call failed.
            Me.Cursor = Cursors.Default
        End Try
    End Sub


End Class
