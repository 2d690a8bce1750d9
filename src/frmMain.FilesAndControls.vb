' Saves and loads the sixteen-relay configuration as comma-separated text, and handles the form
' controls that edit the in-memory relRelays array or drive the device over the serial port.
' SavePrexFile and OpenPrexFile share one fixed line layout: a four-line header, then one line per
' relay, which the reader parses by fixed character offsets. Both record the last file path under
' the current user's registry key. Edit handlers change the relRelays entry at
' cboRelNum.SelectedIndex and refresh the display through the Change helpers, with bIsAtUnlatch
' choosing whether latch or unlatch settings are edited. The serial handlers open the port, run a
' send-and-wait exchange with the device, and close the port again only when they were the ones
' who opened it.
Option Explicit On 
Imports System
Imports System.IO
Imports Microsoft.Win32
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Returns 0 on success and -1 after any runtime error, in which case txtStatus reports the
    ''' failure. On success it also stores the path as "Last File" in the registry, puts the path in
    ''' the title bar and marks the configuration as saved. sPath is read but never changed.
    ''' </summary>
    Private Function SavePrexFile(ByRef sPath As String)
        On Error GoTo Handle_error

        Dim rkSettings As RegistryKey
        Dim nRelNum As Int32
        Dim nInputNum As Int32
        Dim sAppKey As String = "Software\\SolleZo\\pRex Configuration Manager\\1.0"
        Dim sLineToPrint As String

        ' Creating the writer from a path overwrites any existing file at that path.
        Dim sw As StreamWriter = New StreamWriter(sPath)

        'Write the standard file header
        sw.WriteLine(FILE_HEADER_LINE1)
        sw.WriteLine(FILE_HEADER_LINE2)
        ' The date uses the culture's "G" general date-and-time format. OpenPrexFile only checks
        ' that DATE_LINE appears on this line and never parses the date itself.
        sw.WriteLine(DATE_LINE & Format(Now(), "G"))
        sw.WriteLine(COLUMN_HEADER)

        'Write the relay data
        For nRelNum = 0 To 15
            ' Example: relay 1 with mode 2, input mode 3, only bInputs(0) and bInputs(2) set,
            ' unlatch mode 0 with no unlatch inputs, counter 300 and PC control on gives ", Relay
            ' 1, 2, 3, BIN 000000000101, 0, BIN 000000000000, HEX 00012C, 1,". The leading ", "
            ' leaves the first column empty.
            sLineToPrint = ", Relay " & Format((nRelNum + 1), "") & ", " & Format(relRelays(nRelNum).nRelMode, "") & ", " & _
                Format(relRelays(nRelNum).nInMode, "") & ", BIN "

            ' Bits are written from index 11 down to 0, so the leftmost character is input 12.
            ' OpenPrexFile reads them back in the same order.
            For nInputNum = 0 To 11
                If relRelays(nRelNum).bInputs(11 - nInputNum) = True Then
                    sLineToPrint = sLineToPrint & "1"
                Else
                    sLineToPrint = sLineToPrint & "0"
                End If
            Next nInputNum
            sLineToPrint = sLineToPrint & ", " & Format(relRelays(nRelNum).nInModeUnlatch, "") & ", BIN "
            For nInputNum = 0 To 11
                If relRelays(nRelNum).bInputsUnlatch(11 - nInputNum) = True Then
                    sLineToPrint = sLineToPrint & "1"
                Else
                    sLineToPrint = sLineToPrint & "0"
                End If
            Next nInputNum
            ' "X6" pads to at least six uppercase hex digits. The reader takes exactly six digits,
            ' so the counter must fit in 24 bits for the file to read back correctly.
            sLineToPrint = sLineToPrint & ", HEX " & Format(relRelays(nRelNum).lCntr, "X6") & ", "

            If relRelays(nRelNum).bPCControl = True Then
                sLineToPrint = sLineToPrint & "1,"
            Else
                sLineToPrint = sLineToPrint & "0,"
            End If

            sw.WriteLine(sLineToPrint)
        Next nRelNum

        ' The data file is complete once it is closed here. A failure during the registry or form
        ' updates that follow still jumps to Handle_error and returns -1, even though the file was
        ' written.
        sw.Close()

        'Save to registry the location of the current pRex file as the last opened
        rkSettings = Registry.CurrentUser.OpenSubKey(sAppKey, True)

        'If key doesnt exist, create it
        If rkSettings Is Nothing Then
            rkSettings = Registry.CurrentUser.CreateSubKey(sAppKey)
        End If

        'Save registry values
        If Not rkSettings Is Nothing Then
            rkSettings.SetValue("Last File", sPath)
            rkSettings.Close()
        End If

        Me.Text = FORM_HEADER & " - " & sPath
        bIsFileSaved = True
        mnuFileSave.Enabled = True

        Return 0

Handle_error:
        ' sw is Nothing when the StreamWriter constructor itself failed, for example on a bad path
        ' or a locked file.
        If Not sw Is Nothing Then sw.Close()
        txtStatus.Text = "Unexpected error writing file."

        Return -1
    End Function

    'Writes a string to a pRex Config file opened earlier as a stream
    Private Function WriteStringToFile(ByRef fsFile As Stream, ByVal sStringToWrite As String, ByVal nOffset As Int32)
        On Error GoTo Handle_error

        Dim bValue As Byte()

        Dim ii As Int32
        ' ReDim takes an upper bound, so the array holds Length + 1 bytes. Only the first Length
        ' bytes are passed to Write.
        ReDim bValue(sStringToWrite.Length)

        If fsFile Is Nothing = False Then
            For ii = 0 To (sStringToWrite.Length - 1)
                ' CByte raises an overflow for any character code above 255. The handler then
                ' reports the index of the character that failed.
                bValue(ii) = CByte(AscW(sStringToWrite.Chars(ii)))
            Next

            fsFile.Write(bValue, 0, sStringToWrite.Length)
        End If

        Return 0

Handle_error:
        ' nOffset takes no part in the write. It only appears in this message, beside ii and the
        ' string length.
        txtStatus.Text = "Could not write " & sStringToWrite & " to file. ii = " & Format(ii, "") & _
            ", offset = " & Format(nOffset, "") & ", string length = " & Format(sStringToWrite.Length, "")

        Return -1

    End Function

    ''' <summary>
    ''' Return codes: 0 means loaded, 1 to 4 mean a header line did not match, 5 means a relay name
    ''' is missing, 6 means a bad input bit, 7 means a bad PC-control flag, and -1 means a runtime
    ''' error such as a short line or an unreadable file.
    ''' </summary>
    Private Function OpenPrexFile(ByRef sPath As String)
        On Error GoTo Handle_error

        ' Lines are parsed into this staging array, so relRelays is left untouched unless all
        ' sixteen relay lines pass every check.
        Dim objRelay(NUM_RELAYS) As Relay
        Dim ii As Int32
        Dim nRelNum As Int32
        Dim nRelMode As Int32
        Dim sLine As String
        Dim nMarkerPos As Int32
        Dim nPos As Int32
        Dim sChar As String
        Dim sAppKey As String = "Software\\SolleZo\\pRex Configuration Manager\\1.0"
        Dim rkSettings As RegistryKey
        Dim sCntr As String = ""
        Dim sLine2Compare As String = ""

        Dim sr As StreamReader

        ' A VB array declared with bound NUM_RELAYS has NUM_RELAYS + 1 elements, and this loop
        ' fills every one of them.
        For nRelNum = 0 To NUM_RELAYS
            objRelay(nRelNum) = New Relay(NUM_INPUTS)
        Next nRelNum

        sr = New StreamReader(sPath)

        'Check the header of the file
        sLine = sr.ReadLine()
        ' At end of file ReadLine returns Nothing, and calling Equals on it raises an error that
        ' goes to Handle_error, returning -1.
        If sLine.Equals(FILE_HEADER_LINE1) = False Then
            txtStatus.Text = "Incorrect file format"
            OpenPrexFile = 1
            sr.Close()
            Exit Function
        End If

        sLine = sr.ReadLine()
        If sLine.Equals(FILE_HEADER_LINE2) = False Then
            txtStatus.Text = "Incorrect file format"
            OpenPrexFile = 2
            sr.Close()
            Exit Function
        End If

        sLine = sr.ReadLine()
        ' InStr is 1-based and returns 0 when the marker is absent. Any text may follow DATE_LINE
        ' on this line.
        nMarkerPos = InStr(sLine, DATE_LINE)
        If nMarkerPos = 0 Then
            txtStatus.Text = "Incorrect file format"
            OpenPrexFile = 3
            sr.Close()
            Exit Function
        End If

        ' Replaces the status text with the saved date line, so a successful load shows when the
        ' file was written.
        txtStatus.Text = sLine & vbNewLine

        sLine = sr.ReadLine()
        If sLine.Equals(COLUMN_HEADER) = False Then
            txtStatus.Text = "Incorrect file format"
            OpenPrexFile = 4
            sr.Close()
            Exit Function
        End If


        'Parse the relay data
        'Name should always be formed as follows:
        'relay, mode, input mode, latch input config, counter, pc-control
        For nRelNum = 0 To 15
            ' Relay lines must appear in order from 1 to 16, one per line. Each line is checked
            ' only for the name of the relay expected at that position.
            sLine = sr.ReadLine

            sLine2Compare = "Relay " & Format((nRelNum + 1), "") & ", "
            nMarkerPos = InStr(sLine, "Relay " & Format((nRelNum + 1), ""))
            'Check that this line contains the relay name
            If nMarkerPos = 0 Then
                txtStatus.Text = "Incorrect file format"
                OpenPrexFile = 5
                sr.Close()
                Exit Function
            End If

            'Position nPos to read next character past the text above in sLine2Compare
            nPos = (nMarkerPos + sLine2Compare.Length - 1)

            'Get relay mode and input mode
            objRelay(nRelNum).nRelMode = Val(sLine.Chars(nPos))
            ' Worked offsets for relay 1: InStr finds "Relay 1" at 3, and "Relay 1, " is 9
            ' characters long, so nPos = 3 + 9 - 1 = 11, the 0-based index of the mode digit.
            ' Adding 3 skips ", " to the input mode at 14. Each mode field is read as a single
            ' character, so a mode of two or more digits would shift every later offset.
            nPos += 3
            objRelay(nRelNum).nInMode = Val(sLine.Chars(nPos))

            'Now get the latch input config.
            nPos += 7

            ' From 14, adding 7 skips the mode digit and ", BIN " to reach 21, the first bit. Bits
            ' fill index 11 down to 0, mirroring the writer, and nPos ends at 33.
            For ii = 11 To 0 Step -1
                sChar = sLine.Chars(nPos)
                If sChar = "0" Then
                    objRelay(nRelNum).bInputs(ii) = False
                ElseIf sChar = "1" Then
                    objRelay(nRelNum).bInputs(ii) = True
                Else
                    txtStatus.Text = "Incorrect file format"
                    OpenPrexFile = 6
                    sr.Close()
                    Exit Function
                End If
                nPos += 1
            Next ii

            'Now get the in-mode when unlatched
            nPos += 2
            ' From 33, adding 2 skips ", " to reach the unlatch mode at 35. Adding 7 then reaches
            ' the second bit run at 42.
            objRelay(nRelNum).nInModeUnlatch = Val(sLine.Chars(nPos))

            'Now get the unlatch input config.
            nPos += 7

            For ii = 11 To 0 Step -1
                sChar = sLine.Chars(nPos)
                If sChar = "0" Then
                    objRelay(nRelNum).bInputsUnlatch(ii) = False
                ElseIf sChar = "1" Then
                    objRelay(nRelNum).bInputsUnlatch(ii) = True
                Else
                    txtStatus.Text = "Incorrect file format"
                    OpenPrexFile = 6
                    sr.Close()
                    Exit Function
                End If
                nPos += 1
            Next ii
            'Counter value is always 24bits
            nPos += 6
            ' After the second bit run nPos is 54, and adding 6 skips ", HEX " to reach 60.
            ' Prefixing "&H" lets Val read the six digits as hexadecimal.
            sCntr = "&H"

            For ii = 0 To 5
                sCntr = sCntr & sLine.Chars(nPos)
                nPos += 1
            Next ii

            ' Example: "&H00012C" gives 300. UpdateTime is called only after the counter has been
            ' set.
            objRelay(nRelNum).lCntr = CLng(Val(sCntr))
            objRelay(nRelNum).UpdateTime()

            ' After six hex digits nPos is 66, and adding 2 reaches the PC-control flag at 68. If
            ' a line is too short, Chars raises an error and the method returns -1.
            nPos += 2
            'Get PC control boolean
            sChar = sLine.Chars(nPos)
            If sChar = "0" Then
                objRelay(nRelNum).bPCControl = False
            ElseIf sChar = "1" Then
                objRelay(nRelNum).bPCControl = True
            Else
                txtStatus.Text = "Incorrect file format"
                OpenPrexFile = 7
                sr.Close()
                Exit Function
            End If

        Next nRelNum

        'Copy the parsed relay data
        For nRelNum = 0 To 15
            ' Commits the staged relays only after every line has parsed, replacing each of the
            ' sixteen entries.
            relRelays(nRelNum) = objRelay(nRelNum)
        Next nRelNum

        ' Redraws the controls for the relay that is selected now, using the data just loaded.
        ChangeRelayNum(cboRelNum.SelectedIndex)
        sr.Close()

        'Save to registry the location of the current pRex file as the last opened
        rkSettings = Registry.CurrentUser.OpenSubKey(sAppKey, True)

        'If key doesnt exist, create it
        If rkSettings Is Nothing Then
            rkSettings = Registry.CurrentUser.CreateSubKey(sAppKey)
        End If

        'Save registry values
        If Not rkSettings Is Nothing Then
            rkSettings.SetValue("Last File", sPath)
            rkSettings.Close()
        End If

        Me.Text = FORM_HEADER & " - " & sPath

        bIsFileSaved = True
        mnuFileSave.Enabled = True
        Return 0

        'If you've made it here, something happened
