' Selects and rates a water cooling or sensible coil by driving the BravaTo.clsFluid engine,
' loaded from BravaTo.dll at run time, and then checks the rated result against AHRI 410 ranges.
' Selection validates the duty inputs, calls CalculatePRINOVIOWaterCoilSelection to get a row
' count and FPI, and passes control to Rating only when both come back positive.
' CalculatePRINOVIOWaterCoilRating builds the sngSerp circuit table and copies the outputs of one
' chosen circuiting into the Out* fields. ValidARIRange runs a chain of Check* routines that each
' add to intErrorNum and append a fragment to strARIError, then turns the count and fragments into
' a certification level and message. The routines share class fields instead of return values, so
' order matters: the rating outputs must be set before ValidARIRange reads them, and Option
' Compare Text makes string equality tests case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Imports CoilEngine.SharedModule2

Partial Public Class PRINOVIO_CWCoil




    'Input Values

    'Used just in the selection


    Public Sub Selection(Optional prinovioDataPath As String = "", Optional isDataPathRelative As Boolean = False, Optional isDebug As Boolean = False, Optional doExcludeRefprop As Boolean = False)

        ' Any exception in this body goes to the Catch below, which sets flags instead of
        ' rethrowing, so callers must inspect bolConfigurationError rather than expect an
        ' exception.
        Try
            ' The flow is captured on entry so that sngGPM can be restored to the caller's value
            ' just before the engine runs.
            Dim origGPM As Single = sngGPM
            Dim prinovioRows As Short = intRows
            Dim prinovioFPI As Short = intFPI

            ' A log is opened only when debugging is requested and none is already open; the
            ' WriteToDebugLog calls that follow run either way.
            If isDebug AndAlso debugFileStream Is Nothing Then CreateDebugLog()
            WriteToDebugLog("PRINOVIO_CWCOIL:Selection() - Debug Logging started", False)

            'Log the CoilEngine version
            Dim myVersion As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
            WriteToDebugLog("PRINOVIO_CWCOIL:Selection() - CoilEngine.dll version " & myVersion.Major & "." & myVersion.Minor & "." & myVersion.Build & "." & myVersion.Revision, False)

            'Set the FPI minimum
            Select Case strTubeDia
                ' Option Compare Text makes this match case-insensitive. A 5/8 tube may go down to
                ' 6 fins per inch, and every other diameter stops at 8; SelectionTest uses this
                ' floor.
                Case "5/8"
                    intFPImin = 6
                Case Else
                    intFPImin = 8
            End Select

            'Set Circuit Ratio
            sngDesiredCircuitRatio = 0

            '********************************************        Input Checking         *********************************************************
            'Input Checking
            DesiredCircuitRatio = 0
            ' The notice is cleared before validation so that a message left from an earlier run
            ' cannot trip the error check below.
            strSelectionNotice = ""

            ' A non-positive EWB means there is no latent load, so the coil is treated as
            ' sensible-only and needs either a sensible duty or a leaving dry bulb.
            If sngEWB <= 0 Then
                'All Sensible
                If sngDesiredQs <= 0 And sngDesiredLDB <= 0 Then _
                                strSelectionNotice = "You must enter Total Sensible Heat (TSH)" & _
                                                    " or Leaving Dry Bulb (LDB)" & _
                                                    " to Select an all Sensible Coil."

            Else
                'Cooling Coil and Sensible
                If sngDesiredLWB <= 0 And sngDesiredQt <= 0 And sngDesiredLDB <= 0 And sngDesiredQs <= 0 Then _
                                strSelectionNotice = "You must enter Total Heat (TTH)" & _
                                                    " or Leaving Wet Bulb (LWB)" & _
                                                    " to Select a Cooling Coil when" & _
                                                    " using Entering Wet Bulb (EWB)."

            End If

            ' Both statements after Then belong to the single-line If, so the sub returns only
            ' when a notice was set, and it raises bolSelectionError first.
            If Len(strSelectionNotice) > 0 Then bolSelectionError = True : Exit Sub

            'Don't calculate the coil if there is a bad input parameter
            strFluidVelocityNotice = "-"

            'Get Maximum Circuit Ratio from the Circuits
            sngGPM = origGPM
            ' The circuit ratio is zeroed again right before the engine call, so a stale desired
            ' ratio cannot steer the circuit choice in later rating.
            DesiredCircuitRatio = 0
            sngDesiredCircuitRatio = 0

            WriteToDebugLog("PRINOVIO_CWCOIL:Selection() - Run CalculatePRINOVIOWaterCoilSelection()", True)
            ' The callee catches its own exceptions and only sets bolConfigurationError, so
            ' control always reaches the row/FPI check below. On its give-up path FPI has already
            ' been set to 0, which sends control to the no-selection branch.
            CalculatePRINOVIOWaterCoilSelection(prinovioDataPath, isDataPathRelative, doExcludeRefprop)


            ' FPI is filled from the engine only on a successful pass, so a positive FPI here
            ' together with positive rows marks a usable selection.
            If intRows > 0 AndAlso FPI > 0 Then
                'Get Rating and Surface Temp
                'Official AHRI Climate Conditions Check ------------------------------------------------------------
                '      To do an AHRI rating, the conditions should exactly match the AHRI conditions, so we just rate and then check ARI condtions outside
                WriteToDebugLog("PRINOVIO_HWCOIL:Selection() - Run Rating()", True)
                ' Rating gets the same data path and flags, so it finds the engine DLLs where the
                ' selection found them.
                Rating(prinovioDataPath, isDataPathRelative, isDebug, doExcludeRefprop)

            Else
                'We could not calculate the coil selection. Let's see if this was due to a 1 row minimum coil row constraint
                WriteToDebugLog("PRINOVIO_CWCOIL:Selection() - No good Row and FPI combination found for the given coil inputs.", True)
                ' A single message covers every cause, whether a construction limit or bad
                ' entering conditions.
                strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                bolSelectionError = True
                Exit Sub
            End If

        Catch ex As Exception
            ' validCircuitCount is zeroed so that a caller reading it after a failure sees no
            ' circuits.
            validCircuitCount = 0
            bolConfigurationError = True
            WriteToDebugLog("PRINOVIO_CWCOIL:Selection() - EXCEPTION - " & ex.Message, True)
            WriteToDebugLog("PRINOVIO_CWCOIL:Selection() - SOURCE - " & ex.Source, True)
            WriteToDebugLog("PRINOVIO_CWCOIL:Selection() - STACK TRACE - " & ex.StackTrace, True)
            CloseDebugLog(True)
        End Try
    End Sub

    ''' <summary>
    ''' This was a code snippet of the selection function.  Stubbing
    ''' it out in case we need to resuse this logic later.
    ''' </summary>
    Private Sub SelectionTest()
        Dim I As Short
        Dim bGood As Boolean

        I = intGoodCircuits
        Do

            If I = 0 Then bolCoilDoesDuty = False : Exit Sub
            'Test this row and fpi for this circuiting
            sngCircuitRatio = sngSerp(I, 1)
            intNumberOfCircuits = sngSerp(I, 3)
            intTubesLeft = sngSerp(I, 7)
            ' Per-bank flow times intNumberOfBanks gives the total flow. For example, 12.5 GPM per
            ' bank with 2 banks gives 25 GPM.
            sngGPM = sngSerp(I, 4) * intNumberOfBanks
            ' In this routine bolChangedFlag is raised before every GetQT call, whenever the
            ' circuiting, flow or FPI has just changed.
            bolChangedFlag = True
            GetQT()
            CoilAcceptanceTest()
            ' If the starting configuration cannot meet the duty at all, no lower FPI or further
            ' circuiting is tried from this point.
            If Not bolCoilDoesDuty Then Exit Sub
            ' Within the pressure-drop and velocity limits, the code tries to shed fins for as
            ' long as the duty still holds.
            If Not (bolTooMuchWPD Or bolTooMuchWV) Then
                Do
                    'Stay at this condition and lower the FPI if possible
                    If intFPI <= intFPImin Then Exit Do
                    intFPI = intFPI - 1
                    ' After every FPI change the physical model is rebuilt in a fixed order:
                    ' AssignToPhyClass, SetPhysicalProperties, CalcPhysicalCircuits, and then
                    ' CalcGoodCircuits using the refreshed GoodPhysicalCircuits. Only after that
                    ' is sngSerp read again.
                    AssignToPhyClass()
                    clsPhysConfig.SetPhysicalProperties()
                    clsPhysConfig.CalcPhysicalCircuits()
                    intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                    bGood = CalcGoodCircuits()
                    If Not bGood Then
                        strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                        bolSelectionError = True
                        Exit Sub
                    End If

                    sngCircuitRatio = sngSerp(I, 1)
                    intNumberOfCircuits = sngSerp(I, 3)
                    intTubesLeft = sngSerp(I, 7)
                    sngGPM = sngSerp(I, 4) * intNumberOfBanks
                    bolChangedFlag = True
                    GetQT()
                    CoilAcceptanceTest()

                    ' If the duty is lost at the lower FPI, the previous step was the lowest FPI
                    ' that works.
                    If Not bolCoilDoesDuty Then
                        'Retest the old FPI
                        intFPI = intFPI + 1
                        AssignToPhyClass()
                        clsPhysConfig.SetPhysicalProperties()
                        clsPhysConfig.CalcPhysicalCircuits()
                        intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                        bGood = CalcGoodCircuits()
                        If Not bGood Then
                            strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                            bolSelectionError = True
                            Exit Sub
                        End If

                        'Original Circuiting
                        sngCircuitRatio = sngSerp(I, 1)
                        intNumberOfCircuits = sngSerp(I, 3)
                        intTubesLeft = sngSerp(I, 7)
                        sngGPM = sngSerp(I, 4) * intNumberOfBanks
                        bolChangedFlag = True
                        GetQT()
                        ' The duty flag is set to True without running CoilAcceptanceTest again,
                        ' because this FPI already passed that test on the earlier step.
                        bolCoilDoesDuty = True
                        Exit Do
                    End If
                Loop
                ' Leaves with the lowest FPI found that still does the duty.
                If bolCoilDoesDuty Then Exit Sub
            Else
                ' Over a pressure-drop or velocity limit, the code keeps lowering FPI while the
                ' duty holds, looking for a point where the limits clear.
                Do
                    'Stay at this condition and lower the FPI if possible
                    If intFPI <= intFPImin Then Exit Do
                    intFPI = intFPI - 1
                    AssignToPhyClass()
                    clsPhysConfig.SetPhysicalProperties()
                    clsPhysConfig.CalcPhysicalCircuits()
                    intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                    bGood = CalcGoodCircuits()
                    If Not bGood Then
                        strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                        bolSelectionError = True
                        Exit Sub
                    End If

                    sngCircuitRatio = sngSerp(I, 1)
                    intNumberOfCircuits = sngSerp(I, 3)
                    intTubesLeft = sngSerp(I, 7)
                    sngGPM = sngSerp(I, 4) * intNumberOfBanks
                    bolChangedFlag = True
                    GetQT()
                    CoilAcceptanceTest()

                    ' Once the duty is lost in this branch, the search moves on to the next lower
                    ' circuiting.
                    If Not bolCoilDoesDuty Then Exit Do

                    ' With the limits now clear at this FPI, the same descent as in the first
                    ' branch continues, to find the lowest FPI that still does the duty.
                    If Not (bolTooMuchWPD Or bolTooMuchWV) Then
                        Do
                            'Stay at this condition and lower the FPI if possible
                            If intFPI <= intFPImin Then Exit Do
                            intFPI = intFPI - 1
                            AssignToPhyClass()
                            clsPhysConfig.SetPhysicalProperties()
                            clsPhysConfig.CalcPhysicalCircuits()
                            intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                            bGood = CalcGoodCircuits()
                            If Not bGood Then
                                strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                                bolSelectionError = True
                                Exit Sub
                            End If

                            sngCircuitRatio = sngSerp(I, 1)
                            intNumberOfCircuits = sngSerp(I, 3)
                            intTubesLeft = sngSerp(I, 7)
                            sngGPM = sngSerp(I, 4) * intNumberOfBanks
                            bolChangedFlag = True
                            GetQT()
                            CoilAcceptanceTest()

                            If Not bolCoilDoesDuty Then
                                'Retest the old FPI
                                intFPI = intFPI + 1
                                AssignToPhyClass()
                                clsPhysConfig.SetPhysicalProperties()
                                clsPhysConfig.CalcPhysicalCircuits()
                                intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                                bGood = CalcGoodCircuits()
                                If Not bGood Then
                                    strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                                    bolSelectionError = True
                                    Exit Sub
                                End If

                                'Original Circuiting
                                sngCircuitRatio = sngSerp(I, 1)
                                intNumberOfCircuits = sngSerp(I, 3)
                                intTubesLeft = sngSerp(I, 7)
                                sngGPM = sngSerp(I, 4) * intNumberOfBanks
                                bolChangedFlag = True
                                GetQT()

                                bolCoilDoesDuty = True
                                Exit Do
                            End If
                        Loop
                        ' A result from the inner descent also ends this loop; the check after the
                        ' If block then ends the sub.
                        If bolCoilDoesDuty Then Exit Do
                    End If
                Loop
            End If
            ' Success needs the duty met and both limits clear; otherwise the next lower sngSerp
            ' row is tried.
            If bolCoilDoesDuty And Not (bolTooMuchWPD Or bolTooMuchWV) Then Exit Sub

            I = I - 1
            If I = 0 Then bolCoilDoesDuty = False : Exit Sub

            'Test this row and fpi for this circuiting
            sngCircuitRatio = sngSerp(I, 1)
            intNumberOfCircuits = sngSerp(I, 3)
            intTubesLeft = sngSerp(I, 7)
            sngGPM = sngSerp(I, 4) * intNumberOfBanks
            bolChangedFlag = True

            'test max FPI
            intFPI = intMaxFPI
            AssignToPhyClass()
            clsPhysConfig.SetPhysicalProperties()
            clsPhysConfig.CalcPhysicalCircuits()
            intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
            bGood = CalcGoodCircuits()
            If Not bGood Then
                strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                bolSelectionError = True
                ' Exit Do leaves the outer loop rather than the sub, which then ends with
                ' bolSelectionError set.
                Exit Do
            End If

        Loop


    End Sub
    ''' <summary>
    ''' Asks the BravaTo.clsFluid engine for a row count and FPI, and stores them in intRows and
    ''' intFPI and in NumRows and FPI. On an empty answer it retries with one more row, up to 12,
    ''' and then gives up through its own Catch.
    ''' </summary>
    Private Sub CalculatePRINOVIOWaterCoilSelection(Optional prinovioDataPath As String = "", Optional isDataPathRelative As Boolean = False, Optional doExcludeRefprop As Boolean = False)
        Try
            ' Ceiling for the retry row count: a failure below 12 rows retries, and a failure at
            ' 12 or more ends the search.
            Dim minPrinovioRows As Integer = 12
            Dim bravaToDllPath As String
            Dim hdpsychtechDllPath As String
            Dim refpropDllPath As String
            Dim bSelected As Boolean

            'Use Row and FPI to run in either selection mode or rating mode
            If NumRows > 0 Then
                ' Only one of the two constraints stays set. A row count clears FPI, and a given
                ' FPI is kept only when rows are 0, with rows forced to 0.
                FPI = 0
            ElseIf FPI > 0 Then
                NumRows = 0
            End If

            ' The relative option ignores prinovioDataPath and uses the application base directory.
            ' With an empty prinovioDataPath and no relative flag, Path.Combine yields the bare file
            ' name, which resolves against the current working directory.
            If isDataPathRelative Then
                bravaToDllPath = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BravaTo.dll")
                hdpsychtechDllPath = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MelneNia.dll")
                refpropDllPath = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "refprop.dll")
            Else
                bravaToDllPath = System.IO.Path.Combine(prinovioDataPath, "BravaTo.dll")
                hdpsychtechDllPath = System.IO.Path.Combine(prinovioDataPath, "MelneNia.dll")
                refpropDllPath = System.IO.Path.Combine(prinovioDataPath, "refprop.dll")
            End If

            ' BravaTo.dll and MelneNia.dll must exist or the method stops through its Catch.
            ' refprop.dll is only checked so that its absence can be logged as a warning.
            If Not IO.File.Exists(bravaToDllPath) Then Throw New Exception("Could Not locate BravaTo.dll at location " & bravaToDllPath)
            WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - Path to BravaTo.dll = [" & bravaToDllPath & "].", False)
            If Not IO.File.Exists(hdpsychtechDllPath) Then Throw New Exception("Could Not locate MelneNia.dll at location " & hdpsychtechDllPath)
            WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - Path to MelneNia.dll = [" & hdpsychtechDllPath & "].", False)
            If Not IO.File.Exists(refpropDllPath) Then
                WriteToDebugLog("Warning: Could Not locate refprop.dll at location " & refpropDllPath, False)
            Else
                WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - Path to refprop.dll = [" & refpropDllPath & "].", False)
            End If

            ' bSelected starts as False, so at least one engine pass always runs.
            Do While bSelected = False

                'Load the DLL into an assembly object
                Dim AssemblyInstance2 As Reflection.Assembly = System.Reflection.Assembly.LoadFile(bravaToDllPath)
                ' With Option Strict Off, every member used on FluidInstance2 is bound at run
                ' time, so a misspelled or missing member fails only when its line runs.
                Dim FluidType2 As Type = AssemblyInstance2.GetType("BravaTo.clsFluid")
                Dim FluidInstance2 As Object = Activator.CreateInstance(FluidType2)

                'Set the values
                WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - SetupPRINOVIO", True)
                ' A new clsFluid instance is made on every pass, so each retry starts from the
                ' values SetupPRINOVIO sets rather than from the last run's state.
                SetupPRINOVIO(FluidInstance2, False, prinovioDataPath, isDataPathRelative, doExcludeRefprop)
                WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - PRINOVIO property values.", True)
                WriteToDebugLog(FluidInstance2.Parameters, True)

                'Run the program
                WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - run PRINOVIO .Execute()", True)
                ' The return code is only logged; success is judged from the output values below.
                Dim returnInt As Integer = FluidInstance2.Execute()
                WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - PRINOVIO .Execute() result = " & returnInt, True)

                'Get the results
                intRows = FluidInstance2.OutRows
                intFPI = FluidInstance2.OutFPI

                ' A Short compared with Nothing is compared with 0, so this holds only when both
                ' the row count and the FPI came back non-zero.
                If Not intRows = Nothing AndAlso Not intFPI = Nothing Then
                    NumRows = intRows
                    FPI = intFPI
                    WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - Row = " & intRows & "; FPI = " & intFPI, True)

                    bSelected = True

                Else 'something did not work; let's see if we can increment and try again.
                    ' Example: entering with NumRows 4 and failing gives retries at 5, 6 and so on
                    ' up to 12, and a failure at 12 throws. Entering in FPI mode with NumRows 0
                    ' drops the FPI constraint on the first retry and searches from 1 row.
                    If NumRows < minPrinovioRows Then
                        'PRINOVIO could not find a good row and FPI combination.
                        'Lets try incrementing the row count by 1 and try again.
                        NumRows = NumRows + 1
                        ' FPI is cleared on every retry, so retries are driven by rows whichever
                        ' mode the search started in.
                        FPI = 0
                    Else
                        'We've exhausted too many rows, let's move on
                        Throw New Exception
                    End If

                End If
            Loop
        Catch ex As Exception
            ' The failure is reported only through bolConfigurationError and the log; nothing is
            ' rethrown to Selection.
            bolConfigurationError = True
            WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - EXCEPTION - " & ex.Message, True)
            WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - SOURCE - " & ex.Source, True)
            WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - STACK TRACE - " & ex.StackTrace, True)
            If ex.InnerException IsNot Nothing Then WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - INNER EXCEPTION - " & ex.InnerException.Message, True)
            CloseDebugLog(True)
        End Try
    End Sub

    ''' <summary>
    ''' Rates the coil through BravaTo.clsFluid, loaded from BravaTo.dll at run time as in
    ''' CalculatePRINOVIOWaterCoilSelection: once to list the valid circuit counts, then once per
    ''' count. Each count that runs without error fills one row of sngSerp, from row 0: circuit
    ''' ratio, tubes per circuit, circuits, GPM per bank, fluid velocity, tube-side PD, dropped
    ''' tubes. The Out* fields come from the circuit Rating presents (the desired circuit ratio,
    ''' else the first at or above the minimum velocity, else the last). Any exception is logged and
    ''' leaves validCircuitCount 0 and bolConfigurationError True.
    ''' </summary>
    Private Sub CalculatePRINOVIOWaterCoilRating(Optional prinovioDataPath As String = "", Optional isDataPathRelative As Boolean = False, Optional doExcludeRefprop As Boolean = False)
        Try
            Dim bravaToDllPath As String
            Dim hdpsychtechDllPath As String
            Dim refpropDllPath As String

            If isDataPathRelative Then
                bravaToDllPath = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BravaTo.dll")
                hdpsychtechDllPath = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MelneNia.dll")
                refpropDllPath = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "refprop.dll")
            Else
                bravaToDllPath = System.IO.Path.Combine(prinovioDataPath, "BravaTo.dll")
                hdpsychtechDllPath = System.IO.Path.Combine(prinovioDataPath, "MelneNia.dll")
                refpropDllPath = System.IO.Path.Combine(prinovioDataPath, "refprop.dll")
            End If

            If Not IO.File.Exists(bravaToDllPath) Then Throw New Exception("Could Not locate BravaTo.dll at location " & bravaToDllPath)
            WriteToDebugLog("CalculatePRINOVIOWaterCoilRating() - Path to BravaTo.dll = [" & bravaToDllPath & "].", False)
            If Not IO.File.Exists(hdpsychtechDllPath) Then Throw New Exception("Could Not locate MelneNia.dll at location " & hdpsychtechDllPath)
            WriteToDebugLog("CalculatePRINOVIOWaterCoilRating() - Path to MelneNia.dll = [" & hdpsychtechDllPath & "].", False)
            If Not IO.File.Exists(refpropDllPath) Then
                WriteToDebugLog("Warning: Could Not locate refprop.dll at location " & refpropDllPath, False)
            Else
                WriteToDebugLog("CalculatePRINOVIOWaterCoilRating() - Path to refprop.dll = [" & refpropDllPath & "].", False)
            End If

            ' One engine instance is reused for every run below, so SetupPRINOVIO is called again
            ' before each Execute to set its inputs.
            Dim AssemblyInstance As Reflection.Assembly = System.Reflection.Assembly.LoadFile(bravaToDllPath)
            Dim FluidInstance As Object = Activator.CreateInstance(AssemblyInstance.GetType("BravaTo.clsFluid"))

            ' intGoodCircuits serves both as the next free sngSerp row and as the final count of
            ' good circuitings.
            intGoodCircuits = 0
            ' Bounds of 20 and 7 give rows 0 to 20 and columns 0 to 7, and column 0 is not written
            ' here. ReDim without Preserve discards the previous table.
            ReDim sngSerp(20, 7)
            ' Engine limits are cleared only when bolProgramLimits is off, and only once, before
            ' the first SetupPRINOVIO.
            If Not bolProgramLimits Then FluidInstance.ClearLimits()

            ' The first run only lists the valid circuit counts.
            SetupPRINOVIO(FluidInstance, True, prinovioDataPath, isDataPathRelative, doExcludeRefprop)
            FluidInstance.Execute()
            ' This count is kept even though later runs may fail; sngSerp holds only the counts
            ' whose run returned 0.
            validCircuitCount = FluidInstance.ValidCircuits_Count()
            WriteToDebugLog("CalculatePRINOVIOWaterCoilRating() - Valid circuit count = " & validCircuitCount & ".", True)
            WriteToDebugLog(FluidInstance.Parameters, True)

            ' The valid counts are copied into a list first, so the loop does not enumerate
            ' FluidInstance.ValidCircuits while Execute runs again on the same instance.
            Dim circuitList As New List(Of Integer)
            For Each circuit As Integer In FluidInstance.ValidCircuits
                circuitList.Add(circuit)
            Next

            For Each circuit As Integer In circuitList
                ' The loop stops after 21 successes, which is all that sngSerp can hold. The check
                ' runs before the write, and intGoodCircuits reaches 21 only after row 20 is
                ' filled.
                If intGoodCircuits > 20 Then Exit For
                SetupPRINOVIO(FluidInstance, True, prinovioDataPath, isDataPathRelative, doExcludeRefprop)
                ' The circuit count is set after each SetupPRINOVIO call, which pins this pass to
                ' one count.
                FluidInstance.Circuits = circuit
                Dim returnInt As Integer = FluidInstance.Execute()
                WriteToDebugLog("CalculatePRINOVIOWaterCoilRating() [" & circuit & "] - Execute results = " & returnInt & ".", False)
                ' A non-zero return code skips the count without adding a table row, so row
                ' numbers need not match positions in circuitList.
                If returnInt = 0 Then
                    Dim tubesPerCircuit As Double = FluidInstance.OutTubesCirc
                    ' The circuit ratio is the engine row count divided by tubes per circuit,
                    ' rounded to 4 places; for example, 4 rows and 3 tubes per circuit give
                    ' 1.3333.
                    sngSerp(intGoodCircuits, 1) = CSng(Math.Round(FluidInstance.Rows / tubesPerCircuit, 4, MidpointRounding.AwayFromZero))
                    sngSerp(intGoodCircuits, 2) = CSng(tubesPerCircuit)
                    sngSerp(intGoodCircuits, 3) = circuit
                    sngSerp(intGoodCircuits, 4) = CSng(FluidInstance.OutGPM)
                    sngSerp(intGoodCircuits, 5) = CSng(FluidInstance.OutFluidVel)
                    sngSerp(intGoodCircuits, 6) = CSng(FluidInstance.OutFluidPD)
                    sngSerp(intGoodCircuits, 7) = CSng(FluidInstance.OutDroppedTubes)
                    intGoodCircuits += 1
                End If
            Next

            ' The row Rating presents, found by Rating's own rules.
            Dim chosenRow As Integer = -1
            For Y As Integer = 0 To intGoodCircuits - 1
                ' An exact Single match is required, so a desired ratio selects a row only when it
                ' equals the stored rounded value, such as 1.3333.
                If sngDesiredCircuitRatio > 0 AndAlso sngSerp(Y, 1) = sngDesiredCircuitRatio Then chosenRow = Y : Exit For
            Next
            If chosenRow < 0 Then
                For Y As Integer = 0 To intGoodCircuits - 1
                    ' Rows are in engine order, so this takes the first circuiting in that order
                    ' whose fluid velocity reaches cstMinFldVel.
                    If sngSerp(Y, 5) >= cstMinFldVel Then chosenRow = Y : Exit For
                Next
            End If
            ' With no good circuits this gives -1, so the block below is skipped and every Out*
            ' field keeps its earlier value.
            If chosenRow < 0 Then chosenRow = intGoodCircuits - 1

            If chosenRow >= 0 Then
                ' The chosen circuiting is run once more so that the instance's outputs belong to
                ' it, not to the last count tried in the loop.
                SetupPRINOVIO(FluidInstance, True, prinovioDataPath, isDataPathRelative, doExcludeRefprop)
                FluidInstance.Circuits = CInt(sngSerp(chosenRow, 3))
                FluidInstance.Execute()
                intOutRows = FluidInstance.OutRows
                intOutFPI = FluidInstance.OutFPI
                dblOutSCFM = FluidInstance.OutSCFM
                dblOutACFM = FluidInstance.OutACFM
                dblOutQT = FluidInstance.OutQcoil
                dblOutQS = FluidInstance.OutQSCoil
                dblOutLDB = FluidInstance.OutLDB
                dblOutLWB = FluidInstance.OutLWB
                dblOutGPM = FluidInstance.OutGPM
                dblOutLWT = FluidInstance.OutLFT
                dblOutFluidVelocity = FluidInstance.OutFluidVel
                dblOutFluidPD = FluidInstance.OutFluidPD
                dblOutAPD = FluidInstance.OutAPD
                ' The operating face velocity is reported when the engine's CFMT is "A"; otherwise
                ' the standard-air value is reported.
                If FluidInstance.CFMT = "A" Then
                    dblOutFaceVelocity = FluidInstance.FVOperating
                Else
                    dblOutFaceVelocity = FluidInstance.FVStd
                End If
                ' Builds a spacing label such as 1.5" x 1.299", using Sf as returned and Sr
                ' rounded to 3 decimals.
                strOutTubeSpacing = String.Format("{0}""", FluidInstance.Sf) & " x " & String.Format("{0}""", Math.Round(CDbl(FluidInstance.Sr), 3, MidpointRounding.AwayFromZero))
                strOutSupplyConn = ConvertConnectionSizeAndQtyToOutput(FluidInstance.OutConnNumber, FluidInstance.OutConnSize)
                ' The return connection is reported as the same as the supply connection.
                strOutReturnConn = strOutSupplyConn
                isAHRI410Certified = FluidInstance.IsAHRI410Certified
                isAHRICertified = FluidInstance.IsAHRICertified
                dlbOutTCollar = FluidInstance.OutTCollar
                tubeWallSurfaceTemp = CSng(FluidInstance.OutTwallfreeze)
            End If
        Catch ex As Exception
            validCircuitCount = 0
            bolConfigurationError = True
            WriteToDebugLog("CalculatePRINOVIOWaterCoilRating() - EXCEPTION - " & ex.Message, True)
            WriteToDebugLog("CalculatePRINOVIOWaterCoilRating() - SOURCE - " & ex.Source, True)
            WriteToDebugLog("CalculatePRINOVIOWaterCoilRating() - STACK TRACE - " & ex.StackTrace, True)
            If ex.InnerException IsNot Nothing Then WriteToDebugLog("CalculatePRINOVIOWaterCoilRating() - INNER EXCEPTION - " & ex.InnerException.Message, True)
            CloseDebugLog(True)
        End Try
    End Sub

    ''' <summary>
    ''' Judges the latest rating against the requested duty. bolCoilDoesDuty says whether capacity
    ''' or leaving conditions are met, and bolTooMuchWPD and bolTooMuchWV say whether the tube side
    ''' exceeds its limits; SelectionTest reads all three after each GetQT.
    ''' </summary>
    Private Sub CoilAcceptanceTest()

        Dim sngCFM2 As Single
        Dim sngMaxPD As Single

        If bolCalcSCFM Then
            sngCFM2 = sngSCFM
        Else
            sngCFM2 = sngCFM
        End If

        ' Without a requested maximum, the limit is 23. Otherwise it is the request divided by
        ' 0.95, so 10 becomes about 10.53, roughly 5 percent of headroom.
        If Not sngDesiredMaxPD > 0 Then
            sngMaxPD = 23
        Else
            sngMaxPD = sngDesiredMaxPD / 0.95
        End If
        ' Both flags start out passing. Each failing test below can only clear bolCoilDoesDuty, so
        ' the result is the AND of every test that applies.
        bolTooMuchWPD = False
        bolCoilDoesDuty = True

        ' Any latent input (a desired total heat, a leaving wet bulb or a positive EWB) sends the
        ' check down the cooling path. Only when all three are absent is the coil judged as
        ' sensible-only.
        If sngDesiredQt > 0 Or sngDesiredLWB > 0 Or sngEWB > 0 Then
            'Not all sensible
            If sngCalcTotalQt > 0 Then
                'Cooling Coil and Sensible
                If sngDesiredLWB > 0 Then
                    If sngCalcLWB > sngDesiredLWB Then _
                    bolCoilDoesDuty = False
                End If

                If sngDesiredQt > 0 Then
                    If sngCalcTotalQt < sngDesiredQt Then _
                    bolCoilDoesDuty = False
                End If

                ' With neither total heat nor LWB requested, total capacity must at least reach
                ' sngCalcInitialTotalHeatGuess, and then LDB or sensible heat decides.
                If sngDesiredQt <= 0 And sngDesiredLWB <= 0 Then
                    If sngCalcTotalQt < sngCalcInitialTotalHeatGuess Then _
                    bolCoilDoesDuty = False
                End If

                If sngDesiredQt <= 0 And sngDesiredLWB <= 0 And sngDesiredLDB > 0 Then
                    If sngCalcLDB > sngDesiredLDB Then _
                    bolCoilDoesDuty = False
                End If

                If sngDesiredQt <= 0 And sngDesiredLWB <= 0 And sngDesiredLDB <= 0 Then
                    If sngCalcTotalQs < sngDesiredQs Then _
                    bolCoilDoesDuty = False
                End If

            Else

                'Cooling Coil and Sensible
                If sngCalcTotalQs < sngCalcInitialTotalHeatGuess Then _
                bolCoilDoesDuty = False

                If sngDesiredLDB > 0 Then
                    If sngCalcLDB > sngDesiredLDB Then _
                    bolCoilDoesDuty = False
                End If
            End If
        Else
            'All sensible
            If sngCalcLDB > sngDesiredLDB And sngDesiredLDB > 0 Then bolCoilDoesDuty = False
            If sngDesiredQs > 0 Then
                If sngCalcTotalQs < sngDesiredQs Then _
                bolCoilDoesDuty = False
            End If
        End If


        ' Only a drop strictly above the limit fails; a drop equal to sngMaxPD passes.
        If sngTubesidePD > sngMaxPD Then bolTooMuchWPD = True

        'WV Test
        If FluidVelocityStatus() < 2 Then
            bolTooMuchWV = False
        Else
            bolTooMuchWV = True
        End If

    End Sub


    ''' <summary>
    ''' Runs each range check, each of which counts an error and appends a fragment. It then turns
    ''' the collected text into strARIError and strARICertMessage and returns the certification
    ''' level.
    ''' </summary>
    Private Function ValidARIRange() As AhriCertificationLevel

        'Description: This function checks to see if This coil is in the scope of the AHRI
        '             Standard 410 and sets the AHRI certification message.

        ' set initial values
        intErrorNum = 0                                                    ' number of errors "(" found
        ' The leading "(" keeps every appended fragment at index 1 or later, which is why the
        ' IndexOf tests below use > 0.
        strARIError = "("

        Check2RCW()                                       ' check for 2 number of rows
        CheckFHFL()                                       ' check for fin height fin length
        CheckFrostFinSurfaceTemp()
        CheckFaceVelocity()
        CheckEDB()                                        ' check for entering dry bulbs (65 - 120°F)
        CheckEWB()
        CheckFFI()                                        ' check for fins per inch match
        CheckTubeVelocity()
        CheckFluidTemp()
        CheckReynoldsNumber()
        CheckSmallFHOddTubes()
        CheckMoistureCarryover()

        'Assembly the Error Message
        If strARIError <> "(" Then strARIError = Left(strARIError, Len(strARIError) - 2) & ")"
        ' A fin height greater than the fin length with at most one error gets the shorter
        ' out-of-range wording. Otherwise any error gets the Standard Rating Conditions wording,
        ' and no error leaves "-".
        If sngFinHeight > sngFinLength And intErrorNum <= 1 Then
            strARIError = strARIError & " falls outside the range of AHRI Certified Coils"
        Else
            If strARIError <> "(" Then
                strARIError = strARIError & " falls outside the range of Standard Rating Conditions specified in Table 1 of 'AHRI Standard 410'."
            Else
                strARIError = "-"
            End If
        End If

        ' This added case handles where the rating is done but produces warnings for 1/2" Tube Glycol Coil.
        If intErrorNum = 0 Then
            If intGlycolPercentage > 0 Then
                If strTubeDia = "1/2" Then
                    strARIError = ""
                    strARICertMessage = ARINotCertified
                    Return AhriCertificationLevel.NotCertified
                End If
            End If
        End If

        ' The named cases are tried in this order, and the first match replaces the whole list
        ' with its own message. For example, odd tubes hide a frost warning raised in the same
        ' run.
        If strARIError.IndexOf("Odd tubes in Circuiting") > 0 Then
            strARIError = "Odd tubes in Circuiting"
            strARICertMessage = ARINotCertified
            Return AhriCertificationLevel.NotCertified
        End If

        If strARIError.IndexOf("Surface Temperature of") > 0 Then
            strARIError = "Surface Temperature of " & Math.Round(dlbOutTCollar, 2) & " °F is below 35.00 °F [1.67 °C].  Frosting may occur during operation resulting in increased air pressure drop and reduced capacity over time."
            strARICertMessage = ARINotCertified
            Return AhriCertificationLevel.NotCertified
        End If

        If strARIError.IndexOf("Reynolds Num") > 0 Then
            strARIError = ""
            strARICertMessage = ARINotCertified & vbCrLf & "Low Reynolds Number"
            Return AhriCertificationLevel.NotCertified
        End If

        If strARIError.IndexOf("Dehumidifying coils") > 0 Then
            strARIError = ""
            strARICertMessage = ARINotCertified & vbCrLf & "Dehumidifying coils with fins taller than 60"" may experience moisture carryover."
            Return AhriCertificationLevel.NotCertified
        End If


        ' Any other error places the coil outside certification scope. With no errors,
        ' certification depends on the engine's isAHRI410Certified flag.
        If intErrorNum > 0 Then    ' if some ranges fall out of ARI certified coils range
            strARICertMessage = ARICompliance
            Return AhriCertificationLevel.OutsideScope
        Else    ' else unit is ARI certified
            If isAHRI410Certified Then
                strARICertMessage = ARICertified
                Return AhriCertificationLevel.Certified
            Else
                ' A clean run that the engine does not certify replaces "-" with the not-certified
                ' text.
                If strARIError = "-" Then strARIError = ARINotCertified
                strARICertMessage = ARINotCertified
                Return AhriCertificationLevel.NotCertified
            End If

        End If

    End Function

    ''' <summary>
    ''' Fewer than 3 rows, for example a 2-row coil, counts as one error.
    ''' </summary>
    Private Sub Check2RCW()

        ' check for minimum coil width
        If intRows < 3 Then

            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "Rows < 3, "

        End If

    End Sub

    ''' <summary>
    ''' Applies only to fins 30 or less tall. Any tubes left over from the circuiting, from column 7
    ''' of sngSerp, count as an error.
    ''' </summary>
    Private Sub CheckSmallFHOddTubes()

        ' check odd tubes when finheight <= 30 inches
        If sngFinHeight <= 30 And intTubesLeft <> 0 Then

            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "Odd tubes in Circuiting, "

        End If

    End Sub

    ''' <summary>
    ''' The accepted EDB range is 65 through 120, inclusive at both ends.
    ''' </summary>
    Private Sub CheckEDB()

        ' check for entering dry bulb temp.
        If sngEDB < 65 Or sngEDB > 120 Then     ' 1/28/04 changed from 125

            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "EDB, "

        End If

    End Sub

    Private Sub CheckFFI()

        Dim tolerance As Single

        tolerance = 0.001  '* SngFPI replaced by tolerance condition -  9/24/05

        ' Runs only when the trimmed fluid type is WATER, matched case-insensitively under Option
        ' Compare Text. Any ffi above the 0.001 tolerance counts as an error.
        If Trim(strGlycolType) = "WATER" Then

            ' check FFI match for water runs
            'Fins per foot from Fpi + Tolerance

            If ffi - tolerance > 0 Then
                intErrorNum = intErrorNum + 1
                strARIError = strARIError & "FFI, "
            End If

        End If

    End Sub

    Private Sub CheckFaceVelocity()

        ' Sensible means sensible heat above 95 percent of total. With QT 100000, QS 96000 is
        ' sensible and allows up to 1500, while QS 90000 limits face velocity to 800; the floor is
        ' 100 either way.
        IsSensible = dblOutQS > 0.95 * dblOutQT

        If IsSensible AndAlso (sngActFaceVelocity < 100 Or sngActFaceVelocity > 1500) Then 'Cooling Only
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "FV, "
        ElseIf Not IsSensible AndAlso (sngActFaceVelocity < 100 Or sngActFaceVelocity > 800) Then 'Dehum Coil
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "FV, "
        End If

    End Sub

    Private Sub CheckMoistureCarryover()

        Dim IsDehumidifyCoil As Boolean, maxFinHeightForCoilType As Single

        ' Dehumidifying means sensible heat below 95 percent of total.
        IsDehumidifyCoil = (dblOutQS < 0.95 * dblOutQT)

        ' Other tube diameters, and 5/8 tube with any other coil type, leave the ceiling at 0, so
        ' the carryover check below can never trip for them.
        Select Case strTubeDia
            Case "1/2"
                maxFinHeightForCoilType = 72.5
            Case "5/8"
                If strCoilType = "CW" OrElse strCoilType = "HW" OrElse strCoilType = "DX" Then
                    maxFinHeightForCoilType = 72
                End If
        End Select

        ' Flags fins taller than 60 up to the ceiling for the diameter; for example, a 66-inch fin
        ' on 1/2 tube counts.
        If IsDehumidifyCoil And
            sngFinHeight > 60 AndAlso sngFinHeight <= maxFinHeightForCoilType Then

            'moisture carryover error
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "Dehumidifying coils with fins taller than 60"" may experience moisture carryover."
        End If

    End Sub

    Private Sub CheckMinimumFinSurfaceTemp()

        ' Counts an error only for glycol runs whose fin surface temperature is below
        ' AriMinFinSurfaceTemp.
        If finSurfaceTemp < AriMinFinSurfaceTemp And intGlycolPercentage > 0 Then
            'Fin Surface Temp < 32
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "Minimum Fin Surface Temp, "
        End If

    End Sub

    Private Sub CheckFrostFinSurfaceTemp()

        ' Glycol runs with a collar temperature at or below AriFrostFinSurfaceTemp add the full
        ' frost warning. ValidARIRange later finds it by its opening words and rebuilds the same
        ' text.
        If dlbOutTCollar <= AriFrostFinSurfaceTemp AndAlso intGlycolPercentage > 0 Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "Surface Temperature of " & Math.Round(dlbOutTCollar, 2) & " °F is below 35.00 °F [1.67 °C].  Frosting may occur during operation resulting in increased air pressure drop and reduced capacity over time."
        End If

    End Sub

    Private Sub CheckTubeVelocity()

        Dim maxVelocity As Single

        ' Both branches use 6, so the limit is the same for glycol and water, and a negative
        ' velocity also counts as an error.
        Select Case intGlycolPercentage
            Case Is > 0
                'Glycol water tube velocity check
                maxVelocity = 6
            Case Else
                'Pure Water tube velocity check
                maxVelocity = 6
        End Select

        If sngGlycolVelocity < 0 Or sngGlycolVelocity > maxVelocity Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "WV, "
        End If

    End Sub

    Private Sub CheckEWB()

        Dim maxWetBulb As Single

        ' EWB must fall within 60 to 85 for either fluid, so a sensible-only run entered with EWB
        ' 0 always records an EWB error.
        Select Case intGlycolPercentage
            Case Is > 0 'Glycol
                maxWetBulb = 85
            Case Else
                maxWetBulb = 85	'changed from 81 - 1/28/04
        End Select

        ' check for entering wet bulb if manual entry
        If sngEWB < 60 Or sngEWB > maxWetBulb Then

            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "EWB, "

        End If

    End Sub

    Private Sub CheckReynoldsNumber()

        Dim minReynoldsNumber As Single

        ' A Reynolds number at or below the floor is an error. The floor is 700 for glycol and
        ' 3100 for water, so water at exactly 3100 fails.
        Select Case intGlycolPercentage
            Case Is > 0 'Glycol
                minReynoldsNumber = 700
            Case Else
                minReynoldsNumber = 3100
        End Select

        If dblReynoldsNum <= minReynoldsNumber Then ' check for reynolds number

            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "Reynolds Num, "

        End If

    End Sub

    Private Sub CheckFluidTemp()

        Dim minEwt As Single, maxEwt As Single

        ' Glycol allows EWT from 0 to 90; water runs from AriFrostFinSurfaceTemp up to 65.
        Select Case intGlycolPercentage
            Case Is > 0 'Glycol
                minEwt = 0
                maxEwt = 90
            Case Else
                minEwt = AriFrostFinSurfaceTemp
                maxEwt = 65
        End Select

        ' check fluid temp range
        If (sngEWT < minEwt) Or (sngEWT > maxEwt) Then

            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "EWT, "

        End If

    End Sub

    Private Sub CheckForGlycol()

        ' Adds an error for any glycol percentage above 0.
        If intGlycolPercentage > 0 Then

            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "Glycol, "

        End If

    End Sub

    Private Sub CheckFinSurfaceTemp()

        ' finSurfaceTemp can be Nothing, and the check is skipped when no temperature is
        ' available.
        If finSurfaceTemp Is Nothing Then Exit Sub

        If finSurfaceTemp < AriMinFinSurfaceTemp And intGlycolPercentage > 0 Then
            'Fin Surface Temp < 32
            intErrorNum = intErrorNum + 1
            ' The message includes the threshold taken from AriMinFinSurfaceTemp.
            strARIError = strARIError & "Fin Temp < " & CStr(AriMinFinSurfaceTemp) & "°F, "
        End If


    End Sub

End Class
