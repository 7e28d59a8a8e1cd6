<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fAddNode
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
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fAddNode))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbCOM = New System.Windows.Forms.ListBox
        Me.bAdd = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(153, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Enter COM Port to Add:"
        '
        'lbCOM
        '
        Me.lbCOM.FormattingEnabled = True
        Me.lbCOM.ItemHeight = 14
        Me.lbCOM.Location = New System.Drawing.Point(145, 12)
        Me.lbCOM.Name = "lbCOM"
        Me.lbCOM.ScrollAlwaysVisible = True
        Me.lbCOM.Size = New System.Drawing.Size(120, 30)
        Me.lbCOM.TabIndex = 3
        '
        'bAdd
        '
        Me.bAdd.Location = New System.Drawing.Point(34, 49)
        Me.bAdd.Name = "bAdd"
        Me.bAdd.Size = New System.Drawing.Size(200, 31)
        Me.bAdd.TabIndex = 4
        Me.bAdd.Text = "Add Selected COM Port"
        Me.bAdd.UseVisualStyleBackColor = True
        '
        'fAddNode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(283, 103)
        Me.Controls.Add(Me.bAdd)
        Me.Controls.Add(Me.lbCOM)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "fAddNode"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Enter COM Port"
        Me.ResumeLayout(False)

	End Sub
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbCOM As System.Windows.Forms.ListBox
    Friend WithEvents bAdd As System.Windows.Forms.Button
#End Region
End Class
