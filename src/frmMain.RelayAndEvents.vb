Option Strict Off
Option Explicit On 
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

    ' relay structure
    Private Structure Relay
        Public bInputs() As Boolean
        Public bInputsUnlatch() As Boolean
        Public bIsAtUnlatch As Boolean
        Public bPCControl As Boolean
        Public bRelayClosed As Boolean
        Public nRelMode As Integer
        Public nInMode As Integer
        Public nInModeUnlatch As Integer
        Public lCntr As Long
        Public nHours As Integer
        Public nMins As Integer
        Public nSecs As Integer
        Public nMs As Integer

        ''' <summary>
        ''' ReDim to numInputs makes numInputs + 1 elements, indices 0 to numInputs, and the loop
        ''' clears every one.
        ''' </summary>
        Public Sub New(ByVal numInputs As Integer)

            ' A Short counter limits numInputs to 32767.
            Dim i As Short

            ReDim bInputs(numInputs)
            ReDim bInputsUnlatch(numInputs)

            For i = 0 To numInputs
                bInputs(i) = False
                bInputsUnlatch(i) = False
            Next

            bPCControl = False
            bIsAtUnlatch = False
            bRelayClosed = False
            nRelMode = 0
            nInMode = 0
            nInModeUnlatch = 0
            lCntr = 0
            nHours = 0
            nMins = 0
            nSecs = 0
            nMs = 0

        End Sub

        Public Sub UpdateCntr()

            ' lCntr counts hundredths of a second: 1 h is 360000, 1 min is 6000, 1 s is 100.
            ' Example: 1 h 2 min 3.45 s gives 360000 + 12000 + 300 + 45 = 372345.
            lCntr = (nHours * 360000L) + (nMins * 6000L) + (nSecs * 100L) + nMs

        End Sub

        Public Sub UpdateTime()

            ' This is the inverse of UpdateCntr, and Fix truncates each step. Example: 372345
            ' gives 1 h with 12345 left, then 2 min with 345 left, then 3 s and nMs 45.
            nHours = Fix(lCntr / 360000)
            Dim elapsed As Long = lCntr - (nHours * 360000L)
            nMins = Fix(elapsed / 6000)
            elapsed = elapsed - (nMins * 6000L)
            nSecs = Fix(elapsed / 100)
            nMs = elapsed - (nSecs * 100L)

        End Sub

    End Structure

    Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As IntPtr
        Dim bInheritHandle As Integer
    End Structure

    Private Sub rbLatch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbLatch.CheckedChanged

        ' Any error, such as no relay selected (SelectedIndex -1), ends the handler silently.
        On Error GoTo ErrorHandler

        ' Latched and unlatched states keep separate input modes in nInMode and nInModeUnlatch.
        If rbLatch.Checked = True Then

            'mark latched state
            relRelays(cboRelNum.SelectedIndex).bIsAtUnlatch = False

            'change relay mode and input states 
            ChangeRelayNum(cboRelNum.SelectedIndex)

            'copy over the input mode array 
            cboInputMode.SelectedIndex = relRelays(cboRelNum.SelectedIndex).nInMode

            'input mode is passed byref and written back to the structure
            ChangeInputMode(relRelays(cboRelNum.SelectedIndex).nInMode)

        Else

            'mark unlatched state
            relRelays(cboRelNum.SelectedIndex).bIsAtUnlatch = True

            'change relay mode and input states 
            ChangeRelayNum(cboRelNum.SelectedIndex)

            'copy over the input mode array 
            cboInputMode.SelectedIndex = relRelays(cboRelNum.SelectedIndex).nInModeUnlatch

            'input mode is passed byref and written back to the structure
            ChangeInputMode(relRelays(cboRelNum.SelectedIndex).nInModeUnlatch)

        End If

        Exit Sub

ErrorHandler:
        Exit Sub

    End Sub

    Private Sub txtHrs_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHrs.KeyPress

        ' Hours are clamped to 0..45, minutes to 59 and seconds to 59.99, so the largest counter
        ' is 16200000 + 354000 + 5999 = 16559999 hundredths.
        On Error GoTo ErrorHandler

        ' text box entry needs to be an integer value within range
        If e.KeyChar < "0" Or e.KeyChar > "9" Then

            ' numeric, backspace, or return keys are ok
            If e.KeyChar <> ControlChars.Back And e.KeyChar <> ControlChars.Cr And e.KeyChar <> Chr(127) Then

                ' Handled rejects the key so it never reaches the text box. The GoTo only leaves
                ' the handler.
                e.Handled = True

                GoTo ErrorHandler

            End If

            ' check for enter/return key
            If e.KeyChar = ControlChars.Cr Then

                ' check for valid value
                If txtHrs.Text = "" Or Val(txtHrs.Text) < 0 Then

                    ' set to min val
                    txtHrs.Text = "0"

                ElseIf Val(txtHrs.Text) > 45 Then

                    ' set to max val
                    txtHrs.Text = "45"

                End If

                ' copy txtbox value to structure
                relRelays(cboRelNum.SelectedIndex).nHours = Val(txtHrs.Text)

                ' updates the internal time counter
                relRelays(cboRelNum.SelectedIndex).UpdateCntr()

                ' The structure and counter are written before the track bar. If the value lies
                ' outside the track bar's range and throws, the relay time is already stored.
                trbHrs.Value = Val(txtHrs.Text)

                ' Marking Enter as handled stops the text box from processing it after the value
                ' is committed.
                e.Handled = True

            End If

        End If

        Exit Sub

