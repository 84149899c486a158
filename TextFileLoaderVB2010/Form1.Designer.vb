<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.GroupBox_Protocol = New System.Windows.Forms.GroupBox()
        Me.RadioButton_MC4xx = New System.Windows.Forms.RadioButton()
        Me.RadioButton_MC2xx = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Transparent = New System.Windows.Forms.RadioButton()
        Me.GroupBox_Connection = New System.Windows.Forms.GroupBox()
        Me.Label_IPAddress = New System.Windows.Forms.Label()
        Me.TextBox_IPAddress = New System.Windows.Forms.TextBox()
        Me.GroupBox_Destination = New System.Windows.Forms.GroupBox()
        Me.RadioButton_SDCard = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Fifo = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Temp = New System.Windows.Forms.RadioButton()
        Me.GroupBox_Timeout = New System.Windows.Forms.GroupBox()
        Me.Label_Seconds = New System.Windows.Forms.Label()
        Me.NumericUpDown_Timeout = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox_TimeoutEnable = New System.Windows.Forms.CheckBox()
        Me.GroupBox_Compression = New System.Windows.Forms.GroupBox()
        Me.Label_Level = New System.Windows.Forms.Label()
        Me.NumericUpDown_Compression = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox_CompressionEnable = New System.Windows.Forms.CheckBox()
        Me.GroupBox_File = New System.Windows.Forms.GroupBox()
        Me.Button_Browse = New System.Windows.Forms.Button()
        Me.TextBox_Destination = New System.Windows.Forms.TextBox()
        Me.TextBox_Source = New System.Windows.Forms.TextBox()
        Me.Label_Destination = New System.Windows.Forms.Label()
        Me.Label_Source = New System.Windows.Forms.Label()
        Me.Button_Connect = New System.Windows.Forms.Button()
        Me.Button_Send = New System.Windows.Forms.Button()
        Me.Button_Disconnect = New System.Windows.Forms.Button()
        Me.AxTrioPC1 = New AxTrioPCLib.AxTrioPC()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.GroupBox_PCMotion = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox_PCMotion = New System.Windows.Forms.TextBox()
        Me.GroupBox_Protocol.SuspendLayout()
        Me.GroupBox_Connection.SuspendLayout()
        Me.GroupBox_Destination.SuspendLayout()
        Me.GroupBox_Timeout.SuspendLayout()
        CType(Me.NumericUpDown_Timeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_Compression.SuspendLayout()
        CType(Me.NumericUpDown_Compression, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_File.SuspendLayout()
        CType(Me.AxTrioPC1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_PCMotion.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox_Protocol
        '
        Me.GroupBox_Protocol.Controls.Add(Me.RadioButton_MC4xx)
        Me.GroupBox_Protocol.Controls.Add(Me.RadioButton_MC2xx)
        Me.GroupBox_Protocol.Controls.Add(Me.RadioButton_Transparent)
        Me.GroupBox_Protocol.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox_Protocol.Name = "GroupBox_Protocol"
        Me.GroupBox_Protocol.Size = New System.Drawing.Size(229, 45)
        Me.GroupBox_Protocol.TabIndex = 0
        Me.GroupBox_Protocol.TabStop = False
        Me.GroupBox_Protocol.Text = "Protocol"
        '
        'RadioButton_MC4xx
        '
        Me.RadioButton_MC4xx.AutoSize = True
        Me.RadioButton_MC4xx.Location = New System.Drawing.Point(157, 19)
        Me.RadioButton_MC4xx.Name = "RadioButton_MC4xx"
        Me.RadioButton_MC4xx.Size = New System.Drawing.Size(57, 17)
        Me.RadioButton_MC4xx.TabIndex = 0
        Me.RadioButton_MC4xx.TabStop = True
        Me.RadioButton_MC4xx.Text = "MC4xx"
        Me.RadioButton_MC4xx.UseVisualStyleBackColor = True
        '
        'RadioButton_MC2xx
        '
        Me.RadioButton_MC2xx.AutoSize = True
        Me.RadioButton_MC2xx.Location = New System.Drawing.Point(94, 19)
        Me.RadioButton_MC2xx.Name = "RadioButton_MC2xx"
        Me.RadioButton_MC2xx.Size = New System.Drawing.Size(57, 17)
        Me.RadioButton_MC2xx.TabIndex = 0
        Me.RadioButton_MC2xx.TabStop = True
        Me.RadioButton_MC2xx.Text = "MC2xx"
        Me.RadioButton_MC2xx.UseVisualStyleBackColor = True
        '
        'RadioButton_Transparent
        '
        Me.RadioButton_Transparent.AutoSize = True
        Me.RadioButton_Transparent.Location = New System.Drawing.Point(6, 19)
        Me.RadioButton_Transparent.Name = "RadioButton_Transparent"
        Me.RadioButton_Transparent.Size = New System.Drawing.Size(82, 17)
        Me.RadioButton_Transparent.TabIndex = 0
        Me.RadioButton_Transparent.TabStop = True
        Me.RadioButton_Transparent.Text = "Transparent"
        Me.RadioButton_Transparent.UseVisualStyleBackColor = True
        '
        'GroupBox_Connection
        '
        Me.GroupBox_Connection.Controls.Add(Me.Label_IPAddress)
        Me.GroupBox_Connection.Controls.Add(Me.TextBox_IPAddress)
        Me.GroupBox_Connection.Location = New System.Drawing.Point(12, 63)
        Me.GroupBox_Connection.Name = "GroupBox_Connection"
        Me.GroupBox_Connection.Size = New System.Drawing.Size(229, 45)
        Me.GroupBox_Connection.TabIndex = 1
        Me.GroupBox_Connection.TabStop = False
        Me.GroupBox_Connection.Text = "Ethernet Configuration"
        '
        'Label_IPAddress
        '
        Me.Label_IPAddress.AutoSize = True
        Me.Label_IPAddress.Location = New System.Drawing.Point(6, 22)
        Me.Label_IPAddress.Name = "Label_IPAddress"
        Me.Label_IPAddress.Size = New System.Drawing.Size(61, 13)
        Me.Label_IPAddress.TabIndex = 3
        Me.Label_IPAddress.Text = "IP Address:"
        '
        'TextBox_IPAddress
        '
        Me.TextBox_IPAddress.Location = New System.Drawing.Point(73, 19)
        Me.TextBox_IPAddress.Name = "TextBox_IPAddress"
        Me.TextBox_IPAddress.Size = New System.Drawing.Size(120, 20)
        Me.TextBox_IPAddress.TabIndex = 4
        '
        'GroupBox_Destination
        '
        Me.GroupBox_Destination.Controls.Add(Me.RadioButton_SDCard)
        Me.GroupBox_Destination.Controls.Add(Me.RadioButton_Fifo)
        Me.GroupBox_Destination.Controls.Add(Me.RadioButton_Temp)
        Me.GroupBox_Destination.Location = New System.Drawing.Point(247, 12)
        Me.GroupBox_Destination.Name = "GroupBox_Destination"
        Me.GroupBox_Destination.Size = New System.Drawing.Size(229, 45)
        Me.GroupBox_Destination.TabIndex = 2
        Me.GroupBox_Destination.TabStop = False
        Me.GroupBox_Destination.Text = "Destination"
        '
        'RadioButton_SDCard
        '
        Me.RadioButton_SDCard.AutoSize = True
        Me.RadioButton_SDCard.Location = New System.Drawing.Point(157, 19)
        Me.RadioButton_SDCard.Name = "RadioButton_SDCard"
        Me.RadioButton_SDCard.Size = New System.Drawing.Size(65, 17)
        Me.RadioButton_SDCard.TabIndex = 0
        Me.RadioButton_SDCard.TabStop = True
        Me.RadioButton_SDCard.Text = "SD Card"
        Me.RadioButton_SDCard.UseVisualStyleBackColor = True
        '
        'RadioButton_Fifo
        '
        Me.RadioButton_Fifo.AutoSize = True
        Me.RadioButton_Fifo.Location = New System.Drawing.Point(81, 19)
        Me.RadioButton_Fifo.Name = "RadioButton_Fifo"
        Me.RadioButton_Fifo.Size = New System.Drawing.Size(48, 17)
        Me.RadioButton_Fifo.TabIndex = 0
        Me.RadioButton_Fifo.TabStop = True
        Me.RadioButton_Fifo.Text = "FIFO"
        Me.RadioButton_Fifo.UseVisualStyleBackColor = True
        '
        'RadioButton_Temp
        '
        Me.RadioButton_Temp.AutoSize = True
        Me.RadioButton_Temp.Location = New System.Drawing.Point(6, 19)
        Me.RadioButton_Temp.Name = "RadioButton_Temp"
        Me.RadioButton_Temp.Size = New System.Drawing.Size(41, 17)
        Me.RadioButton_Temp.TabIndex = 0
        Me.RadioButton_Temp.TabStop = True
        Me.RadioButton_Temp.Text = "File"
        Me.RadioButton_Temp.UseVisualStyleBackColor = True
        '
        'GroupBox_Timeout
        '
        Me.GroupBox_Timeout.Controls.Add(Me.Label_Seconds)
        Me.GroupBox_Timeout.Controls.Add(Me.NumericUpDown_Timeout)
        Me.GroupBox_Timeout.Controls.Add(Me.CheckBox_TimeoutEnable)
        Me.GroupBox_Timeout.Location = New System.Drawing.Point(247, 63)
        Me.GroupBox_Timeout.Name = "GroupBox_Timeout"
        Me.GroupBox_Timeout.Size = New System.Drawing.Size(232, 45)
        Me.GroupBox_Timeout.TabIndex = 3
        Me.GroupBox_Timeout.TabStop = False
        Me.GroupBox_Timeout.Text = "Timeout"
        '
        'Label_Seconds
        '
        Me.Label_Seconds.AutoSize = True
        Me.Label_Seconds.Location = New System.Drawing.Point(102, 20)
        Me.Label_Seconds.Name = "Label_Seconds"
        Me.Label_Seconds.Size = New System.Drawing.Size(52, 13)
        Me.Label_Seconds.TabIndex = 2
        Me.Label_Seconds.Text = "Seconds:"
        '
        'NumericUpDown_Timeout
        '
        Me.NumericUpDown_Timeout.Location = New System.Drawing.Point(160, 18)
        Me.NumericUpDown_Timeout.Name = "NumericUpDown_Timeout"
        Me.NumericUpDown_Timeout.Size = New System.Drawing.Size(62, 20)
        Me.NumericUpDown_Timeout.TabIndex = 1
        '
        'CheckBox_TimeoutEnable
        '
        Me.CheckBox_TimeoutEnable.AutoSize = True
        Me.CheckBox_TimeoutEnable.Location = New System.Drawing.Point(6, 19)
        Me.CheckBox_TimeoutEnable.Name = "CheckBox_TimeoutEnable"
        Me.CheckBox_TimeoutEnable.Size = New System.Drawing.Size(59, 17)
        Me.CheckBox_TimeoutEnable.TabIndex = 0
        Me.CheckBox_TimeoutEnable.Text = "Enable"
        Me.CheckBox_TimeoutEnable.UseVisualStyleBackColor = True
        '
        'GroupBox_Compression
        '
        Me.GroupBox_Compression.Controls.Add(Me.Label_Level)
        Me.GroupBox_Compression.Controls.Add(Me.NumericUpDown_Compression)
        Me.GroupBox_Compression.Controls.Add(Me.CheckBox_CompressionEnable)
        Me.GroupBox_Compression.Location = New System.Drawing.Point(247, 114)
        Me.GroupBox_Compression.Name = "GroupBox_Compression"
        Me.GroupBox_Compression.Size = New System.Drawing.Size(232, 45)
        Me.GroupBox_Compression.TabIndex = 4
        Me.GroupBox_Compression.TabStop = False
        Me.GroupBox_Compression.Text = "Compression"
        '
        'Label_Level
        '
        Me.Label_Level.AutoSize = True
        Me.Label_Level.Location = New System.Drawing.Point(102, 20)
        Me.Label_Level.Name = "Label_Level"
        Me.Label_Level.Size = New System.Drawing.Size(36, 13)
        Me.Label_Level.TabIndex = 2
        Me.Label_Level.Text = "Level:"
        '
        'NumericUpDown_Compression
        '
        Me.NumericUpDown_Compression.Location = New System.Drawing.Point(160, 18)
        Me.NumericUpDown_Compression.Name = "NumericUpDown_Compression"
        Me.NumericUpDown_Compression.Size = New System.Drawing.Size(62, 20)
        Me.NumericUpDown_Compression.TabIndex = 1
        '
        'CheckBox_CompressionEnable
        '
        Me.CheckBox_CompressionEnable.AutoSize = True
        Me.CheckBox_CompressionEnable.Location = New System.Drawing.Point(6, 19)
        Me.CheckBox_CompressionEnable.Name = "CheckBox_CompressionEnable"
        Me.CheckBox_CompressionEnable.Size = New System.Drawing.Size(59, 17)
        Me.CheckBox_CompressionEnable.TabIndex = 0
        Me.CheckBox_CompressionEnable.Text = "Enable"
        Me.CheckBox_CompressionEnable.UseVisualStyleBackColor = True
        '
        'GroupBox_File
        '
        Me.GroupBox_File.Controls.Add(Me.Button_Browse)
        Me.GroupBox_File.Controls.Add(Me.TextBox_Destination)
        Me.GroupBox_File.Controls.Add(Me.TextBox_Source)
        Me.GroupBox_File.Controls.Add(Me.Label_Destination)
        Me.GroupBox_File.Controls.Add(Me.Label_Source)
        Me.GroupBox_File.Location = New System.Drawing.Point(12, 165)
        Me.GroupBox_File.Name = "GroupBox_File"
        Me.GroupBox_File.Size = New System.Drawing.Size(467, 78)
        Me.GroupBox_File.TabIndex = 5
        Me.GroupBox_File.TabStop = False
        Me.GroupBox_File.Text = "File"
        '
        'Button_Browse
        '
        Me.Button_Browse.Location = New System.Drawing.Point(382, 17)
        Me.Button_Browse.Name = "Button_Browse"
        Me.Button_Browse.Size = New System.Drawing.Size(75, 23)
        Me.Button_Browse.TabIndex = 5
        Me.Button_Browse.Text = "Browse..."
        Me.Button_Browse.UseVisualStyleBackColor = True
        '
        'TextBox_Destination
        '
        Me.TextBox_Destination.Location = New System.Drawing.Point(77, 45)
        Me.TextBox_Destination.Name = "TextBox_Destination"
        Me.TextBox_Destination.Size = New System.Drawing.Size(299, 20)
        Me.TextBox_Destination.TabIndex = 4
        '
        'TextBox_Source
        '
        Me.TextBox_Source.Location = New System.Drawing.Point(77, 19)
        Me.TextBox_Source.Name = "TextBox_Source"
        Me.TextBox_Source.Size = New System.Drawing.Size(299, 20)
        Me.TextBox_Source.TabIndex = 3
        '
        'Label_Destination
        '
        Me.Label_Destination.AutoSize = True
        Me.Label_Destination.Location = New System.Drawing.Point(6, 48)
        Me.Label_Destination.Name = "Label_Destination"
        Me.Label_Destination.Size = New System.Drawing.Size(60, 13)
        Me.Label_Destination.TabIndex = 2
        Me.Label_Destination.Text = "Destination"
        '
        'Label_Source
        '
        Me.Label_Source.AutoSize = True
        Me.Label_Source.Location = New System.Drawing.Point(6, 22)
        Me.Label_Source.Name = "Label_Source"
        Me.Label_Source.Size = New System.Drawing.Size(44, 13)
        Me.Label_Source.TabIndex = 2
        Me.Label_Source.Text = "Source:"
        '
        'Button_Connect
        '
        Me.Button_Connect.Location = New System.Drawing.Point(232, 249)
        Me.Button_Connect.Name = "Button_Connect"
        Me.Button_Connect.Size = New System.Drawing.Size(75, 23)
        Me.Button_Connect.TabIndex = 6
        Me.Button_Connect.Text = "Connect"
        Me.Button_Connect.UseVisualStyleBackColor = True
        '
        'Button_Send
        '
        Me.Button_Send.Location = New System.Drawing.Point(313, 249)
        Me.Button_Send.Name = "Button_Send"
        Me.Button_Send.Size = New System.Drawing.Size(75, 23)
        Me.Button_Send.TabIndex = 6
        Me.Button_Send.Text = "Send"
        Me.Button_Send.UseVisualStyleBackColor = True
        '
        'Button_Disconnect
        '
        Me.Button_Disconnect.Location = New System.Drawing.Point(394, 249)
        Me.Button_Disconnect.Name = "Button_Disconnect"
        Me.Button_Disconnect.Size = New System.Drawing.Size(75, 23)
        Me.Button_Disconnect.TabIndex = 6
        Me.Button_Disconnect.Text = "Disconnect"
        Me.Button_Disconnect.UseVisualStyleBackColor = True
        '
        'AxTrioPC1
        '
        Me.AxTrioPC1.Enabled = True
        Me.AxTrioPC1.Location = New System.Drawing.Point(232, 278)
        Me.AxTrioPC1.Name = "AxTrioPC1"
        Me.AxTrioPC1.OcxState = CType(resources.GetObject("AxTrioPC1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxTrioPC1.Size = New System.Drawing.Size(237, 47)
        Me.AxTrioPC1.TabIndex = 7
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 249)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(214, 76)
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 331)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(457, 19)
        Me.ProgressBar1.TabIndex = 9
        '
        'GroupBox_PCMotion
        '
        Me.GroupBox_PCMotion.Controls.Add(Me.Label1)
        Me.GroupBox_PCMotion.Controls.Add(Me.TextBox_PCMotion)
        Me.GroupBox_PCMotion.Location = New System.Drawing.Point(12, 114)
        Me.GroupBox_PCMotion.Name = "GroupBox_PCMotion"
        Me.GroupBox_PCMotion.Size = New System.Drawing.Size(229, 45)
        Me.GroupBox_PCMotion.TabIndex = 5
        Me.GroupBox_PCMotion.TabStop = False
        Me.GroupBox_PCMotion.Text = "PCMotion Version"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Version:"
        '
        'TextBox_PCMotion
        '
        Me.TextBox_PCMotion.Location = New System.Drawing.Point(73, 19)
        Me.TextBox_PCMotion.Name = "TextBox_PCMotion"
        Me.TextBox_PCMotion.ReadOnly = True
        Me.TextBox_PCMotion.Size = New System.Drawing.Size(120, 20)
        Me.TextBox_PCMotion.TabIndex = 4
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(493, 363)
        Me.Controls.Add(Me.GroupBox_PCMotion)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Button_Disconnect)
        Me.Controls.Add(Me.Button_Send)
        Me.Controls.Add(Me.Button_Connect)
        Me.Controls.Add(Me.GroupBox_File)
        Me.Controls.Add(Me.GroupBox_Compression)
        Me.Controls.Add(Me.GroupBox_Timeout)
        Me.Controls.Add(Me.GroupBox_Destination)
        Me.Controls.Add(Me.GroupBox_Connection)
        Me.Controls.Add(Me.GroupBox_Protocol)
        Me.Controls.Add(Me.AxTrioPC1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "TextFileLoader Application"
        Me.GroupBox_Protocol.ResumeLayout(False)
        Me.GroupBox_Protocol.PerformLayout()
        Me.GroupBox_Connection.ResumeLayout(False)
        Me.GroupBox_Connection.PerformLayout()
        Me.GroupBox_Destination.ResumeLayout(False)
        Me.GroupBox_Destination.PerformLayout()
        Me.GroupBox_Timeout.ResumeLayout(False)
        Me.GroupBox_Timeout.PerformLayout()
        CType(Me.NumericUpDown_Timeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_Compression.ResumeLayout(False)
        Me.GroupBox_Compression.PerformLayout()
        CType(Me.NumericUpDown_Compression, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_File.ResumeLayout(False)
        Me.GroupBox_File.PerformLayout()
        CType(Me.AxTrioPC1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_PCMotion.ResumeLayout(False)
        Me.GroupBox_PCMotion.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox_Protocol As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_Transparent As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_MC4xx As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_MC2xx As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox_Connection As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox_IPAddress As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox_Destination As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_SDCard As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Fifo As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Temp As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox_Timeout As System.Windows.Forms.GroupBox
    Friend WithEvents Label_Seconds As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_Timeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox_TimeoutEnable As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox_Compression As System.Windows.Forms.GroupBox
    Friend WithEvents Label_Level As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_Compression As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox_CompressionEnable As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox_File As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Browse As System.Windows.Forms.Button
    Friend WithEvents TextBox_Destination As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_Source As System.Windows.Forms.TextBox
    Friend WithEvents Label_Destination As System.Windows.Forms.Label
    Friend WithEvents Label_Source As System.Windows.Forms.Label
    Friend WithEvents Button_Connect As System.Windows.Forms.Button
    Friend WithEvents Button_Send As System.Windows.Forms.Button
    Friend WithEvents Button_Disconnect As System.Windows.Forms.Button
    Friend WithEvents AxTrioPC1 As AxTrioPCLib.AxTrioPC
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label_IPAddress As System.Windows.Forms.Label
    Friend WithEvents GroupBox_PCMotion As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox_PCMotion As System.Windows.Forms.TextBox

End Class
