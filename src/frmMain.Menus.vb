' Handles the main form's menu commands for a bank of sixteen relays. These commands save the
' configuration to a CSV file, start a new one, and read, program or clear relays one by one or
' all at once. They also pick a relay number, operating mode or input mode. Each menu choice is
' matched by its caption text and turned into a zero-based index, which goes into the matching
' combo box and the form's helper routines so that menus and combos stay in step. Menu check marks
' mirror the combo's selected index, so the old item is cleared before the combo changes. Serial
' settings come from an options dialog, and an open port is closed and reopened around a port
' change.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form
#Region " File Menu Events "
	''' <summary>
	''' Saves straight to the last file path stored under the current user's registry key when the
	''' configuration has already been saved once; otherwise asks for a path first.
	''' </summary>
	Private Sub mnuFileSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileSave.Click
		Const cAppKey As String = "Software\\SolleZo\\pRex Configuration Manager\\1.0"
		Dim rkSettings As RegistryKey
		Dim sLastFile As String
		Dim nReturn As Integer
		On Error GoTo Err_Click
		' OpenSubKey returns Nothing when the key does not exist, and the read below is then
		' skipped.
		rkSettings = Registry.CurrentUser.OpenSubKey(cAppKey)
		If rkSettings Is Nothing = False Then
			' A missing value yields the empty default rather than Nothing.
			sLastFile = rkSettings.GetValue("Last File", "")
			rkSettings.Close()
		End If
		' In a single-line If, every statement after Then is conditional, so Exit Sub runs only on
		' the direct-save path and the dialog is shown otherwise.
		If bIsFileSaved = True Then nReturn = SavePrexFile(sLastFile) : Exit Sub
		
		Dim mySaveFileDialog As New SaveFileDialog
		
		With mySaveFileDialog
			.Filter = "pRex Config files (*.csv)|*.csv|All files (*.*)|*.*"
			' FilterIndex is one-based, so 1 preselects the CSV filter; RestoreDirectory puts the
			' working directory back after the dialog closes.
			.FilterIndex = 1
			.RestoreDirectory = True
			' Cancel leaves everything untouched; only OK saves, to the chosen name.
			If .ShowDialog() = DialogResult.OK Then nReturn = SavePrexFile(.FileName)
		End With
		Exit Sub
' Any runtime error lands here and the Sub returns without a message, as do the other empty
' handlers in this file.
Err_Click: 
	End Sub
	
	Private Sub mnuFileNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNew.Click
		On Error GoTo Err_Click
		Dim nRelNum As Integer
		' Resets all sixteen relays, indexes 0 to 15.
		For nRelNum = 0 To 15
			ClearRelay(nRelNum)
		Next nRelNum
		mnuFileSave.Enabled = False
		' With the flag false, a later save through mnuFileSave shows the dialog instead of
		' reusing the stored path.
		bIsFileSaved = False
		Exit Sub
Err_Click: 
	End Sub
	
	Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
		On Error GoTo Err_Click
		Me.Close()
		Exit Sub
Err_Click: 
	End Sub
#End Region
	