Handle_error:
        ' sr is Nothing when opening the file failed before the reader existed.
        If Not sr Is Nothing Then sr.Close()
        txtStatus.Text = "Unexpected error reading file."
        Return -1
    End Function

    ''' <summary>
    ''' Reads every setting of the selected relay from the device. The result of ReadRelay is not
    ''' checked here, and errors are swallowed.
    ''' </summary>
    Private Sub btnReadRelay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadRelay.Click
        On Error GoTo Handle_error

        ReadRelay(CShort(cboRelNum.SelectedIndex), READ_ALL)

        Exit Sub

Handle_error:

    End Sub

    Private Sub btnPgmRelay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPgmRelay.Click
        On Error GoTo Handle_error

        ProgramRelay(CShort(cboRelNum.SelectedIndex))

        Exit Sub

Handle_error:

    End Sub

    Private Sub btnReadAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadAll.Click
        On Error GoTo Handle_error
        Dim nErr As Int32
        Dim ii As Int16

        ' The progress bar advances two steps per relay. For example, relay 3 (ii = 2) shows 5
        ' while reading and 6 after.
        prbRdProgress.Value = 0
        lblAction.Text = "Reading pRex..."
        lblAction.Visible = True

        For ii = 0 To 15
            lblAction.Text = "Reading relay " & Format((ii + 1), "")
            prbRdProgress.Value = ii * 2 + 1
            nErr = ReadRelay(ii, READ_ALL)
            ' Stops at the first relay whose read returns a nonzero code. Relays already read keep
            ' their new data.
            If nErr <> 0 Then
                Exit For
            End If
            ' For the last relay, 31 + 1 wraps to 0 through Mod 32, so the value never reaches 32.
            prbRdProgress.Value = (prbRdProgress.Value + 1) Mod 32
        Next

        lblAction.Visible = False
        prbRdProgress.Value = 0

        Exit Sub

