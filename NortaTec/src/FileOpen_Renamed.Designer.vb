<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileOpen_Renamed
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
	Public WithEvents JobList As System.Windows.Forms.ListBox
    Public WithEvents TagList As System.Windows.Forms.ListBox
    'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FileOpen_Renamed))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.JobList = New System.Windows.Forms.ListBox()
        Me.TagList = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'JobList
        '
        Me.JobList.BackColor = System.Drawing.SystemColors.Window
        Me.JobList.Cursor = System.Windows.Forms.Cursors.Default
        Me.JobList.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.JobList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.JobList.ItemHeight = 14
        Me.JobList.Location = New System.Drawing.Point(12, 12)
        Me.JobList.Name = "JobList"
        Me.JobList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.JobList.Size = New System.Drawing.Size(365, 214)
        Me.JobList.TabIndex = 0
        '
        'TagList
        '
        Me.TagList.BackColor = System.Drawing.SystemColors.Window
        Me.TagList.Cursor = System.Windows.Forms.Cursors.Default
        Me.TagList.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TagList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TagList.ItemHeight = 14
        Me.TagList.Location = New System.Drawing.Point(383, 12)
        Me.TagList.Name = "TagList"
        Me.TagList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TagList.Size = New System.Drawing.Size(221, 214)
        Me.TagList.TabIndex = 1
        '
        'FileOpen_Renamed
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(616, 239)
        Me.Controls.Add(Me.JobList)
        Me.Controls.Add(Me.TagList)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FileOpen_Renamed"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Job Selection"
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
