<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class JobTagDelete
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
	Public WithEvents TagList As System.Windows.Forms.ListBox
	Public WithEvents JobList As System.Windows.Forms.ListBox
	Public WithEvents Delete As System.Windows.Forms.Button
	Public WithEvents Return_Renamed As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JobTagDelete))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.TagList = New System.Windows.Forms.ListBox
		Me.JobList = New System.Windows.Forms.ListBox
		Me.Delete = New System.Windows.Forms.Button
		Me.Return_Renamed = New System.Windows.Forms.Button
		Me.SuspendLayout()
		Me.TagList.BackColor = System.Drawing.SystemColors.Window
		Me.TagList.Cursor = System.Windows.Forms.Cursors.Default
		Me.TagList.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TagList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TagList.ItemHeight = 14
		Me.TagList.Location = New System.Drawing.Point(383, 12)
		Me.TagList.Name = "TagList"
		Me.TagList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TagList.Size = New System.Drawing.Size(221, 214)
		Me.TagList.TabIndex = 0
		Me.JobList.BackColor = System.Drawing.SystemColors.Window
		Me.JobList.Cursor = System.Windows.Forms.Cursors.Default
		Me.JobList.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.JobList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.JobList.ItemHeight = 14
		Me.JobList.Location = New System.Drawing.Point(12, 12)
		Me.JobList.Name = "JobList"
		Me.JobList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.JobList.Size = New System.Drawing.Size(365, 214)
		Me.JobList.TabIndex = 1
		Me.Delete.BackColor = System.Drawing.SystemColors.Control
		Me.Delete.Cursor = System.Windows.Forms.Cursors.Default
		Me.Delete.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Delete.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Delete.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Delete.Location = New System.Drawing.Point(400, 232)
		Me.Delete.Name = "Delete"
		Me.Delete.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Delete.Size = New System.Drawing.Size(99, 23)
		Me.Delete.TabIndex = 2
		Me.Delete.Text = "Delete"
		Me.Delete.UseVisualStyleBackColor = False
		Me.Return_Renamed.BackColor = System.Drawing.SystemColors.Control
		Me.Return_Renamed.Cursor = System.Windows.Forms.Cursors.Default
		Me.Return_Renamed.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Return_Renamed.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Return_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Return_Renamed.Location = New System.Drawing.Point(505, 232)
		Me.Return_Renamed.Name = "Return_Renamed"
		Me.Return_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Return_Renamed.Size = New System.Drawing.Size(99, 23)
		Me.Return_Renamed.TabIndex = 5
		Me.Return_Renamed.Text = "Return"
		Me.Return_Renamed.UseVisualStyleBackColor = False
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
		Me.ClientSize = New System.Drawing.Size(618, 267)
		Me.Controls.Add(TagList)
		Me.Controls.Add(JobList)
		Me.Controls.Add(Delete)
		Me.Controls.Add(Return_Renamed)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "JobTagDelete"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Delete jobs"
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