ErrorHandler:
        Exit Sub

    End Sub

    Private Sub comSerPort_OnComm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comSerPort.OnComm

        On Error GoTo ErrorHandler

        Dim StrBuff As String
        Dim iLoop As Integer

        ' dont overflow the buffer, just drop the data
        If comSerPort.InBufferCount <= 0 Then Exit Sub
        ' Equal pointers mean the buffer is empty, so when the next write slot would reach the
        ' read pointer the incoming data is dropped.
        If (RcvWrPointer + 1) Mod RCV_BUFFER_SIZE = RcvRdPointer Then Exit Sub

        ' data is waiting                                   
        StrBuff = CStr(comSerPort.InputData)

        ' set up loop to read all characters
        For iLoop = 0 To StrBuff.Length - 1

            ' a full buffer drops the rest of the burst
            If (RcvWrPointer + 1) Mod RCV_BUFFER_SIZE = RcvRdPointer Then Exit For
            ' copy each received character into the ring buffer
            RcvBuffer(RcvWrPointer) = StrBuff.Chars(iLoop)
            ' RcvBuffer must hold at least 1024 chars, because the write pointer wraps from 1023
            ' back to 0.
            RcvWrPointer = (RcvWrPointer + 1) Mod RCV_BUFFER_SIZE
            RcvCount = RcvCount + 1

        Next

ErrorHandler:
        Exit Sub

    End Sub

    Private Sub txtHrs_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHrs.LostFocus

        On Error GoTo ErrorHandler

        ' check for valid value
        If txtHrs.Text = "" Or Val(txtHrs.Text) < 0 Then

            ' set to min val
            txtHrs.Text = "0"

        ElseIf Val(txtHrs.Text) > 45 Then

            ' set to max val
            txtHrs.Text = "45"

        End If

        ' copy txtbox value to structure
        relRelays(cboRelNum.SelectedIndex).nHours = Val(txtHrs.Text)

        ' updates the internal time counter
        relRelays(cboRelNum.SelectedIndex).UpdateCntr()

        trbHrs.Value = Val(txtHrs.Text)

ErrorHandler:
        Exit Sub

    End Sub

    Private Sub txtMins_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMins.KeyPress

        On Error GoTo ErrorHandler

        ' text box entry needs to be an integer value within range
        If e.KeyChar < "0" Or e.KeyChar > "9" Then

            ' numeric, backspace, or return keys are only ok
            If e.KeyChar <> ControlChars.Back And e.KeyChar <> ControlChars.Cr And e.KeyChar <> Chr(127) Then

                e.Handled = True

                GoTo ErrorHandler

            End If

            ' check for enter/return key
            If e.KeyChar = ControlChars.Cr Then

                ' check for valid value
                If txtMins.Text = "" Or Val(txtMins.Text) < 0 Then

                    ' set to min val
                    txtMins.Text = "0"

                ElseIf Val(txtMins.Text) > 59 Then

                    ' set to max val
                    txtMins.Text = "59"

                End If

                ' copy txtbox value to structure
                relRelays(cboRelNum.SelectedIndex).nMins = Val(txtMins.Text)

                ' updates the internal time counter
                relRelays(cboRelNum.SelectedIndex).UpdateCntr()

                trbMins.Value = Val(txtMins.Text)

                e.Handled = True

            End If

        End If

ErrorHandler:
        Exit Sub

    End Sub

    Private Sub txtMins_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMins.LostFocus


        On Error GoTo ErrorHandler

        ' check for valid value
        If txtMins.Text = "" Or Val(txtMins.Text) < 0 Then

            ' set to min val
            txtMins.Text = "0"

        ElseIf Val(txtMins.Text) > 59 Then

            ' set to max val
            txtMins.Text = "59"

        End If

        ' copy txtbox value to structure
        relRelays(cboRelNum.SelectedIndex).nMins = Val(txtMins.Text)

        ' updates the internal time counter
        relRelays(cboRelNum.SelectedIndex).UpdateCntr()

        trbMins.Value = Val(txtMins.Text)

