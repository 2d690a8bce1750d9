<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnOkay As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cboComPorts As System.Windows.Forms.ComboBox
    Friend WithEvents fraAtStartup As System.Windows.Forms.GroupBox
    Friend WithEvents lblSerPort As System.Windows.Forms.Label
    Friend WithEvents rbReadCurrent As System.Windows.Forms.RadioButton
    Friend WithEvents rbLoadLast As System.Windows.Forms.RadioButton
    Friend WithEvents rbLoadNew As System.Windows.Forms.RadioButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOkay = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.cboComPorts = New System.Windows.Forms.ComboBox
        Me.fraAtStartup = New System.Windows.Forms.GroupBox
        Me.rbLoadNew = New System.Windows.Forms.RadioButton
        Me.rbLoadLast = New System.Windows.Forms.RadioButton
        Me.rbReadCurrent = New System.Windows.Forms.RadioButton
        Me.lblSerPort = New System.Windows.Forms.Label
        Me.fraAtStartup.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOkay
        '
        Me.btnOkay.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOkay.Location = New System.Drawing.Point(14, 176)
        Me.btnOkay.Name = "btnOkay"
        Me.btnOkay.Size = New System.Drawing.Size(85, 27)
        Me.btnOkay.TabIndex = 0
        Me.btnOkay.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(136, 176)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'cboComPorts
        '
        Me.cboComPorts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboComPorts.Items.AddRange(New Object() {"COM1", "COM2", "COM3", "COM4"})
        Me.cboComPorts.Location = New System.Drawing.Point(84, 18)
        Me.cboComPorts.Name = "cboComPorts"
        Me.cboComPorts.Size = New System.Drawing.Size(74, 21)
        Me.cboComPorts.TabIndex = 2
        '
        'fraAtStartup
        '
        Me.fraAtStartup.Controls.Add(Me.rbLoadNew)
        Me.fraAtStartup.Controls.Add(Me.rbLoadLast)
        Me.fraAtStartup.Controls.Add(Me.rbReadCurrent)
        Me.fraAtStartup.Location = New System.Drawing.Point(10, 54)
        Me.fraAtStartup.Name = "fraAtStartup"
        Me.fraAtStartup.Size = New System.Drawing.Size(215, 110)
        Me.fraAtStartup.TabIndex = 3
        Me.fraAtStartup.TabStop = False
        Me.fraAtStartup.Text = "At Startup:"
        '
        'rbLoadNew
        '
        Me.rbLoadNew.Location = New System.Drawing.Point(12, 76)
        Me.rbLoadNew.Name = "rbLoadNew"
        Me.rbLoadNew.Size = New System.Drawing.Size(187, 24)
        Me.rbLoadNew.TabIndex = 2
        Me.rbLoadNew.Tag = "3"
        Me.rbLoadNew.Text = "Load new (blank) configuration"
        '
        'rbLoadLast
        '
        Me.rbLoadLast.Location = New System.Drawing.Point(12, 48)
        Me.rbLoadLast.Name = "rbLoadLast"
        Me.rbLoadLast.Size = New System.Drawing.Size(175, 24)
        Me.rbLoadLast.TabIndex = 1
        Me.rbLoadLast.Tag = "2"
        Me.rbLoadLast.Text = "Load last configuration file"
        '
        'rbReadCurrent
        '
        Me.rbReadCurrent.Checked = True
        Me.rbReadCurrent.Location = New System.Drawing.Point(12, 20)
        Me.rbReadCurrent.Name = "rbReadCurrent"
        Me.rbReadCurrent.Size = New System.Drawing.Size(190, 24)
        Me.rbReadCurrent.TabIndex = 0
        Me.rbReadCurrent.TabStop = True
        Me.rbReadCurrent.Tag = "1"
        Me.rbReadCurrent.Text = "Read current pREX configuration"
        '
        'lblSerPort
        '
        Me.lblSerPort.Location = New System.Drawing.Point(12, 22)
        Me.lblSerPort.Name = "lblSerPort"
        Me.lblSerPort.Size = New System.Drawing.Size(66, 15)
        Me.lblSerPort.TabIndex = 4
        Me.lblSerPort.Text = "Serial Port:"
        Me.lblSerPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dlgOptions
        '
        Me.AcceptButton = Me.btnOkay
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(232, 238)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblSerPort)
        Me.Controls.Add(Me.fraAtStartup)
        Me.Controls.Add(Me.cboComPorts)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOkay)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        Me.fraAtStartup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
