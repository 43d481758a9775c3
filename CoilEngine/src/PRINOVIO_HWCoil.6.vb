' Implements part of a hot-water coil rating object: write-only and read-write properties take the
' coil geometry, air and fluid conditions, and selection targets. Most setters raise
' bolChangedFlag, and each Get… result function reruns SetSCFM then GetCapacity only while that
' flag is set before it returns a stored field. Each result function can also open a debug text
' file named by the circuit count and close it after the work. The private Check… routines each
' test one computed quantity and, when it is out of range, add one to intErrorNum and append a
' short code plus ", " to strARIError. Option Compare Text makes every string comparison here
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports System.Math


Partial Public Class PRINOVIO_HWCoil
#Region "Variables..."

#End Region

#Region "ARI Error Checking..."
    ''' <summary>
    ''' The limit's own value is written into the message, so the text shows which minimum applied.
    ''' Equality passes because the test is strictly less-than.
    ''' </summary>
    Private Sub CheckMinimumTubeSurfaceTemp()

        'Test #1...
        If (tubeWallSurfaceTemp < AriMinTubeWallSurfaceTemp) Then 'when outside of scope (ARI 410-2001/Addendum1)
            intErrorNum += 1
            strARIError = strARIError & "Tube Temp < " & AriMinTubeWallSurfaceTemp & "°F, "
        End If

    End Sub

    ''' <summary>
    ''' Only a fluid whose trimmed type is WATER is checked, so a glycol fluid never gets the FFI
    ''' code from here. For example, ffi 0.0015 exceeds 0.001 by 0.0005 and is flagged, while ffi of
    ''' exactly 0.001 gives zero and passes. Option Compare Text would also match lower-case text,
    ''' although the GlycolType setter already upper-cases it.
    ''' </summary>
    Private Sub CheckFFI()

        'Test #3...
        Dim sngHighestFFI As Single = 0.001
        If Trim(strGlycolType) = "WATER" Then
            If ffi - sngHighestFFI > 0 Then
                intErrorNum += 1
                strARIError = strARIError & "FFI, "
            End If
        End If

    End Sub

    ''' <summary>
    ''' Both bounds are inclusive: 100 and 1500 pass, while 99.9 or 1500.1 adds "FV, ".
    ''' </summary>
    Private Sub CheckFaceVelocity()

        'Test #4...
        If sngActFaceVelocity < 100 Or sngActFaceVelocity > 1500 Then
            intErrorNum += 1
            strARIError = strARIError & "FV, "
        End If

    End Sub

    ''' <summary>
    ''' The upper limit comes from GetMaxFluidVelocity in whichever branch runs. The lower bound is
    ''' a fixed 0.5. Velocities of exactly 0.5 or exactly the limit pass.
    ''' </summary>
    Private Sub CheckTubeVelocity()

        'Test #6...
        Dim sngTubeMax As Single
        If intGlycolPercentage > 0 Then
            sngTubeMax = GetMaxFluidVelocity()
        Else
            sngTubeMax = GetMaxFluidVelocity()
        End If

        If sngGlycolVelocity < 0.5 Or sngGlycolVelocity > sngTubeMax Then
            intErrorNum += 1
            strARIError = strARIError & "WV, "
        End If

    End Sub

    ''' <summary>
    ''' The threshold depends only on whether any glycol is present, and the test fails at equality.
    ''' For water, 3100 is flagged and 3101 passes. For glycol, 700 is flagged and 701 passes.
    ''' </summary>
    Private Sub CheckReynoldsNumber()

        'Test #7...
        Dim sngReynolds As Single
        If intGlycolPercentage > 0 Then
            sngReynolds = 700
        Else
            sngReynolds = 3100
        End If
        If dblReynoldsNum <= sngReynolds Then
            intErrorNum += 1
            strARIError = strARIError & "Reynolds Num, "
        End If

    End Sub

    ''' <summary>
    ''' The entering water temperature window is inclusive and chosen by glycol presence: 0–200 with
    ''' glycol, 120–250 without. For example, EWT 110 is flagged for plain water but passes with
    ''' glycol.
    ''' </summary>
    Private Sub CheckFluidTemp()

        'Test #8...
        Dim sngMinTemp As Single
        Dim sngMaxTemp As Single
        If intGlycolPercentage > 0 Then
            sngMinTemp = 0
            sngMaxTemp = 200
        Else
            sngMinTemp = 120
            sngMaxTemp = 250
        End If
        If sngEWT < sngMinTemp Or sngEWT > sngMaxTemp Then
            intErrorNum += 1
            strARIError = strARIError & "EWT, "
        End If

    End Sub

    ''' <summary>
    ''' Any positive glycol percentage adds the code, so no glycol mix gets past this check. A zero
    ''' or negative percentage is not flagged.
    ''' </summary>
    Private Sub CheckForGlycol()

        'Test #9...
        If intGlycolPercentage > 0 Then
            intErrorNum += 1
            strARIError = strARIError & "Glycol, "
        End If

    End Sub

    ''' <summary>
    ''' Only a fin height strictly greater than the fin length is flagged, so a square face, such as
    ''' 24 x 24, passes.
    ''' </summary>
    Private Sub CheckFHFL()

        If sngFinHeight > sngFinLength Then
            intErrorNum += 1
            strARIError = strARIError & "FH > FL, "
        End If

    End Sub
