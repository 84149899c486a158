''' <summary>
''' Drives Form1 on the test's thread as a user would, with the controller stand-in on a free port.
''' </summary>
Friend Module FormDriver
    ' Shows Form1 with the Windows Forms synchronization context that Application.Run installs.
    Function ShowForm1() As Form1
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Dim form As New Form1()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Function StartController(folder As String) As ControllerStub.Controller
        Dim controller As New ControllerStub.Controller(0, folder)
        Environment.SetEnvironmentVariable("CONTROLLER_PORT", controller.Port.ToString())
        Return controller
    End Function

    Function Find(Of T As Control)(form As Form, name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    ' Types the address into the IP box and clicks Connect.
    Function Connect(form As Form, address As String) As List(Of String)
        Find(Of TextBox)(form, "TextBox_IPAddress").Text = address
        Return Click(form, "Button_Connect", 0)
    End Function

    ' Clicks the button or radio button and pumps messages until the expected number of message boxes has opened
    ' (or 20 s have passed), closing each one and returning its text. A file dialog gets the path to pick typed
    ' into its name box and Open clicked, or Cancel clicked when there is no path.
    Function Click(form As Form, button As String, expected As Integer, Optional pick As String = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As New Windows.Forms.Timer() With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    If open.GetType().Name = "DialogForm" Then
                        open.Controls.OfType(Of ComboBox)().First(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown).Text = pick
                        CType(If(pick Is Nothing, open.CancelButton, open.AcceptButton), Button).PerformClick()
                    ElseIf open IsNot form Then
                        texts.Add(CStr(open.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(open)))
                        open.Close()
                    End If
                Next
            End Sub
        timer.Start()
        Dim target As Object = Find(Of Control)(form, button)
        target.PerformClick()
        Dim deadline As Date = Now.AddSeconds(20)
        While texts.Count < expected AndAlso Now < deadline
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        timer.Dispose()
        Return texts
    End Function
End Module
