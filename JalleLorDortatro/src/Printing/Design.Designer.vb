Namespace Printing
Partial Class Design
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents RightClickMenu As System.Windows.Forms.ContextMenuStrip
    Private components As System.ComponentModel.IContainer

    Public WithEvents AddFieldToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents AddGroupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents AddDetailSectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DeleteGroupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents GroupSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents LockFieldSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents LockFieldLocationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents PreviewAsSubReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PrintOnNewPageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents UseMainHeaderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents UseMainFooterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.RightClickMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddFieldToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddGroupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddDetailSectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteGroupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.LockFieldSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LockFieldLocationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.PreviewAsSubReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintOnNewPageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UseMainHeaderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UseMainFooterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RightClickMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'RightClickMenu
        '
        Me.RightClickMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddFieldToolStripMenuItem, Me.AddGroupToolStripMenuItem, Me.AddDetailSectionToolStripMenuItem, Me.DeleteGroupToolStripMenuItem, Me.GroupSettingsToolStripMenuItem, Me.ToolStripSeparator1, Me.LockFieldSizeToolStripMenuItem, Me.LockFieldLocationToolStripMenuItem, Me.ToolStripSeparator2, Me.PreviewAsSubReportToolStripMenuItem, Me.PrintOnNewPageToolStripMenuItem, Me.UseMainHeaderToolStripMenuItem, Me.UseMainFooterToolStripMenuItem})
        Me.RightClickMenu.Name = "RightClickMenu"
        Me.RightClickMenu.Size = New System.Drawing.Size(193, 258)
        '
        'AddFieldToolStripMenuItem
        '
        Me.AddFieldToolStripMenuItem.Name = "AddFieldToolStripMenuItem"
        Me.AddFieldToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.AddFieldToolStripMenuItem.Text = "Add Field"
        '
        'AddGroupToolStripMenuItem
        '
        Me.AddGroupToolStripMenuItem.Name = "AddGroupToolStripMenuItem"
        Me.AddGroupToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.AddGroupToolStripMenuItem.Text = "Add Group"
        '
        'AddDetailSectionToolStripMenuItem
        '
        Me.AddDetailSectionToolStripMenuItem.Name = "AddDetailSectionToolStripMenuItem"
        Me.AddDetailSectionToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.AddDetailSectionToolStripMenuItem.Text = "Add Detail Section"
        '
        'DeleteGroupToolStripMenuItem
        '
        Me.DeleteGroupToolStripMenuItem.Name = "DeleteGroupToolStripMenuItem"
        Me.DeleteGroupToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.DeleteGroupToolStripMenuItem.Text = "Delete Group"
        '
        'GroupSettingsToolStripMenuItem
        '
        Me.GroupSettingsToolStripMenuItem.Name = "GroupSettingsToolStripMenuItem"
        Me.GroupSettingsToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.GroupSettingsToolStripMenuItem.Text = "Group Properties"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(189, 6)
        '
        'LockFieldSizeToolStripMenuItem
        '
        Me.LockFieldSizeToolStripMenuItem.CheckOnClick = True
        Me.LockFieldSizeToolStripMenuItem.Name = "LockFieldSizeToolStripMenuItem"
        Me.LockFieldSizeToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.LockFieldSizeToolStripMenuItem.Text = "Lock Field Size"
        '
        'LockFieldLocationToolStripMenuItem
        '
        Me.LockFieldLocationToolStripMenuItem.CheckOnClick = True
        Me.LockFieldLocationToolStripMenuItem.Name = "LockFieldLocationToolStripMenuItem"
        Me.LockFieldLocationToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.LockFieldLocationToolStripMenuItem.Text = "Lock Field Location"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(189, 6)
        '
        'PreviewAsSubReportToolStripMenuItem
        '
        Me.PreviewAsSubReportToolStripMenuItem.CheckOnClick = True
        Me.PreviewAsSubReportToolStripMenuItem.Name = "PreviewAsSubReportToolStripMenuItem"
        Me.PreviewAsSubReportToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.PreviewAsSubReportToolStripMenuItem.Text = "Preview As Sub Report"
        '
        'PrintOnNewPageToolStripMenuItem
        '
        Me.PrintOnNewPageToolStripMenuItem.CheckOnClick = True
        Me.PrintOnNewPageToolStripMenuItem.Name = "PrintOnNewPageToolStripMenuItem"
        Me.PrintOnNewPageToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.PrintOnNewPageToolStripMenuItem.Text = "Print On New Page"
        '
        'UseMainHeaderToolStripMenuItem
        '
        Me.UseMainHeaderToolStripMenuItem.Checked = True
        Me.UseMainHeaderToolStripMenuItem.CheckOnClick = True
        Me.UseMainHeaderToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UseMainHeaderToolStripMenuItem.Name = "UseMainHeaderToolStripMenuItem"
        Me.UseMainHeaderToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.UseMainHeaderToolStripMenuItem.Text = "Use Main Header"
        '
        'UseMainFooterToolStripMenuItem
        '
        Me.UseMainFooterToolStripMenuItem.Checked = True
        Me.UseMainFooterToolStripMenuItem.CheckOnClick = True
        Me.UseMainFooterToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UseMainFooterToolStripMenuItem.Name = "UseMainFooterToolStripMenuItem"
        Me.UseMainFooterToolStripMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.UseMainFooterToolStripMenuItem.Text = "Use Main Footer"
        '
        'Design
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ContextMenuStrip = Me.RightClickMenu
        Me.Name = "Design"
        Me.Size = New System.Drawing.Size(328, 402)
        Me.RightClickMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
