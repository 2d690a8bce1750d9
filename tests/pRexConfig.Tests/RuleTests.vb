''' <summary>The rules and error paths that the jobs rest on.</summary>
Public Class RuleTests

    <Fact>
    Public Sub ClosureCounterAndTimeFieldsConvertBothWays()
        ' 1 h 2 min 3.45 s in hundredths is 360000 + 2 × 6000 + 345 = 372345. Reopening the saved
        ' file must split this back into the three boxes, with 345 on the seconds slider.
        Dim sPath As String = Path.GetTempFileName()
        Using f As frmMain = OpenForm()
            f.cboRelMode.SelectedIndex = 6
            PressEnter(f.txtHrs, "1")
            PressEnter(f.txtMins, "2")
            PressEnter(f.txtSecs, "3.45")
            Assert.Equal(372345L, RelayField(f, 0, "lCntr"))
            CallPrivate(f, "SavePrexFile", sPath)
        End Using
        Using f As frmMain = OpenForm()
            CallPrivate(f, "OpenPrexFile", sPath)
            Assert.Equal({"1", "2", "3.45"}, {f.txtHrs.Text, f.txtMins.Text, f.txtSecs.Text})
            Assert.Equal(345, f.trbSecs.Value)
        End Using
    End Sub

    <Theory>
    <InlineData(2, "Created today", 3)>
    <InlineData(8, Nothing, 5)>
    <InlineData(4, ", Relay 1, 0, 0, BIN 000000000200, 0, BIN 000000000000, HEX 000000, 0,", 6)>
    <InlineData(4, ", Relay 1, 0, 0, BIN 000000000000, 0, BIN 000000000000, HEX 000000, 5,", 7)>
    Public Sub OpenRefusesABadFileAndKeepsTheRelays(ByVal nLine As Integer, ByVal sLine As String, ByVal nExpected As Integer)
        ' Each case saves a valid file, spoils one line and sets relay 1 to mode 3 before opening.
        ' The return code tells which check failed, and mode 3 must survive. A changed date line
        ' gives 3, a removed relay line gives 5, a 2 in the input map gives 6, and 5 in the last
        ' field gives 7.
        Dim sPath As String = Path.GetTempFileName()
        Using f As frmMain = OpenForm()
            CallPrivate(f, "SavePrexFile", sPath)
            Dim sLines As New List(Of String)(File.ReadAllLines(sPath))
            ' A null sLine means the line is removed rather than replaced, so the file ends up one
            ' line short.
            If sLine Is Nothing Then sLines.RemoveAt(nLine) Else sLines(nLine) = sLine
            File.WriteAllLines(sPath, sLines)
            f.cboRelMode.SelectedIndex = 3
            Assert.Equal(nExpected, CallPrivate(f, "OpenPrexFile", sPath))
            Assert.Equal("Incorrect file format", f.txtStatus.Text)
            Assert.Equal(3, RelayField(f, 0, "nRelMode"))
        End Using
    End Sub

    <Theory>
    <InlineData(8, 4)>
    <InlineData(9, 5)>
    <InlineData(10, 6)>
    <InlineData(11, 7)>
    Public Sub ReadRelayKeepsInvertedInputModesApart(ByVal nUnitMode As Integer, ByVal nExpected As Integer)
        ' Unit input modes 8 to 11 come back as combo indices 4 to 7, four less, in both the shown
        ' view and the unlatch field under relay mode 9. For example, unit mode 10 shows as 6.
        Dim prex As PrexUnit.Unit = Unit()
        prex.Relays(7).Mode = 9
        prex.Relays(7).InMode = nUnitMode
        prex.Relays(7).UnlatchInMode = nUnitMode
        Using f As frmMain = OpenForm()
            f.cboRelNum.SelectedIndex = 7
            f.btnReadRelay.PerformClick()
            Assert.Equal(nExpected, f.cboInputMode.SelectedIndex)
            Assert.Equal(nExpected, RelayField(f, 7, "nInModeUnlatch"))
        End Using
    End Sub

    <Fact>
    Public Sub ProgramRelaySendsInputBanksShiftedModesAndClosureTime()
        Dim prex As PrexUnit.Unit = Unit()
        Using f As frmMain = OpenForm()
            f.cboRelNum.SelectedIndex = 9
            ' The latch view gets inputs 4, 5 and 12 with combo mode 5; the unlatch view gets
            ' input 8 with combo mode 7. The unit must receive indices 3, 4, 11 and 7, and modes 9
            ' and 11, four above the combo.
            f.cboRelMode.SelectedIndex = 9
            For Each pic As PictureBox In {f.imgInput4, f.imgInput5, f.imgInput12}
                Raise(pic, "OnClick", EventArgs.Empty)
            Next
            f.cboInputMode.SelectedIndex = 5
            f.rbUnlatch.Checked = True
            Raise(f.imgInput8, "OnClick", EventArgs.Empty)
            f.cboInputMode.SelectedIndex = 7
            f.btnPgmRelay.PerformClick()
            Assert.True(WaitFor(Function() prex.Relays(9).Mode = 9))
            Assert.Equal({3, 4, 11}, SetInputs(prex.Relays(9).Inputs))
            Assert.Equal(9, prex.Relays(9).InMode)
            Assert.Equal({7}, SetInputs(prex.Relays(9).UnlatchInputs))
            Assert.Equal(11, prex.Relays(9).UnlatchInMode)

            f.cboRelNum.SelectedIndex = 10
            ' The same 1 h 2 min 3.45 s on relay 11 must reach the unit as counter 372345.
            f.cboRelMode.SelectedIndex = 6
            PressEnter(f.txtHrs, "1")
            PressEnter(f.txtMins, "2")
            PressEnter(f.txtSecs, "3.45")
            f.btnPgmRelay.PerformClick()
            Assert.True(WaitFor(Function() prex.Relays(10).Counter = 372345))
        End Using
    End Sub

    ''' <summary>
    ''' Gives the 0-based indices of the set entries among the first 12 inputs.
    ''' </summary>
    Private Shared Function SetInputs(ByVal bInputs As Boolean()) As Integer()
        Return Enumerable.Range(0, 12).Where(Function(n) bInputs(n)).ToArray()
    End Function

    <Fact>
    Public Sub AUnitThatDoesNotAnswerEndsTheWaitsByTimeout()
        ' Each fake unit listens on its own port and points COM1 at it, so the form reaches each
        ' one in turn.
        Using f As frmMain = OpenForm()
            ' This unit shows the relay prompt but never echoes "c", so SendChar times out and
            ' PC control stays off.
            Using promptOnly As New FakeUnit("Relay number (1-16): ", False)
                f.chkPCControl.Checked = True
                Assert.False(f.btnMoment.Enabled)
                Assert.False(RelayField(f, 0, "bPCControl"))
            End Using
            ' This one echoes "p" but never shows the relay prompt, so GetString times out and
            ' programming stops at its first step.
            Using echoOnly As New FakeUnit("", True)
                f.btnPgmRelay.PerformClick()
                Assert.Equal("Programming Relay 1", f.txtStatus.Text)
            End Using
            ' After both timeouts the port is closed again.
            Assert.False(f.comSerPort.PortOpen)
        End Using
    End Sub

    <Fact>
    Public Sub ABurstLongerThanTheReceiveBufferKeepsItsStartInOrder()
        Using f As frmMain = OpenForm()
            ' 1100 characters arrive with no echo, and GetString is asked to read until the text
            ' ends with ab.
            Using flood As New FakeUnit(New String("a"c, 1000) & New String("b"c, 100), False)
                CallPrivate(f, "OpenSerPort")
                ' The whole burst arrives before the form's thread next takes it in.
                Threading.Thread.Sleep(300)
                ' The array is passed so the ByRef text can be read back from args(0) after
                ' Invoke. It must hold all 1000 a's in order and stop after the first b, with a
                ' return of 0.
                Dim args As Object() = {"", "ab"}
                Assert.Equal(0, CallPrivate(f, "GetString", args))
                Assert.Equal(New String("a"c, 1000) & "b", args(0))
                CallPrivate(f, "CloseSerPort")
            End Using
        End Using
    End Sub

    ''' <summary>A unit on a free port that greets with a text, then echoes or stays silent.</summary>
    Private Class FakeUnit
        Implements IDisposable
        ''' <summary>
        ''' Port 0 lets the system pick a free port, which is read back after Start for the COM1
        ''' variable.
        ''' </summary>
        Private ReadOnly listener As New TcpListener(IPAddress.Loopback, 0)

        Public Sub New(ByVal sGreeting As String, ByVal bEcho As Boolean)
            listener.Start()
            Environment.SetEnvironmentVariable("NETCOMM_COM1", "127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port)
            Dim thUnit As New Threading.Thread(
                Sub()
                    Try
                        ' Serves one client: it writes the greeting, then reads each byte until
                        ' the stream ends, echoing it when bEcho is set. Errors, such as the
                        ' listener being stopped by Dispose, end the thread quietly, and as a
                        ' background thread it does not keep the test run alive.
                        Using client As TcpClient = listener.AcceptTcpClient()
                            Dim stream As NetworkStream = client.GetStream()
                            ' ASCII gives one byte per character, so the string length is the byte
                            ' count.
                            stream.Write(Text.Encoding.ASCII.GetBytes(sGreeting), 0, sGreeting.Length)
                            Dim nByte As Integer = stream.ReadByte()
                            Do While nByte >= 0
                                If bEcho Then stream.WriteByte(CByte(nByte))
                                nByte = stream.ReadByte()
                            Loop
                        End Using
                    Catch ex As Exception
                    End Try
                End Sub) With {.IsBackground = True}
            thUnit.Start()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            listener.Stop()
        End Sub
    End Class

    <Fact>
    Public Sub APortThatCannotBeOpenedIsReportedAndTheWindowKeepsWorking()
        ' Once its listener stops, FreePort's port has nothing listening, so opening COM1 fails.
        ' The form reports this and the relays can still be edited.
        Environment.SetEnvironmentVariable("NETCOMM_COM1", "127.0.0.1:" & FreePort())
        Using f As frmMain = OpenForm()
            f.btnReadRelay.PerformClick()
            Assert.StartsWith("Another program is using the serial port.", f.txtStatus.Text)
            f.cboRelNum.SelectedIndex = 1
            f.cboRelMode.SelectedIndex = 2
            Assert.Equal(2, RelayField(f, 1, "nRelMode"))
        End Using
    End Sub
End Class
