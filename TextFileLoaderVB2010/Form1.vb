''' <summary>
''' Sends a chosen file to a controller through the AxTrioPC1 control's TextFileLoader call. The
''' protocol and destination-memory radio buttons set intProtocol and intDestinationMemory, then
''' call SetDestination to propose a target name from the source path. The protocol handlers also
''' show or hide the MC4xx-only options and stop TEXT_FILE_LOADER_PROGRAM. Connect must succeed
''' before Send is enabled, and Send passes the form's current values to TextFileLoader. Status text
''' from Send and lines from OnMessage build up in TFL_Message, which OnProgress shows and clears
''' when it reports a percentage of -1.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Port type and port number for AxTrioPC1.Open; the constructor fixes them at Ethernet and 0,
    ''' and no other code here changes them.
    ''' </summary>
    Private intPortType As Integer
    Private intPortID As Integer
    ''' <summary>
    ''' Protocol and destination memory are held as the enums' integer values and are only written
    ''' by the radio button handlers.
    ''' </summary>
    Private intProtocol As Integer
    Private intDestinationMemory As Integer
    ''' <summary>
    ''' Builds up loader messages until the next -1 progress event; it starts as Nothing, which VB
    ''' string concatenation treats as empty.
    ''' </summary>
    Private TFL_Message As String

    'Load Destination Memory enum - these are used to configure the TextFileLoader function
    Private Enum DestinationMemory
        ''' <summary>
        ''' These numbers are passed to TextFileLoader as plain integers, so their values matter,
        ''' not the names.
        ''' </summary>
        Temp = 0
        FIFO = 1
        SDCard = 2
    End Enum

    'Load Port Type enum - these are used to configure the Open function
    Private Enum PortType
        ''' <summary>
        ''' Only Ethernet is used, through intPortType.
        ''' </summary>
        USB = 0
        Serial = 1
        Ethernet = 2
        PCI = 3
    End Enum

    'Load Protocol enum - these are used to configure the TextFileLoader function
    Private Enum Protocol
        Transparent = 0
        MC2xx = 1
        MC4xx = 2
    End Enum

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        'Add code to initialize controls
        RadioButton_MC4xx.Checked = True
        ' Checking these radios raises their CheckedChanged handlers, so intProtocol and
        ' intDestinationMemory get set and SetDestination runs before TextBox_Source is filled
        ' below.
        RadioButton_Temp.Checked = True
        Button_Connect.Enabled = True
        Button_Send.Enabled = False
        Button_Disconnect.Enabled = False
        CheckBox_TimeoutEnable.Checked = True
        NumericUpDown_Timeout.Value = 60
        NumericUpDown_Compression.Value = 9
        ' Overwrites whatever the radio handlers wrote; SetDestination is not run again after the
        ' source is set at the end, so this default stands until Browse or a radio change.
        TextBox_Destination.Text = "TRANSFER_FILE"
        TextBox_IPAddress.Text = "192.168.30.250"
        TextBox_PCMotion.Text = AxTrioPC1.ProductVersion()
        ' A folder path whose last segment has no dot, so SetDestination would fall back to
        ' TRANSFER_FILE for it.
        TextBox_Source.Text = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        intPortType = PortType.Ethernet
        intPortID = 0
    End Sub

    'This function configures the GUI for Transparent mode
    Private Sub EnableTransparent()
        ' Hides the MC4xx-only memory, timeout and compression options, but Send still passes
        ' their current values.
        GroupBox_Destination.Visible = False
        GroupBox_Timeout.Visible = False
        GroupBox_Compression.Visible = False

        'Set protocol
        intProtocol = Protocol.Transparent
        TextBox_Destination.Visible = True
        Label_Destination.Visible = True
        ' Shown but locked, because SetDestination always writes TRANSFER_FILE in this mode.
        TextBox_Destination.ReadOnly = True
        SetDestination()

        'Ensure TextFileLoader program is not running
        StopTFL_Prog()
    End Sub

    'This function configures the GUI for MC2xx
    Private Sub EnableMC2xx()
        GroupBox_Destination.Visible = False
        GroupBox_Timeout.Visible = False
        GroupBox_Compression.Visible = False

        'Set protocol
        intProtocol = Protocol.MC2xx
        ' The destination is hidden and SetDestination leaves its text unchanged, so Send passes
        ' whatever the box last held.
        TextBox_Destination.Visible = False
        Label_Destination.Visible = False
        TextBox_Destination.ReadOnly = True
        SetDestination()

        'Ensure TextFileLoader program is not running
        StopTFL_Prog()
    End Sub

    'This function configures the GUI for MC4xx
    Private Sub EnableMC4xx()
        GroupBox_Destination.Visible = True
        GroupBox_Timeout.Visible = True
        GroupBox_Compression.Visible = True

        'Set Protocol
        intProtocol = Protocol.MC4xx
        TextBox_Destination.Visible = True
        Label_Destination.Visible = True
        ' Only MC4xx lets the user edit the name; edits are upper-cased on Validated, and any
        ' later SetDestination call overwrites them.
        TextBox_Destination.ReadOnly = False
        SetDestination()

        'Ensure TextFileLoader program is not running
        StopTFL_Prog()
    End Sub

    'This function stops the TextFileLoader program
    Private Sub StopTFL_Prog()
        Dim blnOK As Boolean

        'Check it's running
        If (AxTrioPC1.IsOpen(-1)) Then
            'Try to stop TextFileLoader program
            blnOK = AxTrioPC1.Stop("TEXT_FILE_LOADER_PROGRAM")

            'Check success
            If (Not blnOK) Then
                ' Shown only when a connection is open and Stop returns False; the mode switch
                ' goes ahead either way.
                MsgBox("Failed to stop TEXT_FILE_LOADER_PROGRAM", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    'This function configures the Destination TextBox
    Private Sub SetDestination()
        Dim strFileName As String
        Dim shtDot As Short

        'Extract file name from source
        strFileName = IO.Path.GetFileName(TextBox_Source.Text)
        ' Upper-cased so the proposed name matches what the Validated handler enforces on typed
        ' names.
        strFileName = strFileName.ToUpper()

        'Load vars
        shtDot = CShort(strFileName.IndexOf("."))
        ' shtDot is the first dot's index: 'C:\Docs\prog.bas' gives PROG.BAS with shtDot 4, so
        ' Temp proposes PROG and SD card proposes PROG.BAS; no dot (-1) or a leading dot (0) falls
        ' back to TRANSFER_FILE.
        If RadioButton_Transparent.Checked Then
            'Transparent "TRANSFER_FILE"
            TextBox_Destination.Text = "TRANSFER_FILE"
        ElseIf RadioButton_MC2xx.Checked Then
            'Nothing
        ElseIf RadioButton_MC4xx.Checked Then
            ' Memory choice only matters for MC4xx; if none of the three is checked, the text is
            ' left as it was.
            If RadioButton_Temp.Checked Then
                If shtDot > 0 Then
                    'Temp memory and source has name.ext then destination is
                    'name
                    strFileName = strFileName.Substring(0, shtDot)
                    ' Cut at the first dot, so ARCHIVE.V1.TXT becomes ARCHIVE.
                    TextBox_Destination.Text = strFileName
                Else
                    'And if there is not
                    'TRANSFER_FILE
                    TextBox_Destination.Text = "TRANSFER_FILE"
                End If
            ElseIf RadioButton_Fifo.Checked Then
                'FIFO TRANSFER_FILE
                TextBox_Destination.Text = "TRANSFER_FILE"
            ElseIf RadioButton_SDCard.Checked Then
                If shtDot > 0 Then
                    'SDCard with .ext in source then destination is source
                    TextBox_Destination.Text = strFileName
                Else
                    'SDCard without .ext TRANSFER_FILE
                    TextBox_Destination.Text = "TRANSFER_FILE"
                End If
            End If
        End If
    End Sub

    '(en|dis)able buttons
    Private Sub DisableButtons()
        ' Locks every input while TextFileLoader runs; Button_Connect is left alone because it is
        ' already off whenever Send is on.
        Button_Browse.Enabled = False
        Button_Disconnect.Enabled = False
        Button_Send.Enabled = False
        RadioButton_Fifo.Enabled = False
        RadioButton_MC2xx.Enabled = False
        RadioButton_MC4xx.Enabled = False
        RadioButton_SDCard.Enabled = False
        RadioButton_Temp.Enabled = False
        RadioButton_Transparent.Enabled = False
        CheckBox_CompressionEnable.Enabled = False
        CheckBox_TimeoutEnable.Enabled = False
        NumericUpDown_Compression.Enabled = False
        NumericUpDown_Timeout.Enabled = False
        Label_Level.Enabled = False
        Label_Seconds.Enabled = False
        Label_Destination.Enabled = False
        Label_Source.Enabled = False
        TextBox_Destination.Enabled = False
        TextBox_Source.Enabled = False
        TextBox_IPAddress.Enabled = False
    End Sub
    ''' <summary>
    ''' Restores the controls after Send on the basis that the connection is still open: Send and
    ''' Disconnect come back, and Connect stays off.
    ''' </summary>
    Private Sub EnableButtons()
        Button_Browse.Enabled = True
        Button_Disconnect.Enabled = True
        Button_Send.Enabled = True
        RadioButton_Fifo.Enabled = True
        RadioButton_MC2xx.Enabled = True
        RadioButton_MC4xx.Enabled = True
        RadioButton_SDCard.Enabled = True
        RadioButton_Temp.Enabled = True
        RadioButton_Transparent.Enabled = True
        CheckBox_CompressionEnable.Enabled = True
        CheckBox_TimeoutEnable.Enabled = True
        NumericUpDown_Compression.Enabled = True
        NumericUpDown_Timeout.Enabled = True
        Label_Level.Enabled = True
        Label_Seconds.Enabled = True
        Label_Destination.Enabled = True
        Label_Source.Enabled = True
        TextBox_Destination.Enabled = True
        TextBox_Source.Enabled = True
        TextBox_IPAddress.Enabled = True
    End Sub

    Private Sub RadioButton_Transparent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Transparent.CheckedChanged
        EnableTransparent()
    End Sub

    Private Sub RadioButton_MC2xx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_MC2xx.CheckedChanged
        EnableMC2xx()
    End Sub

    Private Sub RadioButton_MC4xx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_MC4xx.CheckedChanged
        EnableMC4xx()
    End Sub

    Private Sub Button_Browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Browse.Click
        Dim openFileDialog1 As New OpenFileDialog()

        'Display FileDialog and load result
        openFileDialog1.Title = "Select File"
        openFileDialog1.Filter = "All Files (*.*)|*.*"
        openFileDialog1.RestoreDirectory = True
        ' Only an OK result changes anything; Cancel leaves source and destination as they were.
        If (openFileDialog1.ShowDialog() = DialogResult.OK) Then
            TextBox_Source.Text = openFileDialog1.FileName

            'Set default destination
            SetDestination()
        End If
    End Sub

    Private Sub Button_Connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Connect.Click
        Dim blnOK As Boolean
        Button_Connect.Enabled = False
        ' Lets the form repaint the disabled button before Open blocks the UI thread.
        My.Application.DoEvents()

        ' Only Ethernet needs a host address; any other port type would go straight to Open.
        Select Case intPortType
            Case PortType.Ethernet
                'Ethernet host address
                AxTrioPC1.HostAddress = TextBox_IPAddress.Text
        End Select

        'Open communications
        blnOK = AxTrioPC1.Open(intPortType, intPortID)

        'Check success
        If (blnOK) Then
            'Success so change state
            Button_Connect.Enabled = False
            Button_Send.Enabled = True
            Button_Disconnect.Enabled = True
        Else
            'failed so display message
            Button_Connect.Enabled = True
            MsgBox("Failed to open connection", MsgBoxStyle.Exclamation)
        End If

        AxTrioPC1.ContainingControl.Refresh()
    End Sub

    Private Sub Button_Disconnect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Disconnect.Click
        ' Returns the three buttons to their state before Connect.
        AxTrioPC1.Close()
        Button_Connect.Enabled = True
        Button_Send.Enabled = False
        Button_Disconnect.Enabled = False
        AxTrioPC1.ContainingControl.Refresh()
    End Sub

    ''' <summary>
    ''' A percentage of -1 signals that everything gathered in TFL_Message should be shown and then
    ''' cleared for the next transfer; any other value goes straight to ProgressBar1, so it must lie
    ''' within the bar's range.
    ''' </summary>
    Private Sub AxTrioPC1_OnProgressEvent(ByVal sender As Object, ByVal e As AxTrioPCLib._DTrioPCEvents_OnProgressEvent) Handles AxTrioPC1.OnProgress
        'Check for message
        If e.percentage = -1 Then
            'display the messages
            MsgBox(TFL_Message, MsgBoxStyle.Information)
            TFL_Message = ""
        Else
            'Update progress
            ProgressBar1.Value = e.percentage
        End If
    End Sub

    ''' <summary>
    ''' Each message is appended after a line break, so the gathered text begins with an empty line
    ''' until Send adds its status in front.
    ''' </summary>
    Private Sub AxTrioPC1_OnMessageEvent(ByVal sender As Object, ByVal e As AxTrioPCLib._DTrioPCEvents_OnMessageEvent) Handles AxTrioPC1.OnMessage
        'Collect the message
        TFL_Message = TFL_Message & vbCrLf & e.message
    End Sub

    Private Sub Button_Send_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Send.Click
        DisableButtons()

        'Run TextFileLoader
        If AxTrioPC1.TextFileLoader(TextBox_Source.Text, intDestinationMemory, TextBox_Destination.Text, intProtocol, CheckBox_CompressionEnable.Checked, Convert.ToInt32(NumericUpDown_Compression.Value), CheckBox_TimeoutEnable.Checked, Convert.ToInt32(NumericUpDown_Timeout.Value)) Then
            ' Only adds the outcome in front of the gathered text; the user sees it when
            ' OnProgress next reports -1, not from this handler.
            TFL_Message = "File loaded sucessfully" & vbCrLf & TFL_Message
        Else
            TFL_Message = "File failed to load" & vbCrLf & TFL_Message
        End If

        EnableButtons()
    End Sub

    Private Sub RadioButton_Temp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Temp.CheckedChanged
        ' Stored as the enum's integer for the TextFileLoader call, then the proposed destination
        ' is refreshed to suit the new memory.
        intDestinationMemory = DestinationMemory.Temp
        SetDestination()
    End Sub

    Private Sub RadioButton_Fifo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Fifo.CheckedChanged
        intDestinationMemory = DestinationMemory.FIFO
        SetDestination()
    End Sub

    Private Sub RadioButton_SDCard_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_SDCard.CheckedChanged
        intDestinationMemory = DestinationMemory.SDCard
        SetDestination()
    End Sub

    ''' <summary>
    ''' Runs after focus leaves the box, so names typed in MC4xx mode are upper-cased like those
    ''' from SetDestination.
    ''' </summary>
    Private Sub TextBox_Destination_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_Destination.Validated
        'Convert destination to upper case
        TextBox_Destination.Text = TextBox_Destination.Text.ToUpper()
    End Sub
End Class
