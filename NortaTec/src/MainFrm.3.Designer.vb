Partial Class MainFrm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        'adv_chkSameEnd
        Me.adv_chkSameEnd.Name = "adv_chkSameEnd"
        Me.adv_chkSameEnd.Size = New System.Drawing.Size(156, 20)
        Me.adv_chkSameEnd.TabIndex = 25
        Me.adv_chkSameEnd.Text = "Same End Connection"
        Me.adv_chkSameEnd.UseVisualStyleBackColor = True
        'adv_txInsideTubeFF
        Me.adv_txInsideTubeFF.AcceptsReturn = True
        Me.adv_txInsideTubeFF.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txInsideTubeFF.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txInsideTubeFF.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txInsideTubeFF.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txInsideTubeFF.Location = New System.Drawing.Point(176, 320)
        Me.adv_txInsideTubeFF.MaxLength = 0
        Me.adv_txInsideTubeFF.Name = "adv_txInsideTubeFF"
        Me.adv_txInsideTubeFF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txInsideTubeFF.Size = New System.Drawing.Size(45, 22)
        Me.adv_txInsideTubeFF.TabIndex = 18
        Me.adv_txInsideTubeFF.Tag = "ITFF"
        Me.adv_txInsideTubeFF.Text = "0"
        'adv_cbTubeMatl
        Me.adv_cbTubeMatl.BackColor = System.Drawing.SystemColors.Window
        Me.adv_cbTubeMatl.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_cbTubeMatl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_cbTubeMatl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_cbTubeMatl.Items.AddRange(New Object() {"CU"})
        Me.adv_cbTubeMatl.Location = New System.Drawing.Point(176, 126)
        Me.adv_cbTubeMatl.Name = "adv_cbTubeMatl"
        Me.adv_cbTubeMatl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_cbTubeMatl.Size = New System.Drawing.Size(73, 24)
        Me.adv_cbTubeMatl.TabIndex = 9
        Me.adv_cbTubeMatl.Tag = "TubeMatl"
        Me.adv_cbTubeMatl.Text = "CU"
        'Label15
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(45, 346)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(129, 17)
        Me.Label15.TabIndex = 144
        Me.Label15.Text = "Outside Surface FF"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        'Label2
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(92, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(82, 20)
        Me.Label2.TabIndex = 137
        Me.Label2.Text = "Tube Matl"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_chkRifled
        Me.adv_chkRifled.AutoSize = True
        Me.adv_chkRifled.Checked = True
        Me.adv_chkRifled.CheckState = System.Windows.Forms.CheckState.Checked
        Me.adv_chkRifled.Location = New System.Drawing.Point(255, 80)
        Me.adv_chkRifled.Name = "adv_chkRifled"
        Me.adv_chkRifled.Size = New System.Drawing.Size(58, 20)
        Me.adv_chkRifled.TabIndex = 7
        Me.adv_chkRifled.Text = "Rifled"
        Me.adv_chkRifled.UseVisualStyleBackColor = True
        'Label33
        Me.Label33.BackColor = System.Drawing.SystemColors.Control
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(42, 323)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(132, 17)
        Me.Label33.TabIndex = 143
        Me.Label33.Text = "Inside Tube FF"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txFinL
        Me.adv_txFinL.AcceptsReturn = True
        Me.adv_txFinL.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txFinL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txFinL.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txFinL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txFinL.Location = New System.Drawing.Point(176, 174)
        Me.adv_txFinL.MaxLength = 0
        Me.adv_txFinL.Name = "adv_txFinL"
        Me.adv_txFinL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txFinL.Size = New System.Drawing.Size(45, 22)
        Me.adv_txFinL.TabIndex = 12
        Me.adv_txFinL.Tag = "FL"
        Me.adv_txFinL.Text = "0"
        'adv_txFinH
        Me.adv_txFinH.AcceptsReturn = True
        Me.adv_txFinH.BackColor = System.Drawing.SystemColors.Window
        Me.adv_txFinH.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adv_txFinH.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_txFinH.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_txFinH.Location = New System.Drawing.Point(176, 152)
        Me.adv_txFinH.MaxLength = 0
        Me.adv_txFinH.Name = "adv_txFinH"
        Me.adv_txFinH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_txFinH.Size = New System.Drawing.Size(45, 22)
        Me.adv_txFinH.TabIndex = 11
        Me.adv_txFinH.Tag = "FH"
        Me.adv_txFinH.Text = "0"
        'adv_cbMode
        Me.adv_cbMode.BackColor = System.Drawing.SystemColors.Window
        Me.adv_cbMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_cbMode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_cbMode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_cbMode.Items.AddRange(New Object() {"RATING", "SELECTION", "RECLAIM"})
        Me.adv_cbMode.Location = New System.Drawing.Point(176, 50)
        Me.adv_cbMode.Name = "adv_cbMode"
        Me.adv_cbMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_cbMode.Size = New System.Drawing.Size(113, 24)
        Me.adv_cbMode.TabIndex = 5
        Me.adv_cbMode.Tag = "MODE"
        Me.adv_cbMode.Text = "RATING"
        'adv_cbConnType
        Me.adv_cbConnType.BackColor = System.Drawing.SystemColors.Window
        Me.adv_cbConnType.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_cbConnType.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_cbConnType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_cbConnType.Items.AddRange(New Object() {"L", "K"})
        Me.adv_cbConnType.Location = New System.Drawing.Point(176, 368)
        Me.adv_cbConnType.Name = "adv_cbConnType"
        Me.adv_cbConnType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_cbConnType.Size = New System.Drawing.Size(60, 24)
        Me.adv_cbConnType.TabIndex = 20
        Me.adv_cbConnType.Tag = "Casing"
        Me.adv_cbConnType.Text = "L"
        'adv_cbNumCircuits
        Me.adv_cbNumCircuits.BackColor = System.Drawing.SystemColors.Window
        Me.adv_cbNumCircuits.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_cbNumCircuits.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_cbNumCircuits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_cbNumCircuits.Location = New System.Drawing.Point(176, 450)
        Me.adv_cbNumCircuits.Name = "adv_cbNumCircuits"
        Me.adv_cbNumCircuits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_cbNumCircuits.Size = New System.Drawing.Size(60, 24)
        Me.adv_cbNumCircuits.TabIndex = 23
        Me.adv_cbNumCircuits.Tag = "Circuits"
        'adv_cbRows
        Me.adv_cbRows.BackColor = System.Drawing.SystemColors.Window
        Me.adv_cbRows.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_cbRows.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_cbRows.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_cbRows.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "8", "10", "12", "14"})
        Me.adv_cbRows.Location = New System.Drawing.Point(176, 197)
        Me.adv_cbRows.Name = "adv_cbRows"
        Me.adv_cbRows.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_cbRows.Size = New System.Drawing.Size(45, 24)
        Me.adv_cbRows.TabIndex = 13
        Me.adv_cbRows.Tag = "ROWS"
        Me.adv_cbRows.Text = "2"
        'adv_cbFinThickness
        Me.adv_cbFinThickness.BackColor = System.Drawing.SystemColors.Window
        Me.adv_cbFinThickness.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_cbFinThickness.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_cbFinThickness.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_cbFinThickness.Items.AddRange(New Object() {"0.0060", "0.0080", "0.0100"})
        Me.adv_cbFinThickness.Location = New System.Drawing.Point(176, 295)
        Me.adv_cbFinThickness.Name = "adv_cbFinThickness"
        Me.adv_cbFinThickness.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_cbFinThickness.Size = New System.Drawing.Size(73, 24)
        Me.adv_cbFinThickness.TabIndex = 17
        Me.adv_cbFinThickness.Tag = "FINTHICKNESS"
        Me.adv_cbFinThickness.Text = "0.0060"
        'adv_cbFinMatl
        Me.adv_cbFinMatl.BackColor = System.Drawing.SystemColors.Window
        Me.adv_cbFinMatl.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_cbFinMatl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_cbFinMatl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_cbFinMatl.Items.AddRange(New Object() {"AL", "CU"})
        Me.adv_cbFinMatl.Location = New System.Drawing.Point(176, 271)
        Me.adv_cbFinMatl.Name = "adv_cbFinMatl"
        Me.adv_cbFinMatl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_cbFinMatl.Size = New System.Drawing.Size(73, 24)
        Me.adv_cbFinMatl.TabIndex = 16
        Me.adv_cbFinMatl.Tag = "FinMaterial"
        Me.adv_cbFinMatl.Text = "AL"
        'adv_cbFpi
        Me.adv_cbFpi.BackColor = System.Drawing.SystemColors.Window
        Me.adv_cbFpi.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_cbFpi.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_cbFpi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_cbFpi.Items.AddRange(New Object() {"6", "7", "8", "9", "10", "11", "12", "13", "14"})
        Me.adv_cbFpi.Location = New System.Drawing.Point(176, 221)
        Me.adv_cbFpi.Name = "adv_cbFpi"
        Me.adv_cbFpi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_cbFpi.Size = New System.Drawing.Size(45, 24)
        Me.adv_cbFpi.TabIndex = 14
        Me.adv_cbFpi.Tag = "FPI"
        Me.adv_cbFpi.Text = "12"
        'adv_cbTubeWall
        Me.adv_cbTubeWall.BackColor = System.Drawing.SystemColors.Window
        Me.adv_cbTubeWall.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_cbTubeWall.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_cbTubeWall.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_cbTubeWall.Items.AddRange(New Object() {".017", ".020", ".025", ".035", ".049"})
        Me.adv_cbTubeWall.Location = New System.Drawing.Point(176, 101)
        Me.adv_cbTubeWall.Name = "adv_cbTubeWall"
        Me.adv_cbTubeWall.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_cbTubeWall.Size = New System.Drawing.Size(73, 24)
        Me.adv_cbTubeWall.TabIndex = 8
        Me.adv_cbTubeWall.Tag = "TubeWall"
        Me.adv_cbTubeWall.Text = ".017"
        'adv_cbTubeDia
        Me.adv_cbTubeDia.BackColor = System.Drawing.SystemColors.Window
        Me.adv_cbTubeDia.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_cbTubeDia.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_cbTubeDia.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_cbTubeDia.Items.AddRange(New Object() {"3/8", "1/2", "5/8"})
        Me.adv_cbTubeDia.Location = New System.Drawing.Point(176, 76)
        Me.adv_cbTubeDia.Name = "adv_cbTubeDia"
        Me.adv_cbTubeDia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_cbTubeDia.Size = New System.Drawing.Size(73, 24)
        Me.adv_cbTubeDia.TabIndex = 6
        Me.adv_cbTubeDia.Tag = "TubeSize"
        Me.adv_cbTubeDia.Text = "3/8"
        'adv_cbFlowType
        Me.adv_cbFlowType.BackColor = System.Drawing.SystemColors.Window
        Me.adv_cbFlowType.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_cbFlowType.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_cbFlowType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_cbFlowType.Items.AddRange(New Object() {"Cross flow", "Counter flow"})
        Me.adv_cbFlowType.Location = New System.Drawing.Point(176, 26)
        Me.adv_cbFlowType.Name = "adv_cbFlowType"
        Me.adv_cbFlowType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_cbFlowType.Size = New System.Drawing.Size(113, 24)
        Me.adv_cbFlowType.TabIndex = 4
        Me.adv_cbFlowType.Tag = "FLOW TYPE"
        Me.adv_cbFlowType.Text = "Cross flow"
        'adv_cbFinType
        Me.adv_cbFinType.BackColor = System.Drawing.SystemColors.Window
        Me.adv_cbFinType.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_cbFinType.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_cbFinType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adv_cbFinType.Items.AddRange(New Object() {"W", "F"})
        Me.adv_cbFinType.Location = New System.Drawing.Point(176, 247)
        Me.adv_cbFinType.Name = "adv_cbFinType"
        Me.adv_cbFinType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_cbFinType.Size = New System.Drawing.Size(73, 24)
        Me.adv_cbFinType.TabIndex = 15
        Me.adv_cbFinType.Tag = "FinType"
        Me.adv_cbFinType.Text = "W"
        'Label5
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(251, 299)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(23, 20)
        Me.Label5.TabIndex = 132
        Me.Label5.Text = "in"
        'Label7
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(226, 178)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(29, 17)
        Me.Label7.TabIndex = 131
        Me.Label7.Text = "in"
        'Label8
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(226, 156)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(29, 17)
        Me.Label8.TabIndex = 130
        Me.Label8.Text = "in"
        'Label9
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(10, 371)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(164, 17)
        Me.Label9.TabIndex = 129
        Me.Label9.Text = "Connection Tube Type"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_lbNumCircuits
        Me.adv_lbNumCircuits.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbNumCircuits.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbNumCircuits.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbNumCircuits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbNumCircuits.Location = New System.Drawing.Point(91, 453)
        Me.adv_lbNumCircuits.Name = "adv_lbNumCircuits"
        Me.adv_lbNumCircuits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbNumCircuits.Size = New System.Drawing.Size(83, 17)
        Me.adv_lbNumCircuits.TabIndex = 127
        Me.adv_lbNumCircuits.Text = "Num Circuits"
        Me.adv_lbNumCircuits.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_lbRows
        Me.adv_lbRows.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbRows.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbRows.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbRows.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbRows.Location = New System.Drawing.Point(81, 201)
        Me.adv_lbRows.Name = "adv_lbRows"
        Me.adv_lbRows.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbRows.Size = New System.Drawing.Size(93, 17)
        Me.adv_lbRows.TabIndex = 126
        Me.adv_lbRows.Text = "Rows"
        Me.adv_lbRows.TextAlign = System.Drawing.ContentAlignment.TopRight
        'Label13
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(149, 178)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(25, 17)
        Me.Label13.TabIndex = 125
        Me.Label13.Text = "FL"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        'Label14
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(149, 156)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(25, 17)
        Me.Label14.TabIndex = 124
        Me.Label14.Text = "FH"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        'Label16
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(123, 297)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(51, 17)
        Me.Label16.TabIndex = 122
        Me.Label16.Text = "Fin Thk"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        'Label17
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(106, 273)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(68, 22)
        Me.Label17.TabIndex = 121
        Me.Label17.Text = "Fin Matl"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_lbFpi
        Me.adv_lbFpi.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbFpi.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbFpi.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbFpi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbFpi.Location = New System.Drawing.Point(81, 223)
        Me.adv_lbFpi.Name = "adv_lbFpi"
        Me.adv_lbFpi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbFpi.Size = New System.Drawing.Size(93, 17)
        Me.adv_lbFpi.TabIndex = 120
        Me.adv_lbFpi.Text = "FPI"
        Me.adv_lbFpi.TextAlign = System.Drawing.ContentAlignment.TopRight
        'Label20
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(84, 80)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(90, 20)
        Me.Label20.TabIndex = 118
        Me.Label20.Text = "Tube Dia"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        'Label21
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(129, 54)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(45, 17)
        Me.Label21.TabIndex = 117
        Me.Label21.Text = "Mode"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_lbFlowType
        Me.adv_lbFlowType.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbFlowType.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbFlowType.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbFlowType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbFlowType.Location = New System.Drawing.Point(107, 30)
        Me.adv_lbFlowType.Name = "adv_lbFlowType"
        Me.adv_lbFlowType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbFlowType.Size = New System.Drawing.Size(67, 17)
        Me.adv_lbFlowType.TabIndex = 116
        Me.adv_lbFlowType.Text = "Flow Type"
        Me.adv_lbFlowType.TextAlign = System.Drawing.ContentAlignment.TopRight
        'Label23
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(152, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(105, 17)
        Me.Label23.TabIndex = 115
        Me.Label23.Text = "Construction"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'Label24
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(92, 105)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(82, 20)
        Me.Label24.TabIndex = 114
        Me.Label24.Text = "Tube Wall"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        'Label25
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(109, 249)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(65, 17)
        Me.Label25.TabIndex = 113
        Me.Label25.Text = "Fin Type"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
        'TabRating
        Me.TabRating.BackColor = System.Drawing.Color.Transparent
        Me.TabRating.Controls.Add(Me.adv_grpCircuitOptions)
        Me.TabRating.Controls.Add(Me.adv_grpOutputs)
        Me.TabRating.Controls.Add(Me.GroupBox5)
        Me.TabRating.Location = New System.Drawing.Point(4, 25)
        Me.TabRating.Name = "TabRating"
        Me.TabRating.Padding = New System.Windows.Forms.Padding(3)
        Me.TabRating.Size = New System.Drawing.Size(999, 623)
        Me.TabRating.TabIndex = 2
        Me.TabRating.Text = "Advanced"
        'adv_grpCircuitOptions
        Me.adv_grpCircuitOptions.Controls.Add(Me.lblDotDit)
        Me.adv_grpCircuitOptions.Controls.Add(Me.lblNt)
        Me.adv_grpCircuitOptions.Controls.Add(Me.lblSf)
        Me.adv_grpCircuitOptions.Controls.Add(Me.lblFaceArea)
        Me.adv_grpCircuitOptions.Location = New System.Drawing.Point(711, 7)
        Me.adv_grpCircuitOptions.Name = "adv_grpCircuitOptions"
        Me.adv_grpCircuitOptions.Size = New System.Drawing.Size(280, 310)
        Me.adv_grpCircuitOptions.TabIndex = 2
        Me.adv_grpCircuitOptions.TabStop = False
        Me.adv_grpCircuitOptions.Text = "Circuiting Options"
        'lblDotDit
        Me.lblDotDit.BackColor = System.Drawing.SystemColors.Control
        Me.lblDotDit.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDotDit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDotDit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDotDit.Location = New System.Drawing.Point(6, 61)
        Me.lblDotDit.Name = "lblDotDit"
        Me.lblDotDit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDotDit.Size = New System.Drawing.Size(268, 69)
        Me.lblDotDit.TabIndex = 21
        Me.lblDotDit.Text = "lblDotDit"
        'lblNt
        Me.lblNt.BackColor = System.Drawing.SystemColors.Control
        Me.lblNt.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNt.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNt.Location = New System.Drawing.Point(6, 130)
        Me.lblNt.Name = "lblNt"
        Me.lblNt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNt.Size = New System.Drawing.Size(268, 63)
        Me.lblNt.TabIndex = 20
        Me.lblNt.Text = "lblNt"
        'lblSf
        Me.lblSf.BackColor = System.Drawing.SystemColors.Control
        Me.lblSf.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSf.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSf.Location = New System.Drawing.Point(6, 42)
        Me.lblSf.Name = "lblSf"
        Me.lblSf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSf.Size = New System.Drawing.Size(268, 17)
        Me.lblSf.TabIndex = 19
        Me.lblSf.Text = "lblSf"
        'lblFaceArea
        Me.lblFaceArea.BackColor = System.Drawing.SystemColors.Control
        Me.lblFaceArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFaceArea.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFaceArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFaceArea.Location = New System.Drawing.Point(6, 23)
        Me.lblFaceArea.Name = "lblFaceArea"
        Me.lblFaceArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFaceArea.Size = New System.Drawing.Size(268, 17)
        Me.lblFaceArea.TabIndex = 18
        Me.lblFaceArea.Text = "lblFaceArea"
        'adv_grpOutputs
        Me.adv_grpOutputs.Controls.Add(Me.adv_txFloodRefCharge)
        Me.adv_grpOutputs.Controls.Add(Me.Label48)
        Me.adv_grpOutputs.Controls.Add(Me.adv_txTotalRefCharge)
        Me.adv_grpOutputs.Controls.Add(Me.Label50)
        Me.adv_grpOutputs.Controls.Add(Me.adv_txCoilRefCharge)
        Me.adv_grpOutputs.Controls.Add(Me.Label52)
        Me.adv_grpOutputs.Controls.Add(Me.adv_txOutConnHG)
        Me.adv_grpOutputs.Controls.Add(Me.Label55)
        Me.adv_grpOutputs.Controls.Add(Me.adv_txOutConnDL)
        Me.adv_grpOutputs.Controls.Add(Me.Label61)
        Me.adv_grpOutputs.Controls.Add(Me.adv_txOutConnLL)
        Me.adv_grpOutputs.Controls.Add(Me.Label63)
        Me.adv_grpOutputs.Controls.Add(Me.adv_txQcoil)
        Me.adv_grpOutputs.Controls.Add(Me.Label71)
        Me.adv_grpOutputs.Controls.Add(Me.adv_txDelPrCoil)
        Me.adv_grpOutputs.Controls.Add(Me.Label62)
        Me.adv_grpOutputs.Controls.Add(Me.adv_txAmtSubcooling)
        Me.adv_grpOutputs.Controls.Add(Me.Label70)
        Me.adv_grpOutputs.Controls.Add(Me.adv_txTrq10)
        Me.adv_grpOutputs.Controls.Add(Me.Label72)
        Me.adv_grpOutputs.Controls.Add(Me.adv_txDelPrsc)
        Me.adv_grpOutputs.Controls.Add(Me.Label51)
        Me.adv_grpOutputs.Controls.Add(Me.adv_txNcsc)
        Me.adv_grpOutputs.Controls.Add(Me.Label54)
        Me.adv_grpOutputs.Controls.Add(Me.adv_txQsub)
        Me.adv_grpOutputs.Controls.Add(Me.Label58)
        Me.adv_grpOutputs.Controls.Add(Me.adv_txNtsc)
        Me.adv_grpOutputs.Controls.Add(Me.Label43)
        Me.adv_grpOutputs.Controls.Add(Me.adv_txGLIDEi)
        Me.adv_grpOutputs.Controls.Add(Me.Label46)
        Me.adv_grpOutputs.Controls.Add(Me.adv_txrQdsQcds)
        Me.adv_grpOutputs.Controls.Add(Me.Label49)
        Me.adv_grpOutputs.Controls.Add(Me.adv_txQcds)
        Me.adv_grpOutputs.Controls.Add(Me.Label38)
        Me.adv_grpOutputs.Controls.Add(Me.adv_txPrq20)
        Me.adv_grpOutputs.Controls.Add(Me.Label35)
        Me.adv_grpOutputs.Controls.Add(Me.adv_txTrq20)
        Me.adv_grpOutputs.Controls.Add(Me.Label10)
        Me.adv_grpOutputs.Location = New System.Drawing.Point(214, 7)
        Me.adv_grpOutputs.Name = "adv_grpOutputs"
        Me.adv_grpOutputs.Size = New System.Drawing.Size(490, 540)
        Me.adv_grpOutputs.TabIndex = 1
        Me.adv_grpOutputs.TabStop = False
        Me.adv_grpOutputs.Text = "Additional Rating Outputs"
        'adv_txFloodRefCharge
        Me.adv_txFloodRefCharge.Location = New System.Drawing.Point(348, 498)
        Me.adv_txFloodRefCharge.Name = "adv_txFloodRefCharge"
        Me.adv_txFloodRefCharge.Size = New System.Drawing.Size(100, 22)
        Me.adv_txFloodRefCharge.TabIndex = 59
        'Label48
        Me.Label48.Location = New System.Drawing.Point(6, 501)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(336, 16)
        Me.Label48.TabIndex = 58
        Me.Label48.Text = "FLOOD CHARGE MAXIMUM (lbs)"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txTotalRefCharge
        Me.adv_txTotalRefCharge.Location = New System.Drawing.Point(348, 472)
        Me.adv_txTotalRefCharge.Name = "adv_txTotalRefCharge"
        Me.adv_txTotalRefCharge.Size = New System.Drawing.Size(100, 22)
        Me.adv_txTotalRefCharge.TabIndex = 57
        'Label50
        Me.Label50.Location = New System.Drawing.Point(6, 475)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(336, 16)
        Me.Label50.TabIndex = 56
        Me.Label50.Text = "TOTAL REFRIGERANT CHARGE (lbs)"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txCoilRefCharge
        Me.adv_txCoilRefCharge.Location = New System.Drawing.Point(348, 446)
        Me.adv_txCoilRefCharge.Name = "adv_txCoilRefCharge"
        Me.adv_txCoilRefCharge.Size = New System.Drawing.Size(100, 22)
        Me.adv_txCoilRefCharge.TabIndex = 55
        'Label52
        Me.Label52.Location = New System.Drawing.Point(6, 449)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(336, 16)
        Me.Label52.TabIndex = 54
        Me.Label52.Text = "COIL REFRIG CHARGE (Less Hdrs)(lbs)"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txOutConnHG
        Me.adv_txOutConnHG.Location = New System.Drawing.Point(348, 420)
        Me.adv_txOutConnHG.Name = "adv_txOutConnHG"
        Me.adv_txOutConnHG.Size = New System.Drawing.Size(100, 22)
        Me.adv_txOutConnHG.TabIndex = 53
        'Label55
        Me.Label55.Location = New System.Drawing.Point(6, 423)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(336, 16)
        Me.Label55.TabIndex = 52
        Me.Label55.Text = "Connection: Hot Gas Line"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txOutConnDL
        Me.adv_txOutConnDL.Location = New System.Drawing.Point(348, 394)
        Me.adv_txOutConnDL.Name = "adv_txOutConnDL"
        Me.adv_txOutConnDL.Size = New System.Drawing.Size(100, 22)
        Me.adv_txOutConnDL.TabIndex = 51
        'Label61
        Me.Label61.Location = New System.Drawing.Point(6, 397)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(336, 16)
        Me.Label61.TabIndex = 50
        Me.Label61.Text = "Connection: Drain Line"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txOutConnLL
        Me.adv_txOutConnLL.Location = New System.Drawing.Point(348, 368)
        Me.adv_txOutConnLL.Name = "adv_txOutConnLL"
        Me.adv_txOutConnLL.Size = New System.Drawing.Size(100, 22)
        Me.adv_txOutConnLL.TabIndex = 49
        'Label63
        Me.Label63.Location = New System.Drawing.Point(6, 371)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(336, 16)
        Me.Label63.TabIndex = 48
        Me.Label63.Text = "Connection: Liquid Line"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txQcoil
        Me.adv_txQcoil.Location = New System.Drawing.Point(348, 342)
        Me.adv_txQcoil.Name = "adv_txQcoil"
        Me.adv_txQcoil.Size = New System.Drawing.Size(100, 22)
        Me.adv_txQcoil.TabIndex = 47
        'Label71
        Me.Label71.Location = New System.Drawing.Point(6, 345)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(336, 16)
        Me.Label71.TabIndex = 46
        Me.Label71.Text = "Total Capacity of Entire Coil (includes subcooler)"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txDelPrCoil
        Me.adv_txDelPrCoil.Location = New System.Drawing.Point(348, 316)
        Me.adv_txDelPrCoil.Name = "adv_txDelPrCoil"
        Me.adv_txDelPrCoil.Size = New System.Drawing.Size(100, 22)
        Me.adv_txDelPrCoil.TabIndex = 45
        'Label62
        Me.Label62.Location = New System.Drawing.Point(6, 319)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(336, 16)
        Me.Label62.TabIndex = 44
        Me.Label62.Text = "Refrigerant Pressure Drop in Total Coil (ds+cond+sc)"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txAmtSubcooling
        Me.adv_txAmtSubcooling.Location = New System.Drawing.Point(348, 290)
        Me.adv_txAmtSubcooling.Name = "adv_txAmtSubcooling"
        Me.adv_txAmtSubcooling.Size = New System.Drawing.Size(100, 22)
        Me.adv_txAmtSubcooling.TabIndex = 41
        'Label70
        Me.Label70.Location = New System.Drawing.Point(6, 293)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(336, 16)
        Me.Label70.TabIndex = 40
        Me.Label70.Text = "Actual Subcooling"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txTrq10
        Me.adv_txTrq10.Location = New System.Drawing.Point(348, 264)
        Me.adv_txTrq10.Name = "adv_txTrq10"
        Me.adv_txTrq10.Size = New System.Drawing.Size(100, 22)
        Me.adv_txTrq10.TabIndex = 37
        'Label72
        Me.Label72.Location = New System.Drawing.Point(6, 267)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(336, 16)
        Me.Label72.TabIndex = 36
        Me.Label72.Text = "Liquid Temperature Leaving Subcooler"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txDelPrsc
        Me.adv_txDelPrsc.Location = New System.Drawing.Point(348, 238)
        Me.adv_txDelPrsc.Name = "adv_txDelPrsc"
        Me.adv_txDelPrsc.Size = New System.Drawing.Size(100, 22)
        Me.adv_txDelPrsc.TabIndex = 33
        'Label51
        Me.Label51.Location = New System.Drawing.Point(6, 241)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(336, 16)
        Me.Label51.TabIndex = 32
        Me.Label51.Text = "Subcooler Refrigerant Pressure Drop"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txNcsc
        Me.adv_txNcsc.Location = New System.Drawing.Point(348, 212)
        Me.adv_txNcsc.Name = "adv_txNcsc"
        Me.adv_txNcsc.Size = New System.Drawing.Size(100, 22)
        Me.adv_txNcsc.TabIndex = 29
        'Label54
        Me.Label54.Location = New System.Drawing.Point(6, 215)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(336, 16)
        Me.Label54.TabIndex = 28
        Me.Label54.Text = "Number of Subcooler circuits"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txQsub
        Me.adv_txQsub.Location = New System.Drawing.Point(348, 186)
        Me.adv_txQsub.Name = "adv_txQsub"
        Me.adv_txQsub.Size = New System.Drawing.Size(100, 22)
        Me.adv_txQsub.TabIndex = 25
        'Label58
        Me.Label58.Location = New System.Drawing.Point(6, 189)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(336, 16)
        Me.Label58.TabIndex = 24
        Me.Label58.Text = "Total Subcooler Capacity"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txNtsc
        Me.adv_txNtsc.Location = New System.Drawing.Point(348, 160)
        Me.adv_txNtsc.Name = "adv_txNtsc"
        Me.adv_txNtsc.Size = New System.Drawing.Size(100, 22)
        Me.adv_txNtsc.TabIndex = 21
        'Label43
        Me.Label43.Location = New System.Drawing.Point(6, 163)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(336, 16)
        Me.Label43.TabIndex = 20
        Me.Label43.Text = "Total number of subcooler tubes"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txGLIDEi
        Me.adv_txGLIDEi.Location = New System.Drawing.Point(348, 134)
        Me.adv_txGLIDEi.Name = "adv_txGLIDEi"
        Me.adv_txGLIDEi.Size = New System.Drawing.Size(100, 22)
        Me.adv_txGLIDEi.TabIndex = 17
        'Label46
        Me.Label46.Location = New System.Drawing.Point(6, 137)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(336, 16)
        Me.Label46.TabIndex = 16
        Me.Label46.Text = "Glide"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txrQdsQcds
        Me.adv_txrQdsQcds.Location = New System.Drawing.Point(348, 108)
        Me.adv_txrQdsQcds.Name = "adv_txrQdsQcds"
        Me.adv_txrQdsQcds.Size = New System.Drawing.Size(100, 22)
        Me.adv_txrQdsQcds.TabIndex = 13
        'Label49
        Me.Label49.Location = New System.Drawing.Point(6, 111)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(336, 16)
        Me.Label49.TabIndex = 12
        Me.Label49.Text = "% Capacity from Desuperheater (Qds/Qcds)"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txQcds
        Me.adv_txQcds.Location = New System.Drawing.Point(348, 82)
        Me.adv_txQcds.Name = "adv_txQcds"
        Me.adv_txQcds.Size = New System.Drawing.Size(100, 22)
        Me.adv_txQcds.TabIndex = 9
        'Label38
        Me.Label38.Location = New System.Drawing.Point(6, 85)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(336, 16)
        Me.Label38.TabIndex = 8
        Me.Label38.Text = "Heat Transfer Capacity (Condenser + Desuperheater)"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txPrq20
        Me.adv_txPrq20.Location = New System.Drawing.Point(348, 56)
        Me.adv_txPrq20.Name = "adv_txPrq20"
        Me.adv_txPrq20.Size = New System.Drawing.Size(100, 22)
        Me.adv_txPrq20.TabIndex = 5
        'Label35
        Me.Label35.Location = New System.Drawing.Point(6, 59)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(336, 16)
        Me.Label35.TabIndex = 4
        Me.Label35.Text = "Liquid Sat Pressure Leaving Condenser"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.TopRight
        'adv_txTrq20
        Me.adv_txTrq20.Location = New System.Drawing.Point(348, 30)
        Me.adv_txTrq20.Name = "adv_txTrq20"
        Me.adv_txTrq20.Size = New System.Drawing.Size(100, 22)
        Me.adv_txTrq20.TabIndex = 1
        'Label10
        Me.Label10.Location = New System.Drawing.Point(6, 33)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(336, 16)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Saturated Liquid Temp Leaving Cond."
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        'GroupBox5
        Me.GroupBox5.Controls.Add(Me.lstValidOptions)
        Me.GroupBox5.Location = New System.Drawing.Point(7, 7)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(200, 310)
        Me.GroupBox5.TabIndex = 0
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Valid Options"
        'lstValidOptions
        Me.lstValidOptions.BackColor = System.Drawing.SystemColors.Window
        Me.lstValidOptions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstValidOptions.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstValidOptions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstValidOptions.ItemHeight = 14
        Me.lstValidOptions.Location = New System.Drawing.Point(10, 21)
        Me.lstValidOptions.Name = "lstValidOptions"
        Me.lstValidOptions.Size = New System.Drawing.Size(176, 270)
        Me.lstValidOptions.TabIndex = 12
        'TabSelection
        Me.TabSelection.Controls.Add(Me.GroupBox9)
        Me.TabSelection.Controls.Add(Me.GroupBox6)
        Me.TabSelection.Location = New System.Drawing.Point(4, 25)
        Me.TabSelection.Name = "TabSelection"
        Me.TabSelection.Size = New System.Drawing.Size(999, 623)
        Me.TabSelection.TabIndex = 3
        Me.TabSelection.Text = "Advanced"
        Me.TabSelection.UseVisualStyleBackColor = True
        'GroupBox9
        Me.GroupBox9.Controls.Add(Me.sel_lvHGConnections2)
        Me.GroupBox9.Controls.Add(Me.sel_lvHGConnections)
        Me.GroupBox9.Controls.Add(Me.sel_lbCoil2)
        Me.GroupBox9.Controls.Add(Me.sel_lbCoil1)
        Me.GroupBox9.Location = New System.Drawing.Point(672, 14)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(291, 278)
        Me.GroupBox9.TabIndex = 5
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Valid HG Connections (Size, FPM & DelT)"
        'sel_lvHGConnections2
        Me.sel_lvHGConnections2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.sel_lvHGConnections2.HideSelection = False
        Me.sel_lvHGConnections2.Location = New System.Drawing.Point(9, 172)
        Me.sel_lvHGConnections2.Name = "sel_lvHGConnections2"
        Me.sel_lvHGConnections2.Size = New System.Drawing.Size(267, 97)
        Me.sel_lvHGConnections2.TabIndex = 7
        Me.sel_lvHGConnections2.UseCompatibleStateImageBehavior = False
        Me.sel_lvHGConnections2.View = System.Windows.Forms.View.Details
        'ColumnHeader1
        Me.ColumnHeader1.Text = "Size"
        'ColumnHeader2
        Me.ColumnHeader2.Text = "FPM"
        'ColumnHeader3
        Me.ColumnHeader3.Text = "DelT"
        'sel_lvHGConnections
        Me.sel_lvHGConnections.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Size, Me.FPM, Me.DelT})
        Me.sel_lvHGConnections.HideSelection = False
        Me.sel_lvHGConnections.Location = New System.Drawing.Point(9, 45)
        Me.sel_lvHGConnections.Name = "sel_lvHGConnections"
        Me.sel_lvHGConnections.Size = New System.Drawing.Size(267, 97)
        Me.sel_lvHGConnections.TabIndex = 6
        Me.sel_lvHGConnections.UseCompatibleStateImageBehavior = False
        Me.sel_lvHGConnections.View = System.Windows.Forms.View.Details
        'Size
        Me.Size.Text = "Size"
        'FPM
        Me.FPM.Text = "FPM"
        'DelT
        Me.DelT.Text = "DelT"
        'sel_lbCoil2
        Me.sel_lbCoil2.Location = New System.Drawing.Point(6, 155)
        Me.sel_lbCoil2.Name = "sel_lbCoil2"
        Me.sel_lbCoil2.Size = New System.Drawing.Size(276, 16)
        Me.sel_lbCoil2.TabIndex = 7
        Me.sel_lbCoil2.Text = "Coil #2"
        'sel_lbCoil1
        Me.sel_lbCoil1.Location = New System.Drawing.Point(6, 22)
        Me.sel_lbCoil1.Name = "sel_lbCoil1"
        Me.sel_lbCoil1.Size = New System.Drawing.Size(276, 16)
        Me.sel_lbCoil1.TabIndex = 5
        Me.sel_lbCoil1.Text = "Coil #1"
        'GroupBox6
        Me.GroupBox6.Controls.Add(Me.sel_lbColumn1)
        Me.GroupBox6.Controls.Add(Me.sel_Panel2)
        Me.GroupBox6.Controls.Add(Me.sel_txLiqTempSc)
        Me.GroupBox6.Controls.Add(Me.Label79)
        Me.GroupBox6.Controls.Add(Me.sel_txFloodCharge)
        Me.GroupBox6.Controls.Add(Me.Label11)
        Me.GroupBox6.Controls.Add(Me.sel_txTotalCharge)
        Me.GroupBox6.Controls.Add(Me.Label12)
        Me.GroupBox6.Controls.Add(Me.sel_txCoilCharge)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.sel_txConnHG)
        Me.GroupBox6.Controls.Add(Me.Label22)
        Me.GroupBox6.Controls.Add(Me.sel_txConnLL)
        Me.GroupBox6.Controls.Add(Me.Label27)
        Me.GroupBox6.Controls.Add(Me.sel_txFlowRate)
        Me.GroupBox6.Controls.Add(Me.Label34)
        Me.GroupBox6.Controls.Add(Me.sel_txActualSubcooling)
        Me.GroupBox6.Controls.Add(Me.Label37)
        Me.GroupBox6.Controls.Add(Me.sel_txScCircuits)
        Me.GroupBox6.Controls.Add(Me.Label39)
        Me.GroupBox6.Controls.Add(Me.sel_txScTubes)
        Me.GroupBox6.Controls.Add(Me.Label44)
        Me.GroupBox6.Controls.Add(Me.sel_txGlide)
        Me.GroupBox6.Controls.Add(Me.Label56)
        Me.GroupBox6.Controls.Add(Me.sel_txSatLiqTemp)
        Me.GroupBox6.Controls.Add(Me.Label59)
        Me.GroupBox6.Controls.Add(Me.sel_txRPD)
        Me.GroupBox6.Controls.Add(Me.Label60)
        Me.GroupBox6.Controls.Add(Me.sel_txAPD)
        Me.GroupBox6.Controls.Add(Me.Label68)
        Me.GroupBox6.Controls.Add(Me.sel_txHeatRejection)
        Me.GroupBox6.Controls.Add(Me.Label73)
        Me.GroupBox6.Controls.Add(Me.sel_txLDB)
        Me.GroupBox6.Controls.Add(Me.Label74)
        Me.GroupBox6.Controls.Add(Me.sel_txStandardCFM)
        Me.GroupBox6.Controls.Add(Me.Label75)
        Me.GroupBox6.Controls.Add(Me.sel_txNumCircuits)
        Me.GroupBox6.Controls.Add(Me.Label76)
        Me.GroupBox6.Controls.Add(Me.sel_txFpi)
        Me.GroupBox6.Controls.Add(Me.Label77)
        Me.GroupBox6.Controls.Add(Me.sel_txRows)
        Me.GroupBox6.Controls.Add(Me.Label78)
        Me.GroupBox6.Location = New System.Drawing.Point(17, 14)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(619, 556)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Additional Selection Outputs"
        'sel_lbColumn1
        Me.sel_lbColumn1.Location = New System.Drawing.Point(348, 15)
        Me.sel_lbColumn1.Name = "sel_lbColumn1"
        Me.sel_lbColumn1.Size = New System.Drawing.Size(100, 13)
        Me.sel_lbColumn1.TabIndex = 83
        Me.sel_lbColumn1.Text = "Coil #1"
        Me.sel_lbColumn1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'sel_Panel2
        Me.sel_Panel2.Controls.Add(Me.Label57)
        Me.sel_Panel2.Controls.Add(Me.sel_txLiqTempSc2)
        Me.sel_Panel2.Controls.Add(Me.sel_txRows2)
        Me.sel_Panel2.Controls.Add(Me.sel_txFpi2)
        Me.sel_Panel2.Controls.Add(Me.sel_txNumCircuits2)
        Me.sel_Panel2.Controls.Add(Me.sel_txFloodCharge2)
        Me.sel_Panel2.Controls.Add(Me.sel_txStandardCFM2)
        Me.sel_Panel2.Controls.Add(Me.sel_txLDB2)
        Me.sel_Panel2.Controls.Add(Me.sel_txTotalCharge2)
        Me.sel_Panel2.Controls.Add(Me.sel_txHeatRejection2)
        Me.sel_Panel2.Controls.Add(Me.sel_txAPD2)
        Me.sel_Panel2.Controls.Add(Me.sel_txCoilCharge2)
        Me.sel_Panel2.Controls.Add(Me.sel_txRPD2)
        Me.sel_Panel2.Controls.Add(Me.sel_txSatLiqTemp2)
        Me.sel_Panel2.Controls.Add(Me.sel_txConnHG2)
        Me.sel_Panel2.Controls.Add(Me.sel_txGlide2)
        Me.sel_Panel2.Controls.Add(Me.sel_txScTubes2)
        Me.sel_Panel2.Controls.Add(Me.sel_txConnLL2)
        Me.sel_Panel2.Controls.Add(Me.sel_txScCircuits2)
        Me.sel_Panel2.Controls.Add(Me.sel_txActualSubcooling2)
        Me.sel_Panel2.Controls.Add(Me.sel_txFlowRate2)
        Me.sel_Panel2.Location = New System.Drawing.Point(454, 11)
        Me.sel_Panel2.Name = "sel_Panel2"
        Me.sel_Panel2.Size = New System.Drawing.Size(132, 536)
        Me.sel_Panel2.TabIndex = 82
        'Label57
        Me.Label57.Location = New System.Drawing.Point(12, 4)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(100, 13)
        Me.Label57.TabIndex = 84
        Me.Label57.Text = "Coil #2"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.TopCenter
        'sel_txLiqTempSc2
        Me.sel_txLiqTempSc2.Location = New System.Drawing.Point(12, 281)
        Me.sel_txLiqTempSc2.Name = "sel_txLiqTempSc2"
        Me.sel_txLiqTempSc2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txLiqTempSc2.TabIndex = 81
        'sel_txRows2
        Me.sel_txRows2.Location = New System.Drawing.Point(12, 21)
        Me.sel_txRows2.Name = "sel_txRows2"
        Me.sel_txRows2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txRows2.TabIndex = 60
        'sel_txFpi2
        Me.sel_txFpi2.Location = New System.Drawing.Point(12, 47)
        Me.sel_txFpi2.Name = "sel_txFpi2"
        Me.sel_txFpi2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txFpi2.TabIndex = 61
        'sel_txNumCircuits2
        Me.sel_txNumCircuits2.Location = New System.Drawing.Point(12, 73)
        Me.sel_txNumCircuits2.Name = "sel_txNumCircuits2"
        Me.sel_txNumCircuits2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txNumCircuits2.TabIndex = 62
        'sel_txFloodCharge2
        Me.sel_txFloodCharge2.Location = New System.Drawing.Point(12, 515)
        Me.sel_txFloodCharge2.Name = "sel_txFloodCharge2"
        Me.sel_txFloodCharge2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txFloodCharge2.TabIndex = 78
        'sel_txStandardCFM2
        Me.sel_txStandardCFM2.Location = New System.Drawing.Point(12, 99)
        Me.sel_txStandardCFM2.Name = "sel_txStandardCFM2"
        Me.sel_txStandardCFM2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txStandardCFM2.TabIndex = 63
        'sel_txLDB2
        Me.sel_txLDB2.Location = New System.Drawing.Point(12, 125)
        Me.sel_txLDB2.Name = "sel_txLDB2"
        Me.sel_txLDB2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txLDB2.TabIndex = 64
        'sel_txTotalCharge2
        Me.sel_txTotalCharge2.Location = New System.Drawing.Point(12, 489)
        Me.sel_txTotalCharge2.Name = "sel_txTotalCharge2"
        Me.sel_txTotalCharge2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txTotalCharge2.TabIndex = 77
        'sel_txHeatRejection2
        Me.sel_txHeatRejection2.Location = New System.Drawing.Point(12, 151)
        Me.sel_txHeatRejection2.Name = "sel_txHeatRejection2"
        Me.sel_txHeatRejection2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txHeatRejection2.TabIndex = 65
        'sel_txAPD2
        Me.sel_txAPD2.Location = New System.Drawing.Point(12, 177)
        Me.sel_txAPD2.Name = "sel_txAPD2"
        Me.sel_txAPD2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txAPD2.TabIndex = 66
        'sel_txCoilCharge2
        Me.sel_txCoilCharge2.Location = New System.Drawing.Point(12, 463)
        Me.sel_txCoilCharge2.Name = "sel_txCoilCharge2"
        Me.sel_txCoilCharge2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txCoilCharge2.TabIndex = 76
        'sel_txRPD2
        Me.sel_txRPD2.Location = New System.Drawing.Point(12, 203)
        Me.sel_txRPD2.Name = "sel_txRPD2"
        Me.sel_txRPD2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txRPD2.TabIndex = 67
        'sel_txSatLiqTemp2
        Me.sel_txSatLiqTemp2.Location = New System.Drawing.Point(12, 229)
        Me.sel_txSatLiqTemp2.Name = "sel_txSatLiqTemp2"
        Me.sel_txSatLiqTemp2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txSatLiqTemp2.TabIndex = 68
        'sel_txConnHG2
        Me.sel_txConnHG2.Location = New System.Drawing.Point(12, 437)
        Me.sel_txConnHG2.Name = "sel_txConnHG2"
        Me.sel_txConnHG2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txConnHG2.TabIndex = 75
        'sel_txGlide2
        Me.sel_txGlide2.Location = New System.Drawing.Point(12, 255)
        Me.sel_txGlide2.Name = "sel_txGlide2"
        Me.sel_txGlide2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txGlide2.TabIndex = 69
        'sel_txScTubes2
        Me.sel_txScTubes2.Location = New System.Drawing.Point(12, 307)
        Me.sel_txScTubes2.Name = "sel_txScTubes2"
        Me.sel_txScTubes2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txScTubes2.TabIndex = 70
        'sel_txConnLL2
        Me.sel_txConnLL2.Location = New System.Drawing.Point(12, 411)
        Me.sel_txConnLL2.Name = "sel_txConnLL2"
    End Sub
End Class
