<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBatchPrint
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
	Public WithEvents InsertAllTags As System.Windows.Forms.Button
	Public WithEvents RemoveAllTags As System.Windows.Forms.Button
	Public WithEvents RemoveTag As System.Windows.Forms.Button
	Public WithEvents InsertTag As System.Windows.Forms.Button
	Public WithEvents SortTagList As System.Windows.Forms.ListBox
	Public WithEvents TagList As System.Windows.Forms.ListBox
	Public WithEvents PrintAllCoils As System.Windows.Forms.Button
	Public WithEvents Return_Renamed As System.Windows.Forms.Button
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBatchPrint))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PrintAllCoils = New System.Windows.Forms.Button()
        Me.InsertAllTags = New System.Windows.Forms.Button()
        Me.RemoveAllTags = New System.Windows.Forms.Button()
        Me.RemoveTag = New System.Windows.Forms.Button()
        Me.InsertTag = New System.Windows.Forms.Button()
        Me.SortTagList = New System.Windows.Forms.ListBox()
        Me.TagList = New System.Windows.Forms.ListBox()
        Me.Return_Renamed = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PrintProgress = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'PrintAllCoils
        '
        Me.PrintAllCoils.BackColor = System.Drawing.SystemColors.Control
        Me.PrintAllCoils.Cursor = System.Windows.Forms.Cursors.Default
        Me.PrintAllCoils.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.PrintAllCoils.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PrintAllCoils.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PrintAllCoils.Location = New System.Drawing.Point(523, 276)
        Me.PrintAllCoils.Name = "PrintAllCoils"
        Me.PrintAllCoils.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PrintAllCoils.Size = New System.Drawing.Size(111, 23)
        Me.PrintAllCoils.TabIndex = 1
        Me.PrintAllCoils.Text = "Print All"
        Me.ToolTip1.SetToolTip(Me.PrintAllCoils, "Print All Coils In List")
        Me.PrintAllCoils.UseVisualStyleBackColor = False
        '
        'InsertAllTags
        '
        Me.InsertAllTags.BackColor = System.Drawing.SystemColors.Control
        Me.InsertAllTags.Cursor = System.Windows.Forms.Cursors.Default
        Me.InsertAllTags.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.InsertAllTags.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InsertAllTags.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InsertAllTags.Location = New System.Drawing.Point(325, 108)
        Me.InsertAllTags.Name = "InsertAllTags"
        Me.InsertAllTags.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InsertAllTags.Size = New System.Drawing.Size(111, 46)
        Me.InsertAllTags.TabIndex = 7
        Me.InsertAllTags.Text = "Insert All  >>"
        Me.InsertAllTags.UseVisualStyleBackColor = False
        '
        'RemoveAllTags
        '
        Me.RemoveAllTags.BackColor = System.Drawing.SystemColors.Control
        Me.RemoveAllTags.Cursor = System.Windows.Forms.Cursors.Default
        Me.RemoveAllTags.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RemoveAllTags.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RemoveAllTags.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RemoveAllTags.Location = New System.Drawing.Point(325, 224)
        Me.RemoveAllTags.Name = "RemoveAllTags"
        Me.RemoveAllTags.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RemoveAllTags.Size = New System.Drawing.Size(111, 46)
        Me.RemoveAllTags.TabIndex = 6
        Me.RemoveAllTags.Text = "<<  Remove All"
        Me.RemoveAllTags.UseVisualStyleBackColor = False
        '
        'RemoveTag
        '
        Me.RemoveTag.BackColor = System.Drawing.SystemColors.Control
        Me.RemoveTag.Cursor = System.Windows.Forms.Cursors.Default
        Me.RemoveTag.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RemoveTag.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RemoveTag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RemoveTag.Location = New System.Drawing.Point(325, 172)
        Me.RemoveTag.Name = "RemoveTag"
        Me.RemoveTag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RemoveTag.Size = New System.Drawing.Size(111, 46)
        Me.RemoveTag.TabIndex = 5
        Me.RemoveTag.Text = "<  Remove Coil"
        Me.RemoveTag.UseVisualStyleBackColor = False
        '
        'InsertTag
        '
        Me.InsertTag.BackColor = System.Drawing.SystemColors.Control
        Me.InsertTag.Cursor = System.Windows.Forms.Cursors.Default
        Me.InsertTag.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.InsertTag.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InsertTag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InsertTag.Location = New System.Drawing.Point(325, 56)
        Me.InsertTag.Name = "InsertTag"
        Me.InsertTag.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InsertTag.Size = New System.Drawing.Size(111, 46)
        Me.InsertTag.TabIndex = 4
        Me.InsertTag.Text = "Insert Coil(s)  >"
        Me.InsertTag.UseVisualStyleBackColor = False
        '
        'SortTagList
        '
        Me.SortTagList.BackColor = System.Drawing.SystemColors.Window
        Me.SortTagList.Cursor = System.Windows.Forms.Cursors.Default
        Me.SortTagList.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SortTagList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SortTagList.ItemHeight = 14
        Me.SortTagList.Location = New System.Drawing.Point(442, 56)
        Me.SortTagList.Name = "SortTagList"
        Me.SortTagList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SortTagList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.SortTagList.Size = New System.Drawing.Size(307, 214)
        Me.SortTagList.TabIndex = 3
        '
        'TagList
        '
        Me.TagList.BackColor = System.Drawing.SystemColors.Window
        Me.TagList.Cursor = System.Windows.Forms.Cursors.Default
        Me.TagList.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TagList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TagList.ItemHeight = 14
        Me.TagList.Location = New System.Drawing.Point(12, 56)
        Me.TagList.Name = "TagList"
        Me.TagList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TagList.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.TagList.Size = New System.Drawing.Size(307, 214)
        Me.TagList.TabIndex = 2
        '
        'Return_Renamed
        '
        Me.Return_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.Return_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.Return_Renamed.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Return_Renamed.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Return_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Return_Renamed.Location = New System.Drawing.Point(640, 276)
        Me.Return_Renamed.Name = "Return_Renamed"
        Me.Return_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Return_Renamed.Size = New System.Drawing.Size(109, 23)
        Me.Return_Renamed.TabIndex = 0
        Me.Return_Renamed.Text = "Return"
        Me.Return_Renamed.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(522, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(125, 17)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Coils to Print"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(102, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(127, 17)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Available Coils"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(14, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(739, 24)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Order printing by alternatively inserting, then removing coils. Coils are inserte" & _
    "d on right, below your selection."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PrintProgress
        '
        Me.PrintProgress.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PrintProgress.Location = New System.Drawing.Point(0, 313)
        Me.PrintProgress.Name = "PrintProgress"
        Me.PrintProgress.Size = New System.Drawing.Size(761, 33)
        Me.PrintProgress.Step = 1
        Me.PrintProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PrintProgress.TabIndex = 13
        Me.PrintProgress.Visible = False
        '
        'frmBatchPrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(761, 346)
        Me.Controls.Add(Me.PrintProgress)
        Me.Controls.Add(Me.InsertAllTags)
        Me.Controls.Add(Me.RemoveAllTags)
        Me.Controls.Add(Me.RemoveTag)
        Me.Controls.Add(Me.InsertTag)
        Me.Controls.Add(Me.SortTagList)
        Me.Controls.Add(Me.TagList)
        Me.Controls.Add(Me.PrintAllCoils)
        Me.Controls.Add(Me.Return_Renamed)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBatchPrint"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Batch Printing"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PrintProgress As System.Windows.Forms.ProgressBar
#End Region 
End Class
