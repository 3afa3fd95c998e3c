' The form's jobs, through its buttons, against the stand-in database that stubs/start-db runs.
Public Class OracleReaderTestTests
    ''' <summary>
    ''' Opens the form and fills in the server, the user and the given password without clicking
    ''' anything, so each test chooses whether and how to connect.
    ''' </summary>
    Private Shared Function Filled(password As String) As OracleReaderTest
        Dim form As New OracleReaderTest()
        form.Show()
        form.Server_TextBox.Text = "127.0.0.1"
        form.User_TextBox.Text = "scott"
        form.Password_TextBox.Text = password
        Return form
    End Function

    ''' <summary>
    ''' Connects with the password that the test database accepts, which leaves both timing buttons
    ''' enabled.
    ''' </summary>
    Private Shared Function Connected() As OracleReaderTest
        Dim form = Filled("tiger")
        form.Connection_Button.PerformClick()
        Return form
    End Function

    ' Clicks the button, closes the message box that it shows and returns the box's caption.
    Private Shared Function CaptionOfTheBoxShownBy(button As Button) As String
        Dim shown As String = Nothing
        ' PerformClick doesn't return while the form's modal box is up, so a WinForms timer, whose
        ' Tick still fires in the modal loop, closes the box from inside after about 100 ms.
        Using closer As New Timer With {.Interval = 100}
            AddHandler closer.Tick,
                Sub()
                    ' Any open form that isn't an OracleReaderTest counts as the box; until one
                    ' appears, each tick does nothing.
                    Dim box = Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) TypeOf f IsNot OracleReaderTest)
                    If box IsNot Nothing Then shown = box.Text : box.Close()
                End Sub
            closer.Start()
            button.PerformClick()
        End Using
        ' Stays Nothing if no other form turned up before the click returned.
        Return shown
    End Function

    <Fact>
    Public Sub ConnectEnablesBothTimingsAndASecondConnectIsRefused()
        Using form = Connected()
            Assert.True(form.Sql_Button.Enabled)
            Assert.True(form.dotNet_Button.Enabled)
            ' A second Connect while connected shows a box and leaves the timing buttons enabled.
            Assert.Equal("AlrelioSampleWinDev0612", CaptionOfTheBoxShownBy(form.Connection_Button))
            Assert.True(form.Sql_Button.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub WrongPasswordShowsTheRefusalAndLeavesBothDisabled()
        Using form = Filled("wrong")
            ' The caption matches the one for a refused second connect, so only the disabled
            ' buttons show that the connection failed.
            Assert.Equal("AlrelioSampleWinDev0612", CaptionOfTheBoxShownBy(form.Connection_Button))
            Assert.False(form.Sql_Button.Enabled)
            Assert.False(form.dotNet_Button.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SqlShowsItsElapsedTimeAndRefusesAnEmptyCount()
        Using form = Connected()
            form.Count_TextBox.Text = ""
            Assert.Equal("AlrelioSampleWinDev0612", CaptionOfTheBoxShownBy(form.Sql_Button))
            ' The label still reads SQL rather than a time, so the empty count stopped the run.
            Assert.Equal("SQL", form.Sql_Label.Text)
            form.Count_TextBox.Text = "2"
            form.Sql_Button.PerformClick()
            ' After a run with a count of 2, the label holds the elapsed time in a form that
            ' TimeSpan.TryParse accepts, such as 00:00:00.1234567.
            Assert.True(TimeSpan.TryParse(form.Sql_Label.Text, Nothing))
        End Using
    End Sub

    <Fact>
    Public Sub StoredProcedureShowsItsElapsedTimeAndRefusesAnEmptyCount()
        Using form = Connected()
            form.Count_TextBox.Text = ""
            Assert.Equal("AlrelioSampleWinDev0612", CaptionOfTheBoxShownBy(form.dotNet_Button))
            ' As with SQL, an empty count leaves this label at its text instead of a time.
            Assert.Equal(".NETストアド", form.dotNet_Label.Text)
            form.Count_TextBox.Text = "2"
            form.dotNet_Button.PerformClick()
            Assert.True(TimeSpan.TryParse(form.dotNet_Label.Text, Nothing))
        End Using
    End Sub
End Class
