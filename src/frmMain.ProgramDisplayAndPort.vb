' Programs one relay of the attached unit over the serial port from the settings held in
' relRelays, and keeps the form's relay display in step with those settings. ProgramRelay opens
' the port through OpenSerPort and then answers the unit's menu prompts in a fixed order. It waits
' for each prompt with GetString and answers with SendString and SendChar. Both of those read the
' receive ring buffer (RcvBuffer, RcvRdPointer, RcvWrPointer, RcvCount) through ReadRcvBuffer, and
' both time out using nTimer and tmrTimer. On the display side, ChangeRelayNum copies one
' relRelays entry into the controls, calling ChangeRelayMode, ChangeInputImage, ChangeInputMode
' and the time-label helpers, and ClearRelay resets an entry and redraws it if it is the one
' shown. The display helpers share sImgFile and the bInputIsOn array.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Answers the unit's prompts for relay index nRelayNum with values from relRelays(nRelayNum).
    ''' Returns 0 on success and 1 if the port could not be opened. Returns 2 when a character write
    ''' failed, 3 when a prompt or an echo timed out, 5 when GetString raised an error, 6 when
    ''' SendString raised an error, 4 for the other failure codes, and -1 if an error reached
    ''' ErrHandler. The port is closed at the end only if this call opened it.
    ''' </summary>
    Private Function ProgramRelay(ByRef nRelayNum As Short) As Integer

        On Error GoTo ErrHandler

        ' True makes the first pass send "p" straight away; any branch that sets it False makes
        ' the next pass send &H1B before sending "p" again.
        Dim bTryAgain As Boolean = True
        Dim bDoNotOpenClosePort As Boolean
        Dim nStep As Integer
        Dim n As Short
        Dim nBankBits As Short
        Dim sReply As String
        Dim nMode As Short
        Dim nBit As Short
        Dim nValue As Short
        ' Every assignment to nReturn is followed at once by GoTo EndFunction, so an error that
        ' jumps to ErrHandler leaves this at -1.
        Dim nReturn As Integer = -1

        'Need to see if his function was called from another program, 
        'if so, then we do not want to close the port after we are done 
        'because the executing program will be using the port

        txtStatus.Text = ("Programming Relay " & VB.Format(nRelayNum + 1))

        ' OpenSerPort gives -1 when opening failed, so the function returns 1 without touching the
        ' port. It gives 0 when the port was already open, and then it must stay open afterwards.
        ' It gives 1 when this call opened it, and then EndFunction closes it.
        nValue = OpenSerPort
        If nValue < 0 Then
            Return 1
        ElseIf nValue = 0 Then
            bDoNotOpenClosePort = True
        Else
            bDoNotOpenClosePort = False
        End If

' The label sits above the Do, so each retry restarts the whole dialogue from the "p" command
' rather than from the step that failed; retries are not counted.
TryAgain:
        Do While True

            ' Making the read pointer equal to the write pointer and zeroing RcvCount discards
            ' anything still unread, so leftover text from an earlier attempt cannot match a
            ' prompt in this pass.
            RcvRdPointer = RcvWrPointer
            RcvCount = 0
            nStep = 0

            ' On a retry pass, &H1B is sent without waiting for an echo and bTryAgain is set back
            ' to True; the jump back then takes the Else branch, which sends "p" and waits for its
            ' echo.
            If bTryAgain = False Then
                nValue = SendChar(Chr(&H1B), False)
                bTryAgain = True
                GoTo TryAgain
            Else
                Sleep(300)                 'this pause is needed!
                nValue = SendChar("p", True)
            End If

            ' SendChar result table, repeated after every SendChar below: -1 gives 2; 1 (no echo
            ' in time) gives 3; 3 gives 4; 2 and any other nonzero code restart the dialogue
            ' through the &H1B path.
            If nValue < 0 Then
                nReturn = 2
                GoTo EndFunction

            ElseIf nValue > 0 Then
                Select Case nValue
                    Case 1
                        nReturn = 3
                        GoTo EndFunction

                    Case 2
                        bTryAgain = False
                        GoTo TryAgain

                    Case 3
                        nReturn = 4
                        GoTo EndFunction

                    Case Else
                        bTryAgain = False
                        GoTo TryAgain
                End Select
            End If

            nStep = nStep + 1
            sReply = ""
            ' GetString appends to sReply until the prompt text appears in it, which is why sReply
            ' is cleared first; -1 (error) gives 5, 1 (timeout) gives 3, and 0 means the prompt
            ' arrived.
            nValue = GetString(sReply, "number (1-16): ")
            If nValue < 0 Then
                nReturn = 5
                GoTo EndFunction
            ElseIf nValue = 1 Then
                nReturn = 3
                GoTo EndFunction
            End If

            'Relay Index
            nStep = nStep + 1
            ' The relay number is sent one-based, so index 0 goes as "1" and index 15 as "16".
            ' SendString result table, repeated after every SendString below: -1 gives 6, 1 gives
            ' 2, 2 gives 3 and 4 gives 4, while 3 and any other code restart the dialogue.
            nValue = SendString(VB.Format(nRelayNum + 1), True)
            If nValue < 0 Then
                nReturn = 6
                GoTo EndFunction

            ElseIf nValue > 0 Then
                Select Case nValue
                    Case 1
                        nReturn = 2
                        GoTo EndFunction

                    Case 2
                        nReturn = 3
                        GoTo EndFunction

                    Case 3
                        bTryAgain = False
                        GoTo TryAgain

                    Case 4
                        nReturn = 4
                        GoTo EndFunction

                    Case Else
                        bTryAgain = False
                        GoTo TryAgain
                End Select
            End If

            nStep = nStep + 1
            ' The carriage return that ends each entry is sent without waiting for an echo.
            nValue = SendChar(ControlChars.Cr, False)
            If nValue < 0 Then
                nReturn = 2
                GoTo EndFunction

            ElseIf nValue > 0 Then
                Select Case nValue
                    Case 1
                        nReturn = 3
                        GoTo EndFunction

                    Case 2
                        bTryAgain = False
                        GoTo TryAgain

                    Case 3
                        nReturn = 4
                        GoTo EndFunction

                    Case Else
                        bTryAgain = False
                        GoTo TryAgain
                End Select
            End If

            'Relay Mode
            nStep = nStep + 1
            sReply = ""
            ' The relay mode is answered only after this prompt has been seen, so it follows the
            ' relay number's carriage return in order.
            nValue = GetString(sReply, "mode (1-9): ")
            If nValue < 0 Then
                nReturn = 5
                GoTo EndFunction
            ElseIf nValue = 1 Then
                nReturn = 3
                GoTo EndFunction
            End If

            nStep = nStep + 1
            ' The mode is also sent one-based: nRelMode 2 is sent as "3".
            nValue = SendString(VB.Format(relRelays(nRelayNum).nRelMode + 1), True)
            If nValue < 0 Then
                nReturn = 6
                GoTo EndFunction

            ElseIf nValue > 0 Then
                Select Case nValue
                    Case 1
                        nReturn = 2
                        GoTo EndFunction

                    Case 2
                        nReturn = 3
                        GoTo EndFunction

                    Case 3
                        bTryAgain = False
                        GoTo TryAgain

                    Case 4
                        nReturn = 4
                        GoTo EndFunction

                    Case Else
                        bTryAgain = False
                        GoTo TryAgain
                End Select
            End If

            nStep = nStep + 1
            nValue = SendChar(ControlChars.Cr, False)
            If nValue < 0 Then
                nReturn = 2
                GoTo EndFunction

            ElseIf nValue > 0 Then
                Select Case nValue
                    Case 1
                        nReturn = 3
                        GoTo EndFunction

                    Case 2
                        bTryAgain = False
                        GoTo TryAgain

                    Case 3
                        nReturn = 4
                        GoTo EndFunction

                    Case Else
                        bTryAgain = False
                        GoTo TryAgain
                End Select
            End If


            'Inputs
            nStep = nStep + 1
            ' Three prompts each take one bank of four inputs: bank n covers bInputs(4*n) to
            ' bInputs(4*n+3), so indices 0 to 11 are sent in all.
            For n = 0 To 2
                'Input Bank
                nBankBits = 0
                sReply = ""
                nValue = GetString(sReply, "(0-15): ")
                If nValue < 0 Then
                    nReturn = 5
                    GoTo EndFunction
                ElseIf nValue = 1 Then
                    nReturn = 3
                    GoTo EndFunction
                End If
                ' Each true input in the bank sets bit nBit of the bank value. For example, bank 1
                ' with bInputs(4) and bInputs(6) True gives 1 + 4 = 5, which is sent as "5". 2 ^
                ' nBit is a Double added to a Short, which Option Strict Off allows.
                For nBit = 0 To 3
                    If relRelays(nRelayNum).bInputs((4 * n) + nBit) = True Then
                        nBankBits = nBankBits + (2 ^ (nBit))
                    End If
                Next nBit

                nValue = SendString(VB.Format(nBankBits), True)
                If nValue < 0 Then
                    nReturn = 6
                    GoTo EndFunction

                ElseIf nValue > 0 Then
                    Select Case nValue
                        Case 1
                            nReturn = 2
                            GoTo EndFunction

                        Case 2
                            nReturn = 3
                            GoTo EndFunction

                        Case 3
                            bTryAgain = False
                            GoTo TryAgain

                        Case 4
                            nReturn = 4
                            GoTo EndFunction

                        Case Else
                            bTryAgain = False
                            GoTo TryAgain
                    End Select
                End If

                nValue = SendChar(ControlChars.Cr, False)
                If nValue < 0 Then
                    nReturn = 2
                    GoTo EndFunction

                ElseIf nValue > 0 Then
                    Select Case nValue
                        Case 1
                            nReturn = 3
                            GoTo EndFunction

                        Case 2
                            bTryAgain = False
                            GoTo TryAgain

                        Case 3
                            nReturn = 4
                            GoTo EndFunction

                        Case Else
                            bTryAgain = False
                            GoTo TryAgain
                    End Select
                End If

            Next n

            'Input Mode
            nStep = nStep + 1
            sReply = ""
            nValue = GetString(sReply, "mode (0-15): ")
            If nValue < 0 Then
                nReturn = 5
                GoTo EndFunction
            ElseIf nValue = 1 Then
                nReturn = 3
                GoTo EndFunction
            End If

            ' Stored input modes above 3 are raised by 4 before they are sent: 0 to 3 go as they
            ' are, 4 becomes 8 and 7 becomes 11, all within the prompt's 0 to 15.
            nMode = relRelays(nRelayNum).nInMode
            If nMode > 3 Then nMode = nMode + 4

            nStep = nStep + 1
            nValue = SendString(VB.Format(nMode), True)
            If nValue < 0 Then
                nReturn = 6
                GoTo EndFunction

            ElseIf nValue > 0 Then
                Select Case nValue
                    Case 1
                        nReturn = 2
                        GoTo EndFunction

                    Case 2
                        nReturn = 3
                        GoTo EndFunction

                    Case 3
                        bTryAgain = False
                        GoTo TryAgain

                    Case 4
                        nReturn = 4
                        GoTo EndFunction

                    Case Else
                        bTryAgain = False
                        GoTo TryAgain
                End Select
            End If

            nStep = nStep + 1
            nValue = SendChar(ControlChars.Cr, False)
            If nValue < 0 Then
                nReturn = 2
                GoTo EndFunction

            ElseIf nValue > 0 Then
                Select Case nValue
                    Case 1
                        nReturn = 3
                        GoTo EndFunction

                    Case 2
                        bTryAgain = False
                        GoTo TryAgain

                    Case 3
                        nReturn = 4
                        GoTo EndFunction

                    Case Else
                        bTryAgain = False
                        GoTo TryAgain
                End Select
            End If

            ' nRelMode picks the extra steps. At or above REL_MODE_LATCH, the unlatch inputs and
            ' the unlatch input mode are sent. From REL_MODE_LE up to below REL_MODE_LATCH, hours,
            ' minutes, seconds and tens of milliseconds are sent. Below REL_MODE_LE, nothing extra
            ' is sent and the dialogue goes straight to the y/n prompt.
            If relRelays(nRelayNum).nRelMode >= REL_MODE_LE Then
                If relRelays(nRelayNum).nRelMode >= REL_MODE_LATCH Then
                    'Inputs unlatch
                    nStep = nStep + 1
                    ' Same bank packing as for the latch inputs, but read from bInputsUnlatch.
                    For n = 0 To 2
                        'Input Bank
                        nBankBits = 0
                        sReply = ""
                        nValue = GetString(sReply, "(0-15): ")
                        If nValue < 0 Then
                            nReturn = 5
                            GoTo EndFunction
                        ElseIf nValue = 1 Then
                            nReturn = 3
                            GoTo EndFunction
                        End If
                        For nBit = 0 To 3
                            If relRelays(nRelayNum).bInputsUnlatch((4 * n) + nBit) = True Then
                                nBankBits = nBankBits + (2 ^ (nBit))
                            End If
                        Next nBit

                        nValue = SendString(VB.Format(nBankBits), True)
                        If nValue < 0 Then
                            nReturn = 6
                            GoTo EndFunction

                        ElseIf nValue > 0 Then
                            Select Case nValue
                                Case 1
                                    nReturn = 2
                                    GoTo EndFunction

                                Case 2
                                    nReturn = 3
                                    GoTo EndFunction

                                Case 3
                                    bTryAgain = False
                                    GoTo TryAgain

                                Case 4
                                    nReturn = 4
                                    GoTo EndFunction

                                Case Else
                                    bTryAgain = False
                                    GoTo TryAgain
                            End Select
                        End If

                        nValue = SendChar(ControlChars.Cr, False)
                        If nValue < 0 Then
                            nReturn = 2
                            GoTo EndFunction

                        ElseIf nValue > 0 Then
                            Select Case nValue
                                Case 1
                                    nReturn = 3
                                    GoTo EndFunction

                                Case 2
                                    bTryAgain = False
                                    GoTo TryAgain

                                Case 3
                                    nReturn = 4
                                    GoTo EndFunction

                                Case Else
                                    bTryAgain = False
                                    GoTo TryAgain
                            End Select
                        End If

                    Next n

                    'Input Mode Unlatch
                    nStep = nStep + 1
                    sReply = ""
                    nValue = GetString(sReply, "mode (0-15): ")
                    If nValue < 0 Then
                        nReturn = 5
                        GoTo EndFunction
                    ElseIf nValue = 1 Then
                        nReturn = 3
                        GoTo EndFunction
                    End If

                    ' The same raise-by-4 rule as for nInMode, applied to the unlatch input mode.
                    nMode = relRelays(nRelayNum).nInModeUnlatch
                    If nMode > 3 Then nMode = nMode + 4

                    nStep = nStep + 1
                    nValue = SendString(VB.Format(nMode), True)
                    If nValue < 0 Then
                        nReturn = 6
                        GoTo EndFunction

                    ElseIf nValue > 0 Then
                        Select Case nValue
                            Case 1
                                nReturn = 2
                                GoTo EndFunction

                            Case 2
                                nReturn = 3
                                GoTo EndFunction

                            Case 3
                                bTryAgain = False
                                GoTo TryAgain

                            Case 4
                                nReturn = 4
                                GoTo EndFunction

                            Case Else
                                bTryAgain = False
                                GoTo TryAgain
                        End Select
                    End If

                    nStep = nStep + 1
                    nValue = SendChar(ControlChars.Cr, False)
                    If nValue < 0 Then
                        nReturn = 2
                        GoTo EndFunction

                    ElseIf nValue > 0 Then
                        Select Case nValue
                            Case 1
                                nReturn = 3
                                GoTo EndFunction

                            Case 2
                                bTryAgain = False
                                GoTo TryAgain

                            Case 3
                                nReturn = 4
                                GoTo EndFunction

                            Case Else
                                bTryAgain = False
                                GoTo TryAgain
                        End Select
                    End If
                Else
                    'Hours
                    nStep = nStep + 1
                    sReply = ""
                    ' Time values are sent as stored, not one-based; nHours 2 is sent as "2".
                    nValue = GetString(sReply, "hours (0-45): ")
                    If nValue < 0 Then
                        nReturn = 5
                        GoTo EndFunction
                    ElseIf nValue = 1 Then
                        nReturn = 3
                        GoTo EndFunction
                    End If

                    nStep = nStep + 1
                    nValue = SendString(VB.Format(relRelays(nRelayNum).nHours), True)
                    If nValue < 0 Then
                        nReturn = 6
                        GoTo EndFunction

                    ElseIf nValue > 0 Then
                        Select Case nValue
                            Case 1
                                nReturn = 2
                                GoTo EndFunction

                            Case 2
                                nReturn = 3
                                GoTo EndFunction

                            Case 3
                                bTryAgain = False
                                GoTo TryAgain

                            Case 4
                                nReturn = 4
                                GoTo EndFunction

                            Case Else
                                bTryAgain = False
                                GoTo TryAgain
                        End Select
                    End If

                    nStep = nStep + 1
                    nValue = SendChar(ControlChars.Cr, False)
                    If nValue < 0 Then
                        nReturn = 2
                        GoTo EndFunction

                    ElseIf nValue > 0 Then
                        Select Case nValue
                            Case 1
                                nReturn = 3
                                GoTo EndFunction

                            Case 2
                                bTryAgain = False
                                GoTo TryAgain

                            Case 3
                                nReturn = 4
                                GoTo EndFunction

                            Case Else
                                bTryAgain = False
                                GoTo TryAgain
                        End Select
                    End If

                    'Minutes
                    nStep = nStep + 1
                    ' sReply is not cleared before this wait, so it still holds the text of the
                    ' hours exchange; the wait still ends only when the minutes prompt text shows
                    ' up in it.
                    nValue = GetString(sReply, "minutes (0-59): ")
                    If nValue < 0 Then
                        nReturn = 5
                        GoTo EndFunction
                    ElseIf nValue = 1 Then
                        nReturn = 3
                        GoTo EndFunction
                    End If

                    nStep = nStep + 1
                    nValue = SendString(VB.Format(relRelays(nRelayNum).nMins), True)
                    If nValue < 0 Then
                        nReturn = 6
                        GoTo EndFunction

                    ElseIf nValue > 0 Then
                        Select Case nValue
                            Case 1
                                nReturn = 2
                                GoTo EndFunction

                            Case 2
                                nReturn = 3
                                GoTo EndFunction

                            Case 3
                                bTryAgain = False
                                GoTo TryAgain

                            Case 4
                                nReturn = 4
                                GoTo EndFunction

                            Case Else
                                bTryAgain = False
                                GoTo TryAgain
                        End Select
                    End If

                    nStep = nStep + 1
                    nValue = SendChar(ControlChars.Cr, False)
                    If nValue < 0 Then
                        nReturn = 2
                        GoTo EndFunction

                    ElseIf nValue > 0 Then
                        Select Case nValue
                            Case 1
                                nReturn = 3
                                GoTo EndFunction

                            Case 2
                                bTryAgain = False
                                GoTo TryAgain

                            Case 3
                                nReturn = 4
                                GoTo EndFunction

                            Case Else
                                bTryAgain = False
                                GoTo TryAgain
                        End Select
                    End If

                    'Seconds
                    nStep = nStep + 1
                    sReply = ""
                    nValue = GetString(sReply, "seconds (0-59): ")
                    If nValue < 0 Then
                        nReturn = 5
                        GoTo EndFunction
                    ElseIf nValue = 1 Then
                        nReturn = 3
                        GoTo EndFunction
                    End If

                    nStep = nStep + 1
                    nValue = SendString(VB.Format(relRelays(nRelayNum).nSecs), True)
                    If nValue < 0 Then
                        nReturn = 6
                        GoTo EndFunction

                    ElseIf nValue > 0 Then
                        Select Case nValue
                            Case 1
                                nReturn = 2
                                GoTo EndFunction

                            Case 2
                                nReturn = 3
                                GoTo EndFunction

                            Case 3
                                bTryAgain = False
                                GoTo TryAgain

                            Case 4
                                nReturn = 4
                                GoTo EndFunction

                            Case Else
                                bTryAgain = False
                                GoTo TryAgain
                        End Select
                    End If

                    nStep = nStep + 1
                    nValue = SendChar(ControlChars.Cr, False)
                    If nValue < 0 Then
                        nReturn = 2
                        GoTo EndFunction

                    ElseIf nValue > 0 Then
                        Select Case nValue
                            Case 1
                                nReturn = 3
                                GoTo EndFunction

                            Case 2
                                bTryAgain = False
                                GoTo TryAgain

                            Case 3
                                nReturn = 4
                                GoTo EndFunction

                            Case Else
                                bTryAgain = False
                                GoTo TryAgain
                        End Select
                    End If

                    'Ms (x 10)
                    nStep = nStep + 1
                    sReply = ""
                    ' nMs holds hundredths of a second, matching the prompt's 0 to 99 in units of
                    ' 10 ms; a stored 3 s and 25 means 3.25 s and is sent as "3", then "25".
                    nValue = GetString(sReply, "milliseconds (x 10) (0-99): ")
                    If nValue < 0 Then
                        nReturn = 5
                        GoTo EndFunction
                    ElseIf nValue = 1 Then
                        nReturn = 3
                        GoTo EndFunction
                    End If

                    nStep = nStep + 1
                    nValue = SendString(VB.Format(relRelays(nRelayNum).nMs), True)
                    If nValue < 0 Then
                        nReturn = 6
                        GoTo EndFunction

                    ElseIf nValue > 0 Then
                        Select Case nValue
                            Case 1
                                nReturn = 2
                                GoTo EndFunction

                            Case 2
                                nReturn = 3
                                GoTo EndFunction

                            Case 3
                                bTryAgain = False
                                GoTo TryAgain

                            Case 4
                                nReturn = 4
                                GoTo EndFunction

                            Case Else
                                bTryAgain = False
                                GoTo TryAgain
                        End Select
                    End If

                    nStep = nStep + 1
                    nValue = SendChar(ControlChars.Cr, False)
                    If nValue < 0 Then
                        nReturn = 2
                        GoTo EndFunction

                    ElseIf nValue > 0 Then
                        Select Case nValue
                            Case 1
                                nReturn = 3
                                GoTo EndFunction

                            Case 2
                                bTryAgain = False
                                GoTo TryAgain

                            Case 3
                                nReturn = 4
                                GoTo EndFunction

                            Case Else
                                bTryAgain = False
                                GoTo TryAgain
                        End Select
                    End If

                End If
            End If

            'continue
            nStep = nStep + 1
            sReply = ""
            ' The final prompt is answered "y"; once that echo is seen, the loop ends and no later
            ' reply is read.
            nValue = GetString(sReply, "(y/n): ")
            If nValue < 0 Then
                nReturn = 5
                GoTo EndFunction
            ElseIf nValue = 1 Then
                nReturn = 3
                GoTo EndFunction
            End If

            nStep = nStep + 1
            nValue = SendString("y", True)
            If nValue < 0 Then
                nReturn = 6
                GoTo EndFunction

            ElseIf nValue > 0 Then
                Select Case nValue
                    Case 1
                        nReturn = 2
                        GoTo EndFunction

                    Case 2
                        nReturn = 3
                        GoTo EndFunction

                    Case 3
                        bTryAgain = False
                        GoTo TryAgain

                    Case 4
                        nReturn = 4
                        GoTo EndFunction

                    Case Else
                        bTryAgain = False
                        GoTo TryAgain
                End Select
            End If
            ' Reached only when every step in the pass succeeded; any failure has already left
            ' through EndFunction or restarted at TryAgain.
            Exit Do

        Loop

        nReturn = 0							 'OK
        txtStatus.Text = "pREX successfully programmed."
        GoTo EndFunction

' Runtime errors still pass through EndFunction, so a port this call opened is closed even when a
' step raises.
ErrHandler:									             'Error during Function execution
        GoTo EndFunction

EndFunction:								             'Exit Function procedure
        ' Closes the port only when OpenSerPort opened it here, so a caller that had the port open
        ' keeps it open.
        If bDoNotOpenClosePort = False Then
            nValue = CloseSerPort
        End If
        Return nReturn
    End Function
    ''' <summary>
    ''' Resets one relay's stored settings: lCntr becomes 0, UpdateTime is called, the mode becomes
    ''' momentary and both input logic modes become OR. nHours, nMins, nSecs, nMs and bPCControl are
    ''' left unchanged. It has no As type, so it returns an Object holding 0 when done or -1 if an
    ''' error was raised.
    ''' </summary>
    Private Function ClearRelay(ByVal nRelayNum As Short)

        On Error GoTo ErrHandler

        Dim n As Integer

        ClearRelay = -1

        relRelays(nRelayNum).lCntr = 0
        relRelays(nRelayNum).UpdateTime()
        relRelays(nRelayNum).nRelMode = REL_MODE_MOM
        relRelays(nRelayNum).nInMode = IN_MODE_OR
        relRelays(nRelayNum).nInModeUnlatch = IN_MODE_OR

        ' Indices 0 to 11 are the twelve inputs that ProgramRelay packs into three banks, cleared
        ' in both the latch and the unlatch sets.
        For n = 0 To 11
            relRelays(nRelayNum).bInputs(n) = False
            relRelays(nRelayNum).bInputsUnlatch(n) = False
        Next n

        ' The form is redrawn only when the cleared relay is the one selected in cboRelNum; other
        ' relays show their new values when they are next selected.
        If cboRelNum.SelectedIndex = nRelayNum Then
            ChangeRelayNum(nRelayNum)
        End If

        ClearRelay = 0							             'OK
        GoTo EndFunction

ErrHandler:									             'Error during Function execution
        GoTo EndFunction

EndFunction:								             'Exit Function procedure
    End Function
    ''' <summary>
    ''' Loads the on or off picture for input nInputNum (one-based) and records the state in
    ''' bInputIsOn(nInputNum - 1), which ChangeRelayNum compares against so that it reloads only the
    ''' pictures that changed. It writes the shared field sImgFile.
    ''' </summary>
    Private Sub ChangeInputImage(ByRef nInputNum As Short, ByRef bInputOn As Boolean)
        'changes a single input picture to a graphic on or off based on the input state

        On Error GoTo ErrHandler

        'nInputNum is a number between one and twelve

        'Change the name of the file to be read in based on the input state
        If bInputOn = True Then
            ' For example, input 3 turned on loads the file sImgDir & "Input3_On.gif" into
            ' imgInput3.
            sImgFile = (sImgDir & "Input" & VB.Format(nInputNum) & "_On.gif")
            bInputIsOn(nInputNum - 1) = True					'store input state
        Else
            sImgFile = (sImgDir & "Input" & VB.Format(nInputNum) & "_Off.gif")
            bInputIsOn(nInputNum - 1) = False					'store input state
        End If

        ' Only numbers 1 to 12 match a Case and pick a picture box; Bitmap.FromFile throws if the
        ' file is missing, which sends control to ErrHandler.
        Select Case nInputNum

            Case 1
                imgInput1.Image = System.Drawing.Bitmap.FromFile(sImgFile) 'set bitmap
            Case 2
                imgInput2.Image = System.Drawing.Bitmap.FromFile(sImgFile) 'set bitmap
            Case 3
                imgInput3.Image = System.Drawing.Bitmap.FromFile(sImgFile) 'set bitmap
            Case 4
                imgInput4.Image = System.Drawing.Bitmap.FromFile(sImgFile) 'set bitmap
            Case 5
                imgInput5.Image = System.Drawing.Bitmap.FromFile(sImgFile) 'set bitmap
            Case 6
                imgInput6.Image = System.Drawing.Bitmap.FromFile(sImgFile) 'set bitmap
            Case 7
                imgInput7.Image = System.Drawing.Bitmap.FromFile(sImgFile) 'set bitmap
            Case 8
                imgInput8.Image = System.Drawing.Bitmap.FromFile(sImgFile) 'set bitmap
            Case 9
                imgInput9.Image = System.Drawing.Bitmap.FromFile(sImgFile) 'set bitmap
            Case 10
                imgInput10.Image = System.Drawing.Bitmap.FromFile(sImgFile) 'set bitmap
            Case 11
                imgInput11.Image = System.Drawing.Bitmap.FromFile(sImgFile) 'set bitmap
            Case 12
                imgInput12.Image = System.Drawing.Bitmap.FromFile(sImgFile) 'set bitmap

        End Select

        GoTo EndSub

