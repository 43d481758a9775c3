' Rates and selects hot-water coils by loading the external BravaTo.dll calculator at run time,
' creating its BravaTo.clsFluid object and copying its results into fields this class shares.
' Selection runs first: it re-executes the calculator with more rows each time until it gets a row
' and FPI pair, then calls Rating with that pair fixed. Rating calls
' CalculatePRINOVIOWaterCoilRating, which fills the sngSerp table with one row per workable
' circuit count, and then picks the row to present by desired circuit ratio or fluid velocity.
' CreateDebugLog, WriteToDebugLog and CloseDebugLog share debugFileStream, so logging happens only
' between a create and a close. The AHRI checks add one entry each to intErrorNum and strARIError,
' and ValidARIRange turns these into a certification level. Option Compare Text makes the string
' comparisons and Select Case tests here case-insensitive, so "hw" matches "HW".
Option Compare Text

Imports CoilEngine.ModGeneral
Imports CoilEngine.ModPhysicalProperties
Imports CoilEngine.ModRefrigeration
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Text

Partial Public Class PRINOVIO_HWCoil

    ''' <summary>
    ''' Gives the fluid velocity ceiling: 8 when program limits are off and 6 when they are on. This
    ''' is the same 6 to 8 band that ValidARIRange treats as not certified when limits are off.
    ''' </summary>
    Private Function GetMaxFluidVelocity() As Double

        If bolProgramLimits = False Then
            GetMaxFluidVelocity = 8
        Else
            GetMaxFluidVelocity = 6
        End If

    End Function

