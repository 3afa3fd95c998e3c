' The form's jobs, through its buttons, against the stand-in database that stubs/start-db runs.
Public Class OracleReaderTestTests
    Private Shared Function Connected(password As String) As OracleReaderTest
        Dim form As New OracleReaderTest()
        form.Show()
        form.Server_TextBox.Text = "127.0.0.1"
        form.User_TextBox.Text = "scott"
        form.Password_TextBox.Text = password
        form.Connection_Button.PerformClick()
        Return form
    End Function

    <Fact>
    Public Sub ConnectEnablesBothTimings()
        Using form = Connected("tiger")
            Assert.True(form.Sql_Button.Enabled)
            Assert.True(form.dotNet_Button.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsTheRefusalAndLeavesBothDisabled()
        Dim shown As String = Nothing
        Using closer As New Timer With {.Interval = 100}
            AddHandler closer.Tick,
                Sub()
                    Dim box = Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) TypeOf f IsNot OracleReaderTest)
                    If box IsNot Nothing Then shown = box.Text : box.Close()
                End Sub
            closer.Start()
            Using form = Connected("wrong")
                Assert.Equal("AlrelioSampleWinDev0612", shown)
                Assert.False(form.Sql_Button.Enabled)
                Assert.False(form.dotNet_Button.Enabled)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SqlShowsItsElapsedTime()
        Using form = Connected("tiger")
            form.Count_TextBox.Text = "2"
            form.Sql_Button.PerformClick()
            Assert.True(TimeSpan.TryParse(form.Sql_Label.Text, Nothing))
        End Using
    End Sub

    <Fact>
    Public Sub StoredProcedureShowsItsElapsedTime()
        Using form = Connected("tiger")
            form.Count_TextBox.Text = "2"
            form.dotNet_Button.PerformClick()
            Assert.True(TimeSpan.TryParse(form.dotNet_Label.Text, Nothing))
        End Using
    End Sub
End Class
