Partial Class MainFrm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainFrm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DXCircuiting = New System.Windows.Forms.Button()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuJobOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeparator1a = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintBatch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPrintSavedJob = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparatorPsychometric = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPsychometricChart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisableAHRIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisableProgramLimitsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportSavedJobsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DebugInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BatchPrintingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteJobsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ManageDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripComboBoxPRINOVIODataFiles = New System.Windows.Forms.ToolStripComboBox()
        Me.mnuDisableConnLimits = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisableRefpropToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncreaseFinHeightToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IncreaseFinLengthToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateDebugLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckForUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownloadPageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparatorAbout = New System.Windows.Forms.ToolStripSeparator()
        Me.ContactUsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparatorContactUs = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReportInSIUnitsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabStandard = New System.Windows.Forms.TabPage()
        Me.TabCXAdv = New System.Windows.Forms.TabPage()
        Me.ARINoticeAdvanced = New System.Windows.Forms.Label()
        Me.adv_lnkStatus = New System.Windows.Forms.LinkLabel()
        Me.adv_lbStatus = New System.Windows.Forms.Label()
        Me.rec_grpParameters = New System.Windows.Forms.GroupBox()
        Me.rec_lbFlowRate = New System.Windows.Forms.Label()
        Me.rec_lbTHR = New System.Windows.Forms.Label()
        Me.rec_lbCondLoad = New System.Windows.Forms.Label()
        Me.rec_txFlowRate = New System.Windows.Forms.TextBox()
        Me.rec_txTHR = New System.Windows.Forms.TextBox()
        Me.rec_txCondLoad = New System.Windows.Forms.TextBox()
        Me.adv_dgvCircuitGrid = New System.Windows.Forms.DataGridView()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.adv_txTotalBTU = New System.Windows.Forms.TextBox()
        Me.adv_txFluidPD = New System.Windows.Forms.TextBox()
        Me.adv_txLDB = New System.Windows.Forms.TextBox()
        Me.adv_txFaceVel = New System.Windows.Forms.TextBox()
        Me.adv_txAPD = New System.Windows.Forms.TextBox()
        Me.adv_txNumCircuits = New System.Windows.Forms.TextBox()
        Me.adv_txLeavingLWTGPM = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.adv_lbLWTUnits = New System.Windows.Forms.Label()
        Me.adv_lbFluidPDUnits = New System.Windows.Forms.Label()
        Me.adv_lbLeavingLWTGPM = New System.Windows.Forms.Label()
        Me.adv_lbFaceVel2 = New System.Windows.Forms.Label()
        Me.adv_lbTotalBTU = New System.Windows.Forms.Label()
        Me.adv_lbLDB = New System.Windows.Forms.Label()
        Me.adv_lbLDBUnits = New System.Windows.Forms.Label()
        Me.adv_lbFaceVel = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rec_txMaxRefPD = New System.Windows.Forms.TextBox()
        Me.rec_lbMaxRefPD = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.adv_txLiquidHeaderLen = New System.Windows.Forms.TextBox()
        Me.adv_txDrainHeaderLen = New System.Windows.Forms.TextBox()
        Me.adv_txHotGasHeaderLen = New System.Windows.Forms.TextBox()
        Me.btnAdvRun = New System.Windows.Forms.Button()
        Me.adv_txVaporTemp = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.adv_optSCFM = New System.Windows.Forms.RadioButton()
        Me.adv_optACFM = New System.Windows.Forms.RadioButton()
        Me.adv_cbFluid = New System.Windows.Forms.ComboBox()
        Me.adv_txEDB = New System.Windows.Forms.TextBox()
        Me.adv_txInputCFM = New System.Windows.Forms.TextBox()
        Me.adv_txElevation = New System.Windows.Forms.TextBox()
        Me.adv_txCondTemp = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.adv_lbVaporTempUnits = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.adv_lblOutputCFM = New System.Windows.Forms.Label()
        Me.adv_lbOutCFMCaption = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.adv_lbEDBUnits = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.adv_lbCondTempUnits = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.adv_txSubCoolerTubesPerCirc = New System.Windows.Forms.TextBox()
        Me.adv_lbSubCoolerTubesPerCirc2 = New System.Windows.Forms.Label()
        Me.adv_lbSubCoolerTubesPerCirc = New System.Windows.Forms.Label()
        Me.adv_txSubCoolerTubes = New System.Windows.Forms.TextBox()
        Me.adv_lbSubCoolerTubes = New System.Windows.Forms.Label()
        Me.adv_txTubesPerCircuit = New System.Windows.Forms.TextBox()
        Me.adv_optUserCircuits = New System.Windows.Forms.RadioButton()
        Me.adv_optFullCircuits = New System.Windows.Forms.RadioButton()
        Me.adv_lbTubesPerCircuit = New System.Windows.Forms.Label()
        Me.adv_txOutsideSurfaceFF = New System.Windows.Forms.TextBox()
        Me.adv_chkSameEnd = New System.Windows.Forms.CheckBox()
        Me.adv_txInsideTubeFF = New System.Windows.Forms.TextBox()
        Me.adv_cbTubeMatl = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.adv_chkRifled = New System.Windows.Forms.CheckBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.adv_txFinL = New System.Windows.Forms.TextBox()
        Me.adv_txFinH = New System.Windows.Forms.TextBox()
        Me.adv_cbMode = New System.Windows.Forms.ComboBox()
        Me.adv_cbConnType = New System.Windows.Forms.ComboBox()
        Me.adv_cbNumCircuits = New System.Windows.Forms.ComboBox()
        Me.adv_cbRows = New System.Windows.Forms.ComboBox()
        Me.adv_cbFinThickness = New System.Windows.Forms.ComboBox()
        Me.adv_cbFinMatl = New System.Windows.Forms.ComboBox()
        Me.adv_cbFpi = New System.Windows.Forms.ComboBox()
        Me.adv_cbTubeWall = New System.Windows.Forms.ComboBox()
        Me.adv_cbTubeDia = New System.Windows.Forms.ComboBox()
        Me.adv_cbFlowType = New System.Windows.Forms.ComboBox()
        Me.adv_cbFinType = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.adv_lbNumCircuits = New System.Windows.Forms.Label()
        Me.adv_lbRows = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.adv_lbFpi = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.adv_lbFlowType = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TabRating = New System.Windows.Forms.TabPage()
        Me.adv_grpCircuitOptions = New System.Windows.Forms.GroupBox()
        Me.lblDotDit = New System.Windows.Forms.Label()
        Me.lblNt = New System.Windows.Forms.Label()
        Me.lblSf = New System.Windows.Forms.Label()
        Me.lblFaceArea = New System.Windows.Forms.Label()
        Me.adv_grpOutputs = New System.Windows.Forms.GroupBox()
        Me.adv_txFloodRefCharge = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.adv_txTotalRefCharge = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.adv_txCoilRefCharge = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.adv_txOutConnHG = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.adv_txOutConnDL = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.adv_txOutConnLL = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.adv_txQcoil = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.adv_txDelPrCoil = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.adv_txAmtSubcooling = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.adv_txTrq10 = New System.Windows.Forms.TextBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.adv_txDelPrsc = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.adv_txNcsc = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.adv_txQsub = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.adv_txNtsc = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.adv_txGLIDEi = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.adv_txrQdsQcds = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.adv_txQcds = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.adv_txPrq20 = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.adv_txTrq20 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lstValidOptions = New System.Windows.Forms.ListBox()
        Me.TabSelection = New System.Windows.Forms.TabPage()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.sel_lvHGConnections2 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.sel_lvHGConnections = New System.Windows.Forms.ListView()
        Me.Size = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FPM = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DelT = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.sel_lbCoil2 = New System.Windows.Forms.Label()
        Me.sel_lbCoil1 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.sel_lbColumn1 = New System.Windows.Forms.Label()
        Me.sel_Panel2 = New System.Windows.Forms.Panel()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.sel_txLiqTempSc2 = New System.Windows.Forms.TextBox()
        Me.sel_txRows2 = New System.Windows.Forms.TextBox()
        Me.sel_txFpi2 = New System.Windows.Forms.TextBox()
        Me.sel_txNumCircuits2 = New System.Windows.Forms.TextBox()
        Me.sel_txFloodCharge2 = New System.Windows.Forms.TextBox()
        Me.sel_txStandardCFM2 = New System.Windows.Forms.TextBox()
        Me.sel_txLDB2 = New System.Windows.Forms.TextBox()
        Me.sel_txTotalCharge2 = New System.Windows.Forms.TextBox()
        Me.sel_txHeatRejection2 = New System.Windows.Forms.TextBox()
        Me.sel_txAPD2 = New System.Windows.Forms.TextBox()
        Me.sel_txCoilCharge2 = New System.Windows.Forms.TextBox()
        Me.sel_txRPD2 = New System.Windows.Forms.TextBox()
        Me.sel_txSatLiqTemp2 = New System.Windows.Forms.TextBox()
        Me.sel_txConnHG2 = New System.Windows.Forms.TextBox()
        Me.sel_txGlide2 = New System.Windows.Forms.TextBox()
        Me.sel_txScTubes2 = New System.Windows.Forms.TextBox()
        Me.sel_txConnLL2 = New System.Windows.Forms.TextBox()
        Me.sel_txScCircuits2 = New System.Windows.Forms.TextBox()
        Me.sel_txActualSubcooling2 = New System.Windows.Forms.TextBox()
        Me.sel_txFlowRate2 = New System.Windows.Forms.TextBox()
        Me.sel_txLiqTempSc = New System.Windows.Forms.TextBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.sel_txFloodCharge = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.sel_txTotalCharge = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.sel_txCoilCharge = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.sel_txConnHG = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.sel_txConnLL = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.sel_txFlowRate = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.sel_txActualSubcooling = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.sel_txScCircuits = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.sel_txScTubes = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.sel_txGlide = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.sel_txSatLiqTemp = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.sel_txRPD = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.sel_txAPD = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.sel_txHeatRejection = New System.Windows.Forms.TextBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.sel_txLDB = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.sel_txStandardCFM = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.sel_txNumCircuits = New System.Windows.Forms.TextBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.sel_txFpi = New System.Windows.Forms.TextBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.sel_txRows = New System.Windows.Forms.TextBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.TabReclaim = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.rec_lvHGConnections2 = New System.Windows.Forms.ListView()
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.rec_lbCoil2 = New System.Windows.Forms.Label()
        Me.rec_lvHGConnections = New System.Windows.Forms.ListView()
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.rec_lbCoil1 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.rec_Panel2 = New System.Windows.Forms.Panel()
        Me.rec_txRows2 = New System.Windows.Forms.TextBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.rec_txTargetCondLoad2 = New System.Windows.Forms.TextBox()
        Me.rec_txFpi2 = New System.Windows.Forms.TextBox()
        Me.rec_txNumCircuits2 = New System.Windows.Forms.TextBox()
        Me.rec_txStandardCFM2 = New System.Windows.Forms.TextBox()
        Me.rec_txFloodCharge2 = New System.Windows.Forms.TextBox()
        Me.rec_txLDB2 = New System.Windows.Forms.TextBox()
        Me.rec_txHeatRejection2 = New System.Windows.Forms.TextBox()
        Me.rec_txTotalCharge2 = New System.Windows.Forms.TextBox()
        Me.rec_txAPD2 = New System.Windows.Forms.TextBox()
        Me.rec_txRPD2 = New System.Windows.Forms.TextBox()
        Me.rec_txCoilCharge2 = New System.Windows.Forms.TextBox()
        Me.rec_txRefTempLvg2 = New System.Windows.Forms.TextBox()
        Me.rec_txGlide2 = New System.Windows.Forms.TextBox()
        Me.rec_txConnHG2 = New System.Windows.Forms.TextBox()
        Me.rec_txTargetTHR2 = New System.Windows.Forms.TextBox()
        Me.rec_txTargetFlowRate2 = New System.Windows.Forms.TextBox()
        Me.rec_txConnLL2 = New System.Windows.Forms.TextBox()
        Me.rec_txTargetQual2 = New System.Windows.Forms.TextBox()
        Me.rec_txTargetCondLoad = New System.Windows.Forms.TextBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.rec_txFloodCharge = New System.Windows.Forms.TextBox()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.rec_txTotalCharge = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.rec_txCoilCharge = New System.Windows.Forms.TextBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.rec_txConnHG = New System.Windows.Forms.TextBox()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.rec_txConnLL = New System.Windows.Forms.TextBox()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.rec_txTargetQual = New System.Windows.Forms.TextBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.rec_txTargetFlowRate = New System.Windows.Forms.TextBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.rec_txTargetTHR = New System.Windows.Forms.TextBox()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.rec_txGlide = New System.Windows.Forms.TextBox()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.rec_txRefTempLvg = New System.Windows.Forms.TextBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.rec_txRPD = New System.Windows.Forms.TextBox()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.rec_txAPD = New System.Windows.Forms.TextBox()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.rec_txHeatRejection = New System.Windows.Forms.TextBox()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.rec_txLDB = New System.Windows.Forms.TextBox()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.rec_txStandardCFM = New System.Windows.Forms.TextBox()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.rec_txNumCircuits = New System.Windows.Forms.TextBox()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.rec_txFpi = New System.Windows.Forms.TextBox()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.rec_txRows = New System.Windows.Forms.TextBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.StatusStripMain = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.LabelCircuitInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Versionlbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PanelStandard = New System.Windows.Forms.Panel()
        Me.ARINotice = New System.Windows.Forms.Label()
        Me.frConstruction = New System.Windows.Forms.GroupBox()
        Me.cbCircuting = New System.Windows.Forms.ComboBox()
        Me.txFinL = New System.Windows.Forms.TextBox()
        Me.txFinH = New System.Windows.Forms.TextBox()
        Me.cbMode = New System.Windows.Forms.ComboBox()
        Me.cbCasing = New System.Windows.Forms.ComboBox()
        Me.cbHand = New System.Windows.Forms.ComboBox()
        Me.cbConnections = New System.Windows.Forms.ComboBox()
        Me.cbRows = New System.Windows.Forms.ComboBox()
        Me.txQuantity = New System.Windows.Forms.TextBox()
        Me.cbFinThickness = New System.Windows.Forms.ComboBox()
        Me.cbFinMaterial = New System.Windows.Forms.ComboBox()
        Me.cbFpi = New System.Windows.Forms.ComboBox()
        Me.cbTubeWall = New System.Windows.Forms.ComboBox()
        Me.cbTubeSurface = New System.Windows.Forms.ComboBox()
        Me.cbTubeDia = New System.Windows.Forms.ComboBox()
        Me.cbDuty = New System.Windows.Forms.ComboBox()
        Me.cbFinType = New System.Windows.Forms.ComboBox()
        Me.cbTubeType = New System.Windows.Forms.ComboBox()
        Me.lbCircuiting = New System.Windows.Forms.Label()
        Me.lbFinUnits = New System.Windows.Forms.Label()
        Me.lbFLUnits = New System.Windows.Forms.Label()
        Me.lbFHUnits = New System.Windows.Forms.Label()
        Me.lbCasing = New System.Windows.Forms.Label()
        Me.lbHand = New System.Windows.Forms.Label()
        Me.lbConnection = New System.Windows.Forms.Label()
        Me.lbRow = New System.Windows.Forms.Label()
        Me.lbFinL = New System.Windows.Forms.Label()
        Me.lbFinH = New System.Windows.Forms.Label()
        Me.lbQuantity = New System.Windows.Forms.Label()
        Me.lbFinThickness = New System.Windows.Forms.Label()
        Me.lbMaterial = New System.Windows.Forms.Label()
        Me.lbFpi = New System.Windows.Forms.Label()
        Me.lbTubeType = New System.Windows.Forms.Label()
        Me.lbTubeDia = New System.Windows.Forms.Label()
        Me.lbPrgmMode = New System.Windows.Forms.Label()
        Me.lbCoilDuty = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbTubeWall = New System.Windows.Forms.Label()
        Me.lbTubeSurface = New System.Windows.Forms.Label()
        Me.lbFinType = New System.Windows.Forms.Label()
        Me.frEntering = New System.Windows.Forms.GroupBox()
        Me.lbEnter = New System.Windows.Forms.Label()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.optSCFM = New System.Windows.Forms.RadioButton()
        Me.txInputCFM = New System.Windows.Forms.TextBox()
        Me.optACFM = New System.Windows.Forms.RadioButton()
        Me.lbOutCFMCaption = New System.Windows.Forms.Label()
        Me.FluidFoulingInterior = New System.Windows.Forms.TextBox()
        Me.FluidFoulingLable = New System.Windows.Forms.Label()
        Me.txSHVapTemp = New System.Windows.Forms.TextBox()
        Me.cbFluid = New System.Windows.Forms.ComboBox()
        Me.txElevation = New System.Windows.Forms.TextBox()
        Me.txEWT = New System.Windows.Forms.TextBox()
        Me.txFluidWeight = New System.Windows.Forms.TextBox()
        Me.txEWB = New System.Windows.Forms.TextBox()
        Me.txEDB = New System.Windows.Forms.TextBox()
        Me.txLiqTemp = New System.Windows.Forms.TextBox()
        Me.txSuctTemp = New System.Windows.Forms.TextBox()
        Me.lbSHVapTemp = New System.Windows.Forms.Label()
        Me.lbSHVapTempUnits = New System.Windows.Forms.Label()
        Me.lbEWTUnits = New System.Windows.Forms.Label()
        Me.lbEWT = New System.Windows.Forms.Label()
        Me.lbFluidWeightUnits = New System.Windows.Forms.Label()
        Me.lbFluidWeight = New System.Windows.Forms.Label()
        Me.lbFluid = New System.Windows.Forms.Label()
        Me.lbEWBUnits = New System.Windows.Forms.Label()
        Me.lbElevUnits = New System.Windows.Forms.Label()
        Me.lbEWB = New System.Windows.Forms.Label()
        Me.lbEDBUnits = New System.Windows.Forms.Label()
        Me.lbElevation = New System.Windows.Forms.Label()
        Me.lbEDB = New System.Windows.Forms.Label()
        Me.lbLiqTemp = New System.Windows.Forms.Label()
        Me.lbLiqTempUnits = New System.Windows.Forms.Label()
        Me.lbSuctTemp = New System.Windows.Forms.Label()
        Me.lbSuctTempUnits = New System.Windows.Forms.Label()
        Me.LWTGPMfrm = New System.Windows.Forms.GroupBox()
        Me.OptLWT = New System.Windows.Forms.RadioButton()
        Me.OptGPM = New System.Windows.Forms.RadioButton()
        Me.txEnteringLWTGPM = New System.Windows.Forms.TextBox()
        Me.lbEnteringLWTGPMUnits = New System.Windows.Forms.Label()
        Me.frLeaving = New System.Windows.Forms.GroupBox()
        Me.txRConn = New System.Windows.Forms.TextBox()
        Me.txSConn = New System.Windows.Forms.TextBox()
        Me.txSensBTU = New System.Windows.Forms.TextBox()
        Me.txModel = New System.Windows.Forms.TextBox()
        Me.txTotalBTU = New System.Windows.Forms.TextBox()
        Me.txLDB = New System.Windows.Forms.TextBox()
        Me.txAPD = New System.Windows.Forms.TextBox()
        Me.txFluidPD = New System.Windows.Forms.TextBox()
        Me.txLWB = New System.Windows.Forms.TextBox()
        Me.txFaceVel = New System.Windows.Forms.TextBox()
        Me.txFluidVel = New System.Windows.Forms.TextBox()
        Me.txLeavingLWTGPM = New System.Windows.Forms.TextBox()
        Me.lbLeave = New System.Windows.Forms.Label()
        Me._lbConnQty_1 = New System.Windows.Forms.Label()
        Me._lbConnQty_0 = New System.Windows.Forms.Label()
        Me.lbRConn = New System.Windows.Forms.Label()
        Me.lbSConn = New System.Windows.Forms.Label()
        Me.lbSensBTUUnits = New System.Windows.Forms.Label()
        Me.lbTotalBTUUnits = New System.Windows.Forms.Label()
        Me.lbLeavingLWTGPMUnits = New System.Windows.Forms.Label()
        Me.lbFluidPDUnits = New System.Windows.Forms.Label()
        Me.lbLeavingLWTGPM = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbSensBTU = New System.Windows.Forms.Label()
        Me.lbTotalBTU = New System.Windows.Forms.Label()
        Me.lbLDB = New System.Windows.Forms.Label()
        Me.lbLDBUnits = New System.Windows.Forms.Label()
        Me.lbLWB = New System.Windows.Forms.Label()
        Me.lbLWBUnits = New System.Windows.Forms.Label()
        Me.lbFaceVel = New System.Windows.Forms.Label()
        Me.lbAPD = New System.Windows.Forms.Label()
        Me.lbAPDUnits = New System.Windows.Forms.Label()
        Me.lbFluidVel = New System.Windows.Forms.Label()
        Me.lbFluidVelUnits = New System.Windows.Forms.Label()
        Me.lbFluidPD = New System.Windows.Forms.Label()
        Me.btnRunCoil = New System.Windows.Forms.Button()
        Me.PanelCircuitGridBackground = New System.Windows.Forms.Panel()
        Me.dgvCircuitGrid = New System.Windows.Forms.DataGridView()
        Me.ToolStripIcons = New System.Windows.Forms.ToolStrip()
        Me.tsbNew = New System.Windows.Forms.ToolStripButton()
        Me.tsbOpen = New System.Windows.Forms.ToolStripButton()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.GroupBoxToolStrip = New System.Windows.Forms.GroupBox()
        Me.ToolStripLabel1 = New System.Windows.Forms.Label()
        Me.txJobName = New System.Windows.Forms.TextBox()
        Me.ToolStripLabelTag = New System.Windows.Forms.Label()
        Me.cboCoilType = New System.Windows.Forms.ComboBox()
        Me.ToolStripLabelCoilType = New System.Windows.Forms.Label()
        Me.cbCoilTag = New System.Windows.Forms.ComboBox()
        Me.MainMenu1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabCXAdv.SuspendLayout()
        Me.rec_grpParameters.SuspendLayout()
        CType(Me.adv_dgvCircuitGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabRating.SuspendLayout()
        Me.adv_grpCircuitOptions.SuspendLayout()
        Me.adv_grpOutputs.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabSelection.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.sel_Panel2.SuspendLayout()
        Me.TabReclaim.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.rec_Panel2.SuspendLayout()
        Me.StatusStripMain.SuspendLayout()
        Me.PanelStandard.SuspendLayout()
        Me.frConstruction.SuspendLayout()
        Me.frEntering.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.LWTGPMfrm.SuspendLayout()
        Me.frLeaving.SuspendLayout()
        Me.PanelCircuitGridBackground.SuspendLayout()
        CType(Me.dgvCircuitGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripIcons.SuspendLayout()
        Me.GroupBoxToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'DXCircuiting
        '
        Me.DXCircuiting.BackColor = System.Drawing.SystemColors.Control
        Me.DXCircuiting.Cursor = System.Windows.Forms.Cursors.Default
        Me.DXCircuiting.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DXCircuiting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DXCircuiting.Location = New System.Drawing.Point(121, 444)
        Me.DXCircuiting.Name = "DXCircuiting"
        Me.DXCircuiting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DXCircuiting.Size = New System.Drawing.Size(230, 27)
        Me.DXCircuiting.TabIndex = 14
        Me.DXCircuiting.TabStop = False
        Me.DXCircuiting.Text = "SELECT CIRCUIT"
        Me.ToolTip1.SetToolTip(Me.DXCircuiting, "View Circuit Loading, Select Face Split, TXV's or HGB")
        Me.DXCircuiting.UseVisualStyleBackColor = True
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.AdminToolStripMenuItem, Me.mnuTools, Me.TestToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MainMenu1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.MainMenu1.Size = New System.Drawing.Size(1016, 24)
        Me.MainMenu1.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.mnuJobOpen, Me.mnuSave, Me.mnuSeparator1a, Me.mnuPrint, Me.mnuPrintBatch, Me.mnuPrintSavedJob, Me.ToolStripSeparatorPsychometric, Me.mnuPsychometricChart, Me.mnuSeparator2, Me.mnuExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(228, 22)
        Me.NewToolStripMenuItem.Text = "&New..."
        '
        'mnuJobOpen
        '
        Me.mnuJobOpen.Image = CType(resources.GetObject("mnuJobOpen.Image"), System.Drawing.Image)
        Me.mnuJobOpen.Name = "mnuJobOpen"
        Me.mnuJobOpen.Size = New System.Drawing.Size(228, 22)
        Me.mnuJobOpen.Text = "&Open..."
        '
        'mnuSave
        '
        Me.mnuSave.Image = CType(resources.GetObject("mnuSave.Image"), System.Drawing.Image)
        Me.mnuSave.Name = "mnuSave"
        Me.mnuSave.Size = New System.Drawing.Size(228, 22)
        Me.mnuSave.Text = "&Save..."
        '
        'mnuSeparator1a
        '
        Me.mnuSeparator1a.Name = "mnuSeparator1a"
        Me.mnuSeparator1a.Size = New System.Drawing.Size(225, 6)
        '
        'mnuPrint
        '
        Me.mnuPrint.Image = CType(resources.GetObject("mnuPrint.Image"), System.Drawing.Image)
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(228, 22)
        Me.mnuPrint.Text = "&Print..."
        '
        'mnuPrintBatch
        '
        Me.mnuPrintBatch.Image = CType(resources.GetObject("mnuPrintBatch.Image"), System.Drawing.Image)
        Me.mnuPrintBatch.Name = "mnuPrintBatch"
        Me.mnuPrintBatch.Size = New System.Drawing.Size(228, 22)
        Me.mnuPrintBatch.Text = "Print &Batch..."
        '
        'mnuPrintSavedJob
        '
        Me.mnuPrintSavedJob.Image = CType(resources.GetObject("mnuPrintSavedJob.Image"), System.Drawing.Image)
        Me.mnuPrintSavedJob.Name = "mnuPrintSavedJob"
        Me.mnuPrintSavedJob.Size = New System.Drawing.Size(228, 22)
        Me.mnuPrintSavedJob.Text = "Print Saved &Job..."
        '
        'ToolStripSeparatorPsychometric
        '
        Me.ToolStripSeparatorPsychometric.Name = "ToolStripSeparatorPsychometric"
        Me.ToolStripSeparatorPsychometric.Size = New System.Drawing.Size(225, 6)
        Me.ToolStripSeparatorPsychometric.Visible = False
        '
        'mnuPsychometricChart
        '
        Me.mnuPsychometricChart.Enabled = False
        Me.mnuPsychometricChart.Name = "mnuPsychometricChart"
        Me.mnuPsychometricChart.Size = New System.Drawing.Size(228, 22)
        Me.mnuPsychometricChart.Text = "Display Psychometric Chart..."
        Me.mnuPsychometricChart.Visible = False
        '
        'mnuSeparator2
        '
        Me.mnuSeparator2.Name = "mnuSeparator2"
        Me.mnuSeparator2.Size = New System.Drawing.Size(225, 6)
        '
        'mnuExit
        '
        Me.mnuExit.Image = CType(resources.GetObject("mnuExit.Image"), System.Drawing.Image)
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(228, 22)
        Me.mnuExit.Text = "&Exit"
        '
        'AdminToolStripMenuItem
        '
        Me.AdminToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DisableAHRIToolStripMenuItem, Me.DisableProgramLimitsToolStripMenuItem})
        Me.AdminToolStripMenuItem.Name = "AdminToolStripMenuItem"
        Me.AdminToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.AdminToolStripMenuItem.Text = "&Admin"
        Me.AdminToolStripMenuItem.Visible = False
        '
        'DisableAHRIToolStripMenuItem
        '
        Me.DisableAHRIToolStripMenuItem.Name = "DisableAHRIToolStripMenuItem"
        Me.DisableAHRIToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.DisableAHRIToolStripMenuItem.Text = "Disable &AHRI Warnings"
        '
        'DisableProgramLimitsToolStripMenuItem
        '
        Me.DisableProgramLimitsToolStripMenuItem.Name = "DisableProgramLimitsToolStripMenuItem"
        Me.DisableProgramLimitsToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.DisableProgramLimitsToolStripMenuItem.Text = "Disable &Program Limits"
        '
        'mnuTools
        '
        Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportSavedJobsToolStripMenuItem, Me.ViewDatabaseToolStripMenuItem, Me.DebugInfoToolStripMenuItem, Me.BatchPrintingToolStripMenuItem, Me.ToolStripSeparator4, Me.DeleteJobsToolStripMenuItem, Me.ToolStripSeparator3, Me.ManageDatabaseToolStripMenuItem, Me.ToolStripSeparator5, Me.ReportInSIUnitsToolStripMenuItem})
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(46, 20)
        Me.mnuTools.Text = "&Tools"
        '
        'ImportSavedJobsToolStripMenuItem
        '
        Me.ImportSavedJobsToolStripMenuItem.Enabled = False
        Me.ImportSavedJobsToolStripMenuItem.Image = CType(resources.GetObject("ImportSavedJobsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ImportSavedJobsToolStripMenuItem.Name = "ImportSavedJobsToolStripMenuItem"
        Me.ImportSavedJobsToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.ImportSavedJobsToolStripMenuItem.Text = "&Import Saved Jobs..."
        Me.ImportSavedJobsToolStripMenuItem.Visible = False
        '
        'ViewDatabaseToolStripMenuItem
        '
        Me.ViewDatabaseToolStripMenuItem.Image = CType(resources.GetObject("ViewDatabaseToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ViewDatabaseToolStripMenuItem.Name = "ViewDatabaseToolStripMenuItem"
        Me.ViewDatabaseToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.ViewDatabaseToolStripMenuItem.Text = "&View Data..."
        Me.ViewDatabaseToolStripMenuItem.Visible = False
        '
        'DebugInfoToolStripMenuItem
        '
        Me.DebugInfoToolStripMenuItem.Image = CType(resources.GetObject("DebugInfoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DebugInfoToolStripMenuItem.Name = "DebugInfoToolStripMenuItem"
        Me.DebugInfoToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.DebugInfoToolStripMenuItem.Text = "&Settings..."
        Me.DebugInfoToolStripMenuItem.Visible = False
        '
        'BatchPrintingToolStripMenuItem
        '
        Me.BatchPrintingToolStripMenuItem.Name = "BatchPrintingToolStripMenuItem"
        Me.BatchPrintingToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.BatchPrintingToolStripMenuItem.Text = "&Batch Printing"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(176, 6)
        '
        'DeleteJobsToolStripMenuItem
        '
        Me.DeleteJobsToolStripMenuItem.Image = CType(resources.GetObject("DeleteJobsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DeleteJobsToolStripMenuItem.Name = "DeleteJobsToolStripMenuItem"
        Me.DeleteJobsToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.DeleteJobsToolStripMenuItem.Text = "&Delete Jobs..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(176, 6)
        '
        'ManageDatabaseToolStripMenuItem
        '
        Me.ManageDatabaseToolStripMenuItem.Image = CType(resources.GetObject("ManageDatabaseToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManageDatabaseToolStripMenuItem.Name = "ManageDatabaseToolStripMenuItem"
        Me.ManageDatabaseToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.ManageDatabaseToolStripMenuItem.Text = "&Manage Database..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(177, 6)
        '
        'ReportInSIUnitsToolStripMenuItem
        '
        Me.ReportInSIUnitsToolStripMenuItem.Name = "ReportInSIUnitsToolStripMenuItem"
        Me.ReportInSIUnitsToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ReportInSIUnitsToolStripMenuItem.Text = "Report in SI units"
        '
        'TestToolStripMenuItem
        '
        Me.TestToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripComboBoxPRINOVIODataFiles, Me.mnuDisableConnLimits, Me.DisableRefpropToolStripMenuItem, Me.IncreaseFinHeightToolStripMenuItem, Me.IncreaseFinLengthToolStripMenuItem, Me.CreateDebugLogToolStripMenuItem})
        Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
        Me.TestToolStripMenuItem.Size = New System.Drawing.Size(39, 20)
        Me.TestToolStripMenuItem.Text = "Te&st"
        Me.TestToolStripMenuItem.Visible = False
        '
        'ToolStripComboBoxPRINOVIODataFiles
        '
        Me.ToolStripComboBoxPRINOVIODataFiles.AutoSize = False
        Me.ToolStripComboBoxPRINOVIODataFiles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBoxPRINOVIODataFiles.DropDownWidth = 160
        Me.ToolStripComboBoxPRINOVIODataFiles.Items.AddRange(New Object() {"Select PRINOVIO folder...", "PRINOVIO Latest Version"})
        Me.ToolStripComboBoxPRINOVIODataFiles.Name = "ToolStripComboBoxPRINOVIODataFiles"
        Me.ToolStripComboBoxPRINOVIODataFiles.Size = New System.Drawing.Size(160, 23)
        '
        'mnuDisableConnLimits
        '
        Me.mnuDisableConnLimits.Name = "mnuDisableConnLimits"
        Me.mnuDisableConnLimits.Size = New System.Drawing.Size(220, 22)
        Me.mnuDisableConnLimits.Text = "Disable &Connection Limits"
        '
        'DisableRefpropToolStripMenuItem
        '
        Me.DisableRefpropToolStripMenuItem.Name = "DisableRefpropToolStripMenuItem"
        Me.DisableRefpropToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.DisableRefpropToolStripMenuItem.Text = "Disable &Refprop"
        '
        'IncreaseFinHeightToolStripMenuItem
        '
        Me.IncreaseFinHeightToolStripMenuItem.Name = "IncreaseFinHeightToolStripMenuItem"
        Me.IncreaseFinHeightToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.IncreaseFinHeightToolStripMenuItem.Text = "Increase Fin &Height"
        '
        'IncreaseFinLengthToolStripMenuItem
        '
        Me.IncreaseFinLengthToolStripMenuItem.Name = "IncreaseFinLengthToolStripMenuItem"
        Me.IncreaseFinLengthToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.IncreaseFinLengthToolStripMenuItem.Text = "Increase Fin &Length"
        '
        'CreateDebugLogToolStripMenuItem
        '
        Me.CreateDebugLogToolStripMenuItem.Name = "CreateDebugLogToolStripMenuItem"
        Me.CreateDebugLogToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.CreateDebugLogToolStripMenuItem.Text = "Create PRINOVIO &Debug log"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckForUpdateToolStripMenuItem, Me.DownloadPageToolStripMenuItem, Me.ToolStripSeparatorAbout, Me.ContactUsToolStripMenuItem, Me.ToolStripSeparatorContactUs, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'CheckForUpdateToolStripMenuItem
        '
        Me.CheckForUpdateToolStripMenuItem.Image = CType(resources.GetObject("CheckForUpdateToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CheckForUpdateToolStripMenuItem.Name = "CheckForUpdateToolStripMenuItem"
        Me.CheckForUpdateToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.CheckForUpdateToolStripMenuItem.Text = "Check for &Update"
        '
        'DownloadPageToolStripMenuItem
        '
        Me.DownloadPageToolStripMenuItem.Image = CType(resources.GetObject("DownloadPageToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DownloadPageToolStripMenuItem.Name = "DownloadPageToolStripMenuItem"
        Me.DownloadPageToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.DownloadPageToolStripMenuItem.Text = "&Download Page..."
        '
        'ToolStripSeparatorAbout
        '
        Me.ToolStripSeparatorAbout.Name = "ToolStripSeparatorAbout"
        Me.ToolStripSeparatorAbout.Size = New System.Drawing.Size(163, 6)
        '
        'ContactUsToolStripMenuItem
        '
        Me.ContactUsToolStripMenuItem.Image = CType(resources.GetObject("ContactUsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ContactUsToolStripMenuItem.Name = "ContactUsToolStripMenuItem"
        Me.ContactUsToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.ContactUsToolStripMenuItem.Text = "&Contact Us..."
        '
        'ToolStripSeparatorContactUs
        '
        Me.ToolStripSeparatorContactUs.Name = "ToolStripSeparatorContactUs"
        Me.ToolStripSeparatorContactUs.Size = New System.Drawing.Size(163, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Image = CType(resources.GetObject("AboutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabStandard)
        Me.TabControl1.Controls.Add(Me.TabCXAdv)
        Me.TabControl1.Controls.Add(Me.TabRating)
        Me.TabControl1.Controls.Add(Me.TabSelection)
        Me.TabControl1.Controls.Add(Me.TabReclaim)
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(11, 100)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1007, 652)
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.Visible = False
        '
        'TabStandard
        '
        Me.TabStandard.BackColor = System.Drawing.SystemColors.Control
        Me.TabStandard.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabStandard.Location = New System.Drawing.Point(4, 25)
        Me.TabStandard.Name = "TabStandard"
        Me.TabStandard.Padding = New System.Windows.Forms.Padding(3)
        Me.TabStandard.Size = New System.Drawing.Size(999, 623)
        Me.TabStandard.TabIndex = 0
        Me.TabStandard.Text = "Coil Configuration"
        '
        'TabCXAdv
        '
        Me.TabCXAdv.BackColor = System.Drawing.Color.Transparent
        Me.TabCXAdv.Controls.Add(Me.ARINoticeAdvanced)
        Me.TabCXAdv.Controls.Add(Me.adv_lnkStatus)
        Me.TabCXAdv.Controls.Add(Me.adv_lbStatus)
        Me.TabCXAdv.Controls.Add(Me.rec_grpParameters)
        Me.TabCXAdv.Controls.Add(Me.adv_dgvCircuitGrid)
        Me.TabCXAdv.Controls.Add(Me.txtNotes)
        Me.TabCXAdv.Controls.Add(Me.GroupBox3)
        Me.TabCXAdv.Controls.Add(Me.GroupBox2)
        Me.TabCXAdv.Controls.Add(Me.GroupBox1)
        Me.TabCXAdv.Location = New System.Drawing.Point(4, 25)
        Me.TabCXAdv.Name = "TabCXAdv"
        Me.TabCXAdv.Padding = New System.Windows.Forms.Padding(3)
        Me.TabCXAdv.Size = New System.Drawing.Size(999, 623)
        Me.TabCXAdv.TabIndex = 1
        Me.TabCXAdv.Text = "Rating"
        '
        'ARINoticeAdvanced
        '
        Me.ARINoticeAdvanced.BackColor = System.Drawing.Color.Transparent
        Me.ARINoticeAdvanced.Cursor = System.Windows.Forms.Cursors.Default
        Me.ARINoticeAdvanced.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ARINoticeAdvanced.ForeColor = System.Drawing.Color.Red
        Me.ARINoticeAdvanced.Location = New System.Drawing.Point(390, 571)
        Me.ARINoticeAdvanced.Name = "ARINoticeAdvanced"
        Me.ARINoticeAdvanced.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ARINoticeAdvanced.Size = New System.Drawing.Size(595, 41)
        Me.ARINoticeAdvanced.TabIndex = 140
        '
        'adv_lnkStatus
        '
        Me.adv_lnkStatus.AutoSize = True
        Me.adv_lnkStatus.Location = New System.Drawing.Point(784, 395)
        Me.adv_lnkStatus.Name = "adv_lnkStatus"
        Me.adv_lnkStatus.Size = New System.Drawing.Size(94, 16)
        Me.adv_lnkStatus.TabIndex = 139
        Me.adv_lnkStatus.TabStop = True
        Me.adv_lnkStatus.Text = "View Advanced"
        Me.adv_lnkStatus.Visible = False
        Me.adv_lnkStatus.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'adv_lbStatus
        '
        Me.adv_lbStatus.BackColor = System.Drawing.SystemColors.Control
        Me.adv_lbStatus.Cursor = System.Windows.Forms.Cursors.Default
        Me.adv_lbStatus.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.adv_lbStatus.ForeColor = System.Drawing.SystemColors.ControlText
        Me.adv_lbStatus.Location = New System.Drawing.Point(689, 377)
        Me.adv_lbStatus.Name = "adv_lbStatus"
        Me.adv_lbStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adv_lbStatus.Size = New System.Drawing.Size(287, 18)
        Me.adv_lbStatus.TabIndex = 110
        Me.adv_lbStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rec_grpParameters
        '
        Me.rec_grpParameters.Controls.Add(Me.rec_lbFlowRate)
        Me.rec_grpParameters.Controls.Add(Me.rec_lbTHR)
        Me.rec_grpParameters.Controls.Add(Me.rec_lbCondLoad)
        Me.rec_grpParameters.Controls.Add(Me.rec_txFlowRate)
        Me.rec_grpParameters.Controls.Add(Me.rec_txTHR)
        Me.rec_grpParameters.Controls.Add(Me.rec_txCondLoad)
        Me.rec_grpParameters.ForeColor = System.Drawing.Color.Gray
        Me.rec_grpParameters.Location = New System.Drawing.Point(692, 263)
        Me.rec_grpParameters.Name = "rec_grpParameters"
        Me.rec_grpParameters.Size = New System.Drawing.Size(293, 100)
        Me.rec_grpParameters.TabIndex = 138
        Me.rec_grpParameters.TabStop = False
        Me.rec_grpParameters.Text = "Reclaim Parameters"
        Me.rec_grpParameters.Visible = False
        '
        'rec_lbFlowRate
        '
        Me.rec_lbFlowRate.BackColor = System.Drawing.SystemColors.Control
        Me.rec_lbFlowRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.rec_lbFlowRate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rec_lbFlowRate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rec_lbFlowRate.Location = New System.Drawing.Point(14, 75)
        Me.rec_lbFlowRate.Name = "rec_lbFlowRate"
        Me.rec_lbFlowRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rec_lbFlowRate.Size = New System.Drawing.Size(178, 17)
        Me.rec_lbFlowRate.TabIndex = 89
        Me.rec_lbFlowRate.Text = "Regrigerant Flow Rate (lb/hr)"
        Me.rec_lbFlowRate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_lbTHR
        '
        Me.rec_lbTHR.BackColor = System.Drawing.SystemColors.Control
        Me.rec_lbTHR.Cursor = System.Windows.Forms.Cursors.Default
        Me.rec_lbTHR.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rec_lbTHR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rec_lbTHR.Location = New System.Drawing.Point(14, 47)
        Me.rec_lbTHR.Name = "rec_lbTHR"
        Me.rec_lbTHR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rec_lbTHR.Size = New System.Drawing.Size(178, 17)
        Me.rec_lbTHR.TabIndex = 88
        Me.rec_lbTHR.Text = "Total Heat of Rejection"
        Me.rec_lbTHR.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_lbCondLoad
        '
        Me.rec_lbCondLoad.BackColor = System.Drawing.SystemColors.Control
        Me.rec_lbCondLoad.Cursor = System.Windows.Forms.Cursors.Default
        Me.rec_lbCondLoad.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rec_lbCondLoad.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rec_lbCondLoad.Location = New System.Drawing.Point(14, 19)
        Me.rec_lbCondLoad.Name = "rec_lbCondLoad"
        Me.rec_lbCondLoad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rec_lbCondLoad.Size = New System.Drawing.Size(178, 17)
        Me.rec_lbCondLoad.TabIndex = 87
        Me.rec_lbCondLoad.Text = "% Condensing Load"
        Me.rec_lbCondLoad.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rec_txFlowRate
        '
        Me.rec_txFlowRate.AcceptsReturn = True
        Me.rec_txFlowRate.BackColor = System.Drawing.SystemColors.Window
        Me.rec_txFlowRate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.rec_txFlowRate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rec_txFlowRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rec_txFlowRate.Location = New System.Drawing.Point(198, 72)
        Me.rec_txFlowRate.MaxLength = 0
        Me.rec_txFlowRate.Name = "rec_txFlowRate"
        Me.rec_txFlowRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rec_txFlowRate.Size = New System.Drawing.Size(68, 22)
        Me.rec_txFlowRate.TabIndex = 38
        Me.rec_txFlowRate.Tag = "SHSC"
        Me.rec_txFlowRate.Text = "0"
        '
        'rec_txTHR
        '
        Me.rec_txTHR.AcceptsReturn = True
        Me.rec_txTHR.BackColor = System.Drawing.SystemColors.Window
        Me.rec_txTHR.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.rec_txTHR.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rec_txTHR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rec_txTHR.Location = New System.Drawing.Point(198, 44)
        Me.rec_txTHR.MaxLength = 0
        Me.rec_txTHR.Name = "rec_txTHR"
        Me.rec_txTHR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rec_txTHR.Size = New System.Drawing.Size(68, 22)
        Me.rec_txTHR.TabIndex = 37
        Me.rec_txTHR.Tag = "SHSC"
        Me.rec_txTHR.Text = "0"
        '
        'rec_txCondLoad
        '
        Me.rec_txCondLoad.AcceptsReturn = True
        Me.rec_txCondLoad.BackColor = System.Drawing.SystemColors.Window
        Me.rec_txCondLoad.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.rec_txCondLoad.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rec_txCondLoad.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rec_txCondLoad.Location = New System.Drawing.Point(198, 16)
        Me.rec_txCondLoad.MaxLength = 0
        Me.rec_txCondLoad.Name = "rec_txCondLoad"
        Me.rec_txCondLoad.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rec_txCondLoad.Size = New System.Drawing.Size(68, 22)
        Me.rec_txCondLoad.TabIndex = 36
        Me.rec_txCondLoad.Tag = "SHSC"
        Me.rec_txCondLoad.Text = "28"
        '
        'adv_dgvCircuitGrid
        '
        Me.adv_dgvCircuitGrid.AllowUserToAddRows = False
        Me.adv_dgvCircuitGrid.AllowUserToDeleteRows = False
        Me.adv_dgvCircuitGrid.AllowUserToResizeColumns = False
        Me.adv_dgvCircuitGrid.AllowUserToResizeRows = False
        Me.adv_dgvCircuitGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.adv_dgvCircuitGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.adv_dgvCircuitGrid.Location = New System.Drawing.Point(393, 448)
        Me.adv_dgvCircuitGrid.MultiSelect = False
        Me.adv_dgvCircuitGrid.Name = "adv_dgvCircuitGrid"
        Me.adv_dgvCircuitGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.adv_dgvCircuitGrid.Size = New System.Drawing.Size(592, 120)
        Me.adv_dgvCircuitGrid.TabIndex = 117
        Me.adv_dgvCircuitGrid.TabStop = False
        Me.adv_dgvCircuitGrid.Tag = "CircuitGrid"
        '
        'txtNotes
        '
        Me.txtNotes.AcceptsReturn = True
        Me.txtNotes.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtNotes.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNotes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNotes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNotes.Location = New System.Drawing.Point(392, 427)
        Me.txtNotes.MaxLength = 0
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ReadOnly = True
        Me.txtNotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtNotes.Size = New System.Drawing.Size(593, 133)
        Me.txtNotes.TabIndex = 24
        Me.txtNotes.Text = "txtNotes"
        Me.txtNotes.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.adv_txTotalBTU)
        Me.GroupBox3.Controls.Add(Me.adv_txFluidPD)
        Me.GroupBox3.Controls.Add(Me.adv_txLDB)
        Me.GroupBox3.Controls.Add(Me.adv_txFaceVel)
        Me.GroupBox3.Controls.Add(Me.adv_txAPD)
        Me.GroupBox3.Controls.Add(Me.adv_txNumCircuits)
        Me.GroupBox3.Controls.Add(Me.adv_txLeavingLWTGPM)
        Me.GroupBox3.Controls.Add(Me.Label47)
        Me.GroupBox3.Controls.Add(Me.Label53)
        Me.GroupBox3.Controls.Add(Me.adv_lbLWTUnits)
        Me.GroupBox3.Controls.Add(Me.adv_lbFluidPDUnits)
        Me.GroupBox3.Controls.Add(Me.adv_lbLeavingLWTGPM)
        Me.GroupBox3.Controls.Add(Me.adv_lbFaceVel2)
        Me.GroupBox3.Controls.Add(Me.adv_lbTotalBTU)
        Me.GroupBox3.Controls.Add(Me.adv_lbLDB)
        Me.GroupBox3.Controls.Add(Me.adv_lbLDBUnits)
        Me.GroupBox3.Controls.Add(Me.adv_lbFaceVel)
        Me.GroupBox3.Controls.Add(Me.Label65)
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
        Me.InitializeComponentPart6()

    End Sub

End Class
