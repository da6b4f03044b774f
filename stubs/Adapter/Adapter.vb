' Stand-in for the BlueConsole adapter, a device these machines lack. stubs/adapter.sh runs it at the
' far end of a pseudo-terminal made by socat, as the adapter is reached over a Bluetooth virtual COM
' port, so the PC's line settings are not used; it talks on standard input and output.
' Arguments, all but the first two optional and repeatable:
'   <own address> <firmware text> bond=<address> found=<address>,<class>
' Form1 shows 28 characters of firmware text, so a shorter text is padded with spaces.
' It starts in data mode, silent; "///" on its own starts command mode, where it echoes each command
' line, then its reply lines and OK, or ERROR where the adapter refuses. AT*ADDM returns to data mode.
Module Adapter
    ' The UART's clock: a custom rate is refused unless clock / (16 * divisor) comes within 2% of it.
    Const UartClockHz As Double = 16000000
    ' The idle time before and after "///" that makes it the escape sequence and not data.
    Const GuardTimeMs As Integer = 500

    ' Each write: its pattern, the query that reads it back, and that query's reply.
    ReadOnly Writes As String(,) = {
        {"AT\*AGLN=(""[^""]*""),1", "AT*AGLN?", "*AGLN:$1"},
        {"AT\*AGFP=(""[^""]*""),1", "AT*AGFP?", "*AGFP:$1"},
        {"AT\*AGDM=([13]),1", "AT*AGDM?", "*AGDM:$1"},
        {"AT\*AMMP=(11[5-9]|12[0-9]|130|255),1", "AT*AMMP?", "*AMMP:$1"},
        {"AT\*ADWM=([01]),0,1", "AT*ADWM?", "*ADWM:$1"},
        {"AT\*AMWFM=2,([01])", "AT*AMRFM=2", "*AMRFM:2,$1"},
        {"AT\*AMWFM=1,([02])", "AT*AMRFM=1", "*AMRFM:1,$1"},
        {"AT\*ADDSP=([03]),1", "AT*ADDSP?", "*ADDSP:$1"},
        {"AT\*AMWS=(0,[0-9]+,0,0,0,1)", "AT*AMWS?", "*AMWS:$1"},
        {"AT\*ADNRP=([01]),1", "AT*ADNRP?", "*ADNRP:$1"},
        {"AT\*ADWDRP=0,([0-9A-F]{12}),2,0,"""",1", "AT*ADRDRP=0", "*ADRDRP:$1,2,0,"""""},
        {"AT\*AMRS=([1-9][0-9]*),([12],[12],[123],[12],1,1)", "AT*AMRS?", "*AMRS:$1,$2"}}

    ' What a factory-new adapter holds, set through the writes above.
    ReadOnly FactorySettings As String() = {"AT*AGLN=""BlueConsole"",1", "AT*AGFP=""1234"",1",
        "AT*AGDM=3,1", "AT*AMMP=255,1", "AT*ADWM=0,0,1", "AT*AMWFM=2,1", "AT*AMWFM=1,0",
        "AT*ADDSP=0,1", "AT*AMWS=0,0,0,0,0,1", "AT*ADNRP=0,1", "AT*ADWDRP=0,000000000000,2,0,"""",1",
        "AT*AMRS=5,1,1,1,2,1,1"}

    ' Commands that the adapter takes and that no query reads back.
    ReadOnly Accepted As String() = {"AT", "ATP", "AT*AGSM=2,1", "AT*ACCB=1,1", "AT*ADDCP=0,1",
        "AT*APWFP=32,500,4"}

    ReadOnly Replies As New Dictionary(Of String, String)
    ReadOnly Bonds As New List(Of String)
    ReadOnly Found As New List(Of String)
    ReadOnly Output As IO.Stream = Console.OpenStandardOutput()

    Sub Main(args As String())
        For Each Setting As String In FactorySettings
            Answer(Setting)
        Next
        Replies("AT*AILBA?") = "*AILBA:" & args(0)
        Replies("AT*AILVI?") = "*AILVI:""BlueConsole"",""" & args(1).PadRight(28) & """"
        For Each Arg In args.Skip(2)
            If Arg.StartsWith("bond=") Then Bonds.Add(Arg.Substring(5))
            If Arg.StartsWith("found=") Then Found.Add(Arg.Substring(6))
        Next

        Dim Received As New BlockingCollection(Of Integer)
        Dim Input As IO.Stream = Console.OpenStandardInput()
        Dim Reader As New Threading.Thread(
            Sub()
                Dim Value As Integer
                Do
                    Value = Input.ReadByte()
                    Received.Add(Value)
                Loop Until Value < 0
            End Sub)
        Reader.IsBackground = True
        Reader.Start()

        ' Burst holds what came in data mode since the line was last idle for the guard time.
        Dim Burst As New StringBuilder, Line As New StringBuilder, CommandMode As Boolean = False
        Do
            Dim Value As Integer
            If Not Received.TryTake(Value, GuardTimeMs) Then
                If Not CommandMode And Burst.ToString() = "///" Then CommandMode = True
                Burst.Clear()
                Continue Do
            End If
            If Value < 0 Then Exit Do
            Dim Character As Char = ChrW(Value)
            If Not CommandMode Then
                Burst.Append(Character)
            ElseIf Character = vbCr Then
                If Line.Length > 0 Then CommandMode = Respond(Line.ToString())
                Line.Clear()
            ElseIf Character <> vbLf Then
                Line.Append(Character)
            End If
        Loop
    End Sub

    ' Echoes a command line and answers it; returns False when the adapter goes back to data mode.
    Function Respond(Command As String) As Boolean
        Send(Command)
        Dim Reply As List(Of String) = Answer(Command)
        If Reply Is Nothing Then
            Send("ERROR")
            Return True
        End If
        Reply.ForEach(AddressOf Send)
        Send("OK")
        If Command = "AT*AGI=2,10,0" Then
            ' The inquiry's results come after its OK, while the radio listens.
            For Each Device In Found
                Threading.Thread.Sleep(1000)
                Send("*AGI:" & Device)
            Next
        End If
        Return Command <> "AT*ADDM"
    End Function

    ' The reply lines of a command, or Nothing when the adapter refuses it.
    Function Answer(Command As String) As List(Of String)
        If Replies.ContainsKey(Command) Then Return New List(Of String) From {Replies(Command)}
        If Accepted.Contains(Command) Or Command = "AT*ADDM" Or Command = "AT*AGI=2,10,0" Then Return New List(Of String)
        If Command = "AT*AGBD?" Then
            Return New List(Of String) From {"*AGBD:" & Bonds.Count}.Concat(
                Bonds.Select(Function(Address) "*AGBDE:" & Address & ",""""")).ToList()
        End If
        If Command.StartsWith("AT*AGUB=") Then
            If Not Bonds.Remove(Command.Substring(8)) Then Return Nothing
            Return New List(Of String)
        End If
        For Row = 0 To Writes.GetUpperBound(0)
            Dim Written As Match = Regex.Match(Command, "^" & Writes(Row, 0) & "$")
            If Written.Success Then
                If Writes(Row, 1) = "AT*AMRS?" AndAlso Not RateAccepted(CInt(Written.Groups(1).Value)) Then Return Nothing
                Replies(Writes(Row, 1)) = Written.Result(Writes(Row, 2))
                Return New List(Of String)
            End If
        Next
        Return Nothing
    End Function

    ' Codes 1 to 10 are the standard rates; a larger number is a custom rate in baud.
    Function RateAccepted(Rate As Integer) As Boolean
        If Rate <= 10 Then Return True
        Dim Divisor As Double = Math.Max(1, Math.Round(UartClockHz / 16 / Rate))
        Return Math.Abs(UartClockHz / 16 / Divisor - Rate) <= Rate * 0.02
    End Function

    Sub Send(Text As String)
        Dim Bytes As Byte() = Encoding.ASCII.GetBytes(Text & vbCrLf)
        Output.Write(Bytes, 0, Bytes.Length)
        Output.Flush()
    End Sub
End Module
