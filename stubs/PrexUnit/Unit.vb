''' <summary>
''' Stand-in for the pRex relay unit, the device at the other end of the serial line. It listens on
''' 127.0.0.1:&lt;port&gt;, where the NETComm stand-in connects (NETCOMM_COM1=127.0.0.1:&lt;port&gt;),
''' keeps its 16 relays in memory for as long as it runs, answers in the unit's menu text and
''' prints one line for each command it carries out. Start it with: mono PrexUnit.exe &lt;port&gt;
''' </summary>
Public Class Unit

    Private Shared ReadOnly REL_MODES As String() = {"Momentary", "Toggle", "Leading-Edge", "Trailing-Edge", "Either-Edge", "Pulse-Stretch", "Min-Time", "Max-Time", "Debounce", "Latching"}
    Private Shared ReadOnly IN_MODES As String() = {"OR", "AND", "XOR", "IL", "NOR", "NAND", "NXOR", "NIL"}
    Private Const MENU As String = vbCrLf & "MAIN MENU: r = read, p = program, c = PC control, m = momentary input, l = latch input" & vbCrLf & "> "

    ''' <summary>One relay as the unit keeps it.</summary>
    Public Class Relay
        Public Mode As Integer              ' 0 Momentary to 9 Latching
        Public InMode As Integer            ' as programmed: 0-3 OR, AND, XOR, IL; 8-11 NOR, NAND, NXOR, NIL
        Public Inputs(11) As Boolean        ' input 1 first
        Public UnlatchInMode As Integer
        Public UnlatchInputs(11) As Boolean
        Public Counter As Integer           ' closure time in hundredths of a second
        Public Closed As Boolean
        Public PCControl As Boolean
    End Class

    ''' <summary>Leaves the command under way; the main menu follows.</summary>
    Private Class Abandoned
        Inherits Exception
    End Class

    Public ReadOnly Relays(15) As Relay
    Private ReadOnly listener As TcpListener
    Private stream As NetworkStream

    Public Sub New(ByVal nPort As Integer)
        For n As Integer = 0 To 15
            Relays(n) = New Relay
        Next
        listener = New TcpListener(IPAddress.Loopback, nPort)
        listener.Start()
    End Sub

    Public Shared Sub Main(ByVal args As String())
        Dim prex As New Unit(CInt(args(0)))
        Console.WriteLine("pRex unit stand-in listening on 127.0.0.1:" & args(0))
        prex.Run()
    End Sub

    ''' <summary>Serves one connection after another, each from the main menu.</summary>
    Public Sub Run()
        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                client.NoDelay = True
                stream = client.GetStream()
                Try
                    Serve()
                Catch ex As IOException
                    ' the program closed the port
                End Try
            End Using
        Loop
    End Sub

    Private Sub Serve()
        Dim bShowMenu As Boolean = True
        Do
            If bShowMenu Then Send(MENU)
            bShowMenu = True
            Try
                Dim cCommand As Char = ReadChar()
                If "rpcml".IndexOf(cCommand) < 0 Then
                    bShowMenu = False
                    Continue Do
                End If
                Dim nRelay As Integer = AskNumber("Relay number (1-16): ", 1, 16)
                Dim relay As Relay = Relays(nRelay - 1)
                Select Case cCommand
                    Case "r"c
                        ReadRelay(relay)
                        Console.WriteLine("Read relay " & nRelay)
                    Case "p"c
                        ProgramRelay(relay, nRelay)
                    Case "c"c
                        relay.PCControl = Not relay.PCControl
                        Report("Relay " & nRelay & " PC controlled: " & If(relay.PCControl, "Yes", "No"))
                    Case Else
                        If Not relay.PCControl Then Fail("Error: relay " & nRelay & " is not PC controlled.")
                        If cCommand = "m"c Then
                            Report("Momentary input given to relay " & nRelay)
                        Else
                            relay.Closed = Not relay.Closed
                            Report("Latch input given to relay " & nRelay & ", now " & If(relay.Closed, "Closed", "Open"))
                        End If
                End Select
            Catch ex As Abandoned
            End Try
        Loop
    End Sub

    Private Sub ReadRelay(ByVal relay As Relay)
        Send("Relay mode: " & REL_MODES(relay.Mode) & vbCrLf)
        Send("Input mode: " & InModeName(relay.InMode) & vbCrLf)
        Send("Input map: " & MapText(relay.Inputs) & vbCrLf)
        If relay.Mode = 9 Then
            Send("Unlatch Input mode: " & InModeName(relay.UnlatchInMode) & vbCrLf)
            Send("Unlatch Input map: " & MapText(relay.UnlatchInputs) & vbCrLf)
        End If
        Send("Closure counter: 0x" & relay.Counter.ToString("X6") & vbCrLf)
        Send("Relay status: " & If(relay.Closed, "Closed", "Open") & vbCrLf)
        Send("PC controlled: " & If(relay.PCControl, "Yes", "No") & vbCrLf)
    End Sub

    ''' <summary>Asks for every setting of the relay's mode, and stores them only on "y".</summary>
    Private Sub ProgramRelay(ByVal relay As Relay, ByVal nRelay As Integer)
        Dim nMode As Integer = AskNumber("Relay mode (1-9): ", 1, 10) - 1
        Dim bInputs As Boolean() = AskInputs("Inputs")
        Dim nInMode As Integer = AskNumber("Input mode (0-15): ", 0, 15)
        Dim nCounter As Integer = relay.Counter
        Dim bUnlatchInputs As Boolean() = relay.UnlatchInputs
        Dim nUnlatchInMode As Integer = relay.UnlatchInMode
        If nMode >= 2 And nMode <= 8 Then
            nCounter = AskNumber("Closure time hours (0-45): ", 0, 45) * 360000
            nCounter += AskNumber("minutes (0-59): ", 0, 59) * 6000
            nCounter += AskNumber("seconds (0-59): ", 0, 59) * 100
            nCounter += AskNumber("milliseconds (x 10) (0-99): ", 0, 99)
        ElseIf nMode = 9 Then
            bUnlatchInputs = AskInputs("Unlatch inputs")
            nUnlatchInMode = AskNumber("Unlatch input mode (0-15): ", 0, 15)
        End If
        Send("Save settings (y/n): ")
        If ReadChar() <> "y"c Then
            Console.WriteLine("Relay " & nRelay & " not saved")
            Return
        End If
        relay.Mode = nMode
        relay.Inputs = bInputs
        relay.InMode = nInMode
        relay.Counter = nCounter
        relay.UnlatchInputs = bUnlatchInputs
        relay.UnlatchInMode = nUnlatchInMode
        Console.WriteLine("Programmed relay " & nRelay & ": " & REL_MODES(nMode) & ", " & InModeName(nInMode) & ", input map " & MapText(bInputs) & ", counter " & nCounter)
    End Sub

    ''' <summary>Three banks of four inputs, each 0-15: bit k of bank b sets input 4b+k+1.</summary>
    Private Function AskInputs(ByVal sName As String) As Boolean()
        Dim bInputs(11) As Boolean
        For nBank As Integer = 0 To 2
            Dim nBits As Integer = AskNumber(sName & " " & (4 * nBank + 1) & "-" & (4 * nBank + 4) & " (0-15): ", 0, 15)
            For nBit As Integer = 0 To 3
                bInputs(4 * nBank + nBit) = (nBits And (1 << nBit)) <> 0
            Next
        Next
        Return bInputs
    End Function

    ''' <summary>Digits ended by CR; a number out of range gives an error line and the menu.</summary>
    Private Function AskNumber(ByVal sPrompt As String, ByVal nLow As Integer, ByVal nHigh As Integer) As Integer
        Send(sPrompt)
        Dim sDigits As String = ""
        Dim cKey As Char = ReadChar()
        Do Until cKey = ControlChars.Cr
            sDigits &= cKey
            cKey = ReadChar()
        Loop
        Dim nValue As Integer
        If Not Integer.TryParse(sDigits, nValue) OrElse nValue < nLow OrElse nValue > nHigh Then
            Fail("Error: " & sDigits & " is out of range.")
        End If
        Return nValue
    End Function

    ''' <summary>Reads one character and echoes it, CR as CR LF. ESC abandons the command.</summary>
    Private Function ReadChar() As Char
        Dim nByte As Integer = stream.ReadByte()
        If nByte < 0 Then Throw New IOException("The port was closed.")
        If nByte = 27 Then Throw New Abandoned
        Dim cKey As Char = ChrW(nByte)
        Send(If(cKey = ControlChars.Cr, vbCrLf, CStr(cKey)))
        Return cKey
    End Function

    Private Shared Function InModeName(ByVal nInMode As Integer) As String
        Return IN_MODES(If(nInMode >= 8, 4, 0) + (nInMode And 3))
    End Function

    ''' <summary>Twelve digits 0/1, input 12 first.</summary>
    Private Shared Function MapText(ByVal bInputs As Boolean()) As String
        MapText = ""
        For n As Integer = 11 To 0 Step -1
            MapText &= If(bInputs(n), "1", "0")
        Next
    End Function

    Private Sub Report(ByVal sText As String)
        Send(sText & vbCrLf)
        Console.WriteLine(sText)
    End Sub

    Private Sub Fail(ByVal sText As String)
        Send(sText & vbCrLf)
        Throw New Abandoned
    End Sub

    ''' <summary>Like a device on a serial line, the unit talks on when nobody listens any more.</summary>
    Private Sub Send(ByVal sText As String)
        Dim bData As Byte() = System.Text.Encoding.ASCII.GetBytes(sText)
        Try
            stream.Write(bData, 0, bData.Length)
        Catch ex As IOException
        End Try
    End Sub
End Class
