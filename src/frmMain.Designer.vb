Option Strict Off
Option Explicit On
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.btnMoment = New System.Windows.Forms.Button
        Me.chkPCControl = New System.Windows.Forms.CheckBox
        Me.btnPgmAll = New System.Windows.Forms.Button
        Me.cboRelMode = New System.Windows.Forms.ComboBox
        Me.cboRelNum = New System.Windows.Forms.ComboBox
        Me.fraTime = New System.Windows.Forms.GroupBox
        Me.lblSliMins = New System.Windows.Forms.Label
        Me.trbHrs = New System.Windows.Forms.TrackBar
        Me.lblSliSecs = New System.Windows.Forms.Label
        Me.lblSliHrs = New System.Windows.Forms.Label
        Me.lblSecs = New System.Windows.Forms.Label
        Me.lblMins = New System.Windows.Forms.Label
        Me.lblHrs = New System.Windows.Forms.Label
        Me.trbMins = New System.Windows.Forms.TrackBar
        Me.trbSecs = New System.Windows.Forms.TrackBar
        Me.txtHrs = New System.Windows.Forms.TextBox
        Me.txtSecs = New System.Windows.Forms.TextBox
        Me.txtMins = New System.Windows.Forms.TextBox
        Me.imgRelay = New System.Windows.Forms.PictureBox
        Me.imgInput12 = New System.Windows.Forms.PictureBox
        Me.imgInput1 = New System.Windows.Forms.PictureBox
        Me.lblInputMode = New System.Windows.Forms.Label
        Me.imgInput8 = New System.Windows.Forms.PictureBox
        Me.imgInput7 = New System.Windows.Forms.PictureBox
        Me.imgInput6 = New System.Windows.Forms.PictureBox
        Me.imgInput5 = New System.Windows.Forms.PictureBox
        Me.imgInput4 = New System.Windows.Forms.PictureBox
        Me.imgInput3 = New System.Windows.Forms.PictureBox
        Me.imgInput2 = New System.Windows.Forms.PictureBox
        Me.imgLogo = New System.Windows.Forms.PictureBox
        Me.tmrTimer = New System.Windows.Forms.Timer(Me.components)
        Me.btnLatch = New System.Windows.Forms.Button
        Me.btnReadAll = New System.Windows.Forms.Button
        Me.txtStatus = New System.Windows.Forms.TextBox
        Me.btnPgmRelay = New System.Windows.Forms.Button
        Me.btnReadRelay = New System.Windows.Forms.Button
        Me.cboInputMode = New System.Windows.Forms.ComboBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblPCControl = New System.Windows.Forms.Label
        Me.fraProgAll = New System.Windows.Forms.GroupBox
        Me.prbRdProgress = New System.Windows.Forms.ProgressBar
        Me.fraProgRelay = New System.Windows.Forms.GroupBox
        Me.lblAction = New System.Windows.Forms.Label
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuFileNew = New System.Windows.Forms.MenuItem
        Me.mnuFileOpen = New System.Windows.Forms.MenuItem
        Me.mnuFileSep1 = New System.Windows.Forms.MenuItem
        Me.mnuFileSave = New System.Windows.Forms.MenuItem
        Me.mnuFileSaveAs = New System.Windows.Forms.MenuItem
        Me.mnuFileSep2 = New System.Windows.Forms.MenuItem
        Me.mnuFileExit = New System.Windows.Forms.MenuItem
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.mnuEditChange = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeNum = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeNum1 = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeNum2 = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeNum3 = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeNum4 = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeNum5 = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeNum6 = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeNum7 = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeNum8 = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeNum9 = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeNum10 = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeNum11 = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeNum12 = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeNum13 = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeNum14 = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeNum15 = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeNum16 = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeMode = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeModeMom = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeModeTog = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeModeLe = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeModeTe = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeModeEe = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeModePs = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeModeMin = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeModeMax = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeModeDeb = New System.Windows.Forms.MenuItem
        Me.mnuEditChangeModeLatch = New System.Windows.Forms.MenuItem
        Me.mnuChangeInmode = New System.Windows.Forms.MenuItem
        Me.mnuChangeInmodeOr = New System.Windows.Forms.MenuItem
        Me.mnuChangeInmodeAnd = New System.Windows.Forms.MenuItem
        Me.mnuChangeInmodeXor = New System.Windows.Forms.MenuItem
        Me.mnuChangeInmodeIl = New System.Windows.Forms.MenuItem
        Me.mnuChangeInmodeNor = New System.Windows.Forms.MenuItem
        Me.mnuChangeInmodeNand = New System.Windows.Forms.MenuItem
        Me.mnuChangeInmodeNxor = New System.Windows.Forms.MenuItem
        Me.mnuChangeInmodeNil = New System.Windows.Forms.MenuItem
        Me.mnuChangeMap = New System.Windows.Forms.MenuItem
        Me.mnuChangeMap1 = New System.Windows.Forms.MenuItem
        Me.mnuChangeMap2 = New System.Windows.Forms.MenuItem
        Me.mnuChangeMap3 = New System.Windows.Forms.MenuItem
        Me.mnuChangeMap4 = New System.Windows.Forms.MenuItem
        Me.mnuChangeMap5 = New System.Windows.Forms.MenuItem
        Me.mnuChangeMap6 = New System.Windows.Forms.MenuItem
        Me.mnuChangeMap7 = New System.Windows.Forms.MenuItem
        Me.mnuChangeMap8 = New System.Windows.Forms.MenuItem
        Me.mnuChangeMap9 = New System.Windows.Forms.MenuItem
        Me.mnuChangeMap10 = New System.Windows.Forms.MenuItem
        Me.mnuChangeMap11 = New System.Windows.Forms.MenuItem
        Me.mnuChangeMap12 = New System.Windows.Forms.MenuItem
        Me.mnuChangeTime = New System.Windows.Forms.MenuItem
        Me.mnuRead = New System.Windows.Forms.MenuItem
        Me.mnuReadRelay = New System.Windows.Forms.MenuItem
        Me.mnuReadRelay1 = New System.Windows.Forms.MenuItem
        Me.mnuReadRelay2 = New System.Windows.Forms.MenuItem
        Me.mnuReadRelay3 = New System.Windows.Forms.MenuItem
        Me.mnuReadRelay4 = New System.Windows.Forms.MenuItem
        Me.mnuReadRelay5 = New System.Windows.Forms.MenuItem
        Me.mnuReadRelay6 = New System.Windows.Forms.MenuItem
        Me.mnuReadRelay7 = New System.Windows.Forms.MenuItem
        Me.mnuReadRelay8 = New System.Windows.Forms.MenuItem
        Me.mnuReadRelay9 = New System.Windows.Forms.MenuItem
        Me.mnuReadRelay10 = New System.Windows.Forms.MenuItem
        Me.mnuReadRelay11 = New System.Windows.Forms.MenuItem
        Me.mnuReadRelay12 = New System.Windows.Forms.MenuItem
        Me.mnuReadRelay13 = New System.Windows.Forms.MenuItem
        Me.mnuReadRelay14 = New System.Windows.Forms.MenuItem
        Me.mnuReadRelay15 = New System.Windows.Forms.MenuItem
        Me.mnuReadRelay16 = New System.Windows.Forms.MenuItem
        Me.mnuReadAll = New System.Windows.Forms.MenuItem
        Me.mnuProg = New System.Windows.Forms.MenuItem
        Me.mnuProgRelay = New System.Windows.Forms.MenuItem
        Me.mnuProgRelay1 = New System.Windows.Forms.MenuItem
        Me.mnuProgRelay2 = New System.Windows.Forms.MenuItem
        Me.mnuProgRelay3 = New System.Windows.Forms.MenuItem
        Me.mnuProgRelay4 = New System.Windows.Forms.MenuItem
        Me.mnuProgRelay5 = New System.Windows.Forms.MenuItem
        Me.mnuProgRelay6 = New System.Windows.Forms.MenuItem
        Me.mnuProgRelay7 = New System.Windows.Forms.MenuItem
        Me.mnuProgRelay8 = New System.Windows.Forms.MenuItem
        Me.mnuProgRelay9 = New System.Windows.Forms.MenuItem
        Me.mnuProgRelay10 = New System.Windows.Forms.MenuItem
        Me.mnuProgRelay11 = New System.Windows.Forms.MenuItem
        Me.mnuProgRelay12 = New System.Windows.Forms.MenuItem
        Me.mnuProgRelay13 = New System.Windows.Forms.MenuItem
        Me.mnuProgRelay14 = New System.Windows.Forms.MenuItem
        Me.mnuProgRelay15 = New System.Windows.Forms.MenuItem
        Me.mnuProgRelay16 = New System.Windows.Forms.MenuItem
        Me.mnuProgAll = New System.Windows.Forms.MenuItem
        Me.mnuClear = New System.Windows.Forms.MenuItem
        Me.mnuClearRelay = New System.Windows.Forms.MenuItem
        Me.mnuClearRelay1 = New System.Windows.Forms.MenuItem
        Me.mnuClearRelay2 = New System.Windows.Forms.MenuItem
        Me.mnuClearRelay3 = New System.Windows.Forms.MenuItem
        Me.mnuClearRelay4 = New System.Windows.Forms.MenuItem
        Me.mnuClearRelay5 = New System.Windows.Forms.MenuItem
        Me.mnuClearRelay6 = New System.Windows.Forms.MenuItem
        Me.mnuClearRelay7 = New System.Windows.Forms.MenuItem
        Me.mnuClearRelay8 = New System.Windows.Forms.MenuItem
        Me.mnuClearRelay9 = New System.Windows.Forms.MenuItem
        Me.mnuClearRelay10 = New System.Windows.Forms.MenuItem
        Me.mnuClearRelay11 = New System.Windows.Forms.MenuItem
        Me.mnuClearRelay12 = New System.Windows.Forms.MenuItem
        Me.mnuClearRelay13 = New System.Windows.Forms.MenuItem
        Me.mnuClearRelay14 = New System.Windows.Forms.MenuItem
        Me.mnuClearRelay15 = New System.Windows.Forms.MenuItem
        Me.mnuClearRelay16 = New System.Windows.Forms.MenuItem
        Me.mnuClearAll = New System.Windows.Forms.MenuItem
        Me.mnuEditSep = New System.Windows.Forms.MenuItem
        Me.MenuOptions = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuTest = New System.Windows.Forms.MenuItem
        Me.mnuTestMonitor = New System.Windows.Forms.MenuItem
        Me.imgLogicGate = New System.Windows.Forms.PictureBox
        Me.lblRelMode = New System.Windows.Forms.Label
        Me.lblRelayNum = New System.Windows.Forms.Label
        Me.imgInput11 = New System.Windows.Forms.PictureBox
        Me.imgInput10 = New System.Windows.Forms.PictureBox
        Me.imgInput9 = New System.Windows.Forms.PictureBox
        Me.imgBackground = New System.Windows.Forms.PictureBox
        Me.rbLatch = New System.Windows.Forms.RadioButton
        Me.rbUnlatch = New System.Windows.Forms.RadioButton
        Me.comSerPort = New AxNETCommOCX.AxNETComm
        Me.fraTime.SuspendLayout()
        CType(Me.trbHrs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trbMins, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trbSecs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraProgAll.SuspendLayout()
        Me.fraProgRelay.SuspendLayout()
        CType(Me.comSerPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnMoment
        '
        Me.btnMoment.BackColor = System.Drawing.SystemColors.Control
        Me.btnMoment.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMoment.Enabled = False
        Me.btnMoment.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMoment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMoment.Location = New System.Drawing.Point(103, 250)
        Me.btnMoment.Name = "btnMoment"
        Me.btnMoment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnMoment.Size = New System.Drawing.Size(96, 25)
        Me.btnMoment.TabIndex = 58
        Me.btnMoment.Text = "Momentary Input"
        '
        'chkPCControl
        '
        Me.chkPCControl.BackColor = System.Drawing.SystemColors.Control
        Me.chkPCControl.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkPCControl.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPCControl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPCControl.Location = New System.Drawing.Point(16, 253)
        Me.chkPCControl.Name = "chkPCControl"
        Me.chkPCControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPCControl.Size = New System.Drawing.Size(15, 18)
        Me.chkPCControl.TabIndex = 57
        Me.chkPCControl.Text = "Check1"
        '
        'btnPgmAll
        '
        Me.btnPgmAll.BackColor = System.Drawing.SystemColors.Control
        Me.btnPgmAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPgmAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPgmAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPgmAll.Location = New System.Drawing.Point(112, 66)
        Me.btnPgmAll.Name = "btnPgmAll"
        Me.btnPgmAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPgmAll.Size = New System.Drawing.Size(88, 25)
        Me.btnPgmAll.TabIndex = 66
        Me.btnPgmAll.Text = "Program All"
        '
        'cboRelMode
        '
        Me.cboRelMode.BackColor = System.Drawing.SystemColors.Window
        Me.cboRelMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboRelMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRelMode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRelMode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboRelMode.Items.AddRange(New Object() {"Momentary", "Toggle", "Leading-Edge", "Trailing-Edge", "Either-Edge", "Pulse-stretch", "Min-Time", "Max-Time", "Debounce", "Latching"})
        Me.cboRelMode.Location = New System.Drawing.Point(96, 168)
        Me.cboRelMode.Name = "cboRelMode"
        Me.cboRelMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboRelMode.Size = New System.Drawing.Size(104, 22)
        Me.cboRelMode.TabIndex = 55
        '
        'cboRelNum
        '
        Me.cboRelNum.BackColor = System.Drawing.SystemColors.Window
        Me.cboRelNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboRelNum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRelNum.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRelNum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboRelNum.Items.AddRange(New Object() {"Relay 1", "Relay 2", "Relay 3", "Relay 4", "Relay 5", "Relay 6", "Relay 7", "Relay 8", "Relay 9", "Relay 10", "Relay 11", "Relay 12", "Relay 13", "Relay 14", "Relay 15", "Relay 16"})
        Me.cboRelNum.Location = New System.Drawing.Point(96, 128)
        Me.cboRelNum.Name = "cboRelNum"
        Me.cboRelNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboRelNum.Size = New System.Drawing.Size(104, 22)
        Me.cboRelNum.TabIndex = 54
        '
        'fraTime
        '
        Me.fraTime.BackColor = System.Drawing.SystemColors.Control
        Me.fraTime.Controls.Add(Me.lblSliMins)
        Me.fraTime.Controls.Add(Me.trbHrs)
        Me.fraTime.Controls.Add(Me.lblSliSecs)
        Me.fraTime.Controls.Add(Me.lblSliHrs)
        Me.fraTime.Controls.Add(Me.lblSecs)
        Me.fraTime.Controls.Add(Me.lblMins)
        Me.fraTime.Controls.Add(Me.lblHrs)
        Me.fraTime.Controls.Add(Me.trbMins)
        Me.fraTime.Controls.Add(Me.trbSecs)
        Me.fraTime.Controls.Add(Me.txtHrs)
        Me.fraTime.Controls.Add(Me.txtSecs)
        Me.fraTime.Controls.Add(Me.txtMins)
        Me.fraTime.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTime.Location = New System.Drawing.Point(224, 124)
        Me.fraTime.Name = "fraTime"
        Me.fraTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraTime.Size = New System.Drawing.Size(208, 192)
        Me.fraTime.TabIndex = 48
        Me.fraTime.TabStop = False
        Me.fraTime.Text = "Closure Time:"
        '
        'lblSliMins
        '
        Me.lblSliMins.BackColor = System.Drawing.SystemColors.Control
        Me.lblSliMins.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSliMins.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSliMins.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSliMins.Location = New System.Drawing.Point(43, 71)
        Me.lblSliMins.Name = "lblSliMins"
        Me.lblSliMins.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSliMins.Size = New System.Drawing.Size(48, 15)
        Me.lblSliMins.TabIndex = 29
        Me.lblSliMins.Text = "Minutes"
        Me.lblSliMins.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'trbHrs
        '
        Me.trbHrs.Location = New System.Drawing.Point(8, 32)
        Me.trbHrs.Maximum = 45
        Me.trbHrs.Name = "trbHrs"
        Me.trbHrs.Size = New System.Drawing.Size(136, 45)
        Me.trbHrs.TabIndex = 31
        Me.trbHrs.TickFrequency = 5
        '
        'lblSliSecs
        '
        Me.lblSliSecs.BackColor = System.Drawing.SystemColors.Control
        Me.lblSliSecs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSliSecs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSliSecs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSliSecs.Location = New System.Drawing.Point(43, 123)
        Me.lblSliSecs.Name = "lblSliSecs"
        Me.lblSliSecs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSliSecs.Size = New System.Drawing.Size(48, 16)
        Me.lblSliSecs.TabIndex = 30
        Me.lblSliSecs.Text = "Seconds"
        Me.lblSliSecs.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSliHrs
        '
        Me.lblSliHrs.BackColor = System.Drawing.SystemColors.Control
        Me.lblSliHrs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSliHrs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSliHrs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSliHrs.Location = New System.Drawing.Point(45, 21)
        Me.lblSliHrs.Name = "lblSliHrs"
        Me.lblSliHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSliHrs.Size = New System.Drawing.Size(48, 12)
        Me.lblSliHrs.TabIndex = 28
        Me.lblSliHrs.Text = "Hours"
        Me.lblSliHrs.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSecs
        '
        Me.lblSecs.BackColor = System.Drawing.SystemColors.Control
        Me.lblSecs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSecs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSecs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSecs.Location = New System.Drawing.Point(168, 147)
        Me.lblSecs.Name = "lblSecs"
        Me.lblSecs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSecs.Size = New System.Drawing.Size(32, 15)
        Me.lblSecs.TabIndex = 2
        Me.lblSecs.Text = "Secs"
        Me.lblSecs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMins
        '
        Me.lblMins.BackColor = System.Drawing.SystemColors.Control
        Me.lblMins.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMins.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMins.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMins.Location = New System.Drawing.Point(168, 91)
        Me.lblMins.Name = "lblMins"
        Me.lblMins.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMins.Size = New System.Drawing.Size(27, 15)
        Me.lblMins.TabIndex = 3
        Me.lblMins.Text = "Mins"
        Me.lblMins.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHrs
        '
        Me.lblHrs.BackColor = System.Drawing.SystemColors.Control
        Me.lblHrs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHrs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHrs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHrs.Location = New System.Drawing.Point(168, 34)
        Me.lblHrs.Name = "lblHrs"
        Me.lblHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHrs.Size = New System.Drawing.Size(21, 18)
        Me.lblHrs.TabIndex = 4
        Me.lblHrs.Text = "Hrs"
        Me.lblHrs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'trbMins
        '
        Me.trbMins.Location = New System.Drawing.Point(8, 87)
        Me.trbMins.Maximum = 59
        Me.trbMins.Name = "trbMins"
        Me.trbMins.Size = New System.Drawing.Size(136, 45)
        Me.trbMins.TabIndex = 32
        Me.trbMins.TickFrequency = 10
        '
        'trbSecs
        '
        Me.trbSecs.LargeChange = 500
        Me.trbSecs.Location = New System.Drawing.Point(8, 142)
        Me.trbSecs.Maximum = 5999
        Me.trbSecs.Name = "trbSecs"
        Me.trbSecs.Size = New System.Drawing.Size(120, 45)
        Me.trbSecs.TabIndex = 33
        Me.trbSecs.TickFrequency = 1000
        '
        'txtHrs
        '
        Me.txtHrs.AcceptsReturn = True
        Me.txtHrs.AutoSize = False
        Me.txtHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHrs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHrs.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHrs.Location = New System.Drawing.Point(144, 33)
        Me.txtHrs.MaxLength = 2
        Me.txtHrs.Name = "txtHrs"
        Me.txtHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHrs.Size = New System.Drawing.Size(21, 19)
        Me.txtHrs.TabIndex = 60
        Me.txtHrs.Text = "0"
        Me.txtHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSecs
        '
        Me.txtSecs.AcceptsReturn = True
        Me.txtSecs.AutoSize = False
        Me.txtSecs.BackColor = System.Drawing.SystemColors.Window
        Me.txtSecs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSecs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSecs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSecs.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSecs.Location = New System.Drawing.Point(128, 145)
        Me.txtSecs.MaxLength = 5
        Me.txtSecs.Name = "txtSecs"
        Me.txtSecs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSecs.Size = New System.Drawing.Size(36, 19)
        Me.txtSecs.TabIndex = 62
        Me.txtSecs.Text = "0.00"
        Me.txtSecs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMins
        '
        Me.txtMins.AcceptsReturn = True
        Me.txtMins.AutoSize = False
        Me.txtMins.BackColor = System.Drawing.SystemColors.Window
        Me.txtMins.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMins.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMins.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMins.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtMins.Location = New System.Drawing.Point(144, 89)
        Me.txtMins.MaxLength = 2
        Me.txtMins.Name = "txtMins"
        Me.txtMins.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMins.Size = New System.Drawing.Size(21, 19)
        Me.txtMins.TabIndex = 61
        Me.txtMins.Text = "0"
        Me.txtMins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'imgRelay
        '
        Me.imgRelay.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgRelay.Image = CType(resources.GetObject("imgRelay.Image"), System.Drawing.Image)
        Me.imgRelay.Location = New System.Drawing.Point(822, 226)
        Me.imgRelay.Name = "imgRelay"
        Me.imgRelay.Size = New System.Drawing.Size(128, 80)
        Me.imgRelay.TabIndex = 69
        Me.imgRelay.TabStop = False
        '
        'imgInput12
        '
        Me.imgInput12.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgInput12.Image = CType(resources.GetObject("imgInput12.Image"), System.Drawing.Image)
        Me.imgInput12.Location = New System.Drawing.Point(448, 480)
        Me.imgInput12.Name = "imgInput12"
        Me.imgInput12.Size = New System.Drawing.Size(128, 32)
        Me.imgInput12.TabIndex = 70
        Me.imgInput12.TabStop = False
        Me.imgInput12.Tag = "12"
        '
        'imgInput1
        '
        Me.imgInput1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgInput1.Image = CType(resources.GetObject("imgInput1.Image"), System.Drawing.Image)
        Me.imgInput1.Location = New System.Drawing.Point(448, 18)
        Me.imgInput1.Name = "imgInput1"
        Me.imgInput1.Size = New System.Drawing.Size(128, 32)
        Me.imgInput1.TabIndex = 71
        Me.imgInput1.TabStop = False
        Me.imgInput1.Tag = "1"
        '
        'lblInputMode
        '
        Me.lblInputMode.BackColor = System.Drawing.SystemColors.Control
        Me.lblInputMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInputMode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInputMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInputMode.Location = New System.Drawing.Point(16, 208)
        Me.lblInputMode.Name = "lblInputMode"
        Me.lblInputMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInputMode.Size = New System.Drawing.Size(68, 15)
        Me.lblInputMode.TabIndex = 50
        Me.lblInputMode.Text = "Input Mode:"
        Me.lblInputMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'imgInput8
        '
        Me.imgInput8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgInput8.Image = CType(resources.GetObject("imgInput8.Image"), System.Drawing.Image)
        Me.imgInput8.Location = New System.Drawing.Point(448, 312)
        Me.imgInput8.Name = "imgInput8"
        Me.imgInput8.Size = New System.Drawing.Size(128, 32)
        Me.imgInput8.TabIndex = 76
        Me.imgInput8.TabStop = False
        Me.imgInput8.Tag = "8"
        '
        'imgInput7
        '
        Me.imgInput7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgInput7.Image = CType(resources.GetObject("imgInput7.Image"), System.Drawing.Image)
        Me.imgInput7.Location = New System.Drawing.Point(448, 270)
        Me.imgInput7.Name = "imgInput7"
        Me.imgInput7.Size = New System.Drawing.Size(128, 32)
        Me.imgInput7.TabIndex = 77
        Me.imgInput7.TabStop = False
        Me.imgInput7.Tag = "7"
        '
        'imgInput6
        '
        Me.imgInput6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgInput6.Image = CType(resources.GetObject("imgInput6.Image"), System.Drawing.Image)
        Me.imgInput6.Location = New System.Drawing.Point(448, 228)
        Me.imgInput6.Name = "imgInput6"
        Me.imgInput6.Size = New System.Drawing.Size(128, 32)
        Me.imgInput6.TabIndex = 78
        Me.imgInput6.TabStop = False
        Me.imgInput6.Tag = "6"
        '
        'imgInput5
        '
        Me.imgInput5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgInput5.Image = CType(resources.GetObject("imgInput5.Image"), System.Drawing.Image)
        Me.imgInput5.Location = New System.Drawing.Point(448, 186)
        Me.imgInput5.Name = "imgInput5"
        Me.imgInput5.Size = New System.Drawing.Size(128, 32)
        Me.imgInput5.TabIndex = 79
        Me.imgInput5.TabStop = False
        Me.imgInput5.Tag = "5"
        '
        'imgInput4
        '
        Me.imgInput4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgInput4.Image = CType(resources.GetObject("imgInput4.Image"), System.Drawing.Image)
        Me.imgInput4.Location = New System.Drawing.Point(448, 144)
        Me.imgInput4.Name = "imgInput4"
        Me.imgInput4.Size = New System.Drawing.Size(128, 32)
        Me.imgInput4.TabIndex = 80
        Me.imgInput4.TabStop = False
        Me.imgInput4.Tag = "4"
        '
        'imgInput3
        '
        Me.imgInput3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgInput3.Image = CType(resources.GetObject("imgInput3.Image"), System.Drawing.Image)
        Me.imgInput3.Location = New System.Drawing.Point(448, 102)
        Me.imgInput3.Name = "imgInput3"
        Me.imgInput3.Size = New System.Drawing.Size(128, 32)
        Me.imgInput3.TabIndex = 81
        Me.imgInput3.TabStop = False
        Me.imgInput3.Tag = "3"
        '
        'imgInput2
        '
        Me.imgInput2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgInput2.Image = CType(resources.GetObject("imgInput2.Image"), System.Drawing.Image)
        Me.imgInput2.Location = New System.Drawing.Point(448, 60)
        Me.imgInput2.Name = "imgInput2"
        Me.imgInput2.Size = New System.Drawing.Size(128, 32)
        Me.imgInput2.TabIndex = 82
        Me.imgInput2.TabStop = False
        Me.imgInput2.Tag = "2"
        '
        'imgLogo
        '
        Me.imgLogo.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgLogo.Image = CType(resources.GetObject("imgLogo.Image"), System.Drawing.Image)
        Me.imgLogo.Location = New System.Drawing.Point(8, 8)
        Me.imgLogo.Name = "imgLogo"
        Me.imgLogo.Size = New System.Drawing.Size(328, 88)
        Me.imgLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgLogo.TabIndex = 83
        Me.imgLogo.TabStop = False
        '
        'btnLatch
        '
        Me.btnLatch.BackColor = System.Drawing.SystemColors.Control
        Me.btnLatch.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnLatch.Enabled = False
        Me.btnLatch.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLatch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnLatch.Location = New System.Drawing.Point(103, 290)
        Me.btnLatch.Name = "btnLatch"
        Me.btnLatch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnLatch.Size = New System.Drawing.Size(96, 25)
        Me.btnLatch.TabIndex = 59
        Me.btnLatch.Text = "Latch Input"
        '
        'btnReadAll
        '
        Me.btnReadAll.BackColor = System.Drawing.SystemColors.Control
        Me.btnReadAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnReadAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReadAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnReadAll.Location = New System.Drawing.Point(112, 21)
        Me.btnReadAll.Name = "btnReadAll"
        Me.btnReadAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnReadAll.Size = New System.Drawing.Size(88, 25)
        Me.btnReadAll.TabIndex = 65
        Me.btnReadAll.Text = "Read All"
        '
        'txtStatus
        '
        Me.txtStatus.AcceptsReturn = True
        Me.txtStatus.AutoSize = False
        Me.txtStatus.BackColor = System.Drawing.SystemColors.Window
        Me.txtStatus.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStatus.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStatus.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStatus.Location = New System.Drawing.Point(8, 368)
        Me.txtStatus.MaxLength = 0
        Me.txtStatus.Multiline = True
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStatus.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStatus.Size = New System.Drawing.Size(192, 136)
        Me.txtStatus.TabIndex = 53
        Me.txtStatus.Text = ""
        '
        'btnPgmRelay
        '
        Me.btnPgmRelay.BackColor = System.Drawing.SystemColors.Control
        Me.btnPgmRelay.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPgmRelay.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPgmRelay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPgmRelay.Location = New System.Drawing.Point(8, 66)
        Me.btnPgmRelay.Name = "btnPgmRelay"
        Me.btnPgmRelay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPgmRelay.Size = New System.Drawing.Size(88, 25)
        Me.btnPgmRelay.TabIndex = 64
        Me.btnPgmRelay.Text = "Program Relay"
        '
        'btnReadRelay
        '
        Me.btnReadRelay.BackColor = System.Drawing.SystemColors.Control
        Me.btnReadRelay.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnReadRelay.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReadRelay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnReadRelay.Location = New System.Drawing.Point(8, 21)
        Me.btnReadRelay.Name = "btnReadRelay"
        Me.btnReadRelay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnReadRelay.Size = New System.Drawing.Size(88, 25)
        Me.btnReadRelay.TabIndex = 63
        Me.btnReadRelay.Text = "Read Relay"
        '
        'cboInputMode
        '
        Me.cboInputMode.BackColor = System.Drawing.SystemColors.Window
        Me.cboInputMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboInputMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInputMode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboInputMode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboInputMode.Items.AddRange(New Object() {"OR", "AND", "XOR", "Interlocked (IL)", "NOR", "NAND", "NXOR", "NIL"})
        Me.cboInputMode.Location = New System.Drawing.Point(96, 208)
        Me.cboInputMode.Name = "cboInputMode"
        Me.cboInputMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboInputMode.Size = New System.Drawing.Size(104, 22)
        Me.cboInputMode.TabIndex = 56
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.SystemColors.Control
        Me.lblStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStatus.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStatus.Location = New System.Drawing.Point(10, 352)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStatus.Size = New System.Drawing.Size(45, 16)
        Me.lblStatus.TabIndex = 68
        Me.lblStatus.Text = "Status:"
        '
        'lblPCControl
        '
        Me.lblPCControl.BackColor = System.Drawing.SystemColors.Control
        Me.lblPCControl.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPCControl.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPCControl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPCControl.Location = New System.Drawing.Point(32, 255)
        Me.lblPCControl.Name = "lblPCControl"
        Me.lblPCControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPCControl.Size = New System.Drawing.Size(59, 13)
        Me.lblPCControl.TabIndex = 67
        Me.lblPCControl.Text = "PC-Control"
        '
        'fraProgAll
        '
        Me.fraProgAll.BackColor = System.Drawing.SystemColors.Control
        Me.fraProgAll.Controls.Add(Me.prbRdProgress)
        Me.fraProgAll.Controls.Add(Me.fraProgRelay)
        Me.fraProgAll.Controls.Add(Me.lblAction)
        Me.fraProgAll.Controls.Add(Me.btnPgmAll)
        Me.fraProgAll.Controls.Add(Me.btnPgmRelay)
        Me.fraProgAll.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraProgAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraProgAll.Location = New System.Drawing.Point(224, 360)
        Me.fraProgAll.Name = "fraProgAll"
        Me.fraProgAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraProgAll.Size = New System.Drawing.Size(208, 144)
        Me.fraProgAll.TabIndex = 49
        Me.fraProgAll.TabStop = False
        '
        'prbRdProgress
        '
        Me.prbRdProgress.Location = New System.Drawing.Point(22, 104)
        Me.prbRdProgress.Maximum = 31
        Me.prbRdProgress.Name = "prbRdProgress"
        Me.prbRdProgress.Size = New System.Drawing.Size(164, 16)
        Me.prbRdProgress.Step = 1
        Me.prbRdProgress.TabIndex = 34
        '
        'fraProgRelay
        '
        Me.fraProgRelay.BackColor = System.Drawing.SystemColors.Control
        Me.fraProgRelay.Controls.Add(Me.btnReadRelay)
        Me.fraProgRelay.Controls.Add(Me.btnReadAll)
        Me.fraProgRelay.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraProgRelay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraProgRelay.Location = New System.Drawing.Point(0, 0)
        Me.fraProgRelay.Name = "fraProgRelay"
        Me.fraProgRelay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraProgRelay.Size = New System.Drawing.Size(208, 56)
        Me.fraProgRelay.TabIndex = 33
        Me.fraProgRelay.TabStop = False
        Me.fraProgRelay.Text = "Read/Program:"
        '
        'lblAction
        '
        Me.lblAction.BackColor = System.Drawing.SystemColors.Control
        Me.lblAction.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAction.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAction.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAction.Location = New System.Drawing.Point(15, 122)
        Me.lblAction.Name = "lblAction"
        Me.lblAction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAction.Size = New System.Drawing.Size(181, 15)
        Me.lblAction.TabIndex = 32
        Me.lblAction.Text = "Reading pRex..."
        Me.lblAction.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblAction.Visible = False
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuEdit, Me.mnuHelp, Me.mnuTest})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileNew, Me.mnuFileOpen, Me.mnuFileSep1, Me.mnuFileSave, Me.mnuFileSaveAs, Me.mnuFileSep2, Me.mnuFileExit})
        Me.mnuFile.Text = "&File"
        '
        'mnuFileNew
        '
        Me.mnuFileNew.Index = 0
        Me.mnuFileNew.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.mnuFileNew.Text = "&New"
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Index = 1
        Me.mnuFileOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.mnuFileOpen.Text = "&Open..."
        '
        'mnuFileSep1
        '
        Me.mnuFileSep1.Index = 2
        Me.mnuFileSep1.Text = "-"
        '
        'mnuFileSave
        '
        Me.mnuFileSave.Index = 3
        Me.mnuFileSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnuFileSave.Text = "&Save"
        '
        'mnuFileSaveAs
        '
        Me.mnuFileSaveAs.Index = 4
        Me.mnuFileSaveAs.Text = "S&ave As..."
        '
        'mnuFileSep2
        '
        Me.mnuFileSep2.Index = 5
        Me.mnuFileSep2.Text = "-"
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Index = 6
        Me.mnuFileExit.Shortcut = System.Windows.Forms.Shortcut.CtrlQ
        Me.mnuFileExit.Text = "E&xit"
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 1
        Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditChange, Me.mnuRead, Me.mnuProg, Me.mnuClear, Me.mnuEditSep, Me.MenuOptions})
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuEditChange
        '
        Me.mnuEditChange.Index = 0
        Me.mnuEditChange.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditChangeNum, Me.mnuEditChangeMode, Me.mnuChangeInmode, Me.mnuChangeMap, Me.mnuChangeTime})
        Me.mnuEditChange.Text = "C&hange Relay"
        '
        'mnuEditChangeNum
        '
        Me.mnuEditChangeNum.Index = 0
        Me.mnuEditChangeNum.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditChangeNum1, Me.mnuEditChangeNum2, Me.mnuEditChangeNum3, Me.mnuEditChangeNum4, Me.mnuEditChangeNum5, Me.mnuEditChangeNum6, Me.mnuEditChangeNum7, Me.mnuEditChangeNum8, Me.mnuEditChangeNum9, Me.mnuEditChangeNum10, Me.mnuEditChangeNum11, Me.mnuEditChangeNum12, Me.mnuEditChangeNum13, Me.mnuEditChangeNum14, Me.mnuEditChangeNum15, Me.mnuEditChangeNum16})
        Me.mnuEditChangeNum.Text = "&Number"
        '
        'mnuEditChangeNum1
        '
        Me.mnuEditChangeNum1.Checked = True
        Me.mnuEditChangeNum1.DefaultItem = True
        Me.mnuEditChangeNum1.Index = 0
        Me.mnuEditChangeNum1.RadioCheck = True
        Me.mnuEditChangeNum1.Shortcut = System.Windows.Forms.Shortcut.Ctrl1
        Me.mnuEditChangeNum1.ShowShortcut = False
        Me.mnuEditChangeNum1.Text = "Relay &1"
        '
        'mnuEditChangeNum2
        '
        Me.mnuEditChangeNum2.Index = 1
        Me.mnuEditChangeNum2.RadioCheck = True
        Me.mnuEditChangeNum2.Shortcut = System.Windows.Forms.Shortcut.Ctrl2
        Me.mnuEditChangeNum2.ShowShortcut = False
        Me.mnuEditChangeNum2.Text = "Relay &2"
        '
        'mnuEditChangeNum3
        '
        Me.mnuEditChangeNum3.Index = 2
        Me.mnuEditChangeNum3.RadioCheck = True
        Me.mnuEditChangeNum3.Shortcut = System.Windows.Forms.Shortcut.Ctrl3
        Me.mnuEditChangeNum3.ShowShortcut = False
        Me.mnuEditChangeNum3.Text = "Relay &3"
        '
        'mnuEditChangeNum4
        '
        Me.mnuEditChangeNum4.Index = 3
        Me.mnuEditChangeNum4.RadioCheck = True
        Me.mnuEditChangeNum4.Shortcut = System.Windows.Forms.Shortcut.Ctrl4
        Me.mnuEditChangeNum4.ShowShortcut = False
        Me.mnuEditChangeNum4.Text = "Relay &4"
        '
        'mnuEditChangeNum5
        '
        Me.mnuEditChangeNum5.Index = 4
        Me.mnuEditChangeNum5.RadioCheck = True
        Me.mnuEditChangeNum5.Shortcut = System.Windows.Forms.Shortcut.Ctrl5
        Me.mnuEditChangeNum5.ShowShortcut = False
        Me.mnuEditChangeNum5.Text = "Relay &5"
        '
        'mnuEditChangeNum6
        '
        Me.mnuEditChangeNum6.Index = 5
        Me.mnuEditChangeNum6.RadioCheck = True
        Me.mnuEditChangeNum6.Shortcut = System.Windows.Forms.Shortcut.Ctrl6
        Me.mnuEditChangeNum6.ShowShortcut = False
        Me.mnuEditChangeNum6.Text = "Relay &6"
        '
        'mnuEditChangeNum7
        '
        Me.mnuEditChangeNum7.Index = 6
        Me.mnuEditChangeNum7.RadioCheck = True
        Me.mnuEditChangeNum7.Shortcut = System.Windows.Forms.Shortcut.Ctrl7
        Me.mnuEditChangeNum7.ShowShortcut = False
        Me.mnuEditChangeNum7.Text = "Relay &7"
        '
        'mnuEditChangeNum8
        '
        Me.mnuEditChangeNum8.Index = 7
        Me.mnuEditChangeNum8.RadioCheck = True
        Me.mnuEditChangeNum8.Shortcut = System.Windows.Forms.Shortcut.Ctrl8
        Me.mnuEditChangeNum8.ShowShortcut = False
        Me.mnuEditChangeNum8.Text = "Relay &8"
        '
        'mnuEditChangeNum9
        '
        Me.mnuEditChangeNum9.Index = 8
        Me.mnuEditChangeNum9.RadioCheck = True
        Me.mnuEditChangeNum9.Shortcut = System.Windows.Forms.Shortcut.Ctrl9
        Me.mnuEditChangeNum9.ShowShortcut = False
        Me.mnuEditChangeNum9.Text = "Relay &9"
        '
        'mnuEditChangeNum10
        '
        Me.mnuEditChangeNum10.Index = 9
        Me.mnuEditChangeNum10.RadioCheck = True
        Me.mnuEditChangeNum10.Shortcut = System.Windows.Forms.Shortcut.Ctrl0
        Me.mnuEditChangeNum10.ShowShortcut = False
        Me.mnuEditChangeNum10.Text = "Relay 1&0"
        '
        'mnuEditChangeNum11
        '
        Me.mnuEditChangeNum11.Index = 10
        Me.mnuEditChangeNum11.RadioCheck = True
        Me.mnuEditChangeNum11.Shortcut = System.Windows.Forms.Shortcut.CtrlShift1
        Me.mnuEditChangeNum11.ShowShortcut = False
        Me.mnuEditChangeNum11.Text = "&Relay 11"
        '
        'mnuEditChangeNum12
        '
        Me.mnuEditChangeNum12.Index = 11
        Me.mnuEditChangeNum12.RadioCheck = True
        Me.mnuEditChangeNum12.Shortcut = System.Windows.Forms.Shortcut.CtrlShift2
        Me.mnuEditChangeNum12.ShowShortcut = False
        Me.mnuEditChangeNum12.Text = "R&elay 12"
        '
        'mnuEditChangeNum13
        '
        Me.mnuEditChangeNum13.Index = 12
        Me.mnuEditChangeNum13.RadioCheck = True
        Me.mnuEditChangeNum13.Shortcut = System.Windows.Forms.Shortcut.CtrlShift3
        Me.mnuEditChangeNum13.ShowShortcut = False
        Me.mnuEditChangeNum13.Text = "Re&lay 13"
        '
        'mnuEditChangeNum14
        '
        Me.mnuEditChangeNum14.Index = 13
        Me.mnuEditChangeNum14.RadioCheck = True
        Me.mnuEditChangeNum14.Shortcut = System.Windows.Forms.Shortcut.CtrlShift4
        Me.mnuEditChangeNum14.ShowShortcut = False
        Me.mnuEditChangeNum14.Text = "Rel&ay 14"
        '
        'mnuEditChangeNum15
        '
        Me.mnuEditChangeNum15.Index = 14
        Me.mnuEditChangeNum15.RadioCheck = True
        Me.mnuEditChangeNum15.Shortcut = System.Windows.Forms.Shortcut.CtrlShift5
        Me.mnuEditChangeNum15.ShowShortcut = False
        Me.mnuEditChangeNum15.Text = "Rela&y 15"
        '
        'mnuEditChangeNum16
        '
        Me.mnuEditChangeNum16.Index = 15
        Me.mnuEditChangeNum16.RadioCheck = True
        Me.mnuEditChangeNum16.Shortcut = System.Windows.Forms.Shortcut.CtrlShift6
        Me.mnuEditChangeNum16.ShowShortcut = False
        Me.mnuEditChangeNum16.Text = "Relay& 16"
        '
        'mnuEditChangeMode
        '
        Me.mnuEditChangeMode.Index = 1
        Me.mnuEditChangeMode.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditChangeModeMom, Me.mnuEditChangeModeTog, Me.mnuEditChangeModeLe, Me.mnuEditChangeModeTe, Me.mnuEditChangeModeEe, Me.mnuEditChangeModePs, Me.mnuEditChangeModeMin, Me.mnuEditChangeModeMax, Me.mnuEditChangeModeDeb, Me.mnuEditChangeModeLatch})
        Me.mnuEditChangeMode.Text = "&Mode"
        '
        'mnuEditChangeModeMom
        '
        Me.mnuEditChangeModeMom.Checked = True
        Me.mnuEditChangeModeMom.DefaultItem = True
        Me.mnuEditChangeModeMom.Index = 0
        Me.mnuEditChangeModeMom.RadioCheck = True
        Me.mnuEditChangeModeMom.Text = "&Momentary"
        '
        'mnuEditChangeModeTog
        '
        Me.mnuEditChangeModeTog.Index = 1
        Me.mnuEditChangeModeTog.RadioCheck = True
        Me.mnuEditChangeModeTog.Text = "&Toggle"
        '
        'mnuEditChangeModeLe
        '
        Me.mnuEditChangeModeLe.Index = 2
        Me.mnuEditChangeModeLe.RadioCheck = True
        Me.mnuEditChangeModeLe.Text = "&Leading-Edge"
        '
        'mnuEditChangeModeTe
        '
        Me.mnuEditChangeModeTe.Index = 3
        Me.mnuEditChangeModeTe.RadioCheck = True
        Me.mnuEditChangeModeTe.Text = "T&railing-Edge"
        '
        'mnuEditChangeModeEe
        '
        Me.mnuEditChangeModeEe.Index = 4
        Me.mnuEditChangeModeEe.RadioCheck = True
        Me.mnuEditChangeModeEe.Text = "&Either-Edge"
        '
        'mnuEditChangeModePs
        '
        Me.mnuEditChangeModePs.Index = 5
        Me.mnuEditChangeModePs.RadioCheck = True
        Me.mnuEditChangeModePs.Text = "&Pulse-Stretch"
        '
        'mnuEditChangeModeMin
        '
        Me.mnuEditChangeModeMin.Index = 6
        Me.mnuEditChangeModeMin.RadioCheck = True
        Me.mnuEditChangeModeMin.Text = "Mi&n-Time"
        '
        'mnuEditChangeModeMax
        '
        Me.mnuEditChangeModeMax.Index = 7
        Me.mnuEditChangeModeMax.RadioCheck = True
        Me.mnuEditChangeModeMax.Text = "Ma&x-Time"
        '
        'mnuEditChangeModeDeb
        '
        Me.mnuEditChangeModeDeb.Index = 8
        Me.mnuEditChangeModeDeb.RadioCheck = True
        Me.mnuEditChangeModeDeb.Text = "&Debounce"
        '
        'mnuEditChangeModeLatch
        '
        Me.mnuEditChangeModeLatch.Index = 9
        Me.mnuEditChangeModeLatch.RadioCheck = True
        Me.mnuEditChangeModeLatch.Text = "L&atching"
        '
        'mnuChangeInmode
        '
        Me.mnuChangeInmode.Index = 2
        Me.mnuChangeInmode.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuChangeInmodeOr, Me.mnuChangeInmodeAnd, Me.mnuChangeInmodeXor, Me.mnuChangeInmodeIl, Me.mnuChangeInmodeNor, Me.mnuChangeInmodeNand, Me.mnuChangeInmodeNxor, Me.mnuChangeInmodeNil})
        Me.mnuChangeInmode.Text = "&Input Mode"
        '
        'mnuChangeInmodeOr
        '
        Me.mnuChangeInmodeOr.Checked = True
        Me.mnuChangeInmodeOr.DefaultItem = True
        Me.mnuChangeInmodeOr.Index = 0
        Me.mnuChangeInmodeOr.RadioCheck = True
        Me.mnuChangeInmodeOr.Text = "&OR"
        '
        'mnuChangeInmodeAnd
        '
        Me.mnuChangeInmodeAnd.Index = 1
        Me.mnuChangeInmodeAnd.RadioCheck = True
        Me.mnuChangeInmodeAnd.Text = "&AND"
        '
        'mnuChangeInmodeXor
        '
        Me.mnuChangeInmodeXor.Index = 2
        Me.mnuChangeInmodeXor.RadioCheck = True
        Me.mnuChangeInmodeXor.Text = "&XOR"
        '
        'mnuChangeInmodeIl
        '
        Me.mnuChangeInmodeIl.Index = 3
        Me.mnuChangeInmodeIl.RadioCheck = True
        Me.mnuChangeInmodeIl.Text = "&IL"
        '
        'mnuChangeInmodeNor
        '
        Me.mnuChangeInmodeNor.Index = 4
        Me.mnuChangeInmodeNor.RadioCheck = True
        Me.mnuChangeInmodeNor.Text = "&NOR"
        '
        'mnuChangeInmodeNand
        '
        Me.mnuChangeInmodeNand.Index = 5
        Me.mnuChangeInmodeNand.RadioCheck = True
        Me.mnuChangeInmodeNand.Text = "NAN&D"
        '
        'mnuChangeInmodeNxor
        '
        Me.mnuChangeInmodeNxor.Index = 6
        Me.mnuChangeInmodeNxor.RadioCheck = True
        Me.mnuChangeInmodeNxor.Text = "NXO&R"
        '
        'mnuChangeInmodeNil
        '
        Me.mnuChangeInmodeNil.Index = 7
        Me.mnuChangeInmodeNil.RadioCheck = True
        Me.mnuChangeInmodeNil.Text = "NI&L"
        '
        'mnuChangeMap
        '
        Me.mnuChangeMap.Index = 3
        Me.mnuChangeMap.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuChangeMap1, Me.mnuChangeMap2, Me.mnuChangeMap3, Me.mnuChangeMap4, Me.mnuChangeMap5, Me.mnuChangeMap6, Me.mnuChangeMap7, Me.mnuChangeMap8, Me.mnuChangeMap9, Me.mnuChangeMap10, Me.mnuChangeMap11, Me.mnuChangeMap12})
        Me.mnuChangeMap.Text = "In&put Map"
        '
        'mnuChangeMap1
        '
        Me.mnuChangeMap1.Index = 0
        Me.mnuChangeMap1.Text = "Input &1"
        Me.mnuChangeMap1.Tag = "1"
        '
        'mnuChangeMap2
        '
        Me.mnuChangeMap2.Index = 1
        Me.mnuChangeMap2.Text = "Input &2"
        Me.mnuChangeMap2.Tag = "2"
        '
        'mnuChangeMap3
        '
        Me.mnuChangeMap3.Index = 2
        Me.mnuChangeMap3.Text = "Input &3"
        Me.mnuChangeMap3.Tag = "3"
        '
        'mnuChangeMap4
        '
        Me.mnuChangeMap4.Index = 3
        Me.mnuChangeMap4.Text = "Input &4"
        Me.mnuChangeMap4.Tag = "4"
        '
        'mnuChangeMap5
        '
        Me.mnuChangeMap5.Index = 4
        Me.mnuChangeMap5.Text = "Input &5"
        Me.mnuChangeMap5.Tag = "5"
        '
        'mnuChangeMap6
        '
        Me.mnuChangeMap6.Index = 5
        Me.mnuChangeMap6.Text = "Input &6"
        Me.mnuChangeMap6.Tag = "6"
        '
        'mnuChangeMap7
        '
        Me.mnuChangeMap7.Index = 6
        Me.mnuChangeMap7.Text = "Input &7"
        Me.mnuChangeMap7.Tag = "7"
        '
        'mnuChangeMap8
        '
        Me.mnuChangeMap8.Index = 7
        Me.mnuChangeMap8.Text = "Input &8"
        Me.mnuChangeMap8.Tag = "8"
        '
        'mnuChangeMap9
        '
        Me.mnuChangeMap9.Index = 8
        Me.mnuChangeMap9.Text = "Input &9"
        Me.mnuChangeMap9.Tag = "9"
        '
        'mnuChangeMap10
        '
        Me.mnuChangeMap10.Index = 9
        Me.mnuChangeMap10.Text = "Input 1&0"
        Me.mnuChangeMap10.Tag = "10"
        '
        'mnuChangeMap11
        '
        Me.mnuChangeMap11.Index = 10
        Me.mnuChangeMap11.Text = "&Input 11"
        Me.mnuChangeMap11.Tag = "11"
        '
        'mnuChangeMap12
        '
        Me.mnuChangeMap12.Index = 11
        Me.mnuChangeMap12.Text = "I&nput 12"
        Me.mnuChangeMap12.Tag = "12"
        '
        'mnuChangeTime
        '
        Me.mnuChangeTime.Index = 4
        Me.mnuChangeTime.Text = "Closure &Time..."
        '
        'mnuRead
        '
        Me.mnuRead.Index = 1
        Me.mnuRead.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuReadRelay, Me.mnuReadAll})
        Me.mnuRead.Text = "&Read"
        '
        'mnuReadRelay
        '
        Me.mnuReadRelay.Index = 0
        Me.mnuReadRelay.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuReadRelay1, Me.mnuReadRelay2, Me.mnuReadRelay3, Me.mnuReadRelay4, Me.mnuReadRelay5, Me.mnuReadRelay6, Me.mnuReadRelay7, Me.mnuReadRelay8, Me.mnuReadRelay9, Me.mnuReadRelay10, Me.mnuReadRelay11, Me.mnuReadRelay12, Me.mnuReadRelay13, Me.mnuReadRelay14, Me.mnuReadRelay15, Me.mnuReadRelay16})
        Me.mnuReadRelay.Text = "&Relay"
        '
        'mnuReadRelay1
        '
        Me.mnuReadRelay1.Index = 0
        Me.mnuReadRelay1.Text = "&1"
        '
        'mnuReadRelay2
        '
        Me.mnuReadRelay2.Index = 1
        Me.mnuReadRelay2.Text = "&2"
        '
        'mnuReadRelay3
        '
        Me.mnuReadRelay3.Index = 2
        Me.mnuReadRelay3.Text = "&3"
        '
        'mnuReadRelay4
        '
        Me.mnuReadRelay4.Index = 3
        Me.mnuReadRelay4.Text = "&4"
        '
        'mnuReadRelay5
        '
        Me.mnuReadRelay5.Index = 4
        Me.mnuReadRelay5.Text = "&5"
        '
        'mnuReadRelay6
        '
        Me.mnuReadRelay6.Index = 5
        Me.mnuReadRelay6.Text = "&6"
        '
        'mnuReadRelay7
        '
        Me.mnuReadRelay7.Index = 6
        Me.mnuReadRelay7.Text = "&7"
        '
        'mnuReadRelay8
        '
        Me.mnuReadRelay8.Index = 7
        Me.mnuReadRelay8.Text = "&8"
        '
        'mnuReadRelay9
        '
        Me.mnuReadRelay9.Index = 8
        Me.mnuReadRelay9.Text = "&9"
        '
        'mnuReadRelay10
        '
        Me.mnuReadRelay10.Index = 9
        Me.mnuReadRelay10.Text = "1&0"
        '
        'mnuReadRelay11
        '
        Me.mnuReadRelay11.Index = 10
        Me.mnuReadRelay11.Text = "11"
        '
        'mnuReadRelay12
        '
        Me.mnuReadRelay12.Index = 11
        Me.mnuReadRelay12.Text = "12"
        '
        'mnuReadRelay13
        '
        Me.mnuReadRelay13.Index = 12
        Me.mnuReadRelay13.Text = "13"
        '
        'mnuReadRelay14
        '
        Me.mnuReadRelay14.Index = 13
        Me.mnuReadRelay14.Text = "14"
        '
        'mnuReadRelay15
        '
        Me.mnuReadRelay15.Index = 14
        Me.mnuReadRelay15.Text = "15"
        '
        'mnuReadRelay16
        '
        Me.mnuReadRelay16.Index = 15
        Me.mnuReadRelay16.Text = "16"
        '
        'mnuReadAll
        '
        Me.mnuReadAll.Index = 1
        Me.mnuReadAll.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        Me.mnuReadAll.Text = "&All"
        '
        'mnuProg
        '
        Me.mnuProg.Index = 2
        Me.mnuProg.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuProgRelay, Me.mnuProgAll})
        Me.mnuProg.Text = "Pro&gram"
        '
        'mnuProgRelay
        '
        Me.mnuProgRelay.Index = 0
        Me.mnuProgRelay.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuProgRelay1, Me.mnuProgRelay2, Me.mnuProgRelay3, Me.mnuProgRelay4, Me.mnuProgRelay5, Me.mnuProgRelay6, Me.mnuProgRelay7, Me.mnuProgRelay8, Me.mnuProgRelay9, Me.mnuProgRelay10, Me.mnuProgRelay11, Me.mnuProgRelay12, Me.mnuProgRelay13, Me.mnuProgRelay14, Me.mnuProgRelay15, Me.mnuProgRelay16})
        Me.mnuProgRelay.Text = "&Relay"
        '
        'mnuProgRelay1
        '
        Me.mnuProgRelay1.Index = 0
        Me.mnuProgRelay1.Text = "&1"
        '
        'mnuProgRelay2
        '
        Me.mnuProgRelay2.Index = 1
        Me.mnuProgRelay2.Text = "&2"
        '
        'mnuProgRelay3
        '
        Me.mnuProgRelay3.Index = 2
        Me.mnuProgRelay3.Text = "&3"
        '
        'mnuProgRelay4
        '
        Me.mnuProgRelay4.Index = 3
        Me.mnuProgRelay4.Text = "&4"
        '
        'mnuProgRelay5
        '
        Me.mnuProgRelay5.Index = 4
        Me.mnuProgRelay5.Text = "&5"
        '
        'mnuProgRelay6
        '
        Me.mnuProgRelay6.Index = 5
        Me.mnuProgRelay6.Text = "&6"
        '
        'mnuProgRelay7
        '
        Me.mnuProgRelay7.Index = 6
        Me.mnuProgRelay7.Text = "&7"
        '
        'mnuProgRelay8
        '
        Me.mnuProgRelay8.Index = 7
        Me.mnuProgRelay8.Text = "&8"
        '
        'mnuProgRelay9
        '
        Me.mnuProgRelay9.Index = 8
        Me.mnuProgRelay9.Text = "&9"
        '
        'mnuProgRelay10
        '
        Me.mnuProgRelay10.Index = 9
        Me.mnuProgRelay10.Text = "1&0"
        '
        'mnuProgRelay11
        '
        Me.mnuProgRelay11.Index = 10
        Me.mnuProgRelay11.Text = "11"
        '
        'mnuProgRelay12
        '
        Me.mnuProgRelay12.Index = 11
        Me.mnuProgRelay12.Text = "12"
        '
        'mnuProgRelay13
        '
        Me.mnuProgRelay13.Index = 12
        Me.mnuProgRelay13.Text = "13"
        '
        'mnuProgRelay14
        '
        Me.mnuProgRelay14.Index = 13
        Me.mnuProgRelay14.Text = "14"
        '
        'mnuProgRelay15
        '
        Me.mnuProgRelay15.Index = 14
        Me.mnuProgRelay15.Text = "15"
        '
        'mnuProgRelay16
        '
        Me.mnuProgRelay16.Index = 15
        Me.mnuProgRelay16.Text = "16"
        '
        'mnuProgAll
        '
        Me.mnuProgAll.Index = 1
        Me.mnuProgAll.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.mnuProgAll.Text = "&All"
        '
        'mnuClear
        '
        Me.mnuClear.Index = 3
        Me.mnuClear.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuClearRelay, Me.mnuClearAll})
        Me.mnuClear.Text = "Cl&ear"
        '
        'mnuClearRelay
        '
        Me.mnuClearRelay.Index = 0
        Me.mnuClearRelay.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuClearRelay1, Me.mnuClearRelay2, Me.mnuClearRelay3, Me.mnuClearRelay4, Me.mnuClearRelay5, Me.mnuClearRelay6, Me.mnuClearRelay7, Me.mnuClearRelay8, Me.mnuClearRelay9, Me.mnuClearRelay10, Me.mnuClearRelay11, Me.mnuClearRelay12, Me.mnuClearRelay13, Me.mnuClearRelay14, Me.mnuClearRelay15, Me.mnuClearRelay16})
        Me.mnuClearRelay.Text = "&Relay"
        '
        'mnuClearRelay1
        '
        Me.mnuClearRelay1.Index = 0
        Me.mnuClearRelay1.Text = "&1"
        '
        'mnuClearRelay2
        '
        Me.mnuClearRelay2.Index = 1
        Me.mnuClearRelay2.Text = "&2"
        '
        'mnuClearRelay3
        '
        Me.mnuClearRelay3.Index = 2
        Me.mnuClearRelay3.Text = "&3"
        '
        'mnuClearRelay4
        '
        Me.mnuClearRelay4.Index = 3
        Me.mnuClearRelay4.Text = "&4"
        '
        'mnuClearRelay5
        '
        Me.mnuClearRelay5.Index = 4
        Me.mnuClearRelay5.Text = "&5"
        '
        'mnuClearRelay6
        '
        Me.mnuClearRelay6.Index = 5
        Me.mnuClearRelay6.Text = "&6"
        '
        'mnuClearRelay7
        '
        Me.mnuClearRelay7.Index = 6
        Me.mnuClearRelay7.Text = "&7"
        '
        'mnuClearRelay8
        '
        Me.mnuClearRelay8.Index = 7
        Me.mnuClearRelay8.Text = "&8"
        '
        'mnuClearRelay9
        '
        Me.mnuClearRelay9.Index = 8
        Me.mnuClearRelay9.Text = "&9"
        '
        'mnuClearRelay10
        '
        Me.mnuClearRelay10.Index = 9
        Me.mnuClearRelay10.Text = "1&0"
        '
        'mnuClearRelay11
        '
        Me.mnuClearRelay11.Index = 10
        Me.mnuClearRelay11.Text = "11"
        '
        'mnuClearRelay12
        '
        Me.mnuClearRelay12.Index = 11
        Me.mnuClearRelay12.Text = "12"
        '
        'mnuClearRelay13
        '
        Me.mnuClearRelay13.Index = 12
        Me.mnuClearRelay13.Text = "13"
        '
        'mnuClearRelay14
        '
        Me.mnuClearRelay14.Index = 13
        Me.mnuClearRelay14.Text = "14"
        '
        'mnuClearRelay15
        '
        Me.mnuClearRelay15.Index = 14
        Me.mnuClearRelay15.Text = "15"
        '
        'mnuClearRelay16
        '
        Me.mnuClearRelay16.Index = 15
        Me.mnuClearRelay16.Text = "16"
        '
        'mnuClearAll
        '
        Me.mnuClearAll.Index = 1
        Me.mnuClearAll.Shortcut = System.Windows.Forms.Shortcut.CtrlDel
        Me.mnuClearAll.Text = "&All"
        '
        'mnuEditSep
        '
        Me.mnuEditSep.Index = 4
        Me.mnuEditSep.Text = "-"
        '
        'MenuOptions
        '
        Me.MenuOptions.Index = 5
        Me.MenuOptions.Text = "&Options..."
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 2
        Me.mnuHelp.Text = "&Help"
        '
        'mnuTest
        '
        Me.mnuTest.Index = 3
        Me.mnuTest.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuTestMonitor})
        Me.mnuTest.Text = "&Test"
        Me.mnuTest.Visible = False
        '
        'mnuTestMonitor
        '
        Me.mnuTestMonitor.Index = 0
        Me.mnuTestMonitor.Text = "&Monitor Relays"
        '
        'imgLogicGate
        '
        Me.imgLogicGate.BackColor = System.Drawing.Color.FromArgb(CType(CType(183, Byte), Integer), CType(CType(183, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.imgLogicGate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgLogicGate.Image = CType(resources.GetObject("imgLogicGate.Image"), System.Drawing.Image)
        Me.imgLogicGate.Location = New System.Drawing.Point(662, 202)
        Me.imgLogicGate.Name = "imgLogicGate"
        Me.imgLogicGate.Size = New System.Drawing.Size(162, 128)
        Me.imgLogicGate.TabIndex = 72
        Me.imgLogicGate.TabStop = False
        '
        'lblRelMode
        '
        Me.lblRelMode.BackColor = System.Drawing.SystemColors.Control
        Me.lblRelMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRelMode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRelMode.Location = New System.Drawing.Point(16, 168)
        Me.lblRelMode.Name = "lblRelMode"
        Me.lblRelMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRelMode.Size = New System.Drawing.Size(69, 16)
        Me.lblRelMode.TabIndex = 51
        Me.lblRelMode.Text = "Relay Mode:"
        Me.lblRelMode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRelayNum
        '
        Me.lblRelayNum.BackColor = System.Drawing.SystemColors.Control
        Me.lblRelayNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRelayNum.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelayNum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRelayNum.Location = New System.Drawing.Point(16, 128)
        Me.lblRelayNum.Name = "lblRelayNum"
        Me.lblRelayNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRelayNum.Size = New System.Drawing.Size(80, 17)
        Me.lblRelayNum.TabIndex = 52
        Me.lblRelayNum.Text = "Relay Number:"
        Me.lblRelayNum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'imgInput11
        '
        Me.imgInput11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgInput11.Image = CType(resources.GetObject("imgInput11.Image"), System.Drawing.Image)
        Me.imgInput11.Location = New System.Drawing.Point(448, 438)
        Me.imgInput11.Name = "imgInput11"
        Me.imgInput11.Size = New System.Drawing.Size(128, 32)
        Me.imgInput11.TabIndex = 73
        Me.imgInput11.TabStop = False
        Me.imgInput11.Tag = "11"
        '
        'imgInput10
        '
        Me.imgInput10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgInput10.Image = CType(resources.GetObject("imgInput10.Image"), System.Drawing.Image)
        Me.imgInput10.Location = New System.Drawing.Point(448, 396)
        Me.imgInput10.Name = "imgInput10"
        Me.imgInput10.Size = New System.Drawing.Size(128, 32)
        Me.imgInput10.TabIndex = 74
        Me.imgInput10.TabStop = False
        Me.imgInput10.Tag = "10"
        '
        'imgInput9
        '
        Me.imgInput9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgInput9.Image = CType(resources.GetObject("imgInput9.Image"), System.Drawing.Image)
        Me.imgInput9.Location = New System.Drawing.Point(448, 354)
        Me.imgInput9.Name = "imgInput9"
        Me.imgInput9.Size = New System.Drawing.Size(128, 32)
        Me.imgInput9.TabIndex = 75
        Me.imgInput9.TabStop = False
        Me.imgInput9.Tag = "9"
        '
        'imgBackground
        '
        Me.imgBackground.BackColor = System.Drawing.Color.FromArgb(CType(CType(183, Byte), Integer), CType(CType(183, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.imgBackground.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.imgBackground.Cursor = System.Windows.Forms.Cursors.Default
        Me.imgBackground.Location = New System.Drawing.Point(440, 8)
        Me.imgBackground.Name = "imgBackground"
        Me.imgBackground.Size = New System.Drawing.Size(516, 516)
        Me.imgBackground.TabIndex = 84
        Me.imgBackground.TabStop = False
        '
        'rbLatch
        '
        Me.rbLatch.Checked = True
        Me.rbLatch.Enabled = False
        Me.rbLatch.Location = New System.Drawing.Point(356, 16)
        Me.rbLatch.Name = "rbLatch"
        Me.rbLatch.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.rbLatch.Size = New System.Drawing.Size(72, 32)
        Me.rbLatch.TabIndex = 86
        Me.rbLatch.TabStop = True
        Me.rbLatch.Text = "Latching Input"
        '
        'rbUnlatch
        '
        Me.rbUnlatch.Enabled = False
        Me.rbUnlatch.Location = New System.Drawing.Point(348, 48)
        Me.rbUnlatch.Name = "rbUnlatch"
        Me.rbUnlatch.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.rbUnlatch.Size = New System.Drawing.Size(80, 32)
        Me.rbUnlatch.TabIndex = 87
        Me.rbUnlatch.Text = "Unlatching Input"
        '
        'comSerPort
        '
        Me.comSerPort.Enabled = True
        Me.comSerPort.Location = New System.Drawing.Point(936, 506)
        Me.comSerPort.Name = "comSerPort"
        Me.comSerPort.OcxState = CType(resources.GetObject("comSerPort.OcxState"), System.Windows.Forms.AxHost.State)
        Me.comSerPort.Size = New System.Drawing.Size(17, 16)
        Me.comSerPort.TabIndex = 88
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(958, 527)
        Me.Controls.Add(Me.comSerPort)
        Me.Controls.Add(Me.rbUnlatch)
        Me.Controls.Add(Me.rbLatch)
        Me.Controls.Add(Me.cboRelMode)
        Me.Controls.Add(Me.cboRelNum)
        Me.Controls.Add(Me.imgRelay)
        Me.Controls.Add(Me.imgInput12)
        Me.Controls.Add(Me.imgInput1)
        Me.Controls.Add(Me.lblInputMode)
        Me.Controls.Add(Me.imgInput8)
        Me.Controls.Add(Me.imgInput7)
        Me.Controls.Add(Me.imgInput6)
        Me.Controls.Add(Me.imgInput5)
        Me.Controls.Add(Me.imgInput4)
        Me.Controls.Add(Me.imgInput3)
        Me.Controls.Add(Me.imgInput2)
        Me.Controls.Add(Me.imgLogo)
        Me.Controls.Add(Me.btnLatch)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.cboInputMode)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lblPCControl)
        Me.Controls.Add(Me.fraProgAll)
        Me.Controls.Add(Me.imgLogicGate)
        Me.Controls.Add(Me.lblRelMode)
        Me.Controls.Add(Me.lblRelayNum)
        Me.Controls.Add(Me.imgInput11)
        Me.Controls.Add(Me.imgInput10)
        Me.Controls.Add(Me.imgInput9)
        Me.Controls.Add(Me.imgBackground)
        Me.Controls.Add(Me.btnMoment)
        Me.Controls.Add(Me.chkPCControl)
        Me.Controls.Add(Me.fraTime)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.mnuMain
        Me.Name = "frmMain"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = FORM_HEADER
        Me.fraTime.ResumeLayout(False)
        CType(Me.trbHrs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trbMins, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trbSecs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraProgAll.ResumeLayout(False)
        Me.fraProgRelay.ResumeLayout(False)
        CType(Me.comSerPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