Handle_error:

        Exit Sub
    End Sub

    Private Sub btnPgmAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPgmAll.Click
        On Error GoTo Handle_error

        Dim nErr As Int32
        Dim nRelNum As Int16

        prbRdProgress.Value = 0
        ' The label text set here is replaced on the loop's first pass by "Programming relay 1".
        lblAction.Text = "Reading pRex..."
        lblAction.Visible = True

        For nRelNum = 0 To 15
            lblAction.Text = "Programming relay " & Format((nRelNum + 1), "")
            prbRdProgress.Value = nRelNum * 2 + 1
            nErr = ProgramRelay(nRelNum)
            If nErr <> 0 Then
                ' Shows the nonzero code from ProgramRelay and stops, so later relays are not
                ' programmed.
                txtStatus.Text = "Case " & Format(nErr, "")
                Exit For
            End If
            prbRdProgress.Value = (prbRdProgress.Value + 1) Mod 32
        Next nRelNum

        lblAction.Visible = False
        prbRdProgress.Value = 0

        Exit Sub

Handle_error:
        Exit Sub

    End Sub

    Private Sub cboRelNum_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRelNum.SelectedIndexChanged
        On Error GoTo Handle_error

        ' Called both on user selection and whenever code sets cboRelNum.SelectedIndex, as
        ' imgRelay_Click does.
        ChangeRelayNum(cboRelNum.SelectedIndex)
        Exit Sub

