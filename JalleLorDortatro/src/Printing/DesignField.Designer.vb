Namespace Printing
    Partial Class DesignField
        Inherits System.Windows.Forms.UserControl

        Private components As System.ComponentModel.IContainer
        Friend WithEvents RightClickMenu As System.Windows.Forms.ContextMenuStrip
        Friend WithEvents AlignToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents LeftToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents RightToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents TopToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents BottomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents SpaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents VerticallyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents HorizontallyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents MakeSameSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents HeightToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents WidthToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents BothToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents MakeSameFontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents UseAsDefaultSizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents SendToBackToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents BringToFrontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Me.RightClickMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
            Me.AlignToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.LeftToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.RightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.TopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.BottomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.SpaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.VerticallyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.HorizontallyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.MakeSameSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.HeightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.WidthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.BothToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.MakeSameFontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.UseAsDefaultSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
            Me.SendToBackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.BringToFrontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.RightClickMenu.SuspendLayout()
            Me.SuspendLayout()
            '
            'RightClickMenu
            '
            Me.RightClickMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlignToolStripMenuItem, Me.SpaceToolStripMenuItem, Me.MakeSameSizeToolStripMenuItem, Me.MakeSameFontToolStripMenuItem, Me.UseAsDefaultSizeToolStripMenuItem, Me.ToolStripSeparator1, Me.SendToBackToolStripMenuItem, Me.BringToFrontToolStripMenuItem})
            Me.RightClickMenu.Name = "RightClickMenu"
            Me.RightClickMenu.Size = New System.Drawing.Size(172, 164)
            '
            'AlignToolStripMenuItem
            '
            Me.AlignToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LeftToolStripMenuItem, Me.RightToolStripMenuItem, Me.TopToolStripMenuItem, Me.BottomToolStripMenuItem})
            Me.AlignToolStripMenuItem.Name = "AlignToolStripMenuItem"
            Me.AlignToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
            Me.AlignToolStripMenuItem.Text = "Align"
            '
            'LeftToolStripMenuItem
            '
            Me.LeftToolStripMenuItem.Name = "LeftToolStripMenuItem"
            Me.LeftToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
            Me.LeftToolStripMenuItem.Text = "Left"
            '
            'RightToolStripMenuItem
            '
            Me.RightToolStripMenuItem.Name = "RightToolStripMenuItem"
            Me.RightToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
            Me.RightToolStripMenuItem.Text = "Right"
            '
            'TopToolStripMenuItem
            '
            Me.TopToolStripMenuItem.Name = "TopToolStripMenuItem"
            Me.TopToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
            Me.TopToolStripMenuItem.Text = "Top"
            '
            'BottomToolStripMenuItem
            '
            Me.BottomToolStripMenuItem.Name = "BottomToolStripMenuItem"
            Me.BottomToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
            Me.BottomToolStripMenuItem.Text = "Bottom"
            '
            'SpaceToolStripMenuItem
            '
            Me.SpaceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VerticallyToolStripMenuItem, Me.HorizontallyToolStripMenuItem})
            Me.SpaceToolStripMenuItem.Name = "SpaceToolStripMenuItem"
            Me.SpaceToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
            Me.SpaceToolStripMenuItem.Text = "Space"
            '
            'VerticallyToolStripMenuItem
            '
            Me.VerticallyToolStripMenuItem.Name = "VerticallyToolStripMenuItem"
            Me.VerticallyToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
            Me.VerticallyToolStripMenuItem.Text = "Vertically"
            '
            'HorizontallyToolStripMenuItem
            '
            Me.HorizontallyToolStripMenuItem.Name = "HorizontallyToolStripMenuItem"
            Me.HorizontallyToolStripMenuItem.Size = New System.Drawing.Size(138, 22)
            Me.HorizontallyToolStripMenuItem.Text = "Horizontally"
            '
            'MakeSameSizeToolStripMenuItem
            '
            Me.MakeSameSizeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HeightToolStripMenuItem, Me.WidthToolStripMenuItem, Me.BothToolStripMenuItem})
            Me.MakeSameSizeToolStripMenuItem.Name = "MakeSameSizeToolStripMenuItem"
            Me.MakeSameSizeToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
            Me.MakeSameSizeToolStripMenuItem.Text = "Make Same Size"
            '
            'HeightToolStripMenuItem
            '
            Me.HeightToolStripMenuItem.Name = "HeightToolStripMenuItem"
            Me.HeightToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
            Me.HeightToolStripMenuItem.Text = "Height"
            '
            'WidthToolStripMenuItem
            '
            Me.WidthToolStripMenuItem.Name = "WidthToolStripMenuItem"
            Me.WidthToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
            Me.WidthToolStripMenuItem.Text = "Width"
            '
            'BothToolStripMenuItem
            '
            Me.BothToolStripMenuItem.Name = "BothToolStripMenuItem"
            Me.BothToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
            Me.BothToolStripMenuItem.Text = "Both"
            '
            'MakeSameFontToolStripMenuItem
            '
            Me.MakeSameFontToolStripMenuItem.Name = "MakeSameFontToolStripMenuItem"
            Me.MakeSameFontToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
            Me.MakeSameFontToolStripMenuItem.Text = "Make Same Font"
            '
            'UseAsDefaultSizeToolStripMenuItem
            '
            Me.UseAsDefaultSizeToolStripMenuItem.Name = "UseAsDefaultSizeToolStripMenuItem"
            Me.UseAsDefaultSizeToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
            Me.UseAsDefaultSizeToolStripMenuItem.Text = "Use as Default Size"
            '
            'ToolStripSeparator1
            '
            Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
            Me.ToolStripSeparator1.Size = New System.Drawing.Size(168, 6)
            '
            'SendToBackToolStripMenuItem
            '
            Me.SendToBackToolStripMenuItem.Name = "SendToBackToolStripMenuItem"
            Me.SendToBackToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
            Me.SendToBackToolStripMenuItem.Text = "Send To Back"
            '
            'BringToFrontToolStripMenuItem
            '
            Me.BringToFrontToolStripMenuItem.Name = "BringToFrontToolStripMenuItem"
            Me.BringToFrontToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
            Me.BringToFrontToolStripMenuItem.Text = "Bring To Front"
            '
            'DesignField
            '
            Me.BackColor = System.Drawing.Color.Transparent
            Me.ContextMenuStrip = Me.RightClickMenu
            Me.Name = "DesignField"
            Me.Size = New System.Drawing.Size(167, 28)
            Me.RightClickMenu.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub

    End Class

End Namespace
