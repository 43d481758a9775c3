Partial Class MainFrm
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        '
        'lbFLUnits
        '
        lbFLUnits.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbFLUnits.ForeColor = SystemColors.ControlText
        lbFLUnits.Location = New Point(181, 237)
        lbFLUnits.Name = "lbFLUnits"
        lbFLUnits.RightToLeft = RightToLeft.No
        lbFLUnits.Size = New Size(64, 17)
        lbFLUnits.TabIndex = 131
        lbFLUnits.Text = "inches"
        lbFLUnits.TextAlign = ContentAlignment.MiddleLeft
        '
        'lbFHUnits
        '
        lbFHUnits.BackColor = SystemColors.Control
        lbFHUnits.Cursor = Cursors.Default
        lbFHUnits.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbFHUnits.ForeColor = SystemColors.ControlText
        lbFHUnits.Location = New Point(181, 209)
        lbFHUnits.Name = "lbFHUnits"
        lbFHUnits.RightToLeft = RightToLeft.No
        lbFHUnits.Size = New Size(64, 17)
        lbFHUnits.TabIndex = 130
        lbFHUnits.Text = "inches"
        lbFHUnits.TextAlign = ContentAlignment.MiddleLeft
        '
        'lbCasing
        '
        lbCasing.BackColor = SystemColors.Control
        lbCasing.Cursor = Cursors.Default
        lbCasing.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbCasing.ForeColor = SystemColors.ControlText
        lbCasing.Location = New Point(4, 540)
        lbCasing.Name = "lbCasing"
        lbCasing.RightToLeft = RightToLeft.No
        lbCasing.Size = New Size(111, 17)
        lbCasing.TabIndex = 129
        lbCasing.Text = "Flange Type"
        lbCasing.TextAlign = ContentAlignment.MiddleRight
        '
        'lbHand
        '
        lbHand.BackColor = SystemColors.Control
        lbHand.Cursor = Cursors.Default
        lbHand.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbHand.ForeColor = SystemColors.ControlText
        lbHand.Location = New Point(4, 570)
        lbHand.Name = "lbHand"
        lbHand.RightToLeft = RightToLeft.No
        lbHand.Size = New Size(111, 17)
        lbHand.TabIndex = 128
        lbHand.Text = "Conn. Location"
        lbHand.TextAlign = ContentAlignment.MiddleRight
        '
        'lbConnection
        '
        lbConnection.BackColor = SystemColors.Control
        lbConnection.Cursor = Cursors.Default
        lbConnection.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbConnection.ForeColor = SystemColors.ControlText
        lbConnection.Location = New Point(12, 510)
        lbConnection.Name = "lbConnection"
        lbConnection.RightToLeft = RightToLeft.No
        lbConnection.Size = New Size(103, 17)
        lbConnection.TabIndex = 127
        lbConnection.Text = "Connection Size"
        lbConnection.TextAlign = ContentAlignment.MiddleRight
        '
        'lbRow
        '
        lbRow.BackColor = SystemColors.Control
        lbRow.Cursor = Cursors.Default
        lbRow.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbRow.ForeColor = SystemColors.ControlText
        lbRow.Location = New Point(15, 265)
        lbRow.Name = "lbRow"
        lbRow.RightToLeft = RightToLeft.No
        lbRow.Size = New Size(100, 17)
        lbRow.TabIndex = 126
        lbRow.Text = "Minimum Rows"
        lbRow.TextAlign = ContentAlignment.MiddleRight
        '
        'lbFinL
        '
        lbFinL.BackColor = SystemColors.Control
        lbFinL.Cursor = Cursors.Default
        lbFinL.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbFinL.ForeColor = SystemColors.ControlText
        lbFinL.Location = New Point(15, 237)
        lbFinL.Name = "lbFinL"
        lbFinL.RightToLeft = RightToLeft.No
        lbFinL.Size = New Size(100, 17)
        lbFinL.TabIndex = 125
        lbFinL.Text = "Fin Length"
        lbFinL.TextAlign = ContentAlignment.MiddleRight
        '
        'lbFinH
        '
        lbFinH.BackColor = SystemColors.Control
        lbFinH.Cursor = Cursors.Default
        lbFinH.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbFinH.ForeColor = SystemColors.ControlText
        lbFinH.Location = New Point(15, 209)
        lbFinH.Name = "lbFinH"
        lbFinH.RightToLeft = RightToLeft.No
        lbFinH.Size = New Size(100, 17)
        lbFinH.TabIndex = 124
        lbFinH.Text = "Fin Height"
        lbFinH.TextAlign = ContentAlignment.MiddleRight
        '
        'lbQuantity
        '
        lbQuantity.BackColor = SystemColors.Control
        lbQuantity.Cursor = Cursors.Default
        lbQuantity.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbQuantity.ForeColor = SystemColors.ControlText
        lbQuantity.Location = New Point(15, 181)
        lbQuantity.Name = "lbQuantity"
        lbQuantity.RightToLeft = RightToLeft.No
        lbQuantity.Size = New Size(100, 17)
        lbQuantity.TabIndex = 123
        lbQuantity.Text = "Coil Quantity"
        lbQuantity.TextAlign = ContentAlignment.MiddleRight
        '
        'lbFinThickness
        '
        lbFinThickness.BackColor = SystemColors.Control
        lbFinThickness.Cursor = Cursors.Default
        lbFinThickness.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbFinThickness.ForeColor = SystemColors.ControlText
        lbFinThickness.Location = New Point(11, 385)
        lbFinThickness.Name = "lbFinThickness"
        lbFinThickness.RightToLeft = RightToLeft.No
        lbFinThickness.Size = New Size(104, 17)
        lbFinThickness.TabIndex = 122
        lbFinThickness.Text = "Fin Thickness"
        lbFinThickness.TextAlign = ContentAlignment.MiddleRight
        '
        'lbMaterial
        '
        lbMaterial.BackColor = SystemColors.Control
        lbMaterial.Cursor = Cursors.Default
        lbMaterial.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbMaterial.ForeColor = SystemColors.ControlText
        lbMaterial.Location = New Point(15, 352)
        lbMaterial.Name = "lbMaterial"
        lbMaterial.RightToLeft = RightToLeft.No
        lbMaterial.Size = New Size(100, 22)
        lbMaterial.TabIndex = 121
        lbMaterial.Text = "Fin Material"
        lbMaterial.TextAlign = ContentAlignment.MiddleRight
        '
        'lbFpi
        '
        lbFpi.BackColor = SystemColors.Control
        lbFpi.Cursor = Cursors.Default
        lbFpi.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbFpi.ForeColor = SystemColors.ControlText
        lbFpi.Location = New Point(15, 295)
        lbFpi.Name = "lbFpi"
        lbFpi.RightToLeft = RightToLeft.No
        lbFpi.Size = New Size(100, 17)
        lbFpi.TabIndex = 120
        lbFpi.Text = "Maximum FPI"
        lbFpi.TextAlign = ContentAlignment.MiddleRight
        '
        'lbTubeType
        '
        lbTubeType.BackColor = SystemColors.Control
        lbTubeType.Cursor = Cursors.Default
        lbTubeType.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbTubeType.ForeColor = SystemColors.ControlText
        lbTubeType.Location = New Point(15, 149)
        lbTubeType.Name = "lbTubeType"
        lbTubeType.RightToLeft = RightToLeft.No
        lbTubeType.Size = New Size(100, 20)
        lbTubeType.TabIndex = 119
        lbTubeType.Text = "Tube Type"
        lbTubeType.TextAlign = ContentAlignment.MiddleRight
        lbTubeType.Visible = False
        '
        'lbTubeDia
        '
        lbTubeDia.BackColor = SystemColors.Control
        lbTubeDia.Cursor = Cursors.Default
        lbTubeDia.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbTubeDia.ForeColor = SystemColors.ControlText
        lbTubeDia.Location = New Point(15, 89)
        lbTubeDia.Name = "lbTubeDia"
        lbTubeDia.RightToLeft = RightToLeft.No
        lbTubeDia.Size = New Size(100, 20)
        lbTubeDia.TabIndex = 118
        lbTubeDia.Text = "Tube Diameter"
        lbTubeDia.TextAlign = ContentAlignment.MiddleRight
        '
        'lbPrgmMode
        '
        lbPrgmMode.BackColor = SystemColors.Control
        lbPrgmMode.Cursor = Cursors.Default
        lbPrgmMode.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbPrgmMode.ForeColor = SystemColors.ControlText
        lbPrgmMode.Location = New Point(15, 61)
        lbPrgmMode.Name = "lbPrgmMode"
        lbPrgmMode.RightToLeft = RightToLeft.No
        lbPrgmMode.Size = New Size(100, 17)
        lbPrgmMode.TabIndex = 117
        lbPrgmMode.Text = "Mode"
        lbPrgmMode.TextAlign = ContentAlignment.MiddleRight
        '
        'lbCoilDuty
        '
        lbCoilDuty.BackColor = SystemColors.Control
        lbCoilDuty.Cursor = Cursors.Default
        lbCoilDuty.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbCoilDuty.ForeColor = SystemColors.ControlText
        lbCoilDuty.Location = New Point(15, 31)
        lbCoilDuty.Name = "lbCoilDuty"
        lbCoilDuty.RightToLeft = RightToLeft.No
        lbCoilDuty.Size = New Size(100, 17)
        lbCoilDuty.TabIndex = 116
        lbCoilDuty.Text = "Coil Duty"
        lbCoilDuty.TextAlign = ContentAlignment.MiddleRight
        '
        'Label3
        '
        Label3.AutoSize = True
        Label3.BackColor = SystemColors.Control
        Label3.Cursor = Cursors.Default
        Label3.Font = New Font("Arial", 11.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Label3.ForeColor = Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Label3.Location = New Point(137, -1)
        Label3.Name = "Label3"
        Label3.RightToLeft = RightToLeft.No
        Label3.Size = New Size(100, 18)
        Label3.TabIndex = 115
        Label3.Text = "Construction"
        Label3.TextAlign = ContentAlignment.TopCenter
        '
        'lbTubeWall
        '
        lbTubeWall.BackColor = SystemColors.Control
        lbTubeWall.Cursor = Cursors.Default
        lbTubeWall.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbTubeWall.ForeColor = SystemColors.ControlText
        lbTubeWall.Location = New Point(15, 119)
        lbTubeWall.Name = "lbTubeWall"
        lbTubeWall.RightToLeft = RightToLeft.No
        lbTubeWall.Size = New Size(100, 20)
        lbTubeWall.TabIndex = 114
        lbTubeWall.Text = "Tube Wall"
        lbTubeWall.TextAlign = ContentAlignment.MiddleRight
        '
        'lbTubeSurface
        '
        lbTubeSurface.BackColor = SystemColors.Control
        lbTubeSurface.Cursor = Cursors.Default
        lbTubeSurface.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbTubeSurface.ForeColor = SystemColors.ControlText
        lbTubeSurface.Location = New Point(15, 149)
        lbTubeSurface.Name = "lbTubeSurface"
        lbTubeSurface.RightToLeft = RightToLeft.No
        lbTubeSurface.Size = New Size(100, 25)
        lbTubeSurface.TabIndex = 114
        lbTubeSurface.Text = "Tube Surface"
        lbTubeSurface.TextAlign = ContentAlignment.MiddleRight
        '
        'lbFinType
        '
        lbFinType.BackColor = SystemColors.Control
        lbFinType.Cursor = Cursors.Default
        lbFinType.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbFinType.ForeColor = SystemColors.ControlText
        lbFinType.Location = New Point(15, 325)
        lbFinType.Name = "lbFinType"
        lbFinType.RightToLeft = RightToLeft.No
        lbFinType.Size = New Size(100, 17)
        lbFinType.TabIndex = 113
        lbFinType.Text = "Fin Type"
        lbFinType.TextAlign = ContentAlignment.MiddleRight
        lbFinType.Visible = False
        '
        'frEntering
        '
        frEntering.BackColor = SystemColors.Control
        frEntering.Controls.Add(lbEnter)
        frEntering.Controls.Add(GroupBox10)
        frEntering.Controls.Add(FluidFoulingInterior)
        frEntering.Controls.Add(FluidFoulingLable)
        frEntering.Controls.Add(txSHVapTemp)
        frEntering.Controls.Add(cbFluid)
        frEntering.Controls.Add(txElevation)
        frEntering.Controls.Add(txEWT)
        frEntering.Controls.Add(txFluidWeight)
        frEntering.Controls.Add(txEWB)
        frEntering.Controls.Add(txEDB)
        frEntering.Controls.Add(txLiqTemp)
        frEntering.Controls.Add(txSuctTemp)
        frEntering.Controls.Add(lbSHVapTemp)
        frEntering.Controls.Add(lbSHVapTempUnits)
        frEntering.Controls.Add(lbEWTUnits)
        frEntering.Controls.Add(lbEWT)
        frEntering.Controls.Add(lbFluidWeightUnits)
        frEntering.Controls.Add(lbFluidWeight)
        frEntering.Controls.Add(lbFluid)
        frEntering.Controls.Add(lbEWBUnits)
        frEntering.Controls.Add(lbElevUnits)
        frEntering.Controls.Add(lbEWB)
        frEntering.Controls.Add(lbEDBUnits)
        frEntering.Controls.Add(lbElevation)
        frEntering.Controls.Add(lbEDB)
        frEntering.Controls.Add(lbLiqTemp)
        frEntering.Controls.Add(lbLiqTempUnits)
        frEntering.Controls.Add(lbSuctTemp)
        frEntering.Controls.Add(lbSuctTempUnits)
        frEntering.Controls.Add(LWTGPMfrm)
        frEntering.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        frEntering.ForeColor = Color.Red
        frEntering.Location = New Point(395, 4)
        frEntering.Name = "frEntering"
        frEntering.Padding = New Padding(0)
        frEntering.RightToLeft = RightToLeft.No
        frEntering.Size = New Size(299, 438)
        frEntering.TabIndex = 4
        frEntering.TabStop = False
        '
        'lbEnter
        '
        lbEnter.AutoSize = True
        lbEnter.BackColor = SystemColors.Control
        lbEnter.Cursor = Cursors.Default
        lbEnter.Font = New Font("Arial", 11.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        lbEnter.ForeColor = Color.Red
        lbEnter.Location = New Point(113, -1)
        lbEnter.Name = "lbEnter"
        lbEnter.RightToLeft = RightToLeft.No
        lbEnter.Size = New Size(69, 18)
        lbEnter.TabIndex = 108
        lbEnter.Text = "Entering"
        lbEnter.TextAlign = ContentAlignment.MiddleCenter
        '
        'GroupBox10
        '
        GroupBox10.Controls.Add(optSCFM)
        GroupBox10.Controls.Add(txInputCFM)
        GroupBox10.Controls.Add(optACFM)
        GroupBox10.Controls.Add(lbOutCFMCaption)
        GroupBox10.Location = New Point(17, 18)
        GroupBox10.Name = "GroupBox10"
        GroupBox10.Size = New Size(265, 63)
        GroupBox10.TabIndex = 0
        GroupBox10.TabStop = False
        '
        'optSCFM
        '
        optSCFM.BackColor = SystemColors.Control
        optSCFM.CheckAlign = ContentAlignment.MiddleRight
        optSCFM.Cursor = Cursors.Default
        optSCFM.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        optSCFM.ForeColor = SystemColors.ControlText
        optSCFM.Location = New Point(5, 37)
        optSCFM.Name = "optSCFM"
        optSCFM.RightToLeft = RightToLeft.No
        optSCFM.Size = New Size(72, 19)
        optSCFM.TabIndex = 2
        optSCFM.TabStop = True
        optSCFM.Text = "SCFM"
        optSCFM.TextAlign = ContentAlignment.MiddleRight
        optSCFM.UseVisualStyleBackColor = False
        '
        'txInputCFM
        '
        txInputCFM.AcceptsReturn = True
        txInputCFM.BackColor = SystemColors.Window
        txInputCFM.Cursor = Cursors.Default
        txInputCFM.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txInputCFM.ForeColor = SystemColors.WindowText
        txInputCFM.Location = New Point(89, 23)
        txInputCFM.MaxLength = 0
        txInputCFM.Name = "txInputCFM"
        txInputCFM.RightToLeft = RightToLeft.No
        txInputCFM.Size = New Size(56, 22)
        txInputCFM.TabIndex = 3
        txInputCFM.Tag = "CFM"
        txInputCFM.Text = "10000"
        '
        'optACFM
        '
        optACFM.BackColor = SystemColors.Control
        optACFM.CheckAlign = ContentAlignment.MiddleRight
        optACFM.Checked = True
        optACFM.Cursor = Cursors.Default
        optACFM.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        optACFM.ForeColor = SystemColors.ControlText
        optACFM.Location = New Point(6, 10)
        optACFM.Name = "optACFM"
        optACFM.RightToLeft = RightToLeft.No
        optACFM.Size = New Size(71, 23)
        optACFM.TabIndex = 1
        optACFM.TabStop = True
        optACFM.Text = "ACFM"
        optACFM.TextAlign = ContentAlignment.MiddleRight
        optACFM.UseVisualStyleBackColor = False
        '
        'lbOutCFMCaption
        '
        lbOutCFMCaption.BackColor = SystemColors.Control
        lbOutCFMCaption.Cursor = Cursors.Default
        lbOutCFMCaption.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbOutCFMCaption.ForeColor = SystemColors.ControlText
        lbOutCFMCaption.Location = New Point(151, 22)
        lbOutCFMCaption.Name = "lbOutCFMCaption"
        lbOutCFMCaption.RightToLeft = RightToLeft.No
        lbOutCFMCaption.Size = New Size(108, 23)
        lbOutCFMCaption.TabIndex = 101
        lbOutCFMCaption.Text = "SCFM"
        lbOutCFMCaption.TextAlign = ContentAlignment.MiddleLeft
        '
        'FluidFoulingInterior
        '
        FluidFoulingInterior.AcceptsReturn = True
        FluidFoulingInterior.BackColor = SystemColors.Window
        FluidFoulingInterior.Cursor = Cursors.Default
        FluidFoulingInterior.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        FluidFoulingInterior.ForeColor = SystemColors.WindowText
        FluidFoulingInterior.Location = New Point(106, 403)
        FluidFoulingInterior.MaxLength = 0
        FluidFoulingInterior.Name = "FluidFoulingInterior"
        FluidFoulingInterior.RightToLeft = RightToLeft.No
        FluidFoulingInterior.Size = New Size(91, 22)
        FluidFoulingInterior.TabIndex = 16
        FluidFoulingInterior.Tag = "FluidFoulingInterior"
        FluidFoulingInterior.Text = "0.00000"
        '
        'FluidFoulingLable
        '
        FluidFoulingLable.BackColor = SystemColors.Control
        FluidFoulingLable.Cursor = Cursors.Default
        FluidFoulingLable.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        FluidFoulingLable.ForeColor = SystemColors.ControlText
        FluidFoulingLable.Location = New Point(19, 406)
        FluidFoulingLable.Name = "FluidFoulingLable"
        FluidFoulingLable.RightToLeft = RightToLeft.No
        FluidFoulingLable.Size = New Size(81, 17)
        FluidFoulingLable.TabIndex = 138
        FluidFoulingLable.Text = "FFI"
        FluidFoulingLable.TextAlign = ContentAlignment.MiddleRight
        '
        'txSHVapTemp
        '
        txSHVapTemp.AcceptsReturn = True
        txSHVapTemp.BackColor = SystemColors.Window
        txSHVapTemp.Cursor = Cursors.Default
        txSHVapTemp.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txSHVapTemp.ForeColor = SystemColors.WindowText
        txSHVapTemp.Location = New Point(106, 319)
        txSHVapTemp.MaxLength = 0
        txSHVapTemp.Name = "txSHVapTemp"
        txSHVapTemp.RightToLeft = RightToLeft.No
        txSHVapTemp.Size = New Size(56, 22)
        txSHVapTemp.TabIndex = 13
        txSHVapTemp.Tag = "SHSC"
        txSHVapTemp.Text = "45"
        '
        'cbFluid
        '
        cbFluid.BackColor = SystemColors.Window
        cbFluid.Cursor = Cursors.Default
        cbFluid.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        cbFluid.ForeColor = SystemColors.WindowText
        cbFluid.Items.AddRange(New Object() {"Water", "Ethylene", "Propylene", "R-22"})
        cbFluid.Location = New Point(106, 171)
        cbFluid.Name = "cbFluid"
        cbFluid.RightToLeft = RightToLeft.No
        cbFluid.Size = New Size(91, 24)
        cbFluid.TabIndex = 7
        cbFluid.Tag = "FLUID"
        cbFluid.Text = "cbFluid"
        '
        'txElevation
        '
        txElevation.AcceptsReturn = True
        txElevation.BackColor = SystemColors.Window
        txElevation.Cursor = Cursors.Default
        txElevation.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txElevation.ForeColor = SystemColors.WindowText
        txElevation.Location = New Point(106, 87)
        txElevation.MaxLength = 0
        txElevation.Name = "txElevation"
        txElevation.RightToLeft = RightToLeft.No
        txElevation.Size = New Size(56, 22)
        txElevation.TabIndex = 4
        txElevation.Tag = "ELEVATION"
        txElevation.Text = "0"
        '
        'txEWT
        '
        txEWT.AcceptsReturn = True
        txEWT.BackColor = SystemColors.Window
        txEWT.Cursor = Cursors.Default
        txEWT.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txEWT.ForeColor = SystemColors.WindowText
        txEWT.Location = New Point(106, 229)
        txEWT.MaxLength = 0
        txEWT.Name = "txEWT"
        txEWT.RightToLeft = RightToLeft.No
        txEWT.Size = New Size(56, 22)
        txEWT.TabIndex = 9
        txEWT.Tag = "EWT"
        txEWT.Text = "45"
        '
        'txFluidWeight
        '
        txFluidWeight.AcceptsReturn = True
        txFluidWeight.BackColor = SystemColors.Window
        txFluidWeight.Cursor = Cursors.Default
        txFluidWeight.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txFluidWeight.ForeColor = SystemColors.WindowText
        txFluidWeight.Location = New Point(106, 201)
        txFluidWeight.MaxLength = 0
        txFluidWeight.Name = "txFluidWeight"
        txFluidWeight.RightToLeft = RightToLeft.No
        txFluidWeight.Size = New Size(56, 22)
        txFluidWeight.TabIndex = 8
        txFluidWeight.Tag = "FLUID WT"
        txFluidWeight.Text = "25"
        '
        'txEWB
        '
        txEWB.AcceptsReturn = True
        txEWB.BackColor = SystemColors.Window
        txEWB.Cursor = Cursors.Default
        txEWB.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txEWB.ForeColor = SystemColors.WindowText
        txEWB.Location = New Point(106, 143)
        txEWB.MaxLength = 0
        txEWB.Name = "txEWB"
        txEWB.RightToLeft = RightToLeft.No
        txEWB.Size = New Size(56, 22)
        txEWB.TabIndex = 6
        txEWB.Tag = "EWB"
        txEWB.Text = "67"
        '
        'txEDB
        '
        txEDB.AcceptsReturn = True
        txEDB.BackColor = SystemColors.Window
        txEDB.Cursor = Cursors.Default
        txEDB.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txEDB.ForeColor = SystemColors.WindowText
        txEDB.Location = New Point(106, 115)
        txEDB.MaxLength = 0
        txEDB.Name = "txEDB"
        txEDB.RightToLeft = RightToLeft.No
        txEDB.Size = New Size(56, 22)
        txEDB.TabIndex = 5
        txEDB.Tag = "EDB"
        txEDB.Text = "80"
        '
        'txLiqTemp
        '
        txLiqTemp.AcceptsReturn = True
        txLiqTemp.BackColor = SystemColors.Window
        txLiqTemp.Cursor = Cursors.Default
        txLiqTemp.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txLiqTemp.ForeColor = SystemColors.WindowText
        txLiqTemp.Location = New Point(106, 375)
        txLiqTemp.MaxLength = 0
        txLiqTemp.Name = "txLiqTemp"
        txLiqTemp.RightToLeft = RightToLeft.No
        txLiqTemp.Size = New Size(56, 22)
        txLiqTemp.TabIndex = 15
        txLiqTemp.Tag = "LiquidTemp"
        txLiqTemp.Text = "110"
        '
        'txSuctTemp
        '
        txSuctTemp.AcceptsReturn = True
        txSuctTemp.BackColor = SystemColors.Window
        txSuctTemp.Cursor = Cursors.Default
        txSuctTemp.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txSuctTemp.ForeColor = SystemColors.WindowText
        txSuctTemp.Location = New Point(106, 347)
        txSuctTemp.MaxLength = 0
        txSuctTemp.Name = "txSuctTemp"
        txSuctTemp.RightToLeft = RightToLeft.No
        txSuctTemp.Size = New Size(56, 22)
        txSuctTemp.TabIndex = 14
        txSuctTemp.Tag = "SUCT"
        txSuctTemp.Text = "45"
        '
        'lbSHVapTemp
        '
        lbSHVapTemp.BackColor = SystemColors.Control
        lbSHVapTemp.Cursor = Cursors.Default
        lbSHVapTemp.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbSHVapTemp.ForeColor = SystemColors.ControlText
        lbSHVapTemp.Location = New Point(14, 320)
        lbSHVapTemp.Name = "lbSHVapTemp"
        lbSHVapTemp.RightToLeft = RightToLeft.No
        lbSHVapTemp.Size = New Size(86, 20)
        lbSHVapTemp.TabIndex = 136
        lbSHVapTemp.Text = "Superheat"
        lbSHVapTemp.TextAlign = ContentAlignment.MiddleRight
        '
        'lbSHVapTempUnits
        '
        lbSHVapTempUnits.BackColor = SystemColors.Control
        lbSHVapTempUnits.Cursor = Cursors.Default
        lbSHVapTempUnits.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbSHVapTempUnits.ForeColor = SystemColors.ControlText
        lbSHVapTempUnits.Location = New Point(166, 322)
        lbSHVapTempUnits.Name = "lbSHVapTempUnits"
        lbSHVapTempUnits.RightToLeft = RightToLeft.No
        lbSHVapTempUnits.Size = New Size(25, 17)
        lbSHVapTempUnits.TabIndex = 135
        lbSHVapTempUnits.Text = "dF"
        lbSHVapTempUnits.Visible = False
        '
        'lbEWTUnits
        '
        lbEWTUnits.BackColor = SystemColors.Control
        lbEWTUnits.Cursor = Cursors.Default
        lbEWTUnits.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbEWTUnits.ForeColor = SystemColors.ControlText
        lbEWTUnits.Location = New Point(166, 231)
        lbEWTUnits.Name = "lbEWTUnits"
        lbEWTUnits.RightToLeft = RightToLeft.No
        lbEWTUnits.Size = New Size(31, 17)
        lbEWTUnits.TabIndex = 99
        lbEWTUnits.Text = "dF"
        '
        'lbEWT
        '
        lbEWT.BackColor = SystemColors.Control
        lbEWT.Cursor = Cursors.Default
        lbEWT.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbEWT.ForeColor = SystemColors.ControlText
        lbEWT.Location = New Point(26, 230)
        lbEWT.Name = "lbEWT"
        lbEWT.RightToLeft = RightToLeft.No
        lbEWT.Size = New Size(74, 21)
        lbEWT.TabIndex = 98
        lbEWT.Text = "EWT"
        lbEWT.TextAlign = ContentAlignment.MiddleRight
        '
        'lbFluidWeightUnits
        '
        lbFluidWeightUnits.BackColor = SystemColors.Control
        lbFluidWeightUnits.Cursor = Cursors.Default
        lbFluidWeightUnits.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbFluidWeightUnits.ForeColor = SystemColors.ControlText
        lbFluidWeightUnits.Location = New Point(166, 204)
        lbFluidWeightUnits.Name = "lbFluidWeightUnits"
        lbFluidWeightUnits.RightToLeft = RightToLeft.No
        lbFluidWeightUnits.Size = New Size(29, 17)
        lbFluidWeightUnits.TabIndex = 97
        lbFluidWeightUnits.Text = "%"
        '
        'lbFluidWeight
        '
        lbFluidWeight.BackColor = SystemColors.Control
        lbFluidWeight.Cursor = Cursors.Default
        lbFluidWeight.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbFluidWeight.ForeColor = SystemColors.ControlText
        lbFluidWeight.Location = New Point(17, 204)
        lbFluidWeight.Name = "lbFluidWeight"
        lbFluidWeight.RightToLeft = RightToLeft.No
        lbFluidWeight.Size = New Size(83, 17)
        lbFluidWeight.TabIndex = 96
        lbFluidWeight.Text = "Fluid Weight"
        lbFluidWeight.TextAlign = ContentAlignment.MiddleRight
        '
        'lbFluid
        '
        lbFluid.BackColor = SystemColors.Control
        lbFluid.Cursor = Cursors.Default
        lbFluid.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbFluid.ForeColor = SystemColors.ControlText
        lbFluid.Location = New Point(17, 172)
        lbFluid.Name = "lbFluid"
        lbFluid.RightToLeft = RightToLeft.No
        lbFluid.Size = New Size(83, 20)
        lbFluid.TabIndex = 95
        lbFluid.Text = "Fluid"
        lbFluid.TextAlign = ContentAlignment.MiddleRight
        '
        'lbEWBUnits
        '
        lbEWBUnits.BackColor = SystemColors.Control
        lbEWBUnits.Cursor = Cursors.Default
        lbEWBUnits.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbEWBUnits.ForeColor = SystemColors.ControlText
        lbEWBUnits.Location = New Point(166, 146)
        lbEWBUnits.Name = "lbEWBUnits"
        lbEWBUnits.RightToLeft = RightToLeft.No
        lbEWBUnits.Size = New Size(25, 17)
        lbEWBUnits.TabIndex = 94
        lbEWBUnits.Text = "dF"
        '
        'lbElevUnits
        '
        lbElevUnits.BackColor = SystemColors.Control
        lbElevUnits.Cursor = Cursors.Default
        lbElevUnits.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbElevUnits.ForeColor = SystemColors.ControlText
        lbElevUnits.Location = New Point(166, 90)
        lbElevUnits.Name = "lbElevUnits"
        lbElevUnits.RightToLeft = RightToLeft.No
        lbElevUnits.Size = New Size(58, 17)
        lbElevUnits.TabIndex = 90
        lbElevUnits.Text = "feet"
        '
        'lbEWB
        '
        lbEWB.BackColor = SystemColors.Control
        lbEWB.Cursor = Cursors.Default
        lbEWB.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbEWB.ForeColor = SystemColors.ControlText
        lbEWB.Location = New Point(17, 145)
        lbEWB.Name = "lbEWB"
        lbEWB.RightToLeft = RightToLeft.No
        lbEWB.Size = New Size(83, 17)
        lbEWB.TabIndex = 93
        lbEWB.Text = "EWB"
        lbEWB.TextAlign = ContentAlignment.MiddleRight
        '
        'lbEDBUnits
        '
        lbEDBUnits.BackColor = SystemColors.Control
        lbEDBUnits.Cursor = Cursors.Default
        lbEDBUnits.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbEDBUnits.ForeColor = SystemColors.ControlText
        lbEDBUnits.Location = New Point(166, 117)
        lbEDBUnits.Name = "lbEDBUnits"
        lbEDBUnits.RightToLeft = RightToLeft.No
        lbEDBUnits.Size = New Size(25, 20)
        lbEDBUnits.TabIndex = 92
        lbEDBUnits.Text = "dF"
        '
        'lbElevation
        '
        lbElevation.BackColor = SystemColors.Control
        lbElevation.Cursor = Cursors.Default
        lbElevation.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbElevation.ForeColor = SystemColors.ControlText
        lbElevation.Location = New Point(17, 90)
        lbElevation.Name = "lbElevation"
        lbElevation.RightToLeft = RightToLeft.No
        lbElevation.Size = New Size(83, 17)
        lbElevation.TabIndex = 89
        lbElevation.Text = "Elevation"
        lbElevation.TextAlign = ContentAlignment.MiddleRight
        '
        'lbEDB
        '
        lbEDB.BackColor = SystemColors.Control
        lbEDB.Cursor = Cursors.Default
        lbEDB.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbEDB.ForeColor = SystemColors.ControlText
        lbEDB.Location = New Point(17, 117)
        lbEDB.Name = "lbEDB"
        lbEDB.RightToLeft = RightToLeft.No
        lbEDB.Size = New Size(83, 17)
        lbEDB.TabIndex = 91
        lbEDB.Text = "EDB"
        lbEDB.TextAlign = ContentAlignment.MiddleRight
        '
        'lbLiqTemp
        '
        lbLiqTemp.BackColor = SystemColors.Control
        lbLiqTemp.Cursor = Cursors.Default
        lbLiqTemp.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbLiqTemp.ForeColor = SystemColors.ControlText
        lbLiqTemp.Location = New Point(19, 378)
        lbLiqTemp.Name = "lbLiqTemp"
        lbLiqTemp.RightToLeft = RightToLeft.No
        lbLiqTemp.Size = New Size(81, 17)
        lbLiqTemp.TabIndex = 88
        lbLiqTemp.Text = "Liquid Temp"
        lbLiqTemp.TextAlign = ContentAlignment.MiddleRight
        '
        'lbLiqTempUnits
        '
        lbLiqTempUnits.BackColor = SystemColors.Control
        lbLiqTempUnits.Cursor = Cursors.Default
        lbLiqTempUnits.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbLiqTempUnits.ForeColor = SystemColors.ControlText
        lbLiqTempUnits.Location = New Point(166, 378)
        lbLiqTempUnits.Name = "lbLiqTempUnits"
        lbLiqTempUnits.RightToLeft = RightToLeft.No
        lbLiqTempUnits.Size = New Size(25, 18)
        lbLiqTempUnits.TabIndex = 87
        lbLiqTempUnits.Text = "dF"
        '
        'lbSuctTemp
        '
        lbSuctTemp.BackColor = SystemColors.Control
        lbSuctTemp.Cursor = Cursors.Default
        lbSuctTemp.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbSuctTemp.ForeColor = SystemColors.ControlText
        lbSuctTemp.Location = New Point(7, 350)
        lbSuctTemp.Name = "lbSuctTemp"
        lbSuctTemp.RightToLeft = RightToLeft.No
        lbSuctTemp.Size = New Size(93, 17)
        lbSuctTemp.TabIndex = 86
        lbSuctTemp.Text = "Suction Temp"
        lbSuctTemp.TextAlign = ContentAlignment.MiddleRight
        '
        'lbSuctTempUnits
        '
        lbSuctTempUnits.BackColor = SystemColors.Control
        lbSuctTempUnits.Cursor = Cursors.Default
        lbSuctTempUnits.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbSuctTempUnits.ForeColor = SystemColors.ControlText
        lbSuctTempUnits.Location = New Point(166, 350)
        lbSuctTempUnits.Name = "lbSuctTempUnits"
        lbSuctTempUnits.RightToLeft = RightToLeft.No
        lbSuctTempUnits.Size = New Size(25, 19)
        lbSuctTempUnits.TabIndex = 85
        lbSuctTempUnits.Text = "dF"
        '
        'LWTGPMfrm
        '
        LWTGPMfrm.Controls.Add(OptLWT)
        LWTGPMfrm.Controls.Add(OptGPM)
        LWTGPMfrm.Controls.Add(txEnteringLWTGPM)
        LWTGPMfrm.Controls.Add(lbEnteringLWTGPMUnits)
        LWTGPMfrm.Location = New Point(17, 251)
        LWTGPMfrm.Name = "LWTGPMfrm"
        LWTGPMfrm.Size = New Size(265, 63)
        LWTGPMfrm.TabIndex = 10
        LWTGPMfrm.TabStop = False
        '
        'OptLWT
        '
        OptLWT.BackColor = SystemColors.Control
        OptLWT.CheckAlign = ContentAlignment.MiddleRight
        OptLWT.Cursor = Cursors.Default
        OptLWT.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        OptLWT.ForeColor = SystemColors.ControlText
        OptLWT.Location = New Point(16, 12)
        OptLWT.Name = "OptLWT"
        OptLWT.RightToLeft = RightToLeft.No
        OptLWT.Size = New Size(59, 22)
        OptLWT.TabIndex = 10
        OptLWT.TabStop = True
        OptLWT.Text = "LWT"
        OptLWT.TextAlign = ContentAlignment.MiddleRight
        OptLWT.UseVisualStyleBackColor = False
        '
        'OptGPM
        '
        OptGPM.BackColor = SystemColors.Control
        OptGPM.CheckAlign = ContentAlignment.MiddleRight
        OptGPM.Checked = True
        OptGPM.Cursor = Cursors.Default
        OptGPM.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        OptGPM.ForeColor = SystemColors.ControlText
        OptGPM.Location = New Point(16, 38)
        OptGPM.Name = "OptGPM"
        OptGPM.RightToLeft = RightToLeft.No
        OptGPM.Size = New Size(59, 19)
        OptGPM.TabIndex = 11
        OptGPM.TabStop = True
        OptGPM.Text = "GPM"
        OptGPM.TextAlign = ContentAlignment.MiddleRight
        OptGPM.UseVisualStyleBackColor = False
        '
        'txEnteringLWTGPM
        '
        txEnteringLWTGPM.AcceptsReturn = True
        txEnteringLWTGPM.BackColor = SystemColors.Window
        txEnteringLWTGPM.Cursor = Cursors.Default
        txEnteringLWTGPM.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txEnteringLWTGPM.ForeColor = SystemColors.WindowText
        txEnteringLWTGPM.Location = New Point(89, 24)
        txEnteringLWTGPM.MaxLength = 0
        txEnteringLWTGPM.Name = "txEnteringLWTGPM"
        txEnteringLWTGPM.RightToLeft = RightToLeft.No
        txEnteringLWTGPM.Size = New Size(56, 22)
        txEnteringLWTGPM.TabIndex = 12
        txEnteringLWTGPM.Tag = "LWT"
        txEnteringLWTGPM.Text = "0"
        '
        'lbEnteringLWTGPMUnits
        '
        lbEnteringLWTGPMUnits.BackColor = SystemColors.Control
        lbEnteringLWTGPMUnits.Cursor = Cursors.Default
        lbEnteringLWTGPMUnits.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        lbEnteringLWTGPMUnits.ForeColor = SystemColors.ControlText
        lbEnteringLWTGPMUnits.Location = New Point(149, 27)
        lbEnteringLWTGPMUnits.Name = "lbEnteringLWTGPMUnits"
        lbEnteringLWTGPMUnits.RightToLeft = RightToLeft.No
        lbEnteringLWTGPMUnits.Size = New Size(31, 22)
        lbEnteringLWTGPMUnits.TabIndex = 100
        lbEnteringLWTGPMUnits.Text = "dF"
        lbEnteringLWTGPMUnits.Visible = False
        '
        'frLeaving
        '
        frLeaving.BackColor = SystemColors.Control
        frLeaving.Controls.Add(txRConn)
        frLeaving.Controls.Add(txSConn)
        frLeaving.Controls.Add(txSensBTU)
        frLeaving.Controls.Add(txModel)
        frLeaving.Controls.Add(txTotalBTU)
        frLeaving.Controls.Add(txLDB)
        frLeaving.Controls.Add(txAPD)
        frLeaving.Controls.Add(txFluidPD)
        frLeaving.Controls.Add(txLWB)
        frLeaving.Controls.Add(txFaceVel)
        frLeaving.Controls.Add(txFluidVel)
        frLeaving.Controls.Add(txLeavingLWTGPM)
        frLeaving.Controls.Add(lbLeave)
        frLeaving.Controls.Add(_lbConnQty_1)
        frLeaving.Controls.Add(_lbConnQty_0)
        frLeaving.Controls.Add(lbRConn)
        frLeaving.Controls.Add(lbSConn)
        frLeaving.Controls.Add(lbSensBTUUnits)
        frLeaving.Controls.Add(lbTotalBTUUnits)
        frLeaving.Controls.Add(lbLeavingLWTGPMUnits)
        frLeaving.Controls.Add(lbFluidPDUnits)
        frLeaving.Controls.Add(lbLeavingLWTGPM)
        frLeaving.Controls.Add(Label6)
        frLeaving.Controls.Add(lbSensBTU)
        frLeaving.Controls.Add(lbTotalBTU)
        frLeaving.Controls.Add(lbLDB)
        frLeaving.Controls.Add(lbLDBUnits)
        frLeaving.Controls.Add(lbLWB)
        frLeaving.Controls.Add(lbLWBUnits)
        frLeaving.Controls.Add(lbFaceVel)
        frLeaving.Controls.Add(lbAPD)
        frLeaving.Controls.Add(lbAPDUnits)
        frLeaving.Controls.Add(lbFluidVel)
        frLeaving.Controls.Add(lbFluidVelUnits)
        frLeaving.Controls.Add(lbFluidPD)
        frLeaving.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        frLeaving.ForeColor = Color.Blue
        frLeaving.Location = New Point(706, 4)
        frLeaving.Name = "frLeaving"
        frLeaving.Padding = New Padding(0)
        frLeaving.RightToLeft = RightToLeft.No
        frLeaving.Size = New Size(299, 438)
        frLeaving.TabIndex = 5
        frLeaving.TabStop = False
        '
        'txRConn
        '
        txRConn.AcceptsReturn = True
        txRConn.BackColor = SystemColors.Control
        txRConn.Cursor = Cursors.Default
        txRConn.Enabled = False
        txRConn.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txRConn.ForeColor = SystemColors.WindowText
        txRConn.Location = New Point(110, 362)
        txRConn.MaxLength = 0
        txRConn.Name = "txRConn"
        txRConn.ReadOnly = True
        txRConn.RightToLeft = RightToLeft.No
        txRConn.Size = New Size(90, 22)
        txRConn.TabIndex = 10
        txRConn.TabStop = False
        txRConn.Text = "(1) 2-1/2"
        txRConn.TextAlign = HorizontalAlignment.Center
        '
        'txSConn
        '
        txSConn.AcceptsReturn = True
        txSConn.BackColor = SystemColors.Control
        txSConn.Cursor = Cursors.Default
        txSConn.Enabled = False
        txSConn.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txSConn.ForeColor = SystemColors.WindowText
        txSConn.Location = New Point(110, 334)
        txSConn.MaxLength = 0
        txSConn.Name = "txSConn"
        txSConn.ReadOnly = True
        txSConn.RightToLeft = RightToLeft.No
        txSConn.Size = New Size(90, 22)
        txSConn.TabIndex = 9
        txSConn.TabStop = False
        txSConn.Text = "(1) 2-1/2"
        txSConn.TextAlign = HorizontalAlignment.Center
        '
        'txSensBTU
        '
        txSensBTU.AcceptsReturn = True
        txSensBTU.BackColor = SystemColors.Control
        txSensBTU.Cursor = Cursors.Default
        txSensBTU.Enabled = False
        txSensBTU.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txSensBTU.ForeColor = SystemColors.WindowText
        txSensBTU.Location = New Point(110, 58)
        txSensBTU.MaxLength = 0
        txSensBTU.Name = "txSensBTU"
        txSensBTU.ReadOnly = True
        txSensBTU.RightToLeft = RightToLeft.No
        txSensBTU.Size = New Size(91, 22)
        txSensBTU.TabIndex = 1
        txSensBTU.TabStop = False
        txSensBTU.Tag = "SensibleHeat"
        txSensBTU.Text = "1,000,000"
        '
        'txModel
        '
        txModel.AcceptsReturn = True
        txModel.BackColor = SystemColors.Control
        txModel.Cursor = Cursors.Default
        txModel.Enabled = False
        txModel.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txModel.ForeColor = SystemColors.WindowText
        txModel.Location = New Point(34, 403)
        txModel.MaxLength = 0
        txModel.Name = "txModel"
        txModel.ReadOnly = True
        txModel.RightToLeft = RightToLeft.No
        txModel.Size = New Size(230, 22)
        txModel.TabIndex = 0
        txModel.TabStop = False
        txModel.Tag = "MODEL"
        txModel.Text = "5WC - 10 - 45 x 132 x 10 - 12 AL"
        txModel.TextAlign = HorizontalAlignment.Center
        '
        'txTotalBTU
        '
        txTotalBTU.AcceptsReturn = True
        txTotalBTU.BackColor = SystemColors.Control
        txTotalBTU.Cursor = Cursors.Default
        txTotalBTU.Enabled = False
        txTotalBTU.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txTotalBTU.ForeColor = SystemColors.WindowText
        txTotalBTU.Location = New Point(110, 30)
        txTotalBTU.MaxLength = 0
        txTotalBTU.Name = "txTotalBTU"
        txTotalBTU.ReadOnly = True
        txTotalBTU.RightToLeft = RightToLeft.No
        txTotalBTU.Size = New Size(91, 22)
        txTotalBTU.TabIndex = 0
        txTotalBTU.TabStop = False
        txTotalBTU.Tag = "TotalBTU"
        txTotalBTU.Text = "1,000,000"
        '
        'txLDB
        '
        txLDB.AcceptsReturn = True
        txLDB.BackColor = SystemColors.Control
        txLDB.Cursor = Cursors.Default
        txLDB.Enabled = False
        txLDB.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txLDB.ForeColor = SystemColors.WindowText
        txLDB.Location = New Point(110, 99)
        txLDB.MaxLength = 0
        txLDB.Name = "txLDB"
        txLDB.ReadOnly = True
        txLDB.RightToLeft = RightToLeft.No
        txLDB.Size = New Size(56, 22)
        txLDB.TabIndex = 2
        txLDB.TabStop = False
        txLDB.Tag = "LDB"
        txLDB.Text = "54.7"
        '
        'txAPD
        '
        txAPD.AcceptsReturn = True
        txAPD.BackColor = SystemColors.Control
        txAPD.Cursor = Cursors.Default
        txAPD.Enabled = False
        txAPD.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txAPD.ForeColor = SystemColors.WindowText
        txAPD.Location = New Point(111, 196)
        txAPD.MaxLength = 0
        txAPD.Name = "txAPD"
        txAPD.ReadOnly = True
        txAPD.RightToLeft = RightToLeft.No
        txAPD.Size = New Size(55, 22)
        txAPD.TabIndex = 5
        txAPD.TabStop = False
        txAPD.Text = "0.75"
        '
        'txFluidPD
        '
        txFluidPD.AcceptsReturn = True
        txFluidPD.BackColor = SystemColors.Control
        txFluidPD.Cursor = Cursors.Default
        txFluidPD.Enabled = False
        txFluidPD.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txFluidPD.ForeColor = SystemColors.WindowText
        txFluidPD.Location = New Point(110, 293)
        txFluidPD.MaxLength = 0
        txFluidPD.Name = "txFluidPD"
        txFluidPD.ReadOnly = True
        txFluidPD.RightToLeft = RightToLeft.No
        txFluidPD.Size = New Size(56, 22)
        txFluidPD.TabIndex = 8
        txFluidPD.TabStop = False
        txFluidPD.Tag = "FLUIDPD"
        txFluidPD.Text = "10.32"
        '
        'txLWB
        '
        txLWB.AcceptsReturn = True
        txLWB.BackColor = SystemColors.Control
        txLWB.Cursor = Cursors.Default
        txLWB.Enabled = False
        txLWB.Font = New Font("Arial", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        txLWB.ForeColor = SystemColors.WindowText
        txLWB.Location = New Point(110, 127)
        txLWB.MaxLength = 0
        txLWB.Name = "txLWB"
        txLWB.ReadOnly = True
        txLWB.RightToLeft = RightToLeft.No
        txLWB.Size = New Size(56, 22)
        txLWB.TabIndex = 3
        txLWB.TabStop = False
        txLWB.Tag = "LWB"
        txLWB.Text = "54.1"
        '
        'txFaceVel
        '
        txFaceVel.AcceptsReturn = True
        txFaceVel.BackColor = SystemColors.Control
        txFaceVel.Cursor = Cursors.Default
        txFaceVel.Enabled = False
    End Sub
#End Region
End Class
