Partial Class MainFrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.sel_txConnLL2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txConnLL2.TabIndex = 74
        '
        'sel_txScCircuits2
        '
        Me.sel_txScCircuits2.Location = New System.Drawing.Point(12, 333)
        Me.sel_txScCircuits2.Name = "sel_txScCircuits2"
        Me.sel_txScCircuits2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txScCircuits2.TabIndex = 71
        '
        'sel_txActualSubcooling2
        '
        Me.sel_txActualSubcooling2.Location = New System.Drawing.Point(12, 359)
        Me.sel_txActualSubcooling2.Name = "sel_txActualSubcooling2"
        Me.sel_txActualSubcooling2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txActualSubcooling2.TabIndex = 72
        '
        'sel_txFlowRate2
        '
        Me.sel_txFlowRate2.Location = New System.Drawing.Point(12, 385)
        Me.sel_txFlowRate2.Name = "sel_txFlowRate2"
        Me.sel_txFlowRate2.Size = New System.Drawing.Size(100, 22)
        Me.sel_txFlowRate2.TabIndex = 73
        '
        'sel_txLiqTempSc
        '
        Me.sel_txLiqTempSc.Location = New System.Drawing.Point(348, 292)
        Me.sel_txLiqTempSc.Name = "sel_txLiqTempSc"
        Me.sel_txLiqTempSc.Size = New System.Drawing.Size(100, 22)
        Me.sel_txLiqTempSc.TabIndex = 80
        '
        'Label79
        '
        Me.Label79.Location = New System.Drawing.Point(6, 295)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(336, 16)
        Me.Label79.TabIndex = 79
        Me.Label79.Text = "Liquid Temperature Leaving Subcooler"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txFloodCharge
        '
        Me.sel_txFloodCharge.Location = New System.Drawing.Point(348, 526)
        Me.sel_txFloodCharge.Name = "sel_txFloodCharge"
        Me.sel_txFloodCharge.Size = New System.Drawing.Size(100, 22)
        Me.sel_txFloodCharge.TabIndex = 59
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(6, 529)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(336, 16)
        Me.Label11.TabIndex = 58
        Me.Label11.Text = "FLOOD CHARGE MAXIMUM (lbs)"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txTotalCharge
        '
        Me.sel_txTotalCharge.Location = New System.Drawing.Point(348, 500)
        Me.sel_txTotalCharge.Name = "sel_txTotalCharge"
        Me.sel_txTotalCharge.Size = New System.Drawing.Size(100, 22)
        Me.sel_txTotalCharge.TabIndex = 57
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(6, 503)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(336, 16)
        Me.Label12.TabIndex = 56
        Me.Label12.Text = "TOTAL REFRIGERANT CHARGE (lbs)"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txCoilCharge
        '
        Me.sel_txCoilCharge.Location = New System.Drawing.Point(348, 474)
        Me.sel_txCoilCharge.Name = "sel_txCoilCharge"
        Me.sel_txCoilCharge.Size = New System.Drawing.Size(100, 22)
        Me.sel_txCoilCharge.TabIndex = 55
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(6, 477)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(336, 16)
        Me.Label18.TabIndex = 54
        Me.Label18.Text = "COIL REFRIG CHARGE (Less Hdrs)(lbs)"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txConnHG
        '
        Me.sel_txConnHG.Location = New System.Drawing.Point(348, 448)
        Me.sel_txConnHG.Name = "sel_txConnHG"
        Me.sel_txConnHG.Size = New System.Drawing.Size(100, 22)
        Me.sel_txConnHG.TabIndex = 53
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(6, 451)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(336, 16)
        Me.Label22.TabIndex = 52
        Me.Label22.Text = "Connection: Hot Gas Line"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txConnLL
        '
        Me.sel_txConnLL.Location = New System.Drawing.Point(348, 422)
        Me.sel_txConnLL.Name = "sel_txConnLL"
        Me.sel_txConnLL.Size = New System.Drawing.Size(100, 22)
        Me.sel_txConnLL.TabIndex = 51
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(6, 425)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(336, 16)
        Me.Label27.TabIndex = 50
        Me.Label27.Text = "Connection: Liquid Line"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txFlowRate
        '
        Me.sel_txFlowRate.Location = New System.Drawing.Point(348, 396)
        Me.sel_txFlowRate.Name = "sel_txFlowRate"
        Me.sel_txFlowRate.Size = New System.Drawing.Size(100, 22)
        Me.sel_txFlowRate.TabIndex = 49
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(6, 399)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(336, 16)
        Me.Label34.TabIndex = 48
        Me.Label34.Text = "Refrigerant Flow Rate (lb/hr)"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txActualSubcooling
        '
        Me.sel_txActualSubcooling.Location = New System.Drawing.Point(348, 370)
        Me.sel_txActualSubcooling.Name = "sel_txActualSubcooling"
        Me.sel_txActualSubcooling.Size = New System.Drawing.Size(100, 22)
        Me.sel_txActualSubcooling.TabIndex = 47
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(6, 373)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(336, 16)
        Me.Label37.TabIndex = 46
        Me.Label37.Text = "Actual Subcooling (F)"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txScCircuits
        '
        Me.sel_txScCircuits.Location = New System.Drawing.Point(348, 344)
        Me.sel_txScCircuits.Name = "sel_txScCircuits"
        Me.sel_txScCircuits.Size = New System.Drawing.Size(100, 22)
        Me.sel_txScCircuits.TabIndex = 45
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(6, 347)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(336, 16)
        Me.Label39.TabIndex = 44
        Me.Label39.Text = "Subcooling Circuits"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txScTubes
        '
        Me.sel_txScTubes.Location = New System.Drawing.Point(348, 318)
        Me.sel_txScTubes.Name = "sel_txScTubes"
        Me.sel_txScTubes.Size = New System.Drawing.Size(100, 22)
        Me.sel_txScTubes.TabIndex = 41
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(6, 321)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(336, 16)
        Me.Label44.TabIndex = 40
        Me.Label44.Text = "Subcooling Tubes"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txGlide
        '
        Me.sel_txGlide.Location = New System.Drawing.Point(348, 266)
        Me.sel_txGlide.Name = "sel_txGlide"
        Me.sel_txGlide.Size = New System.Drawing.Size(100, 22)
        Me.sel_txGlide.TabIndex = 37
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(6, 269)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(336, 16)
        Me.Label56.TabIndex = 36
        Me.Label56.Text = "Glide"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txSatLiqTemp
        '
        Me.sel_txSatLiqTemp.Location = New System.Drawing.Point(348, 240)
        Me.sel_txSatLiqTemp.Name = "sel_txSatLiqTemp"
        Me.sel_txSatLiqTemp.Size = New System.Drawing.Size(100, 22)
        Me.sel_txSatLiqTemp.TabIndex = 33
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(6, 243)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(336, 16)
        Me.Label59.TabIndex = 32
        Me.Label59.Text = "Saturated Liquid Temp Leaving Condenser"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txRPD
        '
        Me.sel_txRPD.Location = New System.Drawing.Point(348, 214)
        Me.sel_txRPD.Name = "sel_txRPD"
        Me.sel_txRPD.Size = New System.Drawing.Size(100, 22)
        Me.sel_txRPD.TabIndex = 29
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(6, 217)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(336, 16)
        Me.Label60.TabIndex = 28
        Me.Label60.Text = "Refrigerant PD"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txAPD
        '
        Me.sel_txAPD.Location = New System.Drawing.Point(348, 188)
        Me.sel_txAPD.Name = "sel_txAPD"
        Me.sel_txAPD.Size = New System.Drawing.Size(100, 22)
        Me.sel_txAPD.TabIndex = 25
        '
        'Label68
        '
        Me.Label68.Location = New System.Drawing.Point(6, 191)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(336, 16)
        Me.Label68.TabIndex = 24
        Me.Label68.Text = "Air Side Pressure Drop"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txHeatRejection
        '
        Me.sel_txHeatRejection.Location = New System.Drawing.Point(348, 162)
        Me.sel_txHeatRejection.Name = "sel_txHeatRejection"
        Me.sel_txHeatRejection.Size = New System.Drawing.Size(100, 22)
        Me.sel_txHeatRejection.TabIndex = 21
        '
        'Label73
        '
        Me.Label73.Location = New System.Drawing.Point(6, 165)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(336, 16)
        Me.Label73.TabIndex = 20
        Me.Label73.Text = "Heat Rejection"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txLDB
        '
        Me.sel_txLDB.Location = New System.Drawing.Point(348, 136)
        Me.sel_txLDB.Name = "sel_txLDB"
        Me.sel_txLDB.Size = New System.Drawing.Size(100, 22)
        Me.sel_txLDB.TabIndex = 17
        '
        'Label74
        '
        Me.Label74.Location = New System.Drawing.Point(6, 139)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(336, 16)
        Me.Label74.TabIndex = 16
        Me.Label74.Text = "Leaving Dry Bulb Temp"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txStandardCFM
        '
        Me.sel_txStandardCFM.Location = New System.Drawing.Point(348, 110)
        Me.sel_txStandardCFM.Name = "sel_txStandardCFM"
        Me.sel_txStandardCFM.Size = New System.Drawing.Size(100, 22)
        Me.sel_txStandardCFM.TabIndex = 13
        '
        'Label75
        '
        Me.Label75.Location = New System.Drawing.Point(6, 113)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(336, 16)
        Me.Label75.TabIndex = 12
        Me.Label75.Text = "Standard CFM"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txNumCircuits
        '
        Me.sel_txNumCircuits.Location = New System.Drawing.Point(348, 84)
        Me.sel_txNumCircuits.Name = "sel_txNumCircuits"
        Me.sel_txNumCircuits.Size = New System.Drawing.Size(100, 22)
        Me.sel_txNumCircuits.TabIndex = 9
        '
        'Label76
        '
        Me.Label76.Location = New System.Drawing.Point(6, 87)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(336, 16)
        Me.Label76.TabIndex = 8
        Me.Label76.Text = "Num Circuits"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txFpi
        '
        Me.sel_txFpi.Location = New System.Drawing.Point(348, 58)
        Me.sel_txFpi.Name = "sel_txFpi"
        Me.sel_txFpi.Size = New System.Drawing.Size(100, 22)
        Me.sel_txFpi.TabIndex = 5
        '
        'Label77
        '
        Me.Label77.Location = New System.Drawing.Point(6, 61)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(336, 16)
        Me.Label77.TabIndex = 4
        Me.Label77.Text = "FPI"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'sel_txRows
        '
        Me.sel_txRows.Location = New System.Drawing.Point(348, 32)
        Me.sel_txRows.Name = "sel_txRows"
        Me.sel_txRows.Size = New System.Drawing.Size(100, 22)
        Me.sel_txRows.TabIndex = 1
        '
        'Label78
        '
        Me.Label78.Location = New System.Drawing.Point(6, 35)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(336, 16)
        Me.Label78.TabIndex = 0
        Me.Label78.Text = "Rows"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TabReclaim
        '
        Me.TabReclaim.Controls.Add(Me.GroupBox8)
        Me.TabReclaim.Controls.Add(Me.GroupBox7)
        Me.TabReclaim.Location = New System.Drawing.Point(4, 25)
        Me.TabReclaim.Name = "TabReclaim"
        Me.TabReclaim.Size = New System.Drawing.Size(999, 623)
        Me.TabReclaim.TabIndex = 4
        Me.TabReclaim.Text = "Advanced"
        Me.TabReclaim.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.rec_lvHGConnections2)
        Me.GroupBox8.Controls.Add(Me.rec_lbCoil2)
        Me.GroupBox8.Controls.Add(Me.rec_lvHGConnections)
        Me.GroupBox8.Controls.Add(Me.rec_lbCoil1)
        Me.GroupBox8.Location = New System.Drawing.Point(692, 12)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(291, 278)
        Me.GroupBox8.TabIndex = 4
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Valid HG Connections (Size, FPM & DelT)"
        '
        'rec_lvHGConnections2
        '
        Me.rec_lvHGConnections2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9})
        Me.rec_lvHGConnections2.HideSelection = False
        Me.rec_lvHGConnections2.Location = New System.Drawing.Point(9, 174)
        Me.rec_lvHGConnections2.Name = "rec_lvHGConnections2"
        Me.rec_lvHGConnections2.Size = New System.Drawing.Size(267, 97)
        Me.rec_lvHGConnections2.TabIndex = 8
        Me.rec_lvHGConnections2.UseCompatibleStateImageBehavior = False
        Me.rec_lvHGConnections2.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Size"
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "FPM"
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "DelT"
        '
        'rec_lbCoil2
        '
        Me.rec_lbCoil2.Location = New System.Drawing.Point(6, 155)
        Me.rec_lbCoil2.Name = "rec_lbCoil2"
        Me.rec_lbCoil2.Size = New System.Drawing.Size(276, 16)
        Me.rec_lbCoil2.TabIndex = 7
        Me.rec_lbCoil2.Text = "Coil #2"
        '
        'rec_lvHGConnections
        '
        Me.rec_lvHGConnections.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.rec_lvHGConnections.HideSelection = False
        Me.rec_lvHGConnections.Location = New System.Drawing.Point(9, 45)
        Me.rec_lvHGConnections.Name = "rec_lvHGConnections"
        Me.rec_lvHGConnections.Size = New System.Drawing.Size(267, 97)
        Me.rec_lvHGConnections.TabIndex = 7
        Me.rec_lvHGConnections.UseCompatibleStateImageBehavior = False
        Me.rec_lvHGConnections.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Size"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "FPM"
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "DelT"
        '
        'rec_lbCoil1
        '
        Me.rec_lbCoil1.Location = New System.Drawing.Point(6, 22)
        Me.rec_lbCoil1.Name = "rec_lbCoil1"
        Me.rec_lbCoil1.Size = New System.Drawing.Size(276, 16)
        Me.rec_lbCoil1.TabIndex = 5
        Me.rec_lbCoil1.Text = "Coil #1"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label86)
        Me.GroupBox7.Controls.Add(Me.rec_Panel2)
        Me.GroupBox7.Controls.Add(Me.rec_txTargetCondLoad)
        Me.GroupBox7.Controls.Add(Me.Label80)
        Me.GroupBox7.Controls.Add(Me.rec_txFloodCharge)
        Me.GroupBox7.Controls.Add(Me.Label81)
        Me.GroupBox7.Controls.Add(Me.rec_txTotalCharge)
        Me.GroupBox7.Controls.Add(Me.Label82)
        Me.GroupBox7.Controls.Add(Me.rec_txCoilCharge)
        Me.GroupBox7.Controls.Add(Me.Label83)
        Me.GroupBox7.Controls.Add(Me.rec_txConnHG)
        Me.GroupBox7.Controls.Add(Me.Label84)
        Me.GroupBox7.Controls.Add(Me.rec_txConnLL)
        Me.GroupBox7.Controls.Add(Me.Label85)
        Me.GroupBox7.Controls.Add(Me.rec_txTargetQual)
        Me.GroupBox7.Controls.Add(Me.Label87)
        Me.GroupBox7.Controls.Add(Me.rec_txTargetFlowRate)
        Me.GroupBox7.Controls.Add(Me.Label88)
        Me.GroupBox7.Controls.Add(Me.rec_txTargetTHR)
        Me.GroupBox7.Controls.Add(Me.Label89)
        Me.GroupBox7.Controls.Add(Me.rec_txGlide)
        Me.GroupBox7.Controls.Add(Me.Label90)
        Me.GroupBox7.Controls.Add(Me.rec_txRefTempLvg)
        Me.GroupBox7.Controls.Add(Me.Label91)
        Me.GroupBox7.Controls.Add(Me.rec_txRPD)
        Me.GroupBox7.Controls.Add(Me.Label92)
        Me.GroupBox7.Controls.Add(Me.rec_txAPD)
        Me.GroupBox7.Controls.Add(Me.Label93)
        Me.GroupBox7.Controls.Add(Me.rec_txHeatRejection)
        Me.GroupBox7.Controls.Add(Me.Label94)
        Me.GroupBox7.Controls.Add(Me.rec_txLDB)
        Me.GroupBox7.Controls.Add(Me.Label95)
        Me.GroupBox7.Controls.Add(Me.rec_txStandardCFM)
        Me.GroupBox7.Controls.Add(Me.Label96)
        Me.GroupBox7.Controls.Add(Me.rec_txNumCircuits)
        Me.GroupBox7.Controls.Add(Me.Label97)
        Me.GroupBox7.Controls.Add(Me.rec_txFpi)
        Me.GroupBox7.Controls.Add(Me.Label98)
        Me.GroupBox7.Controls.Add(Me.rec_txRows)
        Me.GroupBox7.Controls.Add(Me.Label99)
        Me.GroupBox7.Location = New System.Drawing.Point(14, 12)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(659, 540)
        Me.GroupBox7.TabIndex = 3
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Additional Reclaim Outputs"
        '
        'Label86
        '
        Me.Label86.Location = New System.Drawing.Point(348, 18)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(100, 13)
        Me.Label86.TabIndex = 85
        Me.Label86.Text = "Coil #1"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'rec_Panel2
        '
        Me.rec_Panel2.Controls.Add(Me.rec_txRows2)
        Me.rec_Panel2.Controls.Add(Me.Label64)
        Me.rec_Panel2.Controls.Add(Me.rec_txTargetCondLoad2)
        Me.rec_Panel2.Controls.Add(Me.rec_txFpi2)
        Me.rec_Panel2.Controls.Add(Me.rec_txNumCircuits2)
        Me.rec_Panel2.Controls.Add(Me.rec_txStandardCFM2)
        Me.rec_Panel2.Controls.Add(Me.rec_txFloodCharge2)
        Me.rec_Panel2.Controls.Add(Me.rec_txLDB2)
        Me.rec_Panel2.Controls.Add(Me.rec_txHeatRejection2)
        Me.rec_Panel2.Controls.Add(Me.rec_txTotalCharge2)
        Me.rec_Panel2.Controls.Add(Me.rec_txAPD2)
        Me.rec_Panel2.Controls.Add(Me.rec_txRPD2)
        Me.rec_Panel2.Controls.Add(Me.rec_txCoilCharge2)
        Me.rec_Panel2.Controls.Add(Me.rec_txRefTempLvg2)
        Me.rec_Panel2.Controls.Add(Me.rec_txGlide2)
        Me.rec_Panel2.Controls.Add(Me.rec_txConnHG2)
        Me.rec_Panel2.Controls.Add(Me.rec_txTargetTHR2)
        Me.rec_Panel2.Controls.Add(Me.rec_txTargetFlowRate2)
        Me.rec_Panel2.Controls.Add(Me.rec_txConnLL2)
        Me.rec_Panel2.Controls.Add(Me.rec_txTargetQual2)
        Me.rec_Panel2.Location = New System.Drawing.Point(460, 10)
        Me.rec_Panel2.Name = "rec_Panel2"
        Me.rec_Panel2.Size = New System.Drawing.Size(131, 524)
        Me.rec_Panel2.TabIndex = 82
        '
        'rec_txRows2
        '
        Me.rec_txRows2.Location = New System.Drawing.Point(12, 26)
        Me.rec_txRows2.Name = "rec_txRows2"
        Me.rec_txRows2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txRows2.TabIndex = 60
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(12, 10)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(100, 13)
        Me.Label64.TabIndex = 86
        Me.Label64.Text = "Coil #2"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'rec_txTargetCondLoad2
        '
        Me.rec_txTargetCondLoad2.Location = New System.Drawing.Point(12, 286)
        Me.rec_txTargetCondLoad2.Name = "rec_txTargetCondLoad2"
        Me.rec_txTargetCondLoad2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txTargetCondLoad2.TabIndex = 81
        '
        'rec_txFpi2
        '
        Me.rec_txFpi2.Location = New System.Drawing.Point(12, 52)
        Me.rec_txFpi2.Name = "rec_txFpi2"
        Me.rec_txFpi2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txFpi2.TabIndex = 61
        '
        'rec_txNumCircuits2
        '
        Me.rec_txNumCircuits2.Location = New System.Drawing.Point(12, 78)
        Me.rec_txNumCircuits2.Name = "rec_txNumCircuits2"
        Me.rec_txNumCircuits2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txNumCircuits2.TabIndex = 62
        '
        'rec_txStandardCFM2
        '
        Me.rec_txStandardCFM2.Location = New System.Drawing.Point(12, 104)
        Me.rec_txStandardCFM2.Name = "rec_txStandardCFM2"
        Me.rec_txStandardCFM2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txStandardCFM2.TabIndex = 63
        '
        'rec_txFloodCharge2
        '
        Me.rec_txFloodCharge2.Location = New System.Drawing.Point(12, 500)
        Me.rec_txFloodCharge2.Name = "rec_txFloodCharge2"
        Me.rec_txFloodCharge2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txFloodCharge2.TabIndex = 78
        '
        'rec_txLDB2
        '
        Me.rec_txLDB2.Location = New System.Drawing.Point(12, 130)
        Me.rec_txLDB2.Name = "rec_txLDB2"
        Me.rec_txLDB2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txLDB2.TabIndex = 64
        '
        'rec_txHeatRejection2
        '
        Me.rec_txHeatRejection2.Location = New System.Drawing.Point(12, 156)
        Me.rec_txHeatRejection2.Name = "rec_txHeatRejection2"
        Me.rec_txHeatRejection2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txHeatRejection2.TabIndex = 65
        '
        'rec_txTotalCharge2
        '
        Me.rec_txTotalCharge2.Location = New System.Drawing.Point(12, 474)
        Me.rec_txTotalCharge2.Name = "rec_txTotalCharge2"
        Me.rec_txTotalCharge2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txTotalCharge2.TabIndex = 77
        '
        'rec_txAPD2
        '
        Me.rec_txAPD2.Location = New System.Drawing.Point(12, 182)
        Me.rec_txAPD2.Name = "rec_txAPD2"
        Me.rec_txAPD2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txAPD2.TabIndex = 66
        '
        'rec_txRPD2
        '
        Me.rec_txRPD2.Location = New System.Drawing.Point(12, 208)
        Me.rec_txRPD2.Name = "rec_txRPD2"
        Me.rec_txRPD2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txRPD2.TabIndex = 67
        '
        'rec_txCoilCharge2
        '
        Me.rec_txCoilCharge2.Location = New System.Drawing.Point(12, 448)
        Me.rec_txCoilCharge2.Name = "rec_txCoilCharge2"
        Me.rec_txCoilCharge2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txCoilCharge2.TabIndex = 76
        '
        'rec_txRefTempLvg2
        '
        Me.rec_txRefTempLvg2.Location = New System.Drawing.Point(12, 234)
        Me.rec_txRefTempLvg2.Name = "rec_txRefTempLvg2"
        Me.rec_txRefTempLvg2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txRefTempLvg2.TabIndex = 68
        '
        'rec_txGlide2
        '
        Me.rec_txGlide2.Location = New System.Drawing.Point(12, 260)
        Me.rec_txGlide2.Name = "rec_txGlide2"
        Me.rec_txGlide2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txGlide2.TabIndex = 69
        '
        'rec_txConnHG2
        '
        Me.rec_txConnHG2.Location = New System.Drawing.Point(12, 422)
        Me.rec_txConnHG2.Name = "rec_txConnHG2"
        Me.rec_txConnHG2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txConnHG2.TabIndex = 75
        '
        'rec_txTargetTHR2
        '
        Me.rec_txTargetTHR2.Location = New System.Drawing.Point(12, 312)
        Me.rec_txTargetTHR2.Name = "rec_txTargetTHR2"
        Me.rec_txTargetTHR2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txTargetTHR2.TabIndex = 70
        '
        'rec_txTargetFlowRate2
        '
        Me.rec_txTargetFlowRate2.Location = New System.Drawing.Point(12, 338)
        Me.rec_txTargetFlowRate2.Name = "rec_txTargetFlowRate2"
        Me.rec_txTargetFlowRate2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txTargetFlowRate2.TabIndex = 71
        '
        'rec_txConnLL2
        '
        Me.rec_txConnLL2.Location = New System.Drawing.Point(12, 396)
        Me.rec_txConnLL2.Name = "rec_txConnLL2"
        Me.rec_txConnLL2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txConnLL2.TabIndex = 74
        '
        'rec_txTargetQual2
        '
        Me.rec_txTargetQual2.Location = New System.Drawing.Point(12, 364)
        Me.rec_txTargetQual2.Name = "rec_txTargetQual2"
        Me.rec_txTargetQual2.Size = New System.Drawing.Size(100, 22)
        Me.rec_txTargetQual2.TabIndex = 72
        '
        'rec_txTargetCondLoad
        '
        Me.rec_txTargetCondLoad.Location = New System.Drawing.Point(348, 296)
        Me.rec_txTargetCondLoad.Name = "rec_txTargetCondLoad"
        Me.rec_txTargetCondLoad.Size = New System.Drawing.Size(100, 22)
        Me.rec_txTargetCondLoad.TabIndex = 80
        '
        'Label80
        '
        Me.Label80.Location = New System.Drawing.Point(6, 299)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(336, 16)
        Me.Label80.TabIndex = 79
        Me.Label80.Text = "Target % Condensing Load"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txFloodCharge
        '
        Me.rec_txFloodCharge.Location = New System.Drawing.Point(348, 510)
        Me.rec_txFloodCharge.Name = "rec_txFloodCharge"
        Me.rec_txFloodCharge.Size = New System.Drawing.Size(100, 22)
        Me.rec_txFloodCharge.TabIndex = 59
        '
        'Label81
        '
        Me.Label81.Location = New System.Drawing.Point(6, 513)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(336, 16)
        Me.Label81.TabIndex = 58
        Me.Label81.Text = "FLOOD CHARGE MAXIMUM (lbs)"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txTotalCharge
        '
        Me.rec_txTotalCharge.Location = New System.Drawing.Point(348, 484)
        Me.rec_txTotalCharge.Name = "rec_txTotalCharge"
        Me.rec_txTotalCharge.Size = New System.Drawing.Size(100, 22)
        Me.rec_txTotalCharge.TabIndex = 57
        '
        'Label82
        '
        Me.Label82.Location = New System.Drawing.Point(6, 487)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(336, 16)
        Me.Label82.TabIndex = 56
        Me.Label82.Text = "TOTAL REFRIGERANT CHARGE (lbs)"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txCoilCharge
        '
        Me.rec_txCoilCharge.Location = New System.Drawing.Point(348, 458)
        Me.rec_txCoilCharge.Name = "rec_txCoilCharge"
        Me.rec_txCoilCharge.Size = New System.Drawing.Size(100, 22)
        Me.rec_txCoilCharge.TabIndex = 55
        '
        'Label83
        '
        Me.Label83.Location = New System.Drawing.Point(6, 461)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(336, 16)
        Me.Label83.TabIndex = 54
        Me.Label83.Text = "COIL REFRIG CHARGE (Less Hdrs)(lbs)"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txConnHG
        '
        Me.rec_txConnHG.Location = New System.Drawing.Point(348, 432)
        Me.rec_txConnHG.Name = "rec_txConnHG"
        Me.rec_txConnHG.Size = New System.Drawing.Size(100, 22)
        Me.rec_txConnHG.TabIndex = 53
        '
        'Label84
        '
        Me.Label84.Location = New System.Drawing.Point(6, 435)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(336, 16)
        Me.Label84.TabIndex = 52
        Me.Label84.Text = "Connection: Entering Hot Gas Line"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txConnLL
        '
        Me.rec_txConnLL.Location = New System.Drawing.Point(348, 406)
        Me.rec_txConnLL.Name = "rec_txConnLL"
        Me.rec_txConnLL.Size = New System.Drawing.Size(100, 22)
        Me.rec_txConnLL.TabIndex = 51
        '
        'Label85
        '
        Me.Label85.Location = New System.Drawing.Point(6, 409)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(336, 16)
        Me.Label85.TabIndex = 50
        Me.Label85.Text = "Connection: V/L Line"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txTargetQual
        '
        Me.rec_txTargetQual.Location = New System.Drawing.Point(348, 374)
        Me.rec_txTargetQual.Name = "rec_txTargetQual"
        Me.rec_txTargetQual.Size = New System.Drawing.Size(100, 22)
        Me.rec_txTargetQual.TabIndex = 47
        '
        'Label87
        '
        Me.Label87.Location = New System.Drawing.Point(6, 377)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(336, 16)
        Me.Label87.TabIndex = 46
        Me.Label87.Text = "Target Quality"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txTargetFlowRate
        '
        Me.rec_txTargetFlowRate.Location = New System.Drawing.Point(348, 348)
        Me.rec_txTargetFlowRate.Name = "rec_txTargetFlowRate"
        Me.rec_txTargetFlowRate.Size = New System.Drawing.Size(100, 22)
        Me.rec_txTargetFlowRate.TabIndex = 45
        '
        'Label88
        '
        Me.Label88.Location = New System.Drawing.Point(6, 351)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(336, 16)
        Me.Label88.TabIndex = 44
        Me.Label88.Text = "Target Refrigerant Flow Rate (lb/hr)"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txTargetTHR
        '
        Me.rec_txTargetTHR.Location = New System.Drawing.Point(348, 322)
        Me.rec_txTargetTHR.Name = "rec_txTargetTHR"
        Me.rec_txTargetTHR.Size = New System.Drawing.Size(100, 22)
        Me.rec_txTargetTHR.TabIndex = 41
        '
        'Label89
        '
        Me.Label89.Location = New System.Drawing.Point(6, 325)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(336, 16)
        Me.Label89.TabIndex = 40
        Me.Label89.Text = "Target Total Heat of Rejection"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txGlide
        '
        Me.rec_txGlide.Location = New System.Drawing.Point(348, 270)
        Me.rec_txGlide.Name = "rec_txGlide"
        Me.rec_txGlide.Size = New System.Drawing.Size(100, 22)
        Me.rec_txGlide.TabIndex = 37
        '
        'Label90
        '
        Me.Label90.Location = New System.Drawing.Point(6, 273)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(336, 16)
        Me.Label90.TabIndex = 36
        Me.Label90.Text = "Glide"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txRefTempLvg
        '
        Me.rec_txRefTempLvg.Location = New System.Drawing.Point(348, 244)
        Me.rec_txRefTempLvg.Name = "rec_txRefTempLvg"
        Me.rec_txRefTempLvg.Size = New System.Drawing.Size(100, 22)
        Me.rec_txRefTempLvg.TabIndex = 33
        '
        'Label91
        '
        Me.Label91.Location = New System.Drawing.Point(6, 247)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(336, 16)
        Me.Label91.TabIndex = 32
        Me.Label91.Text = "Refrigerant Temp Leaving Condenser"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txRPD
        '
        Me.rec_txRPD.Location = New System.Drawing.Point(348, 218)
        Me.rec_txRPD.Name = "rec_txRPD"
        Me.rec_txRPD.Size = New System.Drawing.Size(100, 22)
        Me.rec_txRPD.TabIndex = 29
        '
        'Label92
        '
        Me.Label92.Location = New System.Drawing.Point(6, 221)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(336, 16)
        Me.Label92.TabIndex = 28
        Me.Label92.Text = "Refrigerant PD"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txAPD
        '
        Me.rec_txAPD.Location = New System.Drawing.Point(348, 192)
        Me.rec_txAPD.Name = "rec_txAPD"
        Me.rec_txAPD.Size = New System.Drawing.Size(100, 22)
        Me.rec_txAPD.TabIndex = 25
        '
        'Label93
        '
        Me.Label93.Location = New System.Drawing.Point(6, 195)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(336, 16)
        Me.Label93.TabIndex = 24
        Me.Label93.Text = "Air Side Pressure Drop"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txHeatRejection
        '
        Me.rec_txHeatRejection.Location = New System.Drawing.Point(348, 166)
        Me.rec_txHeatRejection.Name = "rec_txHeatRejection"
        Me.rec_txHeatRejection.Size = New System.Drawing.Size(100, 22)
        Me.rec_txHeatRejection.TabIndex = 21
        '
        'Label94
        '
        Me.Label94.Location = New System.Drawing.Point(6, 169)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(336, 16)
        Me.Label94.TabIndex = 20
        Me.Label94.Text = "Heat Rejection"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txLDB
        '
        Me.rec_txLDB.Location = New System.Drawing.Point(348, 140)
        Me.rec_txLDB.Name = "rec_txLDB"
        Me.rec_txLDB.Size = New System.Drawing.Size(100, 22)
        Me.rec_txLDB.TabIndex = 17
        '
        'Label95
        '
        Me.Label95.Location = New System.Drawing.Point(6, 143)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(336, 16)
        Me.Label95.TabIndex = 16
        Me.Label95.Text = "Leaving Dry Bulb Temp"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txStandardCFM
        '
        Me.rec_txStandardCFM.Location = New System.Drawing.Point(348, 114)
        Me.rec_txStandardCFM.Name = "rec_txStandardCFM"
        Me.rec_txStandardCFM.Size = New System.Drawing.Size(100, 22)
        Me.rec_txStandardCFM.TabIndex = 13
        '
        'Label96
        '
        Me.Label96.Location = New System.Drawing.Point(6, 117)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(336, 16)
        Me.Label96.TabIndex = 12
        Me.Label96.Text = "Standard CFM"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txNumCircuits
        '
        Me.rec_txNumCircuits.Location = New System.Drawing.Point(348, 88)
        Me.rec_txNumCircuits.Name = "rec_txNumCircuits"
        Me.rec_txNumCircuits.Size = New System.Drawing.Size(100, 22)
        Me.rec_txNumCircuits.TabIndex = 9
        '
        'Label97
        '
        Me.Label97.Location = New System.Drawing.Point(6, 91)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(336, 16)
        Me.Label97.TabIndex = 8
        Me.Label97.Text = "Num Circuits"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txFpi
        '
        Me.rec_txFpi.Location = New System.Drawing.Point(348, 62)
        Me.rec_txFpi.Name = "rec_txFpi"
        Me.rec_txFpi.Size = New System.Drawing.Size(100, 22)
        Me.rec_txFpi.TabIndex = 5
        '
        'Label98
        '
        Me.Label98.Location = New System.Drawing.Point(6, 65)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(336, 16)
        Me.Label98.TabIndex = 4
        Me.Label98.Text = "FPI"
        Me.Label98.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txRows
        '
        Me.rec_txRows.Location = New System.Drawing.Point(348, 36)
        Me.rec_txRows.Name = "rec_txRows"
        Me.rec_txRows.Size = New System.Drawing.Size(100, 22)
        Me.rec_txRows.TabIndex = 1
        '
        'Label99
        '
        Me.Label99.Location = New System.Drawing.Point(6, 39)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(336, 16)
        Me.Label99.TabIndex = 0
        Me.Label99.Text = "Rows"
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusStripMain
        '
        Me.StatusStripMain.BackColor = System.Drawing.SystemColors.Control
        Me.StatusStripMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.LabelCircuitInfo, Me.Versionlbl})
        Me.StatusStripMain.Location = New System.Drawing.Point(0, 749)
        Me.StatusStripMain.Name = "StatusStripMain"
        Me.StatusStripMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStripMain.Size = New System.Drawing.Size(1016, 22)
        Me.StatusStripMain.SizingGrip = False
        Me.StatusStripMain.TabIndex = 108
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = False
        Me.lblStatus.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblStatus.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Margin = New System.Windows.Forms.Padding(8, 3, 0, 2)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Padding = New System.Windows.Forms.Padding(8, 4, 0, 4)
        Me.lblStatus.Size = New System.Drawing.Size(300, 17)
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(0, 17)
        '
        'LabelCircuitInfo
        '
        Me.LabelCircuitInfo.AutoSize = False
        Me.LabelCircuitInfo.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.LabelCircuitInfo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCircuitInfo.Name = "LabelCircuitInfo"
        Me.LabelCircuitInfo.Size = New System.Drawing.Size(560, 17)
        '
        'Versionlbl
        '
        Me.Versionlbl.AutoSize = False
        Me.Versionlbl.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Versionlbl.Margin = New System.Windows.Forms.Padding(4, 3, 0, 2)
        Me.Versionlbl.Name = "Versionlbl"
        Me.Versionlbl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Versionlbl.Size = New System.Drawing.Size(136, 17)
        '
        'PanelStandard
        '
        Me.PanelStandard.BackColor = System.Drawing.SystemColors.Control
        Me.PanelStandard.Controls.Add(Me.ARINotice)
        Me.PanelStandard.Controls.Add(Me.frConstruction)
        Me.PanelStandard.Controls.Add(Me.frEntering)
        Me.PanelStandard.Controls.Add(Me.frLeaving)
        Me.PanelStandard.Controls.Add(Me.btnRunCoil)
        Me.PanelStandard.Controls.Add(Me.PanelCircuitGridBackground)
        Me.PanelStandard.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelStandard.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanelStandard.Location = New System.Drawing.Point(0, 56)
        Me.PanelStandard.Name = "PanelStandard"
        Me.PanelStandard.Size = New System.Drawing.Size(1018, 683)
        Me.PanelStandard.TabIndex = 109
        '
        'ARINotice
        '
        Me.ARINotice.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ARINotice.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ARINotice.Cursor = System.Windows.Forms.Cursors.Default
        Me.ARINotice.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ARINotice.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ARINotice.Location = New System.Drawing.Point(395, 610)
        Me.ARINotice.Name = "ARINotice"
        Me.ARINotice.Padding = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.ARINotice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ARINotice.Size = New System.Drawing.Size(610, 72)
        Me.ARINotice.TabIndex = 56
        '
        'frConstruction
        '
        Me.frConstruction.BackColor = System.Drawing.SystemColors.Control
        Me.frConstruction.Controls.Add(Me.DXCircuiting)
        Me.frConstruction.Controls.Add(Me.cbCircuting)
        Me.frConstruction.Controls.Add(Me.txFinL)
        Me.frConstruction.Controls.Add(Me.txFinH)
        Me.frConstruction.Controls.Add(Me.cbMode)
        Me.frConstruction.Controls.Add(Me.cbCasing)
        Me.frConstruction.Controls.Add(Me.cbHand)
        Me.frConstruction.Controls.Add(Me.cbConnections)
        Me.frConstruction.Controls.Add(Me.cbRows)
        Me.frConstruction.Controls.Add(Me.txQuantity)
        Me.frConstruction.Controls.Add(Me.cbFinThickness)
        Me.frConstruction.Controls.Add(Me.cbFinMaterial)
        Me.frConstruction.Controls.Add(Me.cbFpi)
        Me.frConstruction.Controls.Add(Me.cbTubeWall)
        Me.frConstruction.Controls.Add(Me.cbTubeSurface)
        Me.frConstruction.Controls.Add(Me.cbTubeDia)
        Me.frConstruction.Controls.Add(Me.cbDuty)
        Me.frConstruction.Controls.Add(Me.cbFinType)
        Me.frConstruction.Controls.Add(Me.cbTubeType)
        Me.frConstruction.Controls.Add(Me.lbCircuiting)
        Me.frConstruction.Controls.Add(Me.lbFinUnits)
        Me.frConstruction.Controls.Add(Me.lbFLUnits)
        Me.frConstruction.Controls.Add(Me.lbFHUnits)
        Me.frConstruction.Controls.Add(Me.lbCasing)
        Me.frConstruction.Controls.Add(Me.lbHand)
        Me.frConstruction.Controls.Add(Me.lbConnection)
        Me.frConstruction.Controls.Add(Me.lbRow)
        Me.frConstruction.Controls.Add(Me.lbFinL)
        Me.frConstruction.Controls.Add(Me.lbFinH)
        Me.frConstruction.Controls.Add(Me.lbQuantity)
        Me.frConstruction.Controls.Add(Me.lbFinThickness)
        Me.frConstruction.Controls.Add(Me.lbMaterial)
        Me.frConstruction.Controls.Add(Me.lbFpi)
        Me.frConstruction.Controls.Add(Me.lbTubeType)
        Me.frConstruction.Controls.Add(Me.lbTubeDia)
        Me.frConstruction.Controls.Add(Me.lbPrgmMode)
        Me.frConstruction.Controls.Add(Me.lbCoilDuty)
        Me.frConstruction.Controls.Add(Me.Label3)
        Me.frConstruction.Controls.Add(Me.lbTubeWall)
        Me.frConstruction.Controls.Add(Me.lbTubeSurface)
        Me.frConstruction.Controls.Add(Me.lbFinType)
        Me.frConstruction.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frConstruction.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frConstruction.Location = New System.Drawing.Point(11, 4)
        Me.frConstruction.Name = "frConstruction"
        Me.frConstruction.Padding = New System.Windows.Forms.Padding(0)
        Me.frConstruction.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frConstruction.Size = New System.Drawing.Size(372, 679)
        Me.frConstruction.TabIndex = 3
        Me.frConstruction.TabStop = False
        '
        'cbCircuting
        '
        Me.cbCircuting.BackColor = System.Drawing.SystemColors.Window
        Me.cbCircuting.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbCircuting.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCircuting.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbCircuting.Items.AddRange(New Object() {"No Circuit Splits", "Intertwine Split (50/50)", "Intertwine/Face Split (25/25/25/25)", "Face Split (1 to 4)"})
        Me.cbCircuting.Location = New System.Drawing.Point(121, 477)
        Me.cbCircuting.Name = "cbCircuting"
        Me.cbCircuting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbCircuting.Size = New System.Drawing.Size(230, 24)
        Me.cbCircuting.TabIndex = 15
        Me.cbCircuting.Tag = "Circuiting"
        Me.cbCircuting.Text = "cbCircuting"
        '
        'txFinL
        '
        Me.txFinL.AcceptsReturn = True
        Me.txFinL.BackColor = System.Drawing.SystemColors.Window
        Me.txFinL.Cursor = System.Windows.Forms.Cursors.Default
        Me.txFinL.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txFinL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txFinL.Location = New System.Drawing.Point(121, 234)
        Me.txFinL.MaxLength = 0
        Me.txFinL.Name = "txFinL"
        Me.txFinL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txFinL.Size = New System.Drawing.Size(56, 22)
        Me.txFinL.TabIndex = 8
        Me.txFinL.Tag = "FL"
        Me.txFinL.Text = "0"
        '
        'txFinH
        '
        Me.txFinH.AcceptsReturn = True
        Me.txFinH.BackColor = System.Drawing.SystemColors.Window
        Me.txFinH.Cursor = System.Windows.Forms.Cursors.Default
        Me.txFinH.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txFinH.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txFinH.Location = New System.Drawing.Point(121, 206)
        Me.txFinH.MaxLength = 0
        Me.txFinH.Name = "txFinH"
        Me.txFinH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txFinH.Size = New System.Drawing.Size(56, 22)
        Me.txFinH.TabIndex = 7
        Me.txFinH.Tag = "FH"
        Me.txFinH.Text = "0"
        '
        'cbMode
        '
        Me.cbMode.BackColor = System.Drawing.SystemColors.Window
        Me.cbMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbMode.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbMode.Items.AddRange(New Object() {"RATING", "SELECTION"})
        Me.cbMode.Location = New System.Drawing.Point(121, 58)
        Me.cbMode.Name = "cbMode"
        Me.cbMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbMode.Size = New System.Drawing.Size(131, 24)
        Me.cbMode.TabIndex = 2
        Me.cbMode.Tag = "MODE"
        Me.cbMode.Text = "RATING"
        '
        'cbCasing
        '
        Me.cbCasing.BackColor = System.Drawing.SystemColors.Window
        Me.cbCasing.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbCasing.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCasing.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbCasing.Items.AddRange(New Object() {"Flanged", "Slip & Drive"})
        Me.cbCasing.Location = New System.Drawing.Point(121, 537)
        Me.cbCasing.Name = "cbCasing"
        Me.cbCasing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbCasing.Size = New System.Drawing.Size(131, 24)
        Me.cbCasing.TabIndex = 17
        Me.cbCasing.Tag = "Casing"
        Me.cbCasing.Text = "cbCasing"
        '
        'cbHand
        '
        Me.cbHand.BackColor = System.Drawing.SystemColors.Window
        Me.cbHand.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbHand.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbHand.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbHand.Items.AddRange(New Object() {"Same End", "Opposite End"})
        Me.cbHand.Location = New System.Drawing.Point(121, 567)
        Me.cbHand.Name = "cbHand"
        Me.cbHand.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbHand.Size = New System.Drawing.Size(131, 24)
        Me.cbHand.TabIndex = 18
        Me.cbHand.Tag = "Coil Hand"
        Me.cbHand.Text = "cbHand"
        '
        'cbConnections
        '
        Me.cbConnections.BackColor = System.Drawing.SystemColors.Window
        Me.cbConnections.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbConnections.Enabled = False
        Me.cbConnections.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbConnections.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbConnections.Location = New System.Drawing.Point(121, 507)
        Me.cbConnections.Name = "cbConnections"
        Me.cbConnections.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbConnections.Size = New System.Drawing.Size(230, 24)
        Me.cbConnections.TabIndex = 16
        Me.cbConnections.Tag = "Connection"
        Me.cbConnections.Text = "cbConnections"
        '
        'cbRows
        '
        Me.cbRows.BackColor = System.Drawing.SystemColors.Window
        Me.cbRows.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbRows.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRows.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbRows.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "8", "10", "12", "14"})
        Me.cbRows.Location = New System.Drawing.Point(121, 262)
        Me.cbRows.Name = "cbRows"
        Me.cbRows.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbRows.Size = New System.Drawing.Size(56, 24)
        Me.cbRows.TabIndex = 9
        Me.cbRows.Tag = "ROWS"
        Me.cbRows.Text = "cbRows"
        '
        'txQuantity
        '
        Me.txQuantity.AcceptsReturn = True
        Me.txQuantity.BackColor = System.Drawing.SystemColors.Window
        Me.txQuantity.Cursor = System.Windows.Forms.Cursors.Default
        Me.txQuantity.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txQuantity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txQuantity.Location = New System.Drawing.Point(121, 178)
        Me.txQuantity.MaxLength = 0
        Me.txQuantity.Name = "txQuantity"
        Me.txQuantity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txQuantity.Size = New System.Drawing.Size(56, 22)
        Me.txQuantity.TabIndex = 6
        Me.txQuantity.Tag = "Quantity"
        Me.txQuantity.Text = "99"
        '
        'cbFinThickness
        '
        Me.cbFinThickness.BackColor = System.Drawing.SystemColors.Window
        Me.cbFinThickness.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbFinThickness.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFinThickness.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbFinThickness.Items.AddRange(New Object() {"0.006", "0.008", "0.010"})
        Me.cbFinThickness.Location = New System.Drawing.Point(121, 382)
        Me.cbFinThickness.Name = "cbFinThickness"
        Me.cbFinThickness.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbFinThickness.Size = New System.Drawing.Size(56, 24)
        Me.cbFinThickness.TabIndex = 13
        Me.cbFinThickness.Tag = "FINTHICKNESS"
        Me.cbFinThickness.Text = ".006"
        '
        'cbFinMaterial
        '
        Me.cbFinMaterial.BackColor = System.Drawing.SystemColors.Window
        Me.cbFinMaterial.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbFinMaterial.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFinMaterial.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbFinMaterial.Items.AddRange(New Object() {"AL", "CU"})
        Me.cbFinMaterial.Location = New System.Drawing.Point(121, 352)
        Me.cbFinMaterial.Name = "cbFinMaterial"
        Me.cbFinMaterial.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbFinMaterial.Size = New System.Drawing.Size(56, 24)
        Me.cbFinMaterial.TabIndex = 12
        Me.cbFinMaterial.Tag = "FinMaterial"
        Me.cbFinMaterial.Text = "AL"
        '
        'cbFpi
        '
        Me.cbFpi.BackColor = System.Drawing.SystemColors.Window
        Me.cbFpi.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbFpi.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFpi.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbFpi.Items.AddRange(New Object() {"6", "7", "8", "9", "10", "11", "12", "13", "14"})
        Me.cbFpi.Location = New System.Drawing.Point(121, 292)
        Me.cbFpi.Name = "cbFpi"
        Me.cbFpi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbFpi.Size = New System.Drawing.Size(56, 24)
        Me.cbFpi.TabIndex = 10
        Me.cbFpi.Tag = "FPI"
        Me.cbFpi.Text = "cbFpi"
        '
        'cbTubeWall
        '
        Me.cbTubeWall.BackColor = System.Drawing.SystemColors.Window
        Me.cbTubeWall.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTubeWall.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTubeWall.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbTubeWall.Items.AddRange(New Object() {".017", ".020", ".025", ".035", ".049"})
        Me.cbTubeWall.Location = New System.Drawing.Point(121, 118)
        Me.cbTubeWall.Name = "cbTubeWall"
        Me.cbTubeWall.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbTubeWall.Size = New System.Drawing.Size(56, 24)
        Me.cbTubeWall.TabIndex = 4
        Me.cbTubeWall.Tag = "TubeWall"
        Me.cbTubeWall.Text = ".017"
        '
        'cbTubeSurface
        '
        Me.cbTubeSurface.BackColor = System.Drawing.SystemColors.Window
        Me.cbTubeSurface.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTubeSurface.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTubeSurface.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbTubeSurface.Items.AddRange(New Object() {"Smooth", "Rifled"})
        Me.cbTubeSurface.Location = New System.Drawing.Point(121, 148)
        Me.cbTubeSurface.Name = "cbTubeSurface"
        Me.cbTubeSurface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbTubeSurface.Size = New System.Drawing.Size(78, 24)
        Me.cbTubeSurface.TabIndex = 4
        Me.cbTubeSurface.Tag = "TubeSurface"
        Me.cbTubeSurface.Text = "Smooth"
        '
        'cbTubeDia
        '
        Me.cbTubeDia.BackColor = System.Drawing.SystemColors.Window
        Me.cbTubeDia.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTubeDia.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTubeDia.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbTubeDia.Items.AddRange(New Object() {"1/2", "5/8", "1-1/8"})
        Me.cbTubeDia.Location = New System.Drawing.Point(121, 88)
        Me.cbTubeDia.Name = "cbTubeDia"
        Me.cbTubeDia.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbTubeDia.Size = New System.Drawing.Size(56, 24)
        Me.cbTubeDia.TabIndex = 3
        Me.cbTubeDia.Tag = "TubeSize"
        Me.cbTubeDia.Text = "cbTubeDia"
        '
        'cbDuty
        '
        Me.cbDuty.BackColor = System.Drawing.SystemColors.Window
        Me.cbDuty.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbDuty.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDuty.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbDuty.Location = New System.Drawing.Point(121, 28)
        Me.cbDuty.Name = "cbDuty"
        Me.cbDuty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbDuty.Size = New System.Drawing.Size(131, 24)
        Me.cbDuty.TabIndex = 1
        Me.cbDuty.Tag = "COIL DUTY"
        Me.cbDuty.Text = "Cooling"
        '
        'cbFinType
        '
        Me.cbFinType.BackColor = System.Drawing.SystemColors.Window
        Me.cbFinType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbFinType.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFinType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbFinType.Items.AddRange(New Object() {"Standard", "Enhanced A", "Enhanced B"})
        Me.cbFinType.Location = New System.Drawing.Point(121, 322)
        Me.cbFinType.Name = "cbFinType"
        Me.cbFinType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbFinType.Size = New System.Drawing.Size(131, 24)
        Me.cbFinType.TabIndex = 11
        Me.cbFinType.Tag = "TubeSize"
        Me.cbFinType.Text = "cbFinType"
        Me.cbFinType.Visible = False
        '
        'cbTubeType
        '
        Me.cbTubeType.BackColor = System.Drawing.SystemColors.Window
        Me.cbTubeType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbTubeType.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTubeType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbTubeType.Items.AddRange(New Object() {"Plain", "Rifled"})
        Me.cbTubeType.Location = New System.Drawing.Point(121, 148)
        Me.cbTubeType.Name = "cbTubeType"
        Me.cbTubeType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbTubeType.Size = New System.Drawing.Size(56, 24)
        Me.cbTubeType.TabIndex = 5
        Me.cbTubeType.Tag = "TubeSize"
        Me.cbTubeType.Text = "cbTubeType"
        Me.cbTubeType.Visible = False
        '
        'lbCircuiting
        '
        Me.lbCircuiting.BackColor = System.Drawing.SystemColors.Control
        Me.lbCircuiting.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbCircuiting.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCircuiting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbCircuiting.Location = New System.Drawing.Point(47, 481)
        Me.lbCircuiting.Name = "lbCircuiting"
        Me.lbCircuiting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbCircuiting.Size = New System.Drawing.Size(71, 17)
        Me.lbCircuiting.TabIndex = 133
        Me.lbCircuiting.Text = "Circuiting"
        Me.lbCircuiting.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbFinUnits
        '
        Me.lbFinUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lbFinUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbFinUnits.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFinUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbFinUnits.Location = New System.Drawing.Point(181, 385)
        Me.lbFinUnits.Name = "lbFinUnits"
        Me.lbFinUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbFinUnits.Size = New System.Drawing.Size(64, 20)
        Me.lbFinUnits.TabIndex = 132
        Me.lbFinUnits.Text = "inches"
        '
        'lbFLUnits
        '
        Me.lbFLUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lbFLUnits.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

End Class