#Region "Rating Methods"

    ''' <summary>
    ''' Rates a Hot Water coil from given inputs.
    ''' </summary>
    ''' <param name="prinovioDataPath">A string value representing the path to the BravaTo.dll file.</param>
    ''' <param name="isDataPathRelative">A boolean value representing whether to use the path to the BravaTo.dll file is relative.</param>
    ''' <param name="isDebug">A boolean value representing whether to use logging.</param>
    Public Sub Rating(Optional ByVal prinovioDataPath As String = "",
                      Optional ByVal isDataPathRelative As Boolean = False,
                      Optional ByVal isDebug As Boolean = False,
                      Optional ByVal doExcludeRefprop As Boolean = False)
        ' implement logging
        If (isDebug = True AndAlso debugFileStream Is Nothing) Then CreateDebugLog()
        ' WriteToDebugLog writes only while a log stream is open, so with isDebug False and no log
        ' left open by an earlier call, every log line in this method is dropped.
        WriteToDebugLog("PRINOVIO_HWCOIL:Rating() - Debug Logging started", False)

        ' Set when a sngSerp row meets the current search rule. The fallback blocks below test it
        ' to decide whether to use the last row instead.
        Dim bolCoilOK As Boolean
        Dim intR As Short

        ' Build version info for logging purposes
        Dim coreAssem As Version = Assembly.GetExecutingAssembly().GetName().Version
        ' The four version parts are joined by hand to give a Major.Minor.Build.Revision string in
        ' the log.
        WriteToDebugLog("PRINOVIO_HWCOIL:Rating() - CoilEngine.dll version " & coreAssem.Major & "." & coreAssem.Minor & "." & coreAssem.Build & "." & coreAssem.Revision, False)

        ' Assign the selections to the Physical Properties
        WriteToDebugLog("PRINOVIO_HWCOIL:Rating() - Assign coil properties to CoilEngine.", False)
        ' Must run before the calculation and before SetPhysicalProperties below, so that both
        ' work from the current selections.
        AssignToPhyClass()

        ' Call CalculatePRINOVIOWaterCoilRating to calculate PRINOVIO coil values
        WriteToDebugLog("PRINOVIO_HWCOIL:Rating() - Start PRINOVIO Coil rating calculation.", False)
        ' Fills sngSerp rows 0 to intGoodCircuits - 1 and sets validCircuitCount. On any exception
        ' it logs, sets validCircuitCount to 0 and sets bolConfigurationError, and the checks
        ' below use those two values to stop.
        CalculatePRINOVIOWaterCoilRating(prinovioDataPath, isDataPathRelative, doExcludeRefprop)

        ' Moved from 9.04
        WriteToDebugLog("PRINOVIO_HWCOIL:Rating() - Process any PRINOVIO data results.", False)
        ' The physical configuration is rebuilt after the calculator runs. intGoodPhysicalCircuits
        ' is then copied from it, separate from the calculator-based intGoodCircuits.
        clsPhysConfig.SetPhysicalProperties()
        ' The glycol check result is kept as a notice for the caller. It does not stop the rating.
        strGlycolNotice = CheckGlycolPercent()
        clsPhysConfig.CalcPhysicalCircuits()
        intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits

        ' Good circuits calculated in CalculatePRINOVIOWaterCoilRating
        If validCircuitCount <= 0 Then
            strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
            bolSelectionError = True
            Exit Sub
        End If

        ' A configuration error from the calculation ends the rating before any circuit row is
        ' chosen.
        If bolConfigurationError = True Then Exit Sub

        ' The notice is cleared up front, so a stale message from an earlier rating does not
        ' survive a successful one.
        strValidCircuitNotice = ""
        ' intGoodCircuits counts only the circuit runs whose Execute returned 0. It can be 0 even
        ' when validCircuitCount is positive, and then only this notice is set and no row is
        ' chosen.
        If intGoodCircuits <= 0 Then
            strValidCircuitNotice = "No valid circuits were found for this coil, probably due to too low or high water velocity, or too much pressure drop. Adjust your GPM or LFT accordingly."
        Else

            ' With no desired ratio, the first row in calculator order whose velocity (column 5)
            ' meets cstMinFldVel is taken. For velocities 1.2, 2.5, 3.0 and a minimum of 2, row 1
            ' wins. Columns used: 1 ratio, 3 circuits, 4 GPM per bank, 5 velocity, 6 tube-side PD,
            ' 7 dropped tubes.
            If intGoodCircuits > 0 And sngDesiredCircuitRatio = 0 Then
                For intR = 0 To intGoodCircuits - 1
                    bolCoilOK = False
                    If sngSerp(intR, 5) >= cstMinFldVel Then
                        bolCoilOK = True
                        sngCircuitRatio = sngSerp(intR, 1)
                        intNumberOfCircuits = CShort(sngSerp(intR, 3))
                        intTubesLeft = CShort(sngSerp(intR, 7))
                        ' Column 4 holds GPM for one bank, so the total scales by the number of
                        ' banks. 10 GPM with 2 banks gives 20, and DetermineConnections below
                        ' divides it back to 10.
                        sngGPM = sngSerp(intR, 4) * intNumberOfBanks
                        sngTubesidePD = sngSerp(intR, 6)
                        ' Storing the chosen ratio as the desired one means a later Rating on this
                        ' object takes the ElseIf branch and keeps the same circuiting.
                        sngDesiredCircuitRatio = sngCircuitRatio
                        sngGlycolVelocity = sngSerp(intR, 5)
                        strFluidVelocityNotice = "-"
                        Exit For
                    End If
                Next
                ' No row reached the minimum velocity, so the last row is used and the notice
                ' warns about low velocity.
                If bolCoilOK = False Then
                    sngCircuitRatio = sngSerp(intGoodCircuits - 1, 1)
                    intNumberOfCircuits = CShort(sngSerp(intGoodCircuits - 1, 3))
                    intTubesLeft = CShort(sngSerp(intGoodCircuits - 1, 7))
                    sngGPM = sngSerp(intGoodCircuits - 1, 4) * intNumberOfBanks
                    sngTubesidePD = sngSerp(intGoodCircuits - 1, 6)
                    sngDesiredCircuitRatio = sngCircuitRatio
                    sngGlycolVelocity = sngSerp(intGoodCircuits - 1, 5)
                    ' Only CW and HW set a warning. Any other coil type leaves
                    ' strFluidVelocityNotice as it was.
                    Select Case strCoilType
                        Case "CW"
                            strFluidVelocityNotice = "Chilled water velocity is below recommended minimum of " & Trim(Str(cstMinFldVel)) & " fps. Low liquid velocity can lead to fouling and air entrapment."
                        Case "HW"
                            strFluidVelocityNotice = "Hot water velocity is below recommended minimum of " & Trim(Str(cstMinFldVel)) & " fps. Low liquid velocity can lead to fouling and air entrapment."
                    End Select
                End If
            ElseIf intGoodCircuits > 0 And sngDesiredCircuitRatio > 0 Then
                ' The desired ratio must equal column 1 exactly. This works because
                ' CalculatePRINOVIOWaterCoilRating stores ratios rounded to 4 decimals, and the
                ' desired value is usually one of those stored ratios.
                bolCoilOK = False
                For intR = 0 To intGoodCircuits - 1
                    If sngSerp(intR, 1) = sngDesiredCircuitRatio Then
                        bolCoilOK = True
                        sngCircuitRatio = sngSerp(intR, 1)
                        intNumberOfCircuits = CShort(sngSerp(intR, 3))
                        intTubesLeft = CShort(sngSerp(intR, 7))
                        sngGPM = sngSerp(intR, 4) * intNumberOfBanks
                        sngTubesidePD = sngSerp(intR, 6)
                        sngGlycolVelocity = sngSerp(intR, 5)
                        ' Velocity is rounded to one decimal before the check, so 1.96 counts as
                        ' 2.0 against a minimum of 2. The fallback search below compares unrounded
                        ' values.
                        If Math.Round(sngGlycolVelocity, 1) >= cstMinFldVel Then
                            strFluidVelocityNotice = "-"
                        Else
                            Select Case strCoilType
                                Case "CW"
                                    strFluidVelocityNotice = "Chilled water velocity is below recommended minimum of " & Trim(Str(cstMinFldVel)) & " fps. Low liquid velocity can lead to fouling and air entrapment."
                                Case "HW"
                                    strFluidVelocityNotice = "Hot water velocity is below recommended minimum of " & Trim(Str(cstMinFldVel)) & " fps. Low liquid velocity can lead to fouling and air entrapment."
                            End Select
                        End If
                        Exit For
                    End If
                Next
                ' The desired ratio is not among the rows, so the first row meeting the minimum
                ' velocity replaces it and becomes the new desired ratio.
                If bolCoilOK = False Then
                    For intR = 0 To intGoodCircuits - 1
                        If sngSerp(intR, 5) >= cstMinFldVel Then
                            bolCoilOK = True
                            sngCircuitRatio = sngSerp(intR, 1)
                            intNumberOfCircuits = CShort(sngSerp(intR, 3))
                            intTubesLeft = CShort(sngSerp(intR, 7))
                            sngGPM = sngSerp(intR, 4) * intNumberOfBanks
                            sngTubesidePD = sngSerp(intR, 6)
                            sngDesiredCircuitRatio = sngCircuitRatio
                            sngGlycolVelocity = sngSerp(intR, 5)
                            strFluidVelocityNotice = "-"
                            Exit For
                        End If
                    Next
                End If
                ' Neither the desired ratio nor any velocity-qualified row was found, so the last
                ' row is used and a low-velocity notice is given.
                If bolCoilOK = False Then
                    sngCircuitRatio = sngSerp(intGoodCircuits - 1, 1)
                    intNumberOfCircuits = CShort(sngSerp(intGoodCircuits - 1, 3))
                    intTubesLeft = CShort(sngSerp(intGoodCircuits - 1, 7))
                    sngGPM = sngSerp(intGoodCircuits - 1, 4) * intNumberOfBanks
                    sngTubesidePD = sngSerp(intGoodCircuits - 1, 6)
                    sngDesiredCircuitRatio = sngCircuitRatio
                    sngGlycolVelocity = sngSerp(intGoodCircuits - 1, 5)
                    Select Case strCoilType
                        Case "CW"
                            strFluidVelocityNotice = "Chilled water velocity is below recommended minimum of " & Trim(Str(cstMinFldVel)) & " fps. Low liquid velocity can lead to fouling and air entrapment."
                        Case "HW"
                            strFluidVelocityNotice = "Hot water velocity is below recommended minimum of " & Trim(Str(cstMinFldVel)) & " fps. Low liquid velocity can lead to fouling and air entrapment."
                    End Select
                End If
            End If

            ' With manual sizing, the given connection size and count are copied in before
            ' DetermineConnections runs. The comparison is case-insensitive.
            If strConnectSizingMethod = "Manual" Then
                bolConnectSizingMethodChanged = False
                sngConnectSize = sngGivenConnectSize
                intNumConnections = intGivenNumConnections
            End If

            ' Per-bank GPM is passed, which undoes the bank multiplication applied when the row
            ' was chosen.
            DetermineConnections((sngGPM / intNumberOfBanks))

            ' Marks the coil data as changed now that a circuit and its GPM and pressure drop are
            ' set.
            bolChangedFlag = True

            ' Reached only when good circuits exist. The log is closed and the file is offered to
            ' the shell to open.
            CloseDebugLog(True)
        End If
    End Sub

