''' <summary>
''' These xUnit tests drive Form1 through FormDriver and check the button states, message box texts
''' and effects on the controller. xUnit builds a new instance for each test, so each test gets its
''' own random temp folder, a controller that keeps its files there, and a freshly shown form.
''' Dispose closes both after the test. Click returns the texts of the message boxes it closed, so
''' most assertions compare those lists. Other checks read the controller's Requests queue or the
''' files it wrote under subfolders named after the memory, such as TEMP and SD.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Only the name is chosen here. Tests that write input files create the directory themselves.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' Initializers run in declaration order, so folder is set before this runs, and
    ''' CONTROLLER_PORT is set before the form is built on the next line.
    ''' </summary>
    Private ReadOnly controller As ControllerStub.Controller = StartController(folder)
    Private ReadOnly form As Form1 = ShowForm1()

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        controller.Stop()
    End Sub

    Private Function Enabled(name As String) As Boolean
        Return Find(Of Control)(form, name).Enabled
    End Function

    ' A listener that accepts the connection and never answers.
    Private Function SilentController() As TcpListener
        ' Port 0 lets the system pick a free port.
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        ' This overwrites the port that StartController published, so the test's next Connect goes
        ' to this listener instead of the controller.
        Environment.SetEnvironmentVariable("CONTROLLER_PORT", CType(listener.LocalEndpoint, IPEndPoint).Port.ToString())
        Return listener
    End Function

    <Fact>
    Public Sub Start_ShowsTheControlsVersionAndCanOnlyConnect()
        Assert.NotEqual("", Find(Of TextBox)(form, "TextBox_PCMotion").Text)
        ' The version box must hold exactly the ActiveX control's ProductVersion, not just any
        ' text.
        Assert.Equal(Find(Of AxTrioPCLib.AxTrioPC)(form, "AxTrioPC1").ProductVersion(), Find(Of TextBox)(form, "TextBox_PCMotion").Text)
        Assert.True(Enabled("Button_Connect"))
        Assert.False(Enabled("Button_Send") OrElse Enabled("Button_Disconnect"))
    End Sub

    <Fact>
    Public Sub ConnectThenDisconnect_SwitchTheButtons()
        ' Passing 0 as the expected count means Click returns as soon as the click is handled, and
        ' Empty checks that no message box opened.
        Assert.Empty(Connect(form, "127.0.0.1"))
        Assert.False(Enabled("Button_Connect"))
        Assert.True(Enabled("Button_Send") AndAlso Enabled("Button_Disconnect"))

        Click(form, "Button_Disconnect", 0)
        Assert.True(Enabled("Button_Connect"))
        Assert.False(Enabled("Button_Send") OrElse Enabled("Button_Disconnect"))
    End Sub

    <Fact>
    Public Sub Connect_WithNoController_ShowsFailure()
        ' With the controller stopped, nothing listens on the published port, so the connection
        ' attempt fails.
        controller.Stop()
        Assert.Equal({"Failed to open connection"}, Connect(form, "127.0.0.1"))
        Assert.True(Enabled("Button_Connect"))
        Assert.False(Enabled("Button_Send"))
    End Sub

    <Fact>
    Public Sub ChangingProtocolWhileConnected_StopsTheLoaderProgram()
        Connect(form, "127.0.0.1")
        Assert.Empty(Click(form, "RadioButton_Transparent", 0))
        Dim request As String = Nothing
        ' TryTake waits up to 5000 ms for the controller to record the request.
        Assert.True(controller.Requests.TryTake(request, 5000))
        Assert.Equal("STOP TEXT_FILE_LOADER_PROGRAM", request)
    End Sub

    <Fact>
    Public Sub ChangingProtocol_WhenTheControllerDoesNotAnswer_ShowsFailure()
        Dim silent As TcpListener = SilentController()
        Connect(form, "127.0.0.1")
        Assert.Contains("Failed to stop TEXT_FILE_LOADER_PROGRAM", Click(form, "RadioButton_MC2xx", 1))
        silent.Stop()
    End Sub

    <Fact>
    Public Sub Browse_SetsTheSourceAndDerivesTheDestinationOnlyWhenAFileIsPicked()
        Dim program As String = Path.Combine(folder, "program.bas")
        Directory.CreateDirectory(folder)
        File.WriteAllText(program, "PRINT 1")
        ' The path is typed into the file dialog and Open is clicked. The destination is the file
        ' name without extension, in upper case: program.bas becomes PROGRAM.
        Assert.Empty(Click(form, "Button_Browse", 0, program))
        Assert.Equal(program, Find(Of TextBox)(form, "TextBox_Source").Text)
        Assert.Equal("PROGRAM", Find(Of TextBox)(form, "TextBox_Destination").Text)

        Find(Of TextBox)(form, "TextBox_Destination").Text = "MY_NAME"
        ' With no pick, Cancel is clicked and the edited destination must survive.
        Assert.Empty(Click(form, "Button_Browse", 0))
        Assert.Equal("MY_NAME", Find(Of TextBox)(form, "TextBox_Destination").Text)
    End Sub

    <Fact>
    Public Sub Send_StoresEachFileOnTheController()
        Dim program As String = Path.Combine(folder, "program.bas")
        Dim data As String = Path.Combine(folder, "data.txt")
        Directory.CreateDirectory(folder)
        ' Each line is 13 characters plus CRLF, 15 bytes, so 5000 lines give the 75000 bytes the
        ' message reports.
        File.WriteAllText(program, String.Concat(Enumerable.Repeat("PRINT ""HELLO""" & vbCrLf, 5000)))
        File.WriteAllBytes(data, Enumerable.Range(0, 10000).Select(Function(i) CByte(i * 7 Mod 251)).ToArray())
        Connect(form, "127.0.0.1")

        Find(Of TextBox)(form, "TextBox_Source").Text = program
        Find(Of CheckBox)(form, "CheckBox_CompressionEnable").Checked = True
        Assert.Equal({"File loaded sucessfully" & vbCrLf & vbCrLf & "Stored TRANSFER_FILE in TEMP memory (75000 bytes, MC4xx)"}, Click(form, "Button_Send", 1))
        Assert.Equal(File.ReadAllBytes(program), File.ReadAllBytes(Path.Combine(folder, "TEMP", "TRANSFER_FILE")))
        ' Take blocks until a request arrives. With compression on, field 3 must be "1" and field
        ' 4 must be below the 75000-byte file size.
        Dim load As String() = controller.Requests.Take().Split(" "c)
        Assert.Equal("1", load(3))
        Assert.InRange(CInt(load(4)), 1, 74999)
        Assert.Equal(100, Find(Of ProgressBar)(form, "ProgressBar1").Value)

        Find(Of TextBox)(form, "TextBox_Source").Text = data
        Find(Of CheckBox)(form, "CheckBox_CompressionEnable").Checked = False
        Find(Of RadioButton)(form, "RadioButton_SDCard").Checked = True
        ' The destination comes from data.txt in upper case, and SD memory puts the file under the
        ' SD subfolder.
        Assert.Equal({"File loaded sucessfully" & vbCrLf & vbCrLf & "Stored DATA.TXT in SD memory (10000 bytes, MC4xx)"}, Click(form, "Button_Send", 1))
        Assert.Equal(File.ReadAllBytes(data), File.ReadAllBytes(Path.Combine(folder, "SD", "DATA.TXT")))
    End Sub

    <Fact>
    Public Sub Send_WhenTheSourceIsMissingOrTheControllerRefuses_ShowsFailure()
        Connect(form, "127.0.0.1")
        Find(Of TextBox)(form, "TextBox_Source").Text = Path.Combine(folder, "missing.txt")
        Assert.StartsWith("File failed to load" & vbCrLf, Click(form, "Button_Send", 1).Single())

        ' The test assembly serves as a file that surely exists, so only the empty destination can
        ' cause the failure.
        Find(Of TextBox)(form, "TextBox_Source").Text = GetType(Form1Tests).Assembly.Location
        Find(Of TextBox)(form, "TextBox_Destination").Text = ""
        Assert.Equal({"File failed to load" & vbCrLf & vbCrLf & "No destination name"}, Click(form, "Button_Send", 1))
        Assert.True(Enabled("Button_Send"))
    End Sub

    <Fact>
    Public Sub Send_WhenTheControllerDoesNotAnswerInTime_ShowsFailure()
        Dim silent As TcpListener = SilentController()
        Connect(form, "127.0.0.1")
        Find(Of TextBox)(form, "TextBox_Source").Text = GetType(Form1Tests).Assembly.Location
        Find(Of NumericUpDown)(form, "NumericUpDown_Timeout").Value = 1
        Dim started As Date = Now
        Assert.Equal({"File failed to load" & vbCrLf & vbCrLf & "The controller did not answer"}, Click(form, "Button_Send", 1))
        ' Elapsed time must be at least the 1 s timeout and well under Click's 20 s limit.
        Assert.InRange((Now - started).TotalSeconds, 1, 10)
        silent.Stop()
    End Sub
End Class
