Partial Class MainFrm
	Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainFrm))
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        '
        'txFaceVel
        '
        Me.txFaceVel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txFaceVel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txFaceVel.Location = New System.Drawing.Point(110, 168)
        Me.txFaceVel.MaxLength = 0
        Me.txFaceVel.Name = "txFaceVel"
        Me.txFaceVel.ReadOnly = True
        Me.txFaceVel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txFaceVel.Size = New System.Drawing.Size(56, 22)
        Me.txFaceVel.TabIndex = 4
        Me.txFaceVel.TabStop = False
        Me.txFaceVel.Text = "1492.3"
        '
        'txFluidVel
        '
        Me.txFluidVel.AcceptsReturn = True
        Me.txFluidVel.BackColor = System.Drawing.SystemColors.Control
        Me.txFluidVel.Cursor = System.Windows.Forms.Cursors.Default
        Me.txFluidVel.Enabled = False
        Me.txFluidVel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txFluidVel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txFluidVel.Location = New System.Drawing.Point(110, 237)
        Me.txFluidVel.MaxLength = 0
        Me.txFluidVel.Name = "txFluidVel"
        Me.txFluidVel.ReadOnly = True
        Me.txFluidVel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txFluidVel.Size = New System.Drawing.Size(56, 22)
        Me.txFluidVel.TabIndex = 6
        Me.txFluidVel.TabStop = False
        Me.txFluidVel.Text = "0"
        '
        'txLeavingLWTGPM
        '
        Me.txLeavingLWTGPM.AcceptsReturn = True
        Me.txLeavingLWTGPM.BackColor = System.Drawing.SystemColors.Control
        Me.txLeavingLWTGPM.Cursor = System.Windows.Forms.Cursors.Default
        Me.txLeavingLWTGPM.Enabled = False
        Me.txLeavingLWTGPM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txLeavingLWTGPM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txLeavingLWTGPM.Location = New System.Drawing.Point(110, 265)
        Me.txLeavingLWTGPM.MaxLength = 0
        Me.txLeavingLWTGPM.Name = "txLeavingLWTGPM"
        Me.txLeavingLWTGPM.ReadOnly = True
        Me.txLeavingLWTGPM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txLeavingLWTGPM.Size = New System.Drawing.Size(56, 22)
        Me.txLeavingLWTGPM.TabIndex = 7
        Me.txLeavingLWTGPM.TabStop = False
        Me.txLeavingLWTGPM.Text = "156.3"
        '
        'lbLeave
        '
        Me.lbLeave.AutoSize = True
        Me.lbLeave.BackColor = System.Drawing.SystemColors.Control
        Me.lbLeave.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbLeave.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLeave.ForeColor = System.Drawing.Color.Blue
        Me.lbLeave.Location = New System.Drawing.Point(116, -1)
        Me.lbLeave.Name = "lbLeave"
        Me.lbLeave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbLeave.Size = New System.Drawing.Size(65, 18)
        Me.lbLeave.TabIndex = 109
        Me.lbLeave.Text = "Leaving"
        Me.lbLeave.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lbConnQty_1
        '
        Me._lbConnQty_1.BackColor = System.Drawing.SystemColors.Control
        Me._lbConnQty_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbConnQty_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbConnQty_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbConnQty_1.Location = New System.Drawing.Point(202, 365)
        Me._lbConnQty_1.Name = "_lbConnQty_1"
        Me._lbConnQty_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbConnQty_1.Size = New System.Drawing.Size(63, 17)
        Me._lbConnQty_1.TabIndex = 82
        Me._lbConnQty_1.Text = "(per coil)"
        Me._lbConnQty_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lbConnQty_0
        '
        Me._lbConnQty_0.BackColor = System.Drawing.SystemColors.Control
        Me._lbConnQty_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lbConnQty_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lbConnQty_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lbConnQty_0.Location = New System.Drawing.Point(202, 336)
        Me._lbConnQty_0.Name = "_lbConnQty_0"
        Me._lbConnQty_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lbConnQty_0.Size = New System.Drawing.Size(63, 17)
        Me._lbConnQty_0.TabIndex = 81
        Me._lbConnQty_0.Text = "(per coil)"
        Me._lbConnQty_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbRConn
        '
        Me.lbRConn.BackColor = System.Drawing.SystemColors.Control
        Me.lbRConn.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbRConn.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbRConn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbRConn.Location = New System.Drawing.Point(19, 364)
        Me.lbRConn.Name = "lbRConn"
        Me.lbRConn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbRConn.Size = New System.Drawing.Size(85, 18)
        Me.lbRConn.TabIndex = 80
        Me.lbRConn.Text = "Return"
        Me.lbRConn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbSConn
        '
        Me.lbSConn.BackColor = System.Drawing.SystemColors.Control
        Me.lbSConn.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbSConn.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSConn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbSConn.Location = New System.Drawing.Point(13, 335)
        Me.lbSConn.Name = "lbSConn"
        Me.lbSConn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbSConn.Size = New System.Drawing.Size(91, 18)
        Me.lbSConn.TabIndex = 79
        Me.lbSConn.Text = "Supply"
        Me.lbSConn.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbSensBTUUnits
        '
        Me.lbSensBTUUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lbSensBTUUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbSensBTUUnits.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSensBTUUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbSensBTUUnits.Location = New System.Drawing.Point(205, 59)
        Me.lbSensBTUUnits.Name = "lbSensBTUUnits"
        Me.lbSensBTUUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbSensBTUUnits.Size = New System.Drawing.Size(57, 20)
        Me.lbSensBTUUnits.TabIndex = 78
        Me.lbSensBTUUnits.Text = "Btu/Hr"
        Me.lbSensBTUUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbTotalBTUUnits
        '
        Me.lbTotalBTUUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lbTotalBTUUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbTotalBTUUnits.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalBTUUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbTotalBTUUnits.Location = New System.Drawing.Point(205, 33)
        Me.lbTotalBTUUnits.Name = "lbTotalBTUUnits"
        Me.lbTotalBTUUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbTotalBTUUnits.Size = New System.Drawing.Size(57, 16)
        Me.lbTotalBTUUnits.TabIndex = 77
        Me.lbTotalBTUUnits.Text = "Btu/Hr"
        Me.lbTotalBTUUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbLeavingLWTGPMUnits
        '
        Me.lbLeavingLWTGPMUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lbLeavingLWTGPMUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbLeavingLWTGPMUnits.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLeavingLWTGPMUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbLeavingLWTGPMUnits.Location = New System.Drawing.Point(169, 268)
        Me.lbLeavingLWTGPMUnits.Name = "lbLeavingLWTGPMUnits"
        Me.lbLeavingLWTGPMUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbLeavingLWTGPMUnits.Size = New System.Drawing.Size(43, 17)
        Me.lbLeavingLWTGPMUnits.TabIndex = 76
        Me.lbLeavingLWTGPMUnits.Text = "dF"
        Me.lbLeavingLWTGPMUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbFluidPDUnits
        '
        Me.lbFluidPDUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lbFluidPDUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbFluidPDUnits.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFluidPDUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbFluidPDUnits.Location = New System.Drawing.Point(169, 295)
        Me.lbFluidPDUnits.Name = "lbFluidPDUnits"
        Me.lbFluidPDUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbFluidPDUnits.Size = New System.Drawing.Size(47, 17)
        Me.lbFluidPDUnits.TabIndex = 75
        Me.lbFluidPDUnits.Text = "feet"
        Me.lbFluidPDUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbLeavingLWTGPM
        '
        Me.lbLeavingLWTGPM.BackColor = System.Drawing.SystemColors.Control
        Me.lbLeavingLWTGPM.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbLeavingLWTGPM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLeavingLWTGPM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbLeavingLWTGPM.Location = New System.Drawing.Point(14, 267)
        Me.lbLeavingLWTGPM.Name = "lbLeavingLWTGPM"
        Me.lbLeavingLWTGPM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbLeavingLWTGPM.Size = New System.Drawing.Size(90, 18)
        Me.lbLeavingLWTGPM.TabIndex = 74
        Me.lbLeavingLWTGPM.Text = "LWT"
        Me.lbLeavingLWTGPM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(170, 171)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(41, 17)
        Me.Label6.TabIndex = 73
        Me.Label6.Text = "fpm"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbSensBTU
        '
        Me.lbSensBTU.BackColor = System.Drawing.SystemColors.Control
        Me.lbSensBTU.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbSensBTU.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbSensBTU.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbSensBTU.Location = New System.Drawing.Point(23, 60)
        Me.lbSensBTU.Name = "lbSensBTU"
        Me.lbSensBTU.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbSensBTU.Size = New System.Drawing.Size(81, 18)
        Me.lbSensBTU.TabIndex = 72
        Me.lbSensBTU.Text = "Sensible"
        Me.lbSensBTU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbTotalBTU
        '
        Me.lbTotalBTU.BackColor = System.Drawing.SystemColors.Control
        Me.lbTotalBTU.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbTotalBTU.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTotalBTU.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbTotalBTU.Location = New System.Drawing.Point(17, 30)
        Me.lbTotalBTU.Name = "lbTotalBTU"
        Me.lbTotalBTU.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbTotalBTU.Size = New System.Drawing.Size(87, 22)
        Me.lbTotalBTU.TabIndex = 71
        Me.lbTotalBTU.Text = "Total"
        Me.lbTotalBTU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbLDB
        '
        Me.lbLDB.BackColor = System.Drawing.SystemColors.Control
        Me.lbLDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbLDB.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbLDB.Location = New System.Drawing.Point(38, 99)
        Me.lbLDB.Name = "lbLDB"
        Me.lbLDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbLDB.Size = New System.Drawing.Size(66, 22)
        Me.lbLDB.TabIndex = 70
        Me.lbLDB.Text = "LDB"
        Me.lbLDB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbLDBUnits
        '
        Me.lbLDBUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lbLDBUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbLDBUnits.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLDBUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbLDBUnits.Location = New System.Drawing.Point(170, 101)
        Me.lbLDBUnits.Name = "lbLDBUnits"
        Me.lbLDBUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbLDBUnits.Size = New System.Drawing.Size(25, 19)
        Me.lbLDBUnits.TabIndex = 69
        Me.lbLDBUnits.Text = "dF"
        Me.lbLDBUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbLWB
        '
        Me.lbLWB.BackColor = System.Drawing.SystemColors.Control
        Me.lbLWB.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbLWB.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLWB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbLWB.Location = New System.Drawing.Point(44, 129)
        Me.lbLWB.Name = "lbLWB"
        Me.lbLWB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbLWB.Size = New System.Drawing.Size(60, 18)
        Me.lbLWB.TabIndex = 68
        Me.lbLWB.Text = "LWB"
        Me.lbLWB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbLWBUnits
        '
        Me.lbLWBUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lbLWBUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbLWBUnits.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLWBUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbLWBUnits.Location = New System.Drawing.Point(170, 130)
        Me.lbLWBUnits.Name = "lbLWBUnits"
        Me.lbLWBUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbLWBUnits.Size = New System.Drawing.Size(23, 17)
        Me.lbLWBUnits.TabIndex = 67
        Me.lbLWBUnits.Text = "dF"
        Me.lbLWBUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbFaceVel
        '
        Me.lbFaceVel.BackColor = System.Drawing.SystemColors.Control
        Me.lbFaceVel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbFaceVel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFaceVel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbFaceVel.Location = New System.Drawing.Point(23, 167)
        Me.lbFaceVel.Name = "lbFaceVel"
        Me.lbFaceVel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbFaceVel.Size = New System.Drawing.Size(82, 24)
        Me.lbFaceVel.TabIndex = 66
        Me.lbFaceVel.Text = "Actual FV"
        Me.lbFaceVel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbAPD
        '
        Me.lbAPD.BackColor = System.Drawing.SystemColors.Control
        Me.lbAPD.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbAPD.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAPD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbAPD.Location = New System.Drawing.Point(42, 198)
        Me.lbAPD.Name = "lbAPD"
        Me.lbAPD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbAPD.Size = New System.Drawing.Size(63, 18)
        Me.lbAPD.TabIndex = 65
        Me.lbAPD.Text = "APD"
        Me.lbAPD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbAPDUnits
        '
        Me.lbAPDUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lbAPDUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbAPDUnits.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAPDUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbAPDUnits.Location = New System.Drawing.Point(170, 198)
        Me.lbAPDUnits.Name = "lbAPDUnits"
        Me.lbAPDUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbAPDUnits.Size = New System.Drawing.Size(47, 18)
        Me.lbAPDUnits.TabIndex = 64
        Me.lbAPDUnits.Text = "in.WG"
        Me.lbAPDUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbFluidVel
        '
        Me.lbFluidVel.BackColor = System.Drawing.SystemColors.Control
        Me.lbFluidVel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbFluidVel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFluidVel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbFluidVel.Location = New System.Drawing.Point(11, 238)
        Me.lbFluidVel.Name = "lbFluidVel"
        Me.lbFluidVel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbFluidVel.Size = New System.Drawing.Size(93, 20)
        Me.lbFluidVel.TabIndex = 63
        Me.lbFluidVel.Text = "Fluid Velocity"
        Me.lbFluidVel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbFluidVelUnits
        '
        Me.lbFluidVelUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lbFluidVelUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbFluidVelUnits.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFluidVelUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbFluidVelUnits.Location = New System.Drawing.Point(169, 240)
        Me.lbFluidVelUnits.Name = "lbFluidVelUnits"
        Me.lbFluidVelUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbFluidVelUnits.Size = New System.Drawing.Size(43, 17)
        Me.lbFluidVelUnits.TabIndex = 62
        Me.lbFluidVelUnits.Text = "fps"
        Me.lbFluidVelUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbFluidPD
        '
        Me.lbFluidPD.BackColor = System.Drawing.SystemColors.Control
        Me.lbFluidPD.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbFluidPD.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFluidPD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbFluidPD.Location = New System.Drawing.Point(18, 294)
        Me.lbFluidPD.Name = "lbFluidPD"
        Me.lbFluidPD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbFluidPD.Size = New System.Drawing.Size(87, 19)
        Me.lbFluidPD.TabIndex = 60
        Me.lbFluidPD.Text = "Fluid PD"
        Me.lbFluidPD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnRunCoil
        '
        Me.btnRunCoil.BackColor = System.Drawing.Color.Green
        Me.btnRunCoil.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnRunCoil.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRunCoil.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRunCoil.ForeColor = System.Drawing.Color.White
        Me.btnRunCoil.Location = New System.Drawing.Point(395, 448)
        Me.btnRunCoil.Name = "btnRunCoil"
        Me.btnRunCoil.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.btnRunCoil.Size = New System.Drawing.Size(610, 27)
        Me.btnRunCoil.TabIndex = 115
        Me.btnRunCoil.Text = "RUN"
        Me.btnRunCoil.UseVisualStyleBackColor = True
        '
        'PanelCircuitGridBackground
        '
        Me.PanelCircuitGridBackground.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.PanelCircuitGridBackground.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelCircuitGridBackground.Controls.Add(Me.dgvCircuitGrid)
        Me.PanelCircuitGridBackground.Location = New System.Drawing.Point(395, 481)
        Me.PanelCircuitGridBackground.Name = "PanelCircuitGridBackground"
        Me.PanelCircuitGridBackground.Size = New System.Drawing.Size(610, 121)
        Me.PanelCircuitGridBackground.TabIndex = 118
        '
        'dgvCircuitGrid
        '
        Me.dgvCircuitGrid.AllowUserToAddRows = False
        Me.dgvCircuitGrid.AllowUserToDeleteRows = False
        Me.dgvCircuitGrid.AllowUserToResizeColumns = False
        Me.dgvCircuitGrid.AllowUserToResizeRows = False
        Me.dgvCircuitGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvCircuitGrid.BackgroundColor = System.Drawing.SystemColors.ControlLightLight
        Me.dgvCircuitGrid.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvCircuitGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvCircuitGrid.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgvCircuitGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvCircuitGrid.Location = New System.Drawing.Point(-1, -1)
        Me.dgvCircuitGrid.MultiSelect = False
        Me.dgvCircuitGrid.Name = "dgvCircuitGrid"
        Me.dgvCircuitGrid.ReadOnly = True
        Me.dgvCircuitGrid.RowHeadersVisible = False
        Me.dgvCircuitGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvCircuitGrid.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvCircuitGrid.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvCircuitGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCircuitGrid.ShowEditingIcon = False
        Me.dgvCircuitGrid.Size = New System.Drawing.Size(610, 121)
        Me.dgvCircuitGrid.TabIndex = 116
        Me.dgvCircuitGrid.TabStop = False
        Me.dgvCircuitGrid.Tag = "CircuitGrid"
        '
        'ToolStripIcons
        '
        Me.ToolStripIcons.AutoSize = False
        Me.ToolStripIcons.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripIcons.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripIcons.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNew, Me.tsbOpen, Me.tsbSave, Me.toolStripSeparator1, Me.tsbPrint, Me.ToolStripSeparator2})
        Me.ToolStripIcons.Location = New System.Drawing.Point(0, 24)
        Me.ToolStripIcons.Name = "ToolStripIcons"
        Me.ToolStripIcons.Size = New System.Drawing.Size(1016, 26)
        Me.ToolStripIcons.TabIndex = 111
        Me.ToolStripIcons.TabStop = True
        '
        'tsbNew
        '
        Me.tsbNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNew.Image = CType(resources.GetObject("tsbNew.Image"), System.Drawing.Image)
        Me.tsbNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNew.Margin = New System.Windows.Forms.Padding(10, 1, 0, 2)
        Me.tsbNew.Name = "tsbNew"
        Me.tsbNew.Size = New System.Drawing.Size(23, 23)
        Me.tsbNew.Text = "&New"
        '
        'tsbOpen
        '
        Me.tsbOpen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbOpen.Image = CType(resources.GetObject("tsbOpen.Image"), System.Drawing.Image)
        Me.tsbOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbOpen.Name = "tsbOpen"
        Me.tsbOpen.Size = New System.Drawing.Size(23, 23)
        Me.tsbOpen.Text = "&Open"
        '
        'tsbSave
        '
        Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSave.Enabled = False
        Me.tsbSave.Image = CType(resources.GetObject("tsbSave.Image"), System.Drawing.Image)
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(23, 23)
        Me.tsbSave.Text = "&Save"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 26)
        '
        'tsbPrint
        '
        Me.tsbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrint.Enabled = False
        Me.tsbPrint.Image = CType(resources.GetObject("tsbPrint.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(23, 23)
        Me.tsbPrint.Text = "&Print"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 26)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel2.Location = New System.Drawing.Point(0, 50)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1016, 1)
        Me.Panel2.TabIndex = 110
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 23)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'GroupBoxToolStrip
        '
        Me.GroupBoxToolStrip.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBoxToolStrip.Controls.Add(Me.ToolStripLabel1)
        Me.GroupBoxToolStrip.Controls.Add(Me.txJobName)
        Me.GroupBoxToolStrip.Controls.Add(Me.ToolStripLabelTag)
        Me.GroupBoxToolStrip.Controls.Add(Me.cboCoilType)
        Me.GroupBoxToolStrip.Controls.Add(Me.ToolStripLabelCoilType)
        Me.GroupBoxToolStrip.Controls.Add(Me.cbCoilTag)
        Me.GroupBoxToolStrip.Location = New System.Drawing.Point(115, 27)
        Me.GroupBoxToolStrip.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBoxToolStrip.Name = "GroupBoxToolStrip"
        Me.GroupBoxToolStrip.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBoxToolStrip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBoxToolStrip.Size = New System.Drawing.Size(882, 26)
        Me.GroupBoxToolStrip.TabIndex = 1
        Me.GroupBoxToolStrip.TabStop = False
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel1.Location = New System.Drawing.Point(-6, 0)
        Me.ToolStripLabel1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 2)
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(51, 22)
        Me.ToolStripLabel1.TabIndex = 117
        Me.ToolStripLabel1.Text = "Job"
        Me.ToolStripLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolStripLabel1.UseMnemonic = False
        '
        'txJobName
        '
        Me.txJobName.AcceptsReturn = True
        Me.txJobName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txJobName.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.txJobName.Location = New System.Drawing.Point(45, 1)
        Me.txJobName.Margin = New System.Windows.Forms.Padding(0, 1, 0, 2)
        Me.txJobName.MaxLength = 40
        Me.txJobName.Name = "txJobName"
        Me.txJobName.Size = New System.Drawing.Size(370, 22)
        Me.txJobName.TabIndex = 1
        Me.txJobName.Tag = "JOBNAME"
        Me.txJobName.Text = "default"
        '
        'ToolStripLabelTag
        '
        Me.ToolStripLabelTag.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.ToolStripLabelTag.Location = New System.Drawing.Point(615, 0)
        Me.ToolStripLabelTag.Margin = New System.Windows.Forms.Padding(0, 1, 0, 2)
        Me.ToolStripLabelTag.Name = "ToolStripLabelTag"
        Me.ToolStripLabelTag.Size = New System.Drawing.Size(61, 22)
        Me.ToolStripLabelTag.TabIndex = 118
        Me.ToolStripLabelTag.Text = "Tag"
        Me.ToolStripLabelTag.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboCoilType
        '
        Me.cboCoilType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCoilType.Font = New System.Drawing.Font("Arial", 9.25!)
        Me.cboCoilType.IntegralHeight = False
        Me.cboCoilType.ItemHeight = 15
        Me.cboCoilType.Items.AddRange(New Object() {"CW Coil", "HW Coil", "DX Coil", "Steam Coil", "Booster Coil"})
        Me.cboCoilType.Location = New System.Drawing.Point(493, 0)
        Me.cboCoilType.Margin = New System.Windows.Forms.Padding(0, 1, 0, 2)
        Me.cboCoilType.Name = "cboCoilType"
        Me.cboCoilType.Size = New System.Drawing.Size(120, 23)
        Me.cboCoilType.TabIndex = 2
        '
        'ToolStripLabelCoilType
        '
        Me.ToolStripLabelCoilType.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.ToolStripLabelCoilType.Location = New System.Drawing.Point(420, 0)
        Me.ToolStripLabelCoilType.Margin = New System.Windows.Forms.Padding(0, 1, 0, 2)
        Me.ToolStripLabelCoilType.Name = "ToolStripLabelCoilType"
        Me.ToolStripLabelCoilType.Size = New System.Drawing.Size(78, 22)
        Me.ToolStripLabelCoilType.TabIndex = 119
        Me.ToolStripLabelCoilType.Text = "Coil Type"
        Me.ToolStripLabelCoilType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbCoilTag
        '
        Me.cbCoilTag.Font = New System.Drawing.Font("Arial", 9.25!)
        Me.cbCoilTag.ItemHeight = 15
        Me.cbCoilTag.Location = New System.Drawing.Point(676, 0)
        Me.cbCoilTag.Margin = New System.Windows.Forms.Padding(0, 1, 0, 2)
        Me.cbCoilTag.MaxLength = 20
        Me.cbCoilTag.Name = "cbCoilTag"
        Me.cbCoilTag.Size = New System.Drawing.Size(205, 23)
        Me.cbCoilTag.TabIndex = 3
        Me.cbCoilTag.Tag = "COIL TAG"
        '
        'MainFrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1016, 771)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBoxToolStrip)
        Me.Controls.Add(Me.ToolStripIcons)
        Me.Controls.Add(Me.PanelStandard)
        Me.Controls.Add(Me.StatusStripMain)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.TabControl1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 38)
        Me.Name = "MainFrm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Coil Selection"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabCXAdv.ResumeLayout(False)
        Me.TabCXAdv.PerformLayout()
        Me.rec_grpParameters.ResumeLayout(False)
        Me.rec_grpParameters.PerformLayout()
        CType(Me.adv_dgvCircuitGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabRating.ResumeLayout(False)
        Me.adv_grpCircuitOptions.ResumeLayout(False)
        Me.adv_grpOutputs.ResumeLayout(False)
        Me.adv_grpOutputs.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.TabSelection.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.sel_Panel2.ResumeLayout(False)
        Me.sel_Panel2.PerformLayout()
        Me.TabReclaim.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.rec_Panel2.ResumeLayout(False)
        Me.rec_Panel2.PerformLayout()
        Me.StatusStripMain.ResumeLayout(False)
        Me.StatusStripMain.PerformLayout()
        Me.PanelStandard.ResumeLayout(False)
        Me.frConstruction.ResumeLayout(False)
        Me.frConstruction.PerformLayout()
        Me.frEntering.ResumeLayout(False)
        Me.frEntering.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.LWTGPMfrm.ResumeLayout(False)
        Me.LWTGPMfrm.PerformLayout()
        Me.frLeaving.ResumeLayout(False)
        Me.frLeaving.PerformLayout()
        Me.PanelCircuitGridBackground.ResumeLayout(False)
        CType(Me.dgvCircuitGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripIcons.ResumeLayout(False)
        Me.ToolStripIcons.PerformLayout()
        Me.GroupBoxToolStrip.ResumeLayout(False)
        Me.GroupBoxToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
