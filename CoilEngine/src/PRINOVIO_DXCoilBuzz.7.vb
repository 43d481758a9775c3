Option Compare Text

Imports System.IO
Imports System.Math
Imports System.Reflection
' ReSharper disable InconsistentNaming
' ReSharper disable CompareOfFloatsByEqualityOperator

Partial Public Class PRINOVIO_DXCoilBuzz

#Region "    PRINOVIO Coil... new to handle DX Coils in Coil Engine code"

#End Region

#Region "DX Coil Buzz... Splits, Spliting dx, etc."

    Private Sub CalculateTKSDXCoilSelection(Optional ByVal prinovioDataPath As String = "", Optional ByVal isDataPathRelative As Boolean = False, Optional ByVal doExcludeRefprop As Boolean = False)
        'Note that the PRINOVIO code has a flaw in how it selects the coil based on fin thickness, etc.
        'To circumvent this limitation, we begin modifying the Rows and FPI properties here in a kludgy
        'workaround so the core engine code runs correctly.  We begin with the current row number.
        Try
            ' Row cap for the retry loop. It is compared against the row count being tried,
            ' not against the row count PRINOVIO returns.
            Dim iCtr As Int32 = 12
            Dim strBravaToDllPath As String
            Dim strHDPsyDllPath As String
            Dim strRefpropDllPath As String

            ' Only one of rows or fin density goes into PRINOVIO fixed; the other is zeroed so PRINOVIO
            ' solves for it. When both are set, rows win.
            If NumRows > 0 Then FPI = 0 Else If FPI > 0 Then NumRows = 0

            If isDataPathRelative Then
                strBravaToDllPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BravaTo.dll")
                strHDPsyDllPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MelneNia.dll")
                strRefpropDllPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "refprop.dll")
            Else
                strBravaToDllPath = Path.Combine(prinovioDataPath, "BravaTo.dll")
                strHDPsyDllPath = Path.Combine(prinovioDataPath, "MelneNia.dll")
                strRefpropDllPath = Path.Combine(prinovioDataPath, "refprop.dll")
            End If

            If Not File.Exists(strBravaToDllPath) Then Throw New Exception($"Could Not locate BravaTo.dll at location {strBravaToDllPath}")

            WriteToDebugLog($"CalculateTKSDXCoilSelection() - Path to BravaTo.dll = [{strBravaToDllPath}].", False)

            If Not File.Exists(strHDPsyDllPath) Then Throw New Exception($"Could Not locate MelneNia.dll at location {strHDPsyDllPath}")

            WriteToDebugLog($"CalculateTKSDXCoilSelection() - Path to MelneNia.dll = [{strHDPsyDllPath}].", False)

            ' refprop.dll is optional and only logged. BravaTo.dll and MelneNia.dll must
            ' exist, or the selection stops with bolConfigurationError set.
            If File.Exists(strRefpropDllPath) Then
                WriteToDebugLog($"CalculateTKSDXCoilSelection() - Path to refprop.dll = [{strRefpropDllPath}].", False)
            Else
                WriteToDebugLog($"Warning: Could Not locate refprop.dll at location {strRefpropDllPath}", False)
            End If

            Dim coilDone As Boolean

            ' Each pass retries with one more row and FPI cleared. It stops when PRINOVIO returns
            ' nonzero rows and FPI, or when the row count tried reaches 12 or more. Any exception, including
            ' the bare one thrown at that cap, ends with bolConfigurationError set instead of
            ' propagating.
            Do Until coilDone
                ' Load the DLL dynamically
                Dim dll As Assembly = Assembly.LoadFile(strBravaToDllPath)
                Dim thisClassType As Type = dll.GetType("BravaTo.clsEvap")
                Dim prinovio As Object = Activator.CreateInstance(thisClassType)

                WriteToDebugLog($"CalculateTKSDXCoilSelection() - SetupPRINOVIO", True)
                SetupPRINOVIO(prinovio, False, prinovioDataPath, isDataPathRelative, doExcludeRefprop)

                'Establish new .Parameters for the dll
                WriteToDebugLog("CalculateTKSDXCoilSelection() - PRINOVIO property values.", True)
                WriteToDebugLog(CStr(prinovio.Parameters), True)

                'Run the PRINOVIO DLL
                WriteToDebugLog("CalculateTKSDXCoilSelection() - run PRINOVIO .Execute()", True)
                Dim iStatus As Int32 = prinovio.Execute
                WriteToDebugLog($"CalculateTKSDXCoilSelection() - PRINOVIO .Execute() result = {iStatus}", True)

                'PRINOVIO has successfully isolated a single circuit.
                ' OutRows is 0 when no coil is found, and intRows is the field behind NumRows, so the
                ' row count tried is kept before it is overwritten.
                Dim triedRows As Short = NumRows
                intRows = prinovio.OutRows
                intFPI = prinovio.OutFPI

                If intRows <> 0 AndAlso intFPI <> 0 Then
                    NumRows = intRows
                    FPI = intFPI
                    WriteToDebugLog($"CalculateTKSDXCoilSelection() - Row = {intRows}; FPI = {intFPI}", True)
                    coilDone = True
                Else
                    If triedRows < iCtr Then
                        'Theres more rows to try... PRINOVIO erroniously excludes more rows based on max. fin thickness.
                        NumRows = CShort(triedRows + 1)
                        FPI = 0
                    Else
                        Throw New Exception
                    End If
                End If

            Loop

        Catch ex As Exception
            ' Exceptions are logged and the debug log is closed instead of rethrown, so callers
            ' must read bolConfigurationError.
            bolConfigurationError = True
            WriteToDebugLog($"CalculateTKSDXCoilSelection() - EXCEPTION - {ex.Message}", True)
            WriteToDebugLog($"CalculateTKSDXCoilSelection() - SOURCE - {ex.Source}", True)
            WriteToDebugLog($"CalculateTKSDXCoilSelection() - STACK TRACE - {ex.StackTrace}", True)
            If ex.InnerException IsNot Nothing Then
                WriteToDebugLog($"CalculateTKSDXCoilSelection() - INNER EXCEPTION - {ex.InnerException.Message}", True)
            End If
            CloseDebugLog(True)
        End Try

    End Sub

    Private Sub SelectionTest()
        Dim intMyCircuitNo As Short = intGoodCircuits
        ' Index 0 means no usable circuit option. Nothing on a Short is 0 and on a Boolean is
        ' False, so this exits with the coil marked as not doing duty.
        If intMyCircuitNo = Nothing Then
            bolCoilDoesDuty = Nothing
            Exit Sub
        Else

