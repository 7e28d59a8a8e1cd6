<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class fTop
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			Static fTerminatingFlag As Boolean
			If fTerminatingFlag = False Then
				Form_Terminate_Renamed()
				fTerminatingFlag = True
			End If
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public CDSave As System.Windows.Forms.SaveFileDialog
	Public WithEvents bStopLogging As System.Windows.Forms.Button
	Public WithEvents bStartLogging As System.Windows.Forms.Button
	Public WithEvents bRepeat As System.Windows.Forms.Button
	Public WithEvents _comPort_0 As AxMSCommLib.AxMSComm
	Public WithEvents Timer1 As System.Windows.Forms.Timer
	Public WithEvents bWakeup As System.Windows.Forms.Button
	Public WithEvents bClear As System.Windows.Forms.Button
	Public WithEvents bQuery As System.Windows.Forms.Button
	Public WithEvents tTerminalWindow As System.Windows.Forms.TextBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents bSendMsg As System.Windows.Forms.Button
	Public WithEvents bEditMsg As System.Windows.Forms.Button
	Public WithEvents bConfigure As System.Windows.Forms.Button
	Public WithEvents tNodeList As System.Windows.Forms.TextBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents bRemoveNode As System.Windows.Forms.Button
	Public WithEvents bAddNode As System.Windows.Forms.Button
	Public WithEvents _comPort_1 As AxMSCommLib.AxMSComm
	Public WithEvents _comPort_2 As AxMSCommLib.AxMSComm
	Public WithEvents _comPort_3 As AxMSCommLib.AxMSComm
	Public WithEvents _comPort_4 As AxMSCommLib.AxMSComm
	Public WithEvents _comPort_5 As AxMSCommLib.AxMSComm
	Public WithEvents _comPort_6 As AxMSCommLib.AxMSComm
	Public WithEvents _comPort_7 As AxMSCommLib.AxMSComm
	Public WithEvents _comPort_8 As AxMSCommLib.AxMSComm
	Public WithEvents _comPort_9 As AxMSCommLib.AxMSComm
	Public WithEvents _comPort_10 As AxMSCommLib.AxMSComm
	Public WithEvents _comPort_11 As AxMSCommLib.AxMSComm
	Public WithEvents _comPort_12 As AxMSCommLib.AxMSComm
	Public WithEvents _comPort_13 As AxMSCommLib.AxMSComm
	Public WithEvents _comPort_14 As AxMSCommLib.AxMSComm
	Public WithEvents _comPort_15 As AxMSCommLib.AxMSComm
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fTop))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.CDSave = New System.Windows.Forms.SaveFileDialog
		Me.bStopLogging = New System.Windows.Forms.Button
		Me.bStartLogging = New System.Windows.Forms.Button
		Me.bRepeat = New System.Windows.Forms.Button
		Me._comPort_0 = New AxMSCommLib.AxMSComm
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.bWakeup = New System.Windows.Forms.Button
		Me.bClear = New System.Windows.Forms.Button
		Me.bQuery = New System.Windows.Forms.Button
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.tTerminalWindow = New System.Windows.Forms.TextBox
		Me.bSendMsg = New System.Windows.Forms.Button
		Me.bEditMsg = New System.Windows.Forms.Button
		Me.bConfigure = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.tNodeList = New System.Windows.Forms.TextBox
		Me.bRemoveNode = New System.Windows.Forms.Button
		Me.bAddNode = New System.Windows.Forms.Button
		Me._comPort_1 = New AxMSCommLib.AxMSComm
		Me._comPort_2 = New AxMSCommLib.AxMSComm
		Me._comPort_3 = New AxMSCommLib.AxMSComm
		Me._comPort_4 = New AxMSCommLib.AxMSComm
		Me._comPort_5 = New AxMSCommLib.AxMSComm
		Me._comPort_6 = New AxMSCommLib.AxMSComm
		Me._comPort_7 = New AxMSCommLib.AxMSComm
		Me._comPort_8 = New AxMSCommLib.AxMSComm
		Me._comPort_9 = New AxMSCommLib.AxMSComm
		Me._comPort_10 = New AxMSCommLib.AxMSComm
		Me._comPort_11 = New AxMSCommLib.AxMSComm
		Me._comPort_12 = New AxMSCommLib.AxMSComm
		Me._comPort_13 = New AxMSCommLib.AxMSComm
		Me._comPort_14 = New AxMSCommLib.AxMSComm
		Me._comPort_15 = New AxMSCommLib.AxMSComm
		Me.comPort0 = New System.IO.Ports.SerialPort(Me.components)
		Me.comPort1 = New System.IO.Ports.SerialPort(Me.components)
		Me.comPort2 = New System.IO.Ports.SerialPort(Me.components)
		Me.comPort3 = New System.IO.Ports.SerialPort(Me.components)
		Me.comPort4 = New System.IO.Ports.SerialPort(Me.components)
		Me.comPort5 = New System.IO.Ports.SerialPort(Me.components)
		Me.comPort6 = New System.IO.Ports.SerialPort(Me.components)
		Me.comPort7 = New System.IO.Ports.SerialPort(Me.components)
		Me.comPort8 = New System.IO.Ports.SerialPort(Me.components)
		Me.comPort9 = New System.IO.Ports.SerialPort(Me.components)
		Me.comPort10 = New System.IO.Ports.SerialPort(Me.components)
		Me.comPort11 = New System.IO.Ports.SerialPort(Me.components)
		Me.comPort12 = New System.IO.Ports.SerialPort(Me.components)
		Me.comPort13 = New System.IO.Ports.SerialPort(Me.components)
		Me.comPort14 = New System.IO.Ports.SerialPort(Me.components)
		Me.comPort15 = New System.IO.Ports.SerialPort(Me.components)
		Me.bFastRepeat = New System.Windows.Forms.Button
		CType(Me._comPort_0, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		CType(Me._comPort_1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._comPort_2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._comPort_3, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._comPort_4, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._comPort_5, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._comPort_6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._comPort_7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._comPort_8, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._comPort_9, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._comPort_10, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._comPort_11, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._comPort_12, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._comPort_13, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._comPort_14, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me._comPort_15, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		Me.bStopLogging.BackColor = System.Drawing.SystemColors.Control
		Me.bStopLogging.Cursor = System.Windows.Forms.Cursors.Default
		Me.bStopLogging.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bStopLogging.Location = New System.Drawing.Point(112, 320)
		Me.bStopLogging.Name = "bStopLogging"
		Me.bStopLogging.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bStopLogging.Size = New System.Drawing.Size(81, 49)
		Me.bStopLogging.TabIndex = 14
		Me.bStopLogging.Text = "Stop Logging"
		Me.bStopLogging.UseVisualStyleBackColor = False
		Me.bStartLogging.BackColor = System.Drawing.SystemColors.Control
		Me.bStartLogging.Cursor = System.Windows.Forms.Cursors.Default
		Me.bStartLogging.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bStartLogging.Location = New System.Drawing.Point(112, 264)
		Me.bStartLogging.Name = "bStartLogging"
		Me.bStartLogging.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bStartLogging.Size = New System.Drawing.Size(81, 49)
		Me.bStartLogging.TabIndex = 13
		Me.bStartLogging.Text = "Start Logging"
		Me.bStartLogging.UseVisualStyleBackColor = False
		Me.bRepeat.BackColor = System.Drawing.SystemColors.Control
		Me.bRepeat.Cursor = System.Windows.Forms.Cursors.Default
		Me.bRepeat.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bRepeat.Location = New System.Drawing.Point(448, 8)
		Me.bRepeat.Name = "bRepeat"
		Me.bRepeat.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bRepeat.Size = New System.Drawing.Size(89, 57)
		Me.bRepeat.TabIndex = 12
		Me.bRepeat.Text = "Send Selected Message(s) Repeatedly"
		Me.bRepeat.UseVisualStyleBackColor = False
		Me._comPort_0.Enabled = True
		Me._comPort_0.Location = New System.Drawing.Point(0, 328)
		Me._comPort_0.Name = "_comPort_0"
		Me._comPort_0.OcxState = CType(resources.GetObject("_comPort_0.OcxState"), System.Windows.Forms.AxHost.State)
		Me._comPort_0.Size = New System.Drawing.Size(38, 38)
		Me._comPort_0.TabIndex = 15
		Me.Timer1.Enabled = True
		Me.bWakeup.BackColor = System.Drawing.SystemColors.Control
		Me.bWakeup.Cursor = System.Windows.Forms.Cursors.Default
		Me.bWakeup.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bWakeup.Location = New System.Drawing.Point(112, 200)
		Me.bWakeup.Name = "bWakeup"
		Me.bWakeup.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bWakeup.Size = New System.Drawing.Size(81, 57)
		Me.bWakeup.TabIndex = 11
		Me.bWakeup.Text = "Send Wakeup"
		Me.bWakeup.UseVisualStyleBackColor = False
		Me.bClear.BackColor = System.Drawing.SystemColors.Control
		Me.bClear.Cursor = System.Windows.Forms.Cursors.Default
		Me.bClear.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bClear.Location = New System.Drawing.Point(112, 136)
		Me.bClear.Name = "bClear"
		Me.bClear.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bClear.Size = New System.Drawing.Size(81, 57)
		Me.bClear.TabIndex = 10
		Me.bClear.Text = "Clear Buffers"
		Me.bClear.UseVisualStyleBackColor = False
		Me.bQuery.BackColor = System.Drawing.SystemColors.Control
		Me.bQuery.Cursor = System.Windows.Forms.Cursors.Default
		Me.bQuery.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bQuery.Location = New System.Drawing.Point(112, 72)
		Me.bQuery.Name = "bQuery"
		Me.bQuery.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bQuery.Size = New System.Drawing.Size(81, 57)
		Me.bQuery.TabIndex = 9
		Me.bQuery.Text = "Query Status"
		Me.bQuery.UseVisualStyleBackColor = False
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.tTerminalWindow)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(200, 72)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(418, 297)
		Me.Frame2.TabIndex = 7
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Terminal Window"
		Me.tTerminalWindow.AcceptsReturn = True
		Me.tTerminalWindow.BackColor = System.Drawing.SystemColors.Window
		Me.tTerminalWindow.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tTerminalWindow.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.tTerminalWindow.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tTerminalWindow.Location = New System.Drawing.Point(8, 16)
		Me.tTerminalWindow.MaxLength = 60000
		Me.tTerminalWindow.Multiline = True
		Me.tTerminalWindow.Name = "tTerminalWindow"
		Me.tTerminalWindow.ReadOnly = True
		Me.tTerminalWindow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tTerminalWindow.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.tTerminalWindow.Size = New System.Drawing.Size(404, 275)
		Me.tTerminalWindow.TabIndex = 8
		Me.tTerminalWindow.WordWrap = False
		Me.bSendMsg.BackColor = System.Drawing.SystemColors.Control
		Me.bSendMsg.Cursor = System.Windows.Forms.Cursors.Default
		Me.bSendMsg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bSendMsg.Location = New System.Drawing.Point(360, 8)
		Me.bSendMsg.Name = "bSendMsg"
		Me.bSendMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bSendMsg.Size = New System.Drawing.Size(81, 57)
		Me.bSendMsg.TabIndex = 6
		Me.bSendMsg.Text = "Send Selected Message"
		Me.bSendMsg.UseVisualStyleBackColor = False
		Me.bEditMsg.BackColor = System.Drawing.SystemColors.Control
		Me.bEditMsg.Cursor = System.Windows.Forms.Cursors.Default
		Me.bEditMsg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bEditMsg.Location = New System.Drawing.Point(272, 8)
		Me.bEditMsg.Name = "bEditMsg"
		Me.bEditMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bEditMsg.Size = New System.Drawing.Size(81, 57)
		Me.bEditMsg.TabIndex = 5
		Me.bEditMsg.Text = "Edit Messages"
		Me.bEditMsg.UseVisualStyleBackColor = False
		Me.bConfigure.BackColor = System.Drawing.SystemColors.Control
		Me.bConfigure.Cursor = System.Windows.Forms.Cursors.Default
		Me.bConfigure.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bConfigure.Location = New System.Drawing.Point(184, 8)
		Me.bConfigure.Name = "bConfigure"
		Me.bConfigure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bConfigure.Size = New System.Drawing.Size(81, 57)
		Me.bConfigure.TabIndex = 4
		Me.bConfigure.Text = "Configure LIN Box"
		Me.bConfigure.UseVisualStyleBackColor = False
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.tNodeList)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(8, 72)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(97, 297)
		Me.Frame1.TabIndex = 2
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Node List"
		Me.tNodeList.AcceptsReturn = True
		Me.tNodeList.BackColor = System.Drawing.SystemColors.Window
		Me.tNodeList.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tNodeList.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.tNodeList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tNodeList.Location = New System.Drawing.Point(8, 16)
		Me.tNodeList.MaxLength = 8192
		Me.tNodeList.Multiline = True
		Me.tNodeList.Name = "tNodeList"
		Me.tNodeList.ReadOnly = True
		Me.tNodeList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tNodeList.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.tNodeList.Size = New System.Drawing.Size(81, 273)
		Me.tNodeList.TabIndex = 3
		Me.tNodeList.WordWrap = False
		Me.bRemoveNode.BackColor = System.Drawing.SystemColors.Control
		Me.bRemoveNode.Cursor = System.Windows.Forms.Cursors.Default
		Me.bRemoveNode.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bRemoveNode.Location = New System.Drawing.Point(96, 8)
		Me.bRemoveNode.Name = "bRemoveNode"
		Me.bRemoveNode.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bRemoveNode.Size = New System.Drawing.Size(81, 57)
		Me.bRemoveNode.TabIndex = 1
		Me.bRemoveNode.Text = "Remove Selected Node"
		Me.bRemoveNode.UseVisualStyleBackColor = False
		Me.bAddNode.BackColor = System.Drawing.SystemColors.Control
		Me.bAddNode.Cursor = System.Windows.Forms.Cursors.Default
		Me.bAddNode.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bAddNode.Location = New System.Drawing.Point(8, 8)
		Me.bAddNode.Name = "bAddNode"
		Me.bAddNode.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bAddNode.Size = New System.Drawing.Size(81, 57)
		Me.bAddNode.TabIndex = 0
		Me.bAddNode.Text = "Add a Node"
		Me.bAddNode.UseVisualStyleBackColor = False
		Me._comPort_1.Enabled = True
		Me._comPort_1.Location = New System.Drawing.Point(0, 0)
		Me._comPort_1.Name = "_comPort_1"
		Me._comPort_1.OcxState = CType(resources.GetObject("_comPort_1.OcxState"), System.Windows.Forms.AxHost.State)
		Me._comPort_1.Size = New System.Drawing.Size(38, 38)
		Me._comPort_1.TabIndex = 16
		Me._comPort_2.Enabled = True
		Me._comPort_2.Location = New System.Drawing.Point(0, 0)
		Me._comPort_2.Name = "_comPort_2"
		Me._comPort_2.OcxState = CType(resources.GetObject("_comPort_2.OcxState"), System.Windows.Forms.AxHost.State)
		Me._comPort_2.Size = New System.Drawing.Size(38, 38)
		Me._comPort_2.TabIndex = 17
		Me._comPort_3.Enabled = True
		Me._comPort_3.Location = New System.Drawing.Point(0, 0)
		Me._comPort_3.Name = "_comPort_3"
		Me._comPort_3.OcxState = CType(resources.GetObject("_comPort_3.OcxState"), System.Windows.Forms.AxHost.State)
		Me._comPort_3.Size = New System.Drawing.Size(38, 38)
		Me._comPort_3.TabIndex = 18
		Me._comPort_4.Enabled = True
		Me._comPort_4.Location = New System.Drawing.Point(0, 0)
		Me._comPort_4.Name = "_comPort_4"
		Me._comPort_4.OcxState = CType(resources.GetObject("_comPort_4.OcxState"), System.Windows.Forms.AxHost.State)
		Me._comPort_4.Size = New System.Drawing.Size(38, 38)
		Me._comPort_4.TabIndex = 19
		Me._comPort_5.Enabled = True
		Me._comPort_5.Location = New System.Drawing.Point(0, 0)
		Me._comPort_5.Name = "_comPort_5"
		Me._comPort_5.OcxState = CType(resources.GetObject("_comPort_5.OcxState"), System.Windows.Forms.AxHost.State)
		Me._comPort_5.Size = New System.Drawing.Size(38, 38)
		Me._comPort_5.TabIndex = 20
		Me._comPort_6.Enabled = True
		Me._comPort_6.Location = New System.Drawing.Point(0, 0)
		Me._comPort_6.Name = "_comPort_6"
		Me._comPort_6.OcxState = CType(resources.GetObject("_comPort_6.OcxState"), System.Windows.Forms.AxHost.State)
		Me._comPort_6.Size = New System.Drawing.Size(38, 38)
		Me._comPort_6.TabIndex = 21
		Me._comPort_7.Enabled = True
		Me._comPort_7.Location = New System.Drawing.Point(0, 0)
		Me._comPort_7.Name = "_comPort_7"
		Me._comPort_7.OcxState = CType(resources.GetObject("_comPort_7.OcxState"), System.Windows.Forms.AxHost.State)
		Me._comPort_7.Size = New System.Drawing.Size(38, 38)
		Me._comPort_7.TabIndex = 22
		Me._comPort_8.Enabled = True
		Me._comPort_8.Location = New System.Drawing.Point(0, 0)
		Me._comPort_8.Name = "_comPort_8"
		Me._comPort_8.OcxState = CType(resources.GetObject("_comPort_8.OcxState"), System.Windows.Forms.AxHost.State)
		Me._comPort_8.Size = New System.Drawing.Size(38, 38)
		Me._comPort_8.TabIndex = 23
		Me._comPort_9.Enabled = True
		Me._comPort_9.Location = New System.Drawing.Point(0, 0)
		Me._comPort_9.Name = "_comPort_9"
		Me._comPort_9.OcxState = CType(resources.GetObject("_comPort_9.OcxState"), System.Windows.Forms.AxHost.State)
		Me._comPort_9.Size = New System.Drawing.Size(38, 38)
		Me._comPort_9.TabIndex = 24
		Me._comPort_10.Enabled = True
		Me._comPort_10.Location = New System.Drawing.Point(0, 0)
		Me._comPort_10.Name = "_comPort_10"
		Me._comPort_10.OcxState = CType(resources.GetObject("_comPort_10.OcxState"), System.Windows.Forms.AxHost.State)
		Me._comPort_10.Size = New System.Drawing.Size(38, 38)
		Me._comPort_10.TabIndex = 25
		Me._comPort_11.Enabled = True
		Me._comPort_11.Location = New System.Drawing.Point(0, 0)
		Me._comPort_11.Name = "_comPort_11"
		Me._comPort_11.OcxState = CType(resources.GetObject("_comPort_11.OcxState"), System.Windows.Forms.AxHost.State)
		Me._comPort_11.Size = New System.Drawing.Size(38, 38)
		Me._comPort_11.TabIndex = 26
		Me._comPort_12.Enabled = True
		Me._comPort_12.Location = New System.Drawing.Point(0, 0)
		Me._comPort_12.Name = "_comPort_12"
		Me._comPort_12.OcxState = CType(resources.GetObject("_comPort_12.OcxState"), System.Windows.Forms.AxHost.State)
		Me._comPort_12.Size = New System.Drawing.Size(38, 38)
		Me._comPort_12.TabIndex = 27
		Me._comPort_13.Enabled = True
		Me._comPort_13.Location = New System.Drawing.Point(0, 0)
		Me._comPort_13.Name = "_comPort_13"
		Me._comPort_13.OcxState = CType(resources.GetObject("_comPort_13.OcxState"), System.Windows.Forms.AxHost.State)
		Me._comPort_13.Size = New System.Drawing.Size(38, 38)
		Me._comPort_13.TabIndex = 28
		Me._comPort_14.Enabled = True
		Me._comPort_14.Location = New System.Drawing.Point(0, 0)
		Me._comPort_14.Name = "_comPort_14"
		Me._comPort_14.OcxState = CType(resources.GetObject("_comPort_14.OcxState"), System.Windows.Forms.AxHost.State)
		Me._comPort_14.Size = New System.Drawing.Size(38, 38)
		Me._comPort_14.TabIndex = 29
		Me._comPort_15.Enabled = True
		Me._comPort_15.Location = New System.Drawing.Point(0, 0)
		Me._comPort_15.Name = "_comPort_15"
		Me._comPort_15.OcxState = CType(resources.GetObject("_comPort_15.OcxState"), System.Windows.Forms.AxHost.State)
		Me._comPort_15.Size = New System.Drawing.Size(38, 38)
		Me._comPort_15.TabIndex = 30
		Me.bFastRepeat.Location = New System.Drawing.Point(544, 8)
		Me.bFastRepeat.Name = "bFastRepeat"
		Me.bFastRepeat.Size = New System.Drawing.Size(73, 56)
		Me.bFastRepeat.TabIndex = 31
		Me.bFastRepeat.Text = "Fast Repeat Next Message"
		Me.bFastRepeat.UseVisualStyleBackColor = True
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(630, 377)
		Me.Controls.Add(Me.bFastRepeat)
		Me.Controls.Add(Me.bStopLogging)
		Me.Controls.Add(Me.bStartLogging)
		Me.Controls.Add(Me.bRepeat)
		Me.Controls.Add(Me._comPort_0)
		Me.Controls.Add(Me.bWakeup)
		Me.Controls.Add(Me.bClear)
		Me.Controls.Add(Me.bQuery)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.bSendMsg)
		Me.Controls.Add(Me.bEditMsg)
		Me.Controls.Add(Me.bConfigure)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.bRemoveNode)
		Me.Controls.Add(Me.bAddNode)
		Me.Controls.Add(Me._comPort_1)
		Me.Controls.Add(Me._comPort_2)
		Me.Controls.Add(Me._comPort_3)
		Me.Controls.Add(Me._comPort_4)
		Me.Controls.Add(Me._comPort_5)
		Me.Controls.Add(Me._comPort_6)
		Me.Controls.Add(Me._comPort_7)
		Me.Controls.Add(Me._comPort_8)
		Me.Controls.Add(Me._comPort_9)
		Me.Controls.Add(Me._comPort_10)
		Me.Controls.Add(Me._comPort_11)
		Me.Controls.Add(Me._comPort_12)
		Me.Controls.Add(Me._comPort_13)
		Me.Controls.Add(Me._comPort_14)
		Me.Controls.Add(Me._comPort_15)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(4, 30)
		Me.Name = "fTop"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text = "LIN RS232 Message Center 2.1.1     Copyright © 2003-2009 DrateVio"
		CType(Me._comPort_0, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		CType(Me._comPort_1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._comPort_2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._comPort_3, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._comPort_4, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._comPort_5, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._comPort_6, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._comPort_7, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._comPort_8, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._comPort_9, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._comPort_10, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._comPort_11, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._comPort_12, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._comPort_13, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._comPort_14, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me._comPort_15, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents comPort0 As System.IO.Ports.SerialPort
	Friend WithEvents comPort1 As System.IO.Ports.SerialPort
	Friend WithEvents comPort2 As System.IO.Ports.SerialPort
	Friend WithEvents comPort3 As System.IO.Ports.SerialPort
	Friend WithEvents comPort4 As System.IO.Ports.SerialPort
	Friend WithEvents comPort5 As System.IO.Ports.SerialPort
	Friend WithEvents comPort6 As System.IO.Ports.SerialPort
	Friend WithEvents comPort7 As System.IO.Ports.SerialPort
	Friend WithEvents comPort8 As System.IO.Ports.SerialPort
	Friend WithEvents comPort9 As System.IO.Ports.SerialPort
	Friend WithEvents comPort10 As System.IO.Ports.SerialPort
	Friend WithEvents comPort11 As System.IO.Ports.SerialPort
	Friend WithEvents comPort12 As System.IO.Ports.SerialPort
	Friend WithEvents comPort13 As System.IO.Ports.SerialPort
	Friend WithEvents comPort14 As System.IO.Ports.SerialPort
	Friend WithEvents comPort15 As System.IO.Ports.SerialPort
    Friend WithEvents bFastRepeat As System.Windows.Forms.Button
#End Region 
End Class