Handle_error:

        Exit Sub
    End Sub

    Private Sub imgLogicGate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgLogicGate.Click
        On Error GoTo Handle_error

        ' Cycles the input mode through 0 to 7, so 7 wraps back to 0. Changing SelectedIndex also
        ' raises cboInputMode_SelectedIndexChanged, which stores the same value again.
        cboInputMode.SelectedIndex = (cboInputMode.SelectedIndex + 1) Mod 8
        ' bIsAtUnlatch decides whether the latch mode (nInMode) or the unlatch mode
        ' (nInModeUnlatch) is edited.
        If relRelays(cboRelNum.SelectedIndex).bIsAtUnlatch = False Then
            relRelays(cboRelNum.SelectedIndex).nInMode = cboInputMode.SelectedIndex
        Else
            relRelays(cboRelNum.SelectedIndex).nInModeUnlatch = cboInputMode.SelectedIndex
        End If

        ChangeInputMode(CShort(cboInputMode.SelectedIndex))
        Exit Sub

Handle_error:
    End Sub

    Private Sub cboRelMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRelMode.SelectedIndexChanged
        On Error GoTo Handle_error

        ' The combo index is stored directly as the relay mode number.
        relRelays(cboRelNum.SelectedIndex).nRelMode = cboRelMode.SelectedIndex
        ChangeRelayMode(CShort(cboRelMode.SelectedIndex))
        Exit Sub

Handle_error:
    End Sub

    Private Sub cboInputMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboInputMode.SelectedIndexChanged
        On Error GoTo Handle_error

        ' Both branches redraw with the same helper. Only the field that receives the index
        ' differs.
        If relRelays(cboRelNum.SelectedIndex).bIsAtUnlatch = False Then
            relRelays(cboRelNum.SelectedIndex).nInMode = cboInputMode.SelectedIndex
            ChangeInputMode(CShort(cboInputMode.SelectedIndex))
        Else
            relRelays(cboRelNum.SelectedIndex).nInModeUnlatch = cboInputMode.SelectedIndex
            ChangeInputMode(CShort(cboInputMode.SelectedIndex))
        End If

        Exit Sub