#End Region

#Region "Selection Methods"

    ''' <summary>
    ''' Calculates a PRINOVIO Water Coil to match an inputted prototype for selection purposes.
    ''' </summary>
    ''' <param name="prinovioDataPath">A string value representing the path to the BravaTo.dll file.</param>
    ''' <param name="isDataPathRelative">A boolean value representing whether to use the path to the BravaTo.dll file is relative.</param>
    Private Sub CalculatePRINOVIOWaterCoilSelection(Optional ByVal prinovioDataPath As String = "",
                                               Optional ByVal isDataPathRelative As Boolean = False,
                                               Optional doExcludeRefprop As Boolean = False)
        ' Every failure is caught by the handler below: a missing required DLL, a reflection
        ' failure, or running out of rows. The handler sets bolConfigurationError and closes the
        ' log, and Selection sees the outcome through intRows and FPI.
        Try
            ' variables for max number of rows and if a selection is found, that's it
            Dim intMaxNoRows As Integer = 12
            ' Set once the calculator returns both a row count and an FPI, which ends the retry
            ' loop.
            Dim sSelected As Boolean

            ' Change Physical Properties Rows into Fixed or Flex depending on what coil inputs we have
            If NumRows > 0 Then
                FPI = 0
            ElseIf FPI > 0 Then
                NumRows = 0
            End If

            Dim prinovioPath As String
            Dim hdPsyTechPath As String
            Dim refpropPath As String

            ' When relative, all three libraries are looked up next to the running application;
            ' otherwise in prinovioDataPath.
            If isDataPathRelative = True Then
                prinovioPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BravaTo.dll")
                hdPsyTechPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MelneNia.dll")
                refpropPath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "refprop.dll")
            Else
                prinovioPath = Path.Combine(prinovioDataPath, "BravaTo.dll")
                hdPsyTechPath = Path.Combine(prinovioDataPath, "MelneNia.dll")
                refpropPath = Path.Combine(prinovioDataPath, "refprop.dll")
            End If

            ' Check to make sure the BravaTo.dll is in the current directory.  If it isn't throw excetion. Otherwise continue with PRINOVIO call.
            If System.IO.File.Exists(prinovioPath) = False Then
                Throw New System.Exception("Could Not locate BravaTo.dll at location " & prinovioPath)
            Else
                WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - Path to BravaTo.dll = [" & prinovioPath & "].", False)
            End If

            ' Check to make sure the MelneNia.dll is in the current directory.  If it isn't throw excetion. Otherwise continue with PRINOVIO call.
            If System.IO.File.Exists(hdPsyTechPath) = False Then
                Throw New System.Exception("Could Not locate MelneNia.dll at location " & hdPsyTechPath)
            Else
                WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - Path to MelneNia.dll = [" & hdPsyTechPath & "].", False)
            End If

            ' Check to make sure the refprop.dll is in the current directory. Don't throw error if not present however.
            If System.IO.File.Exists(refpropPath) = False Then
                WriteToDebugLog("Warning: Could Not locate refprop.dll at location " & refpropPath, False)
            Else
                WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - Path to refprop.dll = [" & refpropPath & "].", False)
            End If


            ' Each pass loads the assembly, creates a new clsFluid, applies setup from the current
            ' NumRows and FPI, and executes it.
            While sSelected = False

                ' Dynamically load the BravaTo.dll.  This de-couples the library from the calling
                ' process at compile time and allows us to catch the exceptions from missing files
                ' thrown when the object is created.
                Dim BravaTo As Assembly = System.Reflection.Assembly.LoadFile(prinovioPath)
                Dim TypeClsFluid As Type = BravaTo.GetType("BravaTo.clsFluid")
                Dim objFluid As Object = Activator.CreateInstance(TypeClsFluid)

                ' Setup the PRINOVIO Program
                WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - SetupPRINOVIO", True)
                ' Passes False as the second argument, while every rating run in
                ' CalculatePRINOVIOWaterCoilRating passes True.
                SetupPRINOVIO(objFluid, False, prinovioDataPath, isDataPathRelative, doExcludeRefprop)

                ' Write out the PRINOVIO property values
                WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - PRINOVIO property values.", True)
                ' objFluid is late bound, so Parameters, Execute and the Out* members are resolved
                ' at run time and a missing member surfaces as an exception in the handler.
                WriteToDebugLog(objFluid.Parameters, True)

                ' Run the PRINOVIO .Execute() 
                WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - run PRINOVIO .Execute()", True)
                ' The status is only logged. Success is judged from OutRows and OutFPI below.
                Dim intPRINOVIOStatus As Integer = objFluid.Execute()
                WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - PRINOVIO .Execute() result = " & CStr(intPRINOVIOStatus), True)

                ' Assign the new Row and FPI to local variable
                intRows = CShort(objFluid.OutRows)
                intFPI = CShort(objFluid.OutFPI)

                ' If there is an answer, assign intRows and intFPI to Row and FPI and exit loop
                If intRows <> 0 AndAlso intFPI <> 0 Then
                    NumRows = intRows
                    FPI = intFPI
                    WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - Row = " & intRows & "; FPI = " & intFPI, True)
                    sSelected = True
                ElseIf intRows < intMaxNoRows Then
                    ' If no answer but intRows is within the maximum number of rows, increment NumRows by 1 and try again
                    NumRows = NumRows + 1
                    FPI = 0
                Else
                    ' We've exceeded the max number of rows, or objFluid.OutRows is less than the intRows passed in
                    ' We shouldn't ever get inside this loop, but just in case, exit infinite loop
                    Throw New System.Exception()
                End If
            End While

        Catch ex As System.Exception

            ' Tells Rating and Selection that the configuration could not be computed.
            bolConfigurationError = True

            ' write exception to trace log and debug
            WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - EXCEPTION - " & ex.Message, True)
            WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - SOURCE - " & ex.Source, True)
            WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - STACK TRACE - " & ex.StackTrace, True)
            ' The inner exception is logged when present, since errors raised inside late-bound
            ' calls can arrive wrapped.
            If Not ex.InnerException Is Nothing Then
                WriteToDebugLog("CalculatePRINOVIOWaterCoilSelection() - INNER EXCEPTION - " & ex.InnerException.Message, True)
            End If
            ' Closes the log and asks the shell to open it, so the failure details can be seen
            ' right away.
            CloseDebugLog(True)

        End Try

    End Sub

    Public Sub Selection(Optional ByVal prinovioDataPath As String = "",
                         Optional ByVal isDataPathRelative As Boolean = False,
                         Optional ByVal isDebug As Boolean = False,
                         Optional ByVal doExcludeRefprop As Boolean = False)
        Try

            Dim sngTempGPM As Single = sngGPM
            Dim intTempRows As Short = intRows
            Dim intTempFPI As Short = intFPI

            ' implement logging
            If (isDebug = True AndAlso debugFileStream Is Nothing) Then CreateDebugLog()
            WriteToDebugLog("PRINOVIO_HWCOIL:Selection() - Debug Logging started", False)

            ' Build version info for logging purposes
            Dim coreAssem As Version = Assembly.GetExecutingAssembly().GetName().Version
            WriteToDebugLog("PRINOVIO_HWCOIL:Selection() - CoilEngine.dll version " & coreAssem.Major & "." & coreAssem.Minor & "." & coreAssem.Build & "." & coreAssem.Revision, False)

            ' Sets the lowest FPI that SelectionTest may step down to: 6 for 5/8 tubes and 8 for
            ' any other diameter.
            Select Case strTubeDia
                Case "5/8"
                    intFPImin = 6
                Case Else
                    intFPImin = 8
            End Select
            ' The desired ratio is cleared so Rating picks a circuit by velocity instead of
            ' matching an earlier ratio.
            DesiredCircuitRatio = 0
            sngDesiredCircuitRatio = 0

            strSelectionNotice = ""

            ' A heating selection needs a target: desired sensible heat or desired leaving dry
            ' bulb. With both at 0 or below, the method stops before any calculator run.
            If sngDesiredQs <= 0 And sngDesiredLDB <= 0 Then
                strSelectionNotice = "You must enter Total Sensible Heat (TSH) or Leaving Dry Bulb (LDB) to Select a Heating Coil."
            End If
            If Len(strSelectionNotice) > 0 Then
                bolSelectionError = True
                Exit Sub
            End If
            strFluidVelocityNotice = "-"

            sngGPM = sngTempGPM

            DesiredCircuitRatio = 0
            sngDesiredCircuitRatio = 0

            ' Run the PRINOVIO Selection + Rating
            WriteToDebugLog("PRINOVIO_HWCOIL:Selection() - Run CalculatePRINOVIOWaterCoilSelection()", True)
            ' Finds a row and FPI pair. On failure it leaves FPI at 0, or sets
            ' bolConfigurationError.
            CalculatePRINOVIOWaterCoilSelection(prinovioDataPath, isDataPathRelative, doExcludeRefprop)

            ' FPI is cleared on every retry and set only on success, so a failed search fails this
            ' test even when intRows holds a leftover value.
            If intRows > 0 AndAlso FPI > 0 Then
                ' If we have a good row and FPI from CalculatePRINOVIOWaterCoilSelection(), then run the Rating (which is the exact same 
                ' as Selection except with constant row and FPI)
                WriteToDebugLog("PRINOVIO_HWCOIL:Selection() - Run Rating()", True)
                ' Rating receives the same isDebug flag, but it opens a new log only when none is
                ' open, so its lines go into this same log.
                Rating(prinovioDataPath, isDataPathRelative, isDebug, doExcludeRefprop)
                ' Rating can exit early without circuits, so that case is turned into a selection
                ' error here.
                If intGoodCircuits <= 0 Then
                    strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                    bolSelectionError = True
                End If

            Else
                WriteToDebugLog("PRINOVIO_CWCOIL:Selection() - No good Row and FPI combination found for the given coil inputs.", True)
                strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                bolSelectionError = True

            End If

        Catch ex As Exception
            ' Clearing validCircuitCount makes any later Rating read this as having no selections.
            validCircuitCount = 0
            bolConfigurationError = True

            ' write exception to trace log and debug
            WriteToDebugLog("PRINOVIO_HWCOIL:Selection() - EXCEPTION - " & ex.Message, True)
            WriteToDebugLog("PRINOVIO_HWCOIL:Selection() - SOURCE - " & ex.Source, True)
            WriteToDebugLog("PRINOVIO_HWCOIL:Selection() - STACK TRACE - " & ex.StackTrace, True)
            CloseDebugLog(True)

        End Try
    End Sub

    ''' <summary>
    ''' Searches downward from circuit index intGoodCircuits toward 1. For each circuit it lowers
    ''' intFPI one step at a time to intFPImin while the coil still does the duty, and steps back up
    ''' one FPI when a step fails. After every FPI change it repeats AssignToPhyClass,
    ''' SetPhysicalProperties, CalcPhysicalCircuits and CalcGoodCircuits before re-reading the
    ''' sngSerp row, GetQT and CoilAcceptanceTest. It ends with bolCoilDoesDuty False when the index
    ''' reaches 0.
    ''' </summary>
    Private Sub SelectionTest()


        Dim intCircuit As Short
        Dim bolCalcCircuits As Boolean

        intCircuit = intGoodCircuits
        Do
            If intCircuit = 0 Then
                bolCoilDoesDuty = False
                Exit Do
            End If
            sngCircuitRatio = sngSerp(intCircuit, 1)
            intNumberOfCircuits = CShort(sngSerp(intCircuit, 3))
            intTubesLeft = CShort(sngSerp(intCircuit, 7))
            sngGPM = sngSerp(intCircuit, 4) * intNumberOfBanks
            bolChangedFlag = True
            ' Recomputes performance for the current row, and CoilAcceptanceTest then sets
            ' bolCoilDoesDuty, bolTooMuchWPD and bolTooMuchWV.
            GetQT()
            CoilAcceptanceTest()
            ' When the starting FPI cannot do the duty, the search ends at once with
            ' bolCoilDoesDuty False.
            If bolCoilDoesDuty = False Then
                Exit Sub
            End If
            ' With pressure drop and velocity within limits, fins are removed while the duty is
            ' still met.
            If bolTooMuchWPD = False And bolTooMuchWV = False Then
                Do While intFPI > intFPImin
                    intFPI = intFPI - 1
                    AssignToPhyClass()
                    clsPhysConfig.SetPhysicalProperties()
                    clsPhysConfig.CalcPhysicalCircuits()
                    intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                    ' False means no circuits remain for the new FPI, which ends the search with a
                    ' selection error.
                    bolCalcCircuits = CalcGoodCircuits()
                    If bolCalcCircuits = False Then
                        strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                        bolSelectionError = True
                        Exit Sub
                    End If
                    ' Fewer circuits may be valid at the lower FPI, so the index is clamped to the
                    ' new count.
                    If intGoodCircuits < intCircuit Then
                        intCircuit = intGoodCircuits
                    End If
                    sngCircuitRatio = sngSerp(intCircuit, 1)
                    intNumberOfCircuits = CShort(sngSerp(intCircuit, 3))
                    intTubesLeft = CShort(sngSerp(intCircuit, 7))
                    sngGPM = sngSerp(intCircuit, 4) * intNumberOfBanks
                    bolChangedFlag = True
                    GetQT()
                    CoilAcceptanceTest()
                    If bolCoilDoesDuty = False Then
                        ' The lower FPI failed the duty, so the last passing FPI is restored and
                        ' recomputed.
                        intFPI = intFPI + 1
                        AssignToPhyClass()
                        clsPhysConfig.SetPhysicalProperties()
                        clsPhysConfig.CalcPhysicalCircuits()
                        intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                        bolCalcCircuits = CalcGoodCircuits()
                        If bolCalcCircuits = False Then
                            strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                            bolSelectionError = True
                            Exit Sub
                        End If
                        sngCircuitRatio = sngSerp(intCircuit, 1)
                        intNumberOfCircuits = CShort(sngSerp(intCircuit, 3))
                        intTubesLeft = CShort(sngSerp(intCircuit, 7))
                        sngGPM = sngSerp(intCircuit, 4) * intNumberOfBanks
                        bolChangedFlag = True
                        GetQT()
                        ' Set without re-testing, because this FPI already passed
                        ' CoilAcceptanceTest one step earlier. The pressure-drop and velocity
                        ' flags keep their values from the failed step.
                        bolCoilDoesDuty = True
                        Exit Do
                    End If
                Loop
                ' Leaves the outer loop, which ends the method with the current circuit and FPI.
                If bolCoilDoesDuty = True Then Exit Do
            Else

                Do While intFPI > intFPImin
                    intFPI = intFPI - 1
                    AssignToPhyClass()
                    clsPhysConfig.SetPhysicalProperties()
                    clsPhysConfig.CalcPhysicalCircuits()
                    intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                    bolCalcCircuits = CalcGoodCircuits()
                    If bolCalcCircuits = False Then
                        strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                        bolSelectionError = True
                        Exit Sub
                    End If
                    If intGoodCircuits < intCircuit Then
                        intCircuit = intGoodCircuits
                    End If
                    sngCircuitRatio = sngSerp(intCircuit, 1)
                    intNumberOfCircuits = CShort(sngSerp(intCircuit, 3))
                    intTubesLeft = CShort(sngSerp(intCircuit, 7))
                    sngGPM = sngSerp(intCircuit, 4) * intNumberOfBanks
                    bolChangedFlag = True
                    GetQT()
                    CoilAcceptanceTest()
                    If bolCoilDoesDuty = False Then
                        Exit Do
                    End If
                    ' When lower FPI brings pressure drop and velocity back within limits, the
                    ' same fin-removal refinement as above runs.
                    If bolTooMuchWPD = False And bolTooMuchWV = False Then
                        Do While intFPI > intFPImin
                            intFPI = intFPI - 1
                            AssignToPhyClass()
                            clsPhysConfig.SetPhysicalProperties()
                            clsPhysConfig.CalcPhysicalCircuits()
                            intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                            bolCalcCircuits = CalcGoodCircuits()
                            If bolCalcCircuits = False Then
                                strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                                bolSelectionError = True
                                Exit Sub
                            End If
                            If intGoodCircuits < intCircuit Then
                                intCircuit = intGoodCircuits
                            End If
                            sngCircuitRatio = sngSerp(intCircuit, 1)
                            intNumberOfCircuits = CShort(sngSerp(intCircuit, 3))
                            intTubesLeft = CShort(sngSerp(intCircuit, 7))
                            sngGPM = sngSerp(intCircuit, 4) * intNumberOfBanks
                            bolChangedFlag = True
                            GetQT()
                            CoilAcceptanceTest()
                            If bolCoilDoesDuty = False Then
                                intFPI = intFPI + 1
                                AssignToPhyClass()
                                clsPhysConfig.SetPhysicalProperties()
                                clsPhysConfig.CalcPhysicalCircuits()
                                intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                                bolCalcCircuits = CalcGoodCircuits()
                                If bolCalcCircuits = False Then
                                    strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                                    bolSelectionError = True
                                    Exit Sub
                                End If
                                sngCircuitRatio = sngSerp(intCircuit, 1)
                                intNumberOfCircuits = CShort(sngSerp(intCircuit, 3))
                                intTubesLeft = CShort(sngSerp(intCircuit, 7))
                                sngGPM = sngSerp(intCircuit, 4) * intNumberOfBanks
                                bolChangedFlag = True
                                GetQT()
                                bolCoilDoesDuty = True
                                Exit Do
                            End If
                        Loop
                        If bolCoilDoesDuty = True Then Exit Do
                    End If
                Loop

            End If
            ' A circuit is accepted only when it does the duty with no excess pressure drop or
            ' velocity. Otherwise the next lower index is tried with FPI reset to intMaxFPI.
            If bolCoilDoesDuty = True And bolTooMuchWPD = False And bolTooMuchWV = False Then
                Exit Sub
            Else
                ' From index 3, a rejection moves to 2. Reaching 0 means every index was tried and
                ' failed.
                intCircuit = intCircuit - 1
                If intCircuit = 0 Then
                    bolCoilDoesDuty = False
                    Exit Do
                End If
                sngCircuitRatio = sngSerp(intCircuit, 1)
                intNumberOfCircuits = CShort(sngSerp(intCircuit, 3))
                intTubesLeft = CShort(sngSerp(intCircuit, 7))
                sngGPM = sngSerp(intCircuit, 4) * intNumberOfBanks
                bolChangedFlag = True
                intFPI = intMaxFPI
                AssignToPhyClass()
                clsPhysConfig.SetPhysicalProperties()
                clsPhysConfig.CalcPhysicalCircuits()
                intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                bolCalcCircuits = CalcGoodCircuits()
                If bolCalcCircuits = False Then
                    strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                    bolSelectionError = True
                    ' Leaves the outer search loop with the selection error set.
                    Exit Do
                End If
            End If
        Loop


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
        ' Any failure from the file checks to the final Execute ends in the handler below.
        Try
            Dim bravaToDllPath As String
            Dim hdpsychtechDllPath As String
            Dim refpropDllPath As String

            ' Same path rules as in CalculatePRINOVIOWaterCoilSelection.
            If isDataPathRelative Then
                bravaToDllPath = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BravaTo.dll")
                hdpsychtechDllPath = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MelneNia.dll")
                refpropDllPath = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "refprop.dll")
            Else
                bravaToDllPath = System.IO.Path.Combine(prinovioDataPath, "BravaTo.dll")
                hdpsychtechDllPath = System.IO.Path.Combine(prinovioDataPath, "MelneNia.dll")
                refpropDllPath = System.IO.Path.Combine(prinovioDataPath, "refprop.dll")
            End If

            ' BravaTo.dll and MelneNia.dll are required. refprop.dll only produces a warning when
            ' absent.
            If Not IO.File.Exists(bravaToDllPath) Then Throw New Exception("Could Not locate BravaTo.dll at location " & bravaToDllPath)
            WriteToDebugLog("CalculatePRINOVIOWaterCoilRating() - Path to BravaTo.dll = [" & bravaToDllPath & "].", False)
            If Not IO.File.Exists(hdpsychtechDllPath) Then Throw New Exception("Could Not locate MelneNia.dll at location " & hdpsychtechDllPath)
            WriteToDebugLog("CalculatePRINOVIOWaterCoilRating() - Path to MelneNia.dll = [" & hdpsychtechDllPath & "].", False)
            If Not IO.File.Exists(refpropDllPath) Then
                WriteToDebugLog("Warning: Could Not locate refprop.dll at location " & refpropDllPath, False)
            Else
                WriteToDebugLog("CalculatePRINOVIOWaterCoilRating() - Path to refprop.dll = [" & refpropDllPath & "].", False)
            End If

            ' Resolving the type at run time means a missing or mismatched library shows up as an
            ' exception handled below.
            Dim AssemblyInstance As Reflection.Assembly = System.Reflection.Assembly.LoadFile(bravaToDllPath)
            Dim FluidInstance As Object = Activator.CreateInstance(AssemblyInstance.GetType("BravaTo.clsFluid"))

            ' The table gets rows 0 to 20 and columns 0 to 7. Column 0 is never filled.
            intGoodCircuits = 0
            ReDim sngSerp(20, 7)
            ' With program limits off, the calculator's own limits are cleared before any run.
            If Not bolProgramLimits Then FluidInstance.ClearLimits()

            ' The first run only lists the valid circuit counts.
            SetupPRINOVIO(FluidInstance, True, prinovioDataPath, isDataPathRelative, doExcludeRefprop)
            FluidInstance.Execute()
            ' The calculator counts valid circuits after the listing run. Rating relies on this
            ' count.
            validCircuitCount = FluidInstance.ValidCircuits_Count()
            WriteToDebugLog("CalculatePRINOVIOWaterCoilRating() - Valid circuit count = " & validCircuitCount & ".", True)
            WriteToDebugLog(FluidInstance.Parameters, True)

            ' The circuit counts are copied to a local list, so the loop below works through a
            ' fixed snapshot while it keeps executing the same instance.
            Dim circuitList As New List(Of Integer)
            For Each circuit As Integer In FluidInstance.ValidCircuits
                circuitList.Add(circuit)
            Next

            For Each circuit As Integer In circuitList
                ' After row 20 is filled, intGoodCircuits becomes 21 and the loop stops, which
                ' keeps writes inside the 21-row table.
                If intGoodCircuits > 20 Then Exit For
                ' Setup is reapplied before each run, so every circuit count starts from the same
                ' inputs before Circuits is fixed.
                SetupPRINOVIO(FluidInstance, True, prinovioDataPath, isDataPathRelative, doExcludeRefprop)
                FluidInstance.Circuits = circuit
                Dim returnInt As Integer = FluidInstance.Execute()
                WriteToDebugLog("CalculatePRINOVIOWaterCoilRating() [" & circuit & "] - Execute results = " & returnInt & ".", False)
                ' Only a 0 return adds a row. Failed counts are skipped, so row numbers need not
                ' match positions in circuitList.
                If returnInt = 0 Then
                    Dim tubesPerCircuit As Double = FluidInstance.OutTubesCirc
                    ' Circuit ratio is rows divided by tubes per circuit, rounded to 4 places with
                    ' midpoint values away from zero. Rows 4 and 6 tubes give 0.6667, and Rating
                    ' matches this stored value exactly.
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
            ' The first match on the desired ratio wins. Without a desired ratio, or with no
            ' match, the first row meeting the minimum velocity is taken, and failing that the
            ' last row.
            For Y As Integer = 0 To intGoodCircuits - 1
                If sngDesiredCircuitRatio > 0 AndAlso sngSerp(Y, 1) = sngDesiredCircuitRatio Then chosenRow = Y : Exit For
            Next
            If chosenRow < 0 Then
                For Y As Integer = 0 To intGoodCircuits - 1
                    If sngSerp(Y, 5) >= cstMinFldVel Then chosenRow = Y : Exit For
                Next
            End If
            ' With no rows, this gives -1, so the block below is skipped and the Out* fields keep
            ' their earlier values.
            If chosenRow < 0 Then chosenRow = intGoodCircuits - 1

            If chosenRow >= 0 Then
                ' The calculator is run again for the chosen circuit count, because the instance's
                ' last run was for the last count in the list.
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
                ' CFMT "A", matched case-insensitively, reports operating face velocity. Any other
                ' value reports standard face velocity.
                If FluidInstance.CFMT = "A" Then
                    dblOutFaceVelocity = FluidInstance.FVOperating
                Else
                    dblOutFaceVelocity = FluidInstance.FVStd
                End If
                ' Builds the spacing text from Sf as returned and Sr rounded to 3 places, each
                ' followed by an inch mark. Sf 1.5 and Sr 1.08253 give 1.5" x 1.083".
                strOutTubeSpacing = String.Format("{0}""", FluidInstance.Sf) & " x " & String.Format("{0}""", Math.Round(CDbl(FluidInstance.Sr), 3, MidpointRounding.AwayFromZero))
                strOutSupplyConn = ConvertConnectionSizeAndQtyToOutput(FluidInstance.OutConnNumber, FluidInstance.OutConnSize)
                ' Return connections are reported with the same count and size as supply.
                strOutReturnConn = strOutSupplyConn
                isAHRI410Certified = FluidInstance.IsAHRI410Certified
                isAHRICertified = FluidInstance.IsAHRICertified
            End If
        Catch ex As Exception
            ' Clearing the count makes Rating report that no selections exist.
            validCircuitCount = 0
            bolConfigurationError = True
            WriteToDebugLog("CalculatePRINOVIOWaterCoilRating() - EXCEPTION - " & ex.Message, True)
            WriteToDebugLog("CalculatePRINOVIOWaterCoilRating() - SOURCE - " & ex.Source, True)
            WriteToDebugLog("CalculatePRINOVIOWaterCoilRating() - STACK TRACE - " & ex.StackTrace, True)
            If ex.InnerException IsNot Nothing Then WriteToDebugLog("CalculatePRINOVIOWaterCoilRating() - INNER EXCEPTION - " & ex.InnerException.Message, True)
            CloseDebugLog(True)
        End Try
    End Sub

    Private Sub CoilAcceptanceTest()

        Dim sngMaxPD As Single
        Dim sngDesiredPD As Single

        ' CFM or SCFM is chosen here depending on whether SCFM is being calculated.
        If bolCalcSCFM = True Then
            sngDesiredPD = sngSCFM
        Else
            sngDesiredPD = sngCFM
        End If

        ' With no desired maximum drop, the limit defaults to 23. Otherwise 5% headroom is allowed
        ' over the desired maximum, e.g. 10 gives about 10.53.
        If sngDesiredMaxPD <= 0 Then
            sngMaxPD = 23
        Else
            sngMaxPD = sngDesiredMaxPD / 0.95
        End If

        ' The flags are reset on every call, so each result reflects only the latest GetQT values.
        bolTooMuchWPD = False
        bolCoilDoesDuty = True

        ' For heating, a leaving dry bulb below the target fails the duty.
        If sngDesiredLDB > 0 And sngCalcLDB < sngDesiredLDB Then
            bolCoilDoesDuty = False
        End If
        ' Capacity may be up to 3% short. A target of 100000 accepts 97000 or more.
        If sngDesiredQs > 0 And sngCalcTotalQt < (sngDesiredQs * 0.97) Then
            bolCoilDoesDuty = False
        End If
        ' Without a capacity target, the same 3% margin applies to the initial total-heat guess.
        If sngDesiredQs <= 0 And sngCalcTotalQt < (sngCalcInitialTotalHeatGuess * 0.97) Then
            bolCoilDoesDuty = False
        End If
        ' Tube-side pressure drop is tested against the limit with headroom. This flag decides
        ' whether SelectionTest must lower FPI.
        If sngTubesidePD > sngMaxPD Then
            bolTooMuchWPD = True
        End If
        ' A velocity status of 2 or higher counts as excess velocity. Lower values clear the flag.
        If FluidVelocityStatus() >= 2 Then
            bolTooMuchWV = True
        Else
            bolTooMuchWV = False
        End If

    End Sub

#End Region

#Region "Debugging Methods"

    ''' <summary>
    ''' Each entry gets a local time stamp to the ten-thousandth of a second. Encoding.GetBytes
    ''' never adds a byte-order mark, so entries are plain UTF-8 text with no per-entry marker.
    ''' </summary>
    Public Sub WriteToDebugLog(ByVal debugText As String, Optional ByVal doAddExtraLine As Boolean = False)

        If (debugFileStream IsNot Nothing) Then

            Dim data As Byte() = New UTF8Encoding(True).GetBytes(DateTime.Now.ToString("[HH:mm:ss:ffff] ") & debugText & Environment.NewLine)
            debugFileStream.Write(data, 0, data.Length)

            ' The extra empty line separates groups of entries in the log.
            If (doAddExtraLine) Then
                Dim newLineData As Byte() = New UTF8Encoding(True).GetBytes(Environment.NewLine)
                debugFileStream.Write(newLineData, 0, newLineData.Length)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Any open log is closed first, so only one stream is ever held.
    ''' </summary>
    Public Sub CreateDebugLog()
        If (debugFileStream IsNot Nothing) Then
            debugFileStream.Close()
            debugFileStream = Nothing
        End If

        ' The log goes on the user's Desktop. The UTC tick count keeps names distinct when two
        ' logs start in the same second.
        Dim info As FileInfo = New FileInfo(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) + "/PRINOVIO_HW Coil Engine Log - " + DateTime.Now.ToString("[yyyy-MM-dd HH-mm-ss]") + " - " + DateTime.UtcNow.Ticks.ToString() + ".txt")
        ' Creating a directory that already exists does nothing, so this only matters when the
        ' Desktop folder is missing.
        info.Directory.Create()
        debugFileStream = info.Create()
    End Sub

    ''' <summary>
    ''' doOpen True tries to show the closed log in the shell. Calling with no open log does
    ''' nothing.
    ''' </summary>
    Public Sub CloseDebugLog(Optional ByVal doOpen As Boolean = False)
        If (debugFileStream IsNot Nothing) Then
            ' The path is read before Close, because the field is cleared just after.
            Dim filePath As String = debugFileStream.Name
            debugFileStream.Close()
            debugFileStream = Nothing

            If (doOpen = True) Then
                ' Opens the log with the application registered for .txt files. Where there is
                ' none the log just stays on the Desktop.
                Try
                    System.Diagnostics.Process.Start(filePath)
                Catch ex As System.ComponentModel.Win32Exception
                End Try
            End If
        End If
    End Sub

