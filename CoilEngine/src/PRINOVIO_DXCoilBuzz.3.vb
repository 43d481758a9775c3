' Works out a coil's capacity by a secant search on total capacity. The search stops when the
' external area that GetTotalExternalArea returns for a capacity matches the coil's actual
' external area; leaving-air conditions and the air-side and tube-side pressure drops are then
' derived from that capacity. CalcGoodCircuits runs a capacity calculation for each candidate
' circuiting and keeps those that meet the load and pressure-drop limits. The methods share class
' fields. bolCapTooHigh and bolTooMuchRPD are read after each area call, dblReduceCapArea carries
' the area of the last capacity reduction, and sngTubesidePD is read once GetQT returns.
' CalculateConstantStuff runs before the first guess and the area calls.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class PRINOVIO_DXCoilBuzz
    'variables for the class shared between methods

    Private Sub GetCapacity()

        ' Used only as the Case label that tests bolCalcSCFM further down.
        Const bolYes As Boolean = True

        ''call for commonly used classes
        AirPDrop = New AirPD()
        ' Both helpers are set to Nothing at the end of the sub, so each run builds fresh ones.
        FluidPDrop = New FluidPD()

        If bolEnableDebug Then
            WriteLine(intDebugFileNum, "GetCapacity - sngCircuitRatio", String.Format("{0:0.0000}", sngCircuitRatio))
        End If

        ''calc constant stuff
        CalculateConstantStuff()
        ' On a configuration error the sub returns without writing any capacity outputs.
        If bolConfigurationError Then
            Exit Sub
        End If

        ''get first guess
        Dim sngQinit As Single
        sngQinit = GetBuzzRatingCapFirstGuess()

        'get the total external area
        sngTotalExternalArea = clsPhysConfig.A0OverAfNr * sngFaceArea * intRows

        If bolEnableDebug Then
            WriteLine(intDebugFileNum, "GetBuzzMammothCapacity - sngTotalExternalArea", String.Format("{0:0.0000}", sngTotalExternalArea))
        End If

        ' Cleared here so that only the area calls below can set them and force an early zero
        ' result.
        bolCapTooHigh = False
        bolTooMuchRPD = False
        'Find QT   'Secant Method
        'Initial Conditions
        Dim sngQt1, sngQt2 As Single
        Dim dblFi2, dblFi3, dblAO1, dblAO2, dblAO3 As Double

        dblFi2 = GetTotalExternalArea(sngQinit)
        If bolTooMuchRPD Then
            sngCalcTotalQt = 0.0!
            Exit Sub
        End If

        If bolCapTooHigh Then
            sngQinit = ReduceCapTillTotalExternalAreaOk(sngQinit)
            If bolProblemInReduceCap Then
                sngCalcTotalQt = 0.0!
                Exit Sub
            End If
            dblFi2 = dblReduceCapArea

            If bolTooMuchRPD Then
                sngCalcTotalQt = 0.0!
                Exit Sub
            End If
        End If

        dblAO2 = sngTotalExternalArea - dblFi2

        ' The second guess scales the first by one third of the relative area surplus, e.g. total
        ' 300, needed 200, Qinit 30000 gives 30000 + 100 / 600 * 30000 = 35000.
        sngQt2 = sngQinit + (sngTotalExternalArea - dblFi2) / (3 * dblFi2) * sngQinit

        dblFi3 = GetTotalExternalArea(sngQt2)
        If bolCapTooHigh Then
            sngQt2 = ReduceCapTillTotalExternalAreaOk(sngQt2)
            If bolProblemInReduceCap Then
                sngCalcTotalQt = 0.0!
                Exit Sub
            End If

            dblFi3 = dblReduceCapArea
            If bolTooMuchRPD Then
                sngCalcTotalQt = 0.0!
                Exit Sub
            End If
        End If

        dblAO3 = sngTotalExternalArea - dblFi3

        Dim intCounter As Short  'don't be in an infinite loop
        ' Converged once the area residual is within 0.05% of the total area; the 200-pass cap
        ' prevents endless looping.
        Do While (Math.Abs(dblAO3 / sngTotalExternalArea) > 0.0005 And intCounter < 200)

            sngQt1 = sngQt2
            dblAO1 = dblAO3

            ' Secant step through the previous point (sngQinit, dblFi2) and the current one
            ' (sngQt2, dblFi3). Because the residual is total minus needed area, adding residual
            ' times dQ/dFi moves toward zero residual.
            sngQt2 = sngQt2 + dblAO3 * ((sngQt2 - sngQinit) / (dblFi3 - dblFi2))
            dblFi2 = dblFi3
            ' If more area is needed than exists but the step raised capacity, it steps down 100
            ' instead; the reverse case steps up 100, and a negative capacity halves the last one.
            If (sngTotalExternalArea < dblFi3) And (sngQt2 > sngQt1) Then
                sngQt2 = sngQt1 - 100.0!
            ElseIf (sngTotalExternalArea > dblFi3 And sngQt2 < sngQt1) Then
                sngQt2 = sngQt1 + 100.0!
            ElseIf sngQt2 < 0.0! Then
                sngQt2 = sngQt1 / 2.0!
            End If

            dblFi3 = GetTotalExternalArea(sngQt2)
            'AGAIN, NEED TO LOAD RADRAW VALUES
            If bolCapTooHigh Then
                sngQt2 = ReduceCapTillTotalExternalAreaOk(sngQt2)
                If bolProblemInReduceCap Then
                    sngCalcTotalQt = 0.0!
                    Exit Sub
                End If

                dblFi3 = dblReduceCapArea
                ' When reduced capacity needs less area than the coil has, the search gives up
                ' with zero total capacity.
                If sngTotalExternalArea > dblFi3 Then
                    sngCalcTotalQt = 0.0!
                    Exit Sub
                End If
            End If

            If bolTooMuchRPD Then
                sngCalcTotalQt = 0.0!
                Exit Sub
            End If

            If bolCapTooHigh And (sngTotalExternalArea < dblFi3) Then
                sngQt2 = ReduceCapTillTotalExternalAreaOk(sngQt2)
                If bolProblemInReduceCap Then
                    sngCalcTotalQt = 0.0!
                    Exit Sub
                End If

                dblFi3 = dblReduceCapArea
                If sngTotalExternalArea > dblFi3 Then
                    sngCalcTotalQt = 0.0!
                    Exit Sub
                End If
            End If

            dblAO3 = sngTotalExternalArea - dblFi3
            dblAO2 = dblAO1
            ' Shifts the pair so the next slope uses sngQt1 and its area, now held in dblFi2.
            sngQinit = sngQt1
            intCounter = intCounter + 1
        Loop
        ' Reaching 200 passes means no convergence, so the last estimate goes to TryPlanB.
        If intCounter = 200 Then
            sngQt2 = TryPlanB(sngQt2)
        End If

        sngCalcQt = sngQt2
        sngCalcTotalQt = sngCalcQt * intNumberOfBanks

        If bolFullyDry = False Then
            sngCalcLDB = GetLDB1()
        Else
            ' When fully dry, all capacity is sensible, so the leaving dry bulb follows from Q =
            ' cp * mass flow * temperature drop.
            sngCalcLDB = sngEDB - sngCalcQt / (SpecHeat(sngBP, sngEDB, sngEWB) * sngAirMassFlow) 'effectively a BF of zero
        End If

        sngCalcQs = SpecHeat(sngBP, sngEDB, sngEWB) * sngAirMassFlow * (sngEDB - sngCalcLDB)
        sngCalcTotalQs = sngCalcQs * intNumberOfBanks

        ' Leaving enthalpy is the entering enthalpy minus the per-bank total capacity per unit air
        ' mass flow.
        sngCalcLWB = GetWB(sngBP, dblEnteringAirEnth - (sngCalcQt / sngAirMassFlow), sngCalcLDB)

        ' Clamps keep sensible capacity no larger than total and the leaving wet bulb no higher
        ' than the leaving dry bulb.
        If sngCalcTotalQs > sngCalcTotalQt Then
            sngCalcTotalQs = sngCalcTotalQt
        End If
        If sngCalcLWB > sngCalcLDB Then
            sngCalcLWB = sngCalcLDB
        End If
        'Get Air Side Pressure Drop
        With AirPDrop
            .FPI = intFPI
            .Rows = intRows
            .TubeDia = strTubeDia
            .FaceVelocity = sngStdFaceVelocity
            .WetPortion = sngWetPortion
            sngAirsidePD = .GetAirPD
        End With

        'Update Air-side PD for SCFM calculations - if applicable

        'get actual volume   'just in case we need to correct for bCalcSCFM is ON
        Dim sngvel As Single
        sngvel = CSng(Volume(sngBP, sngEDB, sngEWB))

        ' With bolCalcSCFM on, the pressure drop is scaled by actual over standard specific
        ' volume, e.g. 14.0 / 13.353531 ≈ 1.048.
        Const sngSTDMoistureVolume As Single = 13.353531
        Dim bTemp As Boolean
        bTemp = bolCalcSCFM
        Select Case bTemp
            Case bolYes
                sngAirsidePD = (sngAirsidePD * (sngvel / sngSTDMoistureVolume))
            Case Else
                sngAirsidePD = sngAirsidePD

        End Select

        'Get the Tube Side Pressure Drop
        With FluidPDrop
            .Refrate = dblRefrate
            .SpecificVolume = sngSpecificVolume
            .TubeDia = strTubeDia
            .InsideDia = clsPhysConfig.TubeID
            .TubeEnhancement = strTubeEnhancement
            .FinnedLength = sngFinLength
            .Kb = clsPhysConfig.Kb
            .NumTubesInFace = clsPhysConfig.NumberOfTubesInFace
            .Rows = intRows
            .NumberOfCircuits = intNumberOfCircuits
            sngTubesidePD = .EvapRefrigPD(strRefrigType)
        End With

        ' Clears the change flag and releases the per-run helpers so the next call starts over.
        bolChangedFlag = False
        clsRadRaw = Nothing
        AirPDrop = Nothing
        FluidPDrop = Nothing
    End Sub
    ''' <summary>
    ''' Cuts qtValue by 2.5% per pass, e.g. 40000 to 39000 to 38025, until the area call stops
    ''' flagging it too high. The last area is left in dblReduceCapArea. Because qtValue is ByRef,
    ''' the caller's variable is reduced too. Below 2000 it sets bolProblemInReduceCap and returns
    ''' the default 0.
    ''' </summary>
    Private Function ReduceCapTillTotalExternalAreaOk(ByRef qtValue As Single) As Double
        Const sngDecreaseStepFactor = 0.025
        bolProblemInReduceCap = False
        Do
            If qtValue < 2000 Then
                bolProblemInReduceCap = True
                Exit Function
            End If

            dblReduceCapArea = GetTotalExternalArea(qtValue)
            If bolCapTooHigh Then
                qtValue = qtValue - sngDecreaseStepFactor * qtValue
            End If
        Loop While (bolCapTooHigh)
        ReduceCapTillTotalExternalAreaOk = qtValue
    End Function

    Private Sub CalcGoodCircuits()
        Dim n1, n2, ctr As Short
        Dim qt As Single
        ' Working copy of the 20 by 6 serpentine table, indexed from 1; column 4 is never copied
        ' to sngSerp.
        Dim dblTempSerp(20, 6) As Single
        Dim sngPrevQt, sngMaxpdtp As Single

        sngTubesidePD = 0.0!

        For n1 = 1 To 20
            For n2 = 1 To 6
                dblTempSerp(n1, n2) = clsPhysConfig.GetMySerp(n1, n2)
            Next n2
        Next n1
        'we are looking for good or bad circuits here.
        ReDim sngSerp(20, 6)
        ctr = 0

        ' Each candidate row sets the circuit ratio and circuit count and flags a change before
        ' GetQT computes its capacity.
        For n1 = 1 To intGoodPhysicalCircuits
            sngCircuitRatio = dblTempSerp(n1, 1)
            intNumberOfCircuits = CShort(dblTempSerp(n1, 3))
            bolChangedFlag = True
            qt = GetQT()
            If bolConfigurationError Then
                Exit Sub
            End If

            sngCircuitRatio = dblTempSerp(n1, 1)
            intNumberOfCircuits = CShort(dblTempSerp(n1, 3))
            ' Load in tons per circuit of one bank, e.g. 120000 / 1 bank / 12000 / 10 circuits = 1.0.
            sngCIRLoad = qt / intNumberOfBanks / 12000.0! / intNumberOfCircuits

            ' Upper limit for the tube-side pressure drop when program limits apply.
            sngMaxpdtp = 15.0!

            ' Under program limits, a drop above 15 ends the search, while a drop below 0.25 or a
            ' load per circuit under the minimum for the tube size skips that row.
            If (sngTubesidePD > sngMaxpdtp) And bolProgramLimits Then
                Exit For
            ElseIf (sngTubesidePD < 0.25) And bolProgramLimits Then
                GoTo NextN1
            ElseIf strTubeDia = "3/8" And (sngCIRLoad < 0.25) And bolProgramLimits Then
                GoTo NextN1
            ElseIf strTubeDia = "1/2" And (sngCIRLoad < 0.5) And bolProgramLimits Then
                GoTo NextN1
            ElseIf strTubeDia = "5/8" And (sngCIRLoad < 0.75) And bolProgramLimits Then
                GoTo NextN1
            End If
            ' Without limits, or with bolReturnAllGoodCircuits, every row with positive load is
            ' appended in order. Otherwise only the highest-capacity row is kept in slot 1, and
            ' the search stops at the first drop in capacity, so it relies on capacity rising and
            ' then falling along the table order.
            If sngCIRLoad > 0.0 Then
                If Not bolProgramLimits Then
                    ctr = ctr + 1
                    sngSerp(ctr, 1) = dblTempSerp(n1, 1)
                    sngSerp(ctr, 2) = dblTempSerp(n1, 2)
                    sngSerp(ctr, 3) = dblTempSerp(n1, 3)
                    sngSerp(ctr, 5) = sngCIRLoad
                    sngSerp(ctr, 6) = sngTubesidePD
                Else 'bolProgramLimits is true
                    If bolReturnAllGoodCircuits Then
                        ctr = ctr + 1
                        sngSerp(ctr, 1) = dblTempSerp(n1, 1)
                        sngSerp(ctr, 2) = dblTempSerp(n1, 2)
                        sngSerp(ctr, 3) = dblTempSerp(n1, 3)
                        sngSerp(ctr, 5) = sngCIRLoad
                        sngSerp(ctr, 6) = sngTubesidePD
                    Else 'searching for heighest cap
                        If qt > sngPrevQt Then
                            ctr = 1
                            sngSerp(ctr, 1) = dblTempSerp(n1, 1)
                            sngSerp(ctr, 2) = dblTempSerp(n1, 2)
                            sngSerp(ctr, 3) = dblTempSerp(n1, 3)
                            sngSerp(ctr, 5) = sngCIRLoad
                            sngSerp(ctr, 6) = sngTubesidePD
                        Else  'once the cap starts to drop you are done
                            Exit For
                        End If
                    End If
                End If
                ' sngPrevQt starts at 0, so the first accepted row always counts as higher.
                sngPrevQt = qt
            End If
NextN1:
        Next n1
        ' Counts the filled rows up to the first one with no positive ratio; if all 20 are filled,
        ' n1 ends at 21 and the count is 20.
        For n1 = 1 To 20
            If sngSerp(n1, 1) <= 0.0 Then
                Exit For
            End If
        Next n1
        intGoodCircuits = n1 - 1
    End Sub
End Class
