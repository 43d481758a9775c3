' Holds the coil model's ARI limit checks, its result getters and the input properties that feed
' them. Every input setter stores its value and sets bolChangedFlag. The getters GetLWB, GetLDB,
' GetSCFM, GetFV, GetAirPD and GetFluidPD look at that flag and rerun SetSCFM and then GetCapacity
' before they return a cached field. GetQT, GetQs and the Out* properties return stored values
' without recomputing. The Check* routines compare stored results with fixed limits, add one to
' intErrorNum and append a comma-terminated tag to strARIError; CheckTubePD writes a separate
' notice instead.
Option Compare Text
Option Strict On
Option Explicit On

Partial Public Class PRINOVIO_DXCoilBuzz

    'Coil Output



    '    CheckFinSurfaceTemp()
    '--------------------------------------------------------------------------------------------------------------
    ' Adds an error to the error log if the minimum fin surface temp requirement is not met for ARI certification.
    Private Sub CheckFinSurfaceTemp()

        ' The test is strict, so a temperature equal to the limit passes. The limit's value is
        ' concatenated into the tag, and the trailing ", " lets further tags follow.
        If finSurfaceTemp < AriMinFinSurfaceTemp Then
            intErrorNum += CShort(1)
            strARIError += "Fin Surface Temp < " & AriMinFinSurfaceTemp & "°F, "
        End If
    End Sub
    ''' <summary>
    ''' Chooses the upper face velocity limit by how sensible the load is: 1500 for a mostly
    ''' sensible load and 800 otherwise. The lower limit is 100 in both cases.
    ''' </summary>
    Private Sub CheckFaceVelocity()
        ' Stored in a field, so the result stays set after this call returns. Example: QT 100 and
        ' QS 96 gives 96 > 95, so the load counts as sensible. QS 90 is not sensible.
        IsSensible = dblOutQS > dblOutQT * 0.95

        If IsSensible Then
            ' Both bounds are exclusive, so 100 and 1500 pass. `Or` evaluates both sides, which
            ' does no harm here because both are plain comparisons.
            If sngActFaceVelocity < 100 Or sngActFaceVelocity > 1500 Then
                intErrorNum += CShort(1)
                strARIError += "FV, "
            End If
        Else
            ' Example: a face velocity of 850 on a load that is not sensible adds the "FV, " tag,
            ' but the same 850 would pass on a sensible load.
            If sngActFaceVelocity < 100 Or sngActFaceVelocity > 800 Then
                intErrorNum += CShort(1)
                strARIError += "FV, "
            End If
        End If
    End Sub
    Private Sub CheckMoistureCarryover()
        ' Uses a strict `<` against the same 0.95 factor as CheckFaceVelocity. When QS is exactly
        ' 0.95 times QT, the load is neither sensible there nor dehumidifying here, so this check
        ' is skipped.
        Dim dehumidifying As Boolean = dblOutQS < 0.95 * dblOutQT
        ' Keeps its default of 0 for any tube diameter or coil type not matched below. With a
        ' maximum of 0, the height test further down can never be true, so no error is added.
        Dim MaxFinHeight As Single
        ' Option Compare Text makes these string matches case-insensitive, so "DX" and "dx" select
        ' the same branch.
        Select Case strTubeDia
            Case "1/2"
                MaxFinHeight = 72
            Case "5/8"
                Select Case strCoilType
                    Case "CW", "HW", "DX"
                        MaxFinHeight = 72
                End Select
        End Select

        If dehumidifying Then
            ' Flags heights above 60 and up to the maximum. Example with 1/2 tube: a height of 66
            ' adds the tag, and 72 also adds it because the bound is inclusive. A height of 60
            ' does not add it.
            If sngFinHeight > 60 And sngFinHeight <= MaxFinHeight Then
                intErrorNum += CShort(1)
                strARIError += "Dehumidifying coils, "
            End If
        End If
    End Sub
    Private Sub CheckFHFL()
        ' Example: a fin height of 48 with a fin length of 36 adds "FH > FL, ". Equal dimensions
        ' pass.
        If sngFinHeight > sngFinLength Then
            intErrorNum += CShort(1)
            strARIError += "FH > FL, "
        End If
    End Sub

    '    CheckTubePD()
    '--------------------------------------------------------------------------------------------------------------
    ' Adds an error to the error log if the refrigerant pressure drop is too high. This is done as a note
    ' and is not considered an error to prevent the addition of a message to the Error Log.  For ARI certification,
    ' the pressure drop should be within 2-8 psi.  The quotes say good design would suggest that P should be kept
    ' as low as possible.  This should be done by adjusting the number of circuits.  The only exceptions to this
    ' would be small tonnage units (< 2 tons) when P gets too low.  In this situation, P can be increased by
    ' using a smaller tube diameter or a refrigerant mass flow control device upstream of each circuit.  This is not
    ' common practice.
    Private Sub CheckTubePD()
        ' Cleared first so a notice from an earlier run does not remain when the pressure drop is
        ' now within range.
        strRefrigPDNotice = ""
        ' The 15 psig branch is tested first, so a value over 15 gets only the "maximum" message.
        ' Example: 16 is formatted as "16.00".
        If sngTubesidePD > 15 Then
            strRefrigPDNotice = "Refrigerant PD of " & String.Format("{0:0.00}", sngTubesidePD) & " psig is higher than the maximum recommended of 15 psig"
        Else
            ' Reached only for values of 15 or less. Example: 10 psig is below 15 but outside 2–8,
            ' so it gets the circuit advice. A value of 1.5 gets the same advice.
            If sngTubesidePD < 2.0 OrElse sngTubesidePD > 8.0 Then
                strRefrigPDNotice = "Refrigerant Pressure Drop of " & String.Format("{0:0.00}", sngTubesidePD) & " psig is outside the range of 2-8 psig recommended for application.  Consider changing the number of circuits accordingly."
            End If
        End If
    End Sub

    '-------------------------------------------------------------------------------
    '                         ARI Cooling Coil Certification Level
    '-------------------------------------------------------------------------------
    Public Function GetARICert() As AhriCertificationLevel
        ' With debugging on, FreeFile supplies the next unused file number, and FileOpen in Output
        ' mode creates or overwrites EvapDebug_CIR<circuits>.txt in the application folder. The
        ' file stays open only while the call runs.
        If bolEnableDebug = True Then
            intDebugFileNum = CShort(FreeFile())
            ' Trim removes the padding CStr may leave. Example: 6 circuits opens
            ' EvapDebug_CIR6.txt.
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\EvapDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If

        ' Assigning to the function name sets the return value without leaving the function, so
        ' the debug file is still closed afterward.
        GetARICert = ValidARIRange()

        If bolEnableDebug = True Then
            FileClose(intDebugFileNum)
        End If

    End Function
    '-------------------------------------------------------------------------------
    '                         ARI Error Notification
    '-------------------------------------------------------------------------------
    Public Function GetARIErrorMessage() As String
        ' Returns the tags built up by the Check* routines in the order they were added, for
        ' example "FV, FH > FL, ". Each tag ends with ", ".
        GetARIErrorMessage = strARIError
    End Function
    '-------------------------------------------------------------------------------
    '                         ARI Cert Notification
    '-------------------------------------------------------------------------------
    Public Function GetARICertMessage() As String
        GetARICertMessage = strARICertMessage
    End Function


    ''' <summary>
    ''' Unlike GetLDB and the other getters below, this one does not look at bolChangedFlag. It
    ''' returns whatever total was last computed, even after inputs have changed.
    ''' </summary>
    Public Function GetQT() As Single
        If bolEnableDebug = True Then
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\EvapDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If

        GetQT = sngCalcTotalQt

        If bolEnableDebug = True Then
            FileClose(intDebugFileNum)
        End If
    End Function
    ''' <summary>
    ''' Like GetQT, it returns the stored sensible total without recomputing when inputs have
    ''' changed.
    ''' </summary>
    Public Function GetQs() As Single
        If bolEnableDebug = True Then
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\EvapDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If

        GetQs = sngCalcTotalQs

        If bolEnableDebug = True Then
            FileClose(intDebugFileNum)
        End If
    End Function
    Public Function GetLWB() As Single
        If bolEnableDebug = True Then
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\EvapDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If

        ' A pending input change triggers SetSCFM and then GetCapacity before the stored value is
        ' read. The flag is not cleared here.
        If bolChangedFlag = True Then
            Call SetSCFM()
            Call GetCapacity()
        End If

        GetLWB = sngCalcLWB

        If bolEnableDebug = True Then
            FileClose(intDebugFileNum)
        End If
    End Function
    Public Function GetLDB() As Single
        If bolEnableDebug = True Then
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\EvapDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If

        ' Same recompute-on-change sequence as GetLWB: SetSCFM runs first, then GetCapacity, then
        ' the cached field is read.
        If bolChangedFlag = True Then
            Call SetSCFM()
            Call GetCapacity()
        End If

        GetLDB = sngCalcLDB

        If bolEnableDebug = True Then
            FileClose(intDebugFileNum)
        End If
    End Function
    Public Function GetSCFM() As Single
        If bolEnableDebug = True Then
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\EvapDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If

        If bolChangedFlag = True Then

            Call SetSCFM()
            Call GetCapacity()

        End If

        ' Scales the stored sngSCFM by the quantity set through CoilQty. Example: 2000 with 3
        ' coils returns 6000.
        GetSCFM = sngSCFM * intNumberOfBanks


        If bolEnableDebug = True Then
            FileClose(intDebugFileNum)
        End If
    End Function
    Public Function GetFV() As Single
        If bolEnableDebug = True Then
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\EvapDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If

        If bolChangedFlag = True Then
            Call SetSCFM()
            Call GetCapacity()
        End If

        ' Returns the face velocity that CheckFaceVelocity also tests against its 100–800 or
        ' 100–1500 limits.
        GetFV = sngActFaceVelocity

        If bolEnableDebug = True Then
            FileClose(intDebugFileNum)
        End If
    End Function
    Public Function GetAirPD() As Single
        If bolEnableDebug = True Then
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\EvapDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If

        If bolChangedFlag = True Then

            Call SetSCFM()
            Call GetCapacity()

        End If

        ' Returns the air-side pressure drop after the same recompute-on-change step as the other
        ' getters.
        GetAirPD = sngAirsidePD

        If bolEnableDebug = True Then
            FileClose(intDebugFileNum)
        End If
    End Function
    Public Function GetFluidPD() As Single
        If bolEnableDebug = True Then
            intDebugFileNum = CShort(FreeFile())
            FileOpen(intDebugFileNum, My.Application.Info.DirectoryPath & "\EvapDebug_CIR" & Trim(CStr(intNumberOfCircuits)) & ".txt", OpenMode.Output)
        End If

        If bolChangedFlag = True Then
            Call SetSCFM()
            Call GetCapacity()
        End If

        ' Returns the same sngTubesidePD value that CheckTubePD uses to build its notice.
        GetFluidPD = sngTubesidePD

        If bolEnableDebug = True Then
            FileClose(intDebugFileNum)
        End If
    End Function

    Private Function GetSuctionTemp() As Single
        GetSuctionTemp = sngSatSuctionTemp
    End Function
    Private Function GetEnteringRefTemp() As Single
        GetEnteringRefTemp = sngEnteringRefTemp
    End Function
    ''' <summary>
    ''' The parameter is ByRef, but only its value is read, so the caller's variable is never
    ''' changed.
    ''' </summary>
    Private Sub SetEnteringRefTemp(ByRef TheTemp As Single)
        sngEnteringRefTemp = TheTemp
    End Sub
    Private Function GetLiquidTemp() As Single
        GetLiquidTemp = sngLiquidTemp
    End Function

    Public WriteOnly Property SuperHeat() As Short
        Set(ByVal Value As Short)
            ' Like every setter below, it sets bolChangedFlag, which makes the next Get* call
            ' rerun SetSCFM and GetCapacity.
            intSuperHeat = Value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property ProgramLimits() As Boolean
        Set(ByVal Value As Boolean)
            bolProgramLimits = Value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property WebApp() As Boolean
        Set(ByVal Value As Boolean)
            bolWebApp = Value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property EnableDebug() As Boolean
        Set(ByVal Value As Boolean)
            ' This value decides whether each Get* call opens and closes the debug file.
            bolEnableDebug = Value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property ReturnAllGoodCircuits() As Boolean
        Set(ByVal Value As Boolean)
            bolReturnAllGoodCircuits = Value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property CoilType() As String
        Set(ByVal Value As String)
            ' Stored in upper case. Option Compare Text already makes the later string matches
            ' case-insensitive.
            strCoilType = UCase(Value)
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property RefrigType() As String
        Set(ByVal Value As String)
            strRefrigType = UCase(Value)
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
            ' The Double input is narrowed to Single for storage.
            sngFinHeight = CSng(Value)
            bolChangedFlag = True

        End Set
    End Property
    Public WriteOnly Property FinL() As Double
        Set(ByVal Value As Double)
            sngFinLength = CSng(Value)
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
    Public WriteOnly Property BP() As Single
        Set(ByVal Value As Single)
            sngBPHG = Value
            ' Converts inches of mercury to psi using 29.921 inHg = 14.696 psi. Example: 29.921
            ' gives 14.696, and 25 gives about 12.28. The original inHg value is kept in sngBPHG.
            sngBP = CSng(sngBPHG / 29.921 * 14.696)
            bolChangedFlag = True

        End Set
    End Property
    Public WriteOnly Property EDB() As Single
        Set(ByVal Value As Single)
            sngEDB = Value
            bolChangedFlag = True

        End Set
    End Property
    Public Property EWB() As Single
        Get
            EWB = sngEWB
        End Get
        Set(ByVal Value As Single)
            sngEWB = Value
            bolChangedFlag = True

        End Set
    End Property
    Public WriteOnly Property SuctionTemp() As Single
        Set(ByVal Value As Single)
            sngSatSuctionTemp = Value
            bolChangedFlag = True

        End Set
    End Property
    Public WriteOnly Property LiquidTemp() As Single
        Set(ByVal Value As Single)
            sngLiquidTemp = Value
            bolChangedFlag = True

        End Set
    End Property
    Public WriteOnly Property DesiredLDB() As Single
        Set(ByVal Value As Single)
            sngDesiredLDB = Value
            bolChangedFlag = True

        End Set
    End Property
    Public WriteOnly Property DesiredLWB() As Single
        Set(ByVal Value As Single)
            sngDesiredLWB = Value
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
    Public WriteOnly Property FinMaterial() As String
        Set(ByVal Value As String)
            ' Stored as given, with no upper-casing, and appended as-is to the end of ModelNumber.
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
            sngFinThickness = CSng(Value)
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property FinType() As String
        Set(ByVal Value As String)
            strFinType = UCase(Value)
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property TubeDiam() As String
        Set(ByVal Value As String)
            ' Stored without upper-casing. It is matched against values such as "1/2", "5/8",
            ' "3/8" and "1-1/8" in CheckMoistureCarryover, FinConfiguration, TubeConstruction and
            ' ModelNumber.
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
    '--------------------------------------------------------------------------------------------------------------
    ' Sets the elevation for all the coil conditions.
    ' inputs: Short elevation
    Public WriteOnly Property Elevation() As Short
        Set(ByVal Value As Short)
            intElevation = Value
            bolChangedFlag = True

        End Set
    End Property
    Public WriteOnly Property TubeWallThick() As Single
        Set(ByVal Value As Single)
            sngTubeWallThickness = Value
            bolChangedFlag = True
        End Set
    End Property
    Public WriteOnly Property TubeSurface() As String
        Set(ByVal Value As String)
            strTubeSurface = UCase(Value)
            bolChangedFlag = True
        End Set
    End Property
    Public Property CircuitRatio() As Single
        Set(ByVal Value As Single)
            sngCircuitRatio = CSng(Value)
            bolChangedFlag = True
        End Set
        Get
            CircuitRatio = sngCircuitRatio
        End Get
    End Property
    Public Property DesiredCircuitRatio() As Single
        Set(ByVal Value As Single)
            sngDesiredCircuitRatio = CSng(Value)
            bolChangedFlag = True
        End Set
        Get
            DesiredCircuitRatio = sngDesiredCircuitRatio
        End Get
    End Property
    Public Property ConnectSize() As Single
        Set(ByVal Value As Single)
            sngConnectSize = CSng(Value)
            bolChangedFlag = True
        End Set
        Get
            ConnectSize = sngConnectSize

        End Get
    End Property
    Public Property CircuitingType() As String
        Set(ByVal Value As String)
            ' Stored as given and returned unchanged by the getter.
            strCircuitingType = Value
            bolChangedFlag = True
        End Set
        Get
            CircuitingType = strCircuitingType
        End Get
    End Property
    ''' <summary>
    ''' The default indexed property, so callers can write obj(i). The index must fall inside
    ''' sngDXCircuitPercent, or an IndexOutOfRangeException is thrown.
    ''' </summary>
    Default Public Property DXCircuitPercent(ByVal i As Short) As Object
        Get
            DXCircuitPercent = sngDXCircuitPercent(i)
        End Get
        Set(ByVal value As Object)
            ' CSng accepts numeric values and numeric strings. Other objects raise
            ' InvalidCastException before the flag is set.
            sngDXCircuitPercent(i) = CSng(value)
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
    Public ReadOnly Property GoodCircuits() As Short
        Get
            ' CShort throws OverflowException if intGoodCircuits is above 32767.
            GoodCircuits = CShort(intGoodCircuits)
        End Get
    End Property
    Public ReadOnly Property NumberOfCircuits() As Single
        Get
            NumberOfCircuits = intNumberOfCircuits
        End Get
    End Property
    Public ReadOnly Property CircuitingInfo() As Single(,)
        Get
            ' Returns a copy, so callers who change the array do not alter sngSerp. The elements
            ' are Singles, so the copy is fully independent.
            CircuitingInfo = CType(sngSerp.Clone(), Single(,))
        End Get
    End Property
    Public ReadOnly Property CircuitTable() As Single(,)
        Get
            ' Also a copy, so the internal circuit table cannot be changed through this property.
            CircuitTable = CType(sngCircuitTable.Clone(), Single(,))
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
    Public ReadOnly Property ForcedCircuiting() As Boolean
        Get
            ForcedCircuiting = bolForcedCircuiting
        End Get
    End Property
    Public ReadOnly Property ConfigurationErrorDescription() As String
        Get
            ConfigurationErrorDescription = strConfigurationErrorDescription
        End Get
    End Property
    Public ReadOnly Property ValidCircuitNotice() As String
        Get
            ValidCircuitNotice = strValidCircuitNotice
        End Get
    End Property
    Public ReadOnly Property RefrigPDNotice() As String
        Get
            RefrigPDNotice = strRefrigPDNotice
        End Get
    End Property
    Public ReadOnly Property SelectionNotice() As String
        Get
            SelectionNotice = strSelectionNotice
        End Get
    End Property
    Public ReadOnly Property CircuitSplitError() As String
        Get
            CircuitSplitError = strCircuitSplitError
        End Get
    End Property
    Public ReadOnly Property FinConfiguration() As String
        Get
            Dim finconfig As String
            ' Any diameter other than the three listed, including "3/8", reports "NA".
            Select Case strTubeDia
                Case "1/2"
                    finconfig = "Sine Wave with Rippled Edge"
                Case "5/8"
                    finconfig = "Corrugated, Waffle with Straight Edge"
                Case "1-1/8"
                    finconfig = "Corrugated, Waffle with Straight Edge"
                Case Else
                    finconfig = "NA"
            End Select

            Return finconfig

        End Get

    End Property
    Public ReadOnly Property TubeConstruction() As String
        Get
            Dim construction As String
            Select Case strTubeDia
                ' Only 1/2 and 5/8 tubes report "Smooth". "1-1/8" falls through to "NA".
                Case "1/2", "5/8"
                    construction = "Smooth"
                Case Else
                    construction = "NA"
            End Select

            Return construction

        End Get

    End Property
    Public ReadOnly Property TubeSpacing() As String
        Get
            TubeSpacing = strOutTubeSpacing
        End Get
    End Property

    Public Property validCircuitCount() As Integer
        Get
            Return _validCircuitCount
        End Get
        Set(ByVal value As Integer)
            ' Unlike the input setters, this one does not set bolChangedFlag, so changing it does
            ' not trigger a recompute.
            _validCircuitCount = value
        End Set
    End Property
    ''' <summary>
    ''' Fluid Pressure Drop
    ''' </summary>
    ''' <value>Returns pressure drop regardless of fluid</value>
    Public ReadOnly Property OutFluidPD() As Double
        Get
            ' Like the other Out* properties, it returns the stored value directly without
            ' checking bolChangedFlag.
            Return dblOutFluidPD
        End Get
    End Property

    Public ReadOnly Property OutRefrigerantVelocity() As Double
        Get
            Return dblOutRefrigerantVelocity
        End Get
    End Property

    Public ReadOnly Property OutQT() As Double
        Get
            OutQT = dblOutQT
        End Get
    End Property
    Public ReadOnly Property OutQS() As Double
        Get
            OutQS = dblOutQS
        End Get
    End Property
    Public ReadOnly Property OutNCirc() As Double
        Get
            ' The integer circuit count is widened to Double on return.
            OutNCirc = intOutNCirc
        End Get
    End Property
    Public ReadOnly Property OutSCFM() As Double
        Get
            OutSCFM = dblOutSCFM
        End Get
    End Property
    Public ReadOnly Property OutACFM() As Double
        Get
            OutACFM = dblOutACFM
        End Get
    End Property
    Public ReadOnly Property OutRows() As Integer
        Get
            Return intOutRows
        End Get
    End Property
    Public ReadOnly Property OutFPI() As Integer
        Get
            OutFPI = intOutFPI
        End Get
    End Property
    Public ReadOnly Property OutLDB() As Double
        Get
            Return dblOutLDB
        End Get
    End Property
    Public ReadOnly Property OutLWB() As Double
        Get
            Return dblOutLWB
        End Get
    End Property
    Public ReadOnly Property OutFaceVelocity() As Double
        Get
            Return dblOutFaceVelocity
        End Get
    End Property
    Public ReadOnly Property OutAPD() As Double
        Get
            Return dblOutAPD
        End Get
    End Property
    Public ReadOnly Property OutCIRLoad() As Double
        Get
            Return sngCIRLoad
        End Get
    End Property
    Public ReadOnly Property ModelNumber() As String
        Get
            ' The leading digit comes from the tube diameter, and an unmatched diameter keeps the
            ' default "5".
            Dim strJoinPass As String = "5"
            Select Case strTubeDia
                Case "5/8"
                    strJoinPass = CStr(5)
                Case "1/2"
                    strJoinPass = CStr(4)
                Case "3/8"
                    strJoinPass = CStr(3)
                Case "1-1/8"
                    strJoinPass = CStr(9)
            End Select


            ' Example: a 5/8 tube, 4 rows, circuit ratio 0.5, fins 30 x 60, 12 FPI and material
            ' "AL" gives "5DX - 8 - 30 x 60 x 4 - 12 AL". CInt rounds half to even, and 4/1.5 ≈
            ' 2.67 becomes 3. A ratio of 0 makes the quotient infinite, and CInt then throws
            ' OverflowException. Str pads positive numbers with a leading space, which Trim
            ' removes.
            Return Trim(strJoinPass) & "DX - " & CStr(CInt(NumRows / sngCircuitRatio)) & " - " & Trim(CStr(sngFinHeight)) & " x " & Trim(CStr(sngFinLength)) & " x " & Trim(Str(intRows)) & " - " & Trim(Str(intFPI)) & " " & strFinMaterial
        End Get

    End Property

End Class