Handle_error:
    End Sub

    Private Sub Input_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgInput1.Click, imgInput2.Click, _
        imgInput3.Click, imgInput4.Click, imgInput5.Click, imgInput6.Click, imgInput7.Click, imgInput8.Click, imgInput9.Click, _
        imgInput10.Click, imgInput11.Click, imgInput12.Click, mnuChangeMap1.Click, mnuChangeMap2.Click, mnuChangeMap3.Click, _
        mnuChangeMap4.Click, mnuChangeMap5.Click, mnuChangeMap6.Click, mnuChangeMap7.Click, mnuChangeMap8.Click, _
        mnuChangeMap9.Click, mnuChangeMap10.Click, mnuChangeMap11.Click, mnuChangeMap12.Click

        On Error GoTo Handle_error

        ' Image and menu items share this handler. Each sender's Tag, read late-bound from an
        ' Object, holds the input number 1 to 12, which maps to array index Tag - 1. Any other Tag
        ' is ignored.
        If sender.Tag > 0 And sender.Tag < 13 Then
            Dim bValue As Boolean
            If relRelays(cboRelNum.SelectedIndex).bIsAtUnlatch = False Then
                ' Flips the stored input bit for the configuration chosen by bIsAtUnlatch.
                If relRelays(cboRelNum.SelectedIndex).bInputs(sender.Tag - 1) = False Then
                    bValue = True
                Else
                    bValue = False
                End If

                ' The image is redrawn before the flag is stored. Both use the same bValue, so
                ' they stay in step unless ChangeInputImage raises an error, which skips the
                ' store.
                ChangeInputImage(sender.Tag, bValue)
                relRelays(cboRelNum.SelectedIndex).bInputs(sender.Tag - 1) = bValue
            Else
                If relRelays(cboRelNum.SelectedIndex).bInputsUnlatch(sender.Tag - 1) = False Then
                    bValue = True
                Else
                    bValue = False
                End If

                ChangeInputImage(sender.Tag, bValue)
                relRelays(cboRelNum.SelectedIndex).bInputsUnlatch(sender.Tag - 1) = bValue
            End If
        End If

Handle_error:
    End Sub

    Private Sub tmrTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrTimer.Tick
        On Error GoTo Handle_error

        ' Adds one per timer tick. Nothing else is done here.
        nTimer = (nTimer + 1)

        Exit Sub
Handle_error:
    End Sub

    Private Sub trbHrs_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trbHrs.Scroll
        On Error GoTo Handle_error

        ' The slider value is shown, stored as hours, and then folded into the counter by
        ' UpdateCntr. The minutes and seconds handlers follow the same pattern.
        ChangeHrs(trbHrs.Value)
        relRelays(cboRelNum.SelectedIndex).nHours = trbHrs.Value
        relRelays(cboRelNum.SelectedIndex).UpdateCntr()

Handle_error:
    End Sub

    Private Sub trbMins_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trbMins.Scroll
        On Error GoTo Handle_error

        ChangeMins(trbMins.Value)
        relRelays(cboRelNum.SelectedIndex).nMins = trbMins.Value
        relRelays(cboRelNum.SelectedIndex).UpdateCntr()

Handle_error:
    End Sub

    Private Sub trbSecs_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trbSecs.Scroll
        On Error GoTo Handle_error

        ' The slider holds seconds times 100 plus the last two digits. For example, 1234 gives 12
        ' seconds and 34 in nMs, through Fix of 12.34 and 1234 Mod 100.
        ChangeSecs(CShort(Fix(trbSecs.Value / 100)), CShort(trbSecs.Value Mod 100))
        relRelays(cboRelNum.SelectedIndex).nSecs = Fix(trbSecs.Value / 100)
        relRelays(cboRelNum.SelectedIndex).nMs = trbSecs.Value Mod 100
        relRelays(cboRelNum.SelectedIndex).UpdateCntr()

