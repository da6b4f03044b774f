''' <summary>
''' Drives Form1 as a user would, against the adapter stand-in that stubs/adapter.sh starts on a
''' pseudo-terminal; the test run loads stubs/bin/ptyserial.so into this process (README).
''' </summary>
Public Class Form1Tests
    ' The form's own defaults, in the order that Shown lists the settings.
    Const Factory As String = "BlueConsole|1234|9600|8 None 1|False|True|131|False|True|False|False||False|"

    ' Caution boxes that Form1 opened and the test closed.
    Private Cautions As Integer

    ''' <summary>The stand-in on COM(Number), from its start to Dispose.</summary>
    Private NotInheritable Class AdapterPort
        Implements IDisposable
        ''' <summary>
        ''' Holds whatever adapter.sh prints on standard output, trimmed. Dispose hands it to kill
        ''' as a negative number, which signals a whole process group rather than a single process.
        ''' </summary>
        ReadOnly Pid As String

        Sub New(Number As Integer, ParamArray State As String())
            ' The script is found four directories above the test binaries' base directory,
            ' whatever the current directory is.
            Dim Script As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/adapter.sh"))
            ' The port number comes first, then each State argument, each wrapped in double quotes
            ' and joined by spaces for bash. A test's address, firmware text and bond= or found=
            ' arguments reach the adapter module in that order.
            Dim Start As New ProcessStartInfo("bash", String.Join(" ", {Script, CStr(Number)}.Concat(State).Select(Function(Arg) """" & Arg & """"))) With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Environment.CurrentDirectory}
            ' Bash and everything it starts run without the library that the test run preloads
            ' into this process.
            Start.EnvironmentVariables.Remove("LD_PRELOAD")
            Using Starting As Process = Process.Start(Start)
                ' ReadToEnd returns only when the script closes its output, so the constructor
                ' waits for the script to finish starting. Reading before WaitForExit also keeps a
                ' full pipe from stalling the child.
                Pid = Starting.StandardOutput.ReadToEnd().Trim()
                Starting.WaitForExit()
                ' A script that fails to start fails the test here, before any form is shown.
                Assert.Equal(0, Starting.ExitCode)
            End Using
        End Sub

        Sub Dispose() Implements IDisposable.Dispose
            ' The "--" ends kill's options, so "-Pid" names a process group. The call may run
            ' twice for one port, once explicitly and once from Using; the exit code of kill is
            ' never checked.
            Process.Start("kill", "-- -" & Pid).WaitForExit()
        End Sub
    End Class

    ''' <summary>Form1 as the program shows it, with COM(Number) picked and a user at hand to close
    ''' each caution box with its OK button.</summary>
    Private Function ShowForm(Optional Number As Integer = 0) As Form1
        Dim Window As New Form1
        Window.Show()
        ' With Number 0 the form's own choice stands. Otherwise port entries are padded, as the
        ' start test shows, so they are trimmed before comparing. Single throws unless exactly one
        ' entry matches.
        If Number > 0 Then Window.COMPort.SelectedItem = Window.COMPort.Items.Cast(Of String)().Single(Function(Port) Port.Trim() = "COM" & Number)
        Dim User As New Timer With {.Interval = 100}
        AddHandler User.Tick,
            Sub()
                ' Every open form other than Form1 counts as a caution box. ToList takes a
                ' snapshot first, because clicking closes the form and changes OpenForms.
                For Each Caution As Form In Application.OpenForms.Cast(Of Form)().Where(Function(Open) Not TypeOf Open Is Form1).ToList()
                    ' Each caution box must hold exactly one button, or Single throws inside the
                    ' tick.
                    Caution.Controls.OfType(Of Button)().Single().PerformClick()
                    Cautions += 1
                Next
            End Sub
        ' The timer stops with the window, so no ticks outlive the test.
        AddHandler Window.Disposed, Sub() User.Dispose()
        User.Start()
        Return Window
    End Function

    ''' <summary>The adapter's settings as the form shows them.</summary>
    Private Shared Function Shown(Window As Form1) As String
        ' Exactly one rate button in the group must be checked. The custom box's text is appended,
        ' so a custom rate reads "Custom250000" and a standard one reads "9600".
        Dim Baud As String = Window.BlueConsole_Group.Controls.OfType(Of RadioButton)().Single(Function(Rate) Rate.Checked).Text
        ' The order here fixes the layout of Factory and of each expected string. Booleans join as
        ' True or False, and an empty timeout or MAC leaves an empty field.
        Return String.Join("|", Window.DeviceName.Text, Window.PINCode.Text, Baud & Window.CustomBaudRate.Text,
            Window.BlueConsole_RS232.Text, Window.HardwareHandshake.Checked, Window.BTDiscovery.Checked, Window.RadioPower.Value,
            Window.Multipoint.Checked, Window.BREAK.Checked, Window.LongRange.Checked, Window.DUN.Checked,
            Window.InactivityTimeoutValue.Text, Window.AutoConnect.Checked, Window.AutoConnect_MAC.Text)
    End Function

    ''' <summary>Sets every setting in the form away from its default.</summary>
    Private Shared Sub ChangeAll(Window As Form1)
        ' Every value differs from Factory; for example, radio power becomes 120 instead of 131.
        ' Comparing against Factory afterwards then proves that each field was overwritten.
        Window.DeviceName.Text = "Bench 2"
        Window.PINCode.Text = "4321"
        Window.BCBaudRate_57600.Checked = True
        Window.BlueConsole_RS232.Text = "7 Even 2"
        Window.HardwareHandshake.Checked = True
        Window.BTDiscovery.Checked = False
        Window.RadioPower.Value = 120
        Window.Multipoint.Checked = True
        Window.BREAK.Checked = False
        Window.LongRange.Checked = True
        Window.DUN.Checked = True
        ' The timeout is checked before its seconds are typed in.
        Window.InactivityTimeout.Checked = True
        Window.InactivityTimeoutValue.Text = "600"
        Window.AutoConnect.Checked = True
        Window.AutoConnect_MAC.Text = "0012F3ABCDEF"
    End Sub

    Private Function ReadBack(Number As Integer) As String
        ' A fresh form reads the adapter, so the result reflects only what the adapter holds and
        ' none of the writing form's state.
        Using Window As Form1 = ShowForm(Number)
            Window.ReadSettings.PerformClick()
            Assert.Equal("Status: Done.", Window.Status.Text)
            ' The seconds box can be edited exactly when the adapter holds a timeout.
            Assert.Equal(Window.InactivityTimeoutValue.Text <> "", Window.InactivityTimeoutValue.Enabled)
            Return Shown(Window)
        End Using
    End Function

    <Fact>
    Public Sub StartListsPortsAndLineSettings()
        ' Each test uses its own COM number from 51 to 60, so no two tests share a
        ' pseudo-terminal.
        Using Port As New AdapterPort(51), Window As Form1 = ShowForm(51)
            Dim Entries As String() = {"8 None 1", "7 Even 1", "7 Odd  1", "7 None 1", "8 Even 1", "8 Odd  1",
                                       "8 None 2", "7 Even 2", "7 Odd  2", "7 None 2", "8 Even 2", "8 Odd  2"}
            Assert.Equal(Entries, Window.LocalPC_RS232.Items.Cast(Of String)())
            Assert.Equal(Entries, Window.BlueConsole_RS232.Items.Cast(Of String)())
            Assert.Equal("8 None 1", Window.LocalPC_RS232.Text)
            Assert.Equal("8 None 1", Window.BlueConsole_RS232.Text)
            Dim Ports = My.Computer.Ports.SerialPortNames.Select(Function(Name) "COM" & New String(Name.Where(AddressOf Char.IsDigit).ToArray()))
            ' Expected entries are "COM" plus the digits of each system port name, padded to five
            ' characters and sorted. For example, COM9 becomes " COM9".
            Assert.Equal(Ports.Select(Function(Name) Name.PadLeft(5)).OrderBy(Function(Name) Name), Window.COMPort.Items.Cast(Of String)())
            Assert.Equal("Connects to the specified COM port and Reads the current settings from BlueConsole.", Window.ToolTip1.GetToolTip(Window.ReadSettings))
        End Using
    End Sub

    <Fact>
    Public Sub ReadSettingsShowsTheAdapterState()
        Using Port As New AdapterPort(52, "0012F3A1B2C3", "3.7.2 stand-in", "bond=0012F3000002", "bond=0012F3000003"),
              Window As Form1 = ShowForm(52)
            ' The fields are changed first, so a read that leaves any field alone would fail the
            ' Factory comparison.
            ChangeAll(Window)
            Window.ReadSettings.PerformClick()
            Assert.Equal("Status: Done.", Window.Status.Text)
            Assert.Equal("0012F3A1B2C3", Window.MACAddress.Text)
            ' The adapter pads firmware text to 28 characters with spaces.
            Assert.Equal("3.7.2 stand-in", Window.Firmware.Text.TrimEnd())
            Assert.Equal(Factory, Shown(Window))
            Assert.False(Window.InactivityTimeoutValue.Enabled)
            Assert.Equal({"0012F3000002", "0012F3000003"}, Window.BondList.Items.Cast(Of String)())
            Assert.False(Window.SerialPort1.IsOpen)
        End Using
    End Sub

    <Fact>
    Public Sub WriteSettingsReachesTheAdapter()
        Using Port As New AdapterPort(53)
            Dim Written As String
            Using Window As Form1 = ShowForm(53)
                ChangeAll(Window)
                Window.WriteSettings.PerformClick()
                Assert.Equal("Status: Done.", Window.Status.Text)
                Written = Shown(Window)
            End Using
            ' The checked state of InactivityTimeout is not part of Shown; only its 600 seconds
            ' appear.
            Assert.Equal("Bench 2|4321|57600|7 Even 2|True|False|120|True|False|True|True|600|True|0012F3ABCDEF", Written)
            Assert.Equal(Written, ReadBack(53))
        End Using
    End Sub

    <Fact>
    Public Sub WriteSettingsStopsAtARejectedValue()
        Using Port As New AdapterPort(54), Window As Form1 = ShowForm(54)
            Window.DeviceName.Text = "  "
            Window.WriteSettings.PerformClick()
            Assert.Equal("Status: ERROR - DeviceName cannot be blank", Window.Status.Text)
            Window.DeviceName.Text = "Bench"
            Window.AutoConnect.Checked = True
            Window.AutoConnect_MAC.Text = "0012F3"
            Window.WriteSettings.PerformClick()
            Assert.Equal("Status: ERROR - AutoConnect MAC Address must be exactly 12 characters 0-F", Window.Status.Text)
            ' The name "Bench" reached the adapter even though the write stopped at the short MAC.
            ' Settings that come before the rejected one are therefore already written.
            Assert.Equal("Bench|1234|9600|8 None 1|False|True|131|False|True|False|False||False|", ReadBack(54))
            ' Twelve characters pass the form's check, and the adapter refuses them.
            Window.AutoConnect_MAC.Text = "0012F3GHIJKL"
            ' The adapter's write pattern takes only 0-9 and A-F, so "GHIJKL" is refused there,
            ' yet the form reports the same message as for a short address.
            Window.WriteSettings.PerformClick()
            Assert.Equal("Status: ERROR - AutoConnect MAC Address must be exactly 12 characters 0-F", Window.Status.Text)
            Window.AutoConnect.Checked = False
            Window.BCBaudRate_Custom.Checked = True
            ' 16 MHz / 16 is 1,000,000. The divisor rounds to 3, giving 333,333 baud, which is
            ' 33,333 away and beyond 2% of 300,000 (6,000), so the adapter refuses the rate.
            Window.CustomBaudRate.Text = "300000"
            Window.WriteSettings.PerformClick()
            Assert.Equal("Status: ERROR - This Custom baud rate will yield > 2% error deviation.  Please try another rate.", Window.Status.Text)
            ' The divisor is exactly 4 here, giving 250,000 baud with no error, so the rate is
            ' accepted and reads back as Custom250000.
            Window.CustomBaudRate.Text = "250000"
            Window.WriteSettings.PerformClick()
            Assert.Equal("Status: Done.", Window.Status.Text)
            Assert.Equal("Bench|1234|Custom250000|8 None 1|False|True|131|False|True|False|False||False|", ReadBack(54))
        End Using
    End Sub

    <Fact>
    Public Sub RestoreFactoryDefaultReachesTheAdapter()
        Using Port As New AdapterPort(55), Window As Form1 = ShowForm(55)
            ChangeAll(Window)
            Window.WriteSettings.PerformClick()
            ' Factory reset follows a full write, so both the form and the adapter must come back
            ' from changed values.
            Window.FactoryDefault.PerformClick()
            Assert.Equal("Status: Done.", Window.Status.Text)
            Assert.Equal(Factory, Shown(Window))
            Assert.Equal(Factory, ReadBack(55))
        End Using
    End Sub

    <Fact>
    Public Sub ReadSettingsReportsAPortThatFails()
        Using Port As New AdapterPort(56, "off"), Window As Form1 = ShowForm(56)
            Window.ReadSettings.PerformClick()
            Assert.Equal("Status: ERROR - Could not communicate with BlueConsole", Window.Status.Text)
            Assert.False(Window.SerialPort1.IsOpen)
            Assert.True(Window.ReadSettings.Enabled)
            ' Once the process group is killed, the port no longer opens, which yields a different
            ' error from the failed exchange above.
            Port.Dispose()
            Window.ReadSettings.PerformClick()
            Assert.Equal("Status: ERROR - Could not Open COM Port (Make sure COM port is valid).", Window.Status.Text)
        End Using
    End Sub

    <Fact>
    Public Sub BaudRateCautionShowsOnlyWhen230400IsSelected()
        ' No adapter is started, and no port is picked.
        Using Window As Form1 = ShowForm()
            Window.BCBaudRate_230400.Checked = True
            ' Pending messages are pumped so the timer can close the first caution box before the
            ' rate changes again.
            Application.DoEvents()
            Window.BCBaudRate_9600.Checked = True
            Assert.Equal(1, Cautions)
        End Using
    End Sub

    <Fact>
    Public Sub DetectFindsTheBluetoothPort()
        Using Port As New AdapterPort(57), Window As Form1 = ShowForm(57)
            Window.Detect_PC_RS232.PerformClick()
            Assert.Equal("Status: Found BlueConsole on Bluetooth Virtual COM Port COM57.  LocalPC RS232 settings not used.", Window.Status.Text)
            Assert.False(Window.SerialPort1.IsOpen)
        End Using
    End Sub

    <Fact>
    Public Sub RemoveBondingRemovesTheSelectedEntry()
        Using Port As New AdapterPort(58, "0012F3000001", "3.7", "bond=0012F3000002", "bond=0012F3000003", "bond=0012F3000004"),
              Window As Form1 = ShowForm(58)
            Window.ReadSettings.PerformClick()
            ' With the status cleared, the first click, made with no entry selected, must leave it
            ' empty.
            Window.Status.Text = ""
            Window.RemoveBond.PerformClick()
            Assert.Equal("", Window.Status.Text)
            ' Index 1 is 0012F3000003, which the adapter drops from its bonds.
            Window.BondList.SelectedIndex = 1
            Window.RemoveBond.PerformClick()
            Assert.Equal("Status: Done.", Window.Status.Text)
            Assert.Equal({"0012F3000002", "0012F3000004"}, Window.BondList.Items.Cast(Of String)())
        End Using
    End Sub

    <Fact>
    Public Sub DiscoverTakesTheLastBlueConsoleFound()
        ' The adapter sends each found device one second after the inquiry's OK. Two of them have
        ' class 001F00, and the form keeps the later one.
        Using Port As New AdapterPort(59, "0012F3000001", "3.7", "found=0012F3000005,001F00", "found=00AA00000006,5A020C", "found=0012F3000007,001F00"),
              Window As Form1 = ShowForm(59)
            Window.Discover.PerformClick()
            Assert.Equal("Status: Discovered another BlueConsole to AutoConnect.  Click 'Write Settings' to Save.", Window.Status.Text)
            Assert.Equal("0012F3000007", Window.AutoConnect_MAC.Text)
            Assert.True(Window.AutoConnect.Checked)
        End Using
        ' The only device found has class 5A020C, so nothing is taken and AutoConnect stays
        ' unchecked.
        Using Port As New AdapterPort(60, "0012F3000001", "3.7", "found=00AA00000006,5A020C"), Window As Form1 = ShowForm(60)
            Window.Discover.PerformClick()
            Assert.Equal("Status: ERROR - Could not Discover another BlueConsole.  Check 9V Batteries on Both Units.", Window.Status.Text)
            Assert.False(Window.AutoConnect.Checked)
        End Using
    End Sub
End Class