ErrorHandler:
        Exit Sub

    End Sub

    Private Sub txtSecs_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSecs.KeyPress

        ' Mod 1 keeps the fractional part after the text is rounded to two decimals. For
        ' 12.34, nSecs is 12 and nMs is 34. The conversion to Integer rounds, so a product
        ' slightly below 34 still stores 34.
        On Error GoTo ErrorHandler

        ' text box entry needs to be a real number value within range
        If e.KeyChar < "0" Or e.KeyChar > "9" Then

            ' numeric, period, backspace, or return keys are only ok
            If e.KeyChar <> ControlChars.Back And e.KeyChar <> ControlChars.Cr And e.KeyChar <> Chr(127) And e.KeyChar <> "." Then

                e.Handled = True

                GoTo ErrorHandler

            End If

            ' check for enter/return key
            If e.KeyChar = ControlChars.Cr Then

                ' check for valid value
                If txtSecs.Text = "" Or Val(txtSecs.Text) < 0 Then

                    ' set to min val
                    txtSecs.Text = "0.00"

                ElseIf Val(txtSecs.Text) > 59.99 Then

                    ' set to max val
                    txtSecs.Text = "59.99"

                End If

                ' formats it with 2 decimal places
                txtSecs.Text = Val(txtSecs.Text).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)

                ' copy txtbox value to structure
                relRelays(cboRelNum.SelectedIndex).nSecs = Fix(Val(txtSecs.Text))
                ' hundredths of a second
                relRelays(cboRelNum.SelectedIndex).nMs = (Val(txtSecs.Text) Mod 1) * 100.0

                ' updates the internal time counter
                relRelays(cboRelNum.SelectedIndex).UpdateCntr()

                ' The seconds track bar counts hundredths, so 12.34 s sets it to 1234.
                trbSecs.Value = CInt(Val(txtSecs.Text) * 100)

                e.Handled = True

            ElseIf e.KeyChar = "." Then

                ' check for second decimal point
                If InStr(txtSecs.Text, ".") Then

                    ' InStr returns 0 when the text has no '.', so only a second decimal point is
                    ' rejected.
                    e.Handled = True

                End If

            End If

        End If

ErrorHandler:
        Exit Sub

    End Sub

    Private Sub txtSecs_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSecs.LostFocus

        On Error GoTo ErrorHandler

        ' check for valid value
        If txtSecs.Text = "" Or Val(txtSecs.Text) < 0 Then

            ' set to min val
            txtSecs.Text = "0.00"

        ElseIf Val(txtSecs.Text) > 59.99 Then

            ' set to max val
            txtSecs.Text = "59.99"

        End If

        ' formats it with 2 decimal places
        txtSecs.Text = Val(txtSecs.Text).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)

        ' copy txtbox value to structure
        relRelays(cboRelNum.SelectedIndex).nSecs = Fix(Val(txtSecs.Text))
        ' hundredths of a second
        relRelays(cboRelNum.SelectedIndex).nMs = (Val(txtSecs.Text) Mod 1) * 100.0

        ' updates the internal time counter
        relRelays(cboRelNum.SelectedIndex).UpdateCntr()

        trbSecs.Value = CInt(Val(txtSecs.Text) * 100)

ErrorHandler:
        Exit Sub

    End Sub

    Private Sub frmMain_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        On Error GoTo ErrorHandler

        Dim sLastOpenFile As String
        Dim dlgSaver As New dlgSave
        Dim retVal As DialogResult

        ' Dismissing this prompt, or choosing its cancel option, keeps the form open. Choosing the
        ' no option closes it without saving.
        retVal = dlgSaver.ShowDialog(Me)

        If retVal = DialogResult.OK Then

            If dlgSaver.rbYes.Checked Then

                Dim sKeyName As String
                Dim nReturn As Integer

                sKeyName = "Software" & "\\" & "SolleZo" & "\\" & "pRex Configuration Manager" & "\\" & "1" & "." & "0"
                ' Open the key in CURRENT_USER
                Dim rkRegKey As RegistryKey = Registry.CurrentUser.OpenSubKey(sKeyName, False)

                ' Make sure the key is valid
                If Not rkRegKey Is Nothing Then
                    ' Read the value of the last file 
                    sLastOpenFile = rkRegKey.GetValue("Last File", "")

                    ' Close the key
                    rkRegKey.Close()
                End If

                ' Once saved, the file is overwritten at the path read from "Last File". Otherwise
                ' the user picks a path, and backing out of that picker still lets the form close
                ' unsaved.
                If bIsFileSaved = True Then

                    ' we can just overwrite the file - has already been saved once
                    nReturn = SavePrexFile(sLastOpenFile)

                Else

                    Dim dlgFileSaver As New SaveFileDialog

                    dlgFileSaver.Filter = "pRex Config files (*.csv)|*.csv|All files (*.*)|*.*"
                    dlgFileSaver.FilterIndex = 1
                    dlgFileSaver.RestoreDirectory = True

                    If dlgFileSaver.ShowDialog() = DialogResult.OK Then

                        nReturn = SavePrexFile(dlgFileSaver.FileName)

                    End If

                End If

                ' a save that failed keeps the form open
                If nReturn <> 0 Then e.Cancel = True

            ElseIf dlgSaver.rbCancel.Checked Then

                ' set cancel flag and cancel unload
                e.Cancel = True
            End If
        Else

            ' set cancel flag and cancel unload
            e.Cancel = True

        End If
        Exit Sub

' Any other error ends here without setting Cancel, so the form still closes.
ErrorHandler:
        Exit Sub

    End Sub
End Class