Handle_error:
    End Sub

    ''' <summary>
    ''' Switches the selected relay into or out of PC control on the device, then updates bPCControl
    ''' and the Moment and Latch buttons. The exchange runs only when the stored flag differs from
    ''' the new check state. Otherwise just the button states change.
    ''' </summary>
    Private Sub chkPCControl_Clicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPCControl.CheckedChanged
        On Error GoTo Handle_error

        Dim bPortIsOpen As Boolean
        Dim bFirstChar As Boolean
        Dim sReply As String
        Dim nNumValue As Int32

        ' A negative result means nothing is sent. A result of 0 sets bPortIsOpen, so ClosePort
        ' leaves the port open. A positive result makes ClosePort close the port afterwards.
        nNumValue = OpenSerPort()
        If nNumValue < 0 Then
            Exit Sub

        ElseIf nNumValue = 0 Then
            bPortIsOpen = True
        ElseIf nNumValue > 0 Then
            bPortIsOpen = False
        End If

        If chkPCControl.CheckState = CheckState.Checked Then
            'User wants to change present relay to PC-Control
            If relRelays(cboRelNum.SelectedIndex).bPCControl = False Then
                Do
                    ' bFirstChar starts False, so the first pass sends only Chr(&H1B) and
                    ' restarts. The second pass sends "c". Any retry goes through the same
                    ' Chr(&H1B) step first.
                    If bFirstChar = True Then
                        'Change from monitor mode to program mode
                        nNumValue = SendChar("c", True)
                    Else
                        nNumValue = SendChar(Chr(&H1B), False)
                        bFirstChar = True
                        GoTo TryChangeModeMode
                    End If

                    If nNumValue < 0 Then
                        GoTo ClosePort
                    ElseIf nNumValue > 0 Then
                        ' Send results: 1 and 3 abandon the exchange, while 2 or any other
                        ' positive code restarts it. The loop has no retry limit and ends only
                        ' through Exit Do or GoTo ClosePort.
                        Select Case nNumValue
                            Case 1
                                GoTo ClosePort
                            Case 2
                                bFirstChar = False
                                GoTo TryChangeModeMode
                            Case 3
                                GoTo ClosePort
                            Case Else
                                bFirstChar = False
                                GoTo TryChangeModeMode
                        End Select
                    End If
                    'Get the relay number
                    sReply = ""
                    ' Waits for the device's relay-number prompt. A result of 1 means escape was
                    ' pressed, and either that or an error abandons the exchange.
                    nNumValue = GetString(sReply, "number (1-16): ")
                    If nNumValue < 0 Then
                        GoTo ClosePort
                    ElseIf nNumValue = 1 Then
                        'User pressed escape
                        GoTo ClosePort
                    End If
                    ' The device numbers relays from 1, so the 0-based combo index is increased by
                    ' one.
                    nNumValue = SendString(Format((cboRelNum.SelectedIndex + 1), ""), True)
                    If nNumValue < 0 Then
                        GoTo ClosePort
                    ElseIf nNumValue > 0 Then
                        Select Case nNumValue
                            Case 1
                                'error
                                GoTo ClosePort
                            Case 2
                                'error
                                GoTo ClosePort
                            Case 3
                                bFirstChar = False
                                GoTo TryChangeModeMode
                            Case 4
                                'error
                                GoTo ClosePort
                            Case Else
                                'error
                                bFirstChar = False
                                GoTo TryChangeModeMode
                        End Select
                    End If

                    'Press enter
                    nNumValue = SendChar(vbCr, False)
                    ' Codes 1 and 3 abandon the exchange, while any other positive code restarts
                    ' the whole sequence from Chr(&H1B).
                    If nNumValue < 0 Then
                        GoTo ClosePort
                    ElseIf nNumValue > 0 Then
                        Select Case nNumValue
                            Case 1
                                GoTo ClosePort
                            Case 2
                                bFirstChar = False
                                GoTo TryChangeModeMode
                            Case 3
                                GoTo ClosePort
                            Case Else
                                bFirstChar = False
                                GoTo TryChangeModeMode
                        End Select
                    End If

                    ' Reaching this point means every step succeeded, which is the only way the
                    ' flag below gets set.
                    Exit Do
TryChangeModeMode:
                Loop

                'If bFirst = true then change mode again
                'If second try isn't succesful, stop.
                'If first one isn't succesful, try again

                relRelays(cboRelNum.SelectedIndex).bPCControl = True

            End If

            ' bPCControl and the button states change only when the loop leaves by Exit Do. Every
            ' GoTo ClosePort skips them.
            bFirstChar = True

            ' Momentary and latch commands are offered only while the relay is under PC control.
            btnMoment.Enabled = True
            btnLatch.Enabled = True

        Else 'Selected relay was PC-Controlled, change mode to monitor
            'User wants to change relay from PC-Control
            If relRelays(cboRelNum.SelectedIndex).bPCControl = True Then
                ' Runs the same exchange as the switch-on branch, including the "c" command. Only
                ' the flag stored afterwards and the button states differ.
                Do
                    If bFirstChar = True Then
                        'Change from monitor mode to program mode
                        nNumValue = SendChar("c", True)
                    Else
                        nNumValue = SendChar(Chr(&H1B), False)
                        bFirstChar = True
                        GoTo TryChangeModeMode2
                    End If

                    If nNumValue < 0 Then
                        GoTo ClosePort
                    ElseIf nNumValue > 0 Then
                        Select Case nNumValue
                            Case 1
                                GoTo ClosePort
                            Case 2
                                bFirstChar = False
                                GoTo TryChangeModeMode2
                            Case 3
                                GoTo ClosePort
                            Case Else
                                bFirstChar = False
                                GoTo TryChangeModeMode2
                        End Select
                    End If
                    'Get the relay number
                    sReply = ""
                    nNumValue = GetString(sReply, "number (1-16): ")
                    If nNumValue < 0 Then
                        GoTo ClosePort
                    ElseIf nNumValue = 1 Then
                        'User pressed escape
                        GoTo ClosePort
                    End If
                    nNumValue = SendString(Format((cboRelNum.SelectedIndex + 1), ""), True)
                    If nNumValue < 0 Then
                        GoTo ClosePort
                    ElseIf nNumValue > 0 Then
                        Select Case nNumValue
                            Case 1
                                'error
                                GoTo ClosePort
                            Case 2
                                'error
                                GoTo ClosePort
                            Case 3
                                bFirstChar = False
                                GoTo TryChangeModeMode2
                            Case 4
                                'error
                                GoTo ClosePort
                            Case Else
                                'error
                                bFirstChar = False
                                GoTo TryChangeModeMode2
                        End Select
                    End If

                    'Press enter
                    nNumValue = SendChar(vbCr, False)
                    If nNumValue < 0 Then
                        GoTo ClosePort
                    ElseIf nNumValue > 0 Then
                        Select Case nNumValue
                            Case 1
                                GoTo ClosePort
                            Case 2
                                bFirstChar = False
                                GoTo TryChangeModeMode2
                            Case 3
                                GoTo ClosePort
                            Case Else
                                bFirstChar = False
                                GoTo TryChangeModeMode2
                        End Select
                    End If

                    Exit Do
TryChangeModeMode2:
                Loop

                'If bFirst = true then change mode again
                'If second try isn't succesful, stop.
                'If first one isn't succesful, try again

                relRelays(cboRelNum.SelectedIndex).bPCControl = False

            End If

            bFirstChar = True

            ' With PC control off, the device commands in btnMoment and btnLatch are unavailable.
            btnMoment.Enabled = False
            btnLatch.Enabled = False

        End If

ClosePort:
        If bPortIsOpen = False Then
            nNumValue = CloseSerPort()
        End If

        Exit Sub
Handle_error:
    End Sub

    Private Sub imgRelay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgRelay.Click
        On Error GoTo Handle_error

        ' Steps to the next relay and wraps to 0 after the last. Setting SelectedIndex also raises
        ' cboRelNum_SelectedIndexChanged, so ChangeRelayNum runs twice.
        cboRelNum.SelectedIndex = (cboRelNum.SelectedIndex + 1) Mod NUM_RELAYS
        ChangeRelayNum(cboRelNum.SelectedIndex)
        Exit Sub

Handle_error:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Sends the "m" command for the selected relay on mouse press. All failures leave through Exit
    ''' Do and reach the same port-closing code.
    ''' </summary>
    Private Sub btnMoment_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnMoment.MouseDown
        On Error GoTo Handle_error

        Dim bPortIsOpen As Boolean
        Dim bFirstChar As Boolean
        Dim sReply As String
        Dim nNumValue As Int32

        nNumValue = OpenSerPort()
        If nNumValue < 0 Then
            Exit Sub

        ElseIf nNumValue = 0 Then
            bPortIsOpen = True
        ElseIf nNumValue > 0 Then
            bPortIsOpen = False
        End If

        ' Sends nothing unless the selected relay is PC-controlled, and the port is still closed
        ' at ClosePort. Same retry pattern as the PC-control switch, with "m" in place of "c".
        Do
            'Send Pulse command
            'Change from monitor mode to PC-Control mode

            'Make sure this relay is PC-Controlled
            If relRelays(cboRelNum.SelectedIndex).bPCControl = False Then
                ' A relay not under PC control gets no command, although the port was still opened
                ' and is closed below.
                Exit Do
            End If

            ' As in the PC-control switch, the first pass sends Chr(&H1B) because bFirstChar
            ' starts False. The command itself goes out on the next pass.
            If bFirstChar = True Then
                'Change from monitor mode to program mode
                nNumValue = SendChar("m", True)
            Else
                nNumValue = SendChar(Chr(&H1B), False)
                bFirstChar = True
                GoTo TryChangeModeMode
            End If

            If nNumValue < 0 Then
                'ClosePort
                Exit Do
            ElseIf nNumValue > 0 Then
                ' Codes 1 and 3 stop the exchange, while 2 and any other positive code retry from
                ' Chr(&H1B).
                Select Case nNumValue
                    Case 1
                        'ClosePort
                        Exit Do
                    Case 2
                        bFirstChar = False
                        GoTo TryChangeModeMode
                    Case 3
                        'ClosePort
                        Exit Do
                    Case Else
                        bFirstChar = False
                        GoTo TryChangeModeMode
                End Select
            End If
            'Get the relay number
            sReply = ""
            nNumValue = GetString(sReply, "number (1-16): ")
            If nNumValue < 0 Then
                'ClosePort
                Exit Do
            ElseIf nNumValue = 1 Then
                'User pressed escape
                'ClosePort
                Exit Do
            End If
            nNumValue = SendString(Format((cboRelNum.SelectedIndex + 1), ""), True)
            If nNumValue < 0 Then
                'ClosePort
                Exit Do
            ElseIf nNumValue > 0 Then
                Select Case nNumValue
                    Case 1
                        'error
                        'ClosePort
                        Exit Do
                    Case 2
                        'error
                        'ClosePort
                        Exit Do
                    Case 3
                        bFirstChar = False
                        GoTo TryChangeModeMode
                    Case 4
                        'error
                        'ClosePort
                        Exit Do
                    Case Else
                        'error
                        bFirstChar = False
                        GoTo TryChangeModeMode
                End Select
            End If

            'Press enter
            nNumValue = SendChar(vbCr, False)
            If nNumValue < 0 Then
                'ClosePort
                Exit Do
            ElseIf nNumValue > 0 Then
                Select Case nNumValue
                    Case 1
                        'ClosePort
                        Exit Do
                    Case 2
                        bFirstChar = False
                        GoTo TryChangeModeMode
                    Case 3
                        'ClosePort
                        Exit Do
                    Case Else
                        bFirstChar = False
                        GoTo TryChangeModeMode
                End Select
            End If

            ' Success and every failure path both leave here, so the port is handled the same way
            ' in either case.
            Exit Do
TryChangeModeMode:
        Loop

ClosePort:
        If bPortIsOpen = False Then
            nNumValue = CloseSerPort()
        End If

        Exit Sub
Handle_error:
    End Sub

    ''' <summary>
    ''' Matches btnMoment_MouseDown step for step, but sends "l" as the command.
    ''' </summary>
    Private Sub btnLatch_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnLatch.MouseDown
        On Error GoTo Handle_error

        'Send latch command
        Dim bPortIsOpen As Boolean
        Dim bFirstChar As Boolean
        Dim sReply As String
        Dim nNumValue As Int32

        nNumValue = OpenSerPort()
        If nNumValue < 0 Then
            Exit Sub

        ElseIf nNumValue = 0 Then
            bPortIsOpen = True
        ElseIf nNumValue > 0 Then
            bPortIsOpen = False
        End If

        Do
            'Change from monitor mode to PC-Control mode

            'Make sure this relay is PC-Controlled
            If relRelays(cboRelNum.SelectedIndex).bPCControl = False Then
                Exit Do
            End If

            ' The first pass sends Chr(&H1B), and "l" follows on the next pass.
            If bFirstChar = True Then
                'Change from monitor mode to program mode
                nNumValue = SendChar("l", True)
            Else
                nNumValue = SendChar(Chr(&H1B), False)
                bFirstChar = True
                GoTo TryChangeModeMode
            End If

            If nNumValue < 0 Then
                'ClosePort
                Exit Do
            ElseIf nNumValue > 0 Then
                Select Case nNumValue
                    Case 1
                        'ClosePort
                        Exit Do
                    Case 2
                        bFirstChar = False
                        GoTo TryChangeModeMode
                    Case 3
                        'ClosePort
                        Exit Do
                    Case Else
                        bFirstChar = False
                        GoTo TryChangeModeMode
                End Select
            End If
            'Get the relay number
            sReply = ""
            nNumValue = GetString(sReply, "number (1-16): ")
            If nNumValue < 0 Then
                'ClosePort
                Exit Do
            ElseIf nNumValue = 1 Then
                'User pressed escape
                'ClosePort
                Exit Do
            End If
            nNumValue = SendString(Format((cboRelNum.SelectedIndex + 1), ""), True)
            If nNumValue < 0 Then
                'ClosePort
                Exit Do
            ElseIf nNumValue > 0 Then
                Select Case nNumValue
                    Case 1
                        'error
                        'ClosePort
                        Exit Do
                    Case 2
                        'error
                        'ClosePort
                        Exit Do
                    Case 3
                        bFirstChar = False
                        GoTo TryChangeModeMode
                    Case 4
                        'error
                        'ClosePort
                        Exit Do
                    Case Else
                        'error
                        bFirstChar = False
                        GoTo TryChangeModeMode
                End Select
            End If

            'Press enter
            nNumValue = SendChar(vbCr, False)
            If nNumValue < 0 Then
                'ClosePort
                Exit Do
            ElseIf nNumValue > 0 Then
                Select Case nNumValue
                    Case 1
                        'ClosePort
                        Exit Do
                    Case 2
                        bFirstChar = False
                        GoTo TryChangeModeMode
                    Case 3
                        'ClosePort
                        Exit Do
                    Case Else
                        bFirstChar = False
                        GoTo TryChangeModeMode
                End Select
            End If

            Exit Do