#End Region

    ''' <summary>
    ''' The debug file is opened with OpenMode.Output, so each call starts that log afresh. It stays
    ''' open through the recompute and the range test and is closed just before returning. Capacity
    ''' is recomputed only while bolChangedFlag is set; otherwise ValidARIRange works from the
    ''' values of the last computation.
    ''' </summary>
    Public Function GetARICert() As AhriCertificationLevel 'Returns cirtifiable status of current coil specifications for ARI range

        If bolEnableDebug Then
            intDebugFileNum = FreeFile()
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If

        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If
        GetARICert = ValidARIRange()

        If bolEnableDebug Then FileClose(intDebugFileNum)

    End Function

    ''' <summary>
    ''' Returns strARIError as it stands and triggers no recompute, so it reflects the most recent
    ''' computation. When any check failed, the text ends with a trailing ", ".
    ''' </summary>
    Public Function GetARIErrorMessage() As String

        GetARIErrorMessage = strARIError

    End Function

    ''' <summary>
    ''' Like the error text, this returns a stored field without recomputing.
    ''' </summary>
    Public Function GetARICertMessage() As String

        GetARICertMessage = strARICertMessage

    End Function

    ''' <summary>
    ''' Follows the same open-log, recompute-if-changed, read-field, close-log sequence as the other
    ''' Get… result functions below.
    ''' </summary>
    Public Function GetQT() As Single
        If bolEnableDebug Then
            intDebugFileNum = FreeFile()
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If
        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If
        GetQT = sngCalcTotalQt
        If bolEnableDebug Then FileClose(intDebugFileNum)
    End Function

    ''' <summary>
    ''' Returns sngCalcTotalQt, the same field GetQT returns.
    ''' </summary>
    Public Function GetQs() As Single
        If bolEnableDebug Then
            intDebugFileNum = FreeFile()
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If
        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If

        GetQs = sngCalcTotalQt

        If bolEnableDebug Then FileClose(intDebugFileNum)
    End Function

    ''' <summary>
    ''' sngSCFM holds the figure for one bank. For example, 2000 SCFM per bank with CoilQty 3
    ''' returns 6000.
    ''' </summary>
    Public Function GetSCFM() As Single

        If bolEnableDebug Then
            intDebugFileNum = FreeFile()
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If
        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If

        GetSCFM = sngSCFM * intNumberOfBanks

        If bolEnableDebug Then FileClose(intDebugFileNum)

    End Function

    ''' <summary>
    ''' Returns sngActFaceVelocity, the same value CheckFaceVelocity tests against 100–1500.
    ''' </summary>
    Public Function GetFV() As Single
        If bolEnableDebug Then
            intDebugFileNum = FreeFile()
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If
        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If

        GetFV = sngActFaceVelocity

        If bolEnableDebug Then FileClose(intDebugFileNum)
    End Function

    Public Function GetLDB() As Single
        If bolEnableDebug Then
            intDebugFileNum = FreeFile()
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If
        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If

        GetLDB = sngCalcLDB

        If bolEnableDebug Then FileClose(intDebugFileNum)
    End Function

    Public Function GetAirPD() As Single
        If bolEnableDebug Then
            intDebugFileNum = FreeFile()
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If
        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If
        GetAirPD = sngAirsidePD
        If bolEnableDebug Then FileClose(intDebugFileNum)
    End Function

    Public Function GetFluidPD() As Single
        If bolEnableDebug Then
            intDebugFileNum = FreeFile()
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If
        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If
        GetFluidPD = sngTubesidePD
        If bolEnableDebug Then FileClose(intDebugFileNum)
    End Function

    Public Function GetLeavingLiquidTemp() As Single
        If bolEnableDebug Then
            intDebugFileNum = FreeFile()
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If
        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If
        ' sngLWT is read after the optional recompute, so it matches the current inputs only if a
        ' setter raised bolChangedFlag since the last run.
        GetLeavingLiquidTemp = sngLWT
        If bolEnableDebug Then FileClose(intDebugFileNum)
    End Function

    Public Function GetGPM() As Single
        If bolEnableDebug Then
            intDebugFileNum = FreeFile()
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If
        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If
        ' sngGPM is also written by the GPM and DesiredGPM setters, so this returns whatever the
        ' recompute or the last setter left there.
        GetGPM = sngGPM
        If bolEnableDebug Then FileClose(intDebugFileNum)
    End Function
    ''' <summary>
    ''' Returns sngGlycolVelocity, the same field CheckTubeVelocity tests.
    ''' </summary>
    Public Function GetLeavingLiquidVelocity() As Single
        If bolEnableDebug Then
            intDebugFileNum = FreeFile()
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\HWDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If
        If bolChangedFlag Then
            SetSCFM()
            GetCapacity()
        End If
        GetLeavingLiquidVelocity = sngGlycolVelocity
        If bolEnableDebug Then FileClose(intDebugFileNum)
    End Function


    ''' <summary>
    ''' Setting the flag here means the next result call recomputes with logging active, instead of
    ''' returning values computed without the log.
    ''' </summary>
    Public WriteOnly Property EnableDebug() As Boolean

        Set(ByVal Value As Boolean)
            bolEnableDebug = Value
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property ProgramLimits() As Boolean

        Set(ByVal Value As Boolean)
            bolProgramLimits = Value
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property RatingMode() As Boolean

        Set(ByVal Value As Boolean)
            bolRatingMode = Value
            bolChangedFlag = True
        End Set

    End Property

    ''' <summary>
    ''' The value is stored upper-cased, and so are Manufacturer, Company, Hand, GlycolType, FinType
    ''' and TubeEnhancement. FinMaterial, TubeDiam and the connection strings keep the caller's
    ''' case.
    ''' </summary>
    Public WriteOnly Property CoilType() As String

        Set(value As String)
            strCoilType = UCase(value)
            bolChangedFlag = True
        End Set

    End Property

    Public Property NumRows() As Short

        Get
            NumRows = intRows
        End Get

        Set(ByVal Value As Short)
            intRows = Value
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property CoilQty() As Short

        Set(ByVal Value As Short)
            intNumberOfBanks = Value
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property FinH() As Double

        Set(ByVal Value As Double)
            sngFinHeight = Value
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property FinL() As Double

        Set(ByVal Value As Double)
            sngFinLength = Value
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property CFM() As Single

        Set(ByVal Value As Single)
            sngCFMProvided = Value
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property CalcSCFM() As Boolean

        Set(ByVal Value As Boolean)
            bolCalcSCFM = Value
            bolChangedFlag = True
        End Set

    End Property

    ''' <summary>
    ''' Converts the barometric pressure from inches of mercury to psia, using 29.921 inHg to 14.696
    ''' psia. For example, 25 inHg gives 25 / 29.921 × 14.696 ≈ 12.28 psia. Both the raw and
    ''' converted values are kept.
    ''' </summary>
    Public WriteOnly Property BP() As Single

        Set(ByVal Value As Single)
            sngBPHG = Value
            sngBP = sngBPHG / 29.921 * 14.696
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property EDB() As Single

        Set(ByVal Value As Single)
            sngEDB = Value
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property EWT() As Single

        Set(ByVal Value As Single)
            sngEWT = Value
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property WaterDT() As Single

        Set(ByVal Value As Single)
            sngWaterDT = Value
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property GPM() As Single

        Set(ByVal Value As Single)
            sngGPM = Value
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property GlycolType() As String

        Set(ByVal Value As String)
            strGlycolType = UCase(Value)
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property GlycolPerc() As Short

        Set(ByVal Value As Short)
            intGlycolPercentage = Value
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property CalcGPM() As Boolean

        Set(ByVal Value As Boolean)
            bolCalcGPM = Value
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property DesiredLDB() As Single

        Set(ByVal Value As Single)
            sngDesiredLDB = Value
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property DesiredQt() As Single

        Set(ByVal Value As Single)
            sngDesiredQt = Value
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property DesiredQs() As Single

        Set(ByVal Value As Single)
            sngDesiredQs = Value
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property DesiredMaxPD() As Single

        Set(ByVal Value As Single)
            sngDesiredMaxPD = Value
            bolChangedFlag = True
        End Set

    End Property

    ''' <summary>
    ''' This is stored as given and appears unchanged at the end of ModelNumber.
    ''' </summary>
    Public WriteOnly Property FinMaterial() As String

        Set(ByVal Value As String)
            strFinMaterial = Value
            bolChangedFlag = True
        End Set

    End Property

    Public Property FPI() As Short

        Get
            FPI = intFPI
        End Get
        Set(ByVal Value As Short)
            intFPI = Value
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property FinThickness() As Double

        Set(ByVal Value As Double)
            sngFinThickness = Value
            bolChangedFlag = True
        End Set

    End Property

    Public Property FinType() As String

        Get
            FinType = strFinType
        End Get

        Set(ByVal Value As String)
            strFinType = UCase(Value)
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property TubeDiam() As String

        Set(ByVal Value As String)
            strTubeDia = Value
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property TubeEnhancement() As String

        Set(ByVal Value As String)
            strTubeEnhancement = UCase(Value)
            bolChangedFlag = True
        End Set

    End Property

    Public WriteOnly Property TubeWallThick() As Single

        Set(ByVal Value As Single)
            sngTubeWallThickness = Value
            bolChangedFlag = True
        End Set

    End Property

    Public Property CircuitRatio() As Single

        Get
            CircuitRatio = sngCircuitRatio
        End Get

        Set(ByVal Value As Single)
            sngCircuitRatio = Value
            bolChangedFlag = True
        End Set

    End Property

    Public Property DesiredCircuitRatio() As Single

        Get
            DesiredCircuitRatio = sngDesiredCircuitRatio
        End Get

        Set(ByVal Value As Single)
            sngDesiredCircuitRatio = Value
            bolChangedFlag = True
        End Set

    End Property

    Public Property ConnectSizingMethod() As String

        Get
            ConnectSizingMethod = strConnectSizingMethod
        End Get

        Set(ByVal Value As String)
            strConnectSizingMethod = Value
            bolChangedFlag = True
        End Set

    End Property

    ''' <summary>
    ''' Get and Set use different fields: the setter records the requested size in
    ''' sngGivenConnectSize, while the getter reports sngConnectSize. A value written here is not
    ''' what is read back.
    ''' </summary>
    Public Property ConnectSize() As Single

        Get
            ConnectSize = sngConnectSize
        End Get

        Set(ByVal Value As Single)
            sngGivenConnectSize = Value
            bolChangedFlag = True
        End Set

    End Property

    ''' <summary>
    ''' As with ConnectSize, the setter fills intGivenNumConnections and the getter reads
    ''' intNumConnections.
    ''' </summary>
    Public Property ConnectNum() As Short

        Get
            ConnectNum = intNumConnections
        End Get

        Set(ByVal Value As Short)
            intGivenNumConnections = Value
            bolChangedFlag = True
        End Set

    End Property

    Public Property ConnMaterialType() As String
        Get
            Return strConnMaterialType
        End Get
        Set(ByVal Value As String)
            strConnMaterialType = Value
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property Manufacturer() As String
        Set(ByVal Value As String)
            strManufacturer = UCase(Value)
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property Company() As String
        Set(ByVal Value As String)
            strCompany = UCase(Value)
            bolChangedFlag = True
        End Set
    End Property

    Public WriteOnly Property Hand() As String

        Set(ByVal Value As String)
            strHand = UCase(Value)
            bolChangedFlag = True
        End Set

    End Property

    ''' <summary>
    ''' Unlike most setters, this one does not raise bolChangedFlag. Changing only the elevation
    ''' leaves cached results as they were until another setter marks the coil changed.
    ''' </summary>
    Public WriteOnly Property Elevation() As Short
        Set(ByVal Value As Short)
            intElevation = Value
        End Set
    End Property

    Public ReadOnly Property GoodCircuits() As Short

        Get
            GoodCircuits = intGoodCircuits
        End Get

    End Property

    Public ReadOnly Property TubesLeft() As Short

        Get
            TubesLeft = intTubesLeft
        End Get

    End Property

    Public ReadOnly Property SpecificVolume() As Single

        Get
            SpecificVolume = sngVolume
        End Get

    End Property

    ''' <summary>
    ''' Clone gives the caller its own array, so editing the result does not alter sngSerp. Option
    ''' Strict Off lets the Object returned by Clone convert implicitly to Single(,).
    ''' </summary>
    Public ReadOnly Property CircuitingInfo() As Single(,)

        Get
            CircuitingInfo = sngSerp.Clone
        End Get

    End Property

    Public ReadOnly Property SelectionError() As Boolean

        Get
            SelectionError = bolSelectionError
        End Get

    End Property

    Public ReadOnly Property CoilDoesDuty() As Boolean
        Get
            CoilDoesDuty = bolCoilDoesDuty
        End Get
    End Property

    Public ReadOnly Property ConfigurationError() As Boolean
        Get
            ConfigurationError = bolConfigurationError
        End Get
    End Property

    Public ReadOnly Property ConfigurationErrorDescription() As String
        Get
            ConfigurationErrorDescription = strConfigurationErrorDescription
        End Get
    End Property

    Public ReadOnly Property ConnectSizingMethodChanged() As Boolean

        Get
            ConnectSizingMethodChanged = bolConnectSizingMethodChanged
        End Get

    End Property

    Public ReadOnly Property ValidCircuitNotice() As String

        Get
            ValidCircuitNotice = strValidCircuitNotice
        End Get

    End Property

    Public ReadOnly Property GlycolNotice() As String

        Get
            GlycolNotice = strGlycolNotice
        End Get

    End Property

    Public ReadOnly Property FluidVelocityNotice() As String

        Get
            FluidVelocityNotice = strFluidVelocityNotice
        End Get

    End Property

    Public ReadOnly Property SelectionNotice() As String

        Get
            SelectionNotice = strSelectionNotice
        End Get

    End Property

    ''' <summary>
    ''' The text is chosen only from the tube diameter string. Both 5/8 and 1-1/8 map to the same
    ''' description, and any other diameter, including 3/8, gives "NA".
    ''' </summary>
    Public ReadOnly Property FinConfiguration() As String 'ARI 410-2001

        Get
            If strTubeDia = "1/2" Then
                FinConfiguration = "Sine Wave with Rippled Edge"
            ElseIf strTubeDia = "5/8" Then
                FinConfiguration = "Corrugated, Waffle with Straight Edge"
            ElseIf strTubeDia = "1-1/8" Then
                FinConfiguration = "Corrugated, Waffle with Straight Edge"
            Else
                FinConfiguration = "NA"
            End If
        End Get

    End Property

    ''' <summary>
    ''' Only the 1/2 and 5/8 diameters are reported as smooth, and every other diameter string
    ''' yields "NA".
    ''' </summary>
    Public ReadOnly Property TubeConstruction() As String 'ARI 410-2001

        Get
            If strTubeDia = "1/2" Or strTubeDia = "5/8" Then
                TubeConstruction = "Smooth"
            Else
                TubeConstruction = "NA"
            End If
        End Get

    End Property

    Public ReadOnly Property TubeSpacing() As String 'tube spacing based on tube diameter

        Get
            TubeSpacing = strOutTubeSpacing
        End Get

    End Property

    ''' <summary>
    ''' This setter and the three below it do not raise bolChangedFlag. A new value affects results
    ''' only after another setter forces a recompute. CheckFFI reads ffi directly.
    ''' </summary>
    Public WriteOnly Property FluidFoulingFactor() As Single

        Set(ByVal Value As Single)
            ffi = Value
        End Set

    End Property

    Public WriteOnly Property DesiredLWT() As Single

        Set(ByVal Value As Single)
            sngDesiredLWT = Value
        End Set

    End Property

    ''' <summary>
    ''' Writes the same sngGPM field as the GPM setter, but without marking the coil changed.
    ''' </summary>
    Public WriteOnly Property DesiredGPM() As Single

        Set(ByVal Value As Single)
            sngGPM = Value
        End Set

    End Property

    Public WriteOnly Property DesiredPD() As Single

        Set(ByVal Value As Single)
            sngDesiredPD = Value
        End Set

    End Property

#Region "Selection Software Properties..."

    Public ReadOnly Property OutACFM() As Double
        Get
            OutACFM = dblOutACFM
        End Get
    End Property

    Public ReadOnly Property OutAPD() As Double
        Get
            OutAPD = dblOutAPD
        End Get
    End Property

    Public ReadOnly Property OutFaceVelocity() As Double
        Get
            OutFaceVelocity = dblOutFaceVelocity
        End Get
    End Property

    Public ReadOnly Property OutFluidPD() As Double
        Get
            OutFluidPD = dblOutFluidPD
        End Get
    End Property

    Public ReadOnly Property OutFluidVelocity() As Double
        Get
            OutFluidVelocity = dblOutFluidVelocity
        End Get
    End Property

    Public ReadOnly Property OutFPI() As Integer
        Get
            OutFPI = intOutFPI
        End Get
    End Property

    Public ReadOnly Property OutGPM() As Double
        Get
            OutGPM = dblOutGPM
        End Get
    End Property

    Public ReadOnly Property OutLDB() As Double
        Get
            OutLDB = dblOutLDB
        End Get
    End Property

    Public ReadOnly Property OutLWB() As Double
        Get
            OutLWB = dblOutLWB
        End Get
    End Property

    Public ReadOnly Property OutLWT() As Double
        Get
            OutLWT = dblOutLWT
        End Get
    End Property

    Public ReadOnly Property OutQS() As Double
        Get
            OutQS = dblOutQS
        End Get
    End Property

    Public ReadOnly Property OutQT() As Double
        Get
            OutQT = dblOutQT
        End Get
    End Property

    Public ReadOnly Property OutReturnConn() As String
        Get
            OutReturnConn = strOutReturnConn
        End Get
    End Property

    Public ReadOnly Property OutRows() As Integer
        Get
            OutRows = intOutRows
        End Get
    End Property

    Public ReadOnly Property OutSCFM() As Double
        Get
            OutSCFM = dblOutSCFM
        End Get
    End Property

    Public ReadOnly Property OutSupplyConn() As String
        Get
            OutSupplyConn = strOutSupplyConn
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Setting this count does not raise bolChangedFlag.
    ''' </summary>
    Property validCircuitCount() As Integer
        Get
            validCircuitCount = _validCircuitCount
        End Get
        Set(ByVal value As Integer)
            _validCircuitCount = value
        End Set
    End Property

    Public ReadOnly Property ModelNumber() As String
        Get
            Dim r1 As String
            ' "5" is the fallback prefix when the tube diameter matches none of the listed cases.
            r1 = "5"
            ' Option Strict Off turns the numeric literals below into strings when they are
            ' assigned to r1.
            Select Case strTubeDia
                Case "5/8"
                    r1 = 5
                Case "1/2"
                    r1 = 4
                Case "3/8"
                    r1 = 3
                Case "1-1/8"
                    r1 = 9
            End Select

            'return something like 5WC - 14 - 22 x 54 x 3 - 11 Nylon
            Return Trim(r1) & "WC" & " - " & CInt(NumRows / sngCircuitRatio) & " - " & Trim(sngFinHeight) & " x " & Trim(sngFinLength) & " x " & Trim(Str(intRows)) & " - " & Trim(Str(intFPI)) & _
            " " & strFinMaterial
        End Get
    End Property

End Class
