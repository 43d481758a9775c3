<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class About
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(About))
        Me.ButtonAboutClose = New System.Windows.Forms.Button()
        Me.PanelAbout = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LabelAboutDescription = New System.Windows.Forms.Label()
        Me.LabelAboutVersion = New System.Windows.Forms.Label()
        Me.LabelAboutCoilSelection = New System.Windows.Forms.Label()
        Me.LabelAboutCopyRight = New System.Windows.Forms.Label()
        Me.PictureBoxAboutLogo = New System.Windows.Forms.PictureBox()
        Me.PanelAbout.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBoxAboutLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ButtonAboutClose
        '
        Me.ButtonAboutClose.Location = New System.Drawing.Point(282, 265)
        Me.ButtonAboutClose.Name = "ButtonAboutClose"
        Me.ButtonAboutClose.Size = New System.Drawing.Size(110, 24)
        Me.ButtonAboutClose.TabIndex = 0
        Me.ButtonAboutClose.TabStop = False
        Me.ButtonAboutClose.Text = "Close"
        Me.ButtonAboutClose.UseVisualStyleBackColor = True
        '
        'PanelAbout
        '
        Me.PanelAbout.BackColor = System.Drawing.Color.White
        Me.PanelAbout.Controls.Add(Me.Panel2)
        Me.PanelAbout.Controls.Add(Me.LabelAboutVersion)
        Me.PanelAbout.Controls.Add(Me.LabelAboutCoilSelection)
        Me.PanelAbout.Controls.Add(Me.LabelAboutCopyRight)
        Me.PanelAbout.Controls.Add(Me.PictureBoxAboutLogo)
        Me.PanelAbout.Controls.Add(Me.ButtonAboutClose)
        Me.PanelAbout.Location = New System.Drawing.Point(1, 1)
        Me.PanelAbout.Name = "PanelAbout"
        Me.PanelAbout.Size = New System.Drawing.Size(429, 324)
        Me.PanelAbout.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.LabelAboutDescription)
        Me.Panel2.Location = New System.Drawing.Point(34, 200)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(358, 59)
        Me.Panel2.TabIndex = 0
        '
        'LabelAboutDescription
        '
        Me.LabelAboutDescription.Location = New System.Drawing.Point(3, 5)
        Me.LabelAboutDescription.Name = "LabelAboutDescription"
        Me.LabelAboutDescription.Size = New System.Drawing.Size(350, 48)
        Me.LabelAboutDescription.TabIndex = 0
        Me.LabelAboutDescription.Text = "Label1"
        '
        'LabelAboutVersion
        '
        Me.LabelAboutVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAboutVersion.ForeColor = System.Drawing.Color.DimGray
        Me.LabelAboutVersion.Location = New System.Drawing.Point(217, 162)
        Me.LabelAboutVersion.Name = "LabelAboutVersion"
        Me.LabelAboutVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelAboutVersion.Size = New System.Drawing.Size(180, 23)
        Me.LabelAboutVersion.TabIndex = 0
        Me.LabelAboutVersion.Text = "Version"
        Me.LabelAboutVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelAboutCoilSelection
        '
        Me.LabelAboutCoilSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAboutCoilSelection.ForeColor = System.Drawing.Color.DimGray
        Me.LabelAboutCoilSelection.Location = New System.Drawing.Point(37, 119)
        Me.LabelAboutCoilSelection.Name = "LabelAboutCoilSelection"
        Me.LabelAboutCoilSelection.Size = New System.Drawing.Size(365, 33)
        Me.LabelAboutCoilSelection.TabIndex = 0
        Me.LabelAboutCoilSelection.Text = "Coil Selection"
        Me.LabelAboutCoilSelection.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelAboutCopyRight
        '
        Me.LabelAboutCopyRight.AutoSize = True
        Me.LabelAboutCopyRight.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAboutCopyRight.ForeColor = System.Drawing.Color.DimGray
        Me.LabelAboutCopyRight.Location = New System.Drawing.Point(106, 301)
        Me.LabelAboutCopyRight.Name = "LabelAboutCopyRight"
        Me.LabelAboutCopyRight.Size = New System.Drawing.Size(217, 13)
        Me.LabelAboutCopyRight.TabIndex = 0
        Me.LabelAboutCopyRight.Text = "Copyright 2021  Calsatra Air Solutions"
        '
        'PictureBoxAboutLogo
        '
        Me.PictureBoxAboutLogo.Image = CType(resources.GetObject("PictureBoxAboutLogo.Image"), System.Drawing.Image)
        Me.PictureBoxAboutLogo.Location = New System.Drawing.Point(34, 29)
        Me.PictureBoxAboutLogo.Name = "PictureBoxAboutLogo"
        Me.PictureBoxAboutLogo.Size = New System.Drawing.Size(358, 71)
        Me.PictureBoxAboutLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxAboutLogo.TabIndex = 1
        Me.PictureBoxAboutLogo.TabStop = False
        '
        'About
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(431, 326)
        Me.Controls.Add(Me.PanelAbout)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "About"
        Me.Padding = New System.Windows.Forms.Padding(9)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.PanelAbout.ResumeLayout(False)
        Me.PanelAbout.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.PictureBoxAboutLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonAboutClose As System.Windows.Forms.Button
    Friend WithEvents PanelAbout As System.Windows.Forms.Panel
    Friend WithEvents PictureBoxAboutLogo As System.Windows.Forms.PictureBox
    Friend WithEvents LabelAboutCoilSelection As System.Windows.Forms.Label
    Friend WithEvents LabelAboutCopyRight As System.Windows.Forms.Label
    Friend WithEvents LabelAboutVersion As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents LabelAboutDescription As System.Windows.Forms.Label
End Class