#Region "Relay Menu Events"
	''' <summary>
	''' Switches the selected relay from the Relay 1 to 16 menu, keeping the menu check mark, the
	''' relay combo and ChangeRelayNum in step.
	''' </summary>
	Private Sub mnuEditChangeNum_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditChangeNum16.Click, mnuEditChangeNum15.Click, mnuEditChangeNum14.Click, mnuEditChangeNum13.Click, mnuEditChangeNum12.Click, mnuEditChangeNum11.Click, mnuEditChangeNum10.Click, mnuEditChangeNum9.Click, mnuEditChangeNum8.Click, mnuEditChangeNum7.Click, mnuEditChangeNum6.Click, mnuEditChangeNum5.Click, mnuEditChangeNum4.Click, mnuEditChangeNum3.Click, mnuEditChangeNum2.Click, mnuEditChangeNum1.Click
		Dim nRelNum As Integer
		On Error GoTo Err_Click
		nRelNum = cboRelNum.SelectedIndex
		' The sender is typed as Object, so reading Text relies on late binding, which Option
		' Strict Off allows. Captions must match exactly, including the & access-key marker. An
		' unmatched caption leaves nRelNum at the current index, so nothing changes.
		Select Case sender.Text
			Case "Relay &1"
				nRelNum = 0
			Case "Relay &2"
				nRelNum = 1
			Case "Relay &3"
				nRelNum = 2
			Case "Relay &4"
				nRelNum = 3
			Case "Relay &5"
				nRelNum = 4
			Case "Relay &6"
				nRelNum = 5
			Case "Relay &7"
				nRelNum = 6
			Case "Relay &8"
				nRelNum = 7
			Case "Relay &9"
				nRelNum = 8
			' Captions for relays 11 to 16 carry their access key inside the word Relay; for
			' example, clicking "R&elay 12" gives index 11.
			Case "Relay 1&0"
				nRelNum = 9
			Case "&Relay 11"
				nRelNum = 10
			Case "R&elay 12"
				nRelNum = 11
			Case "Re&lay 13"
				nRelNum = 12
			Case "Rel&ay 14"
				nRelNum = 13
			Case "Rela&y 15"
				nRelNum = 14
			Case "Relay& 16"
				nRelNum = 15
		End Select
		' Choosing the relay that is already selected does nothing.
		If nRelNum <> cboRelNum.SelectedIndex Then
			' The old item is found from the combo's index before that index is overwritten
			' further down. If this step were moved after that assignment, it would uncheck the
			' new item instead.
			Select Case cboRelNum.SelectedIndex
				Case 0
					mnuEditChangeNum1.Checked = False
					mnuEditChangeNum1.DefaultItem = False
				Case 1
					mnuEditChangeNum2.Checked = False
					mnuEditChangeNum2.DefaultItem = False
				Case 2
					mnuEditChangeNum3.Checked = False
					mnuEditChangeNum3.DefaultItem = False
				Case 3
					mnuEditChangeNum4.Checked = False
					mnuEditChangeNum4.DefaultItem = False
				Case 4
					mnuEditChangeNum5.Checked = False
					mnuEditChangeNum5.DefaultItem = False
				Case 5
					mnuEditChangeNum6.Checked = False
					mnuEditChangeNum6.DefaultItem = False
				Case 6
					mnuEditChangeNum7.Checked = False
					mnuEditChangeNum7.DefaultItem = False
				Case 7
					mnuEditChangeNum8.Checked = False
					mnuEditChangeNum8.DefaultItem = False
				Case 8
					mnuEditChangeNum9.Checked = False
					mnuEditChangeNum9.DefaultItem = False
				Case 9
					mnuEditChangeNum10.Checked = False
					mnuEditChangeNum10.DefaultItem = False
				Case 10
					mnuEditChangeNum11.Checked = False
					mnuEditChangeNum11.DefaultItem = False
				Case 11
					mnuEditChangeNum12.Checked = False
					mnuEditChangeNum12.DefaultItem = False
				Case 12
					mnuEditChangeNum13.Checked = False
					mnuEditChangeNum13.DefaultItem = False
				Case 13
					mnuEditChangeNum14.Checked = False
					mnuEditChangeNum14.DefaultItem = False
				Case 14
					mnuEditChangeNum15.Checked = False
					mnuEditChangeNum15.DefaultItem = False
				Case 15
					mnuEditChangeNum16.Checked = False
					mnuEditChangeNum16.DefaultItem = False
			End Select
			' Checks the new item and marks it as the menu's default item, the way the old one was
			' marked.
			Select Case nRelNum
				Case 0
					mnuEditChangeNum1.Checked = True
					mnuEditChangeNum1.DefaultItem = True
				Case 1
					mnuEditChangeNum2.Checked = True
					mnuEditChangeNum2.DefaultItem = True
				Case 2
					mnuEditChangeNum3.Checked = True
					mnuEditChangeNum3.DefaultItem = True
				Case 3
					mnuEditChangeNum4.Checked = True
					mnuEditChangeNum4.DefaultItem = True
				Case 4
					mnuEditChangeNum5.Checked = True
					mnuEditChangeNum5.DefaultItem = True
				Case 5
					mnuEditChangeNum6.Checked = True
					mnuEditChangeNum6.DefaultItem = True
				Case 6
					mnuEditChangeNum7.Checked = True
					mnuEditChangeNum7.DefaultItem = True
				Case 7
					mnuEditChangeNum8.Checked = True
					mnuEditChangeNum8.DefaultItem = True
				Case 8
					mnuEditChangeNum9.Checked = True
					mnuEditChangeNum9.DefaultItem = True
				Case 9
					mnuEditChangeNum10.Checked = True
					mnuEditChangeNum10.DefaultItem = True
				Case 10
					mnuEditChangeNum11.Checked = True
					mnuEditChangeNum11.DefaultItem = True
				Case 11
					mnuEditChangeNum12.Checked = True
					mnuEditChangeNum12.DefaultItem = True
				Case 12
					mnuEditChangeNum13.Checked = True
					mnuEditChangeNum13.DefaultItem = True
				Case 13
					mnuEditChangeNum14.Checked = True
					mnuEditChangeNum14.DefaultItem = True
				Case 14
					mnuEditChangeNum15.Checked = True
					mnuEditChangeNum15.DefaultItem = True
				Case 15
					mnuEditChangeNum16.Checked = True
					mnuEditChangeNum16.DefaultItem = True
			End Select
			cboRelNum.SelectedIndex = nRelNum
			' ChangeRelayNum receives the zero-based index, e.g. 11 for Relay 12.
			ChangeRelayNum(nRelNum)
		End If
		Exit Sub
