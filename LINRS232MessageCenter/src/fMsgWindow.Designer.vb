<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class fMsgWindow
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents lMsgAvail As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lSelMsgTxt As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(fMsgWindow))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.Command3 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.lMsgAvail = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lSelMsgTxt = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'Command3
        '
        Me.Command3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Command3.Text = "Edit Selected Message"
        Me.Command3.Size = New System.Drawing.Size(81, 41)
        Me.Command3.Location = New System.Drawing.Point(272, 288)
        Me.Command3.TabIndex = 7
        Me.Command3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3.BackColor = System.Drawing.SystemColors.Control
        Me.Command3.CausesValidation = True
        Me.Command3.Enabled = True
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.TabStop = True
        Me.Command3.Name = "Command3"
        '
        'Command2
        '
        Me.Command2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Command2.Text = "Delete Selected Message"
        Me.Command2.Size = New System.Drawing.Size(73, 41)
        Me.Command2.Location = New System.Drawing.Point(152, 288)
        Me.Command2.TabIndex = 6
        Me.Command2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.CausesValidation = True
        Me.Command2.Enabled = True
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.TabStop = True
        Me.Command2.Name = "Command2"
        '
        'Command1
        '
        Me.Command1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Command1.Text = "Add Message"
        Me.Command1.Size = New System.Drawing.Size(73, 41)
        Me.Command1.Location = New System.Drawing.Point(32, 288)
        Me.Command1.TabIndex = 5
        Me.Command1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.CausesValidation = True
        Me.Command1.Enabled = True
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.TabStop = True
        Me.Command1.Name = "Command1"
        '
        'Text2
        '
        Me.Text2.AutoSize = False
        Me.Text2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text2.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text2.Size = New System.Drawing.Size(65, 28)
        Me.Text2.Location = New System.Drawing.Point(296, 40)
        Me.Text2.TabIndex = 2
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.CausesValidation = True
        Me.Text2.Enabled = True
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.HideSelection = True
        Me.Text2.ReadOnly = False
        Me.Text2.MaxLength = 0
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.MultiLine = False
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.Text2.TabStop = True
        Me.Text2.Visible = True
        Me.Text2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Text2.Name = "Text2"
        '
        'Text1
        '
        Me.Text1.AutoSize = False
        Me.Text1.Size = New System.Drawing.Size(393, 185)
        Me.Text1.HideSelection = False
        Me.Text1.Location = New System.Drawing.Point(8, 88)
        Me.Text1.ReadOnly = True
        Me.Text1.MultiLine = True
        Me.Text1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.Text1.WordWrap = False
        Me.Text1.TabIndex = 0
        Me.Text1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.AcceptsReturn = True
        Me.Text1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.CausesValidation = True
        Me.Text1.Enabled = True
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.MaxLength = 0
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.TabStop = True
        Me.Text1.Visible = True
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Text1.Name = "Text1"
        '
        'lMsgAvail
        '
        Me.lMsgAvail.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lMsgAvail.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lMsgAvail.Size = New System.Drawing.Size(81, 25)
        Me.lMsgAvail.Location = New System.Drawing.Point(288, 8)
        Me.lMsgAvail.TabIndex = 4
        Me.lMsgAvail.BackColor = System.Drawing.SystemColors.Control
        Me.lMsgAvail.Enabled = True
        Me.lMsgAvail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lMsgAvail.Cursor = System.Windows.Forms.Cursors.Default
        Me.lMsgAvail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lMsgAvail.UseMnemonic = True
        Me.lMsgAvail.Visible = True
        Me.lMsgAvail.AutoSize = False
        Me.lMsgAvail.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lMsgAvail.Name = "lMsgAvail"
        '
        'Label2
        '
        Me.Label2.Text = "Number of Messages Available:"
        Me.Label2.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Size = New System.Drawing.Size(241, 25)
        Me.Label2.Location = New System.Drawing.Point(16, 8)
        Me.Label2.TabIndex = 3
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Enabled = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.UseMnemonic = True
        Me.Label2.Visible = True
        Me.Label2.AutoSize = False
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label2.Name = "Label2"
        '
        'lSelMsgTxt
        '
        Me.lSelMsgTxt.Text = "Selected Message Number:"
        Me.lSelMsgTxt.Font = New System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lSelMsgTxt.Size = New System.Drawing.Size(209, 25)
        Me.lSelMsgTxt.Location = New System.Drawing.Point(16, 48)
        Me.lSelMsgTxt.TabIndex = 1
        Me.lSelMsgTxt.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lSelMsgTxt.BackColor = System.Drawing.SystemColors.Control
        Me.lSelMsgTxt.Enabled = True
        Me.lSelMsgTxt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lSelMsgTxt.Cursor = System.Windows.Forms.Cursors.Default
        Me.lSelMsgTxt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lSelMsgTxt.UseMnemonic = True
        Me.lSelMsgTxt.Visible = True
        Me.lSelMsgTxt.AutoSize = False
        Me.lSelMsgTxt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lSelMsgTxt.Name = "lSelMsgTxt"
        '
        'fMsgWindow
        '
        Me.Text = "Message Edit Window"
        Me.ClientSize = New System.Drawing.Size(410, 330)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Icon = CType(resources.GetObject("fMsgWindow.Icon"), System.Drawing.Icon)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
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
        Me.Name = "fMsgWindow"
        Me.Controls.Add(Command3)
        Me.Controls.Add(Command2)
        Me.Controls.Add(Command1)
        Me.Controls.Add(Text2)
        Me.Controls.Add(Text1)
        Me.Controls.Add(lMsgAvail)
        Me.Controls.Add(Label2)
        Me.Controls.Add(lSelMsgTxt)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
