<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmPsychometric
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
    Public WithEvents _txtPointCFM_0 As System.Windows.Forms.TextBox
    Public WithEvents _txtPointCFM_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtPointWetBulb_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtPointWetBulb_0 As System.Windows.Forms.TextBox
    Public WithEvents _txtPointDryBulb_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtPointDryBulb_0 As System.Windows.Forms.TextBox
    Public WithEvents _txtPointLabel_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtPointLabel_0 As System.Windows.Forms.TextBox
    Public WithEvents _lblPoint_3 As System.Windows.Forms.Label
    Public WithEvents _lblPoint_2 As System.Windows.Forms.Label
    Public WithEvents _lblPoint_1 As System.Windows.Forms.Label
    Public WithEvents _lblPoint_0 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cboProcessType As System.Windows.Forms.ComboBox
    Public WithEvents cmdReturn As System.Windows.Forms.Button
    Public WithEvents cmdDisplay As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container()
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPsychometric))
Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
Me.Frame1 = New System.Windows.Forms.GroupBox()
Me._txtPointCFM_0 = New System.Windows.Forms.TextBox()
Me._txtPointCFM_1 = New System.Windows.Forms.TextBox()
Me._txtPointWetBulb_1 = New System.Windows.Forms.TextBox()
Me._txtPointWetBulb_0 = New System.Windows.Forms.TextBox()
Me._txtPointDryBulb_1 = New System.Windows.Forms.TextBox()
Me._txtPointDryBulb_0 = New System.Windows.Forms.TextBox()
Me._txtPointLabel_1 = New System.Windows.Forms.TextBox()
Me._txtPointLabel_0 = New System.Windows.Forms.TextBox()
Me._lblPoint_3 = New System.Windows.Forms.Label()
Me._lblPoint_2 = New System.Windows.Forms.Label()
Me._lblPoint_1 = New System.Windows.Forms.Label()
Me._lblPoint_0 = New System.Windows.Forms.Label()
Me.cboProcessType = New System.Windows.Forms.ComboBox()
Me.cmdReturn = New System.Windows.Forms.Button()
Me.cmdDisplay = New System.Windows.Forms.Button()
Me.Frame1.SuspendLayout()
Me.SuspendLayout()
'
'Frame1
'
Me.Frame1.BackColor = System.Drawing.SystemColors.Control
Me.Frame1.Controls.Add(Me._txtPointCFM_0)
Me.Frame1.Controls.Add(Me._txtPointCFM_1)
Me.Frame1.Controls.Add(Me._txtPointWetBulb_1)
Me.Frame1.Controls.Add(Me._txtPointWetBulb_0)
Me.Frame1.Controls.Add(Me._txtPointDryBulb_1)
Me.Frame1.Controls.Add(Me._txtPointDryBulb_0)
Me.Frame1.Controls.Add(Me._txtPointLabel_1)
Me.Frame1.Controls.Add(Me._txtPointLabel_0)
Me.Frame1.Controls.Add(Me._lblPoint_3)
Me.Frame1.Controls.Add(Me._lblPoint_2)
Me.Frame1.Controls.Add(Me._lblPoint_1)
Me.Frame1.Controls.Add(Me._lblPoint_0)
Me.Frame1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame1.Location = New System.Drawing.Point(14, 48)
Me.Frame1.Name = "Frame1"
Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame1.Size = New System.Drawing.Size(239, 121)
Me.Frame1.TabIndex = 11
Me.Frame1.TabStop = False
Me.Frame1.Visible = False
'
'_txtPointCFM_0
'
Me._txtPointCFM_0.AcceptsReturn = True
Me._txtPointCFM_0.BackColor = System.Drawing.SystemColors.Window
Me._txtPointCFM_0.Cursor = System.Windows.Forms.Cursors.IBeam
Me._txtPointCFM_0.Font = New System.Drawing.Font("Arial", 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._txtPointCFM_0.ForeColor = System.Drawing.SystemColors.WindowText
Me._txtPointCFM_0.Location = New System.Drawing.Point(170, 48)
Me._txtPointCFM_0.MaxLength = 0
Me._txtPointCFM_0.Name = "_txtPointCFM_0"
Me._txtPointCFM_0.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._txtPointCFM_0.Size = New System.Drawing.Size(51, 22)
Me._txtPointCFM_0.TabIndex = 4
Me._txtPointCFM_0.Text = "10000"
'
'_txtPointCFM_1
'
Me._txtPointCFM_1.AcceptsReturn = True
Me._txtPointCFM_1.BackColor = System.Drawing.SystemColors.Window
Me._txtPointCFM_1.Cursor = System.Windows.Forms.Cursors.IBeam
Me._txtPointCFM_1.Font = New System.Drawing.Font("Arial", 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._txtPointCFM_1.ForeColor = System.Drawing.SystemColors.WindowText
Me._txtPointCFM_1.Location = New System.Drawing.Point(170, 72)
Me._txtPointCFM_1.MaxLength = 0
Me._txtPointCFM_1.Name = "_txtPointCFM_1"
Me._txtPointCFM_1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._txtPointCFM_1.Size = New System.Drawing.Size(51, 22)
Me._txtPointCFM_1.TabIndex = 8
Me._txtPointCFM_1.Text = "20000"
'
'_txtPointWetBulb_1
'
Me._txtPointWetBulb_1.AcceptsReturn = True
Me._txtPointWetBulb_1.BackColor = System.Drawing.SystemColors.Window
Me._txtPointWetBulb_1.Cursor = System.Windows.Forms.Cursors.IBeam
Me._txtPointWetBulb_1.Font = New System.Drawing.Font("Arial", 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._txtPointWetBulb_1.ForeColor = System.Drawing.SystemColors.WindowText
Me._txtPointWetBulb_1.Location = New System.Drawing.Point(124, 72)
Me._txtPointWetBulb_1.MaxLength = 0
Me._txtPointWetBulb_1.Name = "_txtPointWetBulb_1"
Me._txtPointWetBulb_1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._txtPointWetBulb_1.Size = New System.Drawing.Size(35, 22)
Me._txtPointWetBulb_1.TabIndex = 7
Me._txtPointWetBulb_1.Text = "55.0"
'
'_txtPointWetBulb_0
'
Me._txtPointWetBulb_0.AcceptsReturn = True
Me._txtPointWetBulb_0.BackColor = System.Drawing.SystemColors.Window
Me._txtPointWetBulb_0.Cursor = System.Windows.Forms.Cursors.IBeam
Me._txtPointWetBulb_0.Font = New System.Drawing.Font("Arial", 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._txtPointWetBulb_0.ForeColor = System.Drawing.SystemColors.WindowText
Me._txtPointWetBulb_0.Location = New System.Drawing.Point(124, 48)
Me._txtPointWetBulb_0.MaxLength = 0
Me._txtPointWetBulb_0.Name = "_txtPointWetBulb_0"
Me._txtPointWetBulb_0.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._txtPointWetBulb_0.Size = New System.Drawing.Size(35, 22)
Me._txtPointWetBulb_0.TabIndex = 3
Me._txtPointWetBulb_0.Text = "78.0"
'
'_txtPointDryBulb_1
'
Me._txtPointDryBulb_1.AcceptsReturn = True
Me._txtPointDryBulb_1.BackColor = System.Drawing.SystemColors.Window
Me._txtPointDryBulb_1.Cursor = System.Windows.Forms.Cursors.IBeam
Me._txtPointDryBulb_1.Font = New System.Drawing.Font("Arial", 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._txtPointDryBulb_1.ForeColor = System.Drawing.SystemColors.WindowText
Me._txtPointDryBulb_1.Location = New System.Drawing.Point(82, 72)
Me._txtPointDryBulb_1.MaxLength = 0
Me._txtPointDryBulb_1.Name = "_txtPointDryBulb_1"
Me._txtPointDryBulb_1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._txtPointDryBulb_1.Size = New System.Drawing.Size(35, 22)
Me._txtPointDryBulb_1.TabIndex = 6
Me._txtPointDryBulb_1.Text = "75.0"
'
'_txtPointDryBulb_0
'
Me._txtPointDryBulb_0.AcceptsReturn = True
Me._txtPointDryBulb_0.BackColor = System.Drawing.SystemColors.Window
Me._txtPointDryBulb_0.Cursor = System.Windows.Forms.Cursors.IBeam
Me._txtPointDryBulb_0.Font = New System.Drawing.Font("Arial", 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._txtPointDryBulb_0.ForeColor = System.Drawing.SystemColors.WindowText
Me._txtPointDryBulb_0.Location = New System.Drawing.Point(82, 48)
Me._txtPointDryBulb_0.MaxLength = 0
Me._txtPointDryBulb_0.Name = "_txtPointDryBulb_0"
Me._txtPointDryBulb_0.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._txtPointDryBulb_0.Size = New System.Drawing.Size(35, 22)
Me._txtPointDryBulb_0.TabIndex = 2
Me._txtPointDryBulb_0.Text = "95.0"
'
'_txtPointLabel_1
'
Me._txtPointLabel_1.AcceptsReturn = True
Me._txtPointLabel_1.BackColor = System.Drawing.SystemColors.Window
Me._txtPointLabel_1.Cursor = System.Windows.Forms.Cursors.IBeam
Me._txtPointLabel_1.Enabled = False
Me._txtPointLabel_1.Font = New System.Drawing.Font("Arial", 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._txtPointLabel_1.ForeColor = System.Drawing.SystemColors.WindowText
Me._txtPointLabel_1.Location = New System.Drawing.Point(10, 72)
Me._txtPointLabel_1.MaxLength = 0
Me._txtPointLabel_1.Name = "_txtPointLabel_1"
Me._txtPointLabel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._txtPointLabel_1.Size = New System.Drawing.Size(65, 22)
Me._txtPointLabel_1.TabIndex = 5
Me._txtPointLabel_1.Text = "R/A"
'
'_txtPointLabel_0
'
Me._txtPointLabel_0.AcceptsReturn = True
Me._txtPointLabel_0.BackColor = System.Drawing.SystemColors.Window
Me._txtPointLabel_0.Cursor = System.Windows.Forms.Cursors.IBeam
Me._txtPointLabel_0.Enabled = False
Me._txtPointLabel_0.Font = New System.Drawing.Font("Arial", 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._txtPointLabel_0.ForeColor = System.Drawing.SystemColors.WindowText
Me._txtPointLabel_0.Location = New System.Drawing.Point(10, 48)
Me._txtPointLabel_0.MaxLength = 0
Me._txtPointLabel_0.Name = "_txtPointLabel_0"
Me._txtPointLabel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._txtPointLabel_0.Size = New System.Drawing.Size(65, 22)
Me._txtPointLabel_0.TabIndex = 1
Me._txtPointLabel_0.Text = "O/A"
'
'_lblPoint_3
'
Me._lblPoint_3.BackColor = System.Drawing.SystemColors.Control
Me._lblPoint_3.Cursor = System.Windows.Forms.Cursors.Default
Me._lblPoint_3.Font = New System.Drawing.Font("Arial", 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._lblPoint_3.ForeColor = System.Drawing.SystemColors.ControlText
Me._lblPoint_3.Location = New System.Drawing.Point(168, 14)
Me._lblPoint_3.Name = "_lblPoint_3"
Me._lblPoint_3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._lblPoint_3.Size = New System.Drawing.Size(49, 31)
Me._lblPoint_3.TabIndex = 15
Me._lblPoint_3.Text = "Point CFM"
Me._lblPoint_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
'
'_lblPoint_2
'
Me._lblPoint_2.BackColor = System.Drawing.SystemColors.Control
Me._lblPoint_2.Cursor = System.Windows.Forms.Cursors.Default
Me._lblPoint_2.Font = New System.Drawing.Font("Arial", 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._lblPoint_2.ForeColor = System.Drawing.SystemColors.ControlText
Me._lblPoint_2.Location = New System.Drawing.Point(118, 14)
Me._lblPoint_2.Name = "_lblPoint_2"
Me._lblPoint_2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._lblPoint_2.Size = New System.Drawing.Size(49, 31)
Me._lblPoint_2.TabIndex = 14
Me._lblPoint_2.Text = "Point WB"
Me._lblPoint_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
'
'_lblPoint_1
'
Me._lblPoint_1.BackColor = System.Drawing.SystemColors.Control
Me._lblPoint_1.Cursor = System.Windows.Forms.Cursors.Default
Me._lblPoint_1.Font = New System.Drawing.Font("Arial", 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._lblPoint_1.ForeColor = System.Drawing.SystemColors.ControlText
Me._lblPoint_1.Location = New System.Drawing.Point(80, 14)
Me._lblPoint_1.Name = "_lblPoint_1"
Me._lblPoint_1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._lblPoint_1.Size = New System.Drawing.Size(41, 33)
Me._lblPoint_1.TabIndex = 13
Me._lblPoint_1.Text = "Point DB"
Me._lblPoint_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
'
'_lblPoint_0
'
Me._lblPoint_0.BackColor = System.Drawing.SystemColors.Control
Me._lblPoint_0.Cursor = System.Windows.Forms.Cursors.Default
Me._lblPoint_0.Font = New System.Drawing.Font("Arial", 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me._lblPoint_0.ForeColor = System.Drawing.SystemColors.ControlText
Me._lblPoint_0.Location = New System.Drawing.Point(18, 14)
Me._lblPoint_0.Name = "_lblPoint_0"
Me._lblPoint_0.RightToLeft = System.Windows.Forms.RightToLeft.No
Me._lblPoint_0.Size = New System.Drawing.Size(45, 31)
Me._lblPoint_0.TabIndex = 12
Me._lblPoint_0.Text = "Point Label"
Me._lblPoint_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
'
'cboProcessType
'
Me.cboProcessType.BackColor = System.Drawing.SystemColors.Window
Me.cboProcessType.Cursor = System.Windows.Forms.Cursors.Default
Me.cboProcessType.Font = New System.Drawing.Font("Arial", 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.cboProcessType.ForeColor = System.Drawing.SystemColors.WindowText
Me.cboProcessType.Items.AddRange(New Object() {"Cooling Only", "Cooling with Mixing"})
Me.cboProcessType.Location = New System.Drawing.Point(16, 18)
Me.cboProcessType.Name = "cboProcessType"
Me.cboProcessType.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cboProcessType.Size = New System.Drawing.Size(147, 24)
Me.cboProcessType.TabIndex = 0
Me.cboProcessType.Text = "Cooling Only"
'
'cmdReturn
'
Me.cmdReturn.BackColor = System.Drawing.SystemColors.Control
Me.cmdReturn.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdReturn.FlatStyle = System.Windows.Forms.FlatStyle.System
Me.cmdReturn.Font = New System.Drawing.Font("Arial", 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.cmdReturn.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdReturn.Location = New System.Drawing.Point(162, 182)
Me.cmdReturn.Name = "cmdReturn"
Me.cmdReturn.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdReturn.Size = New System.Drawing.Size(93, 29)
Me.cmdReturn.TabIndex = 10
Me.cmdReturn.Text = "RETURN"
Me.cmdReturn.UseVisualStyleBackColor = False
'
'cmdDisplay
'
Me.cmdDisplay.BackColor = System.Drawing.SystemColors.Control
Me.cmdDisplay.Cursor = System.Windows.Forms.Cursors.Default
Me.cmdDisplay.FlatStyle = System.Windows.Forms.FlatStyle.System
Me.cmdDisplay.Font = New System.Drawing.Font("Arial", 9.6!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.cmdDisplay.ForeColor = System.Drawing.SystemColors.ControlText
Me.cmdDisplay.Location = New System.Drawing.Point(66, 182)
Me.cmdDisplay.Name = "cmdDisplay"
Me.cmdDisplay.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cmdDisplay.Size = New System.Drawing.Size(93, 29)
Me.cmdDisplay.TabIndex = 9
Me.cmdDisplay.Text = "Display"
Me.cmdDisplay.UseVisualStyleBackColor = False
'
'frmPsychometric
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.SystemColors.Control
Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
Me.ClientSize = New System.Drawing.Size(271, 232)
Me.Controls.Add(Me.Frame1)
Me.Controls.Add(Me.cboProcessType)
Me.Controls.Add(Me.cmdReturn)
Me.Controls.Add(Me.cmdDisplay)
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
Me.KeyPreview = True
Me.Location = New System.Drawing.Point(4, 31)
Me.Name = "frmPsychometric"
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ShowIcon = False
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
Me.Text = "Psychometric Chart"
Me.Frame1.ResumeLayout(False)
Me.Frame1.PerformLayout()
Me.ResumeLayout(False)

End Sub
#End Region
End Class
