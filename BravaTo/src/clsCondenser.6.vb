' Sizes or rates a condenser coil by trying rows, fins per inch and circuit counts, calling
' Condenser.RateCondenser for each candidate and keeping the results in the class's output
' collections. DoSelection drives the search. SaveOutputs writes the current fields into result
' slot "1" (capacity met, or a fixed coil rated) or slot "2" (the best candidate short of
' capacity), and CopyCol fills the matching connection collections for that slot. In modes "S" and
' "C", AddError queues messages tagged "?:" and the next SaveOutputs re-tags them with that slot's
' number, so messages belong to whichever slot is saved after them. GetSCFM corrects entered
' airflow, and the two Collect routines fill option lists from the fin tube tables.
Option Strict Off
Option Explicit On

Partial Public Class clsCondenser

    ''' <summary>
    ''' Returns 0 on success. It returns 9 when mode "C" has no Wr, THR or load percent, and 10 or
    ''' any code above 20000 straight from RateCondenser. It returns the last RateCondenser code
    ''' when the final circuit search found no usable circuit count, and 1 from the error handler.
    ''' Results are left in the m-prefixed fields and in slots "1" and "2".
    ''' </summary>
    Private Function DoSelection() As Integer
        'brings in a collection of rows to try
        'and a count of the number of rows to
        'try in the collection.  The code finds
        'the first rows count that will carry
        'the required capacity.  It returns the
        'rows count and the Qcoil.
        'When it runs into a problem the function
        'is terminated and an error number returned
        'as the function value.

        Dim HGConnList As New Collection
        ' RateCondenser fills these connection collections on each call, and CopyCol copies them
        ' into slot 1 or 2. They are reused for every candidate, so each copy holds whatever the
        ' latest rating call left in them.
        Dim LLConnList As New Collection
        Dim DLConnList As New Collection
        Dim HGConnFPM As New Collection
        Dim LLConnFPM As New Collection
        Dim DLConnFPM As New Collection
        Dim HGConnDelT As New Collection
        Dim LLConnDelT As New Collection
        Dim DLConnDelT As New Collection
        Dim HGConnDelP As New Collection
        Dim LLConnDelP As New Collection
        Dim DLConnDelP As New Collection

        Dim dblMaxRefPd As Double = mdblMaxRefPd

        Dim lngRows As Integer
        Dim lngFPI As Integer
        Dim iFlowType As Integer
        Dim SameEndConns As Integer

        Dim capacity As Double
        Dim LDBcapacity As Double

        Dim blnItWorks As Boolean
        Dim blnExit As Boolean
        ' Set only in mode "C" when rows, FPI and circuits are all given. The search then rates
        ' that one geometry instead of sizing.
        Dim Guess As Boolean = False

        Dim lngTemp As Integer
        Dim dblMinFPI As Double
        Dim dblMaxFPI As Double
        Dim dblQcoil As Double

        Dim iVal As Integer
        Dim iCalcs As Integer
        Dim iLastCircType As Integer
        Dim iNumCircuits As Long
        Dim LoopCount As Integer
        Dim ncirc As Integer

        Dim LargestQcoil As Double
        Dim LargestNumCircs As Integer

        Dim dblLDB As Double
        Dim APD As Double
        Dim delpcd As Double
        Dim dblQcds As Double
        Dim dblrQdsQcds As Double
        Dim dblTrq20 As Double
        Dim dblPrq20 As Double
        Dim dblGlide As Double
        Dim dblNtsc As Double
        Dim dblQsub As Double
        Dim dblNcsc As Double
        Dim delpsc As Double
        Dim dblTrq10 As Double
        Dim dblPrq10 As Double
        Dim dblDelPrCoil As Double
        Dim Tscout As Double
        Dim Vtrv30 As Double
        Dim Vtq20 As Double
        Dim Vtrsc15 As Double
        Dim Mflux As Double
        Dim MScFlux As Double
        Dim dblFrcond As Double
        Dim dblRTLDS As Double
        Dim dblWr As Double

        Dim dblErrCoilVolume As Double
        Dim dblErrcoilRFCharge As Double
        Dim dblErrtotalrfcharge As Double
        Dim dblErrFloodCharge As Double

        Dim lngEntFace As Integer
        Dim sngTemp As Double

        Dim Hcd1 As Double
        Dim Hl1 As Double
        Dim Hv1 As Double
        Dim hs As Double
        Dim Tc1 As Double
        Dim Tv1 As Double

        On Error GoTo ErrHandler

        ClearOutCollections()

        capacity = mdblTargetCapacity
        LDBcapacity = mdblTargetLDB

        ' With no target capacity, the capacity comes from the target leaving dry bulb. For
        ' example, LDB 100, EDB 90 and SCFM 1000 give 10 × 1000 × 1.0935 = 10935.
        If capacity = 0 Then capacity = (LDBcapacity - mdblEDB) * (mdblSCFM * 4.5 * 0.243)

        If mblnSameEndConn = True Then
            SameEndConns = 1
        Else
            SameEndConns = 0
        End If

        ' Math.Log(1, 2) is 0, so lngTemp is always 1 and both FPI limits come from entry 1 of the
        ' limit tables before FinTubeCalcs adjusts them.
        lngTemp = CInt(Math.Log(1, 2) + 1)
        dblMinFPI = Globals_Calcs.LMT_MinFPI(lngTemp)
        dblMaxFPI = Globals_Calcs.LMT_MaxFPI(lngTemp)
        dblMinFPI = FinTubeCalcs.XL_minFPI(dblMinFPI)
        dblMaxFPI = FinTubeCalcs.XL_maxFPI(dblMaxFPI)
        mlngScCircuits = 0

        'initialize outputs

        mdblLDB = 0
        mdblQcoil = 0
        mdblAPD = 0
        mdblDelPrcds = 0
        mdblTrq20 = 0
        mdblGLIDEi = 0
        mdblNtsc = 0
        mdblQsub = 0
        mdblNcsc = 0
        mdblDelPrsc = 0
        mdblTrq10 = 0
        mdblRTLDS = 0

        ' The fluid is chosen by name when mintRef is 0 and a file name is given, otherwise by
        ' number. With neither, mobjNISTFluid keeps its current fluid.
        If mintRef = 0 Then
            'by name
            If Not mstrRefFileName = "" Then
                mobjNISTFluid.FluidName = mstrRefFileName
            End If
        Else
            mobjNISTFluid.FluidNumber = mintRef
        End If

        ' Mode "C" ties refrigerant flow Wr to total heat rejection THR through the enthalpy
        ' difference Tv1 - Hl1, and derives the outlet quality mdblPCQual.
        If mstrExecutionMode = "C" Then

            If (mlngRows * mlngFPI * mlngCircuits > 0) Then
                Guess = True
                'pick a temperature that is and
                'appropriate number of degrees
                'superheated.
                'determine amount of heat to be removed
                'from the coil.
                capacity = 1.09 * mdblSCFM * (mdblCondTemp - mdblEDB) * (1 - Math.Exp(-((mlngFPI * 10 * mlngRows) / mdblVf)))
                'if rating a coil then the capacity
                'is truly known so use it
                LDBcapacity = capacity / (mdblSCFM * 4.5 * 0.243) + mdblEDB
            Else
                'if calculating a coil for sub then
                'the capacity is known but the sat cond temps
                'are known so assume that the entire
                'capacity is coming out of the desuperheating
                'and no vapor is condensing in the coil
            End If
            'get conditions out of aircooled coil
            Hcd1 = mobjNISTFluid.VaporSatPressure(mdblCondTemp)
            hs = mobjNISTFluid.LiquidSatTemperature(Hcd1)
            Hl1 = mobjNISTFluid.LiquidEnthalpy(hs)
            Tc1 = mobjNISTFluid.VaporSatTemperature(Hcd1)
            Hv1 = mobjNISTFluid.VaporEnthalpy(Tc1)
            Tv1 = mobjNISTFluid.SuperheatedEnthalpy(mdblVaporTemp, Hcd1)
            ' Without Wr, THR or the load percent must be given, and the missing one is derived
            ' from capacity. For example, capacity 50000 at 25 percent gives THR 200000, and with
            ' Tv1 − Hl1 = 100 that gives Wr = 2000.
            If mdblWr = 0 Then
                If mdblTHR + mdblTargetLoadPct = 0 Then
                    ' This return happens before any rating, with the outputs already zeroed and
                    ' only slot 1 from earlier state.
                    Return 9
                Else
                    If mdblTHR = 0 Then
                        mdblTHR = capacity / (mdblTargetLoadPct / 100)
                    End If
                    If mdblTargetLoadPct = 0 Then
                        mdblTargetLoadPct = capacity / mdblTHR * 100
                    End If
                    mdblWr = mdblTHR / (Tv1 - Hl1)
                End If
            Else
                If mdblTHR = 0 Then
                    mdblTHR = mdblWr * (Tv1 - Hl1)
                End If
                If mdblTargetLoadPct = 0 Then
                    mdblTargetLoadPct = capacity / mdblTHR * 100
                End If
            End If
            dblWr = mdblWr
            ' THR and the load percent are always recomputed from Wr, so supplied values are
            ' replaced by ones consistent with Wr.
            mdblTHR = mdblWr * (Tv1 - Hl1)
            mdblTargetLoadPct = capacity / mdblTHR * 100
            dblQcoil = capacity
            ' This is the outlet enthalpy after removing capacity from the superheated vapor. With
            ' Wr 2000 and capacity 50000 it is Tv1 − 25. PCQual then places it between saturated
            ' liquid (0) and saturated vapor (1).
            Tscout = Tv1 - capacity / dblWr
            mdblPCQual = (Tscout - Hl1) / (Hv1 - Hl1)
            If (mlngRows * mlngFPI * mlngCircuits > 0) Then
                Guess = True
            End If
            ' Zeroing the LRT target keeps iVal at 0 below, so mode "C" makes only one outer pass.
            mdblTargetLRT = 0
        Else
            'Wr is set = condensing vapor flowrate by Crane
            mdblPCQual = 0
            mdblWr = 0
        End If

        ' Slot 1 is written now so it exists even if no rating succeeds.
        SaveOutputs(1)

        LoopCount = 0
        iVal = 0
        blnExit = False
        ' The step for LoopCount is 2 with same-end connections and 1 otherwise. With no LRT
        ' target it is 0, so LoopCount stays 0 and the outer loop ends after one pass.
        If mdblTargetLRT <> 0 Then
            iVal = 2
            If Not mblnSameEndConn Then iVal = 1
        End If

        ' Each pass reserves LoopCount tubes per row for subcooling (mdblScTubes = LoopCount ×
        ' rows) and repeats the whole row search.
        Do While Not blnExit
            LoopCount = LoopCount + iVal
            sngTemp = 0
            lngRows = 0
            ' Rows are tried from 1 up to 6. sngTemp is pushed past capacity once a result is
            ' stored in slot 1, which ends the loop. In mode "C" the loop ends before a third row
            ' count.
            Do While sngTemp < capacity And lngRows < 6
                lngFPI = CInt(dblMaxFPI)
                blnItWorks = False
                lngRows = lngRows + 1
                lngEntFace = CInt(lngRows * mdblFinHeight / mdblSf)
                iFlowType = 0
                ' Row counts above 2 use flow type 1; smaller ones use 0.
                If lngRows > 2 Then
                    If mstrExecutionMode = "C" Then Exit Do
                    iFlowType = 1
                End If
                iCalcs = 0
                LargestQcoil = 0
                iLastCircType = 0
                ' With Guess, the given rows, FPI and circuits are rated once. blnItWorks together
                ' with the fixed circuit count set below ends the circuit loop after that single
                ' rating.
                If Guess Then
                    lngRows = mlngRows
                    lngFPI = mlngFPI
                    blnItWorks = True
                End If
                ' Face tubes are reduced by the subcooler tubes. For example, rows 2, FinHeight 30
                ' and Sf 1.5 give 40 tubes, and LoopCount 2 removes 4, leaving 36; CInt rounds the
                ' result.
                lngEntFace = CInt(lngRows * mdblFinHeight / mdblSf - LoopCount * lngRows)
                ' The first pass rates every valid circuit count at maximum FPI and keeps the
                ' count with the largest Qcoil. Later passes keep that count and lower FPI by one
                ' each time, until capacity is missed, FPI reaches the minimum, or no rating
                ' works.
                Do While iLastCircType = 0 Or Not blnItWorks
                    'get options for circuits
                    Dim Circs(20) As Integer
                    LargestNumCircs = 0
                    ' The For loop below reads Circs(1) through Circs(iNumCircuits) as returned
                    ' here.
                    iNumCircuits = GlobalSubs.ValidCircuitOptions(lngEntFace, Circs, SameEndConns, 0)
                    If iNumCircuits > 0 Then
                        For i = 1 To iNumCircuits
                            If Guess Then
                                ncirc = mlngCircuits
                                iLastCircType = ncirc
                            Else
                                ncirc = Circs(i)
                                ' An Integer in If is true when nonzero, so once a circuit count
                                ' is chosen it is reused and each rating runs one FPI lower.
                                If iLastCircType Then
                                    ncirc = iLastCircType
                                    lngFPI = lngFPI - 1
                                End If
                            End If

                            dblQcoil = capacity
                            ' Subcooling tubes and a single subcooler circuit are set before every
                            ' rating, since RateCondenser receives these fields.
                            mdblScTubes = LoopCount * lngRows
                            mlngScCircuits = 1

                            iCalcs = Condenser.RateCondenser(mstrExecutionMode, iFlowType, mlngTubeOD, mstrFIN_TYPE, lngFPI, lngRows, mdblFinHeight, mdblFinLength, ncirc, mdblTubes, mdblDropTubes, mblnRifledTube, mblnSameEndConn, mdblFFInside, mdblFFOutside, mdblSr, mdblSf, mdblDot, mdblDit, mdblRBE, mdblRBL, mdblTubeConductivity, mdblFinThickness, mdblFinConductivity, mdblSCFM, mdblEDB, mobjNISTFluid, mdblVaporTemp, mdblCondTemp, dblMaxRefPd, mlngScCircuits, mdblScTubes, mstrConnTube, mdblHotGasHeaderLength, mdblDrainHeaderLength, mdblLiquidHeaderLength, mdblPCQual, mlngThreeWayBend, dblWr, dblQcoil, dblLDB, APD, delpcd, dblQcds, dblrQdsQcds, dblTrq20, dblPrq20, dblGlide, dblNtsc, dblQsub, dblNcsc, delpsc, dblTrq10, dblPrq10, mdblHrq10, dblDelPrCoil, dblErrcoilRFCharge, dblErrtotalrfcharge, dblErrFloodCharge, Vtrv30, Vtq20, Vtrsc15, Mflux, MScFlux, dblErrCoilVolume, dblFrcond, HGConnList, LLConnList, DLConnList, HGConnFPM, LLConnFPM, DLConnFPM, HGConnDelT, LLConnDelT, DLConnDelT, HGConnDelP, LLConnDelP, DLConnDelP)

                            ' On success the rating's results become the current fields.
                            ' SaveOutputs later reads these fields rather than the local
                            ' variables.
                            If iCalcs = 0 Then
                                mlngRows = lngRows
                                mlngFPI = lngFPI
                                mlngCircuits = ncirc
                                mdblLDB = dblLDB
                                mdblQcoil = dblQcoil
                                mdblAPD = APD
                                mdblDelPrcds = delpcd
                                mdblTrq20 = dblTrq20
                                mdblGLIDEi = dblGlide
                                mdblNtsc = dblNtsc
                                mdblQsub = dblQsub
                                mdblNcsc = dblNcsc
                                mdblDelPrsc = delpsc
                                mdblTrq10 = dblTrq10
                                mdblWr = dblWr
                                mdblCoilVolume = dblErrCoilVolume
                                mdblVtrv30 = Vtrv30
                                mdblVtq20 = Vtq20
                                mdblVtrsc15 = Vtrsc15
                                mdblMflux = Mflux
                                mdblMScFlux = MScFlux
                                mdblFrcond = dblFrcond
                                mdblRTLDS = dblRTLDS
                                mdblQcds = dblQcds
                                mdblrQdsQcds = dblrQdsQcds
                                mdblPrq10 = dblPrq10
                                mdblTrq10 = dblTrq10
                                mdblPrq20 = dblPrq20
                                mdblDelPrsc = delpsc
                                mdblDelPrCoil = dblDelPrCoil

                                mdblCoilRefCharge = dblErrcoilRFCharge
                                mdblTotalRefCharge = dblErrtotalrfcharge
                                mdblFloodRefCharge = dblErrFloodCharge
                                ' Subcooling is Trq20 − Trq10; for example, 110 and 100 give 10.
                                mdblAmtSubcooling = mdblTrq20 - mdblTrq10

                                ' These read the entry keyed "0" from the lists RateCondenser
                                ' filled. A missing key jumps to ErrHandler, which returns 1.
                                mstrHGConnSize = HGConnList("0")
                                mstrLLConnSize = LLConnList("0")

                                If dblQcoil > LargestQcoil Then
                                    LargestQcoil = dblQcoil
                                    LargestNumCircs = ncirc
                                End If
                            Else
                                ' Zeroing Trq10 makes the subcooling exit test below false after a
                                ' failed rating.
                                mdblTrq10 = 0
                                mdblCoilVolume = 0
                                ' Code 10 and codes above 20000 abort the whole selection. Codes 1
                                ' and 7 stop trying further circuit counts, and any other code
                                ' moves on to the next count.
                                If iCalcs = 10 Then
                                    Return iCalcs
                                End If
                                Select Case iCalcs
                                    Case 1, 7
                                        Exit For
                                    Case Is > 20000
                                        Return iCalcs
                                End Select
                            End If

                            System.Console.WriteLine("RateCondenser -            FlowType;Rows;fpi;ncirc,ldb;qcoil = " & iFlowType & " " & CStr(lngRows) & " " & CStr(lngFPI) & " " & GlobalSubs.RFormat(ncirc, 2) & GlobalSubs.RFormat(dblLDB, 8, 2) & GlobalSubs.RFormat(dblQcoil, 8, 0) & GlobalSubs.RFormat(dblDelPrCoil, 10, 3) & " iret=" & iCalcs)
                            ' With a fixed circuit count there is exactly one rating per pass, and
                            ' LargestQcoil takes its Qcoil whether or not that rating succeeded.
                            If iLastCircType <> 0 Then
                                LargestQcoil = dblQcoil
                                LargestNumCircs = ncirc
                                Exit For
                            End If
                        Next

                        System.Console.WriteLine("RateCondenser -    FlowType;Rows;fpi;ncirc,ldb;qcoil         = " & iFlowType & " " & CStr(lngRows) & " " & CStr(lngFPI) & " " & GlobalSubs.RFormat(ncirc, 2) & GlobalSubs.RFormat(dblLDB, 8, 2) & GlobalSubs.RFormat(dblQcoil, 8, 0) & GlobalSubs.RFormat(dblDelPrCoil, 10, 3))

                        ' This stays 0 when no rating in the first pass succeeded, which ends the
                        ' circuit loop below.
                        iLastCircType = LargestNumCircs

                        'get outputs and store them in the collections
                        If Not Guess And LargestQcoil < capacity Then
                            If iCalcs = 0 Then
                                If mcolOutQcoil.Count <= 1 Then
                                    CopyCol(mcolOutConnHGList(2), HGConnList)
                                    CopyCol(mcolOutConnLLList(2), LLConnList)
                                    CopyCol(mcolOutConnDLList(2), DLConnList)
                                    CopyCol(mcolOutConnHGFPM(2), HGConnFPM)
                                    CopyCol(mcolOutConnLLFPM(2), LLConnFPM)
                                    CopyCol(mcolOutConnDLFPM(2), DLConnFPM)
                                    CopyCol(mcolOutConnHGDelT(2), HGConnDelT)
                                    CopyCol(mcolOutConnLLDelT(2), LLConnDelT)
                                    CopyCol(mcolOutConnDLDelT(2), DLConnDelT)
                                    CopyCol(mcolOutConnHGDelP(2), HGConnDelP)
                                    CopyCol(mcolOutConnLLDelP(2), LLConnDelP)
                                    CopyCol(mcolOutConnDLDelP(2), DLConnDelP)
                                    VerifyARIOutputs(2)
                                    SaveOutputs(2)
                                ElseIf LargestQcoil > Val(mcolOutQcoil("2")) Then
                                    'as of now it's set to pick the largest Qcoil
                                    'We can use other outputs if we deem necessary
                                    'in the future
                                    CopyCol(mcolOutConnHGList(2), HGConnList)
                                    CopyCol(mcolOutConnLLList(2), LLConnList)
                                    CopyCol(mcolOutConnDLList(2), DLConnList)
                                    CopyCol(mcolOutConnHGFPM(2), HGConnFPM)
                                    CopyCol(mcolOutConnLLFPM(2), LLConnFPM)
                                    CopyCol(mcolOutConnDLFPM(2), DLConnFPM)
                                    CopyCol(mcolOutConnHGDelT(2), HGConnDelT)
                                    CopyCol(mcolOutConnLLDelT(2), LLConnDelT)
                                    CopyCol(mcolOutConnDLDelT(2), DLConnDelT)
                                    CopyCol(mcolOutConnHGDelP(2), HGConnDelP)
                                    CopyCol(mcolOutConnLLDelP(2), LLConnDelP)
                                    CopyCol(mcolOutConnDLDelP(2), DLConnDelP)
                                    VerifyARIOutputs(2)
                                    SaveOutputs(2)
                                End If
                                blnItWorks = True
                            End If
                        Else
                            ' When capacity is met, or with Guess, slot 1 is overwritten from the
                            ' fields, which hold the last successful rating. As FPI drops, slot 1
                            ' therefore tracks the latest FPI that still met capacity.
                            CopyCol(mcolOutConnHGList(1), HGConnList)
                            CopyCol(mcolOutConnLLList(1), LLConnList)
                            CopyCol(mcolOutConnDLList(1), DLConnList)
                            CopyCol(mcolOutConnHGFPM(1), HGConnFPM)
                            CopyCol(mcolOutConnLLFPM(1), LLConnFPM)
                            CopyCol(mcolOutConnDLFPM(1), DLConnFPM)
                            CopyCol(mcolOutConnHGDelT(1), HGConnDelT)
                            CopyCol(mcolOutConnLLDelT(1), LLConnDelT)
                            CopyCol(mcolOutConnDLDelT(1), DLConnDelT)
                            CopyCol(mcolOutConnHGDelP(1), HGConnDelP)
                            CopyCol(mcolOutConnLLDelP(1), LLConnDelP)
                            CopyCol(mcolOutConnDLDelP(1), DLConnDelP)
                            VerifyARIOutputs(1)
                            SaveOutputs(1)
                            sngTemp = capacity + 1 'if we've got some output then don't try anymore look for an exit
                        End If

                        'look for another course of action
                        If lngFPI = dblMinFPI Then
                            blnItWorks = True
                        End If

                        ' No success in the first pass sets -1, which ends the loop and later lets
                        ' the last rating code be returned.
                        If iLastCircType = 0 Then
                            iLastCircType = -1
                            blnItWorks = True
                        End If
                    Else
                        ' With no valid circuit option for this face tube count, this row count is
                        ' abandoned.
                        iLastCircType = -1
                        blnItWorks = True
                    End If
                Loop

                System.Console.WriteLine("RateCondenser - FlowType;Rows;fpi;ncirc,ldb;qcoil            = " & iFlowType & " " & CStr(lngRows) & " " & CStr(lngFPI) & " " & CStr(ncirc) & GlobalSubs.RFormat(dblLDB, 8, 2) & GlobalSubs.RFormat(dblQcoil, 8, 0) & GlobalSubs.RFormat(dblDelPrCoil, 10, 3))
            Loop
            'If trq10 between 0.0 and target trq run out of rows especially
            'if it iCalcs returned a 0 earlier because it came out OK!

            If LoopCount > 0 And LoopCount < lngEntFace Then
                'if we know the trq then we can expand the rows and fpis
                'otherwise we done...
                If Not mdblTrq10 = 0 And mdblTrq10 <= mdblTargetLRT Then
                    blnExit = True
                End If
            Else
                blnExit = True
            End If
        Loop

        DoSelection = 0
        ' A nonzero code is returned only when the last circuit search ended with -1 (or never
        ' ran) and the last rating failed.
        If iLastCircType <= 0 And iCalcs <> 0 Then DoSelection = iCalcs

        Exit Function