ErrHandler:									        'Error during Sub execution
        GoTo EndSub

EndSub:										        'Exit Sub procedure
    End Sub
    ''' <summary>
    ''' Copies relRelays(nRelayNum) into the form controls: the relay picture, the mode, the input
    ''' pictures, the input mode, the time trackbars and labels, and the PC control state. Any error
    ''' jumps to EndSub and skips the remaining steps. The picture name is one-based, so index 0
    ''' loads "Relay1.gif".
    ''' </summary>
    Private Sub ChangeRelayNum(ByVal nRelayNum As Short)
        On Error GoTo ErrHandler

        Dim n As Short

        sImgFile = (sImgDir & "Relay" & (nRelayNum + 1) & ".gif")
        imgRelay.Image = System.Drawing.Bitmap.FromFile(sImgFile)

        'Relay Mode
        If cboRelMode.SelectedIndex <> relRelays(nRelayNum).nRelMode Then
            ' The combo box and ChangeRelayMode are updated only when the stored mode differs from
            ' what the combo box already shows.
            cboRelMode.SelectedIndex = relRelays(nRelayNum).nRelMode
            ChangeRelayMode(relRelays(nRelayNum).nRelMode)
        End If

        'Inputs
        For n = 0 To 12

            ' For a latch relay, bIsAtUnlatch decides which input set is shown. False shows
            ' bInputs and checks rbLatch, and True shows bInputsUnlatch and checks rbUnlatch. A
            ' picture is reloaded only when the stored state differs from bInputIsOn, and the
            ' array is then set to match.
            If relRelays(nRelayNum).nRelMode = REL_MODE_LATCH Then
                'do for latch and unlatch
                If relRelays(nRelayNum).bIsAtUnlatch = False Then

                    If relRelays(nRelayNum).bInputs(n) <> bInputIsOn(n) Then
                        ChangeInputImage(n + 1, relRelays(nRelayNum).bInputs(n))
                    End If
                    bInputIsOn(n) = relRelays(nRelayNum).bInputs(n)
                    rbUnlatch.Checked = False
                    rbLatch.Checked = True

                Else

                    If relRelays(nRelayNum).bInputsUnlatch(n) <> bInputIsOn(n) Then
                        ChangeInputImage(n + 1, relRelays(nRelayNum).bInputsUnlatch(n))
                    End If
                    bInputIsOn(n) = relRelays(nRelayNum).bInputsUnlatch(n)
                    rbLatch.Checked = False
                    rbUnlatch.Checked = True

                End If
            Else

                ' Relays in any other mode always show the latch set bInputs.
                If relRelays(nRelayNum).bInputs(n) <> bInputIsOn(n) Then
                    ChangeInputImage(n + 1, relRelays(nRelayNum).bInputs(n))
                End If
                bInputIsOn(n) = relRelays(nRelayNum).bInputs(n)

            End If
        Next n

        'Input Mode
        If relRelays(nRelayNum).nRelMode = REL_MODE_LATCH Then
            'unlatch/latch mode
            If relRelays(nRelayNum).bIsAtUnlatch = False Then
                ' The input mode follows the same choice: nInMode unless a latch relay is showing
                ' its unlatch side, in which case nInModeUnlatch is used. The picture is reloaded
                ' only when the combo box index differs.
                If relRelays(nRelayNum).nInMode <> cboInputMode.SelectedIndex Then
                    cboInputMode.SelectedIndex = relRelays(nRelayNum).nInMode
                    ChangeInputMode(relRelays(nRelayNum).nInMode)
                End If
            Else
                If relRelays(nRelayNum).nInModeUnlatch <> cboInputMode.SelectedIndex Then
                    cboInputMode.SelectedIndex = relRelays(nRelayNum).nInModeUnlatch
                    ChangeInputMode(relRelays(nRelayNum).nInModeUnlatch)
                End If
            End If
        Else
            If relRelays(nRelayNum).nInMode <> cboInputMode.SelectedIndex Then
                cboInputMode.SelectedIndex = relRelays(nRelayNum).nInMode
                ChangeInputMode(relRelays(nRelayNum).nInMode)
            End If
        End If

        'Hours
        trbHrs.Value = relRelays(nRelayNum).nHours
        'Minutes
        trbMins.Value = relRelays(nRelayNum).nMins
        'Seconds
        trbSecs.Value = relRelays(nRelayNum).nSecs * 100 + relRelays(nRelayNum).nMs

        'Now change the time lables
        ChangeHrs(relRelays(nRelayNum).nHours)
        ChangeMins(relRelays(nRelayNum).nMins)
        ' trbSecs above holds nSecs * 100 + nMs, so 12 s and 34 hundredths set it to 1234, and
        ' ChangeSecs shows "12.34".
        ChangeSecs(relRelays(nRelayNum).nSecs, relRelays(nRelayNum).nMs)

        'PC Control
        If relRelays(nRelayNum).bPCControl = True Then
            ' The moment and latch buttons are enabled only while the relay is under PC control.
            chkPCControl.CheckState = System.Windows.Forms.CheckState.Checked
            btnMoment.Enabled = True
            btnLatch.Enabled = True
        Else
            chkPCControl.CheckState = System.Windows.Forms.CheckState.Unchecked
            btnMoment.Enabled = False
            btnLatch.Enabled = False
        End If

        GoTo EndSub

