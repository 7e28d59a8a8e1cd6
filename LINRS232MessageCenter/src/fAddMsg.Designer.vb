<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class fAddMsg
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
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
	Public WithEvents HScroll1 As System.Windows.Forms.HScrollBar
	Public WithEvents _tMsgData_8 As System.Windows.Forms.TextBox
	Public WithEvents _tMsgData_7 As System.Windows.Forms.TextBox
	Public WithEvents _tMsgData_6 As System.Windows.Forms.TextBox
	Public WithEvents _tMsgData_5 As System.Windows.Forms.TextBox
	Public WithEvents _tMsgData_4 As System.Windows.Forms.TextBox
	Public WithEvents _tMsgData_3 As System.Windows.Forms.TextBox
	Public WithEvents _tMsgData_2 As System.Windows.Forms.TextBox
	Public WithEvents _tMsgData_1 As System.Windows.Forms.TextBox
	Public WithEvents _tMsgData_0 As System.Windows.Forms.TextBox
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents _lNum_8 As System.Windows.Forms.Label
	Public WithEvents _lNum_7 As System.Windows.Forms.Label
	Public WithEvents _lNum_6 As System.Windows.Forms.Label
	Public WithEvents _lNum_5 As System.Windows.Forms.Label
	Public WithEvents _lNum_4 As System.Windows.Forms.Label
	Public WithEvents _lNum_3 As System.Windows.Forms.Label
	Public WithEvents _lNum_2 As System.Windows.Forms.Label
	Public WithEvents _lNum_1 As System.Windows.Forms.Label
	Public WithEvents _lNum_0 As System.Windows.Forms.Label
	Public WithEvents lNum As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents tMsgData As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(fAddMsg))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.HScroll1 = New System.Windows.Forms.HScrollBar
        Me._tMsgData_8 = New System.Windows.Forms.TextBox
        Me._tMsgData_7 = New System.Windows.Forms.TextBox
        Me._tMsgData_6 = New System.Windows.Forms.TextBox
        Me._tMsgData_5 = New System.Windows.Forms.TextBox
        Me._tMsgData_4 = New System.Windows.Forms.TextBox
        Me._tMsgData_3 = New System.Windows.Forms.TextBox
        Me._tMsgData_2 = New System.Windows.Forms.TextBox
        Me._tMsgData_1 = New System.Windows.Forms.TextBox
        Me._tMsgData_0 = New System.Windows.Forms.TextBox
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me._lNum_8 = New System.Windows.Forms.Label
        Me._lNum_7 = New System.Windows.Forms.Label
        Me._lNum_6 = New System.Windows.Forms.Label
        Me._lNum_5 = New System.Windows.Forms.Label
        Me._lNum_4 = New System.Windows.Forms.Label
        Me._lNum_3 = New System.Windows.Forms.Label
        Me._lNum_2 = New System.Windows.Forms.Label
        Me._lNum_1 = New System.Windows.Forms.Label
        Me._lNum_0 = New System.Windows.Forms.Label
        Me.lNum = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(components)
        Me.tMsgData = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(components)
        Me.SuspendLayout()
        Me.ToolTip1.Active = True
        CType(Me.lNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tMsgData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Text = "Add Message Window"
        Me.ClientSize = New System.Drawing.Size(408, 147)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Icon = CType(resources.GetObject("fAddMsg.Icon"), System.Drawing.Icon)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "fAddMsg"
        Me.HScroll1.Enabled = False
        Me.HScroll1.Size = New System.Drawing.Size(353, 17)
        Me.HScroll1.Location = New System.Drawing.Point(24, 64)
        Me.HScroll1.Maximum = 9
        Me.HScroll1.TabIndex = 20
        Me.HScroll1.Visible = False
        Me.HScroll1.CausesValidation = True
        Me.HScroll1.LargeChange = 1
        Me.HScroll1.Minimum = 0
        Me.HScroll1.Cursor = System.Windows.Forms.Cursors.Default
        Me.HScroll1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HScroll1.SmallChange = 1
        Me.HScroll1.TabStop = True
        Me.HScroll1.Value = 0
        Me.HScroll1.Name = "HScroll1"
        Me._tMsgData_8.AutoSize = False
        Me._tMsgData_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._tMsgData_8.Size = New System.Drawing.Size(33, 19)
        Me._tMsgData_8.Location = New System.Drawing.Point(344, 40)
        Me._tMsgData_8.MaxLength = 2
        Me._tMsgData_8.TabIndex = 10
        Me._tMsgData_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._tMsgData_8.AcceptsReturn = True
        Me._tMsgData_8.BackColor = System.Drawing.SystemColors.Window
        Me._tMsgData_8.CausesValidation = True
        Me._tMsgData_8.Enabled = True
        Me._tMsgData_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._tMsgData_8.HideSelection = True
        Me._tMsgData_8.ReadOnly = False
        Me._tMsgData_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tMsgData_8.MultiLine = False
        Me._tMsgData_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tMsgData_8.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._tMsgData_8.TabStop = True
        Me._tMsgData_8.Visible = True
        Me._tMsgData_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._tMsgData_8.Name = "_tMsgData_8"
        Me._tMsgData_7.AutoSize = False
        Me._tMsgData_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._tMsgData_7.Size = New System.Drawing.Size(33, 19)
        Me._tMsgData_7.Location = New System.Drawing.Point(304, 40)
        Me._tMsgData_7.MaxLength = 2
        Me._tMsgData_7.TabIndex = 9
        Me._tMsgData_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._tMsgData_7.AcceptsReturn = True
        Me._tMsgData_7.BackColor = System.Drawing.SystemColors.Window
        Me._tMsgData_7.CausesValidation = True
        Me._tMsgData_7.Enabled = True
        Me._tMsgData_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._tMsgData_7.HideSelection = True
        Me._tMsgData_7.ReadOnly = False
        Me._tMsgData_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tMsgData_7.MultiLine = False
        Me._tMsgData_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tMsgData_7.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._tMsgData_7.TabStop = True
        Me._tMsgData_7.Visible = True
        Me._tMsgData_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._tMsgData_7.Name = "_tMsgData_7"
        Me._tMsgData_6.AutoSize = False
        Me._tMsgData_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._tMsgData_6.Size = New System.Drawing.Size(33, 19)
        Me._tMsgData_6.Location = New System.Drawing.Point(264, 40)
        Me._tMsgData_6.MaxLength = 2
        Me._tMsgData_6.TabIndex = 8
        Me._tMsgData_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._tMsgData_6.AcceptsReturn = True
        Me._tMsgData_6.BackColor = System.Drawing.SystemColors.Window
        Me._tMsgData_6.CausesValidation = True
        Me._tMsgData_6.Enabled = True
        Me._tMsgData_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._tMsgData_6.HideSelection = True
        Me._tMsgData_6.ReadOnly = False
        Me._tMsgData_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tMsgData_6.MultiLine = False
        Me._tMsgData_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tMsgData_6.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._tMsgData_6.TabStop = True
        Me._tMsgData_6.Visible = True
        Me._tMsgData_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._tMsgData_6.Name = "_tMsgData_6"
        Me._tMsgData_5.AutoSize = False
        Me._tMsgData_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._tMsgData_5.Size = New System.Drawing.Size(33, 19)
        Me._tMsgData_5.Location = New System.Drawing.Point(224, 40)
        Me._tMsgData_5.MaxLength = 2
        Me._tMsgData_5.TabIndex = 7
        Me._tMsgData_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._tMsgData_5.AcceptsReturn = True
        Me._tMsgData_5.BackColor = System.Drawing.SystemColors.Window
        Me._tMsgData_5.CausesValidation = True
        Me._tMsgData_5.Enabled = True
        Me._tMsgData_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._tMsgData_5.HideSelection = True
        Me._tMsgData_5.ReadOnly = False
        Me._tMsgData_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tMsgData_5.MultiLine = False
        Me._tMsgData_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tMsgData_5.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._tMsgData_5.TabStop = True
        Me._tMsgData_5.Visible = True
        Me._tMsgData_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._tMsgData_5.Name = "_tMsgData_5"
        Me._tMsgData_4.AutoSize = False
        Me._tMsgData_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._tMsgData_4.Size = New System.Drawing.Size(33, 19)
        Me._tMsgData_4.Location = New System.Drawing.Point(184, 40)
        Me._tMsgData_4.MaxLength = 2
        Me._tMsgData_4.TabIndex = 6
        Me._tMsgData_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._tMsgData_4.AcceptsReturn = True
        Me._tMsgData_4.BackColor = System.Drawing.SystemColors.Window
        Me._tMsgData_4.CausesValidation = True
        Me._tMsgData_4.Enabled = True
        Me._tMsgData_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._tMsgData_4.HideSelection = True
        Me._tMsgData_4.ReadOnly = False
        Me._tMsgData_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tMsgData_4.MultiLine = False
        Me._tMsgData_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tMsgData_4.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._tMsgData_4.TabStop = True
        Me._tMsgData_4.Visible = True
        Me._tMsgData_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._tMsgData_4.Name = "_tMsgData_4"
        Me._tMsgData_3.AutoSize = False
        Me._tMsgData_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._tMsgData_3.Size = New System.Drawing.Size(33, 19)
        Me._tMsgData_3.Location = New System.Drawing.Point(144, 40)
        Me._tMsgData_3.MaxLength = 2
        Me._tMsgData_3.TabIndex = 5
        Me._tMsgData_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._tMsgData_3.AcceptsReturn = True
        Me._tMsgData_3.BackColor = System.Drawing.SystemColors.Window
        Me._tMsgData_3.CausesValidation = True
        Me._tMsgData_3.Enabled = True
        Me._tMsgData_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._tMsgData_3.HideSelection = True
        Me._tMsgData_3.ReadOnly = False
        Me._tMsgData_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tMsgData_3.MultiLine = False
        Me._tMsgData_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tMsgData_3.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._tMsgData_3.TabStop = True
        Me._tMsgData_3.Visible = True
        Me._tMsgData_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._tMsgData_3.Name = "_tMsgData_3"
        Me._tMsgData_2.AutoSize = False
        Me._tMsgData_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._tMsgData_2.Size = New System.Drawing.Size(33, 19)
        Me._tMsgData_2.Location = New System.Drawing.Point(104, 40)
        Me._tMsgData_2.MaxLength = 2
        Me._tMsgData_2.TabIndex = 4
        Me._tMsgData_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._tMsgData_2.AcceptsReturn = True
        Me._tMsgData_2.BackColor = System.Drawing.SystemColors.Window
        Me._tMsgData_2.CausesValidation = True
        Me._tMsgData_2.Enabled = True
        Me._tMsgData_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._tMsgData_2.HideSelection = True
        Me._tMsgData_2.ReadOnly = False
        Me._tMsgData_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tMsgData_2.MultiLine = False
        Me._tMsgData_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tMsgData_2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._tMsgData_2.TabStop = True
        Me._tMsgData_2.Visible = True
        Me._tMsgData_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._tMsgData_2.Name = "_tMsgData_2"
        Me._tMsgData_1.AutoSize = False
        Me._tMsgData_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._tMsgData_1.Size = New System.Drawing.Size(33, 19)
        Me._tMsgData_1.Location = New System.Drawing.Point(64, 40)
        Me._tMsgData_1.MaxLength = 2
        Me._tMsgData_1.TabIndex = 3
        Me._tMsgData_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._tMsgData_1.AcceptsReturn = True
        Me._tMsgData_1.BackColor = System.Drawing.SystemColors.Window
        Me._tMsgData_1.CausesValidation = True
        Me._tMsgData_1.Enabled = True
        Me._tMsgData_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._tMsgData_1.HideSelection = True
        Me._tMsgData_1.ReadOnly = False
        Me._tMsgData_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tMsgData_1.MultiLine = False
        Me._tMsgData_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tMsgData_1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._tMsgData_1.TabStop = True
        Me._tMsgData_1.Visible = True
        Me._tMsgData_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._tMsgData_1.Name = "_tMsgData_1"
        Me._tMsgData_0.AutoSize = False
        Me._tMsgData_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me._tMsgData_0.Size = New System.Drawing.Size(33, 19)
        Me._tMsgData_0.Location = New System.Drawing.Point(24, 40)
        Me._tMsgData_0.MaxLength = 2
        Me._tMsgData_0.TabIndex = 2
        Me._tMsgData_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._tMsgData_0.AcceptsReturn = True
        Me._tMsgData_0.BackColor = System.Drawing.SystemColors.Window
        Me._tMsgData_0.CausesValidation = True
        Me._tMsgData_0.Enabled = True
        Me._tMsgData_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._tMsgData_0.HideSelection = True
        Me._tMsgData_0.ReadOnly = False
        Me._tMsgData_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tMsgData_0.MultiLine = False
        Me._tMsgData_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tMsgData_0.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._tMsgData_0.TabStop = True
        Me._tMsgData_0.Visible = True
        Me._tMsgData_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._tMsgData_0.Name = "_tMsgData_0"
        Me.Command2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Command2.Text = "OK"
        Me.Command2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.Size = New System.Drawing.Size(105, 41)
        Me.Command2.Location = New System.Drawing.Point(272, 96)
        Me.Command2.TabIndex = 1
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.CausesValidation = True
        Me.Command2.Enabled = True
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.TabStop = True
        Me.Command2.Name = "Command2"
        Me.Command1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Command1.Text = "Cancel"
        Me.Command1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.Size = New System.Drawing.Size(113, 41)
        Me.Command1.Location = New System.Drawing.Point(24, 96)
        Me.Command1.TabIndex = 0
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.CausesValidation = True
        Me.Command1.Enabled = True
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.TabStop = True
        Me.Command1.Name = "Command1"
        Me._lNum_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._lNum_8.Size = New System.Drawing.Size(17, 17)
        Me._lNum_8.Location = New System.Drawing.Point(352, 16)
        Me._lNum_8.TabIndex = 19
        Me._lNum_8.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lNum_8.BackColor = System.Drawing.SystemColors.Control
        Me._lNum_8.Enabled = True
        Me._lNum_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lNum_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lNum_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lNum_8.UseMnemonic = True
        Me._lNum_8.Visible = True
        Me._lNum_8.AutoSize = False
        Me._lNum_8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lNum_8.Name = "_lNum_8"
        Me._lNum_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._lNum_7.Size = New System.Drawing.Size(17, 17)
        Me._lNum_7.Location = New System.Drawing.Point(312, 16)
        Me._lNum_7.TabIndex = 18
        Me._lNum_7.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lNum_7.BackColor = System.Drawing.SystemColors.Control
        Me._lNum_7.Enabled = True
        Me._lNum_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lNum_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lNum_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lNum_7.UseMnemonic = True
        Me._lNum_7.Visible = True
        Me._lNum_7.AutoSize = False
        Me._lNum_7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lNum_7.Name = "_lNum_7"
        Me._lNum_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._lNum_6.Size = New System.Drawing.Size(17, 17)
        Me._lNum_6.Location = New System.Drawing.Point(272, 16)
        Me._lNum_6.TabIndex = 17
        Me._lNum_6.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lNum_6.BackColor = System.Drawing.SystemColors.Control
        Me._lNum_6.Enabled = True
        Me._lNum_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lNum_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lNum_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lNum_6.UseMnemonic = True
        Me._lNum_6.Visible = True
        Me._lNum_6.AutoSize = False
        Me._lNum_6.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lNum_6.Name = "_lNum_6"
        Me._lNum_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._lNum_5.Size = New System.Drawing.Size(17, 17)
        Me._lNum_5.Location = New System.Drawing.Point(232, 16)
        Me._lNum_5.TabIndex = 16
        Me._lNum_5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lNum_5.BackColor = System.Drawing.SystemColors.Control
        Me._lNum_5.Enabled = True
        Me._lNum_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lNum_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lNum_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lNum_5.UseMnemonic = True
        Me._lNum_5.Visible = True
        Me._lNum_5.AutoSize = False
        Me._lNum_5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lNum_5.Name = "_lNum_5"
        Me._lNum_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._lNum_4.Size = New System.Drawing.Size(17, 17)
        Me._lNum_4.Location = New System.Drawing.Point(192, 16)
        Me._lNum_4.TabIndex = 15
        Me._lNum_4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lNum_4.BackColor = System.Drawing.SystemColors.Control
        Me._lNum_4.Enabled = True
        Me._lNum_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lNum_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lNum_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lNum_4.UseMnemonic = True
        Me._lNum_4.Visible = True
        Me._lNum_4.AutoSize = False
        Me._lNum_4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lNum_4.Name = "_lNum_4"
        Me._lNum_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._lNum_3.Size = New System.Drawing.Size(17, 17)
        Me._lNum_3.Location = New System.Drawing.Point(152, 16)
        Me._lNum_3.TabIndex = 14
        Me._lNum_3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lNum_3.BackColor = System.Drawing.SystemColors.Control
        Me._lNum_3.Enabled = True
        Me._lNum_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lNum_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lNum_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lNum_3.UseMnemonic = True
        Me._lNum_3.Visible = True
        Me._lNum_3.AutoSize = False
        Me._lNum_3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lNum_3.Name = "_lNum_3"
        Me._lNum_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._lNum_2.Size = New System.Drawing.Size(17, 17)
        Me._lNum_2.Location = New System.Drawing.Point(112, 16)
        Me._lNum_2.TabIndex = 13
        Me._lNum_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lNum_2.BackColor = System.Drawing.SystemColors.Control
        Me._lNum_2.Enabled = True
        Me._lNum_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lNum_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lNum_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lNum_2.UseMnemonic = True
        Me._lNum_2.Visible = True
        Me._lNum_2.AutoSize = False
        Me._lNum_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lNum_2.Name = "_lNum_2"
        Me._lNum_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._lNum_1.Size = New System.Drawing.Size(17, 17)
        Me._lNum_1.Location = New System.Drawing.Point(72, 16)
        Me._lNum_1.TabIndex = 12
        Me._lNum_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lNum_1.BackColor = System.Drawing.SystemColors.Control
        Me._lNum_1.Enabled = True
        Me._lNum_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lNum_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lNum_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lNum_1.UseMnemonic = True
        Me._lNum_1.Visible = True
        Me._lNum_1.AutoSize = False
        Me._lNum_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lNum_1.Name = "_lNum_1"
        Me._lNum_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._lNum_0.Size = New System.Drawing.Size(17, 17)
        Me._lNum_0.Location = New System.Drawing.Point(32, 16)
        Me._lNum_0.TabIndex = 11
        Me._lNum_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lNum_0.BackColor = System.Drawing.SystemColors.Control
        Me._lNum_0.Enabled = True
        Me._lNum_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lNum_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lNum_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lNum_0.UseMnemonic = True
        Me._lNum_0.Visible = True
        Me._lNum_0.AutoSize = False
        Me._lNum_0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._lNum_0.Name = "_lNum_0"
        Me.Controls.Add(HScroll1)
        Me.Controls.Add(_tMsgData_8)
        Me.Controls.Add(_tMsgData_7)
        Me.Controls.Add(_tMsgData_6)
        Me.Controls.Add(_tMsgData_5)
        Me.Controls.Add(_tMsgData_4)
        Me.Controls.Add(_tMsgData_3)
        Me.Controls.Add(_tMsgData_2)
        Me.Controls.Add(_tMsgData_1)
        Me.Controls.Add(_tMsgData_0)
        Me.Controls.Add(Command2)
        Me.Controls.Add(Command1)
        Me.Controls.Add(_lNum_8)
        Me.Controls.Add(_lNum_7)
        Me.Controls.Add(_lNum_6)
        Me.Controls.Add(_lNum_5)
        Me.Controls.Add(_lNum_4)
        Me.Controls.Add(_lNum_3)
        Me.Controls.Add(_lNum_2)
        Me.Controls.Add(_lNum_1)
        Me.Controls.Add(_lNum_0)
        Me.lNum.SetIndex(_lNum_8, CType(8, Short))
        Me.lNum.SetIndex(_lNum_7, CType(7, Short))
        Me.lNum.SetIndex(_lNum_6, CType(6, Short))
        Me.lNum.SetIndex(_lNum_5, CType(5, Short))
        Me.lNum.SetIndex(_lNum_4, CType(4, Short))
        Me.lNum.SetIndex(_lNum_3, CType(3, Short))
        Me.lNum.SetIndex(_lNum_2, CType(2, Short))
        Me.lNum.SetIndex(_lNum_1, CType(1, Short))
        Me.lNum.SetIndex(_lNum_0, CType(0, Short))
        Me.tMsgData.SetIndex(_tMsgData_8, CType(8, Short))
        Me.tMsgData.SetIndex(_tMsgData_7, CType(7, Short))
        Me.tMsgData.SetIndex(_tMsgData_6, CType(6, Short))
        Me.tMsgData.SetIndex(_tMsgData_5, CType(5, Short))
        Me.tMsgData.SetIndex(_tMsgData_4, CType(4, Short))
        Me.tMsgData.SetIndex(_tMsgData_3, CType(3, Short))
        Me.tMsgData.SetIndex(_tMsgData_2, CType(2, Short))
        Me.tMsgData.SetIndex(_tMsgData_1, CType(1, Short))
        Me.tMsgData.SetIndex(_tMsgData_0, CType(0, Short))
        CType(Me.tMsgData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region 
End Class