DoEngine:
            ' sngSerp rows are circuit options tried from intGoodCircuits downward. Column 1 holds
            ' the circuit ratio and column 3 the circuit count.
            sngCircuitRatio = sngSerp(intMyCircuitNo, 1)
            intNumberOfCircuits = sngSerp(intMyCircuitNo, 3)
            bolChangedFlag = True

            GetQT()
            CoilAcceptanceTest()

            'Does the coil do duty?  If not, we must move up and try a higher circuit.
            If bolCoilDoesDuty = False Then
                ' Stepping the index down is how the next option is tried; reaching 0 ends the
                ' search with no duty.
                intMyCircuitNo -= 1
                If intMyCircuitNo = Nothing Then
                    ' Protect against going too high
                    bolCoilDoesDuty = Nothing
                    Exit Sub
                Else
                    GoTo DoEngine
                End If
            Else
                'The coil breathes duty.  Now we search for the highest capacity circuit.
                Dim sngBQt As Single
                ' Keep stepping down while the coil still does duty and capacity does not fall.
                ' The loop ends one step past the best option, which the increment below undoes.
                Do
                    sngBQt = sngCalcTotalQt
                    intMyCircuitNo -= 1

                    If intMyCircuitNo = Nothing Then
                        'We can not go to a 0 circuit solution, so exit while.
                        GoTo OutOfWhile
                    Else
                        'Try the next lower circuit count..
                        sngCircuitRatio = sngSerp(intMyCircuitNo, 1)
                        intNumberOfCircuits = sngSerp(intMyCircuitNo, 3)
                        bolChangedFlag = True
                        GetQT()
                        CoilAcceptanceTest()
                    End If
                Loop While bolCoilDoesDuty = True And sngCalcTotalQt >= sngBQt
