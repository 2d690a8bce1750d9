' Loads and saves the window position, last file, serial port and startup choice in the current
' user's registry, tests whether a COM port can be opened, and reads one relay's settings from the
' pRex over the serial line. On load the relay array is built first, then the registry values are
' read, then the port is set and relay 1 is shown; only after that may the startup action read the
' device or open a file. ReadRelay runs a fixed exchange: it sends two characters and the relay
' number, then reads each labelled field in a set order into relRelays. The READ_* bits in nParam
' choose which fields are stored. When the relay read is the one shown in cboRelNum, the combos,
' menu checks, input images and sliders are brought into step.
Option Strict Off
Option Explicit On 

Imports Microsoft.Win32

Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

#Region "Form Variables"

#End Region

#Region "Form Code"

    '*** SET UP THE RELAYS AND READ REGISTRY VALUES ON LOADING FORM ***
	Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
		' A registry error jumps to the end and leaves the defaults in place.
		On Error GoTo LoadError

		' The keys are under HKEY_CURRENT_USER, so each Windows user keeps separate settings;
		' frmMain_Closed writes to the same two paths.
		Const cAppKey As String = "Software\\SolleZo\\pRex Configuration Manager\\1.0"
		Const cOptionsKey As String = "Software\\SolleZo\\pRex Configuration Manager\\1.0\\Options"

		Dim rkSettings As RegistryKey
		Dim n As Short

		' The loop runs 0 To NUM_RELAYS inclusive, so NUM_RELAYS + 1 relays are created, each
		' built with NUM_INPUTS; they must exist before the startup read or file load below fills
		' them.
		For n = 0 To NUM_RELAYS
			relRelays(n) = New Relay(NUM_INPUTS)
		Next n
		' The pictures lie beside the program.
		sImgDir = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Me.GetType().Assembly.Location), "Images") & System.IO.Path.DirectorySeparatorChar

		'*** Read form position and last file from registry ***
		rkSettings = Registry.CurrentUser.OpenSubKey(cAppKey)
		' A missing key skips all three reads; X and Y each fall back to the current location on
		' their own, so a lone stored value still moves the form on that axis.
		If Not (rkSettings Is Nothing) Then
			' With Option Strict Off, the Objects returned by GetValue are converted implicitly to
			' the Point's Integer arguments.
			Me.Location = New System.Drawing.Point(rkSettings.GetValue("Location X", Me.Location.X), rkSettings.GetValue("Location Y", Me.Location.Y))
			sLastFile = rkSettings.GetValue("Last File", "")
			rkSettings.Close()
		End If

		'*** Read COM Port and Startup values from registry ***
		rkSettings = Registry.CurrentUser.OpenSubKey(cOptionsKey)
		If Not (rkSettings Is Nothing) Then
			' Each value falls back to the field's current value, so a missing name keeps the
			' program's default.
			nSerPort = rkSettings.GetValue("COM Port", nSerPort)
			nAtStartup = rkSettings.GetValue("At Startup", nAtStartup)
			rkSettings.Close()
		End If
		' This runs whether or not the Options key existed, so the control gets either the stored
		' port or the default one.
		comSerPort.CommPort = nSerPort

		' Showing relay 1 selects its Momentary mode and OR logic too, as the designer checks them
		' in the menus.
		cboRelNum.SelectedIndex = 0

		' 1 reads the current pRex configuration, 2 loads the last configuration file, and 3
		' keeps the new blank configuration.
		Select Case nAtStartup
			' PerformClick runs the Read All menu handler as if the user had chosen it.
			Case 1
				mnuReadAll.PerformClick()
			Case 2
				' OpenPrexFile gets the path read from the Last File value above.
				OpenPrexFile(sLastFile)
		End Select

