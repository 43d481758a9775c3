' Computes coil pressure drops: water or glycol on the tube side, and refrigerant in evaporator or
' condenser tubes. Callers must set the write-only properties first, because every calculation
' reads only the private fields and nothing is validated or defaulted. GetTubesidePD multiplies a
' per-foot tube loss by EquivCircLength and adds a header or connector loss. EvapRefrigPD and
' CondRefrigPD scale a refrigerant factor by the same equivalent length. Option Compare Text makes
' every string Select Case and "=" test case-insensitive, so "rifled", "bc" or "r-22" match too.
Option Compare Text

Public Class FluidPD

    Private strTD As String
    Private strCoilType As String
    Private strTubeEnhancement As String
    Private intNumberOfTubesInFace As Short
    Private intRow As Short
    Private intNumConnections As Short
    Private intNumberOfCircuits As Short
    Private intGlycolPercentage As Short
    Private sngSpecificVolume As Single
    Private sngFL As Single
    Private sngCR As Single
    Private sngGPM As Single
    Private sngGlycolVel As Single
    Private sngConnectSize As Single
    Private sngKb As Single
    Private sngCondTemp As Single
    Private sngInsideDia As Single
    Private dblMeanGlycolTemp As Double
    Private dblRefrate As Double
    Private dblWallThickness As Double
    Private dblReynoldsNumber As Double

    ''' <summary>
    ''' Quartic coefficients in dblMeanGlycolTemp for the tube loss; GetTubesidePD applies them only
    ''' when the glycol percentage is zero. At a temperature of 0 the factor is just a, 1.325393.
    ''' </summary>
    Private Const TubeLossTemperatureCorrectionFactor_a As Double = 1.325393
    Private Const TubeLossTemperatureCorrectionFactor_b As Double = -0.007682487
    Private Const TubeLossTemperatureCorrectionFactor_c As Double = 0.00004509911
    Private Const TubeLossTemperatureCorrectionFactor_d As Double = -0.0000001361434
    Private Const TubeLossTemperatureCorrectionFactor_e As Double = 0.0000000001689011

    ''' <summary>
    ''' Matching quartic for header loss, also used only on the water path. At a temperature of 0 it
    ''' gives 1.007314.
    ''' </summary>
    Private Const HeaderLossTemperatureCorrectionFactor_a As Double = 1.007314
    Private Const HeaderLossTemperatureCorrectionFactor_b As Double = -0.0004507759
    Private Const HeaderLossTemperatureCorrectionFactor_c As Double = 0.000006611845
    Private Const HeaderLossTemperatureCorrectionFactor_d As Double = -0.00000001905895
    Private Const HeaderLossTemperatureCorrectionFactor_e As Double = 0.00000000002941387

    ''' <summary>
    ''' Evaluates the polynomial with explicit products, so MeanGlycolTemp must be set before any
    ''' water pressure drop is requested.
    ''' </summary>
    Private Function TubeLossTemperatureCorrectionFactor() As Double

        TubeLossTemperatureCorrectionFactor = TubeLossTemperatureCorrectionFactor_a + TubeLossTemperatureCorrectionFactor_b * dblMeanGlycolTemp + TubeLossTemperatureCorrectionFactor_c * dblMeanGlycolTemp * dblMeanGlycolTemp + TubeLossTemperatureCorrectionFactor_d * dblMeanGlycolTemp * dblMeanGlycolTemp * dblMeanGlycolTemp + TubeLossTemperatureCorrectionFactor_e * dblMeanGlycolTemp * dblMeanGlycolTemp * dblMeanGlycolTemp * dblMeanGlycolTemp

    End Function
    Private Function HeaderLossTemperatureCorrectionFactor() As Double

        HeaderLossTemperatureCorrectionFactor = HeaderLossTemperatureCorrectionFactor_a + HeaderLossTemperatureCorrectionFactor_b * dblMeanGlycolTemp + HeaderLossTemperatureCorrectionFactor_c * dblMeanGlycolTemp * dblMeanGlycolTemp + HeaderLossTemperatureCorrectionFactor_d * dblMeanGlycolTemp * dblMeanGlycolTemp * dblMeanGlycolTemp + HeaderLossTemperatureCorrectionFactor_e * dblMeanGlycolTemp * dblMeanGlycolTemp * dblMeanGlycolTemp * dblMeanGlycolTemp

    End Function
    ''' <summary>
    ''' Returns the ratio of the default inside diameter to the actual one, raised to 1.25. For an
    ''' OD of 0.397 with a default wall of 0.016, an actual wall of 0.016 gives 1. An actual wall of
    ''' 0.020 gives 0.365/0.357 = 1.0224, and 1.0224^1.25 ≈ 1.028, so thicker walls raise the loss.
    ''' </summary>
    Private Function CorrectionFactor(ByVal TubeOD As Double, ByVal defaultThickness As Double) As Double
        'evaluates wall thickness ratios and exponiital correction factor for press line and tube pressure drops above .397

        Dim WthicknessComParison As Double
        Dim DefaultWallThickness As Double

        WthicknessComParison = TubeOD - (dblWallThickness * 2)
        DefaultWallThickness = TubeOD - (defaultThickness * 2)

        CorrectionFactor = (DefaultWallThickness / WthicknessComParison) ^ 1.25

    End Function
    ''' <summary>
    ''' Builds a per-foot tube loss sngE, combines it with the equivalent circuit length and a
    ''' header term, and then applies a small-connection surcharge.
    ''' </summary>
    Public Function GetTubesidePD() As Double

        'calculates tubeside fluid pressure drop for coil
        Dim sngE As Double
        Dim sngCF As Double
        Dim sngLossFactor As Double
        Dim sngTotal As Double
        Dim sngCircuitRatio As Double
        Dim sngReynoldsFactor As Double
        Dim sngdiaCF As Double
            'If glycol calculate return glycol difference
            If intGlycolPercentage > 0 Then
                ' Inside diameter is the nominal OD less two walls. A tube diameter other than the
                ' three listed leaves sngdiaCF at zero.
                Select Case strTD
                    Case "3/8"
                        sngdiaCF = 0.397 - (dblWallThickness * 2)
                    Case "1/2"
                        sngdiaCF = 0.522 - (dblWallThickness * 2)
                    Case "5/8"
                        sngdiaCF = 0.647 - (dblWallThickness * 2)
                End Select

                ' Picks a friction factor from the Reynolds number: 0.3164/Re^0.25 above 1187, and
                ' 64/Re at or below it. At 1187 both give about 0.0539, so the switch is
                ' continuous. Re = 10000 gives 0.3164/10 = 0.03164.
                If dblReynoldsNumber > 1187 Then
                    sngReynoldsFactor = 0.3164 / (dblReynoldsNumber ^ 0.25)
                ElseIf dblReynoldsNumber <= 1187 Then
                    sngReynoldsFactor = 64 / dblReynoldsNumber
                End If


                ' Scales the friction factor by the velocity squared over the inside diameter
                ' computed above.
                sngE = (12 * sngReynoldsFactor * (sngGlycolVel ^ 2)) / (sngdiaCF * 64.34)

                'Calculate water
            Else

                ' Water uses an empirical V^1.75 loss for each diameter, corrected against default
                ' walls of 0.016, 0.017 and 0.020. An unlisted diameter leaves sngE at zero.
                Select Case strTD
                    Case "3/8"
                        sngE = 0.02372 * (sngGlycolVel ^ 1.75) * CorrectionFactor(0.397, 0.016)
                    Case "1/2"
                        sngE = 0.0165 * (sngGlycolVel ^ 1.75) * CorrectionFactor(0.522, 0.017)
                    Case "5/8"
                        sngE = 0.01256 * (sngGlycolVel ^ 1.75) * CorrectionFactor(0.647, 0.02)
                End Select
            End If

        ' For "BC" coils, sngE is replaced by the 5/8 water formula whatever the glycol setting or
        ' tube diameter, so the glycol friction result above is discarded here.
        If strCoilType = "BC" Then

            'Take 5/8 value for Buzz coils
            sngE = 0.01256 * (sngGlycolVel ^ 1.75) * CorrectionFactor(0.647, 0.02)

                    ' Int truncates the product, and anything below 1 is forced to 1, which gives
                    ' no header loss. For example, 0.5 × 20 tubes = 10 takes the Case Else branch.
                    ' At 4 ft/s, case 2 gives 0.015 × 18.19 ≈ 0.273, while Case Else gives 0.1614
                    ' × 13.84 + 0.4 ≈ 2.63.
                    sngCircuitRatio = Int(sngCR * intNumberOfTubesInFace)
                    If sngCircuitRatio <= 0 Then sngCircuitRatio = 1
                    Select Case sngCircuitRatio
                        Case 1
                            sngCF = 0
                        Case 2
                            sngCF = 0.015 * (sngGlycolVel ^ 2.0925)
                        Case Else
                            sngCF = 0.1614 * (sngGlycolVel ^ 1.8951) + 0.4
                    End Select

                        ' Water applies the tube and header temperature corrections. Glycol adds
                        ' the raw tube and header losses.
                        If intGlycolPercentage = 0 Then
                            sngTotal = (sngE * EquivCircLength() * TubeLossTemperatureCorrectionFactor()) + (sngCF * HeaderLossTemperatureCorrectionFactor())
                        Else
                            sngTotal = ((sngE * EquivCircLength()) + sngCF)
                        End If
        Else
            ' Other coil types take their header loss from the connection-size table instead of
            ' the circuit ratio.
            sngCF = GetBUZZHeaderAndConnectorPD()

                        ' Only the tube term is corrected here, because
                        ' GetBUZZHeaderAndConnectorPD already applies the header correction for
                        ' water itself.
                        If intGlycolPercentage = 0 Then
                            sngTotal = (sngE * EquivCircLength() * TubeLossTemperatureCorrectionFactor()) + sngCF
                        Else
                            sngTotal = ((sngE * EquivCircLength()) + sngCF)
                        End If


        End If

        ' Connections of 2 or smaller add 5% for 3/8 and 1/2 tubes. Every other diameter string,
        ' including unlisted ones, adds 10%.
        If sngConnectSize <= 2 Then

            Select Case strTD
                Case "3/8", "1/2"
                    sngTotal = sngTotal * 1.05
                Case Else
                    sngTotal = sngTotal * 1.1
            End Select

        End If

        Return sngTotal

    End Function
    ''' <summary>
    ''' Equivalent rows per circuit are rows × face tubes / circuits, rounded with Math.Round's
    ''' default round-half-to-even, so 2.5 becomes 2. For example, 4 rows × 20 tubes / 8 circuits =
    ''' 10. With a finned length of 48 and Kb of 3, that gives 0.0833 × (480 + 27) ≈ 42.2.
    ''' </summary>
    Private Function EquivCircLength() As Double
        'returns equivalent circuit length for tubes

        Dim sngEquivRows As Double

        ' The "/" operator performs floating division here, so the quotient is not truncated
        ' before rounding.
        sngEquivRows = System.Math.Round(intRow * intNumberOfTubesInFace / intNumberOfCircuits)

        EquivCircLength = 0.0833 * (sngFL * (sngEquivRows) + sngKb * (sngEquivRows - 1))

    End Function
    ''' <summary>
    ''' Looks up a header and connector loss proportional to the square of the flow per connection,
    ''' with a coefficient that falls as the connection size rises.
    ''' </summary>
    Private Function GetBUZZHeaderAndConnectorPD() As Double
        'calculates tubeside coil pressure drop for BUZZ

        Dim sngFlowPerConn As Single
        Dim sngPD As Single
        Dim sngBF As Double


        ' Any count other than exactly 1, including 0, splits the flow in half.
        If intNumConnections <> 1 Then
            sngFlowPerConn = sngGPM / 2
        Else
            sngFlowPerConn = sngGPM
        End If

        ' Water gets the header temperature correction. Glycol is left uncorrected.
        If intGlycolPercentage = 0 Then
            sngBF = HeaderLossTemperatureCorrectionFactor()
        Else
            sngBF = 1
        End If
        ' Example: 40 GPM with two connections gives 20 per connection. A 1.5 connection then
        ' gives 0.0021 × 400 = 0.84 before correction.
        If sngConnectSize <= 1.25 Then
            sngPD = 0.004 * (sngFlowPerConn ^ 2) * sngBF
        ElseIf sngConnectSize <= 1.5 Then
            sngPD = 0.0021 * (sngFlowPerConn ^ 2) * sngBF
        ElseIf sngConnectSize <= 2 Then
            sngPD = 0.00075 * (sngFlowPerConn ^ 2) * sngBF
        ElseIf sngConnectSize <= 2.5 Then
            sngPD = 0.00056 * (sngFlowPerConn ^ 2) * sngBF
        ElseIf sngConnectSize <= 3 Then
            sngPD = 0.00025 * (sngFlowPerConn ^ 2) * sngBF
        Else
            sngPD = 0.00014 * (sngFlowPerConn ^ 2) * sngBF
        End If

        ' A coil with one circuit or fewer has no header loss, whatever the flow.
        If intNumberOfCircuits <= 1 Then
            sngPD = 0
        End If

        GetBUZZHeaderAndConnectorPD = sngPD

    End Function

    ''' <summary>
    ''' Takes the refrigerant name by reference but only reads it. An unlisted name leaves the
    ''' coefficient at zero, so the result is zero.
    ''' </summary>
    Public Function EvapRefrigPD(ByRef strRefrigType As String) As Double

        'calculates DX refrig pressure drop
        'uses table look-up factors

        Dim sngTotal As Double
        Dim sngRef As Double
        Dim sngB As Double

        Select Case strRefrigType

            Case "R-12" : sngRef = 9.282 / 10000
            Case "R-22" : sngRef = 9.744 / 10000
            Case "R-134A" : sngRef = 9.098 / 10000
            Case "R-407C" : sngRef = 9.896 / 10000
            Case "R-410A" : sngRef = 10.314 / 10000

        End Select

        ' Scales with (Refrate/100)^1.75 and specific volume, and inversely with the inside
        ' diameter to the 4.75 power. A small InsideDia therefore dominates the result.
        sngB = ((dblRefrate / 100) ^ 1.75) * sngSpecificVolume / (sngInsideDia ^ 4.75)
        sngRef = sngRef * sngB

        ' Rifled tubing adds 24%, but only for 3/8 and 1/2 tubes. The 5/8 tube always gets a flat
        ' 2.5%, and any other diameter returns zero.
        Select Case strTD

            Case "3/8", "1/2"

                If strTubeEnhancement = "RIFLED" Then
                    sngRef = sngRef * 1.24
                End If

                sngTotal = sngRef * EquivCircLength()

            Case "5/8"

                sngTotal = sngRef * EquivCircLength() * 1.025

        End Select

        'returns pressure drop for fluid in pipe EQUIV CIRCUIT LENGTH ft.
        EvapRefrigPD = sngTotal

    End Function
    ''' <summary>
    ''' Works like EvapRefrigPD, with condensing coefficients and a condensing-temperature
    ''' correction. An unlisted refrigerant again yields zero.
    ''' </summary>
    Public Function CondRefrigPD(ByRef strRefrigType As String) As Double

        'calculates condenser refrig pressure drop
        'uses table look-up factors

        Dim sngTotal As Double
        Dim sngRef As Double
        Dim sngA As Double
        Dim sngC As Double      'as the PD values we are using to put together our tube PD tables we can be utilizing condensing values, need to implement a correction factor
        Dim sngD As Double      'as the PD values we are using to put together our tube PD tables we can be utilizing condensing values, need to implement a correction factor


        Select Case strRefrigType

            Case "R-12"
                sngRef = 8.148 / 10000
                sngD = 0.2
            Case "R-22"
                sngRef = 8.083 / 10000
                sngD = 0.44
            Case "R-134A"
                sngRef = 7.735 / 10000
                sngD = 0.27
            Case "R-407C"
                sngRef = 7.592 / 10000
                sngD = 0.53
            Case "R-410A"
                sngRef = 7.147 / 10000
                sngD = 0.57

        End Select

        ' The correction is 1 at 120 and grows as the condensing temperature falls. For R-22 at
        ' 100, it is 1 + 0.44 × 20/120 ≈ 1.073. Above 120 it drops below 1.
        sngC = 1 + sngD * ((120 - sngCondTemp) / 120)

        sngA = ((dblRefrate / 100) ^ 1.75) * sngSpecificVolume / (sngInsideDia ^ 4.75)
        sngRef = sngRef * sngA * sngC

        ' Applies the same tube-diameter and enhancement multipliers as the evaporator path.
        Select Case strTD

            Case "3/8", "1/2"

                If strTubeEnhancement = "RIFLED" Then
                    sngRef = sngRef * 1.24
                End If

                sngTotal = sngRef * EquivCircLength()

            Case "5/8"

                sngTotal = sngRef * EquivCircLength() * 1.025

        End Select

        'returns pressure drop for fluid in pipe EQUIV CIRCUIT LENGTH ft.
        CondRefrigPD = sngTotal

    End Function
    ''' <summary>
    ''' Returns a fixed 0.5 whatever the fields hold.
    ''' </summary>
    Public Function GetHeaderPD() As Double

        GetHeaderPD = 0.5

    End Function

    ''' <summary>
    ''' Compared with "BC" in GetTubesidePD to choose the header-loss method.
    ''' </summary>
    Public WriteOnly Property CoilType() As String
        Set(ByVal Value As String)
            strCoilType = Value
        End Set
    End Property
    ''' <summary>
    ''' Expected to be "3/8", "1/2" or "5/8". Other strings fall through every Select Case and give
    ''' zero or default results.
    ''' </summary>
    Public WriteOnly Property TubeDia() As String
        Set(ByVal Value As String)
            strTD = Value
        End Set
    End Property
    Public WriteOnly Property TubeEnhancement() As String
        Set(ByVal Value As String)
            strTubeEnhancement = Value
        End Set
    End Property
    ''' <summary>
    ''' Despite its name, this only drives the polynomial corrections applied on the water path,
    ''' where the glycol percentage is zero.
    ''' </summary>
    Public WriteOnly Property MeanGlycolTemp() As Double
        Set(ByVal Value As Double)
            dblMeanGlycolTemp = Value
        End Set
    End Property
    Public WriteOnly Property Refrate() As Double
        Set(ByVal Value As Double)
            dblRefrate = Value
        End Set
    End Property
    ''' <summary>
    ''' Multiplied by NumTubesInFace and truncated to choose the header-loss case for "BC" coils.
    ''' </summary>
    Public WriteOnly Property CircuitRatio() As Single
        Set(ByVal Value As Single)
            sngCR = Value
        End Set
    End Property
    Public WriteOnly Property FinnedLength() As Single
        Set(ByVal Value As Single)
            sngFL = Value
        End Set
    End Property
    Public WriteOnly Property Kb() As Single
        Set(ByVal Value As Single)
            sngKb = Value
        End Set
    End Property
    Public WriteOnly Property GPM() As Single
        Set(ByVal value As Single)
            sngGPM = value
        End Set
    End Property
    ''' <summary>
    ''' Used as the tube velocity in both the water and glycol formulas.
    ''' </summary>
    Public WriteOnly Property GlycolVelocity As Single
        Set(value As Single)
            sngGlycolVel = value
        End Set
    End Property
    ''' <summary>
    ''' Any value above zero selects the glycol friction calculation, and zero selects water with
    ''' temperature corrections.
    ''' </summary>
    Public WriteOnly Property GlycolPercentage As Short
        Set(ByVal value As Short)
            intGlycolPercentage = value
        End Set
    End Property
    ''' <summary>
    ''' Chooses both the BUZZ connector coefficient band and whether the 5% or 10% surcharge
    ''' applies.
    ''' </summary>
    Public WriteOnly Property ConnectSize() As Single
        Set(ByVal value As Single)
            sngConnectSize = value
        End Set
    End Property
    Public WriteOnly Property NumTubesInFace() As Short
        Set(ByVal Value As Short)
            intNumberOfTubesInFace = Value
        End Set
    End Property
    Public WriteOnly Property SpecificVolume() As Single
        Set(ByVal Value As Single)
            sngSpecificVolume = Value
        End Set
    End Property
    Public WriteOnly Property Rows() As Short
        Set(ByVal Value As Short)
            intRow = Value
        End Set
    End Property
    ''' <summary>
    ''' Only an exact value of 1 keeps the full flow on one connection.
    ''' </summary>
    Public WriteOnly Property NumConnections() As Short
        Set(ByVal Value As Short)
            intNumConnections = Value
        End Set
    End Property
    ''' <summary>
    ''' Divides the equivalent-row count, and values of 1 or less zero the BUZZ header loss.
    ''' </summary>
    Public WriteOnly Property NumberOfCircuits() As Short
        Set(ByVal value As Short)
            intNumberOfCircuits = value
        End Set
    End Property
    Public WriteOnly Property CondTemp() As Single
        Set(ByVal value As Single)
            sngCondTemp = value
        End Set
    End Property
    Public WriteOnly Property InsideDia() As Single
        Set(ByVal value As Single)
            sngInsideDia = value
        End Set
    End Property
    ''' <summary>
    ''' Used both for the glycol inside diameter and for the wall-thickness correction on water.
    ''' </summary>
    Public WriteOnly Property TubeWallThickness() As Double
        Set(ByVal value As Double)
            dblWallThickness = value
        End Set
    End Property
    ''' <summary>
    ''' Read only on the glycol path to choose and compute the friction factor.
    ''' </summary>
    Public WriteOnly Property ReynoldsNumber() As Double
        Set(ByVal value As Double)
            dblReynoldsNumber = value
        End Set
    End Property
    
End Class