ErrHandler:
        GoTo EndSub

EndSub:
    End Sub
    ''' <summary>
    ''' Enables the time controls when shRelayMode is at least REL_MODE_LE and is not exactly
    ''' REL_MODE_LATCH; otherwise it disables them. It writes bIsAtUnlatch for the relay selected in
    ''' cboRelNum rather than for a relay passed in, so cboRelNum must already point at the relay on
    ''' display.
    ''' </summary>
    Private Sub ChangeRelayMode(ByRef shRelayMode As Short)

        On Error GoTo ErrHandler

        If shRelayMode < REL_MODE_LE Or shRelayMode = REL_MODE_LATCH Then
            'time delay or unlatch mode is not valid
            fraTime.Enabled = False
            'Hours
            trbHrs.Enabled = False
            txtHrs.Enabled = False
            lblHrs.Enabled = False
            lblSliHrs.Enabled = False
            'Minutes
            trbMins.Enabled = False
            txtMins.Enabled = False
            lblMins.Enabled = False
            lblSliMins.Enabled = False
            'Seconds
            trbSecs.Enabled = False
            txtSecs.Enabled = False
            lblSecs.Enabled = False
            lblSliSecs.Enabled = False
            ' Latch mode enables the latch and unlatch buttons and checks rbLatch without changing
            ' bIsAtUnlatch. Every other mode resets bIsAtUnlatch to False, so a relay that leaves
            ' latch mode goes back to showing its latch input set.
            If shRelayMode = REL_MODE_LATCH Then
                rbLatch.Enabled = True
                rbUnlatch.Enabled = True
                rbLatch.Checked = True
            Else
                rbLatch.Enabled = False
                rbUnlatch.Enabled = False
                relRelays(cboRelNum.SelectedIndex).bIsAtUnlatch = False
            End If
        Else
            ' This branch is taken when the mode needs a time; the latch buttons are disabled here
            ' as well, and bIsAtUnlatch is reset to False.
            fraTime.Enabled = True
            'Hours
            trbHrs.Enabled = True
            txtHrs.Enabled = True
            lblHrs.Enabled = True
            lblSliHrs.Enabled = True
            'Minutes
            trbMins.Enabled = True
            txtMins.Enabled = True
            lblMins.Enabled = True
            lblSliMins.Enabled = True
            'Seconds
            trbSecs.Enabled = True
            txtSecs.Enabled = True
            lblSecs.Enabled = True
            lblSliSecs.Enabled = True
            rbLatch.Enabled = False
            rbUnlatch.Enabled = False
            relRelays(cboRelNum.SelectedIndex).bIsAtUnlatch = False
        End If

        GoTo EndSub