' Any runtime error above, not only a registry one, lands here and skips every later step, so an
' early failure also leaves the startup action undone.
LoadError:

	End Sub

    '*** SAVE REGISTRY VALUES ON CLOSING FORM ***
	Private Sub frmMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
		' An error stops the remaining writes without a message; the form closes either way.
		On Error GoTo CloseError
		
		Const cAppKey As String = "Software\\SolleZo\\pRex Configuration Manager\\1.0"
		Const cOptionsKey As String = "Software\\SolleZo\\pRex Configuration Manager\\1.0\\Options"
		
		Dim rkSettings As RegistryKey
		Dim nLocX, nLocY As Integer
		
		'*** Save form position to registry ***
        rkSettings = Registry.CurrentUser.OpenSubKey(cAppKey, True)
		' OpenSubKey is asked for write access; when the key does not exist yet, as on a first
		' run, it is created.
		If rkSettings Is Nothing Then
            rkSettings = Registry.CurrentUser.CreateSubKey(cAppKey)
        End If

		' CreateSubKey can return Nothing on failure, so the writes are guarded rather than
		' raising.
		If Not (rkSettings Is Nothing) Then
			nLocX = Me.Location.X
			nLocY = Me.Location.Y
			' The Integers are stored under the same names frmMain_Load reads back for the form
			' position.
			rkSettings.SetValue("Location X", nLocX)
			rkSettings.SetValue("Location Y", nLocY)
			rkSettings.Close()
		End If

		'*** Save COM Port and Startup values to registry ***
        rkSettings = Registry.CurrentUser.OpenSubKey(cOptionsKey, True)
		If rkSettings Is Nothing Then
            rkSettings = Registry.CurrentUser.CreateSubKey(cOptionsKey)
        End If

        If Not (rkSettings Is Nothing) Then
			' These names match the ones frmMain_Load reads, so the next start reuses the chosen
			' port and startup action.
			rkSettings.SetValue("COM Port", nSerPort)
			rkSettings.SetValue("At Startup", nAtStartup)
			rkSettings.Close()
		End If
		
CloseError:

    End Sub

#End Region

#Region "API"

	''' <summary>
	''' Returns True only when CreateFile hands back a valid handle; a failure for any reason, such
	''' as an absent port or one already held open by another program, returns False.
	''' </summary>
	Public Function COMAvailable(ByVal COMNum As Integer) As Boolean
	    'Check to see if COM port can be opened, if it can, then port hasnt been taken
	    Dim lHandle As IntPtr
        Dim lStatus As Long
        Dim Security As SECURITY_ATTRIBUTES
        Dim sCom As String

        ' The \\.\ device prefix reaches the port by name, which also works for ports above 9;
        ' e.g. COMNum 3 gives \\.\COM3 followed by a null terminator.
        sCom = "\\.\COM" & CStr(COMNum) & ControlChars.NullChar

        ' Access 0 only queries the device, the share mode allows read and write sharing, and
        ' OPEN_EXISTING makes a missing port fail rather than be created.
        lHandle = CreateFile(sCom, _
            0, _
            FILE_SHARE_READ Or FILE_SHARE_WRITE, Security, OPEN_EXISTING, FILE_ATTRIBUTE_NORMAL, IntPtr.Zero)

        ' -1 is INVALID_HANDLE_VALUE, the value CreateFile returns on failure.
        If lHandle = New IntPtr(-1) Then
            COMAvailable = False
        Else
            COMAvailable = True
            ' The test handle is closed at once so the port stays free for the real connection.
            lStatus = CloseHandle(lHandle)
        End If

	End Function
	
#End Region

