<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAboutDalnoVia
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAboutDalnoVia))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LabelAboutCopyRight = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LabelAboutDalnoVia = New System.Windows.Forms.Label()
        Me.LabelAboutDalnoViaVersion = New System.Windows.Forms.Label()
        Me.LabelAboutDalnoViaCoilSelection = New System.Windows.Forms.Label()
        Me.PictureBoxAboutLogo = New System.Windows.Forms.PictureBox()
        Me.ButtonAboutDalnoViaClose = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBoxAboutLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.LabelAboutCopyRight)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.LabelAboutDalnoViaVersion)
        Me.Panel1.Controls.Add(Me.LabelAboutDalnoViaCoilSelection)
        Me.Panel1.Controls.Add(Me.PictureBoxAboutLogo)
        Me.Panel1.Controls.Add(Me.ButtonAboutDalnoViaClose)
        Me.Panel1.Location = New System.Drawing.Point(1, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(434, 325)
        Me.Panel1.TabIndex = 0
        '
        'LabelAboutCopyRight
        '
        Me.LabelAboutCopyRight.AutoSize = True
        Me.LabelAboutCopyRight.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAboutCopyRight.ForeColor = System.Drawing.Color.DimGray
        Me.LabelAboutCopyRight.Location = New System.Drawing.Point(115, 304)
        Me.LabelAboutCopyRight.Name = "LabelAboutCopyRight"
        Me.LabelAboutCopyRight.Size = New System.Drawing.Size(204, 13)
        Me.LabelAboutCopyRight.TabIndex = 13
        Me.LabelAboutCopyRight.Text = "Copyright 2021  DalnoVia"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.LabelAboutDalnoVia)
        Me.Panel2.Location = New System.Drawing.Point(38, 197)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(358, 59)
        Me.Panel2.TabIndex = 0
        '
        'LabelAboutDalnoVia
        '
        Me.LabelAboutDalnoVia.Location = New System.Drawing.Point(3, 5)
        Me.LabelAboutDalnoVia.Name = "LabelAboutDalnoVia"
        Me.LabelAboutDalnoVia.Size = New System.Drawing.Size(350, 48)
        Me.LabelAboutDalnoVia.TabIndex = 0
        Me.LabelAboutDalnoVia.Text = "Label1"
        '
        'LabelAboutDalnoViaVersion
        '
        Me.LabelAboutDalnoViaVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAboutDalnoViaVersion.ForeColor = System.Drawing.Color.DimGray
        Me.LabelAboutDalnoViaVersion.Location = New System.Drawing.Point(70, 168)
        Me.LabelAboutDalnoViaVersion.Name = "LabelAboutDalnoViaVersion"
        Me.LabelAboutDalnoViaVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelAboutDalnoViaVersion.Size = New System.Drawing.Size(330, 23)
        Me.LabelAboutDalnoViaVersion.TabIndex = 0
        Me.LabelAboutDalnoViaVersion.Text = "Version"
        Me.LabelAboutDalnoViaVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelAboutDalnoViaCoilSelection
        '
        Me.LabelAboutDalnoViaCoilSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAboutDalnoViaCoilSelection.ForeColor = System.Drawing.Color.DimGray
        Me.LabelAboutDalnoViaCoilSelection.Location = New System.Drawing.Point(21, 132)
        Me.LabelAboutDalnoViaCoilSelection.Name = "LabelAboutDalnoViaCoilSelection"
        Me.LabelAboutDalnoViaCoilSelection.Size = New System.Drawing.Size(384, 33)
        Me.LabelAboutDalnoViaCoilSelection.TabIndex = 0
        Me.LabelAboutDalnoViaCoilSelection.Text = "DalnoVia Coil Selection"
        Me.LabelAboutDalnoViaCoilSelection.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBoxAboutLogo
        '
        Me.PictureBoxAboutLogo.Image = CType(resources.GetObject("PictureBoxAboutLogo.Image"), System.Drawing.Image)
        Me.PictureBoxAboutLogo.Location = New System.Drawing.Point(38, 26)
        Me.PictureBoxAboutLogo.Name = "PictureBoxAboutLogo"
        Me.PictureBoxAboutLogo.Size = New System.Drawing.Size(358, 87)
        Me.PictureBoxAboutLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBoxAboutLogo.TabIndex = 12
        Me.PictureBoxAboutLogo.TabStop = False
        '
        'ButtonAboutDalnoViaClose
        '
        Me.ButtonAboutDalnoViaClose.Location = New System.Drawing.Point(286, 262)
        Me.ButtonAboutDalnoViaClose.Name = "ButtonAboutDalnoViaClose"
        Me.ButtonAboutDalnoViaClose.Size = New System.Drawing.Size(110, 24)
        Me.ButtonAboutDalnoViaClose.TabIndex = 0
        Me.ButtonAboutDalnoViaClose.TabStop = False
        Me.ButtonAboutDalnoViaClose.Text = "Close"
        Me.ButtonAboutDalnoViaClose.UseVisualStyleBackColor = True
        '
        'FormAboutDalnoVia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(436, 327)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormAboutDalnoVia"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FormAboutDalnoVia"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.PictureBoxAboutLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelAboutDalnoViaVersion As System.Windows.Forms.Label
    Friend WithEvents LabelAboutDalnoViaCoilSelection As System.Windows.Forms.Label
    Friend WithEvents PictureBoxAboutLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ButtonAboutDalnoViaClose As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents LabelAboutDalnoVia As System.Windows.Forms.Label
    Friend WithEvents LabelAboutCopyRight As System.Windows.Forms.Label
End Class