Err_Click: 
		' Unlike the other handlers here, this failure is reported in the status box.
		txtStatus.Text = "Couldn't change relay number."
	End Sub
	
	''' <summary>
	''' Sets the operating mode of the selected relay from the mode menu; indexes 0 to 9 follow the
	''' combo's order from Momentary to Latching.
	''' </summary>
	Private Sub mnuEditChangeMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditChangeModeLatch.Click, mnuEditChangeModeDeb.Click, mnuEditChangeModeMax.Click, mnuEditChangeModeMin.Click, mnuEditChangeModePs.Click, mnuEditChangeModeEe.Click, mnuEditChangeModeTe.Click, mnuEditChangeModeLe.Click, mnuEditChangeModeTog.Click, mnuEditChangeModeMom.Click
		Dim nRelMode As Integer
		On Error GoTo Err_Click
		' Starting from the combo's index means an unmatched caption leaves the mode as it is.
		nRelMode = cboRelMode.SelectedIndex
		Select Case sender.Text
			Case "&Momentary"
				nRelMode = 0
			Case "&Toggle"
				nRelMode = 1
			Case "&Leading-Edge"
				nRelMode = 2
			Case "T&railing-Edge"
				nRelMode = 3
			Case "&Either-Edge"
				nRelMode = 4
			Case "&Pulse-Stretch"
				nRelMode = 5
			Case "Mi&n-Time"
				nRelMode = 6
			Case "Ma&x-Time"
				nRelMode = 7
			Case "&Debounce"
				nRelMode = 8
			Case "L&atching"
				nRelMode = 9
		End Select
		' Re-choosing the current mode does nothing.
		If nRelMode <> cboRelMode.SelectedIndex Then
			Select Case cboRelMode.SelectedIndex
				Case 0
					mnuEditChangeModeMom.Checked = False
					mnuEditChangeModeMom.DefaultItem = False
				Case 1
					mnuEditChangeModeTog.Checked = False
					mnuEditChangeModeTog.DefaultItem = False
				Case 2
					mnuEditChangeModeLe.Checked = False
					mnuEditChangeModeLe.DefaultItem = False
				Case 3
					mnuEditChangeModeTe.Checked = False
					mnuEditChangeModeTe.DefaultItem = False
				Case 4
					mnuEditChangeModeEe.Checked = False
					mnuEditChangeModeEe.DefaultItem = False
				Case 5
					mnuEditChangeModePs.Checked = False
					mnuEditChangeModePs.DefaultItem = False
				Case 6
					mnuEditChangeModeMin.Checked = False
					mnuEditChangeModeMin.DefaultItem = False
				Case 7
					mnuEditChangeModeMax.Checked = False
					mnuEditChangeModeMax.DefaultItem = False
				Case 8
					mnuEditChangeModeDeb.Checked = False
					mnuEditChangeModeDeb.DefaultItem = False
				Case 9
					mnuEditChangeModeLatch.Checked = False
					mnuEditChangeModeLatch.DefaultItem = False
			End Select
			Select Case nRelMode
				Case 0
					mnuEditChangeModeMom.Checked = True
					mnuEditChangeModeMom.DefaultItem = True
				Case 1
					mnuEditChangeModeTog.Checked = True
					mnuEditChangeModeTog.DefaultItem = True
				Case 2
					mnuEditChangeModeLe.Checked = True
					mnuEditChangeModeLe.DefaultItem = True
				Case 3
					mnuEditChangeModeTe.Checked = True
					mnuEditChangeModeTe.DefaultItem = True
				Case 4
					mnuEditChangeModeEe.Checked = True
					mnuEditChangeModeEe.DefaultItem = True
				Case 5
					mnuEditChangeModePs.Checked = True
					mnuEditChangeModePs.DefaultItem = True
				Case 6
					mnuEditChangeModeMin.Checked = True
					mnuEditChangeModeMin.DefaultItem = True
				Case 7
					mnuEditChangeModeMax.Checked = True
					mnuEditChangeModeMax.DefaultItem = True
				Case 8
					mnuEditChangeModeDeb.Checked = True
					mnuEditChangeModeDeb.DefaultItem = True
				Case 9
					mnuEditChangeModeLatch.Checked = True
					mnuEditChangeModeLatch.DefaultItem = True
			End Select
			' The new mode is stored in the record of the relay selected in cboRelNum before the
			' combo and ChangeRelayMode see it; for example, choosing Debounce on relay 3 stores 8
			' in relRelays(2).
			relRelays(cboRelNum.SelectedIndex).nRelMode = nRelMode
			cboRelMode.SelectedIndex = nRelMode
			ChangeRelayMode(nRelMode)
		End If
		Exit Sub