#Region "Read pRex"

	''' <summary>
	''' nRelayNum is the 0-based relay index and nParam is a mask of READ_* bits. Returns 0 on
	''' success, 1 if the port could not be opened, 2 or 6 if a send failed, 3 if a call reported
	''' its stop result, 4 if SendChar returned 3 or SendString returned 4, 5 if a receive failed,
	''' or -1 after a runtime error that came before any code was set.
	''' </summary>
	Private Function ReadRelay(ByRef nRelayNum As Short, ByRef nParam As Short) As Integer
		
		On Error GoTo ErrorHandler
		
		Dim bIsAtStartup As Boolean = False
		Dim cInput As Char
		Dim i As Short
		Dim iResult, iLineNum, iError As Integer
        Dim bWasOpen As Boolean
		
		' Every other code is set just before jumping to exitread, so -1 is what ErrorHandler
		' returns for a runtime error, unless the error comes after success sets 0.
		iError = -1
		
		txtStatus.Text = "Reading Relay " & Format(nRelayNum + 1, "")
		' OpenSerPort returns below 0 on failure, 0 when the port was already open and above 0
		' when this call opened it; bWasOpen records which, so exitread closes only a port opened
		' here.
		iResult = OpenSerPort
        If iResult < 0 Then
            ReadRelay = 1
            Exit Function
        ElseIf iResult = 0 Then
            bWasOpen = True
        ElseIf iResult > 0 Then
            bWasOpen = False
        End If
		