OutOfWhile:
                'Restore the highest capacity circuit.
                intMyCircuitNo += 1
                sngCircuitRatio = sngSerp(intMyCircuitNo, 1)
                intNumberOfCircuits = sngSerp(intMyCircuitNo, 3)
                bolChangedFlag = True
                GetQT()
                CoilAcceptanceTest()
            End If

            If bolCoilDoesDuty = False Then
                Exit Sub
            Else
                'We found the most circuits that will breathe duty.

                'Now, do we exceed the max. air pr. drop?
                If bolTooMuchRPD = False Then
                    'Try reducing FPI
                    Do While intFPI > intFPImin
                        intFPI -= 1
                        AssignToPhyClass()
                        ClsPhysConfig.SetPhysicalProperties()
                        ClsPhysConfig.CalcPhysicalCircuits()
                        intGoodPhysicalCircuits = ClsPhysConfig.GoodPhysicalCircuits
                        CalcGoodCircuits()
                        FindHighestCapacityCircuit(intMyCircuitNo)

                        If bolCoilDoesDuty = False Then
                            intFPI += 1
                            AssignToPhyClass()
                            ClsPhysConfig.SetPhysicalProperties()
                            ClsPhysConfig.CalcPhysicalCircuits()
                            intGoodPhysicalCircuits = ClsPhysConfig.GoodPhysicalCircuits
                            CalcGoodCircuits()
                            FindHighestCapacityCircuit(intMyCircuitNo)
                            ' The restored FPI passed on the previous pass, so duty is set without
                            ' another acceptance test.
                            bolCoilDoesDuty = True
                            Exit Do
                        End If
                    Loop
                    If bolCoilDoesDuty = True Then Exit Sub
                Else
                    'Reduce FPI until the coil does duty OR we find neither work.
                    'Reduce FPI by 1.
                    ' then call FindHighestCapacityCircuit
                    ' then call CoilAcceptanceTest
                    Do While intFPI > intFPImin
                        intFPI -= 1
                        AssignToPhyClass()
                        ClsPhysConfig.SetPhysicalProperties()
                        ClsPhysConfig.CalcPhysicalCircuits()
                        intGoodPhysicalCircuits = ClsPhysConfig.GoodPhysicalCircuits
                        CalcGoodCircuits()
                        FindHighestCapacityCircuit(intMyCircuitNo)

                        If bolCoilDoesDuty = False Then Exit Do
                        If bolTooMuchRPD = False Then
                            'Try reducing FPI
                            Do While intFPI > intFPImin
                                intFPI -= 1
                                AssignToPhyClass()
                                ClsPhysConfig.SetPhysicalProperties()
                                ClsPhysConfig.CalcPhysicalCircuits()
                                intGoodPhysicalCircuits = ClsPhysConfig.GoodPhysicalCircuits
                                CalcGoodCircuits()
                                FindHighestCapacityCircuit(intMyCircuitNo)

                                If bolCoilDoesDuty = False Then
                                    intFPI += 1
                                    AssignToPhyClass()
                                    ClsPhysConfig.SetPhysicalProperties()
                                    ClsPhysConfig.CalcPhysicalCircuits()
                                    intGoodPhysicalCircuits = ClsPhysConfig.GoodPhysicalCircuits
                                    CalcGoodCircuits()
                                    FindHighestCapacityCircuit(intMyCircuitNo)
                                    bolCoilDoesDuty = True
                                    Exit Do
                                End If
                            Loop
                            If bolCoilDoesDuty = True Then Exit Do
                        End If
                    Loop
                End If
            End If

            'We either reach a greater air PD and less FPI or there is no possible solution at higher FPIs.
            'We almost always lose capacity when we try a lower circuit count, but sometimes its the only
            ' solution that works.

            intMyCircuitNo -= 1

            If intMyCircuitNo = Nothing Then
                bolCoilDoesDuty = Nothing
                Exit Sub
            Else
                sngCircuitRatio = sngSerp(intMyCircuitNo, 1)
                intNumberOfCircuits = sngSerp(intMyCircuitNo, 3)
                bolChangedFlag = True
                intFPI = intMaxFPI
                AssignToPhyClass()
                ClsPhysConfig.SetPhysicalProperties()
                ClsPhysConfig.CalcPhysicalCircuits()
                intGoodPhysicalCircuits = ClsPhysConfig.GoodPhysicalCircuits
                CalcGoodCircuits()
                GoTo DoEngine
            End If
        End If
    End Sub

    Private Sub FindHighestCapacityCircuit(ByRef intMyCircuitNo As Short)
        ' Starts from the top option on every call and leaves intMyCircuitNo on the
        ' highest-capacity option that still does duty, or on option 1.
        intMyCircuitNo = intGoodCircuits
        sngCircuitRatio = sngSerp(intMyCircuitNo, 1)
        intNumberOfCircuits = sngSerp(intMyCircuitNo, 3)
        bolChangedFlag = True
        Dim sngBQt As Single

