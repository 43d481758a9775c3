Option Strict Off
Option Explicit On

Partial Public Class ReportDataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class DataDataTable
        Inherits Global.System.Data.TypedTableBase(Of DataRow)
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DataRowChanging As DataRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DataRowChanged As DataRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DataRowDeleting As DataRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Event DataRowDeleted As DataRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Sub AddDataRow(ByVal row As DataRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overloads Function AddDataRow( _
                    ByVal ACD_JobName As String,  _
                    ByVal ACD_JobOrderDate As String,  _
                    ByVal ACD_Manufacturer As String,  _
                    ByVal ACD_ID As String,  _
                    ByVal ACD_SERIAL As String,  _
                    ByVal ACD_CoilType As String,  _
                    ByVal ACD_MODEL As String,  _
                    ByVal ACD_CHO As String,  _
                    ByVal ACD_QT As String,  _
                    ByVal ACD_CH As String,  _
                    ByVal ACD_CL As String,  _
                    ByVal ACD_Row As String,  _
                    ByVal ACD_CTYP As String,  _
                    ByVal ACD_FPI As String,  _
                    ByVal ACD_SER As String,  _
                    ByVal ACD_YF As String,  _
                    ByVal ACD_FM As String,  _
                    ByVal ACD_TUBEDIA As String,  _
                    ByVal ACD_FFO As String,  _
                    ByVal ACD_FFI As String,  _
                    ByVal ACD_FinType As String,  _
                    ByVal ACD_FinLouver As String,  _
                    ByVal ACD_TT As String,  _
                    ByVal ACD_TM As String,  _
                    ByVal ACD_TubeEnhancement As String,  _
                    ByVal ACD_HAND As String,  _
                    ByVal ACD_CASING As String,  _
                    ByVal ACD_HANDText As String,  _
                    ByVal ACD_DXCircuiting As String,  _
                    ByVal ACD_DXCIRTable As String,  _
                    ByVal ACD_ACFM As String,  _
                    ByVal ACD_SCFM As String,  _
                    ByVal ACD_CalcSCFM As String,  _
                    ByVal ACD_ALTD As String,  _
                    ByVal ACD_FaceVel As String,  _
                    ByVal ACD_APD As String,  _
                    ByVal ACD_EDB As String,  _
                    ByVal ACD_EWB As String,  _
                    ByVal ACD_FL As String,  _
                    ByVal ACD_CG As String,  _
                    ByVal ACD_TGPM As String,  _
                    ByVal ACD_DT As String,  _
                    ByVal ACD_EWT As String,  _
                    ByVal ACD_DP As String,  _
                    ByVal ACD_SUCT As String,  _
                    ByVal ACD_SuperHeat As String,  _
                    ByVal ACD_LIQT As String,  _
                    ByVal ACD_CONDT As String,  _
                    ByVal ACD_VAPT As String,  _
                    ByVal ACD_BubbleT As String,  _
                    ByVal ACD_STMP As String,  _
                    ByVal ACD_STMTemp As String,  _
                    ByVal ACD_STMCondRate As String,  _
                    ByVal ACD_TTH As String,  _
                    ByVal ACD_TSH As String,  _
                    ByVal ACD_LDB As String,  _
                    ByVal ACD_LWB As String,  _
                    ByVal ACD_LWT As String,  _
                    ByVal ACD_FluidVel As String,  _
                    ByVal ACD_DUTY As String,  _
                    ByVal ACD_PASS As String,  _
                    ByVal ACD_CQTY As String,  _
                    ByVal ACD_CONN As String,  _
                    ByVal ACD_CCON As String,  _
                    ByVal ACD_CCQT As String,  _
                    ByVal ACD_Cir As String,  _
                    ByVal ACD_CIRLoad As String,  _
                    ByVal ACD_Notes As String,  _
                    ByVal ACD_rQdsQcds As String,  _
                    ByVal ACD_GLIDEi As String,  _
                    ByVal ACD_Ntsc As String,  _
                    ByVal ACD_Qsub As String,  _
                    ByVal ACD_Ncsc As String,  _
                    ByVal ACD_DelPrsc As String,  _
                    ByVal ACD_Trq10 As String,  _
                    ByVal ACD_AmtSubcooling As String,  _
                    ByVal ACD_DelPrCoil As String,  _
                    ByVal ACD_Qcoil As String,  _
                    ByVal ACD_OutConnLL As String,  _
                    ByVal ACD_OutConnDL As String,  _
                    ByVal ACD_OutConnHG As String,  _
                    ByVal ACD_CoilRefCharge As String,  _
                    ByVal ACD_TotalRefCharge As String,  _
                    ByVal ACD_FloodRefCharge As String,  _
                    ByVal ACD_FinConfiguration As String,  _
                    ByVal ACD_TubeConstruction As String,  _
                    ByVal ACD_TubeSpacing As String,  _
                    ByVal ACD_CQTY_2 As String,  _
                    ByVal ACD_CONN_2 As String,  _
                    ByVal BRAROTIA_USER As String,  _
                    ByVal BRAROTIA_CoilName As String,  _
                    ByVal BRAROTIA_FaceArea As String,  _
                    ByVal BRAROTIA_CoilSplitMsg As String,  _
                    ByVal BRAROTIA_Company As String,  _
                    ByVal BRAROTIA_ACFM As String,  _
                    ByVal BRAROTIA_ACFM_TITLE As String,  _
                    ByVal BRAROTIA_FL_NAME As String,  _
                    ByVal BRAROTIA_TM_NAME As String,  _
                    ByVal BRAROTIA_FM_NAME As String,  _
                    ByVal BRAROTIA_SCFM_CORRECTION As String,  _
                    ByVal BRAROTIA_FFI As String,  _
                    ByVal BRAROTIA_FFI_TITLE As String,  _
                    ByVal BRAROTIA_HAND_TITLE As String,  _
                    ByVal BRAROTIA_CircuitTable As String,  _
                    ByVal BRAROTIA_CIRCUIT_TYPE As String,  _
                    ByVal _BRAROTIA_HGB1_4 As String,  _
                    ByVal _BRAROTIA_FEEDS1_4 As String,  _
                    ByVal _BRAROTIA_PERC1_4 As String,  _
                    ByVal _BRAROTIA_SUCTION1_4 As String,  _
                    ByVal BRAROTIA_FLUIDTITLE As String,  _
                    ByVal BRAROTIA_FaceVelocity As String,  _
                    ByVal ACD_Note1 As String,  _
                    ByVal ACD_Note2 As String,  _
                    ByVal ACD_Note3 As String,  _
                    ByVal ACD_Note4 As String,  _
                    ByVal ACD_Note5 As String,  _
                    ByVal ACD_Note6 As String,  _
                    ByVal BRAROTIA_TONS1 As String,  _
                    ByVal BRAROTIA_TONS2 As String,  _
                    ByVal BRAROTIA_TONS3 As String,  _
                    ByVal BRAROTIA_TONS4 As String,  _
                    ByVal BRAROTIA_PERC1 As String,  _
                    ByVal BRAROTIA_PERC2 As String,  _
                    ByVal BRAROTIA_PERC3 As String,  _
                    ByVal BRAROTIA_PERC4 As String,  _
                    ByVal BRAROTIA_FEEDS1 As String,  _
                    ByVal BRAROTIA_FEEDS2 As String,  _
                    ByVal BRAROTIA_FEEDS3 As String,  _
                    ByVal BRAROTIA_FEEDS4 As String,  _
                    ByVal BRAROTIA_SUCTION1 As String,  _
                    ByVal BRAROTIA_SUCTION2 As String,  _
                    ByVal BRAROTIA_SUCTION3 As String,  _
                    ByVal BRAROTIA_SUCTION4 As String,  _
                    ByVal BRAROTIA_HGB1 As String,  _
                    ByVal BRAROTIA_HGB2 As String,  _
                    ByVal BRAROTIA_HGB3 As String,  _
                    ByVal BRAROTIA_HGB4 As String,  _
                    ByVal BRAROTIA_CIRCAP As String,  _
                    ByVal BRAROTIA_GPM_TITLE As String,  _
                    ByVal BRAROTIA_ROWS_FPI_TITLE As String,  _
                    ByVal BRAROTIA_REFCHARGE1 As String,  _
                    ByVal BRAROTIA_REFCHARGE2 As String,  _
                    ByVal BRAROTIA_REFCHARGE3 As String,  _
                    ByVal BRAROTIA_REFCHARGE4 As String,  _
                    ByVal BRAROTIA_REFCHARGE_TITLE As String,  _
                    ByVal BRAROTIA_SUCTION_TITLE As String) As DataRow
            Dim rowDataRow As DataRow = CType(Me.NewRow, DataRow)
            Dim columnValuesArray() As Object = New Object() {ACD_JobName, ACD_JobOrderDate, ACD_Manufacturer, ACD_ID, ACD_SERIAL, ACD_CoilType, ACD_MODEL, ACD_CHO, ACD_QT, ACD_CH, ACD_CL, ACD_Row, ACD_CTYP, ACD_FPI, ACD_SER, ACD_YF, ACD_FM, ACD_TUBEDIA, ACD_FFO, ACD_FFI, ACD_FinType, ACD_FinLouver, ACD_TT, ACD_TM, ACD_TubeEnhancement, ACD_HAND, ACD_CASING, ACD_HANDText, ACD_DXCircuiting, ACD_DXCIRTable, ACD_ACFM, ACD_SCFM, ACD_CalcSCFM, ACD_ALTD, ACD_FaceVel, ACD_APD, ACD_EDB, ACD_EWB, ACD_FL, ACD_CG, ACD_TGPM, ACD_DT, ACD_EWT, ACD_DP, ACD_SUCT, ACD_SuperHeat, ACD_LIQT, ACD_CONDT, ACD_VAPT, ACD_BubbleT, ACD_STMP, ACD_STMTemp, ACD_STMCondRate, ACD_TTH, ACD_TSH, ACD_LDB, ACD_LWB, ACD_LWT, ACD_FluidVel, ACD_DUTY, ACD_PASS, ACD_CQTY, ACD_CONN, ACD_CCON, ACD_CCQT, ACD_Cir, ACD_CIRLoad, ACD_Notes, ACD_rQdsQcds, ACD_GLIDEi, ACD_Ntsc, ACD_Qsub, ACD_Ncsc, ACD_DelPrsc, ACD_Trq10, ACD_AmtSubcooling, ACD_DelPrCoil, ACD_Qcoil, ACD_OutConnLL, ACD_OutConnDL, ACD_OutConnHG, ACD_CoilRefCharge, ACD_TotalRefCharge, ACD_FloodRefCharge, ACD_FinConfiguration, ACD_TubeConstruction, ACD_TubeSpacing, ACD_CQTY_2, ACD_CONN_2, BRAROTIA_USER, BRAROTIA_CoilName, BRAROTIA_FaceArea, BRAROTIA_CoilSplitMsg, BRAROTIA_Company, BRAROTIA_ACFM, BRAROTIA_ACFM_TITLE, BRAROTIA_FL_NAME, BRAROTIA_TM_NAME, BRAROTIA_FM_NAME, BRAROTIA_SCFM_CORRECTION, BRAROTIA_FFI, BRAROTIA_FFI_TITLE, BRAROTIA_HAND_TITLE, BRAROTIA_CircuitTable, BRAROTIA_CIRCUIT_TYPE, _BRAROTIA_HGB1_4, _BRAROTIA_FEEDS1_4, _BRAROTIA_PERC1_4, _BRAROTIA_SUCTION1_4, BRAROTIA_FLUIDTITLE, BRAROTIA_FaceVelocity, ACD_Note1, ACD_Note2, ACD_Note3, ACD_Note4, ACD_Note5, ACD_Note6, BRAROTIA_TONS1, BRAROTIA_TONS2, BRAROTIA_TONS3, BRAROTIA_TONS4, BRAROTIA_PERC1, BRAROTIA_PERC2, BRAROTIA_PERC3, BRAROTIA_PERC4, BRAROTIA_FEEDS1, BRAROTIA_FEEDS2, BRAROTIA_FEEDS3, BRAROTIA_FEEDS4, BRAROTIA_SUCTION1, BRAROTIA_SUCTION2, BRAROTIA_SUCTION3, BRAROTIA_SUCTION4, BRAROTIA_HGB1, BRAROTIA_HGB2, BRAROTIA_HGB3, BRAROTIA_HGB4, BRAROTIA_CIRCAP, BRAROTIA_GPM_TITLE, BRAROTIA_ROWS_FPI_TITLE, BRAROTIA_REFCHARGE1, BRAROTIA_REFCHARGE2, BRAROTIA_REFCHARGE3, BRAROTIA_REFCHARGE4, BRAROTIA_REFCHARGE_TITLE, BRAROTIA_SUCTION_TITLE}
            rowDataRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowDataRow)
            Return rowDataRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As DataDataTable = CType(MyBase.Clone, DataDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New DataDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "17.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnACD_JobName = Me.Columns("ACD_JobName")
            Me.columnACD_JobOrderDate = Me.Columns("ACD_JobOrderDate")
            Me.columnACD_Manufacturer = Me.Columns("ACD_Manufacturer")
            Me.columnACD_ID = Me.Columns("ACD_ID")
            Me.columnACD_SERIAL = Me.Columns("ACD_SERIAL")
            Me.columnACD_CoilType = Me.Columns("ACD_CoilType")
            Me.columnACD_MODEL = Me.Columns("ACD_MODEL")
            Me.columnACD_CHO = Me.Columns("ACD_CHO")
            Me.columnACD_QT = Me.Columns("ACD_QT")
            Me.columnACD_CH = Me.Columns("ACD_CH")
            Me.columnACD_CL = Me.Columns("ACD_CL")
            Me.columnACD_Row = Me.Columns("ACD_Row")
            Me.columnACD_CTYP = Me.Columns("ACD_CTYP")
            Me.columnACD_FPI = Me.Columns("ACD_FPI")
            Me.columnACD_SER = Me.Columns("ACD_SER")
            Me.columnACD_YF = Me.Columns("ACD_YF")
            Me.columnACD_FM = Me.Columns("ACD_FM")
            Me.columnACD_TUBEDIA = Me.Columns("ACD_TUBEDIA")
            Me.columnACD_FFO = Me.Columns("ACD_FFO")
            Me.columnACD_FFI = Me.Columns("ACD_FFI")
            Me.columnACD_FinType = Me.Columns("ACD_FinType")
            Me.columnACD_FinLouver = Me.Columns("ACD_FinLouver")
            Me.columnACD_TT = Me.Columns("ACD_TT")
            Me.columnACD_TM = Me.Columns("ACD_TM")
            Me.columnACD_TubeEnhancement = Me.Columns("ACD_TubeEnhancement")
            Me.columnACD_HAND = Me.Columns("ACD_HAND")
            Me.columnACD_CASING = Me.Columns("ACD_CASING")
            Me.columnACD_HANDText = Me.Columns("ACD_HANDText")
            Me.columnACD_DXCircuiting = Me.Columns("ACD_DXCircuiting")
            Me.columnACD_DXCIRTable = Me.Columns("ACD_DXCIRTable")
            Me.columnACD_ACFM = Me.Columns("ACD_ACFM")
            Me.columnACD_SCFM = Me.Columns("ACD_SCFM")
            Me.columnACD_CalcSCFM = Me.Columns("ACD_CalcSCFM")
            Me.columnACD_ALTD = Me.Columns("ACD_ALTD")
            Me.columnACD_FaceVel = Me.Columns("ACD_FaceVel")
            Me.columnACD_APD = Me.Columns("ACD_APD")
            Me.columnACD_EDB = Me.Columns("ACD_EDB")
            Me.columnACD_EWB = Me.Columns("ACD_EWB")
            Me.columnACD_FL = Me.Columns("ACD_FL")
            Me.columnACD_CG = Me.Columns("ACD_CG")
            Me.columnACD_TGPM = Me.Columns("ACD_TGPM")
            Me.columnACD_DT = Me.Columns("ACD_DT")
            Me.columnACD_EWT = Me.Columns("ACD_EWT")
            Me.columnACD_DP = Me.Columns("ACD_DP")
            Me.columnACD_SUCT = Me.Columns("ACD_SUCT")
            Me.columnACD_SuperHeat = Me.Columns("ACD_SuperHeat")
            Me.columnACD_LIQT = Me.Columns("ACD_LIQT")
            Me.columnACD_CONDT = Me.Columns("ACD_CONDT")
            Me.columnACD_VAPT = Me.Columns("ACD_VAPT")
            Me.columnACD_BubbleT = Me.Columns("ACD_BubbleT")
            Me.columnACD_STMP = Me.Columns("ACD_STMP")
            Me.columnACD_STMTemp = Me.Columns("ACD_STMTemp")
            Me.columnACD_STMCondRate = Me.Columns("ACD_STMCondRate")
            Me.columnACD_TTH = Me.Columns("ACD_TTH")
            Me.columnACD_TSH = Me.Columns("ACD_TSH")
            Me.columnACD_LDB = Me.Columns("ACD_LDB")
            Me.columnACD_LWB = Me.Columns("ACD_LWB")
            Me.columnACD_LWT = Me.Columns("ACD_LWT")
            Me.columnACD_FluidVel = Me.Columns("ACD_FluidVel")
            Me.columnACD_DUTY = Me.Columns("ACD_DUTY")
            Me.columnACD_PASS = Me.Columns("ACD_PASS")
            Me.columnACD_CQTY = Me.Columns("ACD_CQTY")
            Me.columnACD_CONN = Me.Columns("ACD_CONN")
            Me.columnACD_CCON = Me.Columns("ACD_CCON")
            Me.columnACD_CCQT = Me.Columns("ACD_CCQT")
            Me.columnACD_Cir = Me.Columns("ACD_Cir")
            Me.columnACD_CIRLoad = Me.Columns("ACD_CIRLoad")
            Me.columnACD_Notes = Me.Columns("ACD_Notes")
            Me.columnACD_rQdsQcds = Me.Columns("ACD_rQdsQcds")
            Me.columnACD_GLIDEi = Me.Columns("ACD_GLIDEi")
            Me.columnACD_Ntsc = Me.Columns("ACD_Ntsc")
            Me.columnACD_Qsub = Me.Columns("ACD_Qsub")
            Me.columnACD_Ncsc = Me.Columns("ACD_Ncsc")
            Me.columnACD_DelPrsc = Me.Columns("ACD_DelPrsc")
            Me.columnACD_Trq10 = Me.Columns("ACD_Trq10")
            Me.columnACD_AmtSubcooling = Me.Columns("ACD_AmtSubcooling")
            Me.columnACD_DelPrCoil = Me.Columns("ACD_DelPrCoil")
            Me.columnACD_Qcoil = Me.Columns("ACD_Qcoil")
            Me.columnACD_OutConnLL = Me.Columns("ACD_OutConnLL")
            Me.columnACD_OutConnDL = Me.Columns("ACD_OutConnDL")
            Me.columnACD_OutConnHG = Me.Columns("ACD_OutConnHG")
            Me.columnACD_CoilRefCharge = Me.Columns("ACD_CoilRefCharge")
            Me.columnACD_TotalRefCharge = Me.Columns("ACD_TotalRefCharge")
            Me.columnACD_FloodRefCharge = Me.Columns("ACD_FloodRefCharge")
            Me.columnACD_FinConfiguration = Me.Columns("ACD_FinConfiguration")
            Me.columnACD_TubeConstruction = Me.Columns("ACD_TubeConstruction")
            Me.columnACD_TubeSpacing = Me.Columns("ACD_TubeSpacing")
            Me.columnACD_CQTY_2 = Me.Columns("ACD_CQTY_2")
            Me.columnACD_CONN_2 = Me.Columns("ACD_CONN_2")
            Me.columnBRAROTIA_USER = Me.Columns("BRAROTIA_USER")
            Me.columnBRAROTIA_CoilName = Me.Columns("BRAROTIA_CoilName")
            Me.columnBRAROTIA_FaceArea = Me.Columns("BRAROTIA_FaceArea")
            Me.columnBRAROTIA_CoilSplitMsg = Me.Columns("BRAROTIA_CoilSplitMsg")
            Me.columnBRAROTIA_Company = Me.Columns("BRAROTIA_Company")
            Me.columnBRAROTIA_ACFM = Me.Columns("BRAROTIA_ACFM")
            Me.columnBRAROTIA_ACFM_TITLE = Me.Columns("BRAROTIA_ACFM_TITLE")
            Me.columnBRAROTIA_FL_NAME = Me.Columns("BRAROTIA_FL_NAME")
            Me.columnBRAROTIA_TM_NAME = Me.Columns("BRAROTIA_TM_NAME")
            Me.columnBRAROTIA_FM_NAME = Me.Columns("BRAROTIA_FM_NAME")
            Me.columnBRAROTIA_SCFM_CORRECTION = Me.Columns("BRAROTIA_SCFM_CORRECTION")
            Me.columnBRAROTIA_FFI = Me.Columns("BRAROTIA_FFI")
            Me.columnBRAROTIA_FFI_TITLE = Me.Columns("BRAROTIA_FFI_TITLE")
            Me.columnBRAROTIA_HAND_TITLE = Me.Columns("BRAROTIA_HAND_TITLE")
            Me.columnBRAROTIA_CircuitTable = Me.Columns("BRAROTIA_CircuitTable")
            Me.columnBRAROTIA_CIRCUIT_TYPE = Me.Columns("BRAROTIA_CIRCUIT_TYPE")
            Me._columnBRAROTIA_HGB1_4 = Me.Columns("BRAROTIA_HGB1-4")
            Me._columnBRAROTIA_FEEDS1_4 = Me.Columns("BRAROTIA_FEEDS1-4")
            Me._columnBRAROTIA_PERC1_4 = Me.Columns("BRAROTIA_PERC1-4")
            Me._columnBRAROTIA_SUCTION1_4 = Me.Columns("BRAROTIA_SUCTION1-4")
            Me.columnBRAROTIA_FLUIDTITLE = Me.Columns("BRAROTIA_FLUIDTITLE")
            Me.columnBRAROTIA_FaceVelocity = Me.Columns("BRAROTIA_FaceVelocity")
            Me.columnACD_Note1 = Me.Columns("ACD_Note1")
            Me.columnACD_Note2 = Me.Columns("ACD_Note2")
            Me.columnACD_Note3 = Me.Columns("ACD_Note3")
            Me.columnACD_Note4 = Me.Columns("ACD_Note4")
            Me.columnACD_Note5 = Me.Columns("ACD_Note5")
            Me.columnACD_Note6 = Me.Columns("ACD_Note6")
            Me.columnBRAROTIA_TONS1 = Me.Columns("BRAROTIA_TONS1")
            Me.columnBRAROTIA_TONS2 = Me.Columns("BRAROTIA_TONS2")
            Me.columnBRAROTIA_TONS3 = Me.Columns("BRAROTIA_TONS3")
            Me.columnBRAROTIA_TONS4 = Me.Columns("BRAROTIA_TONS4")
            Me.columnBRAROTIA_PERC1 = Me.Columns("BRAROTIA_PERC1")
            Me.columnBRAROTIA_PERC2 = Me.Columns("BRAROTIA_PERC2")
            Me.columnBRAROTIA_PERC3 = Me.Columns("BRAROTIA_PERC3")
            Me.columnBRAROTIA_PERC4 = Me.Columns("BRAROTIA_PERC4")
            Me.columnBRAROTIA_FEEDS1 = Me.Columns("BRAROTIA_FEEDS1")
            Me.columnBRAROTIA_FEEDS2 = Me.Columns("BRAROTIA_FEEDS2")
            Me.columnBRAROTIA_FEEDS3 = Me.Columns("BRAROTIA_FEEDS3")
            Me.columnBRAROTIA_FEEDS4 = Me.Columns("BRAROTIA_FEEDS4")
            Me.columnBRAROTIA_SUCTION1 = Me.Columns("BRAROTIA_SUCTION1")
            Me.columnBRAROTIA_SUCTION2 = Me.Columns("BRAROTIA_SUCTION2")
            Me.columnBRAROTIA_SUCTION3 = Me.Columns("BRAROTIA_SUCTION3")
            Me.columnBRAROTIA_SUCTION4 = Me.Columns("BRAROTIA_SUCTION4")
            Me.columnBRAROTIA_HGB1 = Me.Columns("BRAROTIA_HGB1")
            Me.columnBRAROTIA_HGB2 = Me.Columns("BRAROTIA_HGB2")
            Me.columnBRAROTIA_HGB3 = Me.Columns("BRAROTIA_HGB3")
            Me.columnBRAROTIA_HGB4 = Me.Columns("BRAROTIA_HGB4")
            Me.columnBRAROTIA_CIRCAP = Me.Columns("BRAROTIA_CIRCAP")
            Me.columnBRAROTIA_GPM_TITLE = Me.Columns("BRAROTIA_GPM_TITLE")
            Me.columnBRAROTIA_ROWS_FPI_TITLE = Me.Columns("BRAROTIA_ROWS_FPI_TITLE")
            Me.columnBRAROTIA_REFCHARGE1 = Me.Columns("BRAROTIA_REFCHARGE1")
            Me.columnBRAROTIA_REFCHARGE2 = Me.Columns("BRAROTIA_REFCHARGE2")
            Me.columnBRAROTIA_REFCHARGE3 = Me.Columns("BRAROTIA_REFCHARGE3")
            Me.columnBRAROTIA_REFCHARGE4 = Me.Columns("BRAROTIA_REFCHARGE4")
            Me.columnBRAROTIA_REFCHARGE_TITLE = Me.Columns("BRAROTIA_REFCHARGE_TITLE")
            Me.columnBRAROTIA_SUCTION_TITLE = Me.Columns("BRAROTIA_SUCTION_TITLE")
        End Sub
        
    End Class
    
End Class