GoToStart: 
		
		iLineNum = 0
		
		' The first pass sends character 27 (escape) and loops back without checking its result.
		' The second pass waits 50 ms and sends character 114 ('r'), and only that result is
		' checked below.
		If bIsAtStartup Then
			Sleep(50)
			iResult = SendChar(Chr(114), True)
		Else
			iResult = SendChar(Chr(27), False)
			bIsAtStartup = True
			GoTo GoToStart
		End If
		
		' SendChar results: a negative value gives code 2, 1 gives 3 and 3 gives 4, while 2 or any
		' other positive value clears bIsAtStartup and restarts from the escape.
		If iResult < 0 Then
			iError = 2
			GoTo exitread
		ElseIf iResult > 0 Then
			Select Case iResult
				Case 1
					iError = 3
					GoTo exitread
				Case 2
					bIsAtStartup = False
					GoTo GoToStart
				Case 3
					iError = 4
					GoTo exitread
				Case Else
					bIsAtStartup = False
					GoTo GoToStart
			End Select
		End If
		
		iLineNum = iLineNum + 1
		Dim sInput As String = ""
		' A result of 1 stops with code 3; any other positive result is let through, and so is
		' zero.
		iResult = GetString(sInput, "number (1-16): ")
		
		If iResult < 0 Then
			iError = 5
			GoTo exitread
		ElseIf iResult = 1 Then
			iError = 3
			GoTo exitread
		End If
		
		iLineNum = iLineNum + 1
		' The relay is sent 1-based, e.g. index 4 sends "5". SendString maps its results
		' differently from SendChar: 1 gives 2, 2 gives 3 and 4 gives 4, while 3 or any other
		' positive value restarts.
		iResult = SendString(Format(nRelayNum + 1, ""), True)
		
		If iResult < 0 Then
			iError = 6
			GoTo exitread
		ElseIf iResult > 0 Then
			Select Case iResult
				Case 1
					iError = 2
					GoTo exitread
				Case 2
					iError = 3
					GoTo exitread
				Case 3
					bIsAtStartup = False
					GoTo GoToStart
				Case 4
					iError = 4
					GoTo exitread
				Case Else
					bIsAtStartup = False
					GoTo GoToStart
			End Select
		End If
		
		iLineNum = iLineNum + 1
		' The carriage return ends the number entry; its results map as for the SendChar above.
		iResult = SendChar("" & vbCr, False)
		
		If iResult < 0 Then
			iError = 2
			GoTo exitread
		ElseIf iResult > 0 Then
			Select Case iResult
				Case 1
					iError = 3
					GoTo exitread
				Case 2
					bIsAtStartup = False
					GoTo GoToStart
				Case 3
					iError = 4
					GoTo exitread
				Case Else
					bIsAtStartup = False
					GoTo GoToStart
			End Select
		End If
		
		'$ Now must identify the response coming through, so we
		'$ can begin the search pattern.
		'  Relay mode:
		iLineNum = iLineNum + 1
		sInput = ""
		iResult = GetString(sInput, "Relay mode: ")
		
		If iResult < 0 Then
			iError = 5
			GoTo exitread
		ElseIf iResult = 1 Then
			iError = 3
			GoTo exitread
		End If
		
		' With Option Strict Off, a set bit gives a nonzero value, which counts as True. With the
		' bit clear the mode text is not parsed, and the relay keeps its stored mode.
		If (nParam And READ_REL_MODE) Then
			iLineNum = iLineNum + 1
			sInput = ""
			iResult = GetString(sInput, vbCr)
			
			If iResult < 0 Then
				iError = 5
				GoTo exitread
			ElseIf iResult = 1 Then
				iError = 3
				GoTo exitread
			End If
			
			' InStr returns the match position, which is nonzero when found; text naming no known
			' mode falls back to Momentary.
			If InStr(sInput, "Momentary") Then
				i = REL_MODE_MOM
			ElseIf InStr(sInput, "Toggle") Then 
				i = REL_MODE_TOG
			ElseIf InStr(sInput, "Leading-Edge") Then 
				i = REL_MODE_LE
			ElseIf InStr(sInput, "Trailing-Edge") Then 
				i = REL_MODE_TE
			ElseIf InStr(sInput, "Either-Edge") Then 
				i = REL_MODE_EE
			ElseIf InStr(sInput, "Pulse-Stretch") Then 
				i = REL_MODE_PS
			ElseIf InStr(sInput, "Min-Time") Then 
				i = REL_MODE_MIN
			ElseIf InStr(sInput, "Max-Time") Then 
				i = REL_MODE_MAX
			ElseIf InStr(sInput, "Debounce") Then 
				i = REL_MODE_DEB
			ElseIf InStr(sInput, "Latching") Then 
				i = REL_MODE_LATCH
			Else
				i = REL_MODE_MOM
			End If
			
			relRelays(nRelayNum).nRelMode = i
			
			' The old menu item is found through the combo's index and the new one through i. This
			' holds only while the REL_MODE constants run 0 to 9 in the combo's order: Mom, Tog,
			' Le, Te, Ee, Ps, Min, Max, Deb, Latch.
			If (nRelayNum = cboRelNum.SelectedIndex) And (i <> cboRelMode.SelectedIndex) Then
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
				Select Case i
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
				cboRelMode.SelectedIndex = i
				ChangeRelayMode(i)
			End If
		End If
		
		'  Input mode:
		iLineNum = iLineNum + 1
		sInput = ""
		iResult = GetString(sInput, "Input mode: ")
		
		If iResult < 0 Then
			iError = 5
			GoTo exitread
		ElseIf iResult = 1 Then
			iError = 3
			GoTo exitread
		End If
		
		If (nParam And READ_IN_MODE) Then
			iLineNum = iLineNum + 1
			sInput = ""
			iResult = GetString(sInput, vbCr)
			
			If iResult < 0 Then
				iError = 5
				GoTo exitread
			ElseIf iResult = 1 Then
				iError = 3
				GoTo exitread
			End If
			
			' Longer names are tested first because shorter ones lie inside them; e.g. "XOR"
			' contains "OR", so testing OR first would store IN_MODE_OR for an XOR relay. "NAND"
			' before "AND" and "NIL" before "IL" follow the same rule, and unknown text defaults
			' to OR.
			If InStr(sInput, "NXOR") Then
				i = IN_MODE_NXOR
			ElseIf InStr(sInput, "NOR") Then 
				i = IN_MODE_NOR
			ElseIf InStr(sInput, "XOR") Then 
				i = IN_MODE_XOR
			ElseIf InStr(sInput, "OR") Then 
				i = IN_MODE_OR
			ElseIf InStr(sInput, "NAND") Then 
				i = IN_MODE_NAND
			ElseIf InStr(sInput, "AND") Then 
				i = IN_MODE_AND
			ElseIf InStr(sInput, "NIL") Then 
				i = IN_MODE_NIL
			ElseIf InStr(sInput, "IL") Then 
				i = IN_MODE_IL
			Else
				i = IN_MODE_OR
			End If
			
			relRelays(nRelayNum).nInMode = i
			
			' The main input mode is displayed only while bIsAtUnlatch is False. The menu Select
			' Cases assume the IN_MODE constants follow the combo order OR, AND, XOR, IL, NOR,
			' NAND, NXOR, NIL.
			If (nRelayNum = cboRelNum.SelectedIndex) And (i <> cboInputMode.SelectedIndex) And Not (relRelays(nRelayNum).bIsAtUnlatch) Then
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
				Select Case i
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
				cboInputMode.SelectedIndex = i
				ChangeInputMode(i)
			End If
		End If
		
		'  Input image
		iLineNum = iLineNum + 1
		sInput = ""
		iResult = GetString(sInput, "Input map: ")
		
		If iResult < 0 Then
			iError = 5
			GoTo exitread
		ElseIf iResult = 1 Then
			iError = 3
			GoTo exitread
		End If
		
		iLineNum = iLineNum + 1
		sInput = ""
		iResult = GetString(sInput, vbCr)
		
		If iResult < 0 Then
			iError = 5
			GoTo exitread
		ElseIf iResult = 1 Then
			iError = 3
			GoTo exitread
		End If
		
		' The map line must have at least 13 characters, enough for the 12 digit positions read
		' below; a shorter line restarts the whole exchange from the escape.
		If Len(sInput) < 13 Then
			bIsAtStartup = False
			GoTo GoToStart
		End If
		
		'$ Input image 1:
		If (nParam And READ_IN_MAP) Then
			' Position 12 - i puts the leftmost character on the highest input: i = 11 reads
			' position 1 and i = 0 reads position 12. So "100000000001" sets inputs 11 and 0 and
			' clears the rest. Characters other than 0, 1 and carriage return leave that input
			' unchanged.
			i = 11
			
			Do 
				cInput = CChar(Mid(sInput, 12 - i, 1))
				
				If cInput = "0" Then
					' The image is redrawn only when bInputIsOn disagrees with the new state;
					' ChangeInputImage takes the input number 1-based.
					If (nRelayNum = cboRelNum.SelectedIndex) And Not (relRelays(nRelayNum).bIsAtUnlatch) And (bInputIsOn(i)) Then
						ChangeInputImage(i + 1, False)
					End If
					relRelays(nRelayNum).bInputs(i) = False
				ElseIf cInput = "1" Then 
					If (nRelayNum = cboRelNum.SelectedIndex) And Not (relRelays(nRelayNum).bIsAtUnlatch) And Not (bInputIsOn(i)) Then
						ChangeInputImage(i + 1, True)
					End If
					relRelays(nRelayNum).bInputs(i) = True
				ElseIf cInput = ControlChars.Cr Then 
					Exit Do
				End If
				
				i = i - 1
			Loop While i >= 0
		End If
	