PickupGreatestCapacityCircuit:
        'Pickup Greatest Capacity Circuit

        Do
            ' On the first pass the baseline is whatever sngCalcTotalQt held before this call,
            ' since the lines above do not set it.
            sngBQt = sngCalcTotalQt
            intMyCircuitNo -= 1

            If intMyCircuitNo <> Nothing Then
                sngCircuitRatio = sngSerp(intMyCircuitNo, 1)
                intNumberOfCircuits = sngSerp(intMyCircuitNo, 3)
                bolChangedFlag = True
                ' Capacity comes from column 5 of sngSerp scaled by bank count instead of a fresh
                ' GetQT run, so this search is a table lookup.
                sngCalcTotalQt = sngSerp(intMyCircuitNo, 5) * intNumberOfBanks
                CoilAcceptanceTest()
            Else
                Exit Do
            End If
        Loop While bolCoilDoesDuty = True And sngCalcTotalQt >= sngBQt

        intMyCircuitNo += 1
        sngCircuitRatio = sngSerp(intMyCircuitNo, 1)
        intNumberOfCircuits = sngSerp(intMyCircuitNo, 3)
        bolChangedFlag = True
        sngCalcTotalQt = sngSerp(intMyCircuitNo, 5) * intNumberOfBanks
        CoilAcceptanceTest()
    End Sub

    Private Sub CoilAcceptanceTest()
        'This subroutine tests the Coil to verify Evaporator field criteria.
        bolTooMuchRPD = False
        bolCoilDoesDuty = True

        If sngDesiredQt > 0 Or sngDesiredLWB > 0 Or sngEWB > 0 Then
            If sngCalcTotalQt > 0 Then
                If sngDesiredLWB > 0 And sngCalcLWB > sngDesiredLWB Then bolCoilDoesDuty = False
                If sngDesiredQt > 0 And sngCalcTotalQt < sngDesiredQt Then bolCoilDoesDuty = False
                If sngDesiredQt <= 0 And sngDesiredLWB <= 0 And sngCalcTotalQt < sngDesiredQt Then bolCoilDoesDuty = False
                If sngDesiredQt <= 0 And sngDesiredLWB <= 0 And sngDesiredLDB > 0 And sngCalcLDB > sngDesiredLDB Then bolCoilDoesDuty = False
                If sngDesiredQt <= 0 And sngDesiredLWB <= 0 And sngDesiredLDB <= 0 And sngCalcTotalQs < sngDesiredQs Then bolCoilDoesDuty = False
                ' Tons per circuit per bank, with 12000 Btu/h to the ton. For 480000 Btu/h, 2
                ' banks and 10 circuits this gives 2.0.
                sngCIRLoad = sngCalcTotalQt / intNumberOfBanks / intNumberOfCircuits / 12000
            Else
                If sngCalcTotalQs < sngDesiredQs Then bolCoilDoesDuty = False
                If sngDesiredLDB > 0 And sngCalcLDB > sngDesiredLDB Then bolCoilDoesDuty = False
                sngCIRLoad = sngCalcTotalQs / intNumberOfBanks / intNumberOfCircuits / 12000
            End If
        Else
            ' sngCIRLoad is not recomputed on this path, so the load limits below use its previous
            ' value.
            If sngCalcLDB > sngDesiredLDB And sngDesiredLDB > 0 Then bolCoilDoesDuty = False
            If sngDesiredQs > 0 And sngCalcTotalQs < sngDesiredQs Then bolCoilDoesDuty = False
        End If

        ' Only a pressure-drop failure sets bolTooMuchRPD. Because of the ElseIf order, the
        ' per-circuit minimums (0.5 ton for 1/2 tube, 0.75 for 5/8) apply only when the drop is 15
        ' or less. All of these limits need bolProgramLimits.
        If sngTubesidePD > 15 And bolProgramLimits = True Then
            bolTooMuchRPD = True
            bolCoilDoesDuty = False
        ElseIf strTubeDia = "1/2" And sngCIRLoad < 0.5 And bolProgramLimits = True Then
            bolCoilDoesDuty = False
        ElseIf strTubeDia = "5/8" And sngCIRLoad < 0.75 And bolProgramLimits = True Then
            bolCoilDoesDuty = False
        End If
    End Sub

    ''' <summary>
    ''' A string not listed returns 0.0, the default for a Double function with no Return reached.
    ''' Example: "2 1/8" gives 2.0.
    ''' </summary>
    Private Function ConvertConnectionSizeToDouble(ByVal prinovioConnSize As String) As Double
        Select Case prinovioConnSize
            Case "1/2"
                Return 0.5
            Case "7/8"
                Return 0.75
            Case "1 1/8"
                Return 1.0
            Case "1 3/8"
                Return 1.25
            Case "1 5/8"
                Return 1.5
            Case "2 1/8"
                Return 2.0
            Case "2 5/8"
                Return 2.5
            Case "3 1/8"
                Return 3.0
            Case "4 1/8"
                Return 4.0
        End Select
    End Function

    Public Sub DXCircuitSplits()

        ' Clears circuit count, suction size and load for all four groups, so unused groups read
        ' 0.
        For intX = 1 To 4
            sngCircuitTable(intX, 1) = 0
            sngCircuitTable(intX, 2) = 0
            sngCircuitTable(intX, 3) = 0
        Next intX

        Dim intCircuits As Short = intNumberOfCircuits

        'Calculate sngCIRLoad to be used for quick checking of total capacity needed VS. default total capacity stipulate for the suction connector...
        'If total mtr > 49.5 Then connector = 2-5/8
        If sngCalcTotalQt > 0 Then
            ' Uses total capacity when it is known, else sensible capacity, in the same
            ' tons-per-circuit units as CoilAcceptanceTest.
            sngCIRLoad = sngCalcTotalQt / intNumberOfBanks / intCircuits / 12000
        Else
            sngCIRLoad = sngCalcTotalQs / intNumberOfBanks / intCircuits / 12000
        End If


        'Single Circuit...will never have any form of split...
        If Not intCircuits > 3 Then
            sngConnectSize = 1
            strCircuitingType = "No Circuit Splits"
        End If

        'Intertwine split possible only on 8 circuits
        If intCircuits <= 7 And sngConnectSize = 3 Then
            sngConnectSize = 2
            strCircuitingType = "Intertwine Split (50/50)"
        End If


        '-------------------------------------------------------------
        '       Circuiting Options at full capacity load
        '-------------------------------------------------------------
        Dim intAllCircuits As Short

        If sngConnectSize = 1 Then 'Straight through all circuit counts
            For x As Short = 1 To 4
                sngDXCircuitPercent(x) = 0
            Next

            'Distributor Feed Check - GoodCircuitCount should be all available feeds
            intAllCircuits = intCircuits
            DXMaxDistribFeedCheck(intAllCircuits)
            sngTotalCIRLoad = intCircuits * sngCIRLoad

            'Suction Connector
            CalcSuctionConn()

        End If

        ''Test if the entire coil can be fed with 1 row only...
        ''ASSUMES THIS IS THE HOT PASS ROW!!

        If Trim(UCase(strCircuitingType)) = "NO CIRCUIT SPLITS" And sngConnectSize = 1 Then
            Call StoreCircuitData(1, intAllCircuits, sngSuctionConn, sngTotalCIRLoad)
            sngDXCircuitPercent(1) = 100
            Exit Sub
        End If


        ' The split modes run in this order so that DXMaxDistribFeedCheck can raise sngConnectSize
        ' inside one block and let the next block take over. A mode-1 coil with more than 36
        ' circuits fails the "No Circuit Splits" test above and is split here. A half over 36
        ' moves on to the 25% block below.
        If sngConnectSize = 2 Then  'Maximum circuit split is 50% (only two circuit groups)

            For x As Short = 1 To 4
                sngDXCircuitPercent(x) = 0
            Next

            ' Up to 14 circuits, an odd count cannot be halved. It is rejected after the suction
            ' is sized for the whole coil. Above 14 the halves may differ by one.
            If intNumberOfCircuits <= 14 Then
                If intNumberOfCircuits Mod 2 <> 0 Then
                    sngTotalCIRLoad = intCircuits * sngCIRLoad

                    'Suction Connector
                    CalcSuctionConn()

                    strCircuitSplitError = "Selected coil requires UNEQUAL FEEDS - Intertwine Split (50/50) is not available."
                    Exit Sub
                End If
            End If

            ' The first group gets the larger half. For example, 15 circuits gives 8 and 7, shown
            ' as 53% and 47%.
            intAllCircuits = intNumberOfCircuits \ 2
            If intAllCircuits < (intNumberOfCircuits - intAllCircuits) Then intAllCircuits = intAllCircuits + 1

            sngTotalCIRLoad = intAllCircuits * sngCIRLoad
            sngDXCircuitPercent(1) = Round((intAllCircuits / intNumberOfCircuits) * 100)

            'Suction Connector
            CalcSuctionConn()

            'Distributor Feed Check - GoodCircuitCount should equal 50% of all circuits
            DXMaxDistribFeedCheck(intAllCircuits)

            If strCircuitSplitError <> "" Then Exit Sub

            If sngConnectSize = 2 Then
                Call StoreCircuitData(1, intAllCircuits, sngSuctionConn, sngTotalCIRLoad)

                intAllCircuits = intNumberOfCircuits - intAllCircuits

                sngDXCircuitPercent(2) = 100 - sngDXCircuitPercent(1)
                sngTotalCIRLoad = intAllCircuits * sngCIRLoad

                'Suction Connector
                CalcSuctionConn()

                'Distributor Feed Check - GoodCircuitCount should equal 50% of all circuits
                DXMaxDistribFeedCheck(intAllCircuits)

                If strCircuitSplitError <> "" Then Exit Sub

                If sngConnectSize = 2 Then
                    Call StoreCircuitData(2, intAllCircuits, sngSuctionConn, sngTotalCIRLoad)
                    Exit Sub
                End If
            End If
        End If


        If sngConnectSize = 3 Then
            ' Extra circuits go to groups 1, 3 and 2, in that order. For example, 10 circuits
            ' gives 3, 2, 3, 2, and 9 gives 3, 2, 2, 2. Each percentage is rounded on its own, so
            ' they may not total 100 (33+22+22+22 = 99).
            Dim intNumber1 = intCircuits \ 4
            Dim intLeftover = intCircuits Mod 4
            Dim intGroupCircuits(4) As Integer
            intGroupCircuits(0) = 0
            intGroupCircuits(1) = intNumber1
            intGroupCircuits(2) = intNumber1
            intGroupCircuits(3) = intNumber1
            intGroupCircuits(4) = intNumber1

            Select Case intLeftover
                Case 1
                    intGroupCircuits(1) += 1
                Case 2
                    intGroupCircuits(1) += 1
                    intGroupCircuits(3) += 1
                Case 3
                    intGroupCircuits(1) += 1
                    intGroupCircuits(2) += 1
                    intGroupCircuits(3) += 1
            End Select

            For x As Short = 1 To 4
                SetIntertwineSplit(x, intGroupCircuits(x), Round((intGroupCircuits(x) / intCircuits) * 100))
            Next

        Else

            Dim sngXC(4) As Single
            Dim intCircuitsRemaining As Short   'Circuits remaining after assigning percent or symmetry

            If sngConnectSize = 4 Then

                'Iterate to generate load based on user specified percentages
                intCircuitsRemaining = intNumberOfCircuits

                ' When no first percentage is given, all four groups default to 25%.
                If sngDXCircuitPercent(1) <= 0 Then
                    For intIndex = 1 To 4
                        sngDXCircuitPercent(intIndex) = 25
                    Next
                End If

                For intIndex = 1 To 4
                    'Compute a circuit count for each component...
                    If sngDXCircuitPercent(intIndex) > 0 And intCircuitsRemaining > 0 Then
                        ' CInt rounds half to even. In the adjustments below, a count of 0 or 1
                        ' gains one when more than 2 circuits remain, otherwise it takes all that
                        ' remain. A count at or near the remaining total takes the rest or gives
                        ' one back. For example, 4 circuits at 25% each ends as 2 and 2, with
                        ' groups 3 and 4 at 0%. 20 circuits gives 5 per group.
                        sngXC(intIndex) = CInt((intNumberOfCircuits * (sngDXCircuitPercent(intIndex) / 100)))

                        ' and adjust to avoid anomalies of not assigning at least 1 circuit to any group with a designated %...
                        Select Case sngXC(intIndex)
                            Case Is <= 1
                                Select Case intCircuitsRemaining
                                    Case Is > 2
                                        sngXC(intIndex) = sngXC(intIndex) + 1
                                    Case Else
                                        sngXC(intIndex) = System.Convert.ToSingle(intCircuitsRemaining)
                                End Select
                            Case Is >= intCircuitsRemaining
                                sngXC(intIndex) = System.Convert.ToSingle(intCircuitsRemaining)
                            Case Is >= (intCircuitsRemaining - 1)
                                Select Case sngXC(intIndex)
                                    Case Is > 2
                                        sngXC(intIndex) = sngXC(intIndex) - 1
                                    Case Else
                                        sngXC(intIndex) = System.Convert.ToSingle(intCircuitsRemaining)
                                End Select
                        End Select

                        'Fixup the percentages based on our assignment for circuit count.
                        sngDXCircuitPercent(intIndex) = sngXC(intIndex) / intNumberOfCircuits * 100

                        'Adjust the number of circuits still to assign.
                        intCircuitsRemaining = intCircuitsRemaining - sngXC(intIndex)
                    Else
                        If Not intCircuitsRemaining > 0 Then sngDXCircuitPercent(intIndex) = 0
                    End If
                Next intIndex

                'Now we evenly assign any remaining circuits to groups with a designated %...
                If intCircuitsRemaining > 0 And sngDXCircuitPercent(1) > 0 Then
                    ' Leftover circuits go only to groups 1 and 3, one at a time, and only while
                    ' those groups already hold circuits.
                    Do
                        For intIndex = 1 To 4 Step 2
                            If sngXC(intIndex) > 0 Then
                                sngXC(intIndex) = sngXC(intIndex) + 1
                                sngDXCircuitPercent(intIndex) = sngXC(intIndex) / intNumberOfCircuits * 100
                                intCircuitsRemaining = intCircuitsRemaining - 1
                                If Not intCircuitsRemaining > 0 Then Exit For
                            Else
                                Exit For
                            End If
                        Next
                    Loop While intCircuitsRemaining > 0
                End If

                For x As Short = 1 To 4
                    ' Groups are stored from 1 upward, and the first group with no circuits ends
                    ' the loop, so later groups stay at 0.
                    If sngXC(x) <= 0 Then Exit For
                    intCircuits = System.Convert.ToInt16(sngXC(x))
                    sngTotalCIRLoad = intCircuits * sngCIRLoad

                    'Suction Connector
                    CalcSuctionConn()

                    DXMaxDistribFeedCheck(intCircuits)
                    If strCircuitSplitError <> "" Then Exit Sub
                    Call StoreCircuitData(x, intCircuits, sngSuctionConn, sngTotalCIRLoad)
                Next
                Array.Clear(sngXC, 0, sngXC.Length)
            End If
        End If
    End Sub

    Private Sub SetIntertwineSplit(ByVal index As Integer, ByVal numberOfCircuits As Integer, ByVal circuitPercentage As Integer)
        sngTotalCIRLoad = numberOfCircuits * sngCIRLoad
        sngDXCircuitPercent(index) = circuitPercentage

        'Suction Connector
        CalcSuctionConn()

        'Distributor Feed Check - GoodCircuitCount should equal 25% of all circuits

        DXMaxDistribFeedCheck(numberOfCircuits)
        If strCircuitSplitError <> "" Then Exit Sub

        StoreCircuitData(index, numberOfCircuits, sngSuctionConn, sngTotalCIRLoad)
    End Sub

    Private Sub StoreCircuitData(ByRef intIndx As Short, ByRef intCir As Short, ByRef sngSuct As Single, ByRef sngCLoad As Single)
        ' Column 1 holds the circuit count, column 2 the suction diameter and column 3 the group
        ' load in tons.
        sngCircuitTable(intIndx, 1) = intCir
        sngCircuitTable(intIndx, 2) = sngSuct
        sngCircuitTable(intIndx, 3) = sngCLoad
    End Sub

    Private Sub DXMaxDistribFeedCheck(ByRef intCir As Short) 'Checks for max. number of dx feeds from distributor...
        ' The error is cleared on every call, so each caller must check strCircuitSplitError
        ' before the next check overwrites it.
        strCircuitSplitError = ""

        ' A distributor feeds at most 36 circuits. A group above this raises the split mode by one
        ' (none to 50/50, then 50/50 to quarters) and sets bolForcedCircuiting. Modes 3 and 4 have
        ' no higher mode, so they fail.
        Dim intMaxFeedLimit As Short = 36

        If intCir > intMaxFeedLimit Then
            Select Case sngConnectSize
                Case 1
                    'Too much for a single feed per circuit, try 50% split
                    sngConnectSize = 2
                    bolForcedCircuiting = True
                    strCircuitingType = "Intertwine Split (50/50)"
                Case 2
                    'Too much for a 50% split, try 25% split
                    sngConnectSize = 3
                    bolForcedCircuiting = True
                    strCircuitingType = "Intertwine/Face Split (25/25/25/25)"
                Case 3, 4
                    'Nothing we can do... no distributor available that will feed these circuits => in current framework nothing would split that much
                    sngConnectSize = 0
                    strCircuitSplitError = "Too many circuits would be required under current load, no distributor available."
                    intGoodPhysicalCircuits = 0
                    sngCircuitRatio = 0
            End Select
        ElseIf intCir = 1 Then
            strCircuitSplitError = "Coil and duty requires a single circuit and single distributor feed tube.  Distributor and circuiting not available." & vbCr & "If using 5/8 tubes, try using 1/2 tubes."
            intGoodPhysicalCircuits = 0
            sngCircuitRatio = 0
        End If
    End Sub

    Private Sub CalcSuctionConn()
        'Establish a suction connector size based on the capacity needed.
        If sngTotalCIRLoad <= 8.6 Then
            sngSuctionConn = 1.125
        ElseIf sngTotalCIRLoad <= 15.1 Then
            sngSuctionConn = 1.375
        ElseIf sngTotalCIRLoad <= 23.7 Then
            sngSuctionConn = 1.625
        ElseIf sngTotalCIRLoad <= 49.5 Then
            sngSuctionConn = 2.125
        Else
            sngSuctionConn = 2.625
        End If
    End Sub

    Private Function ValidARIRange() As AhriCertificationLevel
        'Calculates values of remaining parameters to the AHRI Certification Table
        intErrorNum = 0
        ' "(" marks an empty error list; after formatting, "-" means there were no errors.
        strARIError = "("
        Dim certLevel As AhriCertificationLevel

        'Calculate face velocity FPM
        CheckFaceVelocity()
        CheckEDB()
        CheckEWB()
        CheckSuctionTemp()
        CheckLiqTemp()
        CheckSHTemp()
        CheckForDortatroSurfaces()
        CheckMoistureCarryover()
        CheckTubePD()

        'Sets an error message to the string strARIError based on the highest error.
        If Not strARIError = "(" Then strARIError = Left(strARIError, Len(strARIError) - 2) & ")"
        If sngFinHeight > sngFinLength And intErrorNum <= 1 Then
            strARIError = strARIError & " falls outside the range of AHRI Certified Coils"
        Else
            If Not strARIError = "(" Then
                strARIError = strARIError & " falls outside the range of Standard Rating Conditions specified in Table 1 of 'AHRI Standard 410'."
            Else
                strARIError = "-"
            End If
        End If

        ' Moisture carryover outranks the refrigerant pressure-drop notice, which outranks the
        ' error count; both clear strARIError. IndexOf is case-sensitive even under Option Compare
        ' Text, and > 0 is enough because the text starts with "(" or is "-".
        If strARIError.IndexOf("Dehumidifying coils") > 0 Then
            strARIError = ""
            strARICertMessage = "Coil is NOT certified by AHRI" & vbCrLf & "Dehumidifying coils with fins taller than 60"" may experience moisture carryover."
            certLevel = AhriCertificationLevel.NotCertified
        ElseIf RefrigPDNotice.StartsWith("Refrigerant Pressure Drop") Then
            strARIError = ""
            strARICertMessage = "Coil is NOT certified by AHRI" & vbCrLf & RefrigPDNotice
            certLevel = AhriCertificationLevel.NotCertified
        Else
            If intErrorNum > 0 Then
                strARICertMessage = ARICompliance
                certLevel = AhriCertificationLevel.OutsideScope
            ElseIf isAHRI410Certified = True Then
                strARICertMessage = ARICertified
                certLevel = AhriCertificationLevel.Certified
            Else
                If strARIError = "-" Then strARIError = ARINotCertified
                strARICertMessage = ARINotCertified
                certLevel = AhriCertificationLevel.NotCertified
            End If
        End If

        Return certLevel
    End Function

    Private Sub CheckForDortatroSurfaces()
        ' Under Option Compare Text these string tests ignore case. Surfaces for this manufacturer
        ' skip every check here.
        If Not strManufacturer = "DORTATRO" Then
            ' A 3/8 tube counts as one error and skips the remaining surface checks.
            If strTubeDia = "3/8" Then
                intErrorNum += 1
                strARIError = strARIError & "3/8 tube, "
            Else
                If sngFinThickness < 0.006 Then
                    intErrorNum += 1
                    strARIError = strARIError & "Fin Thk<0.006, "
                End If

                If strFinType = "ENHANCED" Then
                    intErrorNum += 1
                    strARIError = strARIError & "Louvered Fins, "
                End If

                If intFPI > 14 Then
                    intErrorNum += 1
                    strARIError = strARIError & "FPI>14, "
                End If

                If strTubeDia = "1/2" And intFPI < 8 Then
                    intErrorNum += 1
                    strARIError = strARIError & "FPI<8, "
                End If

                If strTubeEnhancement = "RIFLED" Then
                    intErrorNum += 1
                    strARIError = strARIError & "Rifled Tube, "
                End If

                If strTubeDia = "1/2" And (sngTubeWallThickness > 0.025) Then
                    intErrorNum += 1
                    strARIError = strARIError & "TW>0.025, "
                End If

                If sngTubeWallThickness < 0.017 Then
                    intErrorNum += 1
                    strARIError = strARIError & "TW<0.017, "
                End If

                If sngFinHeight > 60 Then
                    intErrorNum += 1
                    strARIError = strARIError & "FH>60, "
                End If

                If strTubeDia = "1/2" And sngFinLength > 216 Then
                    intErrorNum += 1
                    strARIError = strARIError & "FL>216, "
                End If
            End If
        End If
    End Sub

    Private Sub Check2RDX()
        'Number of rows must be 3 or greater for dehumidifying coils
        If intRows < 3 Then
            intErrorNum += 1
            strARIError = strARIError & "Rows < 3, "
        End If
    End Sub

    Private Sub CheckRefrigType()
        If Not strRefrigType = "R-22" Then
            intErrorNum += 1
            strARIError = strARIError & strRefrigType & ", "
        End If
    End Sub

    Private Sub CheckSuctionTemp()
        ' The limits are inclusive, so 30 and 55 both pass.
        If sngSatSuctionTemp < 30 Or sngSatSuctionTemp > 55 Then
            intErrorNum += 1
            strARIError = strARIError & "SuctionT, "
        End If
    End Sub

    Private Sub CheckLiqTemp()
        ' The limits are inclusive, so 80 and 135 both pass.
        If sngLiquidTemp < 80 Or sngLiquidTemp > 135 Then
            intErrorNum += 1
            strARIError = strARIError & "LiquidT, "
        End If
    End Sub

    Private Sub CheckSHTemp()
        ' The limits are inclusive, so 6 and 15 both pass.
        If intSuperHeat < 6 Or intSuperHeat > 15 Then
            intErrorNum += 1
            strARIError = strARIError & "Superheat, "
        End If
    End Sub

    Private Sub CheckEWB()
        ' Only an upper limit applies; 85 passes.
        If sngEWB > 85 Then
            intErrorNum += 1
            strARIError = strARIError & "EWB, "
        End If
    End Sub

    Private Sub CheckEDB()
        ' The limits are inclusive, so 65 and 100 both pass.
        If sngEDB < 65 Or sngEDB > 100 Then
            intErrorNum += 1
            strARIError = strARIError & "EDB, "
        End If
    End Sub

#End Region

End Class
