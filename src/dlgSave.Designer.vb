<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgSave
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
    Friend WithEvents fraSave As System.Windows.Forms.GroupBox
    Friend WithEvents rbYes As System.Windows.Forms.RadioButton
    Friend WithEvents rbNo As System.Windows.Forms.RadioButton
    Friend WithEvents rbCancel As System.Windows.Forms.RadioButton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOkay = New System.Windows.Forms.Button
        Me.fraSave = New System.Windows.Forms.GroupBox
        Me.rbYes = New System.Windows.Forms.RadioButton
        Me.rbNo = New System.Windows.Forms.RadioButton
        Me.rbCancel = New System.Windows.Forms.RadioButton
        Me.fraSave.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOkay
        '
        Me.btnOkay.Location = New System.Drawing.Point(103, 153)
        Me.btnOkay.Name = "btnOkay"
        Me.btnOkay.Size = New System.Drawing.Size(87, 28)
        Me.btnOkay.TabIndex = 0
        Me.btnOkay.Text = "OK"
        '
        'fraSave
        '
        Me.fraSave.Controls.Add(Me.rbCancel)
        Me.fraSave.Controls.Add(Me.rbNo)
        Me.fraSave.Controls.Add(Me.rbYes)
        Me.fraSave.Location = New System.Drawing.Point(10, 16)
        Me.fraSave.Name = "fraSave"
        Me.fraSave.Size = New System.Drawing.Size(278, 120)
        Me.fraSave.TabIndex = 1
        Me.fraSave.TabStop = False
        Me.fraSave.Text = "Would you like to save your work before exiting?"
        '
        'rbYes
        '
        Me.rbYes.Checked = True
        Me.rbYes.Location = New System.Drawing.Point(19, 23)
        Me.rbYes.Name = "rbYes"
        Me.rbYes.Size = New System.Drawing.Size(147, 24)
        Me.rbYes.TabIndex = 0
        Me.rbYes.TabStop = True
        Me.rbYes.Text = "Yes, please save."
        '
        'rbNo
        '
        Me.rbNo.Location = New System.Drawing.Point(19, 53)
        Me.rbNo.Name = "rbNo"
        Me.rbNo.Size = New System.Drawing.Size(140, 24)
        Me.rbNo.TabIndex = 1
        Me.rbNo.Text = "No, quit without saving."
        '
        'rbCancel
        '
        Me.rbCancel.Location = New System.Drawing.Point(19, 82)
        Me.rbCancel.Name = "rbCancel"
        Me.rbCancel.TabIndex = 2
        Me.rbCancel.Text = "Don't quit."
        '
        'dlgSave
        '
        Me.AcceptButton = Me.btnOkay
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(298, 195)
        Me.Controls.Add(Me.fraSave)
        Me.Controls.Add(Me.btnOkay)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgSave"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Exit"
        Me.fraSave.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