' Only a latching relay reads a second input mode and map for unlatching. The test uses the stored
' nRelMode, which was refreshed above only if READ_REL_MODE was set.
BeginUnlatchOps: 
		'*** Unlatch options follow, we'll need to reset the modem if not able to continue reading
		
		If relRelays(nRelayNum).nRelMode <> REL_MODE_LATCH Then
			GoTo NextOption
		End If
		
		iLineNum = iLineNum + 1
		sInput = ""
		iResult = GetString(sInput, "Input mode: ")
		
		If iResult < 0 Then
			iError = 5
			GoTo exitread
		ElseIf iResult = 1 Then 
			iError = 3
			GoTo exitread
		End If
		
		' The parsing is the same as for the main input mode, but the result goes to
		' nInModeUnlatch.
		If (nParam And READ_IN_MODE) Then
			iLineNum = iLineNum + 1
			sInput = ""
			iResult = GetString(sInput, vbCr)
			
			If iResult < 0 Then
				iError = 5
				GoTo exitread
			ElseIf iResult = 1 Then 
				iError = 3
				GoTo exitread
			End If
			
			If InStr(sInput, "NXOR") Then
				i = IN_MODE_NXOR
			ElseIf InStr(sInput, "NOR") Then 
				i = IN_MODE_NOR
			ElseIf InStr(sInput, "XOR") Then 
				i = IN_MODE_XOR
			ElseIf InStr(sInput, "OR") Then 
				i = IN_MODE_OR
			ElseIf InStr(sInput, "NAND") Then 
				i = IN_MODE_NAND
			ElseIf InStr(sInput, "AND") Then 
				i = IN_MODE_AND
			ElseIf InStr(sInput, "NIL") Then 
				i = IN_MODE_NIL
			ElseIf InStr(sInput, "IL") Then 
				i = IN_MODE_IL
			Else
				i = IN_MODE_OR
			End If
			
			relRelays(nRelayNum).nInModeUnlatch = i
			
			' This is the mirror of the main-mode test: the unlatch settings are displayed only
			' while bIsAtUnlatch is True.
			If (nRelayNum = cboRelNum.SelectedIndex) And (i <> cboInputMode.SelectedIndex) And (relRelays(nRelayNum).bIsAtUnlatch) Then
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
					Select Case i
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
					cboInputMode.SelectedIndex = i
					ChangeInputMode(i)
			End If
		End If
		
		'  Input image
		iLineNum = iLineNum + 1
		sInput = ""
		iResult = GetString(sInput, "Input map: ")
		
		If iResult < 0 Then
			iError = 5
			GoTo exitread
		ElseIf iResult = 1 Then
			iError = 3
			GoTo exitread
		End If
		
		iLineNum = iLineNum + 1
		sInput = ""
		iResult = GetString(sInput, vbCr)
		
		If iResult < 0 Then
			iError = 5
			GoTo exitread
		ElseIf iResult = 1 Then
			iError = 3
			GoTo exitread
		End If
		
		' Even this late, a short map restarts from the escape; values already stored in relRelays
		' stay and are read again.
		If Len(sInput) < 13 Then
			bIsAtStartup = False
			GoTo GoToStart
		End If
		
		'$ Input image 1:
		If (nParam And READ_IN_MAP) Then
			i = 11
			
			Do 
				cInput = CChar(Mid(sInput, 12 - i, 1))
				
				If cInput = "0" Then
					If (nRelayNum = cboRelNum.SelectedIndex) And (relRelays(nRelayNum).bIsAtUnlatch) And (bInputIsOn(i)) Then
						ChangeInputImage(i + 1, False)
					End If
					' Unlatch bits go to bInputsUnlatch and leave the main bInputs untouched.
					relRelays(nRelayNum).bInputsUnlatch(i) = False
				ElseIf cInput = "1" Then 
					If (nRelayNum = cboRelNum.SelectedIndex) And (relRelays(nRelayNum).bIsAtUnlatch) And Not (bInputIsOn(i)) Then
						ChangeInputImage(i + 1, True)
					End If
					relRelays(nRelayNum).bInputsUnlatch(i) = True
				ElseIf cInput = ControlChars.Cr Then 
					Exit Do
				End If
				
				i = i - 1
			Loop While i >= 0
		End If