ErrHandler:
        ' Any runtime error returns 1, and the fields and slots keep whatever was set before the
        ' error.
        DoSelection = 1

    End Function

    ''' <summary>
    ''' Stores the current fields as text under key Index in every mcolOut collection, replacing any
    ''' existing entry. Str puts a leading space before non-negative numbers, so readers parse the
    ''' values with Val.
    ''' </summary>
    Private Sub SaveOutputs(ByRef Index As Integer)

        'Index is the index into the output collections

        Dim strKey As String

        Dim i As Integer
        Dim PrevIndex As String

        On Error GoTo ErrHandler

        ' For example, Str(2) is " 2", and Trim makes the key "2".
        strKey = Trim(Str(Index))
        If mstrExecutionMode = "S" Or mstrExecutionMode = "C" Then
            'delete the previous entry of this index
            PrevIndex = strKey & ":"
            ' The prefix test takes two characters, so it matches single-digit indexes such as
            ' "2:".
            If mcolALLErrors.Count > 0 Then
                If Index > 0 Then
                    'CLEAR OUT ANY PREVIOUS ERRORS FOR THIS RECORD INDEX
                    i = mcolALLErrors.Count
                    ' Walking backwards keeps Remove from shifting entries that have not been
                    ' checked yet.
                    Do While i >= 1
                        If Left(CStr(mcolALLErrors(i)), 2) = PrevIndex Then
                            mcolALLErrors.Remove(i)
                        End If
                        i = i - 1
                    Loop
                    'CLEAR OUT GENERICS FOR THE OUTPUT TABLE
                    For i = 1 To mcolALLErrors.Count
                        If Left(CStr(mcolALLErrors(i)), 1) = "?" Then
                            mcolALLErrors.Add(Item:=PrevIndex & Mid$(mcolALLErrors(i), 3)) 'just add the index and take out the ?:
                        End If
                    Next
                End If
                'CLEAR OUT THREE WAY COIL ERRORS - THERE ARE NO THREE WAY COIL ERRORS IN Coils
                i = mcolALLErrors.Count
                Do While i >= 1
                    If Left(CStr(mcolALLErrors(i)), 1) = "?" Then
                        mcolALLErrors.Remove(i)
                    End If
                    i = i - 1
                Loop
            End If
        End If


        ' Presence of the key in mcolOutRows decides for all collections. A Remove on a collection
        ' lacking the key errors, and Resume Next skips that step.
        If mcolOutRows.Contains(strKey) Then
            mcolOutRows.Remove(strKey)
            mcolOutFPI.Remove(strKey)
            mcolOutNCirc.Remove(strKey)
            mcolOutSCTubes.Remove(strKey)
            mcolOutSCCirc.Remove(strKey)
            mcolOutLDB.Remove(strKey)
            mcolOutSCFM.Remove(strKey)
            mcolOutACFM.Remove(strKey)
            mcolOutQcds.Remove(strKey)
            mcolOutrQdsQcds.Remove(strKey)
            mcolOutQcoil.Remove(strKey)
            mcolOutAPD.Remove(strKey)
            mcolOutDelPrcds.Remove(strKey)
            mcolOutPrq10.Remove(strKey)
            mcolOutTrq10.Remove(strKey)
            mcolOutPrq20.Remove(strKey)
            mcolOutDelPrsc.Remove(strKey)
            mcolOutDelPrCoil.Remove(strKey)
            mcolOutCoilVolume.Remove(strKey)
            mcolOutTrq20.Remove(strKey)
            mcolOutGLIDEi.Remove(strKey)
            mcolOutQsub.Remove(strKey)
            mcolOutWr.Remove(strKey)
            mcolOutCoilRefCharge.Remove(strKey)
            mcolOutTotalRefCharge.Remove(strKey)
            mcolOutFloodRefCharge.Remove(strKey)
            mcolOutRTLDS.Remove(strKey)
            mcolOutConnHG.Remove(strKey)
            mcolOutConnLL.Remove(strKey)
            mcolOutConnDL.Remove(strKey)

        End If

        mcolOutRows.Add(Item:=Str(mlngRows), key:=strKey)
        mcolOutFPI.Add(Item:=Str(mlngFPI), key:=strKey)
        mcolOutNCirc.Add(Item:=Str(mlngCircuits), key:=strKey)
        mcolOutSCTubes.Add(Item:=Str(mdblScTubes), key:=strKey)
        mcolOutSCCirc.Add(Item:=Str(mdblNcsc), key:=strKey)
        mcolOutLDB.Add(Item:=Str(mdblLDB), key:=strKey)
        mcolOutSCFM.Add(Item:=Str(mdblSCFM), key:=strKey)
        mcolOutACFM.Add(Item:=Str(mdblACFM), key:=strKey)
        mcolOutQcds.Add(Item:=Str(mdblQcds), key:=strKey)
        mcolOutrQdsQcds.Add(Item:=Str(mdblrQdsQcds), key:=strKey)
        mcolOutQcoil.Add(Item:=Str(mdblQcoil), key:=strKey)
        mcolOutAPD.Add(Item:=Str(mdblAPD), key:=strKey)
        mcolOutDelPrcds.Add(Item:=Str(mdblDelPrcds), key:=strKey)
        mcolOutPrq10.Add(Item:=Str(mdblPrq10), key:=strKey)
        mcolOutTrq10.Add(Item:=Str(mdblTrq10), key:=strKey)
        mcolOutPrq20.Add(Item:=Str(mdblPrq20), key:=strKey)
        mcolOutDelPrsc.Add(Item:=Str(mdblDelPrsc), key:=strKey)
        mcolOutDelPrCoil.Add(Item:=Str(mdblDelPrCoil), key:=strKey)
        mcolOutCoilVolume.Add(Item:=Str(mdblCoilVolume), key:=strKey)
        mcolOutTrq20.Add(Item:=Str(mdblTrq20), key:=strKey)
        mcolOutGLIDEi.Add(Item:=Str(mdblGLIDEi), key:=strKey)
        mcolOutQsub.Add(Item:=Str(mdblQsub), key:=strKey)
        mcolOutWr.Add(Item:=Str(mdblWr), key:=strKey)
        mcolOutCoilRefCharge.Add(Item:=Str(mdblCoilRefCharge), key:=strKey)
        mcolOutTotalRefCharge.Add(Item:=Str(mdblTotalRefCharge), key:=strKey)
        mcolOutFloodRefCharge.Add(Item:=Str(mdblFloodRefCharge), key:=strKey)
        mcolOutRTLDS.Add(Item:=Str(mdblRTLDS), key:=strKey)
        mcolOutConnLL.Add(Item:=mstrLLConnSize, key:=strKey)
        mcolOutConnDL.Add(Item:=mstrDLConnSize, key:=strKey)
        mcolOutConnHG.Add(Item:=mstrHGConnSize, key:=strKey)

        ' Records the slot saved most recently.
        mintCoilIndex = Index

        Exit Sub

ErrHandler:
        ' The failing statement is skipped and the rest still runs. For example, an Add on a key
        ' that is still present is dropped and the old value stays.
        Resume Next

    End Sub

    ''' <summary>
    ''' Builds a message and adds it to mcolALLErrors unless an identical trimmed message is already
    ''' there. Placeholders {0} to {5} are replaced by str1 to str6. Because errString is ByRef, the
    ''' caller's variable also receives the number prefix.
    ''' </summary>
    Private Sub AddError(ByRef errNo As Integer, ByRef errString As String, Optional ByVal str1 As String = "", _
                         Optional ByVal str2 As String = "", Optional ByVal str3 As String = "", Optional ByVal str4 As String = "", _
                         Optional ByVal str5 As String = "", Optional ByVal str6 As String = "")

        Dim strError As String
        Dim tempstring As String
        Dim objTemp As Object

        If Not mcolALLErrors Is Nothing Then
            tempstring = ""
            If mstrExecutionMode = "S" Or mstrExecutionMode = "C" Then
                tempstring = "?:"
            End If
            If errNo > 0 Then
                ' Format(42, "00000") gives "00042", so the message becomes "00042 - text".
                errString = Format(errNo, "00000") & " - " & errString
            End If
            strError = tempstring & errString
            strError = strError.Replace("{0}", str1)
            strError = strError.Replace("{1}", str2)
            strError = strError.Replace("{2}", str3)
            strError = strError.Replace("{3}", str4)
            strError = strError.Replace("{4}", str5)
            strError = strError.Replace("{5}", str6)
            ' The comparison includes the "?:" prefix, so a message already re-tagged with a slot
            ' number does not block a new "?:" copy.
            For Each objTemp In mcolALLErrors
                If Trim(CStr(objTemp)) = Trim(strError) Then
                    Exit Sub
                End If
            Next
            mcolALLErrors.Add(Item:=strError)
        End If

    End Sub

    ''' <summary>
    ''' "S" means the airflow is already standard. Otherwise it is scaled by 530/(460 + T), with T
    ''' defaulting to 70 when EDB is 0, and by an altitude factor. For example, 1000 at 70 and
    ''' altitude 0 stays 1000; at 100 it becomes about 946; at altitude 1000 the factor is about
    ''' 0.964.
    ''' </summary>
    Private Function GetSCFM() As Double

        If mstrCFMT = "S" Then
            GetSCFM = mdblCFM
        Else
            Dim TEMP As Double
            TEMP = mdblEDB
            If TEMP = 0 Then TEMP = 70
            GetSCFM = mdblCFM * (530 / (460 + TEMP) * (1 - 0.0000068754 * mdblALTD) ^ 5.2559)
        End If

    End Function

    ''' <summary>
    ''' Collection is a reference type, so Clear and Add change the caller's collection even though
    ''' it is passed ByVal. Keys are zero-based text, so three items get "0", "1" and "2".
    ''' </summary>
    Private Sub CopyCol(ByVal DestCollection As Collection, ByVal SourceCollection As Collection)


        Dim iCtr As Integer

        DestCollection.Clear()
        For iCtr = 1 To SourceCollection.Count
            DestCollection.Add(Item:=SourceCollection(iCtr).ToString, key:=Trim(Str(iCtr - 1)))
        Next

    End Sub

    ''' <summary>
    ''' Each entry joins the tube diameter, the character for .fin_vin, and .coil_sface and .coil_sr
    ''' in parentheses. Trim removes the leading space that Str adds.
    ''' </summary>
    Private Sub CollectValidFinSurfaces()
        '+
        ' Purpose - return a list of the possible fin surface options
        '-

        marrValidFinSurfaces.Clear()
        For idx As Integer = 0 To FinTubeCalcs.gNumFinSurfaces - 1
            With FinTubeCalcs.gFinSurfaces(idx)
                Globals_Calcs.AddToList((Str(.tube_dia) & Chr(.fin_vin) & " (" & .coil_sface & " X " & .coil_sr & ")").Trim, marrValidFinSurfaces, True)
            End With
        Next

    End Sub

    ''' <summary>
    ''' A header record matches when .CoilTypes And CoilType is nonzero and its RecordType is "H".
    ''' Each trimmed surface and material is added once.
    ''' </summary>
    Private Sub CollectValidConnectionSizes()
        '+
        ' Purpose - return a list of the possible header connection sizes
        '           that can be used with the specified coil
        '
        ' Input   -   the coil type
        '-

        marrValidConnections.Clear()
        marrValidConnectionMaterials.Clear()
        ' - extract the header connection information from the fin tube header table
        For idx As Integer = 0 To FinTubeCalcs.gNumFinTubes - 1
            With FinTubeCalcs.gFinsTubesHeaders(idx)
                If .CoilTypes And CoilType Then
                    If Trim(.RecordType) = "H" Then
                        Dim TempConn As String = Trim(.Surface)
                        Dim TempConnMat As String = Trim(.Material)
                        If Not marrValidConnections.Contains(TempConn) Then
                            Globals_Calcs.AddToList(TempConn, marrValidConnections, False)
                        End If
                        If Not marrValidConnectionMaterials.Contains(TempConnMat) Then
                            Globals_Calcs.AddToList(TempConnMat, marrValidConnectionMaterials, True)
                        End If
                    End If
                End If
            End With
        Next

    End Sub

End Class
