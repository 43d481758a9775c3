Partial Class MainFrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.GroupBox3.Controls.Add(Me.Label66)
        Me.GroupBox3.Controls.Add(Me.Label67)
        Me.GroupBox3.Controls.Add(Me.Label69)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox3.Location = New System.Drawing.Point(692, 14)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox3.Size = New System.Drawing.Size(293, 240)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        '
        'adv_txTotalBTU
        '
        Me.adv_txTotalBTU.AcceptsReturn = True
        Me.adv_txTotalBTU.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txTotalBTU.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txTotalBTU.Enabled = False
        Me.adv_txTotalBTU.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txTotalBTU.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txTotalBTU.Location = New System.Drawing.Point(138, 40)
        Me.adv_txTotalBTU.MaxLength = 0
        Me.adv_txTotalBTU.Name = "adv_txTotalBTU"
        Me.adv_txTotalBTU.ReadOnly = True
        Me.adv_txTotalBTU.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txTotalBTU.Size = New System.Drawing.Size(77, 22)
        Me.adv_txTotalBTU.TabIndex = 37
        Me.adv_txTotalBTU.Tag = "TotalBTU"
        Me.adv_txTotalBTU.Text = "1,000,000"
        '
        'adv_txFluidPD
        '
        Me.adv_txFluidPD.AcceptsReturn = True
        Me.adv_txFluidPD.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txFluidPD.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txFluidPD.Enabled = False
        Me.adv_txFluidPD.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txFluidPD.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txFluidPD.Location = New System.Drawing.Point(138, 190)
        Me.adv_txFluidPD.MaxLength = 0
        Me.adv_txFluidPD.Name = "adv_txFluidPD"
        Me.adv_txFluidPD.ReadOnly = True
        Me.adv_txFluidPD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txFluidPD.Size = New System.Drawing.Size(77, 22)
        Me.adv_txFluidPD.TabIndex = 45
        Me.adv_txFluidPD.Tag = "FLUIDPD"
        Me.adv_txFluidPD.Text = "10.32"
        '
        'adv_txLDB
        '
        Me.adv_txLDB.AcceptsReturn = True
        Me.adv_txLDB.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txLDB.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txLDB.Enabled = False
        Me.adv_txLDB.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txLDB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txLDB.Location = New System.Drawing.Point(138, 65)
        Me.adv_txLDB.MaxLength = 0
        Me.adv_txLDB.Name = "adv_txLDB"
        Me.adv_txLDB.ReadOnly = True
        Me.adv_txLDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txLDB.Size = New System.Drawing.Size(77, 22)
        Me.adv_txLDB.TabIndex = 39
        Me.adv_txLDB.Tag = "LDB"
        Me.adv_txLDB.Text = "54.7"
        '
        'adv_txFaceVel
        '
        Me.adv_txFaceVel.AcceptsReturn = True
        Me.adv_txFaceVel.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txFaceVel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txFaceVel.Enabled = False
        Me.adv_txFaceVel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txFaceVel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txFaceVel.Location = New System.Drawing.Point(138, 90)
        Me.adv_txFaceVel.MaxLength = 0
        Me.adv_txFaceVel.Name = "adv_txFaceVel"
        Me.adv_txFaceVel.ReadOnly = True
        Me.adv_txFaceVel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txFaceVel.Size = New System.Drawing.Size(77, 22)
        Me.adv_txFaceVel.TabIndex = 41
        Me.adv_txFaceVel.Text = "1492.3"
        '
        'adv_txAPD
        '
        Me.adv_txAPD.AcceptsReturn = True
        Me.adv_txAPD.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txAPD.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txAPD.Enabled = False
        Me.adv_txAPD.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txAPD.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txAPD.Location = New System.Drawing.Point(138, 115)
        Me.adv_txAPD.MaxLength = 0
        Me.adv_txAPD.Name = "adv_txAPD"
        Me.adv_txAPD.ReadOnly = True
        Me.adv_txAPD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txAPD.Size = New System.Drawing.Size(77, 22)
        Me.adv_txAPD.TabIndex = 42
        Me.adv_txAPD.Text = "0.75"
        '
        'adv_txNumCircuits
        '
        Me.adv_txNumCircuits.AcceptsReturn = True
        Me.adv_txNumCircuits.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txNumCircuits.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txNumCircuits.Enabled = False
        Me.adv_txNumCircuits.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txNumCircuits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txNumCircuits.Location = New System.Drawing.Point(138, 140)
        Me.adv_txNumCircuits.MaxLength = 0
        Me.adv_txNumCircuits.Name = "adv_txNumCircuits"
        Me.adv_txNumCircuits.ReadOnly = True
        Me.adv_txNumCircuits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txNumCircuits.Size = New System.Drawing.Size(77, 22)
        Me.adv_txNumCircuits.TabIndex = 43
        Me.adv_txNumCircuits.Text = "2.93"
        '
        'adv_txLeavingLWTGPM
        '
        Me.adv_txLeavingLWTGPM.AcceptsReturn = True
        Me.adv_txLeavingLWTGPM.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txLeavingLWTGPM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txLeavingLWTGPM.Enabled = False
        Me.adv_txLeavingLWTGPM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txLeavingLWTGPM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txLeavingLWTGPM.Location = New System.Drawing.Point(138, 165)
        Me.adv_txLeavingLWTGPM.MaxLength = 0
        Me.adv_txLeavingLWTGPM.Name = "adv_txLeavingLWTGPM"
        Me.adv_txLeavingLWTGPM.ReadOnly = True
        Me.adv_txLeavingLWTGPM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txLeavingLWTGPM.Size = New System.Drawing.Size(77, 22)
        Me.adv_txLeavingLWTGPM.TabIndex = 44
        Me.adv_txLeavingLWTGPM.Text = "156.3"
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.SystemColors.Control
        Me.Label47.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label47.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Red
        Me.Label47.Location = New System.Drawing.Point(106, 2)
        Me.Label47.Name = "Label47"
        Me.Label47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label47.Size = New System.Drawing.Size(81, 15)
        Me.Label47.TabIndex = 109
        Me.Label47.Text = "LEAVING"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.SystemColors.Control
        Me.Label53.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label53.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(220, 44)
        Me.Label53.Name = "Label53"
        Me.Label53.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label53.Size = New System.Drawing.Size(57, 16)
        Me.Label53.TabIndex = 77
        Me.Label53.Text = "Btu/Hr"
        '
        'adv_lbLWTUnits
        '
        Me.adv_lbLWTUnits.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbLWTUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbLWTUnits.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbLWTUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbLWTUnits.Location = New System.Drawing.Point(220, 165)
        Me.adv_lbLWTUnits.Name = "adv_lbLWTUnits"
        Me.adv_lbLWTUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbLWTUnits.Size = New System.Drawing.Size(43, 17)
        Me.adv_lbLWTUnits.TabIndex = 76
        Me.adv_lbLWTUnits.Text = "dF"
        '
        'adv_lbFluidPDUnits
        '
        Me.adv_lbFluidPDUnits.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbFluidPDUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbFluidPDUnits.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbFluidPDUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbFluidPDUnits.Location = New System.Drawing.Point(220, 191)
        Me.adv_lbFluidPDUnits.Name = "adv_lbFluidPDUnits"
        Me.adv_lbFluidPDUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbFluidPDUnits.Size = New System.Drawing.Size(47, 17)
        Me.adv_lbFluidPDUnits.TabIndex = 75
        Me.adv_lbFluidPDUnits.Text = "psig"
        '
        'adv_lbLeavingLWTGPM
        '
        Me.adv_lbLeavingLWTGPM.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbLeavingLWTGPM.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbLeavingLWTGPM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbLeavingLWTGPM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbLeavingLWTGPM.Location = New System.Drawing.Point(13, 168)
        Me.adv_lbLeavingLWTGPM.Name = "adv_lbLeavingLWTGPM"
        Me.adv_lbLeavingLWTGPM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbLeavingLWTGPM.Size = New System.Drawing.Size(120, 18)
        Me.adv_lbLeavingLWTGPM.TabIndex = 74
        Me.adv_lbLeavingLWTGPM.Text = "Lvg Refrig Temp"
        Me.adv_lbLeavingLWTGPM.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'adv_lbFaceVel2
        '
        Me.adv_lbFaceVel2.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbFaceVel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbFaceVel2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbFaceVel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbFaceVel2.Location = New System.Drawing.Point(220, 94)
        Me.adv_lbFaceVel2.Name = "adv_lbFaceVel2"
        Me.adv_lbFaceVel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbFaceVel2.Size = New System.Drawing.Size(41, 17)
        Me.adv_lbFaceVel2.TabIndex = 73
        Me.adv_lbFaceVel2.Text = "fpm"
        '
        'adv_lbTotalBTU
        '
        Me.adv_lbTotalBTU.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbTotalBTU.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbTotalBTU.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbTotalBTU.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbTotalBTU.Location = New System.Drawing.Point(7, 43)
        Me.adv_lbTotalBTU.Name = "adv_lbTotalBTU"
        Me.adv_lbTotalBTU.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbTotalBTU.Size = New System.Drawing.Size(126, 22)
        Me.adv_lbTotalBTU.TabIndex = 71
        Me.adv_lbTotalBTU.Text = "THR"
        Me.adv_lbTotalBTU.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'adv_lbLDB
        '
        Me.adv_lbLDB.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbLDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbLDB.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbLDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbLDB.Location = New System.Drawing.Point(10, 68)
        Me.adv_lbLDB.Name = "adv_lbLDB"
        Me.adv_lbLDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbLDB.Size = New System.Drawing.Size(123, 22)
        Me.adv_lbLDB.TabIndex = 70
        Me.adv_lbLDB.Text = "LDB"
        Me.adv_lbLDB.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'adv_lbLDBUnits
        '
        Me.adv_lbLDBUnits.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbLDBUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbLDBUnits.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbLDBUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbLDBUnits.Location = New System.Drawing.Point(220, 68)
        Me.adv_lbLDBUnits.Name = "adv_lbLDBUnits"
        Me.adv_lbLDBUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbLDBUnits.Size = New System.Drawing.Size(25, 19)
        Me.adv_lbLDBUnits.TabIndex = 69
        Me.adv_lbLDBUnits.Text = "dF"
        '
        'adv_lbFaceVel
        '
        Me.adv_lbFaceVel.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbFaceVel.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbFaceVel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbFaceVel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbFaceVel.Location = New System.Drawing.Point(3, 94)
        Me.adv_lbFaceVel.Name = "adv_lbFaceVel"
        Me.adv_lbFaceVel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbFaceVel.Size = New System.Drawing.Size(130, 24)
        Me.adv_lbFaceVel.TabIndex = 66
        Me.adv_lbFaceVel.Text = "Actual FV"
        Me.adv_lbFaceVel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label65
        '
        Me.Label65.BackColor = System.Drawing.SystemColors.Control
        Me.Label65.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label65.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label65.Location = New System.Drawing.Point(70, 118)
        Me.Label65.Name = "Label65"
        Me.Label65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label65.Size = New System.Drawing.Size(63, 18)
        Me.Label65.TabIndex = 65
        Me.Label65.Text = "APD"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.SystemColors.Control
        Me.Label66.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label66.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label66.Location = New System.Drawing.Point(220, 118)
        Me.Label66.Name = "Label66"
        Me.Label66.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label66.Size = New System.Drawing.Size(47, 18)
        Me.Label66.TabIndex = 64
        Me.Label66.Text = "in.WG"
        '
        'Label67
        '
        Me.Label67.BackColor = System.Drawing.SystemColors.Control
        Me.Label67.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label67.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label67.Location = New System.Drawing.Point(23, 143)
        Me.Label67.Name = "Label67"
        Me.Label67.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label67.Size = New System.Drawing.Size(110, 20)
        Me.Label67.TabIndex = 63
        Me.Label67.Text = "# Circuits"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.SystemColors.Control
        Me.Label69.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label69.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label69.Location = New System.Drawing.Point(37, 193)
        Me.Label69.Name = "Label69"
        Me.Label69.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label69.Size = New System.Drawing.Size(96, 18)
        Me.Label69.TabIndex = 60
        Me.Label69.Text = "Refrig PD"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.rec_txMaxRefPD)
        Me.GroupBox2.Controls.Add(Me.rec_lbMaxRefPD)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.btnAdvRun)
        Me.GroupBox2.Controls.Add(Me.adv_txVaporTemp)
        Me.GroupBox2.Controls.Add(Me.Panel1)
        Me.GroupBox2.Controls.Add(Me.adv_cbFluid)
        Me.GroupBox2.Controls.Add(Me.adv_txEDB)
        Me.GroupBox2.Controls.Add(Me.adv_txInputCFM)
        Me.GroupBox2.Controls.Add(Me.adv_txElevation)
        Me.GroupBox2.Controls.Add(Me.adv_txCondTemp)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.adv_lbVaporTempUnits)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Controls.Add(Me.adv_lblOutputCFM)
        Me.GroupBox2.Controls.Add(Me.adv_lbOutCFMCaption)
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Controls.Add(Me.adv_lbEDBUnits)
        Me.GroupBox2.Controls.Add(Me.Label40)
        Me.GroupBox2.Controls.Add(Me.Label41)
        Me.GroupBox2.Controls.Add(Me.Label42)
        Me.GroupBox2.Controls.Add(Me.Label45)
        Me.GroupBox2.Controls.Add(Me.adv_lbCondTempUnits)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Red
        Me.GroupBox2.Location = New System.Drawing.Point(392, 14)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(291, 397)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'rec_txMaxRefPD
        '
        Me.rec_txMaxRefPD.AcceptsReturn = True
        Me.rec_txMaxRefPD.BackColor = System.Drawing.SystemColors.Window
        Me.rec_txMaxRefPD.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.rec_txMaxRefPD.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rec_txMaxRefPD.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rec_txMaxRefPD.Location = New System.Drawing.Point(167, 222)
        Me.rec_txMaxRefPD.MaxLength = 0
        Me.rec_txMaxRefPD.Name = "rec_txMaxRefPD"
        Me.rec_txMaxRefPD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rec_txMaxRefPD.Size = New System.Drawing.Size(38, 22)
        Me.rec_txMaxRefPD.TabIndex = 138
        Me.rec_txMaxRefPD.Tag = ""
        Me.rec_txMaxRefPD.Text = "5"
        Me.rec_txMaxRefPD.Visible = False
        '
        'rec_lbMaxRefPD
        '
        Me.rec_lbMaxRefPD.BackColor = System.Drawing.SystemColors.Control
        Me.rec_lbMaxRefPD.Cursor = System.Windows.Forms.Cursors.Default
        Me.rec_lbMaxRefPD.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rec_lbMaxRefPD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rec_lbMaxRefPD.Location = New System.Drawing.Point(7, 224)
        Me.rec_lbMaxRefPD.Name = "rec_lbMaxRefPD"
        Me.rec_lbMaxRefPD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rec_lbMaxRefPD.Size = New System.Drawing.Size(156, 17)
        Me.rec_lbMaxRefPD.TabIndex = 139
        Me.rec_lbMaxRefPD.Text = "Max Ref Pressure Drop"
        Me.rec_lbMaxRefPD.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.rec_lbMaxRefPD.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label32)
        Me.GroupBox4.Controls.Add(Me.Label31)
        Me.GroupBox4.Controls.Add(Me.Label30)
        Me.GroupBox4.Controls.Add(Me.Label29)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.adv_txLiquidHeaderLen)
        Me.GroupBox4.Controls.Add(Me.adv_txDrainHeaderLen)
        Me.GroupBox4.Controls.Add(Me.adv_txHotGasHeaderLen)
        Me.GroupBox4.ForeColor = System.Drawing.Color.Gray
        Me.GroupBox4.Location = New System.Drawing.Point(10, 249)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(264, 100)
        Me.GroupBox4.TabIndex = 137
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Ref Charge"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.SystemColors.Control
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(238, 75)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(18, 17)
        Me.Label32.TabIndex = 132
        Me.Label32.Text = "in"
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.SystemColors.Control
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(238, 47)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(18, 17)
        Me.Label31.TabIndex = 132
        Me.Label31.Text = "in"
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.SystemColors.Control
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(238, 19)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(18, 17)
        Me.Label30.TabIndex = 131
        Me.Label30.Text = "in"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.SystemColors.Control
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(14, 75)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(178, 17)
        Me.Label29.TabIndex = 89
        Me.Label29.Text = "Liquid Header Length"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(14, 47)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(178, 17)
        Me.Label19.TabIndex = 88
        Me.Label19.Text = "Drain Header Length"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(14, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(178, 17)
        Me.Label4.TabIndex = 87
        Me.Label4.Text = "Hot Gas Header Length"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'adv_txLiquidHeaderLen
        '
        Me.adv_txLiquidHeaderLen.AcceptsReturn = True
        Me.adv_txLiquidHeaderLen.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txLiquidHeaderLen.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txLiquidHeaderLen.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txLiquidHeaderLen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txLiquidHeaderLen.Location = New System.Drawing.Point(198, 72)
        Me.adv_txLiquidHeaderLen.MaxLength = 0
        Me.adv_txLiquidHeaderLen.Name = "adv_txLiquidHeaderLen"
        Me.adv_txLiquidHeaderLen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txLiquidHeaderLen.Size = New System.Drawing.Size(38, 22)
        Me.adv_txLiquidHeaderLen.TabIndex = 38
        Me.adv_txLiquidHeaderLen.Tag = "SHSC"
        Me.adv_txLiquidHeaderLen.Text = "0"
        '
        'adv_txDrainHeaderLen
        '
        Me.adv_txDrainHeaderLen.AcceptsReturn = True
        Me.adv_txDrainHeaderLen.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txDrainHeaderLen.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txDrainHeaderLen.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txDrainHeaderLen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txDrainHeaderLen.Location = New System.Drawing.Point(198, 44)
        Me.adv_txDrainHeaderLen.MaxLength = 0
        Me.adv_txDrainHeaderLen.Name = "adv_txDrainHeaderLen"
        Me.adv_txDrainHeaderLen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txDrainHeaderLen.Size = New System.Drawing.Size(38, 22)
        Me.adv_txDrainHeaderLen.TabIndex = 37
        Me.adv_txDrainHeaderLen.Tag = "SHSC"
        Me.adv_txDrainHeaderLen.Text = "0"
        '
        'adv_txHotGasHeaderLen
        '
        Me.adv_txHotGasHeaderLen.AcceptsReturn = True
        Me.adv_txHotGasHeaderLen.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txHotGasHeaderLen.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txHotGasHeaderLen.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txHotGasHeaderLen.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txHotGasHeaderLen.Location = New System.Drawing.Point(198, 16)
        Me.adv_txHotGasHeaderLen.MaxLength = 0
        Me.adv_txHotGasHeaderLen.Name = "adv_txHotGasHeaderLen"
        Me.adv_txHotGasHeaderLen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txHotGasHeaderLen.Size = New System.Drawing.Size(38, 22)
        Me.adv_txHotGasHeaderLen.TabIndex = 36
        Me.adv_txHotGasHeaderLen.Tag = "SHSC"
        Me.adv_txHotGasHeaderLen.Text = "0"
        '
        'btnAdvRun
        '
        Me.btnAdvRun.ForeColor = System.Drawing.Color.Black
        Me.btnAdvRun.Location = New System.Drawing.Point(114, 364)
        Me.btnAdvRun.Name = "btnAdvRun"
        Me.btnAdvRun.Size = New System.Drawing.Size(85, 27)
        Me.btnAdvRun.TabIndex = 39
        Me.btnAdvRun.Text = "RUN"
        Me.btnAdvRun.UseVisualStyleBackColor = True
        '
        'adv_txVaporTemp
        '
        Me.adv_txVaporTemp.AcceptsReturn = True
        Me.adv_txVaporTemp.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txVaporTemp.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txVaporTemp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txVaporTemp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txVaporTemp.Location = New System.Drawing.Point(167, 166)
        Me.adv_txVaporTemp.MaxLength = 0
        Me.adv_txVaporTemp.Name = "adv_txVaporTemp"
        Me.adv_txVaporTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txVaporTemp.Size = New System.Drawing.Size(38, 22)
        Me.adv_txVaporTemp.TabIndex = 34
        Me.adv_txVaporTemp.Tag = "SHSC"
        Me.adv_txVaporTemp.Text = "45"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.adv_optSCFM)
        Me.Panel1.Controls.Add(Me.adv_optACFM)
        Me.Panel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel1.Location = New System.Drawing.Point(7, 26)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel1.Size = New System.Drawing.Size(84, 48)
        Me.Panel1.TabIndex = 22
        '
        'adv_optSCFM
        '
        Me.adv_optSCFM.BackColor = System.Drawing.SystemColors.Control
        Me.adv_optSCFM.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.adv_optSCFM.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_optSCFM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_optSCFM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_optSCFM.Location = New System.Drawing.Point(3, 26)
        Me.adv_optSCFM.Name = "adv_optSCFM"
        Me.adv_optSCFM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_optSCFM.Size = New System.Drawing.Size(70, 18)
        Me.adv_optSCFM.TabIndex = 28
        Me.adv_optSCFM.Text = "SCFM"
        Me.adv_optSCFM.UseVisualStyleBackColor = False
        '
        'adv_optACFM
        '
        Me.adv_optACFM.BackColor = System.Drawing.SystemColors.Control
        Me.adv_optACFM.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.adv_optACFM.Checked = True
        Me.adv_optACFM.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_optACFM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_optACFM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_optACFM.Location = New System.Drawing.Point(3, 3)
        Me.adv_optACFM.Name = "adv_optACFM"
        Me.adv_optACFM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_optACFM.Size = New System.Drawing.Size(70, 23)
        Me.adv_optACFM.TabIndex = 27
        Me.adv_optACFM.TabStop = True
        Me.adv_optACFM.Text = "ACFM"
        Me.adv_optACFM.UseVisualStyleBackColor = False
        '
        'adv_cbFluid
        '
        Me.adv_cbFluid.BackColor = System.Drawing.SystemColors.Window
        Me.adv_cbFluid.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_cbFluid.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_cbFluid.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_cbFluid.Items.AddRange(New Object() {"Water", "Ethylene", "Propylene", "R-22"})
        Me.adv_cbFluid.Location = New System.Drawing.Point(167, 136)
        Me.adv_cbFluid.Name = "adv_cbFluid"
        Me.adv_cbFluid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_cbFluid.Size = New System.Drawing.Size(91, 24)
        Me.adv_cbFluid.TabIndex = 32
        Me.adv_cbFluid.Tag = "FLUID"
        '
        'adv_txEDB
        '
        Me.adv_txEDB.AcceptsReturn = True
        Me.adv_txEDB.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txEDB.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txEDB.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txEDB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txEDB.Location = New System.Drawing.Point(167, 106)
        Me.adv_txEDB.MaxLength = 0
        Me.adv_txEDB.Name = "adv_txEDB"
        Me.adv_txEDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txEDB.Size = New System.Drawing.Size(38, 22)
        Me.adv_txEDB.TabIndex = 31
        Me.adv_txEDB.Tag = "EDB"
        Me.adv_txEDB.Text = "80"
        '
        'adv_txInputCFM
        '
        Me.adv_txInputCFM.AcceptsReturn = True
        Me.adv_txInputCFM.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txInputCFM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txInputCFM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txInputCFM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txInputCFM.Location = New System.Drawing.Point(93, 42)
        Me.adv_txInputCFM.MaxLength = 0
        Me.adv_txInputCFM.Name = "adv_txInputCFM"
        Me.adv_txInputCFM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txInputCFM.Size = New System.Drawing.Size(68, 22)
        Me.adv_txInputCFM.TabIndex = 29
        Me.adv_txInputCFM.Tag = "CFM"
        Me.adv_txInputCFM.Text = "10000"
        '
        'adv_txElevation
        '
        Me.adv_txElevation.AcceptsReturn = True
        Me.adv_txElevation.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txElevation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txElevation.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txElevation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txElevation.Location = New System.Drawing.Point(167, 76)
        Me.adv_txElevation.MaxLength = 0
        Me.adv_txElevation.Name = "adv_txElevation"
        Me.adv_txElevation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txElevation.Size = New System.Drawing.Size(56, 22)
        Me.adv_txElevation.TabIndex = 30
        Me.adv_txElevation.Tag = "ELEVATION"
        Me.adv_txElevation.Text = "0"
        '
        'adv_txCondTemp
        '
        Me.adv_txCondTemp.AcceptsReturn = True
        Me.adv_txCondTemp.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txCondTemp.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txCondTemp.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txCondTemp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txCondTemp.Location = New System.Drawing.Point(167, 194)
        Me.adv_txCondTemp.MaxLength = 0
        Me.adv_txCondTemp.Name = "adv_txCondTemp"
        Me.adv_txCondTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txCondTemp.Size = New System.Drawing.Size(38, 22)
        Me.adv_txCondTemp.TabIndex = 35
        Me.adv_txCondTemp.Tag = "SUCT"
        Me.adv_txCondTemp.Text = "45"
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.SystemColors.Control
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(77, 168)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(86, 20)
        Me.Label26.TabIndex = 136
        Me.Label26.Text = "Vapor Temp"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'adv_lbVaporTempUnits
        '
        Me.adv_lbVaporTempUnits.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbVaporTempUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbVaporTempUnits.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbVaporTempUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbVaporTempUnits.Location = New System.Drawing.Point(209, 168)
        Me.adv_lbVaporTempUnits.Name = "adv_lbVaporTempUnits"
        Me.adv_lbVaporTempUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbVaporTempUnits.Size = New System.Drawing.Size(25, 17)
        Me.adv_lbVaporTempUnits.TabIndex = 135
        Me.adv_lbVaporTempUnits.Text = "dF"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Blue
        Me.Label28.Location = New System.Drawing.Point(104, 2)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(91, 15)
        Me.Label28.TabIndex = 108
        Me.Label28.Text = "ENTERING"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'adv_lblOutputCFM
        '
        Me.adv_lblOutputCFM.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lblOutputCFM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.adv_lblOutputCFM.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lblOutputCFM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lblOutputCFM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lblOutputCFM.Location = New System.Drawing.Point(166, 42)
        Me.adv_lblOutputCFM.Name = "adv_lblOutputCFM"
        Me.adv_lblOutputCFM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lblOutputCFM.Size = New System.Drawing.Size(66, 22)
        Me.adv_lblOutputCFM.TabIndex = 102
        '
        'adv_lbOutCFMCaption
        '
        Me.adv_lbOutCFMCaption.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbOutCFMCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbOutCFMCaption.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbOutCFMCaption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbOutCFMCaption.Location = New System.Drawing.Point(234, 44)
        Me.adv_lbOutCFMCaption.Name = "adv_lbOutCFMCaption"
        Me.adv_lbOutCFMCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbOutCFMCaption.Size = New System.Drawing.Size(51, 19)
        Me.adv_lbOutCFMCaption.TabIndex = 101
        Me.adv_lbOutCFMCaption.Text = "SCFM"
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.SystemColors.Control
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(115, 140)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(48, 20)
        Me.Label36.TabIndex = 95
        Me.Label36.Text = "Fluid"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'adv_lbEDBUnits
        '
        Me.adv_lbEDBUnits.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbEDBUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbEDBUnits.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbEDBUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbEDBUnits.Location = New System.Drawing.Point(209, 108)
        Me.adv_lbEDBUnits.Name = "adv_lbEDBUnits"
        Me.adv_lbEDBUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbEDBUnits.Size = New System.Drawing.Size(25, 20)
        Me.adv_lbEDBUnits.TabIndex = 92
        Me.adv_lbEDBUnits.Text = "dF"
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.SystemColors.Control
        Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label40.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label40.Location = New System.Drawing.Point(125, 110)
        Me.Label40.Name = "Label40"
        Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label40.Size = New System.Drawing.Size(38, 17)
        Me.Label40.TabIndex = 91
        Me.Label40.Text = "EDB "
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.SystemColors.Control
        Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label41.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label41.Location = New System.Drawing.Point(229, 78)
        Me.Label41.Name = "Label41"
        Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label41.Size = New System.Drawing.Size(19, 17)
        Me.Label41.TabIndex = 90
        Me.Label41.Text = "ft"
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.SystemColors.Control
        Me.Label42.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label42.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label42.Location = New System.Drawing.Point(97, 78)
        Me.Label42.Name = "Label42"
        Me.Label42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label42.Size = New System.Drawing.Size(66, 17)
        Me.Label42.TabIndex = 89
        Me.Label42.Text = "Elevation"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.SystemColors.Control
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(74, 196)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(89, 17)
        Me.Label45.TabIndex = 86
        Me.Label45.Text = "Cond. Temp"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'adv_lbCondTempUnits
        '
        Me.adv_lbCondTempUnits.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbCondTempUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbCondTempUnits.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbCondTempUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbCondTempUnits.Location = New System.Drawing.Point(209, 196)
        Me.adv_lbCondTempUnits.Name = "adv_lbCondTempUnits"
        Me.adv_lbCondTempUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbCondTempUnits.Size = New System.Drawing.Size(25, 19)
        Me.adv_lbCondTempUnits.TabIndex = 85
        Me.adv_lbCondTempUnits.Text = "dF"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.adv_txSubCoolerTubesPerCirc)
        Me.GroupBox1.Controls.Add(Me.adv_lbSubCoolerTubesPerCirc2)
        Me.GroupBox1.Controls.Add(Me.adv_lbSubCoolerTubesPerCirc)
        Me.GroupBox1.Controls.Add(Me.adv_txSubCoolerTubes)
        Me.GroupBox1.Controls.Add(Me.adv_lbSubCoolerTubes)
        Me.GroupBox1.Controls.Add(Me.adv_txTubesPerCircuit)
        Me.GroupBox1.Controls.Add(Me.adv_optUserCircuits)
        Me.GroupBox1.Controls.Add(Me.adv_optFullCircuits)
        Me.GroupBox1.Controls.Add(Me.adv_lbTubesPerCircuit)
        Me.GroupBox1.Controls.Add(Me.adv_txOutsideSurfaceFF)
        Me.GroupBox1.Controls.Add(Me.adv_chkSameEnd)
        Me.GroupBox1.Controls.Add(Me.adv_txInsideTubeFF)
        Me.GroupBox1.Controls.Add(Me.adv_cbTubeMatl)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.adv_chkRifled)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.adv_txFinL)
        Me.GroupBox1.Controls.Add(Me.adv_txFinH)
        Me.GroupBox1.Controls.Add(Me.adv_cbMode)
        Me.GroupBox1.Controls.Add(Me.adv_cbConnType)
        Me.GroupBox1.Controls.Add(Me.adv_cbNumCircuits)
        Me.GroupBox1.Controls.Add(Me.adv_cbRows)
        Me.GroupBox1.Controls.Add(Me.adv_cbFinThickness)
        Me.GroupBox1.Controls.Add(Me.adv_cbFinMatl)
        Me.GroupBox1.Controls.Add(Me.adv_cbFpi)
        Me.GroupBox1.Controls.Add(Me.adv_cbTubeWall)
        Me.GroupBox1.Controls.Add(Me.adv_cbTubeDia)
        Me.GroupBox1.Controls.Add(Me.adv_cbFlowType)
        Me.GroupBox1.Controls.Add(Me.adv_cbFinType)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.adv_lbNumCircuits)
        Me.GroupBox1.Controls.Add(Me.adv_lbRows)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.adv_lbFpi)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.adv_lbFlowType)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(8, 14)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(377, 554)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'adv_txSubCoolerTubesPerCirc
        '
        Me.adv_txSubCoolerTubesPerCirc.AcceptsReturn = True
        Me.adv_txSubCoolerTubesPerCirc.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txSubCoolerTubesPerCirc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txSubCoolerTubesPerCirc.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txSubCoolerTubesPerCirc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txSubCoolerTubesPerCirc.Location = New System.Drawing.Point(176, 524)
        Me.adv_txSubCoolerTubesPerCirc.MaxLength = 0
        Me.adv_txSubCoolerTubesPerCirc.Name = "adv_txSubCoolerTubesPerCirc"
        Me.adv_txSubCoolerTubesPerCirc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txSubCoolerTubesPerCirc.Size = New System.Drawing.Size(45, 22)
        Me.adv_txSubCoolerTubesPerCirc.TabIndex = 27
        Me.adv_txSubCoolerTubesPerCirc.Tag = "FL"
        Me.adv_txSubCoolerTubesPerCirc.Text = "0"
        Me.adv_txSubCoolerTubesPerCirc.Visible = False
        '
        'adv_lbSubCoolerTubesPerCirc2
        '
        Me.adv_lbSubCoolerTubesPerCirc2.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbSubCoolerTubesPerCirc2.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbSubCoolerTubesPerCirc2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbSubCoolerTubesPerCirc2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbSubCoolerTubesPerCirc2.Location = New System.Drawing.Point(223, 528)
        Me.adv_lbSubCoolerTubesPerCirc2.Name = "adv_lbSubCoolerTubesPerCirc2"
        Me.adv_lbSubCoolerTubesPerCirc2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbSubCoolerTubesPerCirc2.Size = New System.Drawing.Size(83, 17)
        Me.adv_lbSubCoolerTubesPerCirc2.TabIndex = 128
        Me.adv_lbSubCoolerTubesPerCirc2.Text = "(FLOAT)"
        Me.adv_lbSubCoolerTubesPerCirc2.Visible = False
        '
        'adv_lbSubCoolerTubesPerCirc
        '
        Me.adv_lbSubCoolerTubesPerCirc.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbSubCoolerTubesPerCirc.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbSubCoolerTubesPerCirc.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbSubCoolerTubesPerCirc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbSubCoolerTubesPerCirc.Location = New System.Drawing.Point(5, 526)
        Me.adv_lbSubCoolerTubesPerCirc.Name = "adv_lbSubCoolerTubesPerCirc"
        Me.adv_lbSubCoolerTubesPerCirc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbSubCoolerTubesPerCirc.Size = New System.Drawing.Size(169, 17)
        Me.adv_lbSubCoolerTubesPerCirc.TabIndex = 150
        Me.adv_lbSubCoolerTubesPerCirc.Text = "SubCooler Tubes/Circuit"
        Me.adv_lbSubCoolerTubesPerCirc.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.adv_lbSubCoolerTubesPerCirc.Visible = False
        '
        'adv_txSubCoolerTubes
        '
        Me.adv_txSubCoolerTubes.AcceptsReturn = True
        Me.adv_txSubCoolerTubes.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txSubCoolerTubes.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txSubCoolerTubes.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txSubCoolerTubes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txSubCoolerTubes.Location = New System.Drawing.Point(176, 500)
        Me.adv_txSubCoolerTubes.MaxLength = 0
        Me.adv_txSubCoolerTubes.Name = "adv_txSubCoolerTubes"
        Me.adv_txSubCoolerTubes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txSubCoolerTubes.Size = New System.Drawing.Size(45, 22)
        Me.adv_txSubCoolerTubes.TabIndex = 26
        Me.adv_txSubCoolerTubes.Tag = "FL"
        Me.adv_txSubCoolerTubes.Text = "0"
        '
        'adv_lbSubCoolerTubes
        '
        Me.adv_lbSubCoolerTubes.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbSubCoolerTubes.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbSubCoolerTubes.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbSubCoolerTubes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbSubCoolerTubes.Location = New System.Drawing.Point(5, 502)
        Me.adv_lbSubCoolerTubes.Name = "adv_lbSubCoolerTubes"
        Me.adv_lbSubCoolerTubes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbSubCoolerTubes.Size = New System.Drawing.Size(169, 17)
        Me.adv_lbSubCoolerTubes.TabIndex = 148
        Me.adv_lbSubCoolerTubes.Text = "SubCooler Tubes"
        Me.adv_lbSubCoolerTubes.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'adv_txTubesPerCircuit
        '
        Me.adv_txTubesPerCircuit.AcceptsReturn = True
        Me.adv_txTubesPerCircuit.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txTubesPerCircuit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txTubesPerCircuit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txTubesPerCircuit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txTubesPerCircuit.Location = New System.Drawing.Point(176, 476)
        Me.adv_txTubesPerCircuit.MaxLength = 0
        Me.adv_txTubesPerCircuit.Name = "adv_txTubesPerCircuit"
        Me.adv_txTubesPerCircuit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txTubesPerCircuit.Size = New System.Drawing.Size(45, 22)
        Me.adv_txTubesPerCircuit.TabIndex = 24
        Me.adv_txTubesPerCircuit.Tag = "TUBECIRC"
        Me.adv_txTubesPerCircuit.Text = "0"
        Me.adv_txTubesPerCircuit.Visible = False
        '
        'adv_optUserCircuits
        '
        Me.adv_optUserCircuits.AutoSize = True
        Me.adv_optUserCircuits.Location = New System.Drawing.Point(176, 398)
        Me.adv_optUserCircuits.Name = "adv_optUserCircuits"
        Me.adv_optUserCircuits.Size = New System.Drawing.Size(157, 20)
        Me.adv_optUserCircuits.TabIndex = 21
        Me.adv_optUserCircuits.Text = "User Specified Circuits"
        Me.adv_optUserCircuits.UseVisualStyleBackColor = True
        '
        'adv_optFullCircuits
        '
        Me.adv_optFullCircuits.AutoSize = True
        Me.adv_optFullCircuits.Checked = True
        Me.adv_optFullCircuits.Location = New System.Drawing.Point(176, 423)
        Me.adv_optFullCircuits.Name = "adv_optFullCircuits"
        Me.adv_optFullCircuits.Size = New System.Drawing.Size(94, 20)
        Me.adv_optFullCircuits.TabIndex = 22
        Me.adv_optFullCircuits.TabStop = True
        Me.adv_optFullCircuits.Text = "Full Circuits"
        Me.adv_optFullCircuits.UseVisualStyleBackColor = True
        '
        'adv_lbTubesPerCircuit
        '
        Me.adv_lbTubesPerCircuit.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbTubesPerCircuit.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbTubesPerCircuit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbTubesPerCircuit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbTubesPerCircuit.Location = New System.Drawing.Point(45, 478)
        Me.adv_lbTubesPerCircuit.Name = "adv_lbTubesPerCircuit"
        Me.adv_lbTubesPerCircuit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbTubesPerCircuit.Size = New System.Drawing.Size(129, 17)
        Me.adv_lbTubesPerCircuit.TabIndex = 146
        Me.adv_lbTubesPerCircuit.Text = "Tubes/Circuit"
        Me.adv_lbTubesPerCircuit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.adv_lbTubesPerCircuit.Visible = False
        '
        'adv_txOutsideSurfaceFF
        '
        Me.adv_txOutsideSurfaceFF.AcceptsReturn = True
        Me.adv_txOutsideSurfaceFF.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txOutsideSurfaceFF.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txOutsideSurfaceFF.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txOutsideSurfaceFF.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txOutsideSurfaceFF.Location = New System.Drawing.Point(176, 344)
        Me.adv_txOutsideSurfaceFF.MaxLength = 0
        Me.adv_txOutsideSurfaceFF.Name = "adv_txOutsideSurfaceFF"
        Me.adv_txOutsideSurfaceFF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txOutsideSurfaceFF.Size = New System.Drawing.Size(45, 22)
        Me.adv_txOutsideSurfaceFF.TabIndex = 19
        Me.adv_txOutsideSurfaceFF.Tag = "OSFF"
        Me.adv_txOutsideSurfaceFF.Text = "0"
        '
        'adv_chkSameEnd
        '
        Me.adv_chkSameEnd.AutoSize = True
        Me.adv_chkSameEnd.Checked = True
        Me.adv_chkSameEnd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.adv_chkSameEnd.Location = New System.Drawing.Point(177, 478)
    End Sub

End Class