NextOption: 
		iLineNum = iLineNum + 1
		sInput = ""
		iResult = GetString(sInput, "counter: 0x")
		
		If iResult < 0 Then
			iError = 5
			GoTo exitread
		ElseIf iResult = 1 Then 
			iError = 3
			GoTo exitread
		End If
		
		If nParam And READ_CNTR Then
			iLineNum = iLineNum + 1
			' Presetting "&H" makes Val read the received digits as hex, stopping at the first
			' non-hex character; e.g. "&H1A" gives 26.
			sInput = "&H"
			iResult = GetString(sInput, vbCr)
			
			If iResult < 0 Then
				iError = 5
				GoTo exitread
			ElseIf iResult = 1 Then 
				iError = 3
				GoTo exitread
			End If

			relRelays(nRelayNum).lCntr = CLng(Val(sInput))
			' UpdateTime is called before the sliders below read nHours, nMins, nSecs and nMs.
			relRelays(nRelayNum).UpdateTime()

			If (nRelayNum = cboRelNum.SelectedIndex) Then
				trbHrs.Value = relRelays(nRelayNum).nHours
				trbMins.Value = relRelays(nRelayNum).nMins
				' The seconds slider holds seconds and nMs in one value; e.g. nSecs 5 and nMs 25
				' give 525.
				trbSecs.Value = (relRelays(nRelayNum).nSecs * 100) + relRelays(nRelayNum).nMs
				ChangeHrs(relRelays(nRelayNum).nHours)
				ChangeMins(relRelays(nRelayNum).nMins)
				ChangeSecs(relRelays(nRelayNum).nSecs, relRelays(nRelayNum).nMs)
			End If
		End If
		
		'  Relay status
		iLineNum = iLineNum + 1
		sInput = ""
		iResult = GetString(sInput, "status: ")
		
		If iResult < 0 Then
			iError = 5
			GoTo exitread
		ElseIf iResult = 1 Then 
			iError = 3
			GoTo exitread
		End If
		
		If nParam And READ_REL_STAT Then
			iLineNum = iLineNum + 1
			sInput = ""
			iResult = GetString(sInput, vbCr)
			
			If iResult < 0 Then
				iError = 5
				GoTo exitread
			ElseIf iResult = 1 Then
				iError = 3
				GoTo exitread
			End If
			
			' Text with neither word leaves bRelayClosed as it was.
			If InStr(sInput, "Open") Then
				relRelays(nRelayNum).bRelayClosed = False
			ElseIf InStr(sInput, "Closed") Then 
				relRelays(nRelayNum).bRelayClosed = True
			End If
		End If
		
		'  PC control
		iLineNum = iLineNum + 1
		sInput = ""
		iResult = GetString(sInput, "controlled: ")
		
		If iResult < 0 Then
			iError = 5
			GoTo exitread
		ElseIf iResult = 1 Then 
			iError = 3
			GoTo exitread
		End If
		
		If nParam And READ_SER_CTRL Then
			iLineNum = iLineNum + 1
			sInput = ""
			iResult = GetString(sInput, vbCr)
			
			If iResult < 0 Then
				iError = 5
				GoTo exitread
			ElseIf iResult = 1 Then 
				iError = 3
				GoTo exitread
			End If
			
			' For the shown relay, the checkbox and both manual buttons follow the flag; text with
			' neither No nor Yes changes nothing.
			If InStr(sInput, "No") Then
				relRelays(nRelayNum).bPCControl = False
				If (nRelayNum = cboRelNum.SelectedIndex) Then
					chkPCControl.CheckState = CheckState.Unchecked
					btnMoment.Enabled = False
					btnLatch.Enabled = False
				End If
			ElseIf InStr(sInput, "Yes") Then 
				relRelays(nRelayNum).bPCControl = True
				If (nRelayNum = cboRelNum.SelectedIndex) Then
					chkPCControl.CheckState = CheckState.Checked
					btnMoment.Enabled = True
					btnLatch.Enabled = True
				End If
			End If
		End If
		
		' Success is set only after every field has been read, so an earlier jump to exitread
		' keeps its failure code.
		iError = 0
		
		txtStatus.Text = "pREX successfully read."
		
exitread: 
		' A port that was already open when ReadRelay started is left open for the caller.
		If Not bWasOpen Then
            iResult = CloseSerPort()
        End If
		ReadRelay = iError
		Exit Function
				
	  
ErrorHandler:
        ' A runtime error returns the code current at that moment and still passes through
        ' exitread, so a port opened here is closed.
        ReadRelay = iError
        GoTo exitread
    End Function

    
#End Region

End Class
