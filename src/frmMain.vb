' Declares the main configuration form's controls, serial-port component and menu tree, along with
' the fixed codes the rest of the form uses: bit flags that choose which settings to read or
' program, numeric relay-mode and input-mode codes, header text for saved configuration files, and
' timeout and buffer sizes. The per-relay menu items come in sets of sixteen and the per-input
' items in sets of twelve, matching NUM_RELAYS and NUM_INPUTS, so any code that reaches them by
' relay or input number must keep the constants and the item sets in step. A few fields hold state
' shared between handlers, and kernel32 CreateFile and CloseHandle are imported so files can be
' opened by handle. Option Strict Off lets implicit narrowing conversions and late-bound calls
' compile in this file.
Option Strict Off
Option Explicit On
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' This is an ActiveX serial-communications wrapper. Because it is declared WithEvents,
	''' handlers that name it in a Handles clause receive its events, and assigning a new instance
	''' to the field moves those handlers to the new object.
	''' </summary>
	Friend WithEvents comSerPort As AxNETCommOCX.AxNETComm
	''' <summary>
	''' WinForms keeps at most one radio button checked among those that share a parent container,
	''' so this pair acts as a two-way choice only while both sit in the same container.
	''' </summary>
	Friend WithEvents rbUnlatch As System.Windows.Forms.RadioButton
	Friend WithEvents rbLatch As System.Windows.Forms.RadioButton
	''' <summary>
	''' There are ten relay-mode items in total (Mom, Tog, Le, Te, Ee, Ps, Min, Max, Deb, Latch),
	''' the same count as the REL_MODE codes 0 to 9 declared below.
	''' </summary>
	Friend WithEvents mnuEditChangeModeLatch As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeModeDeb As System.Windows.Forms.MenuItem
	Friend WithEvents MenuOptions As System.Windows.Forms.MenuItem
	Friend WithEvents mnuClearAll As System.Windows.Forms.MenuItem
	Friend WithEvents mnuClearRelay16 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuClearRelay15 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuClearRelay14 As System.Windows.Forms.MenuItem
	Friend WithEvents prbRdProgress As System.Windows.Forms.ProgressBar
	Friend WithEvents mnuClearRelay13 As System.Windows.Forms.MenuItem
	Friend WithEvents btnMoment As System.Windows.Forms.Button
	Friend WithEvents chkPCControl As System.Windows.Forms.CheckBox
	Friend WithEvents btnPgmAll As System.Windows.Forms.Button
	Friend WithEvents cboRelMode As System.Windows.Forms.ComboBox
	Friend WithEvents cboRelNum As System.Windows.Forms.ComboBox
	Friend WithEvents fraTime As System.Windows.Forms.GroupBox
	Friend WithEvents lblSecs As System.Windows.Forms.Label
	Friend WithEvents lblMins As System.Windows.Forms.Label
	Friend WithEvents lblHrs As System.Windows.Forms.Label
	Friend WithEvents imgRelay As System.Windows.Forms.PictureBox
	Friend WithEvents lblInputMode As System.Windows.Forms.Label
	Friend WithEvents imgLogo As System.Windows.Forms.PictureBox
	Friend WithEvents mnuClearRelay12 As System.Windows.Forms.MenuItem
	Friend WithEvents btnLatch As System.Windows.Forms.Button
	Friend WithEvents btnReadAll As System.Windows.Forms.Button
	Friend WithEvents txtSecs As System.Windows.Forms.TextBox
	Friend WithEvents txtMins As System.Windows.Forms.TextBox
	Friend WithEvents txtHrs As System.Windows.Forms.TextBox
	Friend WithEvents txtStatus As System.Windows.Forms.TextBox
	Friend WithEvents btnPgmRelay As System.Windows.Forms.Button
	Friend WithEvents btnReadRelay As System.Windows.Forms.Button
	Friend WithEvents cboInputMode As System.Windows.Forms.ComboBox
	Friend WithEvents lblStatus As System.Windows.Forms.Label
	Friend WithEvents lblPCControl As System.Windows.Forms.Label
	Friend WithEvents lblAction As System.Windows.Forms.Label
	Friend WithEvents mnuClearRelay11 As System.Windows.Forms.MenuItem
	Friend WithEvents imgLogicGate As System.Windows.Forms.PictureBox
	Friend WithEvents lblRelMode As System.Windows.Forms.Label
	Friend WithEvents lblRelayNum As System.Windows.Forms.Label
	Friend WithEvents fraProgAll As System.Windows.Forms.GroupBox
	Friend WithEvents fraProgRelay As System.Windows.Forms.GroupBox
	''' <summary>
	''' These three sliders sit alongside txtHrs, txtMins and txtSecs and the PGM_TIME_HRS, MINS and
	''' SECS flags, so a time value can be shown in either form.
	''' </summary>
	Friend WithEvents trbHrs As System.Windows.Forms.TrackBar
	Friend WithEvents trbMins As System.Windows.Forms.TrackBar
	Friend WithEvents trbSecs As System.Windows.Forms.TrackBar
	Friend WithEvents imgBackground As System.Windows.Forms.PictureBox
	Friend WithEvents lblSliSecs As System.Windows.Forms.Label
	Friend WithEvents mnuClear As System.Windows.Forms.MenuItem
	Friend WithEvents mnuClearRelay10 As System.Windows.Forms.MenuItem
	Friend WithEvents lblSliMins As System.Windows.Forms.Label
	Friend WithEvents lblSliHrs As System.Windows.Forms.Label
	''' <summary>
	''' A Forms timer raises Tick on the UI thread through the message loop, so no tick is delivered
	''' while a handler on that thread is blocked, for example inside Sleep.
	''' </summary>
	Friend WithEvents tmrTimer As System.Windows.Forms.Timer
	Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
	Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
	Friend WithEvents mnuFileNew As System.Windows.Forms.MenuItem
	Friend WithEvents mnuFileOpen As System.Windows.Forms.MenuItem
	Friend WithEvents mnuFileSave As System.Windows.Forms.MenuItem
	Friend WithEvents mnuFileSaveAs As System.Windows.Forms.MenuItem
	Friend WithEvents mnuFileExit As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
	Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
	Friend WithEvents mnuClearRelay9 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuFileSep1 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuFileSep2 As System.Windows.Forms.MenuItem
	''' <summary>
	''' The imgInput1 to imgInput12 pictures are twelve in all, one for each of NUM_INPUTS.
	''' </summary>
	Friend WithEvents imgInput12 As System.Windows.Forms.PictureBox
	Friend WithEvents mnuProgAll As System.Windows.Forms.MenuItem
	Friend WithEvents imgInput1 As System.Windows.Forms.PictureBox
	Friend WithEvents imgInput8 As System.Windows.Forms.PictureBox
	Friend WithEvents imgInput7 As System.Windows.Forms.PictureBox
	Friend WithEvents imgInput6 As System.Windows.Forms.PictureBox
	Friend WithEvents imgInput5 As System.Windows.Forms.PictureBox
	Friend WithEvents imgInput4 As System.Windows.Forms.PictureBox
	Friend WithEvents imgInput3 As System.Windows.Forms.PictureBox
	Friend WithEvents imgInput2 As System.Windows.Forms.PictureBox
	Friend WithEvents mnuClearRelay8 As System.Windows.Forms.MenuItem
	Friend WithEvents imgInput11 As System.Windows.Forms.PictureBox
	Friend WithEvents imgInput10 As System.Windows.Forms.PictureBox
	Friend WithEvents imgInput9 As System.Windows.Forms.PictureBox
	Friend WithEvents mnuTestMonitor As System.Windows.Forms.MenuItem
	Friend WithEvents mnuTest As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChange As System.Windows.Forms.MenuItem
	''' <summary>
	''' mnuEditChangeNum1 to mnuEditChangeNum16 give one item per relay, matching NUM_RELAYS.
	''' </summary>
	Friend WithEvents mnuEditChangeNum1 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeNum2 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeNum3 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeNum4 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeNum5 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeNum6 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuClearRelay7 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeNum7 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeNum8 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeNum9 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeNum10 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeNum11 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeNum12 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeNum13 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeNum14 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeNum15 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeNum16 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditSep As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeNum As System.Windows.Forms.MenuItem
	Friend WithEvents mnuClearRelay6 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeMode As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeInmode As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeModeMom As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeModeTog As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeModeLe As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeModeTe As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeModeEe As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeModePs As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeModeMin As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEditChangeModeMax As System.Windows.Forms.MenuItem
	''' <summary>
	''' There are eight input-mode items (Or, And, Xor, Il, Nor, Nand, Nxor, Nil), the same count as
	''' the IN_MODE codes 0 to 7.
	''' </summary>
	Friend WithEvents mnuChangeInmodeOr As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeInmodeAnd As System.Windows.Forms.MenuItem
	Friend WithEvents mnuClearRelay5 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeInmodeXor As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeInmodeIl As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeInmodeNor As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeInmodeNand As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeInmodeNxor As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeInmodeNil As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeTime As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeMap As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeMap2 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeMap3 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeMap4 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeMap5 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuClearRelay4 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeMap6 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeMap7 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeMap8 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeMap9 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeMap10 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeMap11 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuChangeMap12 As System.Windows.Forms.MenuItem
	''' <summary>
	''' mnuChangeMap1 to mnuChangeMap12 give one item per input, twelve in all, matching NUM_INPUTS.
	''' </summary>
	Friend WithEvents mnuChangeMap1 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuRead As System.Windows.Forms.MenuItem
	Friend WithEvents mnuReadRelay As System.Windows.Forms.MenuItem
	''' <summary>
	''' The read, program and clear menus each hold sixteen numbered relay items, so adding a relay
	''' means adding an item to all three sets.
	''' </summary>
	Friend WithEvents mnuReadRelay1 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuReadRelay2 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuClearRelay3 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuReadRelay3 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuReadRelay4 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuReadRelay5 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuReadRelay6 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuReadRelay7 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuReadRelay8 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuReadRelay9 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuReadRelay10 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuReadRelay11 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuReadRelay12 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuProgRelay16 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuReadRelay13 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuClearRelay2 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuReadRelay14 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuReadRelay15 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuReadRelay16 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuReadAll As System.Windows.Forms.MenuItem
	Friend WithEvents mnuProg As System.Windows.Forms.MenuItem
	Friend WithEvents mnuProgRelay As System.Windows.Forms.MenuItem
	Friend WithEvents mnuProgRelay1 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuProgRelay2 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuProgRelay3 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuProgRelay4 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuProgRelay5 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuProgRelay6 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuClearRelay1 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuProgRelay7 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuProgRelay8 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuProgRelay9 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuProgRelay10 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuProgRelay11 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuProgRelay12 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuProgRelay13 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuProgRelay14 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuProgRelay15 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuClearRelay As System.Windows.Forms.MenuItem

	Private components As System.ComponentModel.IContainer

	''' <summary>
	''' This wrapper blocks the calling thread for the given number of milliseconds. Called from the
	''' UI thread, it freezes painting, input and timer ticks for that long. Thread.Sleep throws
	''' ArgumentOutOfRangeException for negative values other than -1, and -1 waits forever.
	''' </summary>
	Private Sub Sleep(ByVal dwMilliseconds As Int32)
		System.Threading.Thread.Sleep(dwMilliseconds)
	End Sub

	''' <summary>
	''' Twelve inputs and sixteen relays. These bounds must agree with the counts of the imgInput,
	''' mnuChangeMap and per-relay menu items.
	''' </summary>
	Private Const NUM_INPUTS As Short = 12
	Private Const NUM_RELAYS As Short = 16

	'pRex definitions
	Private Const READ_TIMEOUT As Short = 30
	''' <summary>
	''' No unit is fixed by these values. WAIT_TIMEOUT and ACK_TIMEOUT equal READ_TIMEOUT at 30, and
	''' WRITE_TIMEOUT is 20.
	''' </summary>
	Private Const WAIT_TIMEOUT As Short = 30
	Private Const ACK_TIMEOUT As Short = 30
	''' <summary>
	''' At 10, TIMEOUT is the shortest of the timeout limits.
	''' </summary>
	Private Const TIMEOUT As Short = 10
	Private Const WRITE_TIMEOUT As Short = 20
	Private Const PAUSE_TIME As Short = 1
	''' <summary>
	''' The file buffers hold 1000 units each, slightly fewer than the 1024 of RCV_BUFFER_SIZE.
	''' </summary>
	Private Const FILE_IN_BUFFER_SIZE As Integer = 1000
	Private Const FILE_OUT_BUFFER_SIZE As Integer = 1000
	' Form Defs
	Private Const FORM_HEADER As String = "pRex Configuration Manager"
	''' <summary>
	''' Each header line ends in a comma, so when it is written as a line of comma-separated text
	''' the label is followed by an empty field.
	''' </summary>
	Private Const FILE_HEADER_LINE1 As String = "pRex Configuration File,"
	''' <summary>
	''' The doubled quotes inside the literal produce actual quote characters, so the text is stored
	''' as one quoted field and any comma inside it would not split the field.
	''' </summary>
	Private Const FILE_HEADER_LINE2 As String = """copyright 2004, SolleZo, Inc.""" & ","
	Private Const DATE_LINE As String = "Date created: "
	''' <summary>
	''' The leading comma leaves the first column empty. Six named columns follow, and the trailing
	''' comma adds an empty last field, giving eight fields per line.
	''' </summary>
	Private Const COLUMN_HEADER As String = ", Relay Number, Relay Mode, Input Mode, InputMap, Counter, PC-Control,"
	' Define Actions for Config Manager
	Private Const READ_REL_MODE As Short = 1
	''' <summary>
	''' Each READ_ flag is a distinct power of two from 1 to 32, so several can be joined with Or
	''' into one Short mask and tested with And. For example, READ_REL_MODE Or READ_IN_MAP gives 5,
	''' and 5 And READ_IN_MODE gives 0, so the input mode is not selected.
	''' </summary>
	Private Const READ_IN_MODE As Short = 2
	Private Const READ_IN_MAP As Short = 4
	Private Const READ_CNTR As Short = 8
	Private Const READ_REL_STAT As Short = 16
	Private Const READ_SER_CTRL As Short = 32
	''' <summary>
	''' This is Boolean, not Short. Under numeric conversion True becomes -1, whose bits include
	''' every READ_ flag above.
	''' </summary>
	Private Const READ_ALL As Boolean = True

	''' <summary>
	''' The PGM_ flags also run through powers of two, here 1 to 64, but the input map is 2 and the
	''' input mode is 4, the reverse of the READ_ flags. A READ_ mask therefore cannot be reused as
	''' a PGM_ mask.
	''' </summary>
	Private Const PGM_REL_MODE As Short = 1
	Private Const PGM_IN_MAP As Short = 2
	Private Const PGM_IN_MODE As Short = 4
	Private Const PGM_TIME_HRS As Short = 8
	Private Const PGM_TIME_MINS As Short = 16
	Private Const PGM_TIME_SECS As Short = 32
	Private Const PGM_TIME_MS As Short = 64
	''' <summary>
	''' Like READ_ALL, this is a Boolean whose numeric value -1 covers all the PGM_ bits.
	''' </summary>
	Private Const PGM_ALL As Boolean = True

	'Define Modes and InModes for Config Manager
	Private Const REL_MODE_MOM As Short = 0
	''' <summary>
	''' Relay modes are consecutive codes from 0 to 9. That lets a mode be used directly as a
	''' zero-based list index, provided cboRelMode and the menu items are listed in the same order.
	''' </summary>
	Private Const REL_MODE_TOG As Short = 1
	Private Const REL_MODE_LE As Short = 2
	Private Const REL_MODE_TE As Short = 3
	Private Const REL_MODE_EE As Short = 4
	Private Const REL_MODE_PS As Short = 5
	Private Const REL_MODE_MIN As Short = 6
	Private Const REL_MODE_MAX As Short = 7
	Private Const REL_MODE_DEB As Short = 8
	'AS244 latch mode only
	Private Const REL_MODE_LATCH As Short = 9

	''' <summary>
	''' Input modes are consecutive codes from 0 to 7, so each fits in three bits and can be used as
	''' a zero-based index into cboInputMode when its entries follow this order.
	''' </summary>
	Private Const IN_MODE_OR As Short = 0
	Private Const IN_MODE_AND As Short = 1
	Private Const IN_MODE_XOR As Short = 2
	Private Const IN_MODE_IL As Short = 3
	Private Const IN_MODE_NOR As Short = 4
	Private Const IN_MODE_NAND As Short = 5
	Private Const IN_MODE_NXOR As Short = 6
	Private Const IN_MODE_NIL As Short = 7

	'pRex Related Parameters
	'wait for buffer full or message terminator.
	Private Const RCV_BUFFER_SIZE As Short = 1024
	''' <summary>
	''' RcvCount is a counter shared between handlers. Like the other fields below, it starts at its
	''' default value: 0, False or Nothing.
	''' </summary>
	Private RcvCount As Integer
	' General Background Related stuff
	Private bPrexIsThere As Boolean
	''' <summary>
	''' sImgDir is a directory string, and it is Nothing until a value is assigned.
	''' </summary>
	Private sImgDir As String
	' pRex Related Variables
	Private sImgFile As String ' picture file being loaded
	' Relay structure
	Private nTimer As Short
	''' <summary>
	''' nTimerCount is a Short, so its values run from -32768 to 32767.
	''' </summary>
	Private nTimerCount As Short

	''' <summary>
	''' These are the Win32 values for the CreateFile parameters. Or-ing both share flags gives 3,
	''' which lets other handles read and write the file while it is open, and OPEN_EXISTING makes
	''' the call fail when the file is absent.
	''' </summary>
	Public Const FILE_SHARE_READ As Integer = &H1
	Public Const FILE_SHARE_WRITE As Integer = &H2
	Public Const OPEN_EXISTING As Integer = 3
	Public Const FILE_ATTRIBUTE_NORMAL As Integer = &H80

	''' <summary>
	''' This binds to the ANSI entry point, and a String passed ByVal in a Declare is marshalled as
	''' an ANSI string by default. The security structure is passed by reference, so an instance
	''' must be supplied. On failure the call returns INVALID_HANDLE_VALUE (-1 as an IntPtr), not
	''' zero.
	''' </summary>
	Public Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" ( _
	                ByVal lpFileName As String, _
	                ByVal dwDesiredAccess As Integer, _
	                ByVal dwShareMode As Integer, _
	                ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES, _
	                ByVal dwCreationDisposition As Integer, _
	                ByVal dwFlagsAndAttributes As Integer, _
	                ByVal hTemplateFile As IntPtr) As IntPtr

	''' <summary>
	''' Every handle that CreateFile returns successfully needs exactly one CloseHandle. The
	''' function returns nonzero on success and zero on failure.
	''' </summary>
	Public Declare Function CloseHandle Lib "kernel32" ( _
	                    ByVal hObject As IntPtr) As Integer

End Class