#End Region

#Region "ARI/Certification Methods"

    ''' <summary>
    ''' Each Check routine adds one to intErrorNum and appends "name, " to strARIError, which starts
    ''' as "(". The result is then chosen from those errors, glycol, tube size and velocity, in the
    ''' order below.
    ''' </summary>
    Private Function ValidARIRange() As AhriCertificationLevel

        intErrorNum = 0
        strARIError = "("
        CheckFHFL()
        CheckFaceVelocity()
        CheckEDB()
        CheckTubeVelocity()
        CheckFluidTemp()
        CheckFFI()
        CheckReynoldsNumber()
        CheckSmallFHOddTubes()
        '
        'Per a 9/13/2010 email from ARI: PRINOVIO coils are not currently eligible for
        'Standard 410 testing or certification because their Circuiting algorithm does not create coils where the number of rows is
        'subdivisible by 2 if the number of tubes is odd.
        'Currently, PRINOVIO coils may have an odd number of tubes in odd-numbered rows.
        'As a result, we do not publish air-coefficient for these coils.
        '
        CheckMinimumTubeSurfaceTemp()

        ' Drops the trailing ", " and closes the list, so "(EDB, " becomes "(EDB)".
        If strARIError <> "(" Then
            strARIError = Left(strARIError, Len(strARIError) - 2) & ")"
        End If

        ' Coils taller than they are long, with at most one error, get the general out-of-range
        ' wording. Other errors get the Standard 410 Table 1 wording.
        If sngFinHeight > sngFinLength And intErrorNum <= 1 Then
            strARIError = strARIError & " falls outside the range of AHRI Certified Coils"
        ElseIf strARIError <> "(" Then
            strARIError = strARIError & " falls outside the range of Standard Rating Conditions specified in Table 1 of 'AHRI Standard 410'."
        Else
            strARIError = "-"
        End If

        ' The order of these tests matters: glycol with 1/2 tubes and no errors wins first, and
        ' its message is cleared.
        If intErrorNum = 0 AndAlso intGlycolPercentage > 0 AndAlso strTubeDia = "1/2" Then
            strARIError = ""
            strARICertMessage = ARINotCertified
            Return AhriCertificationLevel.NotCertified
        ElseIf strARIError.IndexOf("Odd tubes in Circuiting") > 0 Then
            strARIError = "Odd tubes in Circuiting"
            strARICertMessage = ARINotCertified
            Return AhriCertificationLevel.NotCertified
        ElseIf intErrorNum = 0 AndAlso bolProgramLimits = False AndAlso sngGlycolVelocity <= 8 AndAlso sngGlycolVelocity > 6 Then
            strARIError = ""
            strARICertMessage = ARINotCertified
            Return AhriCertificationLevel.NotCertified
        ElseIf intErrorNum > 0 Then
            strARICertMessage = ARICompliance
            Return AhriCertificationLevel.OutsideScope
        Else
            strARICertMessage = ARICertified
            Return AhriCertificationLevel.Certified
        End If

    End Function


    ''' <summary>
    ''' Flags coils with a fin height of 30 or less that have dropped tubes. intTubesLeft is taken
    ''' from column 7 of the chosen sngSerp row.
    ''' </summary>
    Private Sub CheckSmallFHOddTubes()

        'Per a 11/07/2008 email from ARI: We do not have any testing or ratings for Hot Water or Specified Fluid coils
        'that have face heights of 30” and below that have odd tubes numbers.
        If sngFinHeight <= 30 And intTubesLeft <> 0 Then
            intErrorNum = intErrorNum + 1
            strARIError = strARIError & "Odd tubes in Circuiting, "
        End If

    End Sub


    ''' <summary>
    ''' The lower entering dry bulb limit is -20 with any glycol and 0 without it, and the upper
    ''' limit is 100. An EDB of -10 passes with glycol and fails without it.
    ''' </summary>
    Private Sub CheckEDB()
        Dim sngDBLimit As Single
        Select Case intGlycolPercentage
            Case Is > 0
                sngDBLimit = -20
            Case Else
                sngDBLimit = 0
        End Select

        If sngEDB < sngDBLimit Or sngEDB > 100 Then intErrorNum = intErrorNum + 1 : strARIError = strARIError & "EDB, "

    End Sub

#End Region

End Class