ErrHandler:
        GoTo EndSub

EndSub:
    End Sub
    ''' <summary>
    ''' Turns an input logic mode into the name part of the gate picture to load, for example "NAND"
    ''' for IN_MODE_NAND. A value that matches none of the eight constants shows the OR picture.
    ''' </summary>
    Private Sub ChangeInputMode(ByRef shInputMode As Short)
        On Error GoTo ErrHandler

        Dim sImgName As String

        Select Case shInputMode
            Case IN_MODE_OR
                sImgName = "OR"
            Case IN_MODE_AND
                sImgName = "AND"
            Case IN_MODE_XOR
                sImgName = "XOR"
            Case IN_MODE_IL
                sImgName = "IL"
            Case IN_MODE_NOR
                sImgName = "NOR"
            Case IN_MODE_NAND
                sImgName = "NAND"
            Case IN_MODE_NXOR
                sImgName = "NXOR"
            Case IN_MODE_NIL
                sImgName = "NIL"
            Case Else
                sImgName = "OR"
        End Select

        ' The file name is built from sImgDir, a fixed prefix, the name part and "_small.gif", and
        ' it is stored in the shared sImgFile.
        sImgFile = (sImgDir & "pRex" & sImgName & "_small.gif")

        imgLogicGate.Image = System.Drawing.Bitmap.FromFile(sImgFile)

        GoTo EndSub

