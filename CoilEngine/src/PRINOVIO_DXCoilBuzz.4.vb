' Rates a DX coil by loading an external coil-rating DLL from disk and driving its clsEvap object
' through late binding, then sorting the per-circuit results into the class's shared serp tables
' and output fields. A first setup and Execute gives the list of valid circuit counts. Each count
' is then set up again, executed, and screened by parallel-count, row-ratio and pressure-drop
' rules. A passing count is either recorded as a candidate row or used to pick the best result.
' Text comparison mode makes the tube-diameter and CFMT string tests below case-insensitive.
Option Compare Text

Imports System.IO

Imports Microsoft.VisualBasic.Compatibility
Imports System.Reflection


Partial Public Class PRINOVIO_DXCoilBuzz

    ''' <summary>
    ''' Rates the coil by loading BravaTo.dll at run time and calling clsEvap through late binding,
    ''' once to list valid circuit counts and again for each count. Results go to class fields, not
    ''' a return value. Any exception is logged, the debug log is closed, validCircuitCount is set
    ''' to 0 and bolConfigurationError to True, and nothing is rethrown, so the caller must check
    ''' those flags. Fields written before the failure keep their partial values.
    ''' </summary>
    Private Sub CalculateTKSDXCoilRating(Optional ByVal prinovioDataPath As String = "", Optional ByVal isDataPathRelative As Boolean = False, Optional ByVal doExcludeRefprop As Boolean = False)

        ' Every failure below ends in the single Catch at the end. That includes a missing DLL, a
        ' missing type, and a late-bound member that clsEvap does not expose.
        Try

            WriteToDebugLog("CalculateTKSDXCoilRating() - START PRINOVIO DX coil rating calculation.", True)

            Dim PRINOVIOReturnValue As Integer
            Dim Parallels As Integer
            Dim PhysicalParallels As Integer
            ' SerpCount is the next row to fill in both serp tables, and it only rises after a
            ' count is accepted.
            Dim SerpCount As Integer = 0
            Dim bestCircuitValue As Integer = -1

            Dim dx_coil_path As String
            Dim hdp_sy_path As String
            Dim refprop_path As String

            ' maxTonnage holds the largest capacity accepted so far. Because it starts at 0 and
            ' accepted counts need positive capacity, the first accepted count always beats it.
            Dim maxTonnage As Single = 0

            ' In relative mode the DLLs are found beside the application, and prinovioDataPath is
            ' ignored for this lookup but still passed to SetupPRINOVIO.
            If isDataPathRelative Then
                dx_coil_path = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BravaTo.dll")
                hdp_sy_path = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MelneNia.dll")
                refprop_path = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "refprop.dll")
            Else
                ' Assembly.LoadFile requires an absolute path, so in this mode prinovioDataPath
                ' must be absolute. If it is relative, the load below throws even when the file
                ' exists.
                dx_coil_path = Path.Combine(prinovioDataPath, "BravaTo.dll")
                hdp_sy_path = Path.Combine(prinovioDataPath, "MelneNia.dll")
                refprop_path = Path.Combine(prinovioDataPath, "refprop.dll")
            End If

            ' A missing coil DLL or companion DLL aborts the rating through the Catch. The third
            ' DLL only logs a warning, and the run continues without it.
            If Not System.IO.File.Exists(dx_coil_path) Then Throw New Exception("Could Not locate BravaTo.dll at location " & dx_coil_path)

            WriteToDebugLog("CalculateTKSDXCoilRating() - Path to BravaTo.dll = [" & dx_coil_path & "].", False)

            If Not System.IO.File.Exists(hdp_sy_path) Then Throw New Exception("Could Not locate MelneNia.dll at location " & hdp_sy_path)

            WriteToDebugLog("CalculateTKSDXCoilRating() - Path to MelneNia.dll = [" & hdp_sy_path & "].", False)

            If Not System.IO.File.Exists(refprop_path) Then
                WriteToDebugLog("Warning: Could Not locate refprop.dll at location " & refprop_path, False)
            Else
                WriteToDebugLog("CalculateTKSDXCoilRating() - Path to refprop.dll = [" & refprop_path & "].", False)
            End If

            WriteToDebugLog("CalculateTKSDXCoilRating() - Attempting to load BravaTo.dll.", False)

            Dim prinovioAssembly As System.Reflection.Assembly = System.Reflection.Assembly.LoadFile(dx_coil_path)

            WriteToDebugLog("CalculateTKSDXCoilRating() - Creating BravaTo.clsEvap type.", False)

            ' GetType returns Nothing when the named type is absent. CreateInstance then throws
            ' ArgumentNullException, which the Catch handles like any other failure.
            Dim evapType1 As Type = prinovioAssembly.GetType("BravaTo.clsEvap")

            WriteToDebugLog("CalculateTKSDXCoilRating() - Creating BravaTo.clsEvap instance.", False)

            ' evapInst1 is typed Object, so every member access on it below is late bound. Names
            ' and argument types are resolved at run time, and a misspelled member fails only when
            ' its line runs.
            Dim evapInst1 As Object = Activator.CreateInstance(evapType1)

            WriteToDebugLog("CalculateTKSDXCoilRating() - BravaTo.dll instance created.", False)

            '-- Reset the total number of circuits
            intGoodCircuits = 0
            ' ReDim without Preserve drops the rows from any earlier call and zero-fills both 21
            ' by 13 tables. The zero left in column 2 is what the repeat check below treats as the
            ' end of stored rows.
            ReDim sngSerp(20, 12)
            ReDim sngPhySerp(20, 12)

            '-- Check to see if the program HAS to use the coil limits
            If Not bolProgramLimits Then evapInst1.ClearLimits()

            '-- Set the desired circuit ratio - DesiredCircuitRatio is assigned a useful value only when the user
            '-- specifies the circuit ratio
            sngDesiredCircuitRatio = DesiredCircuitRatio

            WriteToDebugLog("CalculateTKSDXCoilRating() - Initial PRINOVIO setup to determine valid circuit count.", False)

            ' This first setup and Execute exist only so the DLL can work out which circuit counts
            ' are valid. Its return code is not checked.
            SetupPRINOVIO(evapInst1, True, prinovioDataPath, isDataPathRelative, doExcludeRefprop)

            WriteToDebugLog("CalculateTKSDXCoilRating() - Run PRINOVIO.Execute to fetch valid circuit count.", False)

            PRINOVIOReturnValue = evapInst1.Execute()

            validCircuitCount = evapInst1.ValidCircuits_Count()

            WriteToDebugLog("CalculateTKSDXCoilRating() - Valid circuit count = " & validCircuitCount & ".", True)

            WriteToDebugLog("CalculateTKSDXCoilRating() - PRINOVIO property values.", True)

            ' Parameters is logged after the first setup and again after each later setup, so the
            ' log shows the inputs each Execute used.
            WriteToDebugLog(evapInst1.Parameters, True)

            ' The valid counts are copied into a list first. The loop then walks a fixed snapshot
            ' while setup and Execute run again on the same object inside it.
            Dim vclist As List(Of Integer) = New List(Of Integer)

            For Each circuit As Integer In evapInst1.ValidCircuits
                vclist.Add(circuit)
            Next

            For Each circuit As Integer In vclist

                WriteToDebugLog("CalculateTKSDXCoilRating() [" & circuit & "] - Setting PRINOVIO input parameters.", False)

                ' Inputs are set up again for every circuit. Circuits is assigned after SetupPRINOVIO,
                ' so Execute runs with this count.
                SetupPRINOVIO(evapInst1, True, prinovioDataPath, isDataPathRelative, doExcludeRefprop)

                evapInst1.Circuits = circuit

                WriteToDebugLog("CalculateTKSDXCoilRating() - PRINOVIO property values.", True)

                WriteToDebugLog(evapInst1.Parameters, True)

                WriteToDebugLog("CalculateTKSDXCoilRating() [" & circuit & "] - Run PRINOVIO.Execute().", False)

                ' Results stay on evapInst1 after Execute and are read through its Out members
                ' below. Any read must happen before the next iteration runs setup and Execute
                ' again.
                PRINOVIOReturnValue = evapInst1.Execute()

                WriteToDebugLog("CalculateTKSDXCoilRating() [" & circuit & "] - Execute results = " & PRINOVIOReturnValue & ".", False)

                ' Error messages are pulled from the DLL only when a debug log is open. OutErrors
                ' is read with indices starting at 1 and stored from slot 0.
                If Not debugFileStream Is Nothing Then
                    Dim evapInstErr1(12) As String

                    For i As Integer = 1 To evapInst1.OutErrors_Count()
                        evapInstErr1(i - 1) = evapInst1.OutErrors(i)
                        WriteToDebugLog("CalculateTKSDXCoilRating() - PRINOVIO Message[" & i & "] - " & evapInstErr1(i - 1), False)
                    Next
                End If

                ' This return code ends the whole circuit loop, so later counts are never tried.
                ' Any other non-zero code only skips the current count.
                If PRINOVIOReturnValue = 15012 Then
                    WriteToDebugLog("CalculateTKSDXCoilRating() [" & circuit & "] - CONVERGENCE ERROR - Contact Sam Example.", False)
                    Exit For
                End If

                '-- Again, if the PRINOVIO return value is 0, there are no errors
                If PRINOVIOReturnValue = 0 Then
                    '-- Define variables to be used in evaluating the validity of the circuit 
                    Dim dblParallels As Single
                    ' circuitDiffers becomes True when this count's physical parallel count is
                    ' already stored in sngSerp. The count is then ignored.
                    Dim circuitDiffers As Boolean = False
                    ' CInt rounds to nearest, with ties to even. For example, 23 tubes over 3
                    ' circuits gives 7.67, rounded to 8; 26 tubes over 4 gives 6.5, rounded to 6.
                    Parallels = CInt(evapInst1.NumberTubes / circuit)

                    '-- Calculate the total number of parallels for this runs
                    If evapInst1.Rows = 1 Then
                        ' For single-row coils with 23, 29 and so on up to 77 tubes, one matching
                        ' rounded count is lowered by 2. For example, 23 tubes over 3 circuits
                        ' rounds to 8 and is replaced by 6; other tube counts keep the rounded
                        ' value.
                        If evapInst1.NumberTubes = 23 AndAlso Parallels = 8 Then
                            Parallels = 6
                        ElseIf evapInst1.NumberTubes = 29 AndAlso Parallels = 10 Then
                            Parallels = 8
                        ElseIf evapInst1.NumberTubes = 35 AndAlso Parallels = 12 Then
                            Parallels = 10
                        ElseIf evapInst1.NumberTubes = 41 AndAlso Parallels = 14 Then
                            Parallels = 12
                        ElseIf evapInst1.NumberTubes = 47 AndAlso Parallels = 16 Then
                            Parallels = 14
                        ElseIf evapInst1.NumberTubes = 53 AndAlso Parallels = 18 Then
                            Parallels = 16
                        ElseIf evapInst1.NumberTubes = 59 AndAlso Parallels = 20 Then
                            Parallels = 18
                        ElseIf evapInst1.NumberTubes = 65 AndAlso Parallels = 22 Then
                            Parallels = 20
                        ElseIf evapInst1.NumberTubes = 71 AndAlso Parallels = 24 Then
                            Parallels = 22
                        ElseIf evapInst1.NumberTubes = 77 AndAlso Parallels = 26 Then
                            Parallels = 24
                        End If
                    ElseIf evapInst1.Rows = 5 Then
                        '-- This is called for 17FPI coils with 5 rows
                        If evapInst1.NumberTubes / 5 = 7 AndAlso Parallels = 12 Then
                            ' For five-row coils, NumberTubes / 5 is floating division, so only
                            ' exact multiples of 5 match. For example, 35 tubes over 3 circuits
                            ' gives 11.67, rounded to 12 and replaced by 10.
                            Parallels = 10
                        ElseIf evapInst1.NumberTubes / 5 = 13 AndAlso Parallels = 22 Then
                            Parallels = 20
                        ElseIf evapInst1.NumberTubes / 5 = 19 AndAlso Parallels = 32 Then
                            Parallels = 30
                        ElseIf evapInst1.NumberTubes / 5 = 25 AndAlso Parallels = 42 Then
                            Parallels = 40
                        ElseIf evapInst1.NumberTubes / 5 = 31 AndAlso Parallels = 52 Then
                            Parallels = 50
                        ElseIf evapInst1.NumberTubes / 5 = 37 AndAlso Parallels = 62 Then
                            Parallels = 60
                        End If

                    End If

                    '-- Phsysical parallel check
                    '-- If the number of parallels is an even number, a physical parallel check is perfomed
                    PhysicalParallels = Parallels

                    ' Subtracting one when the parity is wrong leaves PhysicalParallels even when
                    ' SameEnd is True and odd when it is False. For example, 7 with SameEnd gives
                    ' 6, and 8 without it gives 7.
                    If evapInst1.SameEnd = True Then
                        If Parallels Mod 2 = 1 Then PhysicalParallels = PhysicalParallels - 1
                    End If

                    If evapInst1.SameEnd = False Then
                        If Parallels Mod 2 = 0 Then PhysicalParallels = PhysicalParallels - 1
                    End If

                    '-- Check to see if the number of parallels is valid for single split systems
                    '-- Loop through the 2D array and check for a value that matches with the physical parallels
                    Dim PhySerp As Short

                    ' Scans rows 0 to 20 of sngSerp until a zero in column 2. In best-only mode
                    ' only row 0 is filled, so only the current best's physical parallel count
                    ' blocks a repeat.
                    For PhySerp = 0 To 20
                        If sngSerp(PhySerp, 2) = 0 Then
                            Exit For
                        ElseIf sngSerp(PhySerp, 2) = PhysicalParallels Then
                            circuitDiffers = True
                            Exit For
                        End If
                    Next

                    '-- Continue only of there are no diffeence between number of parallel circuts
                    If circuitDiffers = False Then

                        '-- Calculate the number of parallels for the entire coil
                        dblParallels = System.Math.Round(Convert.ToSingle(evapInst1.Rows / Convert.ToSingle(PhysicalParallels)), 4, MidpointRounding.AwayFromZero)

                        '-- Perform velocity calculations only if the Rows/Parallles ratio is 2 or less
                        If (dblParallels <= 2) AndAlso (dblParallels > 0) Then

                            '-- Set the suction line variable
                            Dim strSuctLineSize As String

                            ' Reaching here means Rows over physical parallels, rounded to four
                            ' places, lies in (0, 2]. For example, 4 rows over 6 gives 0.6667 and
                            ' passes, while 4 rows over 1 gives 4 and is skipped.
                            strSuctLineSize = evapInst1.OutConnSize

                            '-- Assign physical serp
                            sngPhySerp(SerpCount, 1) = dblParallels
                            ' sngPhySerp gets a row at SerpCount for each count that passes the
                            ' ratio test. Columns 1 to 11 hold the ratio, the physical parallels,
                            ' the circuit count and the DLL outputs; column 0 stays unused.
                            sngPhySerp(SerpCount, 2) = PhysicalParallels
                            sngPhySerp(SerpCount, 3) = circuit
                            sngPhySerp(SerpCount, 4) = Convert.ToSingle(evapInst1.OutNCirc)
                            sngPhySerp(SerpCount, 5) = Convert.ToSingle(evapInst1.OutQcoil)
                            sngPhySerp(SerpCount, 6) = evapInst1.OutDelPrCoil
                            sngPhySerp(SerpCount, 7) = evapInst1.OutSCFM
                            sngPhySerp(SerpCount, 8) = Convert.ToSingle(evapInst1.OutQSCoil)
                            sngPhySerp(SerpCount, 9) = evapInst1.OutLDB
                            sngPhySerp(SerpCount, 10) = evapInst1.OutLWB
                            sngPhySerp(SerpCount, 11) = evapInst1.OutAPD

                            Dim dblQT As Single = evapInst1.OutQcoil

                            ' Capacity is divided by 12000 and by the circuit count. For example,
                            ' 48000 over 4 circuits gives 1.0. The result feeds the per-diameter
                            ' minimums below and is multiplied back to rebuild dblOutQT.
                            Dim dblRefrigRow_QT As Single = dblQT / 12000 / circuit  '-- Refrigeration at row per circuit

                            Const dblMaxDeltaP As Single = 10.0
                            Const dblMinDeltaP As Single = 2.0

                            WriteToDebugLog("CalculateTKSDXCoilRating() [" & circuit & "] - Circuit [" & circuit & "] is stored in valid circuits to return.", False)

                            ' With program limits on, a pressure drop above this value ends the
                            ' whole loop instead of skipping just this count.
                            Dim maxRVel As Single = 15

                            ' This is a class field, so after the loop it holds the pressure drop
                            ' of the last count evaluated, whether or not that count was kept.
                            sngTubesidePD = evapInst1.DelPrCoil()

                            '-- Circuits that fail the limits below are skipped
                            If sngTubesidePD > maxRVel AndAlso bolProgramLimits = True Then
                                ' The empty ElseIf branches reject a count by doing nothing; only
                                ' the Else branch records it. The 2 to 10 window applies even with
                                ' limits off, so a drop of 1.5 is always skipped.
                                Exit For
                            ElseIf sngTubesidePD < 0.25 AndAlso bolProgramLimits = True Then
                            ElseIf strTubeDia = "3/8" AndAlso dblRefrigRow_QT < 0.25 AndAlso bolProgramLimits = True Then
                            ElseIf strTubeDia = "1/2" AndAlso dblRefrigRow_QT < 0.5 AndAlso bolProgramLimits = True Then
                            ElseIf strTubeDia = "5/8" AndAlso dblRefrigRow_QT < 0.75 AndAlso bolProgramLimits = True Then
                            ElseIf sngTubesidePD < dblMinDeltaP OrElse sngTubesidePD > dblMaxDeltaP Then
                            Else

                                If (dblRefrigRow_QT > 0) Then

                                    ' With limits off, or when all good circuits are requested,
                                    ' every accepted count is copied into sngSerp at SerpCount so
                                    ' callers get the full list. Otherwise the Else branch keeps
                                    ' only the highest-capacity count, in row 0.
                                    If (bolProgramLimits = False OrElse bolReturnAllGoodCircuits = True) Then
                                        sngSerp(SerpCount, 1) = sngPhySerp(SerpCount, 1)
                                        sngSerp(SerpCount, 2) = sngPhySerp(SerpCount, 2)
                                        sngSerp(SerpCount, 3) = sngPhySerp(SerpCount, 3)
                                        sngSerp(SerpCount, 4) = sngPhySerp(SerpCount, 4)
                                        sngSerp(SerpCount, 5) = sngPhySerp(SerpCount, 5)
                                        sngSerp(SerpCount, 6) = sngPhySerp(SerpCount, 6)
                                        sngSerp(SerpCount, 7) = sngPhySerp(SerpCount, 7)
                                        sngSerp(SerpCount, 8) = sngPhySerp(SerpCount, 8)
                                        sngSerp(SerpCount, 9) = sngPhySerp(SerpCount, 9)
                                        sngSerp(SerpCount, 10) = sngPhySerp(SerpCount, 10)
                                        sngSerp(SerpCount, 11) = sngPhySerp(SerpCount, 11)
                                        ' A desired ratio of zero or less selects the count with
                                        ' the highest capacity seen so far. A later count replaces
                                        ' these outputs only if its capacity is strictly larger.
                                        If sngDesiredCircuitRatio <= 0 Then
                                            If dblQT > maxTonnage Then

                                                ' All outputs here come from the DLL state left by
                                                ' this count's Execute.
                                                isAHRI410Certified = evapInst1.IsAHRI410Certified()
                                                isAHRICertified = evapInst1.IsAHRICertified()

                                                dblOutSCFM = evapInst1.OutSCFM()

                                                dblOutACFM = evapInst1.OutACFM


                                                intOutRows = evapInst1.OutRows

                                                intOutNCirc = evapInst1.OutNCirc

                                                intOutFPI = Convert.ToInt16(evapInst1.OutFPI)

                                                ' Multiplying back gives dblQT again, apart from
                                                ' Single rounding. For example, 1.0 times 12000
                                                ' times 4 gives 48000.
                                                dblOutQT = dblRefrigRow_QT * 12000 * circuit

                                                dblOutQS = evapInst1.OutQSCoil

                                                dblOutLDB = evapInst1.OutLDB

                                                dblOutLWB = evapInst1.OutLWB

                                                dblOutFluidPD = evapInst1.DelPrCoil

                                                dblOutAPD = evapInst1.OutAPD()

                                                dblOutRefrigerantVelocity = evapInst1.OutSuctLineVelocity


                                                ' Under text comparison, "a" also selects the
                                                ' operating face velocity; any other value selects
                                                ' the standard one.
                                                If evapInst1.CFMT = "A" Then
                                                    dblOutFaceVelocity = evapInst1.FVOperating()
                                                Else
                                                    dblOutFaceVelocity = evapInst1.FVStd()
                                                End If

                                                Dim Sr As Double = 0

                                                ' Only the rounding to three places changes the
                                                ' value, with halves going away from zero. For
                                                ' example, 1.2996 becomes 1.3.
                                                Sr = (evapInst1.Sr * 1000 / 1000)
                                                Sr = System.Math.Round(Sr, 3, MidpointRounding.AwayFromZero)

                                                ' Produces text such as 1.5" x 1.3", with a
                                                ' double-quote character after each number from the
                                                ' doubled quote in the format.
                                                strOutTubeSpacing = String.Format("{0}""", evapInst1.Sf) & " x " & String.Format("{0}""", Sr)

                                                intNumberOfCircuits = CShort(sngPhySerp(SerpCount, 3))

                                                ' The totals scale the single-coil values by
                                                ' intNumberOfBanks. For example, 48000 with 2 banks
                                                ' gives 96000.
                                                sngCalcTotalQt = CSng(dblOutQT * intNumberOfBanks)

                                                sngCalcTotalQs = CSng(dblOutQS * intNumberOfBanks)

                                                sngActFaceVelocity = CSng(dblOutFaceVelocity)

                                                sngCircuitRatio = dblParallels

                                                bestCircuitValue = circuit

                                                ' Raising the running maximum here makes each later
                                                ' count compete against this one.
                                                maxTonnage = dblQT

                                            End If

                                        ElseIf sngDesiredCircuitRatio = dblParallels Then

                                            ' A count is selected here only by exact Single
                                            ' equality with its rounded ratio. If nothing matches,
                                            ' no outputs are written. If several match, the last
                                            ' one wins, since no maximum is tracked in this
                                            ' branch.
                                            isAHRI410Certified = evapInst1.IsAHRI410Certified()
                                            isAHRICertified = evapInst1.IsAHRICertified()

                                            dblOutSCFM = evapInst1.OutSCFM()

                                            dblOutACFM = evapInst1.OutACFM

                                            intOutRows = evapInst1.OutRows

                                            intOutNCirc = evapInst1.OutNCirc

                                            intOutFPI = Convert.ToInt16(evapInst1.OutFPI)

                                            dblOutQT = dblRefrigRow_QT * 12000 * circuit

                                            dblOutQS = evapInst1.OutQSCoil

                                            dblOutLDB = evapInst1.OutLDB

                                            dblOutLWB = evapInst1.OutLWB

                                            dblOutFluidPD = evapInst1.DelPrCoil

                                            dblOutAPD = evapInst1.OutAPD()

                                            dblOutRefrigerantVelocity = evapInst1.OutSuctLineVelocity


                                            If evapInst1.CFMT = "A" Then
                                                dblOutFaceVelocity = evapInst1.FVOperating()
                                            Else
                                                dblOutFaceVelocity = evapInst1.FVStd()
                                            End If

                                            Dim Sr As Double = 0

                                            Sr = (evapInst1.Sr * 1000 / 1000)
                                            Sr = System.Math.Round(Sr, 3, MidpointRounding.AwayFromZero)

                                            strOutTubeSpacing = String.Format("{0}""", evapInst1.Sf) & " x " & String.Format("{0}""", Sr)

                                            intNumberOfCircuits = CShort(sngPhySerp(SerpCount, 3))

                                            sngCalcTotalQt = CSng(dblOutQT * intNumberOfBanks)

                                            sngCalcTotalQs = CSng(dblOutQS * intNumberOfBanks)

                                            sngActFaceVelocity = CSng(dblOutFaceVelocity)

                                            ' This rewrites sngDesiredCircuitRatio with the value
                                            ' it already matched, so later matches still compare
                                            ' against the same ratio.
                                            sngDesiredCircuitRatio = dblParallels

                                            sngCircuitRatio = dblParallels

                                            bestCircuitValue = circuit

                                        End If

                                    Else

                                        ' In best-only mode, a count that beats the maximum
                                        ' replaces row 0 of sngSerp and resets intGoodCircuits,
                                        ' which the increment below brings back to 1.
                                        If dblQT > maxTonnage Then

                                            intGoodCircuits = 0

                                            sngSerp(0, 1) = sngPhySerp(SerpCount, 1)
                                            sngSerp(0, 2) = sngPhySerp(SerpCount, 2)
                                            sngSerp(0, 3) = sngPhySerp(SerpCount, 3)
                                            sngSerp(0, 4) = sngPhySerp(SerpCount, 4)
                                            sngSerp(0, 5) = sngPhySerp(SerpCount, 5)
                                            sngSerp(0, 6) = sngPhySerp(SerpCount, 6)
                                            sngSerp(0, 7) = sngPhySerp(SerpCount, 7)
                                            sngSerp(0, 8) = sngPhySerp(SerpCount, 8)
                                            sngSerp(0, 9) = sngPhySerp(SerpCount, 9)
                                            sngSerp(0, 10) = sngPhySerp(SerpCount, 10)
                                            sngSerp(0, 11) = sngPhySerp(SerpCount, 11)

                                            dblOutSCFM = evapInst1.OutSCFM()

                                            dblOutACFM = evapInst1.OutACFM


                                            intOutRows = evapInst1.OutRows

                                            intOutNCirc = evapInst1.OutNCirc

                                            intOutFPI = Convert.ToInt16(evapInst1.OutFPI)

                                            dblOutQT = dblRefrigRow_QT * 12000 * circuit

                                            dblOutQS = evapInst1.OutQSCoil

                                            dblOutLDB = evapInst1.OutLDB

                                            dblOutLWB = evapInst1.OutLWB

                                            dblOutFluidPD = evapInst1.DelPrCoil

                                            dblOutAPD = evapInst1.OutAPD()

                                            dblOutRefrigerantVelocity = evapInst1.OutSuctLineVelocity


                                            If evapInst1.CFMT = "A" Then
                                                dblOutFaceVelocity = evapInst1.FVOperating()
                                            Else
                                                dblOutFaceVelocity = evapInst1.FVStd()
                                            End If

                                            Dim Sr As Double = 0

                                            Sr = (evapInst1.Sr * 1000 / 1000)
                                            Sr = System.Math.Round(Sr, 3, MidpointRounding.AwayFromZero)

                                            strOutTubeSpacing = String.Format("{0}""", evapInst1.Sf) & " x " & String.Format("{0}""", Sr)

                                            ' The loop variable is used here; it holds the same
                                            ' value as column 3 of the current sngPhySerp row.
                                            intNumberOfCircuits = CShort(circuit)

                                            sngCalcTotalQt = CSng(dblOutQT * intNumberOfBanks)

                                            sngCalcTotalQs = CSng(dblOutQS * intNumberOfBanks)

                                            sngActFaceVelocity = CSng(dblOutFaceVelocity)

                                            sngDesiredCircuitRatio = dblParallels

                                            sngCircuitRatio = dblParallels

                                            bestCircuitValue = circuit

                                            maxTonnage = dblQT
                                        Else
                                            ' The first accepted count that does not raise
                                            ' capacity ends the loop, so the counts after it are
                                            ' never rated.
                                            Exit For
                                        End If
                                    End If
                                    ' Both counters advance only when Parallels is 60 or less.
                                    ' Otherwise the next accepted count reuses the same row index
                                    ' and overwrites this count's rows in both tables.
                                    If Not Parallels > 60 Then
                                        intGoodCircuits += 1
                                        SerpCount += 1
                                    End If
                                End If
                            End If
                        End If

                    End If

                End If

                ' Logged for each count that reaches the end of its iteration, kept or not. Counts
                ' that leave through Exit For skip this line.
                WriteToDebugLog("CalculateTKSDXCoilRating() [" & circuit & "] - Finished processing PRINOVIO Coil results.", True)

            Next 'circuit loop

            WriteToDebugLog("CalculateTKSDXCoilRating() - END PRINOVIO DX coil rating calculation.", True)

        Catch ex As Exception

            ' Message, source and stack trace go to the log because the exception is swallowed
            ' here and never reaches the caller.
            WriteToDebugLog("CalculateTKSDXCoilRating() - EXCEPTION - " & ex.Message, True)
            WriteToDebugLog("CalculateTKSDXCoilRating() - SOURCE - " & ex.Source, True)
            WriteToDebugLog("CalculateTKSDXCoilRating() - STACK TRACE - " & ex.StackTrace, True)

            If (ex.InnerException IsNot Nothing) Then WriteToDebugLog("CalculateTKSDXCoilRating() - INNER EXCEPTION - " & ex.InnerException.Message, True)

            CloseDebugLog(True)

            validCircuitCount = 0
            bolConfigurationError = True

        End Try

    End Sub

End Class
