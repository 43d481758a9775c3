Module Coil_Global

#Region "Company Determination and Build-related"
    Private strCompany As String
    ''' <summary>
    ''' Set only by SetCoilSelectionBuild; Nothing until a recognised name has been applied.
    ''' </summary>
    Public ReadOnly Property CompanyName As String
        Get
            Return strCompany
        End Get
    End Property

    ''' <summary>
    ''' Enum used for compile-time build-specific logic
    ''' </summary>
    Public Enum CompanyBuild
        Dortatro
        Test
        TELVINIA
        DalnoVia
        DCC
    End Enum
    Public CoilSelectionBuild As CompanyBuild

    ''' <summary>
    ''' Matching ignores case and surrounding blanks. The first three names must match exactly, and
    ''' any name containing "COMMERCIAL" selects DalnoVia.
    ''' </summary>
    Public Function SetCoilSelectionBuild(companyName As String) As Boolean
        ' Determine build and set build-specific variables
        Try
            Dim name As String

            name = companyName.Trim.ToUpper
            If name = "DORTATRO" Then
                ' Note: This case is to support configuration designtime syntax highlight.
                CoilSelectionBuild = CompanyBuild.Dortatro
                strCompany = "Calsatra Coil Solutions"
            ElseIf name = "TEST" Then
                ' Note: This case is to support designtime / releasetime. 
                '       For default build this should never be seen anywhere.
                '       The assignment of TEST is done in a project-unique pre-build step.
                CoilSelectionBuild = CompanyBuild.Test
                strCompany = "Test"    ' don't translate

            ElseIf name = "TELVINIA" Then
                CoilSelectionBuild = CompanyBuild.TELVINIA
                strCompany = "TELVINIA"

            ElseIf name.Contains("COMMERCIAL") Then
                CoilSelectionBuild = CompanyBuild.DalnoVia
                strCompany = "DalnoVia"
            Else
                ' An unrecognised name ends up here and the function returns False, leaving
                ' CoilSelectionBuild and CompanyName unchanged. A Nothing name fails on Trim and
                ' returns False the same way.
                Throw New Exception
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

    Public Const Manufacturer As String = "Dortatro"

    Public strDataPath As String
    Public oldStrDataPath As String
    Public Coildb As DAO.Database 'Main Access Data Base
    Public SelCoil As DAO.Recordset 'Data Access Object structure that contains records 
    Public rsTemp As DAO.Recordset
    Public BackDB As DAO.Recordset
    Public PrintBatchTb As DAO.Recordset
    Public strCoilType As String
    Private x As Integer
    Public Const CXA As String = "CA"
    Public Const PRINOVIODesc As String = "CX Coil (advanced)"
    Public strFocusFieldName As String  'Holds the name of the control that last had the focus
    Public bolForcedCircuiting As Boolean 'If true=forced circuiting is selected and valid
    Public bolPrintSavedJob As Boolean
    Public bolProgramLimits As Boolean
    Public bolBatchPrinting As Boolean ' is on, allowing the batch printing sub-routine
    Public bolWebApp As Boolean 'Indicates when accessed from web browser
    Public bolShowARInotices As Boolean
    Public bolReportInSIUnits As Boolean
    Public bolOutsideARI As Boolean
    Public bolLoadflag As Boolean
    Public bolValidationError As Boolean 'indicates product id data has a merge error
    ''' <summary>
    ''' Declared as Byte, so it holds only 0 to 255.
    ''' </summary>
    Public SeekValue As Byte  'Where to Begin Search in modDataModule.mdbSeekDB

    Public intTubesLeft As Integer 'log out tubes remaining from table for single circuit

    ''' <summary>
    ''' An upper bound of 9 gives ten entries, indices 0 to 9; intTotalConnQty has the same size.
    ''' </summary>
    Public sngConnSize(9) As Single 'Single type array used to hold Connection Sizes
    Public Serp(,) As Single 'Array that holds the Suction Line Sizes of the compressor
    Public DesiredSER As Single 'Ratio between Liquid line size and Suction Line Size required by mfg.
    Public colACD As New Collection 'Collection that holds product information
    ''' <summary>
    ''' The constructor does not call Initialize, so this instance's arrays stay Nothing until
    ''' Initialize is called.
    ''' </summary>
    Public ACD As New CoilProgramInput
    Public strConnText As New List(Of String) 'Contains the connection text
    Public intTotalConnQty(9) As Short
    Public connectionsEstablished As Boolean = False
    Public CoilsRan As Boolean = False
    Public intGoodCircuits As Integer = 0
    Public intValidCircuits As Integer = 0
    Public intNumberCircuit As Integer 'integer that holds the total number of circuits on a coil selection
    Public boolIsNCS As Boolean = True
    ''' <summary>
    ''' Evaluated once, when the module is first used. It always ends with the path separator, so a
    ''' file name can be appended directly.
    ''' </summary>
    Public cstINIPath As String = My.Application.Info.DirectoryPath.ToString & IO.Path.DirectorySeparatorChar
    ''' <summary>
    ''' Five rows by six columns, with indices 0..4 and 0..5.
    ''' </summary>
    Public sngCircuitTable(4, 5) As Single  'Table of circuits to use for tube selection
    ''' <summary>
    ''' Unlike the CTYP limits in the constants region, these three are fields, so any code can
    ''' change them at run time. CTYP4maxCH is Double so that it can hold 72.5.
    ''' </summary>
    Public CTYP4maxCH As Double = 72.5
    Public CTYP5maxCH As Int16 = 72
    Public CTYP4WCmaxFL As Int16 = 216


#Region "Coil Selection program, business logic, global constants"
    ''' <summary>
    ''' ARI rating limits. They are narrower than the program limits further down; for example,
    ''' cooling face velocity is 100–800 here against 100–1600 below.
    ''' </summary>
    Public Const MammothFPImax As Int16 = 14
    Public Const CoolARIminFV As Int16 = 100
    Public Const CoolARImaxFV As Int16 = 800
    Public Const CoolARIminEDB As Int16 = 65
    Public Const CoolARImaxEDB As Int16 = 120
    Public Const CoolARIminEWB As Int16 = 60
    Public Const CoolARImaxEWB As Int16 = 85
    Public Const CoolARImaxEWBG As Int16 = 85
    Public Const CoolARIminEWT As Int16 = 35 'minimum entering water temp
    Public Const CoolARImaxEWT As Int16 = 90 'maximum entering water temp
    Public Const CoolARIminEGT As Int16 = 0 'minimum entering glycol water temp
    Public Const CoolARImaxEGT As Int16 = 90 'maximum entering glycol water temp
    Public Const HeatARIminFV As Int16 = 100
    Public Const HeatARImaxFV As Int16 = 1500
    Public Const HeatARIminEDB As Int16 = 0
    Public Const HeatARImaxEDB As Int16 = 100
    Public Const HeatARIminEDBG As Int16 = -20 'minimum entering glycol db temp
    ''' <summary>
    ''' Double because 0.5 does not fit the Int16 type used by its neighbours.
    ''' </summary>
    Public Const HeatARIminWV As Double = 0.5
    Public Const HeatARImaxWV As Int16 = 8
    Public Const HeatARImaxGV As Int16 = 6
    Public Const HeatARIminEWT As Int16 = 100
    Public Const HeatARImaxEWT As Int16 = 250
    Public Const HeatARIminEGT As Int16 = 100
    Public Const HeatARImaxEGT As Int16 = 250
    Public Const DXARIminFV As Int16 = 200
    Public Const DXARImaxFV As Int16 = 800
    Public Const DXARIminEDB As Int16 = 65
    Public Const DXARImaxEDB As Int16 = 120
    Public Const DXARIminEWB As Int16 = 60
    Public Const DXARImaxEWB As Int16 = 85
    Public Const DXARIminST As Int16 = 30
    Public Const DXARImaxST As Int16 = 55
    Public Const DXARIminSH As Int16 = 6
    Public Const STMARIminEDB As Int16 = -20
    Public Const STMARImaxEDB As Int16 = 100
    Public Const STMARIminSTMP As Int16 = 2
    Public Const STMARImaxSTMP As Int16 = 100
    Public Const STMARIminFV As Int16 = 100
    Public Const STMARImaxFV As Int16 = 1500 'Was 500
    'SI Limits
    Public Const CoolminFV As Int16 = 100 'minimum Face Velocity (FPM)
    Public Const CoolmaxFV As Int16 = 1600 'maximum Face Velocity (FPM) updated 8-26-2010
    Public Const CoolminEDB As Int16 = 50 'minimum db temp (F)
    Public Const CoolmaxEDB As Int16 = 140 'maximum db temp (F)
    Public Const CoolmaxEWB As Int16 = 100 'maximum wb temp (F)
    Public Const cstMinFldVel As Double = 2.5 'minimum fluid vel (FPS)
    Public Const CoolminEWT As Int16 = 32 'minimum entering water temp (F)
    Public Const CoolmaxEWT As Int16 = 90 'maximum entering water temp (F)
    Public Const CoolminEGT As Int16 = 0 'minimum entering glycol water temp (F)
    Public Const CoolmaxEGT As Int16 = 90 'maximum entering glycol water temp (F)
    Public Const HeatminFV As Int16 = 100 'minimum face velocity SI
    Public Const HeatmaxFV As Int16 = 2000 'maximum face velocity SI
    Public Const HWminEDB As Int16 = -40 'minimum db temp for hw with antifreeze -40 deg.C
    Public Const HeatminEDB As Int16 = 0 'minimum db temp (F)
    Public Const HeatmaxEDB As Int16 = 200 'maximum db temp (F)
    Public Const HeatminEDBG As Int16 = -40 'minimum entering glycol db temp (F)
    Public Const HeatminEWT As Int16 = 40 'minimum water temp (F)
    Public Const HeatmaxEWT As Int16 = 250 'maximum water temp (F)
    Public Const HeatminEGT As Int16 = 0 'minimum entering glycol temp (F)
    Public Const HeatmaxEGT As Int16 = 200 'maximum entering glycol temp (F)
    Public Const DXminFV As Int16 = 100 'minimum face velocity SI
    Public Const DXmaxFV As Int16 = 1600 'maximum face velocity SI
    Public Const DXminEDB As Int16 = 50 'minimum db temp (F)
    Public Const DXmaxEDB As Int16 = 140 'maximum db temp (F)
    Public Const DXmaxEWB As Int16 = 100 'maximum ewb temp (F)
    Public Const DXminST As Int16 = 30 'minimum suction temp (F)
    Public Const DXmaxST As Int16 = 55 'maximum suction temp (F)
    Public Const DXminSH As Int16 = 6 'minimum superheat (F)
    Public Const DXmaxSH As Int16 = 15 'maximum superheat (F)
    Public Const DXminLIQT As Int16 = 80 'minimum liquid temp (F)
    Public Const DXmaxLIQT As Int16 = 135 'maximum liquid temp (F)
    Public Const STMminEDB As Int16 = -40 'minimum db temp (F)
    Public Const STMmaxEDB As Int16 = 200 'maximum db temp (F)
    Public Const STMminSTMP As Int16 = 2 'minimum steam pressure (psig)
    Public Const STMmaxSTMP As Int16 = 100 'maximum steam pressure (psig)
    Public Const STMminFV As Int16 = 100 'minimum face velocity SI
    Public Const STMmaxFV As Int16 = 2000 'maximum face velocity SI
    Public Const minGLYCOLCG As Int16 = 10 'minimum glycol concentration
    Public Const maxGLYCOLCG As Int16 = 60 'maximum glycol concentration
    Public Const CXminFV As Int16 = 300 'minimum face velocity SI
    Public Const CXmaxFV As Int16 = 1000  'maximum face velocity SI
    Public Const CXminEDB As Int16 = 55 'minimum db temp (F)
    Public Const CXmaxEDB As Int16 = 125 'maximum db temp (F)
    Public Const CXmaxCONDT As Int16 = 145 'maximum condenser temp (F)
    Public Const CXminCONDT As Int16 = 80 'minimum condenser temp (F)
    Public Const CXmaxVAPT As Int16 = 250 'maximum vapor temp (F)
    Public Const FluidFoulingMin As Double = 0.0 'minimum fluid fouling factor
    Public Const FluidFoulingMax As Double = 0.001 'maximum fluid fouling factor
    Public Const CTYP3minFPI As Int16 = 8
    Public Const CTYP4minFPI As Int16 = 8
    Public Const CTYP5minFPI As Int16 = 6
    Public Const CTYP9minFPI As Int16 = 5
    Public Const FPImax As Int16 = 14
    Public Const CTYP4od As Double = 0.522
    Public Const CTYP5od As Double = 0.652
    Public Const CTYP9od As Double = 1.125
    Public Const CTYP3minCH As Int16 = 6
    Public Const CTYP4minCH As Double = 7.5
    Public Const CTYP5minCH As Int16 = 6
    Public Const CTYP9minCH As Int16 = 12
    Public Const CTYP9minCL As Int16 = 18
    Public Const CTYP3maxCH As Int16 = 60
    Public Const CTYP9maxCH As Int16 = 54
    Public Const CTYP5SSmaxCH As Int16 = 54
    Public Const CTYP3WCmaxFL As Int16 = 216
    Public Const CTYP3DXmaxFL As Int16 = 216
    Public Const CTYP4DXmaxFL As Int16 = 216
    Public Const CTYP5DXmaxFL As Int16 = 216
    Public Const CTYP4DXDortatroMaxFL As Int16 = 157
    Public Const CTYP5DXDortatroMaxFL As Int16 = 157
    Public Const CTYP5WCmaxFL As Int16 = 240
    Public Const CTYP5SS1maxFL As Int16 = 139
    Public Const CTYP5SS2maxFL As Int16 = 108
    Public Const CTYP9NODmaxFL As Int16 = 139
    Public Const CTYP9NOmaxFL As Int16 = 120
    Public Const STMmaxFL As Int16 = 228
    Public Const WCmaxCFM As Int32 = 999999
    Public Const maxQTY As Int16 = 20
    Public Const maxELEVATION As Int16 = 15000

    Public Const MinBCFinHeight As Int16 = 6
    Public Const MaxBCFinHeight As Int16 = 18
    Public Const MinBCFinLength As Int16 = 6
    Public Const MaxBCFinlength As Int16 = 48
    Public Const MaxSuctionSize As Double = 1.625

