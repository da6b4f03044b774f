<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.PCBaud_Group = New System.Windows.Forms.GroupBox
        Me.PC_COM_230400 = New System.Windows.Forms.RadioButton
        Me.PC_COM_600 = New System.Windows.Forms.RadioButton
        Me.Detect_PC_RS232 = New System.Windows.Forms.Button
        Me.PCBaud_Label = New System.Windows.Forms.Label
        Me.LocalPC_RS232 = New System.Windows.Forms.ComboBox
        Me.PC_COM_115200 = New System.Windows.Forms.RadioButton
        Me.PCRS232_Label = New System.Windows.Forms.Label
        Me.PC_COM_57600 = New System.Windows.Forms.RadioButton
        Me.PC_COM_38400 = New System.Windows.Forms.RadioButton
        Me.PC_COM_19200 = New System.Windows.Forms.RadioButton
        Me.PC_COM_9600 = New System.Windows.Forms.RadioButton
        Me.PC_COM_4800 = New System.Windows.Forms.RadioButton
        Me.PC_COM_2400 = New System.Windows.Forms.RadioButton
        Me.PC_COM_1200 = New System.Windows.Forms.RadioButton
        Me.PC_COM_300 = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.BlueConsole_Group = New System.Windows.Forms.GroupBox
        Me.BCBaudRate_230400 = New System.Windows.Forms.RadioButton
        Me.BCBaud_Label = New System.Windows.Forms.Label
        Me.BCRS232_Label = New System.Windows.Forms.Label
        Me.BlueConsole_RS232 = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.CustomBaudRate = New System.Windows.Forms.TextBox
        Me.BCBaudRate_Custom = New System.Windows.Forms.RadioButton
        Me.BCBaudRate_115200 = New System.Windows.Forms.RadioButton
        Me.BCBaudRate_300 = New System.Windows.Forms.RadioButton
        Me.BCBaudRate_57600 = New System.Windows.Forms.RadioButton
        Me.BCBaudRate_1200 = New System.Windows.Forms.RadioButton
        Me.BCBaudRate_38400 = New System.Windows.Forms.RadioButton
        Me.BCBaudRate_2400 = New System.Windows.Forms.RadioButton
        Me.BCBaudRate_19200 = New System.Windows.Forms.RadioButton
        Me.BCBaudRate_4800 = New System.Windows.Forms.RadioButton
        Me.BCBaudRate_9600 = New System.Windows.Forms.RadioButton
        Me.COMPort_Label = New System.Windows.Forms.Label
        Me.COMPort = New System.Windows.Forms.ComboBox
        Me.ReadSettings = New System.Windows.Forms.Button
        Me.WriteSettings = New System.Windows.Forms.Button
        Me.FactoryDefault = New System.Windows.Forms.Button
        Me.Status = New System.Windows.Forms.Label
        Me.BondList_Label = New System.Windows.Forms.Label
        Me.BondList = New System.Windows.Forms.ListBox
        Me.RemoveBond = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.PINCode = New System.Windows.Forms.TextBox
        Me.PIN_Label = New System.Windows.Forms.Label
        Me.DeviceName = New System.Windows.Forms.TextBox
        Me.DeviceName_Label = New System.Windows.Forms.Label
        Me.Firmware = New System.Windows.Forms.TextBox
        Me.Firmware_Label = New System.Windows.Forms.Label
        Me.MACAddress = New System.Windows.Forms.TextBox
        Me.MACAddress_Label = New System.Windows.Forms.Label
        Me.RadioPower = New System.Windows.Forms.TrackBar
        Me.RadioPower_Label = New System.Windows.Forms.Label
        Me.BTDiscovery = New System.Windows.Forms.CheckBox
        Me.Multipoint = New System.Windows.Forms.CheckBox
        Me.BREAK = New System.Windows.Forms.CheckBox
        Me.InactivityTimeoutValue = New System.Windows.Forms.TextBox
        Me.AutoConnect = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.AutoConnect_MAC = New System.Windows.Forms.TextBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.HardwareHandshake = New System.Windows.Forms.CheckBox
        Me.LongRange = New System.Windows.Forms.CheckBox
        Me.Discover = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.InactivityTimeout = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DUN = New System.Windows.Forms.CheckBox
        Me.PCBaud_Group.SuspendLayout()
        Me.BlueConsole_Group.SuspendLayout()
        CType(Me.RadioPower, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.SuspendLayout()
        '
        'SerialPort1
        '
        Me.SerialPort1.DtrEnable = True
        Me.SerialPort1.RtsEnable = True
        '
        'PCBaud_Group
        '
        Me.PCBaud_Group.Controls.Add(Me.PC_COM_230400)
        Me.PCBaud_Group.Controls.Add(Me.PC_COM_600)
        Me.PCBaud_Group.Controls.Add(Me.Detect_PC_RS232)
        Me.PCBaud_Group.Controls.Add(Me.PCBaud_Label)
        Me.PCBaud_Group.Controls.Add(Me.LocalPC_RS232)
        Me.PCBaud_Group.Controls.Add(Me.PC_COM_115200)
        Me.PCBaud_Group.Controls.Add(Me.PCRS232_Label)
        Me.PCBaud_Group.Controls.Add(Me.PC_COM_57600)
        Me.PCBaud_Group.Controls.Add(Me.PC_COM_38400)
        Me.PCBaud_Group.Controls.Add(Me.PC_COM_19200)
        Me.PCBaud_Group.Controls.Add(Me.PC_COM_9600)
        Me.PCBaud_Group.Controls.Add(Me.PC_COM_4800)
        Me.PCBaud_Group.Controls.Add(Me.PC_COM_2400)
        Me.PCBaud_Group.Controls.Add(Me.PC_COM_1200)
        Me.PCBaud_Group.Controls.Add(Me.PC_COM_300)
        Me.PCBaud_Group.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PCBaud_Group.Location = New System.Drawing.Point(16, 25)
        Me.PCBaud_Group.Name = "PCBaud_Group"
        Me.PCBaud_Group.Size = New System.Drawing.Size(100, 338)
        Me.PCBaud_Group.TabIndex = 0
        Me.PCBaud_Group.TabStop = False
        Me.PCBaud_Group.Text = "Local PC"
        '
        'PC_COM_230400
        '
        Me.PC_COM_230400.AutoSize = True
        Me.PC_COM_230400.Location = New System.Drawing.Point(9, 205)
        Me.PC_COM_230400.Name = "PC_COM_230400"
        Me.PC_COM_230400.Size = New System.Drawing.Size(61, 17)
        Me.PC_COM_230400.TabIndex = 32
        Me.PC_COM_230400.Text = "230400"
        Me.PC_COM_230400.UseVisualStyleBackColor = True
        '
        'PC_COM_600
        '
        Me.PC_COM_600.AutoSize = True
        Me.PC_COM_600.Location = New System.Drawing.Point(51, 34)
        Me.PC_COM_600.Name = "PC_COM_600"
        Me.PC_COM_600.Size = New System.Drawing.Size(43, 17)
        Me.PC_COM_600.TabIndex = 31
        Me.PC_COM_600.Text = "600"
        Me.PC_COM_600.UseVisualStyleBackColor = True
        Me.PC_COM_600.Visible = False
        '
        'Detect_PC_RS232
        '
        Me.Detect_PC_RS232.Location = New System.Drawing.Point(9, 244)
        Me.Detect_PC_RS232.Name = "Detect_PC_RS232"
        Me.Detect_PC_RS232.Size = New System.Drawing.Size(57, 26)
        Me.Detect_PC_RS232.TabIndex = 30
        Me.Detect_PC_RS232.Text = "Detect"
        Me.Detect_PC_RS232.UseVisualStyleBackColor = True
        '
        'PCBaud_Label
        '
        Me.PCBaud_Label.AutoSize = True
        Me.PCBaud_Label.Location = New System.Drawing.Point(6, 18)
        Me.PCBaud_Label.Name = "PCBaud_Label"
        Me.PCBaud_Label.Size = New System.Drawing.Size(84, 13)
        Me.PCBaud_Label.TabIndex = 29
        Me.PCBaud_Label.Text = "Baud Rate (bps)"
        '
        'LocalPC_RS232
        '
        Me.LocalPC_RS232.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LocalPC_RS232.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocalPC_RS232.FormattingEnabled = True
        Me.LocalPC_RS232.Location = New System.Drawing.Point(6, 304)
        Me.LocalPC_RS232.MaxDropDownItems = 20
        Me.LocalPC_RS232.Name = "LocalPC_RS232"
        Me.LocalPC_RS232.Size = New System.Drawing.Size(82, 22)
        Me.LocalPC_RS232.TabIndex = 27
        '
        'PC_COM_115200
        '
        Me.PC_COM_115200.AutoSize = True
        Me.PC_COM_115200.Location = New System.Drawing.Point(9, 186)
        Me.PC_COM_115200.Name = "PC_COM_115200"
        Me.PC_COM_115200.Size = New System.Drawing.Size(61, 17)
        Me.PC_COM_115200.TabIndex = 8
        Me.PC_COM_115200.Text = "115200"
        Me.PC_COM_115200.UseVisualStyleBackColor = True
        '
        'PCRS232_Label
        '
        Me.PCRS232_Label.AutoSize = True
        Me.PCRS232_Label.Location = New System.Drawing.Point(3, 288)
        Me.PCRS232_Label.Name = "PCRS232_Label"
        Me.PCRS232_Label.Size = New System.Drawing.Size(88, 13)
        Me.PCRS232_Label.TabIndex = 26
        Me.PCRS232_Label.Text = "Data/Parity/Stop"
        '
        'PC_COM_57600
        '
        Me.PC_COM_57600.AutoSize = True
        Me.PC_COM_57600.Location = New System.Drawing.Point(9, 167)
        Me.PC_COM_57600.Name = "PC_COM_57600"
        Me.PC_COM_57600.Size = New System.Drawing.Size(55, 17)
        Me.PC_COM_57600.TabIndex = 7
        Me.PC_COM_57600.Text = "57600"
        Me.PC_COM_57600.UseVisualStyleBackColor = True
        '
        'PC_COM_38400
        '
        Me.PC_COM_38400.AutoSize = True
        Me.PC_COM_38400.Location = New System.Drawing.Point(9, 148)
        Me.PC_COM_38400.Name = "PC_COM_38400"
        Me.PC_COM_38400.Size = New System.Drawing.Size(55, 17)
        Me.PC_COM_38400.TabIndex = 6
        Me.PC_COM_38400.Text = "38400"
        Me.PC_COM_38400.UseVisualStyleBackColor = True
        '
        'PC_COM_19200
        '
        Me.PC_COM_19200.AutoSize = True
        Me.PC_COM_19200.Location = New System.Drawing.Point(9, 129)
        Me.PC_COM_19200.Name = "PC_COM_19200"
        Me.PC_COM_19200.Size = New System.Drawing.Size(55, 17)
        Me.PC_COM_19200.TabIndex = 5
        Me.PC_COM_19200.Text = "19200"
        Me.PC_COM_19200.UseVisualStyleBackColor = True
        '
        'PC_COM_9600
        '
        Me.PC_COM_9600.AutoSize = True
        Me.PC_COM_9600.Checked = True
        Me.PC_COM_9600.Location = New System.Drawing.Point(9, 110)
        Me.PC_COM_9600.Name = "PC_COM_9600"
        Me.PC_COM_9600.Size = New System.Drawing.Size(49, 17)
        Me.PC_COM_9600.TabIndex = 4
        Me.PC_COM_9600.TabStop = True
        Me.PC_COM_9600.Text = "9600"
        Me.PC_COM_9600.UseVisualStyleBackColor = True
        '
        'PC_COM_4800
        '
        Me.PC_COM_4800.AutoSize = True
        Me.PC_COM_4800.Location = New System.Drawing.Point(9, 91)
        Me.PC_COM_4800.Name = "PC_COM_4800"
        Me.PC_COM_4800.Size = New System.Drawing.Size(49, 17)
        Me.PC_COM_4800.TabIndex = 3
        Me.PC_COM_4800.Text = "4800"
        Me.PC_COM_4800.UseVisualStyleBackColor = True
        '
        'PC_COM_2400
        '
        Me.PC_COM_2400.AutoSize = True
        Me.PC_COM_2400.Location = New System.Drawing.Point(9, 72)
        Me.PC_COM_2400.Name = "PC_COM_2400"
        Me.PC_COM_2400.Size = New System.Drawing.Size(49, 17)
        Me.PC_COM_2400.TabIndex = 2
        Me.PC_COM_2400.Text = "2400"
        Me.PC_COM_2400.UseVisualStyleBackColor = True
        '
        'PC_COM_1200
        '
        Me.PC_COM_1200.AutoSize = True
        Me.PC_COM_1200.Location = New System.Drawing.Point(9, 53)
        Me.PC_COM_1200.Name = "PC_COM_1200"
        Me.PC_COM_1200.Size = New System.Drawing.Size(49, 17)
        Me.PC_COM_1200.TabIndex = 1
        Me.PC_COM_1200.Text = "1200"
        Me.PC_COM_1200.UseVisualStyleBackColor = True
        '
        'PC_COM_300
        '
        Me.PC_COM_300.AutoSize = True
        Me.PC_COM_300.Location = New System.Drawing.Point(9, 34)
        Me.PC_COM_300.Name = "PC_COM_300"
        Me.PC_COM_300.Size = New System.Drawing.Size(43, 17)
        Me.PC_COM_300.TabIndex = 0
        Me.PC_COM_300.Text = "300"
        Me.PC_COM_300.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(55, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "RS232 Settings"
        '
        'BlueConsole_Group
        '
        Me.BlueConsole_Group.Controls.Add(Me.BCBaudRate_230400)
        Me.BlueConsole_Group.Controls.Add(Me.BCBaud_Label)
        Me.BlueConsole_Group.Controls.Add(Me.BCRS232_Label)
        Me.BlueConsole_Group.Controls.Add(Me.BlueConsole_RS232)
        Me.BlueConsole_Group.Controls.Add(Me.Label17)
        Me.BlueConsole_Group.Controls.Add(Me.CustomBaudRate)
        Me.BlueConsole_Group.Controls.Add(Me.BCBaudRate_Custom)
        Me.BlueConsole_Group.Controls.Add(Me.BCBaudRate_115200)
        Me.BlueConsole_Group.Controls.Add(Me.BCBaudRate_300)
        Me.BlueConsole_Group.Controls.Add(Me.BCBaudRate_57600)
        Me.BlueConsole_Group.Controls.Add(Me.BCBaudRate_1200)
        Me.BlueConsole_Group.Controls.Add(Me.BCBaudRate_38400)
        Me.BlueConsole_Group.Controls.Add(Me.BCBaudRate_2400)
        Me.BlueConsole_Group.Controls.Add(Me.BCBaudRate_19200)
        Me.BlueConsole_Group.Controls.Add(Me.BCBaudRate_4800)
        Me.BlueConsole_Group.Controls.Add(Me.BCBaudRate_9600)
        Me.BlueConsole_Group.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BlueConsole_Group.Location = New System.Drawing.Point(117, 25)
        Me.BlueConsole_Group.Name = "BlueConsole_Group"
        Me.BlueConsole_Group.Size = New System.Drawing.Size(100, 338)
        Me.BlueConsole_Group.TabIndex = 1
        Me.BlueConsole_Group.TabStop = False
        Me.BlueConsole_Group.Text = "BlueConsole"
        '
        'BCBaudRate_230400
        '
        Me.BCBaudRate_230400.AutoSize = True
        Me.BCBaudRate_230400.Location = New System.Drawing.Point(6, 205)
        Me.BCBaudRate_230400.Name = "BCBaudRate_230400"
        Me.BCBaudRate_230400.Size = New System.Drawing.Size(61, 17)
        Me.BCBaudRate_230400.TabIndex = 31
        Me.BCBaudRate_230400.Text = "230400"
        Me.BCBaudRate_230400.UseVisualStyleBackColor = True
        '
        'BCBaud_Label
        '
        Me.BCBaud_Label.AutoSize = True
        Me.BCBaud_Label.Location = New System.Drawing.Point(6, 18)
        Me.BCBaud_Label.Name = "BCBaud_Label"
        Me.BCBaud_Label.Size = New System.Drawing.Size(84, 13)
        Me.BCBaud_Label.TabIndex = 30
        Me.BCBaud_Label.Text = "Baud Rate (bps)"
        '
        'BCRS232_Label
        '
        Me.BCRS232_Label.AutoSize = True
        Me.BCRS232_Label.Location = New System.Drawing.Point(3, 287)
        Me.BCRS232_Label.Name = "BCRS232_Label"
        Me.BCRS232_Label.Size = New System.Drawing.Size(88, 13)
        Me.BCRS232_Label.TabIndex = 29
        Me.BCRS232_Label.Text = "Data/Parity/Stop"
        '
        'BlueConsole_RS232
        '
        Me.BlueConsole_RS232.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BlueConsole_RS232.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BlueConsole_RS232.FormattingEnabled = True
        Me.BlueConsole_RS232.Location = New System.Drawing.Point(5, 303)
        Me.BlueConsole_RS232.MaxDropDownItems = 21
        Me.BlueConsole_RS232.Name = "BlueConsole_RS232"
        Me.BlueConsole_RS232.Size = New System.Drawing.Size(82, 22)
        Me.BlueConsole_RS232.TabIndex = 29
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(59, 257)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(24, 13)
        Me.Label17.TabIndex = 29
        Me.Label17.Text = "bps"
        '
        'CustomBaudRate
        '
        Me.CustomBaudRate.Enabled = False
        Me.CustomBaudRate.Location = New System.Drawing.Point(5, 251)
        Me.CustomBaudRate.MaxLength = 6
        Me.CustomBaudRate.Name = "CustomBaudRate"
        Me.CustomBaudRate.Size = New System.Drawing.Size(48, 20)
        Me.CustomBaudRate.TabIndex = 19
        '
        'BCBaudRate_Custom
        '
        Me.BCBaudRate_Custom.AutoSize = True
        Me.BCBaudRate_Custom.Location = New System.Drawing.Point(6, 228)
        Me.BCBaudRate_Custom.Name = "BCBaudRate_Custom"
        Me.BCBaudRate_Custom.Size = New System.Drawing.Size(60, 17)
        Me.BCBaudRate_Custom.TabIndex = 18
        Me.BCBaudRate_Custom.Text = "Custom"
        Me.BCBaudRate_Custom.UseVisualStyleBackColor = True
        '
        'BCBaudRate_115200
        '
        Me.BCBaudRate_115200.AutoSize = True
        Me.BCBaudRate_115200.Location = New System.Drawing.Point(6, 186)
        Me.BCBaudRate_115200.Name = "BCBaudRate_115200"
        Me.BCBaudRate_115200.Size = New System.Drawing.Size(61, 17)
        Me.BCBaudRate_115200.TabIndex = 17
        Me.BCBaudRate_115200.Text = "115200"
        Me.BCBaudRate_115200.UseVisualStyleBackColor = True
        '
        'BCBaudRate_300
        '
        Me.BCBaudRate_300.AutoSize = True
        Me.BCBaudRate_300.Location = New System.Drawing.Point(6, 34)
        Me.BCBaudRate_300.Name = "BCBaudRate_300"
        Me.BCBaudRate_300.Size = New System.Drawing.Size(43, 17)
        Me.BCBaudRate_300.TabIndex = 9
        Me.BCBaudRate_300.Text = "300"
        Me.BCBaudRate_300.UseVisualStyleBackColor = True
        '
        'BCBaudRate_57600
        '
        Me.BCBaudRate_57600.AutoSize = True
        Me.BCBaudRate_57600.Location = New System.Drawing.Point(6, 167)
        Me.BCBaudRate_57600.Name = "BCBaudRate_57600"
        Me.BCBaudRate_57600.Size = New System.Drawing.Size(55, 17)
        Me.BCBaudRate_57600.TabIndex = 16
        Me.BCBaudRate_57600.Text = "57600"
        Me.BCBaudRate_57600.UseVisualStyleBackColor = True
        '
        'BCBaudRate_1200
        '
        Me.BCBaudRate_1200.AutoSize = True
        Me.BCBaudRate_1200.Location = New System.Drawing.Point(5, 53)
        Me.BCBaudRate_1200.Name = "BCBaudRate_1200"
        Me.BCBaudRate_1200.Size = New System.Drawing.Size(49, 17)
        Me.BCBaudRate_1200.TabIndex = 10
        Me.BCBaudRate_1200.Text = "1200"
        Me.BCBaudRate_1200.UseVisualStyleBackColor = True
        '
        'BCBaudRate_38400
        '
        Me.BCBaudRate_38400.AutoSize = True
        Me.BCBaudRate_38400.Location = New System.Drawing.Point(6, 148)
        Me.BCBaudRate_38400.Name = "BCBaudRate_38400"
        Me.BCBaudRate_38400.Size = New System.Drawing.Size(55, 17)
        Me.BCBaudRate_38400.TabIndex = 15
        Me.BCBaudRate_38400.Text = "38400"
        Me.BCBaudRate_38400.UseVisualStyleBackColor = True
        '
        'BCBaudRate_2400
        '
        Me.BCBaudRate_2400.AutoSize = True
        Me.BCBaudRate_2400.Location = New System.Drawing.Point(5, 72)
        Me.BCBaudRate_2400.Name = "BCBaudRate_2400"
        Me.BCBaudRate_2400.Size = New System.Drawing.Size(49, 17)
        Me.BCBaudRate_2400.TabIndex = 11
        Me.BCBaudRate_2400.Text = "2400"
        Me.BCBaudRate_2400.UseVisualStyleBackColor = True
        '
        'BCBaudRate_19200
        '
        Me.BCBaudRate_19200.AutoSize = True
        Me.BCBaudRate_19200.Location = New System.Drawing.Point(6, 129)
        Me.BCBaudRate_19200.Name = "BCBaudRate_19200"
        Me.BCBaudRate_19200.Size = New System.Drawing.Size(55, 17)
        Me.BCBaudRate_19200.TabIndex = 14
        Me.BCBaudRate_19200.Text = "19200"
        Me.BCBaudRate_19200.UseVisualStyleBackColor = True
        '
        'BCBaudRate_4800
        '
        Me.BCBaudRate_4800.AutoSize = True
        Me.BCBaudRate_4800.Location = New System.Drawing.Point(5, 91)
        Me.BCBaudRate_4800.Name = "BCBaudRate_4800"
        Me.BCBaudRate_4800.Size = New System.Drawing.Size(49, 17)
        Me.BCBaudRate_4800.TabIndex = 12
        Me.BCBaudRate_4800.Text = "4800"
        Me.BCBaudRate_4800.UseVisualStyleBackColor = True
        '
        'BCBaudRate_9600
        '
        Me.BCBaudRate_9600.AutoSize = True
        Me.BCBaudRate_9600.Checked = True
        Me.BCBaudRate_9600.Location = New System.Drawing.Point(6, 110)
        Me.BCBaudRate_9600.Name = "BCBaudRate_9600"
        Me.BCBaudRate_9600.Size = New System.Drawing.Size(49, 17)
        Me.BCBaudRate_9600.TabIndex = 13
        Me.BCBaudRate_9600.TabStop = True
        Me.BCBaudRate_9600.Text = "9600"
        Me.BCBaudRate_9600.UseVisualStyleBackColor = True
        '
        'COMPort_Label
        '
        Me.COMPort_Label.AutoSize = True
        Me.COMPort_Label.Location = New System.Drawing.Point(19, 390)
        Me.COMPort_Label.Name = "COMPort_Label"
        Me.COMPort_Label.Size = New System.Drawing.Size(73, 13)
        Me.COMPort_Label.TabIndex = 14
        Me.COMPort_Label.Text = "PC COM Port:"
        '
        'COMPort
        '
        Me.COMPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.COMPort.FormattingEnabled = True
        Me.COMPort.Location = New System.Drawing.Point(19, 406)
        Me.COMPort.Name = "COMPort"
        Me.COMPort.Size = New System.Drawing.Size(88, 21)
        Me.COMPort.Sorted = True
        Me.COMPort.TabIndex = 11
        '
        'ReadSettings
        '
        Me.ReadSettings.Location = New System.Drawing.Point(17, 443)
        Me.ReadSettings.Name = "ReadSettings"
        Me.ReadSettings.Size = New System.Drawing.Size(134, 32)
        Me.ReadSettings.TabIndex = 12
        Me.ReadSettings.Text = "Read Settings"
        Me.ReadSettings.UseVisualStyleBackColor = True
        '
        'WriteSettings
        '
        Me.WriteSettings.Location = New System.Drawing.Point(17, 484)
        Me.WriteSettings.Name = "WriteSettings"
        Me.WriteSettings.Size = New System.Drawing.Size(135, 32)
        Me.WriteSettings.TabIndex = 13
        Me.WriteSettings.Text = "Write Settings"
        Me.WriteSettings.UseVisualStyleBackColor = True
        '
        'FactoryDefault
        '
        Me.FactoryDefault.Location = New System.Drawing.Point(17, 525)
        Me.FactoryDefault.Name = "FactoryDefault"
        Me.FactoryDefault.Size = New System.Drawing.Size(134, 32)
        Me.FactoryDefault.TabIndex = 14
        Me.FactoryDefault.Text = "Restore Factory Default"
        Me.FactoryDefault.UseVisualStyleBackColor = True
        '
        'Status
        '
        Me.Status.AutoSize = True
        Me.Status.Location = New System.Drawing.Point(20, 577)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(40, 13)
        Me.Status.TabIndex = 19
        Me.Status.Text = "Status:"
        '
        'BondList_Label
        '
        Me.BondList_Label.AutoSize = True
        Me.BondList_Label.Location = New System.Drawing.Point(14, 431)
        Me.BondList_Label.Name = "BondList_Label"
        Me.BondList_Label.Size = New System.Drawing.Size(113, 13)
        Me.BondList_Label.TabIndex = 20
        Me.BondList_Label.Text = "Bonding/Pairing Table"
        '
        'BondList
        '
        Me.BondList.FormattingEnabled = True
        Me.BondList.Location = New System.Drawing.Point(17, 447)
        Me.BondList.Name = "BondList"
        Me.BondList.Size = New System.Drawing.Size(117, 69)
        Me.BondList.TabIndex = 9
        '
        'RemoveBond
        '
        Me.RemoveBond.Location = New System.Drawing.Point(140, 455)
        Me.RemoveBond.Name = "RemoveBond"
        Me.RemoveBond.Size = New System.Drawing.Size(99, 32)
        Me.RemoveBond.TabIndex = 10
        Me.RemoveBond.Text = "Remove Bonding"
        Me.RemoveBond.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(138, 490)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(153, 13)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "You will have to pair unbonded"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(151, 503)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(128, 13)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "devices again to Connect"
        '
        'PINCode
        '
        Me.PINCode.Location = New System.Drawing.Point(166, 111)
        Me.PINCode.MaxLength = 16
        Me.PINCode.Name = "PINCode"
        Me.PINCode.Size = New System.Drawing.Size(127, 20)
        Me.PINCode.TabIndex = 4
        Me.PINCode.Text = "1234"
        '
        'PIN_Label
        '
        Me.PIN_Label.AutoSize = True
        Me.PIN_Label.Location = New System.Drawing.Point(16, 111)
        Me.PIN_Label.Name = "PIN_Label"
        Me.PIN_Label.Size = New System.Drawing.Size(101, 13)
        Me.PIN_Label.TabIndex = 8
        Me.PIN_Label.Text = "Bluetooth PIN Code"
        '
        'DeviceName
        '
        Me.DeviceName.Location = New System.Drawing.Point(166, 82)
        Me.DeviceName.MaxLength = 50
        Me.DeviceName.Name = "DeviceName"
        Me.DeviceName.Size = New System.Drawing.Size(127, 20)
        Me.DeviceName.TabIndex = 3
        Me.DeviceName.Text = "BlueConsole"
        '
        'DeviceName_Label
        '
        Me.DeviceName_Label.AutoSize = True
        Me.DeviceName_Label.Location = New System.Drawing.Point(16, 83)
        Me.DeviceName_Label.Name = "DeviceName_Label"
        Me.DeviceName_Label.Size = New System.Drawing.Size(120, 13)
        Me.DeviceName_Label.TabIndex = 6
        Me.DeviceName_Label.Text = "Bluetooth Device Name"
        '
        'Firmware
        '
        Me.Firmware.Location = New System.Drawing.Point(166, 53)
        Me.Firmware.Name = "Firmware"
        Me.Firmware.ReadOnly = True
        Me.Firmware.Size = New System.Drawing.Size(127, 20)
        Me.Firmware.TabIndex = 13
        '
        'Firmware_Label
        '
        Me.Firmware_Label.AutoSize = True
        Me.Firmware_Label.Location = New System.Drawing.Point(16, 55)
        Me.Firmware_Label.Name = "Firmware_Label"
        Me.Firmware_Label.Size = New System.Drawing.Size(136, 13)
        Me.Firmware_Label.TabIndex = 12
        Me.Firmware_Label.Text = "Flash Firmware (Read Only)"
        '
        'MACAddress
        '
        Me.MACAddress.Location = New System.Drawing.Point(166, 24)
        Me.MACAddress.Name = "MACAddress"
        Me.MACAddress.ReadOnly = True
        Me.MACAddress.Size = New System.Drawing.Size(127, 20)
        Me.MACAddress.TabIndex = 11
        '
        'MACAddress_Label
        '
        Me.MACAddress_Label.AutoSize = True
        Me.MACAddress_Label.Location = New System.Drawing.Point(16, 27)
        Me.MACAddress_Label.Name = "MACAddress_Label"
        Me.MACAddress_Label.Size = New System.Drawing.Size(130, 13)
        Me.MACAddress_Label.TabIndex = 10
        Me.MACAddress_Label.Text = "MAC Address (Read Only)"
        '
        'RadioPower
        '
        Me.RadioPower.Location = New System.Drawing.Point(176, 138)
        Me.RadioPower.Maximum = 131
        Me.RadioPower.Minimum = 115
        Me.RadioPower.Name = "RadioPower"
        Me.RadioPower.Size = New System.Drawing.Size(117, 45)
        Me.RadioPower.TabIndex = 15
        Me.RadioPower.Value = 131
        '
        'RadioPower_Label
        '
        Me.RadioPower_Label.AutoSize = True
        Me.RadioPower_Label.Location = New System.Drawing.Point(16, 147)
        Me.RadioPower_Label.Name = "RadioPower_Label"
        Me.RadioPower_Label.Size = New System.Drawing.Size(153, 13)
        Me.RadioPower_Label.TabIndex = 16
        Me.RadioPower_Label.Text = "2.4Ghz Bluetooth Radio Power"
        '
        'BTDiscovery
        '
        Me.BTDiscovery.AutoSize = True
        Me.BTDiscovery.Checked = True
        Me.BTDiscovery.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BTDiscovery.Location = New System.Drawing.Point(19, 185)
        Me.BTDiscovery.Name = "BTDiscovery"
        Me.BTDiscovery.Size = New System.Drawing.Size(178, 17)
        Me.BTDiscovery.TabIndex = 17
        Me.BTDiscovery.Text = "Enable Bluetooth Discoverability"
        Me.BTDiscovery.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.BTDiscovery.UseVisualStyleBackColor = True
        '
        'Multipoint
        '
        Me.Multipoint.AutoSize = True
        Me.Multipoint.Location = New System.Drawing.Point(19, 340)
        Me.Multipoint.Name = "Multipoint"
        Me.Multipoint.Size = New System.Drawing.Size(311, 17)
        Me.Multipoint.TabIndex = 18
        Me.Multipoint.Text = "Enable Repeater/Multipoint Mode (special firmware required)"
        Me.Multipoint.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.Multipoint.UseVisualStyleBackColor = True
        '
        'BREAK
        '
        Me.BREAK.AutoSize = True
        Me.BREAK.Checked = True
        Me.BREAK.CheckState = System.Windows.Forms.CheckState.Checked
        Me.BREAK.Location = New System.Drawing.Point(19, 216)
        Me.BREAK.Name = "BREAK"
        Me.BREAK.Size = New System.Drawing.Size(284, 17)
        Me.BREAK.TabIndex = 19
        Me.BREAK.Text = "Enable RS232 BREAK Support  ( \\\ to send BREAK )"
        Me.BREAK.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.BREAK.UseVisualStyleBackColor = True
        '
        'InactivityTimeoutValue
        '
        Me.InactivityTimeoutValue.Enabled = False
        Me.InactivityTimeoutValue.Location = New System.Drawing.Point(222, 366)
        Me.InactivityTimeoutValue.MaxLength = 5
        Me.InactivityTimeoutValue.Name = "InactivityTimeoutValue"
        Me.InactivityTimeoutValue.Size = New System.Drawing.Size(44, 20)
        Me.InactivityTimeoutValue.TabIndex = 21
        '
        'AutoConnect
        '
        Me.AutoConnect.AutoSize = True
        Me.AutoConnect.Location = New System.Drawing.Point(19, 402)
        Me.AutoConnect.Name = "AutoConnect"
        Me.AutoConnect.Size = New System.Drawing.Size(201, 17)
        Me.AutoConnect.TabIndex = 22
        Me.AutoConnect.Text = "AutoConnect to another BlueConsole"
        Me.AutoConnect.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.AutoConnect.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(232, 389)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(71, 13)
        Me.Label12.TabIndex = 29
        Me.Label12.Text = "MAC Address"
        '
        'AutoConnect_MAC
        '
        Me.AutoConnect_MAC.Enabled = False
        Me.AutoConnect_MAC.Location = New System.Drawing.Point(222, 402)
        Me.AutoConnect_MAC.MaxLength = 12
        Me.AutoConnect_MAC.Name = "AutoConnect_MAC"
        Me.AutoConnect_MAC.Size = New System.Drawing.Size(90, 20)
        Me.AutoConnect_MAC.TabIndex = 27
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.DUN)
        Me.GroupBox9.Controls.Add(Me.HardwareHandshake)
        Me.GroupBox9.Controls.Add(Me.LongRange)
        Me.GroupBox9.Controls.Add(Me.Discover)
        Me.GroupBox9.Controls.Add(Me.Label16)
        Me.GroupBox9.Controls.Add(Me.Label15)
        Me.GroupBox9.Controls.Add(Me.Label14)
        Me.GroupBox9.Controls.Add(Me.InactivityTimeout)
        Me.GroupBox9.Controls.Add(Me.AutoConnect_MAC)
        Me.GroupBox9.Controls.Add(Me.Label12)
        Me.GroupBox9.Controls.Add(Me.AutoConnect)
        Me.GroupBox9.Controls.Add(Me.Label11)
        Me.GroupBox9.Controls.Add(Me.InactivityTimeoutValue)
        Me.GroupBox9.Controls.Add(Me.Label10)
        Me.GroupBox9.Controls.Add(Me.BREAK)
        Me.GroupBox9.Controls.Add(Me.RemoveBond)
        Me.GroupBox9.Controls.Add(Me.Multipoint)
        Me.GroupBox9.Controls.Add(Me.BondList)
        Me.GroupBox9.Controls.Add(Me.BTDiscovery)
        Me.GroupBox9.Controls.Add(Me.BondList_Label)
        Me.GroupBox9.Controls.Add(Me.RadioPower_Label)
        Me.GroupBox9.Controls.Add(Me.RadioPower)
        Me.GroupBox9.Controls.Add(Me.MACAddress_Label)
        Me.GroupBox9.Controls.Add(Me.MACAddress)
        Me.GroupBox9.Controls.Add(Me.Firmware_Label)
        Me.GroupBox9.Controls.Add(Me.Firmware)
        Me.GroupBox9.Controls.Add(Me.DeviceName_Label)
        Me.GroupBox9.Controls.Add(Me.DeviceName)
        Me.GroupBox9.Controls.Add(Me.PIN_Label)
        Me.GroupBox9.Controls.Add(Me.PINCode)
        Me.GroupBox9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.GroupBox9.Location = New System.Drawing.Point(223, 25)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(352, 539)
        Me.GroupBox9.TabIndex = 28
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "BlueConsole Settings"
        '
        'HardwareHandshake
        '
        Me.HardwareHandshake.AutoSize = True
        Me.HardwareHandshake.Location = New System.Drawing.Point(19, 278)
        Me.HardwareHandshake.Name = "HardwareHandshake"
        Me.HardwareHandshake.Size = New System.Drawing.Size(225, 17)
        Me.HardwareHandshake.TabIndex = 37
        Me.HardwareHandshake.Text = "Enable CTS/RTS Hardware Handshaking"
        Me.HardwareHandshake.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.HardwareHandshake.UseVisualStyleBackColor = True
        '
        'LongRange
        '
        Me.LongRange.AutoSize = True
        Me.LongRange.Location = New System.Drawing.Point(19, 247)
        Me.LongRange.Name = "LongRange"
        Me.LongRange.Size = New System.Drawing.Size(183, 17)
        Me.LongRange.TabIndex = 36
        Me.LongRange.Text = "Enable Long-Range Connections"
        Me.LongRange.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.LongRange.UseVisualStyleBackColor = True
        '
        'Discover
        '
        Me.Discover.Location = New System.Drawing.Point(235, 425)
        Me.Discover.Name = "Discover"
        Me.Discover.Size = New System.Drawing.Size(65, 23)
        Me.Discover.TabIndex = 35
        Me.Discover.Text = "Discover"
        Me.Discover.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(219, 170)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(34, 13)
        Me.Label16.TabIndex = 34
        Me.Label16.Text = "0dBm"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(163, 168)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(37, 13)
        Me.Label15.TabIndex = 33
        Me.Label15.Text = "-7dBm"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(266, 170)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(40, 13)
        Me.Label14.TabIndex = 32
        Me.Label14.Text = "+7dBm"
        '
        'InactivityTimeout
        '
        Me.InactivityTimeout.AutoSize = True
        Me.InactivityTimeout.Location = New System.Drawing.Point(19, 371)
        Me.InactivityTimeout.Name = "InactivityTimeout"
        Me.InactivityTimeout.Size = New System.Drawing.Size(187, 17)
        Me.InactivityTimeout.TabIndex = 30
        Me.InactivityTimeout.Text = "Enable Inactivity Timeout (in secs)"
        Me.InactivityTimeout.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.InactivityTimeout.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        '
        'DUN
        '
        Me.DUN.AutoSize = True
        Me.DUN.Location = New System.Drawing.Point(19, 309)
        Me.DUN.Name = "DUN"
        Me.DUN.Size = New System.Drawing.Size(313, 17)
        Me.DUN.TabIndex = 38
        Me.DUN.Text = "Enable Bluetooth DUN Profile Support (power cycle required)"
        Me.DUN.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.DUN.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(578, 596)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.FactoryDefault)
        Me.Controls.Add(Me.WriteSettings)
        Me.Controls.Add(Me.ReadSettings)
        Me.Controls.Add(Me.COMPort)
        Me.Controls.Add(Me.COMPort_Label)
        Me.Controls.Add(Me.BlueConsole_Group)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PCBaud_Group)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "BlueConsole Config Utility 1.3.9"
        Me.PCBaud_Group.ResumeLayout(False)
        Me.PCBaud_Group.PerformLayout()
        Me.BlueConsole_Group.ResumeLayout(False)
        Me.BlueConsole_Group.PerformLayout()
        CType(Me.RadioPower, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents PCBaud_Group As System.Windows.Forms.GroupBox
    Friend WithEvents PC_COM_300 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PC_COM_4800 As System.Windows.Forms.RadioButton
    Friend WithEvents PC_COM_2400 As System.Windows.Forms.RadioButton
    Friend WithEvents PC_COM_1200 As System.Windows.Forms.RadioButton
    Friend WithEvents PC_COM_115200 As System.Windows.Forms.RadioButton
    Friend WithEvents PC_COM_57600 As System.Windows.Forms.RadioButton
    Friend WithEvents PC_COM_38400 As System.Windows.Forms.RadioButton
    Friend WithEvents PC_COM_19200 As System.Windows.Forms.RadioButton
    Friend WithEvents PC_COM_9600 As System.Windows.Forms.RadioButton
    Friend WithEvents BlueConsole_Group As System.Windows.Forms.GroupBox
    Friend WithEvents BCBaudRate_115200 As System.Windows.Forms.RadioButton
    Friend WithEvents BCBaudRate_300 As System.Windows.Forms.RadioButton
    Friend WithEvents BCBaudRate_57600 As System.Windows.Forms.RadioButton
    Friend WithEvents BCBaudRate_1200 As System.Windows.Forms.RadioButton
    Friend WithEvents BCBaudRate_38400 As System.Windows.Forms.RadioButton
    Friend WithEvents BCBaudRate_2400 As System.Windows.Forms.RadioButton
    Friend WithEvents BCBaudRate_19200 As System.Windows.Forms.RadioButton
    Friend WithEvents BCBaudRate_4800 As System.Windows.Forms.RadioButton
    Friend WithEvents BCBaudRate_9600 As System.Windows.Forms.RadioButton
    Friend WithEvents COMPort_Label As System.Windows.Forms.Label
    Friend WithEvents COMPort As System.Windows.Forms.ComboBox
    Friend WithEvents ReadSettings As System.Windows.Forms.Button
    Friend WithEvents WriteSettings As System.Windows.Forms.Button
    Friend WithEvents FactoryDefault As System.Windows.Forms.Button
    Friend WithEvents Status As System.Windows.Forms.Label
    Friend WithEvents BondList_Label As System.Windows.Forms.Label
    Friend WithEvents BondList As System.Windows.Forms.ListBox
    Friend WithEvents RemoveBond As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents BCBaudRate_Custom As System.Windows.Forms.RadioButton
    Friend WithEvents CustomBaudRate As System.Windows.Forms.TextBox
    Friend WithEvents PCRS232_Label As System.Windows.Forms.Label
    Friend WithEvents PINCode As System.Windows.Forms.TextBox
    Friend WithEvents PIN_Label As System.Windows.Forms.Label
    Friend WithEvents DeviceName As System.Windows.Forms.TextBox
    Friend WithEvents DeviceName_Label As System.Windows.Forms.Label
    Friend WithEvents Firmware As System.Windows.Forms.TextBox
    Friend WithEvents Firmware_Label As System.Windows.Forms.Label
    Friend WithEvents MACAddress As System.Windows.Forms.TextBox
    Friend WithEvents MACAddress_Label As System.Windows.Forms.Label
    Friend WithEvents RadioPower As System.Windows.Forms.TrackBar
    Friend WithEvents RadioPower_Label As System.Windows.Forms.Label
    Friend WithEvents BTDiscovery As System.Windows.Forms.CheckBox
    Friend WithEvents Multipoint As System.Windows.Forms.CheckBox
    Friend WithEvents BREAK As System.Windows.Forms.CheckBox
    Friend WithEvents InactivityTimeoutValue As System.Windows.Forms.TextBox
    Friend WithEvents AutoConnect As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents AutoConnect_MAC As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents InactivityTimeout As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Discover As System.Windows.Forms.Button
    Friend WithEvents LongRange As System.Windows.Forms.CheckBox
    Friend WithEvents LocalPC_RS232 As System.Windows.Forms.ComboBox
    Friend WithEvents PCBaud_Label As System.Windows.Forms.Label
    Friend WithEvents BCRS232_Label As System.Windows.Forms.Label
    Friend WithEvents BlueConsole_RS232 As System.Windows.Forms.ComboBox
    Friend WithEvents BCBaud_Label As System.Windows.Forms.Label
    Friend WithEvents Detect_PC_RS232 As System.Windows.Forms.Button
    Friend WithEvents PC_COM_600 As System.Windows.Forms.RadioButton
    Friend WithEvents PC_COM_230400 As System.Windows.Forms.RadioButton
    Friend WithEvents BCBaudRate_230400 As System.Windows.Forms.RadioButton
    Friend WithEvents HardwareHandshake As System.Windows.Forms.CheckBox
    Friend WithEvents DUN As System.Windows.Forms.CheckBox

End Class