TryChangeModeMode:
        Loop

ClosePort:
        If bPortIsOpen = False Then
            nNumValue = CloseSerPort()
        End If

        Exit Sub
Handle_error:
    End Sub

    ''' <summary>
    ''' The ".csv" filter is preselected. RestoreDirectory puts the working directory back after the
    ''' dialog closes.
    ''' </summary>
    Private Sub mnuFileOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileOpen.Click
        On Error GoTo Handle_error

        Dim dlgOpenFile As OpenFileDialog
        Dim nErr As Int32

        dlgOpenFile = New OpenFileDialog
        dlgOpenFile.Filter = "pRex Config files (*.csv)|*.csv|All files (*.*)|*.*"
        dlgOpenFile.FilterIndex = 1
        dlgOpenFile.RestoreDirectory = True

        If (dlgOpenFile.ShowDialog() = DialogResult.OK) Then
            ' nErr is not checked. OpenPrexFile reports its own outcome in txtStatus and leaves
            ' relRelays untouched on failure.
            nErr = OpenPrexFile(dlgOpenFile.FileName)
        Else
            Exit Sub
        End If


Handle_error:
        Exit Sub
    End Sub

    ''' <summary>
    ''' Always asks for a path. SavePrexFile then records the path in the title bar and the
    ''' registry.
    ''' </summary>
    Private Sub mnuFileSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSaveAs.Click
        On Error GoTo Handle_error

        Dim dlgSaveFile As SaveFileDialog
        Dim nErr As Int32

        dlgSaveFile = New SaveFileDialog
        dlgSaveFile.Filter = "pRex Config files (*.csv)|*.csv|All files (*.*)|*.*"
        dlgSaveFile.FilterIndex = 1
        dlgSaveFile.RestoreDirectory = True

        If (dlgSaveFile.ShowDialog() = DialogResult.OK) Then
            ' The result is not checked. SavePrexFile shows its own error text in txtStatus.
            nErr = SavePrexFile(dlgSaveFile.FileName)
        Else
            Exit Sub
        End If

Handle_error:
    End Sub

End Class