#End Region
    ''' <summary>
    ''' Holds one coil's input and results. GetDataByName formats a member by name in US or SI
    ''' units, depending on Coil_Global.bolReportInSIUnits.
    ''' </summary>
    Public Class CoilProgramInput 'Coil Input Class and associated properties 
        ''' <summary>
        ''' ReDim without Preserve discards any earlier contents. An upper bound of 4 gives five
        ''' entries per array, Note gets nine entries and DXCIRTable is 5 by 4. DXRefCharge is not
        ''' allocated here. This must run before GetDataByName("DXCIRTable").
        ''' </summary>
        Public Sub Initialize()
            ReDim DXCIRTable(4, 3)
            ReDim DXCIR(4)
            ReDim TXV(4)
            ReDim HGB(4)
            ReDim Note(8)
            ' Set to a single space rather than an empty string.
            FinType = " "
            TubeEnhancement = " "
        End Sub
        Public JobName As String
        Public JobOrderDate As String
        Public Manufacturer As String
        Public SERIAL As String
        Public MODEL As String
        Public ID As String
        Public CoilType As String
        Public CHO As String
        Public QT As Single
        Public CH As Single
        Public CL As Single
        Public Row As Single
        Public CTYP As Single
        Public TUBEDIA As String
        Public FPI As Single
        Public FFO As Single
        Public FFI As Single
        Public FM As String
        Public YF As Single
        Public FinType As String
        Public FinLouver As String
        Public TM As String
        Public TT As Single
        Public TubeEnhancement As String
        Public HAND As Short
        Public HANDText As String
        Public DXCircuiting As String
        Public CASING As String
        Public ACFM As Single
        Public SCFM As Single
        Public CalcSCFM As Boolean
        Public ALTD As Single
        Public APD As Single
        Public FaceVel As Single
        Public EDB As Single 'Entering Dry Bulb Temperature
        Public EWB As Single
        Public FL As String
        Public CG As Single
        Public TGPM As Single
        Public DT As Single
        Public EWT As Single
        Public DP As Single
        Public SUCT As Single
        Public SuperHeat As Short
        Public LIQT As Single
        Public CONDT As Single
        Public VAPT As Single
        Public BubbleT As Single
        Public STMP As Single
        Public STMTemp As Single
        Public STMCondRate As Single
        Public SER As Single
        Public TTH As Single
        Public TSH As Single
        Public LDB As Single
        Public LWB As Single
        Public LWT As Single
        Public FluidVel As Single
        Public DUTY As String
        Public PASS As Single
        Public CQTY As Short
        Public CONN As Single
        Public ConnMaterialType As String
        Public CCON As Single
        Public CCQT As Short
        Public DXCIRTable(,) As Single
        Public DXCIR() As Single
        Public TXV() As Boolean
        Public HGB() As Boolean
        Public DXRefCharge() As Single
        Public Cir As Byte
        Public CIRLoad As Single
        Public Note() As String
        Public FinConfiguration As String
        Public TubeConstruction As String
        Public TubeSpacing As String
        Public Conn_Tube As String
        Public DrainHeaderLength As Double
        Public FlowType As Integer
        Public HotGasHeaderLength As Double
        Public LiquidHeaderLength As Double
        Public MaxRefPd As Double
        Public PCQual As Double
        Public SameEnd As Boolean
        Public ScCircuits As Integer
        Public ScTubes As Double
        Public TargetCapacity As Double
        Public TargetLDB As Double
        Public TargetLoadPct As Double
        Public TargetLRT As Double
        Public ThreeWayBend As Integer
        Public Tubes As Double
        Public rQdsQcds As Double
        Public GLIDEi As Double
        Public Ntsc As Double
        Public Qsub As Double
        Public Ncsc As Double
        Public DelPrsc As Double
        Public Trq10 As Double
        Public AmtSubcooling As Double
        Public Wr As Double
        Public Prq10 As Double
        Public DelPrCoil As Double
        Public Qcoil As Double
        Public OutConnLL As String
        Public OutConnDL As String
        Public OutConnHG As String
        Public CoilRefCharge As Double
        Public TotalRefCharge As Double
        Public FloodRefCharge As Double 'flood refrigerant charge

        ''' <summary>
        ''' Returns string value of member.  
        ''' If member is empty string, DefaultIfEmpty is returned instead.
        ''' </summary>
        ''' <param name="MemberNameWithPrefix">Member name </param>
        ''' <param name="DefaultIfEmpty">Optional value to return if value of member is empty string</param>
        ''' <returns>Formatted string</returns>
        ''' <remarks></remarks>
        Function GetDataByName(MemberNameWithPrefix As String, DefaultIfEmpty As String) As String

            ' This default is kept only for a name that matches no Case, or for FFI when FL is not
            ' "Water". A matched member replaces it even when that member is empty or Nothing.
            Dim value As String = DefaultIfEmpty

            Dim MemberName As String
            ' Replace drops "ACD_" wherever it occurs, not only at the start. RemoveSuffix then
            ' strips one _2.._5 tail, so "ACD_EDB_3" becomes "EDB" and several report fields can
            ' show the same member.
            MemberName = RemoveSuffix(MemberNameWithPrefix.Replace("ACD_", "")) 'Remove prefix from member name

            Select Case MemberName
                Case "JobName" : value = JobName
                Case "JobOrderDate" : value = JobOrderDate
                ' Inside the class this name is the instance field, which hides the module
                ' constant Manufacturer.
                Case "Manufacturer" : value = Manufacturer
                Case "ID" : value = ID
                Case "SERIAL" : value = SERIAL
                Case "CoilType" : value = CoilType
                Case "MODEL" : value = MODEL
                Case "CHO" : value = CHO
                Case "QT" : value = QT.ToString
                ' IIf is an ordinary function, so both the metric conversion and the US format run
                ' on every call, whatever bolReportInSIUnits holds. The chosen result comes back
                ' as Object and is converted to String.
                Case "CH" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("INCH", CH), CH.ToString("F2"))
                Case "CL" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("INCH", CL), CL.ToString("F2"))
                Case "Row" : value = Row.ToString
                Case "CTYP" : value = CTYP.ToString
                Case "FPI" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("INCHES/FIN", FPI), FPI.ToString())
                Case "SER" : value = SER.ToString("F3")
                ' Chr(34) is the double-quote character, used here as the inch mark; for example
                ' 0.75 gives 0.750".
                Case "YF" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("INCH1", YF), YF.ToString("F3") & Chr(34))
                Case "FM" : value = FM
                ' The extra parentheses pass TUBEDIA by value, so ConvertTubeDiaToDouble cannot
                ' write back into the field even if its parameter is ByRef.
                Case "TUBEDIA" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("INCH", ConvertTubeDiaToDouble((TUBEDIA))), TUBEDIA & Chr(34))
                Case "FFO" : value = FFO.ToString("F4")
                ' Reads FFI from the shared Coil_Global.ACD, not from this instance, so on any
                ' other instance it reports ACD's value. For fluids other than "Water" nothing is
                ' assigned and the default remains.
                Case "FFI" : If FL = "Water" Then value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("FT2·H·°F/BTU", Coil_Global.ACD.FFI), Coil_Global.ACD.FFI.ToString("F5"))
                Case "FinType" : value = FinType
                Case "FinLouver" : value = FinLouver
                Case "TT" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("INCH1", TT), TT.ToString("F3") & Chr(34))
                Case "TM" : value = TM
                Case "TubeEnhancement" : value = TubeEnhancement
                Case "HAND" : value = HAND.ToString
                Case "CASING"
                    ' Any casing code other than "Z" or "A", including Nothing, shows as "-".
                    If CASING = "Z" Then
                        value = "Flanged"
                    ElseIf CASING = "A" Then
                        value = "Slip & Drive"
                    Else : value = "-"
                    End If
                Case "HANDText" : value = HANDText
                Case "DXCircuiting" : value = DXCircuiting
                ' "N0" rounds to a whole number with group separators; for example 12345.6 gives
                ' "12,346" under a US culture.
                Case "ACFM" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("CFM", ACFM), ACFM.ToString("N0"))
                Case "SCFM" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("CFM", SCFM), SCFM.ToString("N0"))
                Case "CalcSCFM" : value = CalcSCFM.ToString() '20220224
                Case "ALTD" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("FT", ALTD), ALTD.ToString("N0") + " ft")
                Case "FaceVel" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("FPM", FaceVel), FaceVel.ToString("N0") + " fpm")
                Case "APD" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("IN.WG", APD), APD.ToString("N2") + " in.WG")
                Case "EDB" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("F1", EDB), EDB.ToString("F1") & " °F")
                Case "EWB" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("F1", EWB), EWB.ToString("F1") & " °F")
                Case "FL"
                    If CoilType = "CW" Or CoilType = "HW" Or CoilType = "BC" Then
                        ' Only fluids other than "Water" get the " / " separator. The CG case
                        ' below returns "" for Water and "<CG> %" otherwise.
                        If FL <> "Water" Then
                            value = FL & " / "
                        Else
                            value = FL
                        End If
                    Else
                        value = FL
                    End If
                Case "CG"
                    If FL = "Water" Then
                        value = ""
                    Else
                        value = CG.ToString & " %"
                    End If
                Case "TGPM" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("GPM", TGPM), TGPM.ToString("F1"))
                Case "DT" : value = DT.ToString
                Case "EWT" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("F1", EWT), EWT.ToString("F1") & " °F")
                Case "DP"
                    ' CW, HW and BC coils report pressure drop in feet of water with one decimal;
                    ' every other coil type reports in psig with two decimals.
                    If CoilType = "CW" Or CoilType = "HW" Or CoilType = "BC" Then
                        value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("FT H2O", DP), DP.ToString("F1") & " ft")
                    Else
                        value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("PSIG1", DP), DP.ToString("F2") & " psig")
                    End If
                Case "SUCT" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("F", SUCT), SUCT.ToString & " °F")
                Case "SuperHeat" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("F-SH", SuperHeat), SuperHeat.ToString & " °F")
                Case "LIQT" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("F", LIQT), LIQT.ToString & " °F")
                Case "CONDT" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("F", CONDT), CONDT.ToString & " °F")
                Case "VAPT" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("F", VAPT), VAPT.ToString & " °F")
                Case "BubbleT" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("F", BubbleT), BubbleT.ToString & " °F")
                Case "STMP" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("PSIG", STMP), STMP.ToString() & " psig")
                Case "STMTemp" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("F", STMTemp), STMTemp.ToString & " °F")
                Case "STMCondRate" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("LBS/HR", STMCondRate), STMCondRate.ToString("N0") & " lbs/hr")
                Case "TTH" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("BTU/HR", TTH), TTH.ToString("N0") & " Btu/Hr")
                Case "TSH" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("BTU/HR", TSH), TSH.ToString("N0") & " Btu/Hr")
                Case "LDB" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("F1", LDB), LDB.ToString("F1") & " °F")
                Case "LWB" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("F1", LWB), LWB.ToString("F1") & " °F")
                Case "LWT" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("F1", LWT), LWT.ToString("F1") & " °F")
                Case "FluidVel" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("FPS", FluidVel), FluidVel.ToString("F1") & " fps")
                Case "DUTY" : value = DUTY
                Case "PASS" : value = PASS.ToString()
                Case "CQTY" : value = CQTY.ToString()
                Case "CONN" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("INCH", CONN), CONN.ToString("F2") & " """)
                Case "CCON" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("INCH", CCON), CCON.ToString("F2") & " """)
                Case "CCQT" : value = CCQT.ToString()
                Case "DXCIRTable"
                    ' Requires Initialize to have run; before that DXCIRTable is Nothing and
                    ' GetLowerBound throws. As sized by Initialize it gives 5 rows of 4 values.
                    ' Each value is followed by ", " and each row by CrLf, and all of it is
                    ' appended to the default rather than replacing it.
                    For i As Integer = DXCIRTable.GetLowerBound(0) To DXCIRTable.GetUpperBound(0)
                        For j As Integer = DXCIRTable.GetLowerBound(1) To DXCIRTable.GetUpperBound(1)
                            value = value & DXCIRTable(i, j).ToString & ", "
                        Next
                        value = value & vbCrLf
                    Next
                Case "Cir" : value = Cir.ToString()
                Case "CIRLoad" : value = CIRLoad.ToString()
                Case "FinConfiguration" : value = FinConfiguration
                Case "TubeConstruction" : value = TubeConstruction
                Case "TubeSpacing" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertTubeSpacingToMetric(TubeSpacing), TubeSpacing)
                Case "Conn_Tube" : value = Conn_Tube
                Case "DrainHeaderLength" : value = DrainHeaderLength.ToString()
                Case "FlowType" : value = FlowType.ToString()
                Case "HotGasHeaderLength" : value = HotGasHeaderLength.ToString()
                Case "LiquidHeaderLength" : value = LiquidHeaderLength.ToString()
                Case "MaxRefPd" : value = MaxRefPd.ToString("F2")
                Case "PCQual" : value = PCQual.ToString()
                Case "SameEnd" : value = SameEnd.ToString()
                Case "ScCircuits" : value = ScCircuits.ToString()
                Case "ScTubes" : value = ScTubes.ToString()
                Case "TargetCapacity" : value = TargetCapacity.ToString()
                Case "TargetLDB" : value = IIf(Coil_Global.bolReportInSIUnits, ConvertUSToMetric("F", TargetLDB), TargetLDB.ToString() & " °F")
                Case "TargetLoadPct" : value = TargetLoadPct.ToString()
                Case "TargetLRT" : value = TargetLRT.ToString()
                Case "ThreeWayBend" : value = ThreeWayBend.ToString()
                Case "Tubes" : value = Tubes.ToString()
                Case "rQdsQcds" : value = rQdsQcds.ToString()
                Case "GLIDEi" : value = GLIDEi.ToString()
                Case "Ntsc" : value = Ntsc.ToString()
                Case "Qsub" : value = Qsub.ToString()
                Case "Ncsc" : value = Ncsc.ToString()
                Case "DelPrsc" : value = DelPrsc.ToString()
                Case "Trq10" : value = Trq10.ToString()
                Case "AmtSubcooling" : value = AmtSubcooling.ToString()
                Case "Wr" : value = Wr.ToString()
                Case "Prq10" : value = Prq10.ToString()
                Case "DelPrCoil" : value = DelPrCoil.ToString()
                Case "Qcoil" : value = Qcoil.ToString()
                Case "OutConnLL" : value = OutConnLL
                Case "OutConnDL" : value = OutConnDL
                Case "OutConnHG" : value = OutConnHG
                Case "CoilRefCharge" : value = CoilRefCharge.ToString()
                Case "TotalRefCharge" : value = TotalRefCharge.ToString()
                Case "FloodRefCharge" : value = FloodRefCharge.ToString()

            End Select

            Return value

        End Function 'GetDataByName
        Function GetDataByName(MemberNameWithPrefix As String) As String
            ' With an empty default, unmatched names return "".
            Return GetDataByName(MemberNameWithPrefix, "") 'Empty means that the default value will be equal to ""
        End Function

        Private Function RemoveSuffix(ByVal sMemberName As String) As String
            Dim result As String = sMemberName

            ' Only _2 to _5 are recognised, and the first one found wins. "_1" and "_6" are left
            ' in place, so such names fall through to the default.
            For i As Integer = 2 To 5
                Dim sufS As String = String.Format("_{0}", i) 'search for _2 .. _5
                If sMemberName.EndsWith(sufS) Then 'if suffix found
                    ' Replace removes every occurrence of the suffix, not only the trailing one;
                    ' for example "A_2B_2" gives "AB".
                    result = sMemberName.Replace(sufS, "") 'remove suffix
                    Exit For
                End If
            Next
            Return result
        End Function 'RemoveSuffix

    End Class   ' CoilProgramInput

End Module
