''' <summary>
''' Configures a serial-to-Bluetooth adapter over a PC COM port from a Windows Forms window: each
''' button opens the port, sends an escape sequence to reach command mode, exchanges AT commands,
''' then sends the data-mode command and closes the port. Reads and writes go through ReadCOMData or
''' WriteCOMData, which send one command and let Validate_Received collect the reply into the shared
''' Buffer field and set the shared ErrorEvent flag. Each caller checks ErrorEvent after every step
''' and, on failure, closes the port and stops. Replies are parsed by finding a marker such as
''' "AILBA:" in Buffer and slicing at fixed offsets, and the write path turns the same controls back
''' into commands. All waiting is Thread.Sleep mixed with Application.DoEvents on the UI thread, and
''' the order is OpenCOMPort, EnterCommandMode, the exchanges, then Finished.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Failure flag shared by every step: OpenCOMPort clears it and sets it when the port cannot be
    ''' opened, Validate_Received clears it at the start of each exchange and sets it on timeout,
    ''' and callers read it right after each call to decide whether to stop.
    ''' </summary>
    Public ErrorEvent As Boolean
    ''' <summary>
    ''' Holds the reply text of the latest exchange; Validate_Received rebuilds it from empty,
    ''' callers then cut it down in place while parsing, and some write steps borrow it to build a
    ''' command argument, so its value only means something right after the call that filled it.
    ''' </summary>
    Public Buffer As String
    ''' <summary>
    ''' Runs once when the window loads: it fills the port list and both serial-format lists and
    ''' attaches tooltips; no port is opened here, so the serial port only becomes active when a
    ''' button calls OpenCOMPort.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Read Available COM Ports on PC, show only COMxx, and put entries in combo/dropdown box
        Dim Entry As String, Entry_Clean As String, Count As Integer
        For Each Entry In My.Computer.Ports.SerialPortNames
            Entry_Clean = ""
            For Count = 1 To Len(Entry)
                ' Keeps only characters from 0 to 9, comparing one-character strings, so any other
                ' characters in the reported port name are dropped before the name is rebuilt.
                If Mid(Entry, Count, 1) >= "0" And Mid(Entry, Count, 1) <= "9" Then
                    Entry_Clean = Entry_Clean + Mid(Entry, Count, 1)
                End If
            Next
            Entry_Clean = "COM" + Entry_Clean
            ' Single-digit ports get a leading space so their text has five characters like
            ' two-digit ones: COM3 becomes " COM3" while COM12 stays "COM12". OpenCOMPort trims
            ' the space off before using the name.
            If Len(Entry_Clean) = 4 Then Entry_Clean = " " + Entry_Clean
            COMPort.Items.Add(Entry_Clean)
        Next

        ' Set COM Port to first in the list
        If COMPort.Items.Count > 0 Then COMPort.Text = COMPort.Items(0)

        ' Python RS232 Valid Values:
        '
        ' 8,0,1  'RS232.EIGHTBITS, RS232.PARITY_NONE, RS232.STOPBITS_ONE [Default if parameters not specified]
        ' 7,2,1  'RS232.SEVENBITS, RS232.PARITY_EVEN, RS232.STOPBITS_ONE
        ' 7,1,1  'RS232.SEVENBITS, RS232.PARITY_ODD,  RS232.STOPBITS_ONE
        ' 7,0,1  'RS232.SEVENBITS, RS232.PARITY_NONE, RS232.STOPBITS_ONE
        ' 8,2,1  'RS232.EIGHTBITS, RS232.PARITY_EVEN, RS232.STOPBITS_ONE
        ' 8,1,1  'RS232.EIGHTBITS, RS232.PARITY_ODD,  RS232.STOPBITS_ONE
        ' 8,0,2  'RS232.EIGHTBITS, RS232.PARITY_NONE, RS232.STOPBITS_TWO
        ' 7,2,2  'RS232.SEVENBITS, RS232.PARITY_EVEN, RS232.STOPBITS_TWO
        ' 7,1,2  'RS232.SEVENBITS, RS232.PARITY_ODD,  RS232.STOPBITS_TWO
        ' 7,0,2  'RS232.SEVENBITS, RS232.PARITY_NONE, RS232.STOPBITS_TWO
        ' 8,2,2  'RS232.EIGHTBITS, RS232.PARITY_EVEN, RS232.STOPBITS_TWO
        ' 8,1,2  'RS232.EIGHTBITS, RS232.PARITY_ODD,  RS232.STOPBITS_TWO

        ' Populate all valid RS232 values into PC Combo Box
        LocalPC_RS232.Items.Add("8 None 1")
        ' Item order matters: Detect_PC_RS232_Click walks indexes 0 to 5, which are exactly the
        ' six one-stop-bit formats listed first. SetCOMPortBaudRate parses these texts with InStr
        ' for 7, 8, 1, 2, None, Even and Odd, so each text must contain only the digits of its own
        ' settings.
        LocalPC_RS232.Items.Add("7 Even 1")
        LocalPC_RS232.Items.Add("7 Odd  1")
        LocalPC_RS232.Items.Add("7 None 1")
        LocalPC_RS232.Items.Add("8 Even 1")
        LocalPC_RS232.Items.Add("8 Odd  1")
        LocalPC_RS232.Items.Add("8 None 2")
        LocalPC_RS232.Items.Add("7 Even 2")
        LocalPC_RS232.Items.Add("7 Odd  2")
        LocalPC_RS232.Items.Add("7 None 2")
        LocalPC_RS232.Items.Add("8 Even 2")
        LocalPC_RS232.Items.Add("8 Odd  2")

        ' Set to default for PC, will be adjusted later programatically 
        LocalPC_RS232.Text = "8 None 1"

        ' Populate all valid RS232 values into BlueConsole Combo Box
        BlueConsole_RS232.Items.Add("8 None 1")
        ' Same texts and order as the PC list; ReadSettings_Click selects one of these from the
        ' adapter's AMRS reply and WriteSettings_Click turns the selected text back into numeric
        ' codes, so the texts must match both of those tables exactly.
        BlueConsole_RS232.Items.Add("7 Even 1")
        BlueConsole_RS232.Items.Add("7 Odd  1")
        BlueConsole_RS232.Items.Add("7 None 1")
        BlueConsole_RS232.Items.Add("8 Even 1")
        BlueConsole_RS232.Items.Add("8 Odd  1")
        BlueConsole_RS232.Items.Add("8 None 2")
        BlueConsole_RS232.Items.Add("7 Even 2")
        BlueConsole_RS232.Items.Add("7 Odd  2")
        BlueConsole_RS232.Items.Add("7 None 2")
        BlueConsole_RS232.Items.Add("8 Even 2")
        BlueConsole_RS232.Items.Add("8 Odd  2")

        ' Set to default for BlueConsole, will be adjusted later programatically
        BlueConsole_RS232.Text = "8 None 1"

        ' The tooltips are attached once, here.
        AddToolTips()

    End Sub

    ''' <summary>
    ''' Prepares SerialPort1 for a session. Every button handler calls this first and must check
    ''' ErrorEvent afterwards, because a failure here leaves the port closed and only sets the flag
    ''' and the status text.
    ''' </summary>
    Sub OpenCOMPort()
        ErrorEvent = False
        ' Closing first is needed because SerialPort does not accept a new PortName while open;
        ' CloseCOMPort also re-enables the buttons, which the next lines disable again.
        CloseCOMPort()
        ' The action buttons stay disabled for the whole session because the many DoEvents calls
        ' let queued clicks run, and a second handler starting mid-session would interleave
        ' commands on the same port. CloseCOMPort turns them back on.
        ReadSettings.Enabled = False
        WriteSettings.Enabled = False
        FactoryDefault.Enabled = False
        Detect_PC_RS232.Enabled = False
        RemoveBond.Enabled = False
        Discover.Enabled = False
        Application.DoEvents()

        ' Baud rate and frame format are applied before Open, taken from the PC baud radio buttons
        ' and the LocalPC_RS232 text.
        SetCOMPortBaudRate()
        Status.Text = "Status: Opening COM Port..."
        Application.DoEvents()

        Try
            ' Trim removes the leading space that Form1_Load adds to single-digit port names.
            SerialPort1.PortName = Trim(COMPort.Text)
            Application.DoEvents()
            SerialPort1.Open()
            Application.DoEvents()
            ' Half a second of settle time after opening before any command is sent.
            System.Threading.Thread.Sleep(500)
            Application.DoEvents()

        Catch ex As Exception

            ' The cause is chosen from words in the exception's message text, checked in this
            ' order; a message containing none of the phrases falls through to the generic hint.
            ' InStr returns a position, and any non-zero position counts as True here.
            If InStr(ex.Message, "denied") Then
                Status.Text = "Status: ERROR - Could not Open COM Port - (May be in use by another application)."
            Else
                If InStr(ex.Message, "timeout") Then
                    Status.Text = "Status: ERROR - Could not Open COM Port (Bluetooth connection timeout)."
                Else
                    If InStr(ex.Message, "parameter is incorrect") Then
                        Status.Text = "Status: ERROR - Could not Open COM Port (Your PC COM Port may not support above 115200 baud)."
                    Else
                        Status.Text = "Status: ERROR - Could not Open COM Port (Make sure COM port is valid)."
                    End If
                End If
            End If
            ' The port is not open at this point; callers see the flag and call CloseCOMPort,
            ' which then only waits and re-enables the buttons.
            ErrorEvent = True
        End Try
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Ends a session: closes the port if open, pauses half a second, and re-enables the six action
    ''' buttons. Close is only attempted when IsOpen is True, so it also works on a port that never
    ''' opened, which is why every error path calls it without checking first.
    ''' </summary>
    Sub CloseCOMPort()
        If SerialPort1.IsOpen Then SerialPort1.Close()
        Application.DoEvents()
        System.Threading.Thread.Sleep(500)
        Application.DoEvents()
        ReadSettings.Enabled = True
        WriteSettings.Enabled = True
        FactoryDefault.Enabled = True
        RemoveBond.Enabled = True
        Discover.Enabled = True
        Detect_PC_RS232.Enabled = True
    End Sub

    ''' <summary>
    ''' Copies the UI choices onto SerialPort1. The radio buttons are tested in turn, so if none is
    ''' checked BaudRate keeps its previous value; the string values are converted to the Integer
    ''' property implicitly.
    ''' </summary>
    Sub SetCOMPortBaudRate()

        If PC_COM_300.Checked Then SerialPort1.BaudRate = "300"
        If PC_COM_600.Checked Then SerialPort1.BaudRate = "600"
        If PC_COM_1200.Checked Then SerialPort1.BaudRate = "1200"
        If PC_COM_2400.Checked Then SerialPort1.BaudRate = "2400"
        If PC_COM_4800.Checked Then SerialPort1.BaudRate = "4800"
        If PC_COM_9600.Checked Then SerialPort1.BaudRate = "9600"
        If PC_COM_19200.Checked Then SerialPort1.BaudRate = "19200"
        If PC_COM_38400.Checked Then SerialPort1.BaudRate = "38400"
        If PC_COM_57600.Checked Then SerialPort1.BaudRate = "57600"
        If PC_COM_115200.Checked Then SerialPort1.BaudRate = "115200"
        If PC_COM_230400.Checked Then SerialPort1.BaudRate = "230400"

        ' Format fields are found by substring search on the combo text: "8 None 1" gives 8 data
        ' bits, one stop bit and no parity. Where two tests could both match, the later one
        ' decides, so each list text must hold only its own digits.
        If InStr(LocalPC_RS232.Text, "8") Then SerialPort1.DataBits = 8
        If InStr(LocalPC_RS232.Text, "7") Then SerialPort1.DataBits = 7

        If InStr(LocalPC_RS232.Text, "1") Then SerialPort1.StopBits = IO.Ports.StopBits.One
        If InStr(LocalPC_RS232.Text, "2") Then SerialPort1.StopBits = IO.Ports.StopBits.Two

        If InStr(LocalPC_RS232.Text, "None") Then SerialPort1.Parity = IO.Ports.Parity.None
        If InStr(LocalPC_RS232.Text, "Even") Then SerialPort1.Parity = IO.Ports.Parity.Even
        If InStr(LocalPC_RS232.Text, "Odd") Then SerialPort1.Parity = IO.Ports.Parity.Odd

        ' No flow control is used on the PC side, and RTS and DTR are held active for the whole
        ' session.
        SerialPort1.RtsEnable = True
        SerialPort1.DtrEnable = True
        SerialPort1.Handshake = IO.Ports.Handshake.None

    End Sub

    ''' <summary>
    ''' Sends one query and leaves the reply in Buffer, with ErrorEvent set on timeout. Input is
    ''' discarded first so leftover bytes from an earlier exchange cannot supply the OK that
    ''' Validate_Received waits for.
    ''' </summary>
    Sub ReadCOMData(ByVal Command As String)
        SerialPort1.DiscardInBuffer()
        ' Commands are ended with a carriage return only.
        SerialPort1.Write(Command + vbCr)
        Validate_Received()
    End Sub

    ''' <summary>
    ''' Same sequence as ReadCOMData; the separate name only marks a command that changes a setting,
    ''' and the outcome still arrives through Buffer and ErrorEvent.
    ''' </summary>
    Sub WriteCOMData(ByVal Command As String)
        SerialPort1.DiscardInBuffer()
        SerialPort1.Write(Command + vbCr)
        Validate_Received()
    End Sub

    ''' <summary>
    ''' Waits roughly Timeout milliseconds in total: a first sleep of one fifth, then 100 ms polls
    ''' counted on from that fifth. At 9600 baud Timeout is 1000, so it sleeps 200, sets Count to
    ''' 200, and gives up when the eighth poll brings Count to 1000.
    ''' </summary>
    Sub Validate_Received()        ' Checks for OK and returns error if not received within the timeout period
        Dim Timeout As Integer
        Dim Count As Integer = 0
        Buffer = ""
        ErrorEvent = False

        ' Every value in this table is a multiple of 500, so Timeout/5 is a multiple of 100 and
        ' adding 100 per poll lands exactly on Timeout; the equality test below depends on that,
        ' and any new value must keep it.
        If PC_COM_300.Checked Then Timeout = 8000
        If PC_COM_600.Checked Then Timeout = 500
        If PC_COM_1200.Checked Then Timeout = 4000
        If PC_COM_2400.Checked Then Timeout = 2000
        If PC_COM_4800.Checked Then Timeout = 2000
        If PC_COM_9600.Checked Then Timeout = 1000
        If PC_COM_19200.Checked Then Timeout = 500
        If PC_COM_38400.Checked Then Timeout = 500
        If PC_COM_57600.Checked Then Timeout = 500
        If PC_COM_115200.Checked Then Timeout = 500
        If PC_COM_230400.Checked Then Timeout = 500

        Application.DoEvents()
        ' Timeout / 5 gives a Double that is passed to Sleep through implicit conversion; for the
        ' values in the table it is always a whole number.
        System.Threading.Thread.Sleep(Timeout / 5)
        Count = Timeout / 5

        Do
            ' Reply pieces are accumulated, so an OK split across two reads is still found once
            ' both parts arrive; an OK anywhere in the text ends the loop.
            Buffer = Buffer & SerialPort1.ReadExisting()
            Application.DoEvents()
            System.Threading.Thread.Sleep(100)

            'Katakana with BT - Causes special support that requires an
            'extra EXPECTED timeout period for first command.  Don't ask why...
            If InStr(Buffer, "*AGBDE") Then
                Application.DoEvents()
                ' This extra wait is not added to Count, so each pass that sees the marker
                ' stretches the real waiting time by another Timeout milliseconds. The *AGBDE
                ' entries come from the AGBD query in ReadBondingTable.
                System.Threading.Thread.Sleep(Timeout)
                Application.DoEvents()
                Buffer = Buffer & SerialPort1.ReadExisting()
            End If
            'End Katakana with BT

            Application.DoEvents()
            Count = Count + 100
            If Count = Timeout Then
                ' The status set here replaces the step message the caller showed, and callers
                ' only close the port afterwards.
                Status.Text = "Status: ERROR - Could not communicate with BlueConsole"
                ErrorEvent = True
                Exit Do
            End If
        Loop Until InStr(Buffer, "OK")
    End Sub

    ''' <summary>
    ''' Switches the adapter into command mode unless an earlier step already failed; it never sets
    ''' ErrorEvent itself, so a missing adapter is only noticed by the first ReadCOMData or
    ''' WriteCOMData that times out.
    ''' </summary>
    Sub EnterCommandMode()
        If ErrorEvent = True Then Exit Sub
        Status.Text = "Status: Sending /// ESC Sequence"
        ' Update repaints the label at once, since the escape sequence below blocks the UI thread
        ' for about 2.8 seconds.
        Status.Update()
        Send_ESC_Sequence()
    End Sub

    ''' <summary>
    ''' The total pause is about 2.8 s: 0.6 s inside RestoreDataMode, then 1.1 s of silence before
    ''' "///" and 1.1 s after it. Each step is guarded by IsOpen, so on a closed port the method
    ''' only runs its DoEvents calls.
    ''' </summary>
    Sub Send_ESC_Sequence()
        ' A bare carriage return and an AT*ADDM go out before the escape, so the quiet period that
        ' follows starts after both.
        If SerialPort1.IsOpen Then SerialPort1.Write(vbCr)
        RestoreDataMode()
        Application.DoEvents()
        If SerialPort1.IsOpen Then System.Threading.Thread.Sleep(1100)
        Application.DoEvents()
        ' The escape is three slashes with no carriage return, framed by the quiet periods on
        ' either side.
        If SerialPort1.IsOpen Then SerialPort1.Write("///")
        Application.DoEvents()
        If SerialPort1.IsOpen Then System.Threading.Thread.Sleep(1100)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sends AT*ADDM without reading any reply, so it can neither fail nor set ErrorEvent; it is
    ''' padded with 200 ms before and 400 ms after. Finished uses it at the end of a session, and
    ''' Send_ESC_Sequence sends it ahead of each escape.
    ''' </summary>
    Sub RestoreDataMode()
        Application.DoEvents()
        If SerialPort1.IsOpen Then System.Threading.Thread.Sleep(200)
        Application.DoEvents()
        If SerialPort1.IsOpen Then SerialPort1.Write("AT*ADDM" + vbCr)
        Application.DoEvents()
        If SerialPort1.IsOpen Then System.Threading.Thread.Sleep(400)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Reads every setting in a fixed order, each as a query whose reply is sliced out of Buffer by
    ''' a marker and an offset. Most failed queries close the port and stop, leaving earlier
    ''' controls updated and later ones untouched; the MultiPoint and BREAK queries instead use a
    ''' failure to disable their controls, and a complete run ends in ReadBondingTable and Finished.
    ''' </summary>
    Private Sub ReadSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReadSettings.Click

        OpenCOMPort()
        ' Every step follows this pattern: on ErrorEvent the port is closed and the handler ends,
        ' skipping Finished.
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        EnterCommandMode()
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub

        Status.Text = "Status: Retrieving MAC Address..."
        ReadCOMData("AT*AILBA?")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        ' Offset 6 is the marker length, so the 12 characters right after "AILBA:" are taken.
        MACAddress.Text = Mid(Buffer, InStr(Buffer, "AILBA:") + 6, 12)

        Status.Text = "Status: Retrieving Firmware Version..."
        ReadCOMData("AT*AILVI?")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        ' Starts 15 characters past the colon and takes 28 characters; Mid shortens the result if
        ' the reply ends sooner.
        Firmware.Text = Mid(Buffer, InStr(Buffer, "AILVI:") + 21, 28)

        ' The whole reply is searched for 3.4 or 3.5, not only the version field. Clearing the two
        ' check boxes fires their CheckedChanged handlers, which also clear and disable their
        ' value fields.
        If InStr(Buffer, "3.5") <> 0 Or InStr(Buffer, "3.4") <> 0 Then
            CustomBaudRate.Enabled = False
            CustomBaudRate.Text = ""
            BCBaudRate_Custom.Enabled = False
            BCBaudRate_Custom.Checked = False
            InactivityTimeout.Enabled = False
            InactivityTimeout.Checked = False
        Else
            ' Only enables the options; their checked state is set later from the AMRS and AMWS
            ' replies.
            BCBaudRate_Custom.Enabled = True
            InactivityTimeout.Enabled = True
        End If

        Status.Text = "Status: Retrieving Device Name..."
        ReadCOMData("AT*AGLN?")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        ' Offset 6 skips "AGLN:" and the opening quote, and the next line stops before the closing
        ' quote, so a reply of *AGLN:"Desk" gives Desk.
        Buffer = Mid(Buffer, InStr(Buffer, "AGLN:") + 6)
        DeviceName.Text = Mid(Buffer, 1, InStr(Buffer, Chr(34)) - 1)

        Status.Text = "Status: Retrieving PIN Code..."
        ReadCOMData("AT*AGFP?")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        ' Same quoted-string slicing as the device name.
        Buffer = Mid(Buffer, InStr(Buffer, "AGFP:") + 6)
        PINCode.Text = Mid(Buffer, 1, InStr(Buffer, Chr(34)) - 1)

        Status.Text = "Status: Retrieving Baud Rate, DataBits, & Parity..."
        ReadCOMData("AT*AMRS?")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        ' Keeps everything after "AMRS:"; the length argument runs past the end and Mid clips it.
        ' A reply of *AMRS:5,1,1,1,2,1,1 leaves 5,1,1,1,2,1,1.
        Buffer = Mid(Buffer, InStr(Buffer, "AMRS:") + 5, Len(Buffer) - InStr(Buffer, "AMRS:") + 5)
        ' A first field of three or more characters is a literal custom rate; the rate indexes 1
        ' to 10 are at most two characters, so their comma sits at position 2 or 3. With
        ' 5,1,1,1,2,1,1 the comma is at 2, so index 5 selects 9600.
        If InStr(Buffer, ",") > 3 Then
            ' Checking fires BCBaudRate_Custom_CheckedChanged, which shows its caution box and
            ' writes 100000 into the field before the next line replaces it with the rate read.
            BCBaudRate_Custom.Checked = True
            CustomBaudRate.Text = Mid(Buffer, 1, InStr(Buffer, ",") - 1)
        Else
            If Mid(Buffer, 1, 1) = "1" Then BCBaudRate_300.Checked = True
            If Mid(Buffer, 1, 1) = "2" Then BCBaudRate_1200.Checked = True
            If Mid(Buffer, 1, 1) = "3" Then BCBaudRate_2400.Checked = True
            If Mid(Buffer, 1, 1) = "4" Then BCBaudRate_4800.Checked = True
            If Mid(Buffer, 1, 1) = "5" Then BCBaudRate_9600.Checked = True
            If Mid(Buffer, 1, 1) = "6" Then BCBaudRate_19200.Checked = True
            If Mid(Buffer, 1, 1) = "7" Then BCBaudRate_38400.Checked = True
            If Mid(Buffer, 1, 1) = "8" Then BCBaudRate_57600.Checked = True
            If Mid(Buffer, 1, 1) = "9" Then BCBaudRate_115200.Checked = True
            ' A reply of 10 also passes the 300 test above on its leading 1, so both checks run
            ' and 230400 is checked last, which also raises its caution box.
            If Mid(Buffer, 1, 2) = "10" Then BCBaudRate_230400.Checked = True
        End If

        ' Drops the baud field one character at a time until the first comma, so the format codes
        ' always start at position 1 whether the rate was one digit, two digits, or a custom
        ' number.
        Do Until Mid(Buffer, 1, 1) = ","
            Buffer = Mid(Buffer, 2)
        Loop
        ' Positions 2, 4 and 6 hold data bits (1 = 8, 2 = 7), stop bits (1 or 2) and parity (1 =
        ' none, 2 = odd, 3 = even), so ,1,1,1 from the example gives 8 None 1. WriteSettings_Click
        ' builds the same codes in the same order, so the two tables must change together; a
        ' combination not listed leaves the combo unchanged.
        If Mid(Buffer, 1, 6) = ",1,1,1" Then BlueConsole_RS232.Text = "8 None 1"
        If Mid(Buffer, 1, 6) = ",1,1,3" Then BlueConsole_RS232.Text = "8 Even 1"
        If Mid(Buffer, 1, 6) = ",1,1,2" Then BlueConsole_RS232.Text = "8 Odd  1"
        If Mid(Buffer, 1, 6) = ",2,1,1" Then BlueConsole_RS232.Text = "7 None 1"
        If Mid(Buffer, 1, 6) = ",2,1,3" Then BlueConsole_RS232.Text = "7 Even 1"
        If Mid(Buffer, 1, 6) = ",2,1,2" Then BlueConsole_RS232.Text = "7 Odd  1"
        If Mid(Buffer, 1, 6) = ",1,2,1" Then BlueConsole_RS232.Text = "8 None 2"
        If Mid(Buffer, 1, 6) = ",1,2,3" Then BlueConsole_RS232.Text = "8 Even 2"
        If Mid(Buffer, 1, 6) = ",1,2,2" Then BlueConsole_RS232.Text = "8 Odd  2"
        If Mid(Buffer, 1, 6) = ",2,2,1" Then BlueConsole_RS232.Text = "7 None 2"
        If Mid(Buffer, 1, 6) = ",2,2,3" Then BlueConsole_RS232.Text = "7 Even 2"
        If Mid(Buffer, 1, 6) = ",2,2,2" Then BlueConsole_RS232.Text = "7 Odd  2"

        ' Position 8 is the field after the three format codes: 1 checks hardware handshake and 2
        ' clears it, so the example's ,2 leaves it off. Any other value leaves the box as it was.
        If Mid(Buffer, 8, 1) = "1" Then HardwareHandshake.Checked = True
        If Mid(Buffer, 8, 1) = "2" Then HardwareHandshake.Checked = False

        Status.Text = "Status: Retrieving Discoverability Mode..."
        ReadCOMData("AT*AGDM?")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        ' Only 3 and 1 are recognised, the same two codes WriteSettings_Click writes back.
        Buffer = Mid(Buffer, InStr(Buffer, "AGDM:") + 5, 1)
        If Buffer = "3" Then BTDiscovery.Checked = True
        If Buffer = "1" Then BTDiscovery.Checked = False

        Status.Text = "Status: Retrieving Radio Power..."
        ReadCOMData("AT*AMMP?")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        Buffer = Mid(Buffer, InStr(Buffer, "AMMP:") + 5, 3)
        ' The adapter's 255 is shown as 131 on the slider, and WriteSettings_Click turns 131 back
        ' into 255. Val reads only leading digits, so a shorter number followed by a comma still
        ' converts.
        If Buffer = "255" Then Buffer = "131"
        RadioPower.Value = Val(Buffer)

        Status.Text = "Status: Retrieving MultiPoint Mode..."
        ReadCOMData("AT*ADWM?")
        ' ErrorEvent is not checked for this query, and any value other than 0 or 1 disables the
        ' box. The next ReadCOMData resets the flag, so the read goes on either way.
        Buffer = Mid(Buffer, InStr(Buffer, "ADWM:") + 5, 1)
        Select Case Buffer
            Case "0"
                Multipoint.Checked = False
                Multipoint.Enabled = True
            Case "1"
                Multipoint.Checked = True
                Multipoint.Enabled = True
            Case Else
                Multipoint.Checked = False
                Multipoint.Enabled = False
        End Select

        Status.Text = "Status: Retrieving <BREAK> Support Mode..."
        ReadCOMData("AT*AMRFM=2")
        ' If <BREAK> not supported, then OK is not returned, so avoid the below Error event to just disable
        If ErrorEvent = True Then
            BREAK.Checked = False
            BREAK.Enabled = False
        Else
            BREAK.Enabled = True
            ' The value is the third character after the colon, e.g. "AMRFM:2,1" gives "1": 1 checks
            ' the box and 0 clears it.
            Buffer = Mid(Buffer, InStr(Buffer, "AMRFM:") + 8, 1)
            If Buffer = "1" Then BREAK.Checked = True
            If Buffer = "0" Then BREAK.Checked = False
        End If

        Status.Text = "Status: Retrieving Long-Range Connection Support Mode..."
        ReadCOMData("AT*AMRFM=1")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        ' Same slice as the BREAK query: 0 clears Long-Range and 2 checks it, while any other
        ' value leaves the box unchanged.
        Buffer = Mid(Buffer, InStr(Buffer, "AMRFM:") + 8, 1)
        If Buffer = "0" Then LongRange.Checked = False
        If Buffer = "2" Then LongRange.Checked = True

        Status.Text = "Status: Retrieving DUN Enabled Mode..."
        ReadCOMData("AT*ADDSP?")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        ' Offset 6 is the marker length; 0 clears the DUN box and 3 sets it, the same two codes
        ' WriteSettings_Click sends.
        Buffer = Mid(Buffer, InStr(Buffer, "ADDSP:") + 6, 1)
        If Buffer = "0" Then DUN.Checked = False
        If Buffer = "3" Then DUN.Checked = True

        Status.Text = "Status: Retrieving Inactivity Timeout Settings..."
        ReadCOMData("AT*AMWS?")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        ' Takes what follows the first comma in the whole reply: with *AMWS:0,3600,0,0,0 this
        ' gives 3600,0,0,0, and the next line cuts it to 3600.
        Buffer = Mid(Buffer, InStr(Buffer, ",") + 1, Len(Buffer) - InStr(Buffer, ","))
        Buffer = Mid(Buffer, 1, InStr(Buffer, ",") - 1)      'strips off rest of Sniff numbers
        ' Val of an empty or non-numeric field is 0, which is shown as the timeout being off.
        If Val(Buffer) = 0 Then
            InactivityTimeout.Checked = False
            InactivityTimeoutValue.Text = ""
        Else
            ' Checked must be set before the text. Checking fires
            ' InactivityTimeout_CheckedChanged, which puts 3600 in the box, and the next line
            ' replaces that with the value read. Swapping the two lines would show 3600.
            InactivityTimeout.Checked = True
            InactivityTimeoutValue.Text = Buffer
        End If

        Status.Text = "Status: Retrieving Auto-Connect Settings..."
        ReadCOMData("AT*ADNRP?")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        ' Only the first character after the marker is checked; anything other than 0 counts as
        ' auto-connect on.
        Buffer = Mid(Buffer, InStr(Buffer, "ADNRP:") + 6, 1)
        If Buffer = "0" Then
            AutoConnect.Checked = False
            AutoConnect_MAC.Text = ""
        Else
            ' Checking enables the MAC box through AutoConnect_CheckedChanged before the stored
            ' address is read into it.
            AutoConnect.Checked = True
            ReadCOMData("AT*ADRDRP=0")

            'Apparently, Katakana software developer modified their Bluetooth stack 
            'to add 2-digit padding following the paired slot number.
            'This is not part of the Bluetooth standard, SERBA, or BTstack.
            'If we remove support for this bad Bluetooth implementation, remove this line below (+7)
            Buffer = Mid(Buffer, InStr(Buffer, "ADRDRP:") + 7, 12)
            'End Katakana problem

            AutoConnect_MAC.Text = Buffer
        End If

        ' ReadBondingTable returns without closing the port on a timeout, so Finished still runs
        ' and closes it.
        ReadBondingTable()
        Finished()

    End Sub

    ''' <summary>
    ''' Fills BondList from the AGBD reply, one entry per *AGBDE: marker. It leaves closing the port
    ''' to its caller's Finished, and on a timeout the list keeps its previous entries because the
    ''' clear comes after the error check.
    ''' </summary>
    Sub ReadBondingTable()
        Status.Text = "Status: Retrieving Bonding Table..."
        ReadCOMData("AT*AGBD?")
        If ErrorEvent = True Then Exit Sub
        Buffer = Mid(Buffer, InStr(Buffer, "AGBD:") + 5)
        BondList.Items.Clear()
        Dim BondResult As String
        Do While InStr(Buffer, "*AGBDE:") <> 0
            ' Each entry's address is the 12 characters after "AGBDE:"; advancing 23 characters
            ' from the start of the marker moves past the marker, the address and five more
            ' characters, so the next InStr finds the following entry and the loop stops when none
            ' remain.
            BondResult = Mid(Buffer, InStr(Buffer, "AGBDE:") + 6, 12)
            Buffer = Mid(Buffer, InStr(Buffer, "AGBDE:") + 23)
            BondList.Items.Add(BondResult)
        Loop
    End Sub

    ''' <summary>
    ''' Deletes the bond whose address is selected in BondList, then re-reads the table so the list
    ''' shows what remains. Only a 12-character selection goes ahead; anything else returns before
    ''' the port is touched.
    ''' </summary>
    Private Sub RemoveBond_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveBond.Click
        Dim BondMACAddress As String = BondList.Text
        If Len(BondMACAddress) <> 12 Then Exit Sub
        OpenCOMPort()
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        EnterCommandMode()
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        Status.Text = "Status: Removing Bond Entry..."
        ' The address is sent exactly as shown in the list, with no quotes.
        WriteCOMData("AT*AGUB=" + BondMACAddress)
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        ReadBondingTable()
        Finished()
    End Sub

    ''' <summary>
    ''' Writes every setting in a fixed order, each a WriteCOMData that must get an OK. Most
    ''' failures close the port and stop, so settings before the failure have already been sent and
    ''' later ones have not; MultiPoint and BREAK failures only disable their boxes and the run
    ''' continues, because the next WriteCOMData clears ErrorEvent. The baud rate and frame format
    ''' go last.
    ''' </summary>
    Private Sub WriteSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WriteSettings.Click

        OpenCOMPort()
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        EnterCommandMode()
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub

        Status.Text = "Status: Writing Device Name..."
        ' The trimmed text is written back to the box, so the user sees exactly what is sent
        ' inside the quotes.
        DeviceName.Text = Trim(DeviceName.Text)
        ' This check runs after the escape sequence, and its exit path calls CloseCOMPort directly
        ' rather than Finished.
        If Len(DeviceName.Text) = 0 Then
            Status.Text = "Status: ERROR - DeviceName cannot be blank"
            CloseCOMPort()
            Exit Sub
        End If
        ' The name goes inside Chr(34) quotes, the same form ReadSettings_Click cuts out of the
        ' AGLN reply.
        WriteCOMData("AT*AGLN=" + Chr(34) + DeviceName.Text + Chr(34) + ",1")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub

        Status.Text = "Status: Writing PIN Code..."
        PINCode.Text = Trim(PINCode.Text)
        If Len(PINCode.Text) = 0 Then
            Status.Text = "Status: ERROR - PIN Code cannot be blank"
            CloseCOMPort()
            Exit Sub
        End If
        WriteCOMData("AT*AGFP=" + Chr(34) + PINCode.Text + Chr(34) + ",1")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub

        Status.Text = "Status: Writing Discoverability Mode..."
        ' Buffer is borrowed to hold the argument: 3 for a checked box and 1 for a cleared one,
        ' matching the codes ReadSettings_Click decodes.
        If BTDiscovery.Checked Then Buffer = "3" Else Buffer = "1"
        WriteCOMData("AT*AGDM=" + Buffer + ",1")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub

        Status.Text = "Status: Writing Radio Power..."
        ' Str puts a leading space before non-negative numbers, which Trim removes; the slider's
        ' 131 is then sent as 255, the reverse of the mapping in ReadSettings_Click.
        Buffer = Trim(Str(RadioPower.Value))
        If Buffer = "131" Then Buffer = "255"
        WriteCOMData("AT*AMMP=" + Buffer + ",1")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub

        Status.Text = "Status: Writing MultiPoint Mode..."
        If Multipoint.Checked = True Then
            WriteCOMData("AT*ADWM=1,0,1")
        Else
            WriteCOMData("AT*ADWM=0,0,1")
        End If
        ' A failed MultiPoint write disables the box and the run carries on instead of stopping.
        If ErrorEvent = True Then
            Multipoint.Checked = False
            Multipoint.Enabled = False
        End If

        Status.Text = "Status: Writing RS232 <BREAK> Mode..."
        If BREAK.Checked = True Then
            WriteCOMData("AT*AMWFM=2,1")
        Else
            WriteCOMData("AT*AMWFM=2,0")
        End If
        ' Same handling as MultiPoint: the box is turned off and the next write resets ErrorEvent.
        If ErrorEvent = True Then
            BREAK.Checked = False
            BREAK.Enabled = False
        End If

        Status.Text = "Status: Writing Long-Range Connection Mode..."
        If LongRange.Checked = True Then
            WriteCOMData("AT*AMWFM=1,2")
        Else
            WriteCOMData("AT*AMWFM=1,0")
        End If
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub

        Status.Text = "Status: Writing DUN Enabled Mode..."
        If DUN.Checked = True Then
            WriteCOMData("AT*ADDSP=3,1")
        Else
            WriteCOMData("AT*ADDSP=0,1")
        End If
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub

        Status.Text = "Status: Writing Inactivity Timeout..."
        If InactivityTimeout.Checked = True Then
            ' The range 1 to 14400 is checked with Val before sending; for the default 3600 the
            ' command sent is AT*AMWS=0,3600,0,0,0,1.
            If Val(InactivityTimeoutValue.Text) < 1 Or Val(InactivityTimeoutValue.Text) > 14400 Then
                Status.Text = "Status: ERROR - Inactivity timeout must be between 1 and 14400 seconds"
                CloseCOMPort()
                Exit Sub
            End If
            WriteCOMData("AT*AMWS=0," + InactivityTimeoutValue.Text + ",0,0,0,1")
            ' A refusal from the adapter is reported with the same range message as the local
            ' check.
            If ErrorEvent = True Then
                Status.Text = "Status: ERROR - Inactivity timeout must be between 1 and 14400 seconds"
                CloseCOMPort()
                Exit Sub
            End If
        Else
            ' A zero second field turns the timeout off, which is also how ReadSettings_Click
            ' recognises the off state.
            WriteCOMData("AT*AMWS=0,0,0,0,0,1")
            If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        End If

        Status.Text = "Status: Writing AutoConnect Settings..."
        If AutoConnect.Checked = True Then

            ' Only the length is checked here; the adapter judges the characters.
            AutoConnect_MAC.Text = Trim(AutoConnect_MAC.Text)
            If Len(AutoConnect_MAC.Text) <> 12 Then
                Status.Text = "Status: ERROR - AutoConnect MAC Address must be exactly 12 characters 0-F"
                CloseCOMPort()
                Exit Sub
            End If

            ' Control Autoconnect via SDP
            WriteCOMData("AT*ADNRP=1,1")
            If ErrorEvent = True Then CloseCOMPort() : Exit Sub

            ' Connected using AutoConnect to a device's MAC Address
            WriteCOMData("AT*ADWDRP=0," + AutoConnect_MAC.Text + ",2,0," + Chr(34) + Chr(34) + ",1")
            ' Only the presence of OK is checked, so a refused address command is reported with
            ' the same length message.
            If ErrorEvent = True Then
                Status.Text = "Status: ERROR - AutoConnect MAC Address must be exactly 12 characters 0-F"
                CloseCOMPort()
                Exit Sub
            End If

        Else

            ' Disable Control AutoConnect via SDP
            WriteCOMData("AT*ADNRP=0,1")
            If ErrorEvent = True Then CloseCOMPort() : Exit Sub

            ' The MAC box is cleared once auto-connect is off, matching what ReadSettings_Click
            ' shows for an ADNRP value of 0.
            AutoConnect_MAC.Text = ""

        End If

        ' Keep these anti-Katakana settings as constant.  No need for UI to change.
        Status.Text = "Status: Writing Other BlueConsole Settings..."
        ' These five commands are sent on every write with fixed values, and any failure among
        ' them stops the run before the baud rate step.
        WriteCOMData("AT*AGSM=2,1")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        WriteCOMData("AT*ACCB=1,1")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        WriteCOMData("AT*ADDCP=0,1")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        WriteCOMData("ATP")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        WriteCOMData("AT*APWFP=32,500,4")
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub

        Status.Text = "Status: Writing New BlueConsole Baud Rate, DataBits, & Parity..."
        ' Builds the AMRS argument in Buffer: the rate index 1 to 10 from the radio buttons or the
        ' literal custom rate, then the data bits, stop bits and parity codes, then the handshake
        ' field. 9600 with 8 None 1 and handshake off gives AT*AMRS=5,1,1,1,2,1,1, the same layout
        ' ReadSettings_Click decodes.
        If BCBaudRate_300.Checked = True Then Buffer = "1"
        If BCBaudRate_1200.Checked = True Then Buffer = "2"
        If BCBaudRate_2400.Checked = True Then Buffer = "3"
        If BCBaudRate_4800.Checked = True Then Buffer = "4"
        If BCBaudRate_9600.Checked = True Then Buffer = "5"
        If BCBaudRate_19200.Checked = True Then Buffer = "6"
        If BCBaudRate_38400.Checked = True Then Buffer = "7"
        If BCBaudRate_57600.Checked = True Then Buffer = "8"
        If BCBaudRate_115200.Checked = True Then Buffer = "9"
        If BCBaudRate_230400.Checked = True Then Buffer = "10"
        If BCBaudRate_Custom.Checked = True Then
            ' The custom rate skips the index table and is sent as typed once Val puts it between
            ' 257 and 460800; the minimum of 257 keeps it at three or more characters, which is
            ' how ReadSettings_Click tells it apart from an index.
            If Val(CustomBaudRate.Text) < 257 Or Val(CustomBaudRate.Text) > 460800 Then
                Status.Text = "Status: ERROR - Custom Baud Rates must be between 257 and 460800 baud."
                CloseCOMPort()
                Exit Sub
            End If
            Buffer = CustomBaudRate.Text
        End If

        ' Each InStr adds one code, so the order of these tests sets the field order: data bits,
        ' then stop bits, then parity. The combo texts must contain only their own digits for
        ' exactly three codes to be added.
        If InStr(BlueConsole_RS232.Text, "8") Then Buffer = Buffer & ",1"
        If InStr(BlueConsole_RS232.Text, "7") Then Buffer = Buffer & ",2"
        If InStr(BlueConsole_RS232.Text, "1") Then Buffer = Buffer & ",1"
        If InStr(BlueConsole_RS232.Text, "2") Then Buffer = Buffer & ",2"
        If InStr(BlueConsole_RS232.Text, "None") Then Buffer = Buffer & ",1"
        If InStr(BlueConsole_RS232.Text, "Odd") Then Buffer = Buffer & ",2"
        If InStr(BlueConsole_RS232.Text, "Even") Then Buffer = Buffer & ",3"

        ' The handshake code fills the field ReadSettings_Click reads at position 8 after
        ' stripping the rate; the two fields after it are always 1.
        If HardwareHandshake.Checked = True Then
            Buffer = Buffer & ",1,1,1"
        Else
            Buffer = Buffer & ",2,1,1"
        End If

        WriteCOMData("AT*AMRS=" + Buffer)
        ' Any refusal of AMRS is reported with this custom-rate message.
        If ErrorEvent = True Then
            Status.Text = "Status: ERROR - This Custom baud rate will yield > 2% error deviation.  Please try another rate."
            CloseCOMPort()
            Exit Sub
        End If

        ' Finished sends the data-mode command, closes the port and beeps.
        Finished()
    End Sub

    ''' <summary>
    ''' Puts the factory values into the controls, then runs the normal write by calling
    ''' WriteSettings_Click directly, so the defaults pass the same checks and command order. Each
    ''' control change fires its CheckedChanged handler as a user click would.
    ''' </summary>
    Private Sub FactoryDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FactoryDefault.Click

        Status.Text = "Status: Setting Default Values...."

        DeviceName.Text = "BlueConsole"
        PINCode.Text = "1234"
        BTDiscovery.Checked = True
        Multipoint.Enabled = True
        Multipoint.Checked = False
        BREAK.Enabled = True
        BREAK.Checked = True
        BCBaudRate_9600.Checked = True
        BlueConsole_RS232.Text = "8 None 1"
        AutoConnect.Checked = False
        ' 131 is the slider value WriteSettings_Click sends as 255.
        RadioPower.Value = 131
        DUN.Checked = False
        HardwareHandshake.Checked = False
        ' If the box was already clear, no CheckedChanged event fires, so the next line empties
        ' the value field itself.
        InactivityTimeout.Checked = False
        InactivityTimeoutValue.Text = ""
        LongRange.Checked = False

        WriteSettings_Click(Me.WriteSettings, New System.EventArgs)

    End Sub

    ''' <summary>
    ''' Reads all settings first, which opens, uses and closes the port on its own, then opens a
    ''' fresh session for discovery. The result only fills the auto-connect controls; nothing is
    ''' written until the user clicks Write Settings.
    ''' </summary>
    Private Sub Discover_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Discover.Click
        ReadSettings_Click(Me.ReadSettings, New System.EventArgs)
        OpenCOMPort()
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        EnterCommandMode()
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub

        Status.Text = "Status: Trying to Discover another BlueConsole (Wait 10 Seconds)..."
        ' ReadCOMData returns once OK arrives, and the sleep below then waits out the search
        ' before the rest of the output is appended to Buffer.
        ReadCOMData("AT*AGI=2,10,0")                                ' Discover all directed Bluetooth Devices for 10 seconds
        Status.Text = "Status: Trying to Discover another BlueConsole (Wait 10 Seconds)..."
        Application.DoEvents()
        System.Threading.Thread.Sleep(10000)                        ' Wait for 10 seconds
        Buffer = Buffer & SerialPort1.ReadExisting()
        ' Moves nine characters past "AGI=" before scanning for result entries.
        Buffer = Mid(Buffer, InStr(Buffer, "AGI=") + 9)
        Dim DiscResult As String

        AutoConnect_MAC.Text = ""
        ' Each result is 14 characters after "AGI:": a 12-character address and two more. Only
        ' entries ending in ,0 are kept, and each one overwrites the box, so the last such entry
        ' wins; advancing five characters past the marker start lets the next InStr find the
        ' following entry.
        Do While InStr(Buffer, "*AGI:") <> 0
            DiscResult = Mid(Buffer, InStr(Buffer, "AGI:") + 4, 14)
            If Mid(DiscResult, 13, 2) = ",0" Then AutoConnect_MAC.Text = Mid(DiscResult, 1, 12)
            Buffer = Mid(Buffer, InStr(Buffer, "AGI:") + 5)
        Loop

        ' An empty box means no kept entry was found; auto-connect is unchecked and the port is
        ' closed without Finished.
        If AutoConnect_MAC.Text = "" Then
            AutoConnect.Checked = False
            Status.Text = "Status: ERROR - Could not Discover another BlueConsole.  Check 9V Batteries on Both Units."
            CloseCOMPort()
            Exit Sub
        End If

        ' Finished sets its own status text, so the success message is written after it; checking
        ' AutoConnect enables the MAC box that now holds the found address.
        Finished()
        AutoConnect.Checked = True
        Status.Text = "Status: Discovered another BlueConsole to AutoConnect.  Click 'Write Settings' to Save."
    End Sub

    ''' <summary>
    ''' Ends a successful session: the data-mode command is sent before the port is closed and the
    ''' buttons re-enabled. Error paths call CloseCOMPort instead, so they skip both the data-mode
    ''' command and the beep.
    ''' </summary>
    Sub Finished()
        Status.Text = "Status: Restoring to Data Mode"
        RestoreDataMode()
        Status.Text = "Status: Closing COM Port"
        CloseCOMPort()
        Status.Text = "Status: Done."
        Beep()
    End Sub

    ''' <summary>
    ''' Keeps the MAC box editable only while auto-connect is checked; this also runs for changes
    ''' made in code, such as ReadSettings_Click and Discover_Click setting the box.
    ''' </summary>
    Private Sub AutoConnect_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoConnect.CheckedChanged
        If AutoConnect.Checked = True Then
            AutoConnect_MAC.Enabled = True
        Else
            AutoConnect_MAC.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Checking fills in 3600, inside the 1 to 14400 range WriteSettings_Click accepts, and selects
    ''' it for editing; unchecking clears and disables the field.
    ''' </summary>
    Private Sub InactivityTimeout_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InactivityTimeout.CheckedChanged
        If InactivityTimeout.Checked = True Then
            InactivityTimeoutValue.Text = "3600"
            InactivityTimeoutValue.Enabled = True
            InactivityTimeoutValue.Focus()
            InactivityTimeoutValue.SelectAll()
        Else
            InactivityTimeoutValue.Text = ""
            InactivityTimeoutValue.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fills in 100000, inside the 257 to 460800 range WriteSettings_Click accepts, and shows the
    ''' caution each time the box becomes checked, including when ReadSettings_Click checks it from
    ''' a reply while the port is open.
    ''' </summary>
    Private Sub BCBaudRate_Custom_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BCBaudRate_Custom.CheckedChanged
        If BCBaudRate_Custom.Checked = True Then
            CustomBaudRate.Enabled = True
            CustomBaudRate.Text = "100000"
            CustomBaudRate.Focus()
            CustomBaudRate.SelectAll()
            MessageBox.Show("Caution: BlueConsole will not be able to communicate to your Local PC Serial Port with a Custom Baud Rate." + Chr(13) + "Future configuration can only be done over a Bluetooth COM port connection. " + Chr(13) + "Custom baud rates from 257bps to 115200bps are supported." + Chr(13) + "Firmware 3.7 or greater is required for Custom Baud Rates.")
        Else
            CustomBaudRate.Enabled = False
            CustomBaudRate.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Attaches hover help to the controls through ToolTip1; Chr(13) inside the texts starts a new
    ''' line in the tip.
    ''' </summary>
    Sub AddToolTips()

        ToolTip1.SetToolTip(Me.PCBaud_Group, "Set the RS232 Settings for the Local PC Serial Port to communicate with BlueConsole." + Chr(13) + "Not used when configuring over a Bluetooth COM port Connection. ")
        ToolTip1.SetToolTip(Me.PCBaud_Label, "Sets the baud rate for the Local PC Serial Port to communicate with BlueConsole." + Chr(13) + "Not used when configuring over a Bluetooth COM port Connection. ")
        ToolTip1.SetToolTip(Me.PC_COM_300, "Sets the baud rate for the Local PC Serial Port to communicate with BlueConsole." + Chr(13) + "Not used when configuring over a Bluetooth COM port Connection. ")
        ToolTip1.SetToolTip(Me.PC_COM_1200, "Sets the baud rate for the Local PC Serial Port to communicate with BlueConsole." + Chr(13) + "Not used when configuring over a Bluetooth COM port Connection. ")
        ToolTip1.SetToolTip(Me.PC_COM_2400, "Sets the baud rate for the Local PC Serial Port to communicate with BlueConsole." + Chr(13) + "Not used when configuring over a Bluetooth COM port Connection. ")
        ToolTip1.SetToolTip(Me.PC_COM_4800, "Sets the baud rate for the Local PC Serial Port to communicate with BlueConsole." + Chr(13) + "Not used when configuring over a Bluetooth COM port Connection. ")
        ToolTip1.SetToolTip(Me.PC_COM_9600, "Sets the baud rate for the Local PC Serial Port to communicate with BlueConsole." + Chr(13) + "Not used when configuring over a Bluetooth COM port Connection. ")
        ToolTip1.SetToolTip(Me.PC_COM_19200, "Sets the baud rate for the Local PC Serial Port to communicate with BlueConsole." + Chr(13) + "Not used when configuring over a Bluetooth COM port Connection. ")
        ToolTip1.SetToolTip(Me.PC_COM_38400, "Sets the baud rate for the Local PC Serial Port to communicate with BlueConsole." + Chr(13) + "Not used when configuring over a Bluetooth COM port Connection. ")
        ToolTip1.SetToolTip(Me.PC_COM_57600, "Sets the baud rate for the Local PC Serial Port to communicate with BlueConsole." + Chr(13) + "Not used when configuring over a Bluetooth COM port Connection. ")
        ToolTip1.SetToolTip(Me.PC_COM_115200, "Sets the baud rate for the Local PC Serial Port to communicate with BlueConsole." + Chr(13) + "Not used when configuring over a Bluetooth COM port Connection. ")
        ToolTip1.SetToolTip(Me.PC_COM_230400, "Sets the baud rate for the Local PC Serial Port to communicate with BlueConsole." + Chr(13) + "Not used when configuring over a Bluetooth COM port Connection. ")
        ToolTip1.SetToolTip(Me.Detect_PC_RS232, "Tries every possible Baud-rate, DataBits, and Parity setting combinationto Detect BlueConsole settings.")

        ToolTip1.SetToolTip(Me.BlueConsole_Group, "Sets the RS232 Settings for the BlueConsole Serial Port." + Chr(13) + "'Read Settings' reads current value.  'Write Settings' writes the new value.")
        ToolTip1.SetToolTip(Me.BCBaud_Label, "Baud rate for the BlueConsole Serial Port." + Chr(13) + "'Read Settings' reads current value.  'Write Settings' writes the new value.")
        ToolTip1.SetToolTip(Me.BCBaudRate_300, "Baud rate for the BlueConsole Serial Port." + Chr(13) + "'Read Settings' reads current value.  'Write Settings' writes the new value.")
        ToolTip1.SetToolTip(Me.BCBaudRate_1200, "Baud rate for the BlueConsole Serial Port." + Chr(13) + "'Read Settings' reads current value.  'Write Settings' writes the new value.")
        ToolTip1.SetToolTip(Me.BCBaudRate_2400, "Baud rate for the BlueConsole Serial Port." + Chr(13) + "'Read Settings' reads current value.  'Write Settings' writes the new value.")
        ToolTip1.SetToolTip(Me.BCBaudRate_4800, "Baud rate for the BlueConsole Serial Port." + Chr(13) + "'Read Settings' reads current value.  'Write Settings' writes the new value.")
        ToolTip1.SetToolTip(Me.BCBaudRate_9600, "Baud rate for the BlueConsole Serial Port." + Chr(13) + "'Read Settings' reads current value.  'Write Settings' writes the new value.")
        ToolTip1.SetToolTip(Me.BCBaudRate_19200, "Baud rate for the BlueConsole Serial Port." + Chr(13) + "'Read Settings' reads current value.  'Write Settings' writes the new value.")
        ToolTip1.SetToolTip(Me.BCBaudRate_38400, "Baud rate for the BlueConsole Serial Port." + Chr(13) + "'Read Settings' reads current value.  'Write Settings' writes the new value.")
        ToolTip1.SetToolTip(Me.BCBaudRate_57600, "Baud rate for the BlueConsole Serial Port." + Chr(13) + "'Read Settings' reads current value.  'Write Settings' writes the new value.")
        ToolTip1.SetToolTip(Me.BCBaudRate_115200, "Baud rate for the BlueConsole Serial Port." + Chr(13) + "'Read Settings' reads current value.  'Write Settings' writes the new value.")
        ToolTip1.SetToolTip(Me.BCBaudRate_230400, "Baud rate for the BlueConsole Serial Port." + Chr(13) + "'Read Settings' reads current value.  'Write Settings' writes the new value.")

        ToolTip1.SetToolTip(Me.PCRS232_Label, "Sets the databits, parity, and stop bits for the Local PC Serial Port to communicate with BlueConsole." + Chr(13) + "Not used when configuring over a Bluetooth COM port Connection. ")
        ToolTip1.SetToolTip(Me.LocalPC_RS232, "Sets the databits, parity, and stop bits for the Local PC Serial Port to communicate with BlueConsole." + Chr(13) + "Not used when configuring over a Bluetooth COM port Connection. ")
        ToolTip1.SetToolTip(Me.BCRS232_Label, "Databits, parity, and stop bits Setting for the BlueConsole Serial Port." + Chr(13) + "'Read Settings' reads current value.  'Write Settings' writes the new value.")
        ToolTip1.SetToolTip(Me.BlueConsole_RS232, "Databits, parity, and stop bits Setting for the BlueConsole Serial Port." + Chr(13) + "'Read Settings' reads current value.  'Write Settings' writes the new value.")

        ToolTip1.SetToolTip(Me.MACAddress_Label, "Hardware Bluetooth MAC Address of BlueConsole." + Chr(13) + "'Read Settings' reads current value.")
        ToolTip1.SetToolTip(Me.MACAddress, "Hardware Bluetooth MAC Address of BlueConsole." + Chr(13) + "'Read Settings' reads current value.")
        ToolTip1.SetToolTip(Me.Firmware_Label, "Flash firmware version installed on BlueConsole." + Chr(13) + "'Read Settings' reads current value.")
        ToolTip1.SetToolTip(Me.Firmware, "Flash firmware version installed on BlueConsole." + Chr(13) + "'Read Settings' reads current value.")

        ToolTip1.SetToolTip(Me.DeviceName_Label, "DeviceName displayed during Discovery/Inquiry of BlueConsole." + Chr(13) + "'Read Settings' reads current value. 'Write Settings' writes the new value")
        ToolTip1.SetToolTip(Me.DeviceName, "DeviceName displayed during Discovery/Inquiry of BlueConsole." + Chr(13) + "'Read Settings' reads current value. 'Write Settings' writes the new value")
        ToolTip1.SetToolTip(Me.PIN_Label, "PIN Code used for Bluetooth pairing with BlueConsole." + Chr(13) + "'Read Settings' reads current value. 'Write Settings' writes the new value")
        ToolTip1.SetToolTip(Me.PINCode, "PIN Code used for Bluetooth pairing with BlueConsole." + Chr(13) + "'Read Settings' reads current value. 'Write Settings' writes the new value")
        ToolTip1.SetToolTip(Me.RadioPower_Label, "RF Power level of Bluetooth radio." + Chr(13) + "'Read Settings' reads current value. 'Write Settings' writes the new value")
        ToolTip1.SetToolTip(Me.RadioPower, "RF Power level of Bluetooth radio." + Chr(13) + "'Read Settings' reads current value. 'Write Settings' writes the new value")
        ToolTip1.SetToolTip(Me.BTDiscovery, "When enabled, BlueConsole will be visible in a Discovery / Inquiry." + Chr(13) + "If you want to pair a new device with BlueConsole, Discoverability must be turned on." + Chr(13) + "Disabling Discoverablity can slightly reduce power consumption and increase security." + Chr(13) + "'Read Settings' reads current value. 'Write Settings' writes the new value")
        ToolTip1.SetToolTip(Me.BREAK, "When enabled, BlueConsole will transmit an RS232 BREAK on the" + Chr(13) + "serial port when it receives the \\\ escape sequence over Bluetooth." + Chr(13) + "Requires 3.7 or higher firmware." + Chr(13) + "'Read Settings' reads current value. 'Write Settings' writes the new value")
        ToolTip1.SetToolTip(Me.LongRange, "When enabled, BlueConsole will aggressively Page-Scan for incoming connections. This enables" + Chr(13) + "quicker connections and longer Connect distances, at the expense of slightly higher power consumption." + Chr(13) + "Requires power cycle to take effect. 'Read Settings' reads current value. 'Write Settings' writes the new value")
        ToolTip1.SetToolTip(Me.HardwareHandshake, "When Enabled, BlueConsole will utilize and enforce CTS/RTS for RS232 Hardware Handshaking." + Chr(13) + "When Disabled, CTS/RTS are ignored.  Default is Disabled." + Chr(13) + "Note that if Enabled, BlueConsole will not communicate until CTS is Active.")
        ToolTip1.SetToolTip(Me.Multipoint, "When enabled, BlueConsole will act as a Bluetooth Repeater or Multipoint Forwarder." + Chr(13) + "Special firmware must be installed for these features." + Chr(13) + "See the Application Notes for further details.")
        ToolTip1.SetToolTip(Me.DUN, "When enabled, BlueConsole will advertise both SPP and DUN Bluetooth Profiles." + Chr(13) + "When disabled, only the SPP Profile is advertised. Default is disabled (SPP only).")
        ToolTip1.SetToolTip(Me.InactivityTimeout, "When enabled, BlueConsole will drop an idle Bluetooth connection after the specified time period." + Chr(13) + "BlueConsole must be power cycled for this setting to take effect." + Chr(13) + "Requires 3.7 or higher firmware." + Chr(13) + "'Read Settings' reads current value. 'Write Settings' writes the new value")
        ToolTip1.SetToolTip(Me.AutoConnect, "When enabled, this BlueConsole will continously attempt to connect" + Chr(13) + "to another BlueConsole adapter with the specified MAC Address." + Chr(13) + "This should only be enabled on one BlueConsole.  See Application Note for details." + Chr(13) + "'Read Settings' reads current value. 'Write Settings' writes the new value")
        ToolTip1.SetToolTip(Me.Discover, "Attempt to Discover Another BlueConsole to AutoConnect to." + Chr(13) + "It first Reads the current BlueConsole Settings then performs Discovery." + Chr(13) + "Be sure both units have 9V Batteries Connected.")

        ToolTip1.SetToolTip(Me.BondList_Label, "Displays the Bluetooth devices that have already Bonded (Paired) with BlueConsole." + Chr(13) + "Bonded devices have already exchanged link keys with BlueConsole." + Chr(13) + "'Read Settings' displays the current Bonding table. 'Remove Bonding' deletes the Selected Bonding")
        ToolTip1.SetToolTip(Me.BondList, "Displays the Bluetooth devices that have already Bonded (Paired) with BlueConsole." + Chr(13) + "Bonded devices have already exchanged link keys with BlueConsole." + Chr(13) + "'Read Settings' displays the current Bonding table. 'Remove Bonding' deletes the Selected Bonding")
        ToolTip1.SetToolTip(Me.RemoveBond, "Deletes the selected Bonding entry and link key from BlueConsole." + Chr(13) + "A deleted device will need to reauthenticate via PIN and Pair again with BlueConsole to Connect.")

        ToolTip1.SetToolTip(Me.COMPort_Label, "Select the proper PC COM port to communicate with BlueConsole." + Chr(13) + "This can be either a physical serial port or a Bluetooth virtual COM port (over-the-air).")
        ToolTip1.SetToolTip(Me.COMPort, "Select the proper PC COM port to communicate with BlueConsole." + Chr(13) + "This can be either a physical serial port or a Bluetooth virtual COM port (over-the-air).")

        ToolTip1.SetToolTip(Me.ReadSettings, "Connects to the specified COM port and Reads the current settings from BlueConsole.")
        ToolTip1.SetToolTip(Me.WriteSettings, "Connects to the specified COM port and Writes these settings to BlueConsole flash.")
        ToolTip1.SetToolTip(Me.FactoryDefault, "Resets all values to original Factory Default, then Writes these settings to BlueConsole flash.")

    End Sub

    ''' <summary>
    ''' Searches for PC-side settings that get an OK from the adapter by trying them one after
    ''' another on the open port, leaving the winning baud button and format selected. After the 600
    ''' baud probe, it tries the first six LocalPC_RS232 entries, the one-stop-bit formats, against
    ''' nine rates from 300 to 115200; the two-stop-bit formats and 230400 are not in the loop.
    ''' </summary>
    Private Sub Detect_PC_RS232_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detect_PC_RS232.Click
        OpenCOMPort()
        If ErrorEvent = True Then CloseCOMPort() : Exit Sub
        PC_COM_600.Checked = True ' Checks for BT Virtual Serial Port first
        Try_Baud_Rate()
        ' Success is read from Buffer, which Try_Baud_Rate fills with the raw reply, and
        ' Try_Baud_Rate has already closed the port in that case.
        If InStr(Buffer, "OK") <> 0 Then Exit Sub

        Dim Count As Integer
        ' Up to 1 + 6 × 9 = 55 attempts, each taking at least about 3.3 s (2.8 s of escape
        ' sequence plus 0.5 s waiting for the reply), so a full search that finds nothing lasts
        ' about three minutes.
        For Count = 0 To 5
            ' Items(Count) selects by index, so the list order set in Form1_Load decides which
            ' formats are tried.
            LocalPC_RS232.Text = LocalPC_RS232.Items(Count)
            PC_COM_300.Checked = True
            Try_Baud_Rate()
            If InStr(Buffer, "OK") <> 0 Then Exit Sub
            PC_COM_1200.Checked = True
            Try_Baud_Rate()
            If InStr(Buffer, "OK") <> 0 Then Exit Sub
            PC_COM_2400.Checked = True
            Try_Baud_Rate()
            If InStr(Buffer, "OK") <> 0 Then Exit Sub
            PC_COM_4800.Checked = True
            Try_Baud_Rate()
            If InStr(Buffer, "OK") <> 0 Then Exit Sub
            PC_COM_9600.Checked = True
            Try_Baud_Rate()
            If InStr(Buffer, "OK") <> 0 Then Exit Sub
            PC_COM_19200.Checked = True
            Try_Baud_Rate()
            If InStr(Buffer, "OK") <> 0 Then Exit Sub
            PC_COM_38400.Checked = True
            Try_Baud_Rate()
            If InStr(Buffer, "OK") <> 0 Then Exit Sub
            PC_COM_57600.Checked = True
            Try_Baud_Rate()
            If InStr(Buffer, "OK") <> 0 Then Exit Sub
            PC_COM_115200.Checked = True
            Try_Baud_Rate()
            If InStr(Buffer, "OK") <> 0 Then Exit Sub
        Next

        ' The port is still open after the last failed try, so it is closed here.
        Status.Text = "Status: Could not find BlueConsole on " + COMPort.Text + " after trying all RS232 Settting Combinations"
        CloseCOMPort()
    End Sub

    ''' <summary>
    ''' One detection attempt: applies the current selections to the already open port, runs the
    ''' escape sequence, sends a bare AT and reads whatever arrived after 0.5 s, without
    ''' Validate_Received's polling loop. On an OK it sends the data-mode command and closes the
    ''' port, which ends the session for Detect_PC_RS232_Click.
    ''' </summary>
    Sub Try_Baud_Rate()
        SetCOMPortBaudRate()
        ' The message wording depends only on whether the rate is 600, the rate used for the
        ' virtual-port probe.
        If SerialPort1.BaudRate = 600 Then Status.Text = "Status : Checking if " + COMPort.Text + " is a Bluetooth Virtual COM Port" Else Status.Text = "Status : Trying " + COMPort.Text + " at" + Str(SerialPort1.BaudRate) + " Baud and Data/Parity/Stop = " + LocalPC_RS232.Text
        Application.DoEvents()
        Send_ESC_Sequence()
        ' Input is discarded after the escape sequence, so only the answer to AT is examined.
        If SerialPort1.IsOpen Then SerialPort1.DiscardInBuffer()
        If SerialPort1.IsOpen Then SerialPort1.Write("AT" + vbCr)
        Application.DoEvents()
        If SerialPort1.IsOpen Then System.Threading.Thread.Sleep(500)
        Application.DoEvents()
        ' A single ReadExisting replaces Buffer, so the OK has to arrive within the 500 ms wait.
        If SerialPort1.IsOpen Then Buffer = SerialPort1.ReadExisting()
        If InStr(Buffer, "OK") <> 0 Then
            If SerialPort1.BaudRate = 600 Then Status.Text = "Status: Found BlueConsole on Bluetooth Virtual COM Port " + COMPort.Text + ".  LocalPC RS232 settings not used." Else Status.Text = "Status: Found BlueConsole on " + COMPort.Text + " at" + Str(SerialPort1.BaudRate) + " baud with Data/Parity/Stop = " + LocalPC_RS232.Text
            RestoreDataMode()
            CloseCOMPort()
        End If
    End Sub
    ''' <summary>
    ''' CheckedChanged fires on both check and uncheck, so the caution is shown only when 230400 is
    ''' selected.
    ''' </summary>
    Private Sub BCBaudRate_230400_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BCBaudRate_230400.CheckedChanged
        If BCBaudRate_230400.Checked Then MessageBox.Show("Caution: Only certain RS232 devices support >115200 baud.  You may no longer be able" + Chr(13) + "to communicate with your PC or RS232 device unless the hardware supports high baud rates." + Chr(13) + "Future BlueConsole configuration may need to be done over a Bluetooth Virtual COM Port." + Chr(13) + "Only BlueConsole DB9 Adapters with LEDs support >115200 baud.")
    End Sub

End Class