ErrHandler:
        GoTo EndSub

EndSub:
    End Sub
    Private Sub ChangeHrs(ByRef nHours As Short)

        On Error GoTo ErrHandler

        ' Only the text box is written; the trackbar is set by the caller.
        txtHrs.Text = VB.Format(nHours)
        GoTo EndSub

ErrHandler:
        GoTo EndSub

EndSub:
    End Sub
    Private Sub ChangeMins(ByRef nMins As Short)

        On Error GoTo ErrHandler

        txtMins.Text = VB.Format(nMins)

        GoTo EndSub

ErrHandler:
        GoTo EndSub

EndSub:
    End Sub
    Private Sub ChangeSecs(ByRef nSecs As Short, ByRef nMs As Short)

        On Error GoTo ErrHandler

        ' The "00" format pads the hundredths to two digits: nSecs 7 with nMs 5 gives "7.05", and
        ' with nMs 50 it gives "7.50".
        txtSecs.Text = VB.Format(nSecs) & "." & VB.Format(nMs, "00")

        GoTo EndSub

ErrHandler:
        GoTo EndSub

EndSub:
    End Sub
    ''' <summary>
    ''' Returns 1 when this call opened the port and 0 when it was already open; ProgramRelay uses
    ''' that difference to decide whether to close it afterwards. Returns -1 when opening raised an
    ''' error, after setting the status text.
    ''' </summary>
    Private Function OpenSerPort() As Integer

        On Error GoTo ErrHandler

        OpenSerPort = -1
        If comSerPort.PortOpen = False Then
            comSerPort.PortOpen = True
            OpenSerPort = 1								'OK
        Else
            OpenSerPort = 0								'Port was already open
        End If
        GoTo EndFunction

ErrHandler:
        'Error during Function execution
        txtStatus.Text = ("Another program is using the serial port. Cannot communicate with pRex until the program closes.")
        GoTo EndFunction

EndFunction:

    End Function
    ''' <summary>
    ''' Returns 1 when this call closed the port, 0 when it was already closed, and -1 if closing
    ''' raised an error; the status text is left unchanged.
    ''' </summary>
    Private Function CloseSerPort() As Integer

        On Error GoTo ErrHandler

        CloseSerPort = -1
        If comSerPort.PortOpen = True Then
            comSerPort.PortOpen = False
            CloseSerPort = 1							'OK
        Else
            CloseSerPort = 0							'Port was already Closed
        End If
        GoTo EndFunction

ErrHandler:	 								            'Error during Function execution
        GoTo EndFunction

EndFunction:

    End Function
    Private Function GetString(ByRef sRcBuffer As String, ByVal sWaitString As String) As Integer
        'Waits for a string to be read in from the serial port. Returns when all
        'of the characters in sWaitString are received or if no characters are received
        'for 3 seconds. The received string is returned in sRcBuffer
	
        On Error GoTo ErrHandler

        ' Returns 0 when sWaitString was found, 1 on timeout, and -1 if an error was raised.
        ' Received text is appended to sRcBuffer, so callers clear it when they want a fresh
        ' match.
        GetString = -1

        'get data from PIC
        nTimer = 0
	
        'setup timeout timer
        tmrTimer.Enabled = True
        ' nTimer is set to 0 only once, before the loop, so READ_TIMEOUT limits the whole wait.
        ' InStr returns the one-based position of sWaitString or 0, and Option Strict Off lets
        ' that number be Or'ed with the Boolean, so any nonzero position ends the loop.
        Do

            ' Each pass reads at most one character before yielding, so a long reply takes several
            ' passes.
            If RcvCount > 0 Then 'look for received characters
                sRcBuffer = sRcBuffer & ReadRcvBuffer()
            End If

            ' DoEvents lets queued form events, including timer ticks, run while this loop polls;
            ' without it the loop would hold the UI thread and no tick could be processed.
            System.Windows.Forms.Application.DoEvents()
        Loop Until (InStr(sRcBuffer, sWaitString) Or nTimer > READ_TIMEOUT)
	
        tmrTimer.Enabled = False
	
        ' If the match and the timeout happen in the same pass, the timeout wins and 1 is
        ' returned.
        If nTimer > READ_TIMEOUT Then
            'timed out waiting for string to be returned
            GetString = 1
            GoTo EndFunction
        End If
	
        GetString = 0

        GoTo EndFunction

ErrHandler:	                        'Error during Function execution
        txtStatus.Text = ("Unexpected error receiving data from the pRex (GetString). Please try again.")
        GoTo EndFunction

EndFunction:
    End Function
    ''' <summary>
    ''' Sends sTxString one character at a time through SendChar and stops at the first character
    ''' that fails, so the rest of the string is not sent. SendChar's -1, 1, 2 and 3 become 1, 2, 3
    ''' and 4, and any other nonzero code becomes 5. Returns 0 when every character was sent (an
    ''' empty string sends nothing and returns 0) and -1 if an error was raised here.
    ''' </summary>
    Private Function SendString(ByVal sTxString As String, ByVal bGetAck As Boolean) As Integer
        On Error GoTo ErrHandler

        Dim i As Integer
        Dim nValue As Integer

        SendString = -1

        'Send out string to PIC
        For i = 0 To sTxString.Length - 1
            ' With bGetAck, each character waits for its own echo before the next one goes, so
            ' "12" is sent as "1", echo, "2", echo.
            nValue = SendChar(sTxString.Chars(i), bGetAck)
            If nValue < 0 Then
                SendString = 1
                GoTo EndFunction
            ElseIf nValue > 0 Then
                Select Case nValue
                    Case 1
                        SendString = 2                          'received a 
                        GoTo EndFunction                        'carriage return

                    Case 2
                        SendString = 3
                        GoTo EndFunction

                    Case 3
                        SendString = 4
                        GoTo EndFunction

                    Case Else
                        SendString = 5
                        GoTo EndFunction
                End Select
            End If


        Next i

        SendString = 0 								            'string was sent

        GoTo EndFunction

ErrHandler:	 								            'Error during Function execution
        txtStatus.Text = "Unexpected error sending data to the pRex (SendString). Please try again."
        GoTo EndFunction

EndFunction:
    End Function
    ''' <summary>
    ''' Writes one character to the port. With bGetAck it then waits, as GetString does, until the
    ''' unit's echo of that character comes out of the receive buffer, passing over any other text
    ''' that comes first. Returns 0 when sent (and echoed), 1 when the echo did not come within
    ''' ACK_TIMEOUT ticks, and -1 if an error was raised, after setting the status text.
    ''' </summary>
    Private Function SendChar(ByVal cTxChar As Char, ByVal bGetAck As Boolean) As Integer
        On Error GoTo ErrHandler

        ' This stays -1 only if writing to comSerPort.Output raises.
        SendChar = -1
        comSerPort.Output = CStr(cTxChar)
        ' Set right after the write, so a call without bGetAck returns 0 without reading anything.
        SendChar = 0
        If bGetAck = False Then GoTo EndFunction

        nTimer = 0
        tmrTimer.Enabled = True
        Do
            If RcvCount > 0 Then
                ' Each pass takes one character from the buffer; characters that do not match are
                ' dropped for good and are not seen by a later GetString.
                If ReadRcvBuffer() = cTxChar Then Exit Do
            End If
            System.Windows.Forms.Application.DoEvents()
        Loop Until nTimer > ACK_TIMEOUT
        tmrTimer.Enabled = False
        ' Leaving through Exit Do keeps nTimer at or below ACK_TIMEOUT, so the result stays 0.
        If nTimer > ACK_TIMEOUT Then
            'timed out waiting for the echo
            SendChar = 1
        End If
        GoTo EndFunction

ErrHandler:	 								            'Error during Function execution
        txtStatus.Text = "Unexpected error sending data to the pRex (SendChar). Please try again."
        GoTo EndFunction

EndFunction:
    End Function

    ''' <summary>
    ''' Reads from a ring buffer of RCV_BUFFER_SIZE slots that is empty whenever the read and write
    ''' pointers are equal. Callers check RcvCount &gt; 0 before calling, so this keeps RcvCount in
    ''' step with the pointers.
    ''' </summary>
    Private Function ReadRcvBuffer() As Char

        On Error GoTo ErrHandler

        'reads in one byte from the recieve buffer
        'checks for empty buffer, then reads in one character
        'and increments the rcv read pointer

        ReadRcvBuffer = ""

        If RcvRdPointer <> RcvWrPointer Then

            ReadRcvBuffer = RcvBuffer(RcvRdPointer)
            ' Mod wraps the read pointer: after reading slot RCV_BUFFER_SIZE - 1, the next read
            ' comes from slot 0.
            RcvRdPointer = (RcvRdPointer + 1) Mod RCV_BUFFER_SIZE
            RcvCount = RcvCount - 1							                'decrement character counter

        End If

        GoTo EndFunction

ErrHandler:									                            'Error during Function execution

        GoTo EndFunction

EndFunction:
    End Function

End Class