Err_Click: 
	End Sub
	
	''' <summary>
	''' Sets the input mode from the logic menu, with indexes 0 to 7 running OR, AND, XOR, IL, NOR,
	''' NAND, NXOR, NIL to match cboInputMode.
	''' </summary>
	Private Sub mnuChangeInmode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeInmodeNil.Click, mnuChangeInmodeNxor.Click, mnuChangeInmodeNand.Click, mnuChangeInmodeNor.Click, mnuChangeInmodeIl.Click, mnuChangeInmodeXor.Click, mnuChangeInmodeAnd.Click, mnuChangeInmodeOr.Click
		Dim nInMode As Integer
		On Error GoTo Err_Click
		' An unmatched caption keeps the combo's current index, so nothing below runs.
		nInMode = cboInputMode.SelectedIndex
		Select Case sender.Text
			Case "&OR"
				nInMode = 0
			Case "&AND"
				nInMode = 1
			Case "&XOR"
				nInMode = 2
			Case "&IL"
				nInMode = 3
			Case "&NOR"
				nInMode = 4
			Case "NAN&D"
				nInMode = 5
			Case "NXO&R"
				nInMode = 6
			Case "NI&L"
				nInMode = 7
		End Select
		If nInMode <> cboInputMode.SelectedIndex Then
			Select Case cboInputMode.SelectedIndex
				Case 0
					mnuChangeInmodeOr.Checked = False
					mnuChangeInmodeOr.DefaultItem = False
				Case 1
					mnuChangeInmodeAnd.Checked = False
					mnuChangeInmodeAnd.DefaultItem = False
				Case 2
					mnuChangeInmodeXor.Checked = False
					mnuChangeInmodeXor.DefaultItem = False
				Case 3
					mnuChangeInmodeIl.Checked = False
					mnuChangeInmodeIl.DefaultItem = False
				Case 4
					mnuChangeInmodeNor.Checked = False
					mnuChangeInmodeNor.DefaultItem = False
				Case 5
					mnuChangeInmodeNand.Checked = False
					mnuChangeInmodeNand.DefaultItem = False
				Case 6
					mnuChangeInmodeNxor.Checked = False
					mnuChangeInmodeNxor.DefaultItem = False
				Case 7
					mnuChangeInmodeNil.Checked = False
					mnuChangeInmodeNil.DefaultItem = False
			End Select
			Select Case nInMode
				Case 0
					mnuChangeInmodeOr.Checked = True
					mnuChangeInmodeOr.DefaultItem = True
				Case 1
					mnuChangeInmodeAnd.Checked = True
					mnuChangeInmodeAnd.DefaultItem = True
				Case 2
					mnuChangeInmodeXor.Checked = True
					mnuChangeInmodeXor.DefaultItem = True
				Case 3
					mnuChangeInmodeIl.Checked = True
					mnuChangeInmodeIl.DefaultItem = True
				Case 4
					mnuChangeInmodeNor.Checked = True
					mnuChangeInmodeNor.DefaultItem = True
				Case 5
					mnuChangeInmodeNand.Checked = True
					mnuChangeInmodeNand.DefaultItem = True
				Case 6
					mnuChangeInmodeNxor.Checked = True
					mnuChangeInmodeNxor.DefaultItem = True
				Case 7
					mnuChangeInmodeNil.Checked = True
					mnuChangeInmodeNil.DefaultItem = True
			End Select
			' The value is written to the record of the relay currently selected in cboRelNum: to
			' nInModeUnlatch while it shows its unlatch settings, otherwise to nInMode.
			If relRelays(cboRelNum.SelectedIndex).bIsAtUnlatch = False Then
				relRelays(cboRelNum.SelectedIndex).nInMode = nInMode
			Else
				relRelays(cboRelNum.SelectedIndex).nInModeUnlatch = nInMode
			End If
			cboInputMode.SelectedIndex = nInMode
			ChangeInputMode(nInMode)
		End If
		Exit Sub
