<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fConfigure
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cSlave As System.Windows.Forms.CheckBox
	Public WithEvents cExtendedWakeup As System.Windows.Forms.CheckBox
	Public WithEvents cLin20 As System.Windows.Forms.CheckBox
	Public WithEvents cEnableWakeup As System.Windows.Forms.CheckBox
	Public WithEvents cMismatchErr As System.Windows.Forms.CheckBox
	Public WithEvents cRecvErr As System.Windows.Forms.CheckBox
	Public WithEvents cRep2 As System.Windows.Forms.CheckBox
	Public WithEvents cNoResp As System.Windows.Forms.CheckBox
	Public WithEvents cBadCheck As System.Windows.Forms.CheckBox
	Public WithEvents cWakeup As System.Windows.Forms.CheckBox
	Public WithEvents tBaud As System.Windows.Forms.TextBox
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fConfigure))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cSlave = New System.Windows.Forms.CheckBox
        Me.cExtendedWakeup = New System.Windows.Forms.CheckBox
        Me.cLin20 = New System.Windows.Forms.CheckBox
        Me.cEnableWakeup = New System.Windows.Forms.CheckBox
        Me.cMismatchErr = New System.Windows.Forms.CheckBox
        Me.cRecvErr = New System.Windows.Forms.CheckBox
        Me.cRep2 = New System.Windows.Forms.CheckBox
        Me.cNoResp = New System.Windows.Forms.CheckBox
        Me.cBadCheck = New System.Windows.Forms.CheckBox
        Me.cWakeup = New System.Windows.Forms.CheckBox
        Me.tBaud = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.tFastRepeat = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'cSlave
        '
        Me.cSlave.BackColor = System.Drawing.SystemColors.Control
        Me.cSlave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cSlave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cSlave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cSlave.Location = New System.Drawing.Point(40, 352)
        Me.cSlave.Name = "cSlave"
        Me.cSlave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cSlave.Size = New System.Drawing.Size(17, 17)
        Me.cSlave.TabIndex = 20
        Me.cSlave.UseVisualStyleBackColor = False
        '
        'cExtendedWakeup
        '
        Me.cExtendedWakeup.BackColor = System.Drawing.SystemColors.Control
        Me.cExtendedWakeup.Cursor = System.Windows.Forms.Cursors.Default
        Me.cExtendedWakeup.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cExtendedWakeup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cExtendedWakeup.Location = New System.Drawing.Point(40, 96)
        Me.cExtendedWakeup.Name = "cExtendedWakeup"
        Me.cExtendedWakeup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cExtendedWakeup.Size = New System.Drawing.Size(17, 17)
        Me.cExtendedWakeup.TabIndex = 18
        Me.cExtendedWakeup.Text = "Enable Extended Wakeup"
        Me.cExtendedWakeup.UseVisualStyleBackColor = False
        '
        'cLin20
        '
        Me.cLin20.BackColor = System.Drawing.SystemColors.Control
        Me.cLin20.Cursor = System.Windows.Forms.Cursors.Default
        Me.cLin20.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cLin20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cLin20.Location = New System.Drawing.Point(40, 320)
        Me.cLin20.Name = "cLin20"
        Me.cLin20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cLin20.Size = New System.Drawing.Size(17, 17)
        Me.cLin20.TabIndex = 16
        Me.cLin20.Text = "Check1"
        Me.cLin20.UseVisualStyleBackColor = False
        '
        'cEnableWakeup
        '
        Me.cEnableWakeup.BackColor = System.Drawing.SystemColors.Control
        Me.cEnableWakeup.Cursor = System.Windows.Forms.Cursors.Default
        Me.cEnableWakeup.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cEnableWakeup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cEnableWakeup.Location = New System.Drawing.Point(40, 64)
        Me.cEnableWakeup.Name = "cEnableWakeup"
        Me.cEnableWakeup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cEnableWakeup.Size = New System.Drawing.Size(17, 17)
        Me.cEnableWakeup.TabIndex = 2
        Me.cEnableWakeup.Text = "Check1"
        Me.cEnableWakeup.UseVisualStyleBackColor = False
        '
        'cMismatchErr
        '
        Me.cMismatchErr.BackColor = System.Drawing.SystemColors.Control
        Me.cMismatchErr.Cursor = System.Windows.Forms.Cursors.Default
        Me.cMismatchErr.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cMismatchErr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cMismatchErr.Location = New System.Drawing.Point(40, 288)
        Me.cMismatchErr.Name = "cMismatchErr"
        Me.cMismatchErr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cMismatchErr.Size = New System.Drawing.Size(17, 17)
        Me.cMismatchErr.TabIndex = 8
        Me.cMismatchErr.Text = "Check2"
        Me.cMismatchErr.UseVisualStyleBackColor = False
        '
        'cRecvErr
        '
        Me.cRecvErr.BackColor = System.Drawing.SystemColors.Control
        Me.cRecvErr.Cursor = System.Windows.Forms.Cursors.Default
        Me.cRecvErr.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cRecvErr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cRecvErr.Location = New System.Drawing.Point(40, 256)
        Me.cRecvErr.Name = "cRecvErr"
        Me.cRecvErr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cRecvErr.Size = New System.Drawing.Size(17, 17)
        Me.cRecvErr.TabIndex = 7
        Me.cRecvErr.Text = "Check1"
        Me.cRecvErr.UseVisualStyleBackColor = False
        '
        'cRep2
        '
        Me.cRep2.BackColor = System.Drawing.SystemColors.Control
        Me.cRep2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cRep2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cRep2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cRep2.Location = New System.Drawing.Point(40, 224)
        Me.cRep2.Name = "cRep2"
        Me.cRep2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cRep2.Size = New System.Drawing.Size(17, 17)
        Me.cRep2.TabIndex = 6
        Me.cRep2.Text = "Check1"
        Me.cRep2.UseVisualStyleBackColor = False
        '
        'cNoResp
        '
        Me.cNoResp.BackColor = System.Drawing.SystemColors.Control
        Me.cNoResp.Cursor = System.Windows.Forms.Cursors.Default
        Me.cNoResp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cNoResp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cNoResp.Location = New System.Drawing.Point(40, 192)
        Me.cNoResp.Name = "cNoResp"
        Me.cNoResp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cNoResp.Size = New System.Drawing.Size(17, 17)
        Me.cNoResp.TabIndex = 5
        Me.cNoResp.Text = "Check1"
        Me.cNoResp.UseVisualStyleBackColor = False
        '
        'cBadCheck
        '
        Me.cBadCheck.BackColor = System.Drawing.SystemColors.Control
        Me.cBadCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.cBadCheck.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cBadCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cBadCheck.Location = New System.Drawing.Point(40, 160)
        Me.cBadCheck.Name = "cBadCheck"
        Me.cBadCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cBadCheck.Size = New System.Drawing.Size(17, 17)
        Me.cBadCheck.TabIndex = 4
        Me.cBadCheck.Text = "Check1"
        Me.cBadCheck.UseVisualStyleBackColor = False
        '
        'cWakeup
        '
        Me.cWakeup.BackColor = System.Drawing.SystemColors.Control
        Me.cWakeup.Cursor = System.Windows.Forms.Cursors.Default
        Me.cWakeup.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cWakeup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cWakeup.Location = New System.Drawing.Point(40, 128)
        Me.cWakeup.Name = "cWakeup"
        Me.cWakeup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cWakeup.Size = New System.Drawing.Size(17, 17)
        Me.cWakeup.TabIndex = 3
        Me.cWakeup.Text = "Check1"
        Me.cWakeup.UseVisualStyleBackColor = False
        '
        'tBaud
        '
        Me.tBaud.AcceptsReturn = True
        Me.tBaud.BackColor = System.Drawing.SystemColors.Window
        Me.tBaud.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tBaud.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tBaud.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tBaud.Location = New System.Drawing.Point(184, 16)
        Me.tBaud.MaxLength = 0
        Me.tBaud.Name = "tBaud"
        Me.tBaud.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tBaud.Size = New System.Drawing.Size(49, 19)
        Me.tBaud.TabIndex = 1
        Me.tBaud.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(80, 352)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(169, 17)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Slave / Listener Mode"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(80, 96)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(201, 25)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Enable Extended Wakeups"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(80, 320)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(201, 25)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "LIN 2.0-2.1 Protocol"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(80, 64)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(193, 25)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Enable Wakeups"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(80, 288)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(193, 25)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Ascending Sequence Test Mode"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(80, 256)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(193, 25)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Stop on Error"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(80, 224)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(193, 25)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Two Repeating Messages"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(80, 192)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(193, 25)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Stop on No Response"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(80, 160)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(193, 25)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Stop on Bad LIN Checksum"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(80, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(193, 25)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Continuous Wakeup"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(40, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(113, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "LIN Bus Baud Rate:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(37, 388)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(143, 14)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Fast Repeat Interval (msec):"
        '
        'tFastRepeat
        '
        Me.tFastRepeat.Location = New System.Drawing.Point(197, 387)
        Me.tFastRepeat.Name = "tFastRepeat"
        Me.tFastRepeat.Size = New System.Drawing.Size(66, 20)
        Me.tFastRepeat.TabIndex = 23
        '
        'fConfigure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(297, 427)
        Me.Controls.Add(Me.tFastRepeat)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cSlave)
        Me.Controls.Add(Me.cExtendedWakeup)
        Me.Controls.Add(Me.cLin20)
        Me.Controls.Add(Me.cEnableWakeup)
        Me.Controls.Add(Me.cMismatchErr)
        Me.Controls.Add(Me.cRecvErr)
        Me.Controls.Add(Me.cRep2)
        Me.Controls.Add(Me.cNoResp)
        Me.Controls.Add(Me.cBadCheck)
        Me.Controls.Add(Me.cWakeup)
        Me.Controls.Add(Me.tBaud)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "fConfigure"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Configure LIN RS232 Box"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents tFastRepeat As System.Windows.Forms.TextBox
#End Region 
End Class
