' Searches for a coil configuration of rows, fins per inch and circuits whose rated capacity
' reaches a target, and turns the class's fields into a delimited parameter string. DoSelection
' raises the row count from a minimum. For each row count it walks the valid circuit options from
' the last array entry down and calls Fluid.RateFluid. After a success it retries the same circuit
' one FPI lower until capacity falls below target. Results are copied into the class fields and
' kept through SaveOutputs slots 1 (target met) and 2 (closest below). The Parameters setter
' re-initializes the class, parses the incoming string and then rebuilds circuit and coil options;
' the getter rebuilds the string from the current fields.
Option Strict Off
Option Explicit On

Partial Public Class clsFluid
#Region " Variables: "


#End Region


#Region " Generic / Common Methods/Properties "


    'Generic Module Level Variables

#End Region

#Region " Multi-Circuiting to Fit Capacity "


    ''' <summary>
    '''   Rates the coil repeatedly until either the target capacity is met or a maximum row count is exceeded
    ''' </summary>
    Private Function DoSelection() As Integer


        ' strConnSize and lngConnNumber are handed to RateFluid and are copied back into
        ' mstrConnSize and mlngConnNumber only when a rating succeeds.
        Dim strConnSize As String = ""
        Dim lngConnNumber As Long = 0
        ' Any runtime error raised in DoSelection jumps to L1, which returns 1 whatever state the
        ' loops left behind.
        On Error GoTo L1
        Dim LowFPI As Double
        Dim HighFPI As Double
        Dim MaxVel As Double
        Dim MinRows As Double
        Dim MaxRows As Double

        'First try. max 4 rows, max FPI varies on tube diameter
        Dim MaxRowsAllowed As Integer

        Dim HiFinThickness As Boolean


        ' The row limit comes from the entering temperatures. With mdblEFT above mdblEDB,
        ' Log(8,2)+1 gives 4; otherwise Log(4,2)+1 gives 3. That value keys every limit lookup
        ' below, and HiFinThickness later decides the flow type.
        If mdblEFT > mdblEDB Then
            HiFinThickness = True
            MaxRowsAllowed = CInt(System.Math.Log(8, 2) + 1)
        Else
            HiFinThickness = False
            MaxRowsAllowed = CInt(System.Math.Log(4, 2) + 1)

        End If

        Dim MinimiseRows As Boolean = Not HiFinThickness

        ' MinRows and MaxRows bound the outer row loop. The FPI range from the limit tables is
        ' passed through the FinTubeCalcs clamps before use.
        MinRows = Globals_Calcs.LMT_MinRows(MaxRowsAllowed)
        MaxRows = Globals_Calcs.LMT_MaxRows(MaxRowsAllowed)
        LowFPI = Globals_Calcs.LMT_MinFPI(MaxRowsAllowed)
        HighFPI = Globals_Calcs.LMT_MaxFPI(MaxRowsAllowed)
        LowFPI = FinTubeCalcs.XL_minFPI(LowFPI)
        HighFPI = FinTubeCalcs.XL_maxFPI(HighFPI)
        MaxVel = Globals_Calcs.LMT_MaxFluidVel(MaxRowsAllowed)

        ClearOutCollections()
        Dim MinLDB As Double
        Dim MinLWB As Double
        Dim TotalQtarget As Double
        Dim MasterTubeCnt As Integer

        MinLDB = mdblTargetLDB
        MinLWB = mdblTargetLWB
        ' When no capacity was given but both target leaving temperatures are nonzero, a target is
        ' derived from them. A zero in either makes the product zero and leaves TargetCapacity at
        ' 0; the outer loop test ReportedResult < 0 is then false at once and no rating runs.
        If TargetCapacity = 0 And (MinLDB * MinLWB) <> 0 Then
            TargetCapacity = GlobalSubs.GetTargetTLD(Me, MinLDB, MinLWB)
        End If
        TotalQtarget = TargetCapacity
        ' Nothing sets the Integer to 0. When both end-connection flags are set, the later line
        ' wins and the count is 2.
        MasterTubeCnt = Nothing
        If Me.mblnSameEndConn = True Then MasterTubeCnt = 1
        If Me.mblnBothEndConn = True Then MasterTubeCnt = 2


        ' Result fields are zeroed before the search, so nothing from an earlier selection
        ' survives if no rating succeeds.
        mdblLDB = 0
        mdblLWB = 0
        mdblQcoil = 0
        mdblQScoil = 0
        mdblAPD = 0
        mdblDegWt = 0
        mdblMoistAir = 0
        mdblFluidVel = 0
        mdblFluidPD = 0
        mdblFluidVol = 0
        mstrConnSize = ""
        mdblRe = 0
        mdblWfzt = 0
        mdblCRR = 0
        mdblEFFfz = 0

        Dim Surface As String
        Dim dblTargetGPM As Double
        Dim FT As Double
        Dim dblMaxFluidPD As Double

        Surface = mstrTubeSurface
        dblTargetGPM = mdblTargetGPM
        FT = mdblTargetLFT

        ' Non-positive correction multipliers are replaced by 1, so RateFluid receives a neutral
        ' factor instead of zero or a negative value.
        If mdblJfzMultiplier <= 0 Then
            mdblJfzMultiplier = 1
        End If
        If mdblFFactMultiplier <= 0 Then
            mdblFFactMultiplier = 1
        End If
        dblMaxFluidPD = mdblMaxFluidPD
        ' A positive override replaces the pressure-drop limit for this run only; mdblMaxFluidPD
        ' itself is left unchanged.
        If mdblMaxFluidPDOverride > 0 Then
            dblMaxFluidPD = mdblMaxFluidPDOverride
        End If

        Dim CircArrayCnt As Integer
        Dim TargetCapacityFound As Boolean

        Dim errorNumber As Integer
        Dim ReportedResult As Double
        Dim LocalRunCount As Integer
        Dim intRunCountBefore As Integer

        Dim MaxRowsFedByProcess As Integer    ' Maximum rows fed by process or fin, whichever is smaller
        Dim MaxRowsByFPI As Integer           ' Maximum rows based on FPI (FinHeight /(fpi*.001")
        Dim SaveCktIndexVal As Integer
        Dim LastTotalQ As Double
        Dim SaveTotalQ As Double
        Dim LocalFPI As Integer
        Dim lngFlowType As Integer
        Dim UserFPI As Integer
        Dim UserRows As Integer
        Dim UserCircuits As Integer

        Dim dblLDB As Double
        Dim dblLFT As Double
        Dim dblQcoil As Double
        Dim dblQScoil As Double
        Dim dblAPD As Double
        Dim dblDegWt As Double
        Dim dblMoistAir As Double
        Dim dblFluidVel As Double
        Dim dblFluidPD As Double
        Dim dblFluidVol As Double
        Dim dblRe As Double
        Dim dblWfzt As Double
        Dim dblCRR As Double
        Dim dblEFFfz As Double
        Dim dblVconn As Double
        Dim dblSatTwfz As Double
        Dim dblTcollar As Double
        Dim dblEWT As Double
        Dim dblEFT As Double
        Dim dblFFInside As Double
        Dim dblFFOutside As Double

        Dim intFPI As Integer

        Dim intCircuitIndex As Integer

        Dim blnHasFPI As Boolean
        Dim blnHasRows As Boolean
        Dim blnHasCircuits As Boolean

        If errorNumber <> 0 Then
            Return errorNumber
        End If

        ' SaveOutputs(1) is called once here, after the result fields were zeroed and before any
        ' rating. Slot 1 is written again only when a rating meets the target.
        SaveOutputs(1)
        lngFlowType = 1
        ' Flow type starts at 1 and changes only for HiFinThickness coils.
        mlngFlowType = lngFlowType
        ReportedResult = 0

        'get user specified Rows and Circuits if they were set
        blnHasRows = False
        blnHasFPI = False
        blnHasCircuits = False
        ' A zero in FPI, Rows or Circuits means the value was not supplied; a nonzero value pins
        ' that dimension for the whole search.
        If Me.FPI <> 0 Then
            blnHasFPI = True
            UserFPI = Me.FPI
        End If
        If Me.Rows <> 0 Then
            blnHasRows = True
            UserRows = Me.Rows
        End If
        If Me.Circuits <> 0 Then
            blnHasCircuits = True
            UserCircuits = Me.Circuits
        End If

        ' Initialize Variables

        ' Rows
        LocalRunCount = CInt(MinRows - 1)
        ' Capacity
        LastTotalQ = 0
        SaveTotalQ = 0
        ' ConnNumber
        lngConnNumber = Me.mlngConnNumber


        ' loop until target capacity is achieved or rowcount is greater than high limit
        '
        Do While ReportedResult < TotalQtarget And LocalRunCount < MaxRows

            ' Every row pass restarts at the highest FPI, because the search walks FPI downward.
            intFPI = CInt(HighFPI)  ' reset FPI to maximum allowed

            TargetCapacityFound = False
            ' LocalRunCount begins at MinRows - 1, so the first pass rates MinRows. Above 5 rows
            ' only even counts are tried: 5 stays 5, the next pass gives 6, then 7 is bumped to 8
            ' and 9 to 10.
            LocalRunCount += 1

            ' allow for auto-increase in rows of 2
            If LocalRunCount > 5 Then
                ' keep even values
                If (LocalRunCount Mod 2) = 1 Then
                    LocalRunCount += 1
                End If
            End If

            ' A user FPI collapses the FPI range to one value and presets TargetCapacityFound, so
            ' the inner loop stops after its first pass instead of retrying lower FPIs.
            If blnHasFPI Then
                intFPI = UserFPI
                HighFPI = intFPI
                LowFPI = intFPI
                TargetCapacityFound = True
            End If

            ' A user row count fixes LocalRunCount and drops MaxRows to one below it, so the outer
            ' loop test fails after this pass; 4 rows gives MaxRows 3, and 4 < 3 ends the search.
            If blnHasRows Then
                LocalRunCount = UserRows
                MaxRows = CType(LocalRunCount - 1, Integer)
            End If


            ' Max allowable rows based on headers or tubesheet
            MaxRowsFedByProcess = CInt(mlngMaxRowsFed * mdblFinHeight / mdblSf)

            ' MaxRowsFedByProcess just above caps which circuit counts may be tried:
            ' mlngMaxRowsFed * mdblFinHeight / mdblSf, rounded by CInt. With user circuits the cap
            ' is lifted to 9999. intFPI is raised by one because the first rating with a nonzero
            ' LocalFPI and errorNumber 0 decrements it, so that first rating still uses the
            ' starting FPI.
            If blnHasCircuits Then
                errorNumber = 0
                intFPI += 1
                MaxRowsFedByProcess = 9999
            End If

            ' Max FPI based on rows and fin height
            MaxRowsByFPI = CInt(LocalRunCount * mdblFinHeight / mdblSf)

            ' MaxRowsByFPI just above is LocalRunCount * mdblFinHeight / mdblSf. For example, 4
            ' rows, fin height 30 and Sf 1.5 give 80, which also becomes the tube total mlngNt for
            ' volunteered circuits. For HiFinThickness coils, one or two rows use flow type 0 and
            ' three or more use 1.
            If HiFinThickness Then
                If LocalRunCount < 3 Then
                    mlngFlowType = 0
                Else
                    mlngFlowType = 1
                End If

            End If


            ' Number of circuit options
            Globals_Calcs.numCirOptions = MfgSubs.ValidCircuitOptionsCalsatra(LocalRunCount, MaxRowsByFPI, Globals_Calcs.NcircArray, MasterTubeCnt, 0)


            ' Initialize return value for RateFluid
            errorNumber = 0



            ' The option count just returned by ValidCircuitOptionsCalsatra bounds the walk
            ' through Globals_Calcs.NcircArray below. LocalFPI is reused across the loops: 0 means
            ' move to the next circuit option at the highest FPI, a positive value is the circuit
            ' index to re-rate one FPI lower, and -1 ends the inner loop.
            LocalFPI = 0

            ' Repeats while no circuit is locked in or the FPI descent is unfinished. Each pass
            ' clears SaveCktIndexVal, so only a circuit that met the target in this pass is kept.
            Do While LocalFPI = 0 Or Not TargetCapacityFound

                SaveCktIndexVal = 0

                ' If circuits > 0
                If Globals_Calcs.numCirOptions > 0 Then
                    ' get starting index to loop thru Circuits array

                    ' Move through Circuits
                    If LocalFPI = 0 Then
                        ' The array position is reset only when no circuit is locked in, so a
                        ' retry at lower FPI resumes on the same entry instead of starting over.
                        CircArrayCnt = Globals_Calcs.numCirOptions
                    End If

                    ' Move thru valid Circuit
                    Do While CircArrayCnt > 0

                        ' Options are read from index numCirOptions down to 1. mlngTubes is
                        ' cleared so that only the volunteered-circuit branch supplies a tube
                        ' count.
                        intCircuitIndex = Globals_Calcs.NcircArray(CircArrayCnt)
                        mlngTubes = 0
                        ' volunteered circuits
                        If blnHasCircuits Then
                            LocalFPI = UserCircuits
                        End If

                        ' Options above MaxRowsFedByProcess are skipped without rating; the
                        ' position then moves on only if LocalFPI is 0.
                        If intCircuitIndex <= MaxRowsFedByProcess Then

                            ' A locked-in circuit replaces the array entry. After a successful
                            ' rating intFPI drops by one here; after an error the error branch has
                            ' already lowered it.
                            If LocalFPI <> 0 Then
                                intCircuitIndex = LocalFPI

                                If errorNumber = 0 Then
                                    intFPI -= 1
                                End If

                                If blnHasCircuits Then
                                    LocalFPI = UserCircuits
                                    ' new tube count code:
                                    mlngNt = MaxRowsByFPI
                                    ' Tubes are split evenly per circuit, with the remainder in
                                    ' mlngDropT: 80 tubes on 12 circuits gives 6 each and 8 left
                                    ' over.
                                    mlngTubes = CInt(Int(mlngNt / LocalFPI))
                                    mlngDropT = mlngNt - (LocalFPI * mlngTubes)
                                End If

                            End If

                            ' Assign Values in case of errorNumber=0, we can use them in VerifyARIOutputs without changing contents of mlng's, Me.'s, etc.
                            dblEWT = mdblEDB
                            ' These locals are reloaded before every attempt because several of
                            ' them (dblQcoil, dblLFT, GPM, strConnSize) also sit among RateFluid's
                            ' result arguments and may still hold a previous attempt's values.
                            dblEFT = mdblEWB
                            dblQcoil = TotalQtarget
                            GPM = dblTargetGPM
                            dblLFT = FT
                            If Trim(mstrConnSizeSpec) <> "" Then strConnSize = mstrConnSizeSpec Else strConnSize = ""

                            ' Inside fouling is the base plus the specified extra. The outside
                            ' multiplier depends on whether a single row is being rated.
                            dblFFInside = mdblBaseFFInside + mdblFFInside
                            If LocalRunCount = 1 Then
                                dblFFOutside = mdblOneRowQMult
                            Else
                                dblFFOutside = mdblAllRowQMult
                            End If

                            ' The row count is saved because LocalRunCount is also handed to
                            ' RateFluid; a different value afterward sends control out of the
                            ' circuit loop in the failure branch.
                            intRunCountBefore = LocalRunCount
                            ' RateFluid returns 0 on success. The codes handled below are 13, 14,
                            ' 17, 21 and anything above 20000; any other nonzero code moves on to
                            ' the next circuit at the highest FPI.
                            errorNumber = Fluid.RateFluid(Me.ExecutionMode, mlngFlowType, mobjFluid, mlngTubeOD, mstrFIN_TYPE, intFPI, LocalRunCount, mdblFinHeight, mdblFinLength, intCircuitIndex, mlngTubes, mlngDropT, MasterTubeCnt, dblFFInside, mdblFFOutside, mdblSr, mdblSf, mdblDot, mdblDit, mdblRBE, Surface, dblMaxFluidPD, mdblMaxFluidVelocity, mdblTubeConductivity, mdblFinThickness, mdblFinConductivity, mdblALTD, mdblSCFM, dblEWT, dblEFT, mdblEFT, dblLFT, GPM, dblFFOutside, mdblJfzMultiplier, mdblFFactMultiplier, mstrConnTube, mblnUseOldARICalcs,
                                dblQcoil, dblQScoil, dblLDB, LWB, dblLFT, dblDegWt, dblMoistAir, dblFluidVel, dblFluidPD, dblFluidVol, strConnSize, lngConnNumber, dblRe, dblWfzt, dblEFFfz, dblCRR, dblVconn, dblSatTwfz, dblTcollar, dblAPD, mdblFluidPDTubesRB, mdblFluidPDHeadersConnections, mdblFluidSideThermalResistance, mdblTubeWallThermalResistance, mdblFinThermalResistance, mdblFinEfficiency)

                            ' Return values Qcoil, Qscoil, LDB, LWB, LFT, DegradeWeight, MoistAir, FluidVelocity, FluidPD, FluidVolume, ConnectionSize, Reynolds, Wfzt, EFFfz, CRR, Vfzconnection, Twallfreeze, Tcollar, APD

                            If errorNumber = 0 Then
                                ' Get Results here and store in collections if Warning or OK; otherwise, re-run
                                LocalFPI = intCircuitIndex

                                ' On success the configuration and every result are copied into
                                ' the class, so the class holds this attempt when VerifyARIOutputs
                                ' and SaveOutputs run later. SaveTotalQ keeps the capacity for the
                                ' comparisons after the circuit loop.
                                Rows = LocalRunCount
                                mlngFPI = intFPI
                                Circuits = intCircuitIndex

                                mdblLDB = dblLDB
                                mdblLWB = LWB
                                mdblLFT = dblLFT
                                mdblGPM = GPM
                                mdblQcoil = dblQcoil
                                mdblQScoil = dblQScoil
                                mdblAPD = dblAPD
                                mdblDegWt = dblDegWt
                                mdblMoistAir = dblMoistAir
                                mdblFluidVel = dblFluidVel
                                mdblFluidPD = dblFluidPD
                                mdblFluidVol = dblFluidVol
                                mstrConnSize = strConnSize
                                mlngConnNumber = lngConnNumber
                                mdblRe = dblRe
                                mdblWfzt = dblWfzt
                                mdblEFFfz = dblEFFfz
                                mdblCRR = dblCRR
                                mdblVfzConn = dblVconn
                                mdblTwallfreeze = dblSatTwfz
                                mdblTCollar = dblTcollar
                                SaveTotalQ = dblQcoil

                                ' Capacity below target leaves the circuit loop before
                                ' SaveCktIndexVal is set, so LocalFPI becomes 0 after the loop and
                                ' the pass ends. Capacity at or above target falls through to
                                ' record the circuit and try the next lower FPI.
                                If dblQcoil < TotalQtarget Then
                                    ' Exit Do from CircArrayCnt
                                    Exit Do
                                End If
                            Else
                                ' A failed rating zeroes the reported results but keeps EFFfz, CRR
                                ' and connection velocity from the attempt.
                                mdblLDB = 0
                                mdblLWB = 0
                                mdblLFT = 0
                                mdblQcoil = 0
                                mdblQScoil = 0
                                mdblAPD = 0
                                mdblDegWt = 0
                                mdblMoistAir = 0
                                mdblFluidVel = 0
                                mdblFluidPD = 0
                                mdblFluidVol = 0
                                mstrConnSize = ""
                                mdblRe = 0
                                mdblWfzt = 0
                                mdblEFFfz = dblEFFfz
                                mdblCRR = dblCRR
                                mdblVfzConn = dblVconn

                                ' get next circuit 
                                If intRunCountBefore <> LocalRunCount Then
                                    Exit Do
                                End If

                                ' For codes 13 and 14 with capacity still above target, the same
                                ' circuit is retried one FPI lower, unless FT is 0 (nothing
                                ' changes here) or FPI is already at LowFPI. At the floor, or with
                                ' capacity below target, the search moves to the next circuit at
                                ' the highest FPI.
                                If errorNumber = 13 Or errorNumber = 14 Then
                                    If dblQcoil > TotalQtarget Then

                                        ' is min FT hit?
                                        If FT = 0 Then
                                            ' will drop down to calc min Qcoil @ any FT
                                        Else
                                            ' check for min FPI used 
                                            If intFPI <= LowFPI Then
                                                LocalFPI = 0
                                                ' Auto-increment rows only
                                                intFPI = CInt(HighFPI)

                                            Else

                                                ' problem with target GPM label at TB
                                                LocalFPI = intCircuitIndex

                                                If blnHasFPI = False Then
                                                    intFPI -= 1
                                                End If
                                            End If
                                        End If
                                    Else
                                        ' Q lower than target; run at next rowcount
                                        LocalFPI = 0
                                        intFPI = CInt(HighFPI)
                                    End If
                                Else
                                    ' next tubecount
                                    LocalFPI = 0
                                    intFPI = CInt(HighFPI)
                                End If
                                '
                                ' catch record stops
                                '
                                If (errorNumber > 20000) Then
                                    ' Codes above 20000 end the selection at once and are returned
                                    ' unchanged.
                                    Return errorNumber
                                End If

                                ' Codes 21 and 17 both log an error quoting the requested capacity
                                ' and both return 21.
                                If errorNumber = 21 Or errorNumber = 17 Then
                                    AddError(-1, " Requested Capacity ({0}) too high for these conditions.  Check Inputs..", GlobalSubs.RFormat(Me.TargetCapacity, 1, 0), "", "", "", "", "")
                                    Return 21
                                End If

                            End If
                            ' errorNumber = 0 and LocalFPI <> 0
                            If LocalFPI <> 0 And errorNumber = 0 Then
                                ' A successful rating at or above target records its capacity and
                                ' circuit, then leaves the circuit loop so the next inner pass
                                ' retries it one FPI lower.
                                SaveTotalQ = dblQcoil
                                SaveCktIndexVal = intCircuitIndex
                                ' Store Q Value for In Between
                                Exit Do
                            End If
                        End If    ' Valid Circuit Option Test

                        ' get next circuit; if not using available circuits
                        If LocalFPI = 0 Then
                            ' The walk moves to the previous array entry only when no circuit is
                            ' locked in. With user circuits it ends after one entry.
                            CircArrayCnt -= 1

                            ' When circuits were volunteered, exit here
                            If blnHasCircuits Then
                                Exit Do
                            End If

                        End If

                    Loop
                    '
                    ' For Enclosed Coil
                    '
                    If blnHasCircuits AndAlso (errorNumber = 13 Or errorNumber = 14) Then
                        ' With user circuits, codes 13 and 14 end the inner loop here and the
                        ' outer loop just after it.
                        Exit Do
                    End If

                    ' If no Circuit found and old result is equal or greater
                    LocalFPI = SaveCktIndexVal

                    ' A pass that ended below target keeps the best such result in slot 2. A pass
                    ' that met the target saves slot 1 and sets ReportedResult, which ends the
                    ' outer row loop.
                    If SaveTotalQ < TotalQtarget Then
                        If errorNumber = 0 Then

                            VerifyARIOutputs(errorNumber, True)
                            ' Add to slot 2 when first, else save slot2 as closest value to targetcapacity
                            If mcolOutQcoil.Count <= 1 Then
                                ' While mcolOutQcoil has at most one entry, the result is always
                                ' stored. Afterward only a higher capacity replaces it: 9.2 then
                                ' 8.7 keeps 9.2, then 9.6 replaces it.
                                SaveOutputs(2)
                                LastTotalQ = SaveTotalQ
                            Else
                                If SaveTotalQ > LastTotalQ Then
                                    SaveOutputs(2)
                                    LastTotalQ = SaveTotalQ
                                End If
                            End If
                            ' A below-target success ends the FPI descent for this row count.
                            TargetCapacityFound = True
                        End If
                    Else
                        ' Target capacity was met; save and exit 2 do loops

                        VerifyARIOutputs(errorNumber, True)
                        SaveOutputs(1)
                        ReportedResult = SaveTotalQ
                    End If

                    ' Reaching the lowest FPI also ends the inner loop, as does having no
                    ' locked-in circuit, which is marked with -1.
                    If intFPI <= LowFPI Then
                        TargetCapacityFound = True
                    End If

                    If LocalFPI = 0 Then
                        LocalFPI = -1
                        TargetCapacityFound = True
                    End If
                Else
                    ' No valid Circuits for Selected FT
                    LocalFPI = -1
                    ' With no valid circuit options, this row count is skipped.
                    TargetCapacityFound = True
                End If

            Loop
            ' For Enclosed Coil; already have ID for max capacity
            If blnHasCircuits AndAlso (errorNumber = 13 Or errorNumber = 14) Then
                Exit Do
            End If

        Loop
        ' Called once after both loops, whatever the outcome.
        SaveOutputs(0)

        DoSelection = 0
        ' Returns the last error code only when the search ended with no locked-in circuit;
        ' otherwise returns 0, even if a later attempt failed.
        If LocalFPI <= 0 And errorNumber > 0 Then
            DoSelection = errorNumber
        End If

        Exit Function

L1:
        Return 1

    End Function

#End Region


    ' Properties: (Generic) Get/Set properties should mimic properties for requested ActiveX dll FluidFlow.dll

    Public Property Parameters() As String
        Get
            ' Get parameters from Coil class object variables: Convert variables to strings and then join in a message.
            ParametersGetFromClass()
            ' The getter rebuilds the string from the current field values on every read, so it
            ' reflects results that DoSelection wrote.
            Parameters = mvarParameters
        End Get
        Set(ByVal value As String)
            ' Initialize_Class runs before mvarParameters is assigned, so the incoming string is
            ' what is stored when ParametersSetForClass runs.
            Initialize_Class()
            mvarParameters = value
            ' Set parameters for Coil: Split message into variables; Set in class vars after conversion to strings
            ParametersSetForClass()
            ' Circuit and coil options are rebuilt after parsing, so they use whatever mlngTubeOD
            ' the parse left.
            marrValidCircuits = GetValidCircuits()
            CollectValidCoilOptions(Me.mlngTubeOD)
        End Set
    End Property

    Private Sub ParametersGetFromClass()

        ' Builds a flat list of name~value pairs after a ParamName~ParamValue header. When the
        ' string is split on '~', names sit at even zero-based indices and values at odd ones, as
        ' long as no string field contains '~'.
        Dim sDELIM As String = "~"
        Dim strmessage As String
        Try

            ' Begin with delimiter
            strmessage = "ParamName" & sDELIM & "ParamValue"
            ' Str formats numbers with '.' as the decimal separator and a leading space for
            ' non-negative values, so Str(2.5) gives " 2.5". The string fields further down are
            ' appended as they are.
            strmessage = strmessage & sDELIM & "bARIFin" & sDELIM & Str(bARIFin)
            strmessage = strmessage & sDELIM & "bARISurface" & sDELIM & Str(bARISurface)
            strmessage = strmessage & sDELIM & "bARITube" & sDELIM & Str(bARITube)
            strmessage = strmessage & sDELIM & "bNeedCircuits" & sDELIM & Str(bNeedCircuits)
            strmessage = strmessage & sDELIM & "mblnSameEndConn" & sDELIM & Str(mblnSameEndConn)
            strmessage = strmessage & sDELIM & "mblnBothEndConn" & sDELIM & Str(mblnBothEndConn)
            strmessage = strmessage & sDELIM & "mblnUseNIST" & sDELIM & Str(mblnUseNIST)
            strmessage = strmessage & sDELIM & "mblnUseOldARICalcs" & sDELIM & Str(mblnUseOldARICalcs)
            strmessage = strmessage & sDELIM & "mblnUsingGPM" & sDELIM & Str(mblnUsingGPM)
            strmessage = strmessage & sDELIM & "mdblACFM" & sDELIM & Str(mdblACFM)
            strmessage = strmessage & sDELIM & "mdblAllRowQMult" & sDELIM & Str(mdblAllRowQMult)
            strmessage = strmessage & sDELIM & "mdblALTD" & sDELIM & Str(mdblALTD)
            strmessage = strmessage & sDELIM & "mdblAPD" & sDELIM & Str(mdblAPD)
            strmessage = strmessage & sDELIM & "mdblAtmosphericPressure" & sDELIM & Str(mdblAtmosphericPressure)
            strmessage = strmessage & sDELIM & "mdblBarometricPressure" & sDELIM & Str(mdblBarometricPressure)
            strmessage = strmessage & sDELIM & "mdblBaseFFInside" & sDELIM & Str(mdblBaseFFInside)
            strmessage = strmessage & sDELIM & "mdblCFM" & sDELIM & Str(mdblCFM)
            strmessage = strmessage & sDELIM & "mdblCFMsda" & sDELIM & Str(mdblCFMsda)
            strmessage = strmessage & sDELIM & "mdblCRR" & sDELIM & Str(mdblCRR)
            strmessage = strmessage & sDELIM & "mdblDegWt" & sDELIM & Str(mdblDegWt)
            strmessage = strmessage & sDELIM & "mdblDit" & sDELIM & Str(mdblDit)
            strmessage = strmessage & sDELIM & "mdblDot" & sDELIM & Str(mdblDot)
            strmessage = strmessage & sDELIM & "mdblEDB" & sDELIM & Str(mdblEDB)
            strmessage = strmessage & sDELIM & "mdblEFFfz" & sDELIM & Str(mdblEFFfz)
            strmessage = strmessage & sDELIM & "mdblEFT" & sDELIM & Str(mdblEFT)
            strmessage = strmessage & sDELIM & "mdblEWB" & sDELIM & Str(mdblEWB)
            strmessage = strmessage & sDELIM & "mdblFA" & sDELIM & Str(mdblFA)
            strmessage = strmessage & sDELIM & "mdblFad" & sDELIM & Str(mdblFad)
            strmessage = strmessage & sDELIM & "mdblFFactMultiplier" & sDELIM & Str(mdblFFactMultiplier)
            strmessage = strmessage & sDELIM & "mdblFFInside" & sDELIM & Str(mdblFFInside)
            strmessage = strmessage & sDELIM & "mdblFFOutside" & sDELIM & Str(mdblFFOutside)
            strmessage = strmessage & sDELIM & "mdblFinConductivity" & sDELIM & Str(mdblFinConductivity)
            strmessage = strmessage & sDELIM & "mdblFinHeight" & sDELIM & Str(mdblFinHeight)
            strmessage = strmessage & sDELIM & "mdblFinLength" & sDELIM & Str(mdblFinLength)
            strmessage = strmessage & sDELIM & "mdblFinThickness" & sDELIM & Str(mdblFinThickness)
            strmessage = strmessage & sDELIM & "mdblFluidPD" & sDELIM & Str(mdblFluidPD)
            strmessage = strmessage & sDELIM & "mdblFluidVel" & sDELIM & Str(mdblFluidVel)
            strmessage = strmessage & sDELIM & "mdblFluidVol" & sDELIM & Str(mdblFluidVol)
            strmessage = strmessage & sDELIM & "mdblFVOp" & sDELIM & Str(mdblFVOp)
            strmessage = strmessage & sDELIM & "mdblFVStd" & sDELIM & Str(mdblFVStd)
            strmessage = strmessage & sDELIM & "mdblGPM" & sDELIM & Str(mdblGPM)
            strmessage = strmessage & sDELIM & "mdblJfzMultiplier" & sDELIM & Str(mdblJfzMultiplier)
            strmessage = strmessage & sDELIM & "mdblLDB" & sDELIM & Str(mdblLDB)
            strmessage = strmessage & sDELIM & "mdblLFT" & sDELIM & Str(mdblLFT)
            strmessage = strmessage & sDELIM & "mdblLWB" & sDELIM & Str(mdblLWB)
            strmessage = strmessage & sDELIM & "mdblMaxFluidPD" & sDELIM & Str(mdblMaxFluidPD)
            strmessage = strmessage & sDELIM & "mdblMaxFluidPDOverride" & sDELIM & Str(mdblMaxFluidPDOverride)
            strmessage = strmessage & sDELIM & "mdblMaxFluidVelocity" & sDELIM & Str(mdblMaxFluidVelocity)
            strmessage = strmessage & sDELIM & "mdblMoistAir" & sDELIM & Str(mdblMoistAir)
            strmessage = strmessage & sDELIM & "mdblOneRowQMult" & sDELIM & Str(mdblOneRowQMult)
            strmessage = strmessage & sDELIM & "mdblQcoil" & sDELIM & Str(mdblQcoil)
            strmessage = strmessage & sDELIM & "mdblQScoil" & sDELIM & Str(mdblQScoil)
            strmessage = strmessage & sDELIM & "mdblRBE" & sDELIM & Str(mdblRBE)
            strmessage = strmessage & sDELIM & "mdblRe" & sDELIM & Str(mdblRe)
            strmessage = strmessage & sDELIM & "mdblSCFM" & sDELIM & Str(mdblSCFM)
            strmessage = strmessage & sDELIM & "mdblSf" & sDELIM & Str(mdblSf)
            strmessage = strmessage & sDELIM & "mdblSpecConductivity" & sDELIM & Str(mdblSpecConductivity)
            strmessage = strmessage & sDELIM & "mdblSpecDensity" & sDELIM & Str(mdblSpecDensity)
            strmessage = strmessage & sDELIM & "mdblSpecFreezingPoint" & sDELIM & Str(mdblSpecFreezingPoint)
            strmessage = strmessage & sDELIM & "mdblSpecSpecificHeat" & sDELIM & Str(mdblSpecSpecificHeat)
            strmessage = strmessage & sDELIM & "mdblSpecViscosity" & sDELIM & Str(mdblSpecViscosity)
            strmessage = strmessage & sDELIM & "mdblSr" & sDELIM & Str(mdblSr)
            strmessage = strmessage & sDELIM & "mdblTargetCapacity" & sDELIM & Str(mdblTargetCapacity)
            strmessage = strmessage & sDELIM & "mdblTargetLDB" & sDELIM & Str(mdblTargetLDB)
            strmessage = strmessage & sDELIM & "mdblTargetLWB" & sDELIM & Str(mdblTargetLWB)
            strmessage = strmessage & sDELIM & "mdblTargetLFT" & sDELIM & Str(mdblTargetLFT)
            strmessage = strmessage & sDELIM & "mdblTargetGPM" & sDELIM & Str(mdblTargetGPM)
            strmessage = strmessage & sDELIM & "mdblTCollar" & sDELIM & Str(mdblTCollar)
            strmessage = strmessage & sDELIM & "mdblTubeConductivity" & sDELIM & Str(mdblTubeConductivity)
            strmessage = strmessage & sDELIM & "mdblTubeThickness" & sDELIM & Str(mdblTubeThickness)
            strmessage = strmessage & sDELIM & "mdblTwallfreeze" & sDELIM & Str(mdblTwallfreeze)
            strmessage = strmessage & sDELIM & "mdblVfzConn" & sDELIM & Str(mdblVfzConn)
            strmessage = strmessage & sDELIM & "mdblWfzt" & sDELIM & Str(mdblWfzt)
            strmessage = strmessage & sDELIM & "mintCoilIndex" & sDELIM & Str(mintCoilIndex)
            strmessage = strmessage & sDELIM & "mintReturnValue" & sDELIM & Str(mintReturnValue)
            strmessage = strmessage & sDELIM & "mlngCircuits" & sDELIM & Str(mlngCircuits)
            strmessage = strmessage & sDELIM & "mlngCoilType" & sDELIM & Str(mlngCoilType)
            strmessage = strmessage & sDELIM & "mlngDropT" & sDELIM & Str(mlngDropT)
            strmessage = strmessage & sDELIM & "mlngFlowType" & sDELIM & Str(mlngFlowType)
            strmessage = strmessage & sDELIM & "mlngFluidType" & sDELIM & Str(mlngFluidType)
            strmessage = strmessage & sDELIM & "mlngFPI" & sDELIM & Str(mlngFPI)
            strmessage = strmessage & sDELIM & "mlngGlycolPercent" & sDELIM & Str(mlngGlycolPercent)
            strmessage = strmessage & sDELIM & "mlngMaxRowsFed" & sDELIM & Str(mlngMaxRowsFed)
            strmessage = strmessage & sDELIM & "mlngNt" & sDELIM & Str(mlngNt)
            strmessage = strmessage & sDELIM & "mlngRows" & sDELIM & Str(mlngRows)
            strmessage = strmessage & sDELIM & "mlngTubeOD" & sDELIM & Str(mlngTubeOD)
            strmessage = strmessage & sDELIM & "mlngTubes" & sDELIM & Str(mlngTubes)
            strmessage = strmessage & sDELIM & "mstrCFMT" & sDELIM & mstrCFMT
            strmessage = strmessage & sDELIM & "mstrConnSize" & sDELIM & mstrConnSize
            ' mlngConnNumber is converted with CType, so unlike the Str fields its value carries
            ' no leading space.
            strmessage = strmessage & sDELIM & "mlngConnNumber" & sDELIM & CType(mlngConnNumber, String)
            strmessage = strmessage & sDELIM & "mstrConnSizeSpec" & sDELIM & mstrConnSizeSpec
            strmessage = strmessage & sDELIM & "mstrConnTube" & sDELIM & mstrConnTube
            strmessage = strmessage & sDELIM & "mstrDataPathName" & sDELIM & mstrDataPathName
            strmessage = strmessage & sDELIM & "mstrDataVersion" & sDELIM & mstrDataVersion
            strmessage = strmessage & sDELIM & "mstrExecutionMode" & sDELIM & mstrExecutionMode
            strmessage = strmessage & sDELIM & "mstrFIN_TYPE" & sDELIM & mstrFIN_TYPE
            strmessage = strmessage & sDELIM & "mstrFinMatl" & sDELIM & mstrFinMatl
            strmessage = strmessage & sDELIM & "mstrTag" & sDELIM & mstrTag
            strmessage = strmessage & sDELIM & "mstrTubeMatl" & sDELIM & mstrTubeMatl
            strmessage = strmessage & sDELIM & "mstrTubeSurface" & sDELIM & mstrTubeSurface
            strmessage = strmessage & sDELIM & "msVersion" & sDELIM & msVersion
            ' The string is stored only after every pair is appended; if any conversion throws,
            ' the Catch does nothing and mvarParameters keeps its previous value.
            mvarParameters = strmessage

        Catch Ex As Exception

        End Try

    End Sub

End Class