Err_Click: 
	End Sub
	
	''' <summary>
	''' Reads one relay chosen by its menu caption, with the READ_ALL option; an unmatched caption
	''' reads the relay currently shown in cboRelNum.
	''' </summary>
	Private Sub mnuReadRelay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReadRelay16.Click, mnuReadRelay15.Click, mnuReadRelay14.Click, mnuReadRelay13.Click, mnuReadRelay12.Click, mnuReadRelay11.Click, mnuReadRelay10.Click, mnuReadRelay9.Click, mnuReadRelay8.Click, mnuReadRelay7.Click, mnuReadRelay6.Click, mnuReadRelay5.Click, mnuReadRelay4.Click, mnuReadRelay3.Click, mnuReadRelay2.Click, mnuReadRelay1.Click
		Dim nRelNum As Integer
		On Error GoTo Err_Click
		nRelNum = cboRelNum.SelectedIndex
		Select Case sender.Text
			Case "&1"
				nRelNum = 0
			Case "&2"
				nRelNum = 1
			Case "&3"
				nRelNum = 2
			Case "&4"
				nRelNum = 3
			Case "&5"
				nRelNum = 4
			Case "&6"
				nRelNum = 5
			Case "&7"
				nRelNum = 6
			Case "&8"
				nRelNum = 7
			Case "&9"
				nRelNum = 8
			Case "1&0"
				nRelNum = 9
			' Captions 11 to 16 have no access-key marker, unlike 1 to 10, so they must match as
			' plain digits.
			Case "11"
				nRelNum = 10
			Case "12"
				nRelNum = 11
			Case "13"
				nRelNum = 12
			Case "14"
				nRelNum = 13
			Case "15"
				nRelNum = 14
			Case "16"
				nRelNum = 15
		End Select
		' ReadRelay's return value is not used here, whereas mnuReadAll stops on a nonzero one.
		ReadRelay(nRelNum, READ_ALL)
		Exit Sub
Err_Click: 
	End Sub
	
	''' <summary>
	''' Reads all sixteen relays in order, showing the one-based relay number and a progress bar
	''' that takes two steps per relay.
	''' </summary>
	Private Sub mnuReadAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReadAll.Click
		Dim nRelNum As Short
		On Error GoTo Err_Click
		prbRdProgress.Value = 0
		lblAction.Text = "Reading pRex..."
		lblAction.Visible = True
		For nRelNum = 0 To 15
			lblAction.Text = "Reading relay " & Format(nRelNum + 1)
			' Each relay shows an odd value before its read and the next even value after. Relay
			' index 4 shows 9, then 10. The last index, 15, shows 31, then (31 + 1) Mod 32 = 0.
			prbRdProgress.Value = (nRelNum * 2) + 1
			' A nonzero result from ReadRelay stops the loop, leaving later relays unread.
			If ReadRelay(nRelNum, READ_ALL) <> 0 Then Exit For
			prbRdProgress.Value = (prbRdProgress.Value + 1) Mod 32
		Next nRelNum
		' Label and bar are reset whether the loop finished or stopped early; after a runtime
		' error they are not, since the handler skips these lines.
		lblAction.Visible = False
		prbRdProgress.Value = 0
		Exit Sub
Err_Click: 
	End Sub
	
	''' <summary>
	''' Programs one relay chosen by its menu caption; an unmatched caption programs the relay
	''' currently shown in cboRelNum.
	''' </summary>
	Private Sub mnuProgRelay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProgRelay16.Click, mnuProgRelay15.Click, mnuProgRelay14.Click, mnuProgRelay13.Click, mnuProgRelay12.Click, mnuProgRelay11.Click, mnuProgRelay10.Click, mnuProgRelay9.Click, mnuProgRelay8.Click, mnuProgRelay7.Click, mnuProgRelay6.Click, mnuProgRelay5.Click, mnuProgRelay4.Click, mnuProgRelay3.Click, mnuProgRelay2.Click, mnuProgRelay1.Click
		Dim nRelNum As Integer
		On Error GoTo Err_Click
		nRelNum = cboRelNum.SelectedIndex
		Select Case sender.Text
			Case "&1"
				nRelNum = 0
			Case "&2"
				nRelNum = 1
			Case "&3"
				nRelNum = 2
			Case "&4"
				nRelNum = 3
			Case "&5"
				nRelNum = 4
			Case "&6"
				nRelNum = 5
			Case "&7"
				nRelNum = 6
			Case "&8"
				nRelNum = 7
			Case "&9"
				nRelNum = 8
			Case "1&0"
				nRelNum = 9
			Case "11"
				nRelNum = 10
			Case "12"
				nRelNum = 11
			Case "13"
				nRelNum = 12
			Case "14"
				nRelNum = 13
			Case "15"
				nRelNum = 14
			Case "16"
				nRelNum = 15
		End Select
		ProgramRelay(nRelNum)
		Exit Sub
Err_Click: 
	End Sub
	
	''' <summary>
	''' Programs all sixteen relays in order, with the same two-step progress values as mnuReadAll.
	''' </summary>
	Private Sub mnuProgAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProgAll.Click
		Dim nErr As Integer
		Dim nRelNum As Short
		On Error GoTo Err_Click
		prbRdProgress.Value = 0
		lblAction.Text = "Reading pRex..."
		lblAction.Visible = True
		For nRelNum = 0 To 15
			lblAction.Text = "Programming relay " & Format(nRelNum + 1)
			prbRdProgress.Value = (nRelNum * 2) + 1
			' ProgramRelay returns 0 on success. Any other code is shown as "Case n" in the status
			' box and ends the run; for example, a return of 3 on relay 5 shows "Case 3", and
			' relays 6 to 16 are left unprogrammed.
			nErr = ProgramRelay(nRelNum)
			If nErr <> 0 Then
				txtStatus.Text = "Case " & Format(nErr)
				Exit For
			End If
			prbRdProgress.Value = (prbRdProgress.Value + 1) Mod 32
		Next nRelNum
		lblAction.Visible = False
		prbRdProgress.Value = 0
		Exit Sub
Err_Click: 
	End Sub
	
	''' <summary>
	''' Clears one relay chosen by its menu caption; an unmatched caption clears the relay currently
	''' shown in cboRelNum.
	''' </summary>
	Private Sub mnuClearRelay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClearRelay16.Click, mnuClearRelay15.Click, mnuClearRelay14.Click, mnuClearRelay13.Click, mnuClearRelay12.Click, mnuClearRelay11.Click, mnuClearRelay10.Click, mnuClearRelay9.Click, mnuClearRelay8.Click, mnuClearRelay7.Click, mnuClearRelay6.Click, mnuClearRelay5.Click, mnuClearRelay4.Click, mnuClearRelay3.Click, mnuClearRelay2.Click, mnuClearRelay1.Click
		Dim nRelNum As Integer
		On Error GoTo Err_Click
		nRelNum = cboRelNum.SelectedIndex
		Select Case sender.Text
			Case "&1"
				nRelNum = 0
			Case "&2"
				nRelNum = 1
			Case "&3"
				nRelNum = 2
			Case "&4"
				nRelNum = 3
			Case "&5"
				nRelNum = 4
			Case "&6"
				nRelNum = 5
			Case "&7"
				nRelNum = 6
			Case "&8"
				nRelNum = 7
			Case "&9"
				nRelNum = 8
			Case "1&0"
				nRelNum = 9
			Case "11"
				nRelNum = 10
			Case "12"
				nRelNum = 11
			Case "13"
				nRelNum = 12
			Case "14"
				nRelNum = 13
			Case "15"
				nRelNum = 14
			Case "16"
				nRelNum = 15
		End Select
		ClearRelay(nRelNum)
		Exit Sub
Err_Click: 
	End Sub
	
	Private Sub mnuClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClearAll.Click
		Dim nRelNum As Integer
		On Error GoTo Err_Click
		' Same reset loop as File New, but the Save menu and the saved flag are left as they were.
		For nRelNum = 0 To 15
			ClearRelay(nRelNum)
		Next nRelNum
		Exit Sub
Err_Click: 
	End Sub
	
	''' <summary>
	''' Takes the user to the closure-time fields, which are enabled only for the modes Leading-Edge
	''' to Debounce.
	''' </summary>
	Private Sub mnuChangeTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeTime.Click
		On Error GoTo Err_Click
		' The Enabled check makes the click do nothing while the time fields are disabled.
		If txtHrs.Enabled Then txtHrs.Focus()
		Exit Sub
Err_Click: 
	End Sub
#End Region
	''' <summary>
	''' Shows the options dialog preloaded with the current port number and startup setting, and
	''' applies the dialog's values only on OK.
	''' </summary>
	Private Sub MenuOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOptions.Click
		Dim dlgTemp As dlgOptions
		Dim drButton As DialogResult
		Dim bReopenSerPort As Boolean
		
		On Error GoTo Err_Click
		drButton = DialogResult.None
		bReopenSerPort = False
		
		dlgTemp = New dlgOptions
		dlgTemp.nSerPort = nSerPort
		dlgTemp.nAtStartup = nAtStartup
		' The dialog is modal with this form as owner, so execution waits here until it closes.
		drButton = dlgTemp.ShowDialog(Me)
		If drButton = DialogResult.OK Then
			' Both statements after Then run only when the port is open; the flag records that it
			' must be reopened, and the error handler relies on it too.
			If comSerPort.PortOpen = True Then bReopenSerPort = True : CloseSerPort()
			' The port number is changed while the port is closed, and the form's own copies are
			' updated before any reopen.
			comSerPort.CommPort = dlgTemp.nSerPort
			nSerPort = dlgTemp.nSerPort
			nAtStartup = dlgTemp.nAtStartup
			If bReopenSerPort = True Then OpenSerPort()
		End If
		' Reached on OK and Cancel alike, so the dialog is released on both normal paths.
		dlgTemp.Dispose()
		Exit Sub
Err_Click: 
		' a port closed for the change is opened again on its old number
		If bReopenSerPort = True Then OpenSerPort()
	End Sub
	
End Class
