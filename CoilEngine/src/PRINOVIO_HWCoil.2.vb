' Sizes water or glycol coil circuiting. For each candidate serpentine arrangement,
' CalcGoodCircuits either searches for the flow rate that brings the leaving liquid temperature to
' EWT minus the water temperature drop, or it takes the given flow. It then keeps the arrangements
' whose fluid velocity status passes. Every trial flow goes through DetermineConnections, which
' sets connection size, count and material in class fields, before GetLeavingLiquidTemp is called
' with bolChangedFlag set. Accepted arrangements are packed into sngSerp, whose filled rows set
' intGoodCircuits, and all string comparisons ignore case because of Option Compare Text.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System
Imports System.Random
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic

Partial Public Class PRINOVIO_HWCoil
    ' COIL INPUT VARIABLES

    'integers


    'singles


    'strings

    'arrays

    'HHW


    Private Const cstMinFldVel As Double = 2.5



    ''' <summary>
    ''' Returns True after scanning all physical circuits and False when a trial GPM goes negative.
    ''' A configuration error exits early and leaves the default False. Results reach the caller
    ''' through sngSerp, intGoodCircuits and the coil fields, not through the return value.
    ''' </summary>
    Private Function CalcGoodCircuits() As Boolean
        Dim sngDecisionPoint1GPM As Single
        Dim sngDecisionPoint1LWT As Single
        Dim sngDecisionPoint2GPM As Single
        Dim sngDecisionPoint2LWT As Single
        Dim intGoodCircuitCount As Short
        Dim intConnectionLoop As Short
        Dim intCircuitLooper As Short
        Dim intSerpLooper As Short
        Dim iter As Short
        Dim sngMyCFM As Single
        Dim sngMyGPMperCoil As Single
        Const nMaxIter As Short = 2000
        Dim sngMyInitialTotalHeatGuess As Single
        Dim sngPrevLWT_EWT_Min_WaterDT As Single
        Dim MySpecificHeat As Double
        Dim MyGravity As Double
        Dim MyDensity As Double
        Dim Viscosity As Double
        Dim ReynoldsNumber As Double

        Dim ElectronicCatalogTable(,) As Single
        ' Local copy of the 20 by 7 circuit table; rows and columns are used from 1, so index 0 in
        ' both dimensions stays unused.
        ReDim ElectronicCatalogTable(20, 7)

        'CALCULATE INITIAL GPM ESTIMATE FOR FULL COIL
        SetSCFM()
        Select Case bolCalcSCFM
            Case True
                sngMyCFM = sngSCFM
            Case Else
                sngMyCFM = sngCFM
        End Select

        'DETERMINE IF GOOD CIRCUITS EXIST
        For intCircuitLooper = 1 To 20
            For intSerpLooper = 1 To 7
                ElectronicCatalogTable(intCircuitLooper, intSerpLooper) = clsPhysConfig.GetMySerp(intCircuitLooper, intSerpLooper)
            Next
        Next

        'set size of sngSerp
        ReDim sngSerp(20, 7)


        intConnectionLoop = 20
        Dim sngApproximatLWT As Double
        ' With intConnectionLoop fixed at 20, fluid properties are taken at EWT minus 10 as a
        ' first estimate, and the same 20 is the assumed temperature drop in the starting GPM
        ' below.
        sngApproximatLWT = (sngEWT - (intConnectionLoop / 2))
        intGoodCircuitCount = 0


        For intCircuitLooper = 1 To intGoodPhysicalCircuits
            sngCircuitRatio = ElectronicCatalogTable(intCircuitLooper, 1)
            intNumberOfCircuits = ElectronicCatalogTable(intCircuitLooper, 3)
            intTubesLeft = ElectronicCatalogTable(intCircuitLooper, 7)
            If bolCalcGPM = True Then
                If bolRatingMode = True Then

                    ' Adding and subtracting EDB leaves the target equal to EWT, so a missing
                    ' leaving air temperature defaults to the entering liquid temperature.
                    If sngDesiredLDB <= 0 Then sngDesiredLDB = sngEDB + (sngEWT - sngEDB)

                    sngCalcInitialTotalHeatGuess = 1.085 * sngMyCFM * (sngDesiredLDB - sngEDB)
                Else
                    ' Without a requested capacity, the heat load comes from airflow times the
                    ' absolute air temperature difference times the fixed 1.085 factor; otherwise
                    ' the requested capacity is used directly.
                    Select Case sngDesiredQs
                        Case Is <= 0
                            sngCalcInitialTotalHeatGuess = CDbl(Math.Abs(sngEDB - sngDesiredLDB) * sngMyCFM * 1.085)
                        Case Else
                            sngCalcInitialTotalHeatGuess = sngDesiredQs
                    End Select
                End If

                'new formula for gpm, this is the one for the t0gpm
                MySpecificHeat = GlycolSpecificHeat(sngApproximatLWT)
                MyGravity = GlycolSpecificGravity(sngApproximatLWT) / 62.4
                Viscosity = GlycolViscosity(sngApproximatLWT)
                ReynoldsNumber = Viscosity / (224500 * MyGravity)
                MyDensity = 62.361111111111114 * MyGravity

                ' Turns the heat estimate into a starting GPM over the assumed drop of 20; from
                ' here on this variable holds a flow rate, not heat.
                sngMyInitialTotalHeatGuess = sngCalcInitialTotalHeatGuess / (MyDensity * 0.1337 * 60 * MySpecificHeat * intConnectionLoop)

                sngMyGPMperCoil = sngMyInitialTotalHeatGuess / intNumberOfBanks   ' this value is passed to the DetermineConnections
                DetermineConnections(sngMyGPMperCoil)

                ' ********************   now get in to the numerical analysis and initialize the function *********************

                Dim sngFunctionGPMSwing As Short ' This is the function GPM swing NOT the GPM used to calculate the coil
                ' Sets the gap between the two starting flow points: a start below 10 gets a step
                ' of 1, anything larger a step of 5, so a start of 8 gives trial points 8 and 9.
                Select Case sngMyInitialTotalHeatGuess
                    Case Is < 10
                        sngFunctionGPMSwing = 1
                    Case Else
                        sngFunctionGPMSwing = 5
                End Select


                ' Iteration 0 rates the coil at two starting flows. Later iterations ask
                ' NewtonRaphsonInterate for a new flow from the two latest points, then shift the
                ' window so point 1 becomes the old point 2. There are up to 2001 passes, and
                ' without convergence the last trial flow stays in sngGPM.
                For iter = 0 To nMaxIter
                    If iter = 0 Then
                        sngDecisionPoint1GPM = sngMyInitialTotalHeatGuess

                        sngMyGPMperCoil = sngDecisionPoint1GPM / intNumberOfBanks
                        DetermineConnections(sngMyGPMperCoil)
                        sngGPM = sngDecisionPoint1GPM

                        ' A negative flow ends the whole search with False, not just this circuit.
                        If sngGPM < 0 Then

                            CalcGoodCircuits = False


                            Exit Function
                        End If

                        bolChangedFlag = True
                        sngDecisionPoint1LWT = GetLeavingLiquidTemp()
                        If bolConfigurationError = True Then Exit Function

                        sngDecisionPoint2GPM = sngDecisionPoint1GPM + sngFunctionGPMSwing

                        sngMyGPMperCoil = sngDecisionPoint2GPM / intNumberOfBanks
                        DetermineConnections(sngMyGPMperCoil)

                        sngGPM = (sngDecisionPoint2GPM)
                        If sngGPM < 0 Then
                            CalcGoodCircuits = False
                            Exit Function
                        End If

                        bolChangedFlag = True
                        sngDecisionPoint2LWT = GetLeavingLiquidTemp()


                    Else

                        ' below is new numerical method
                        sngMyGPMperCoil = sngEWT - sngWaterDT
                        sngMyInitialTotalHeatGuess = NewtonRaphsonInterate(sngDecisionPoint1GPM, sngDecisionPoint1LWT, sngDecisionPoint2GPM, sngDecisionPoint2LWT, sngMyGPMperCoil)

                        sngDecisionPoint1GPM = sngDecisionPoint2GPM
                        sngDecisionPoint1LWT = sngDecisionPoint2LWT
                        sngDecisionPoint2GPM = sngMyInitialTotalHeatGuess

                        sngMyGPMperCoil = (sngDecisionPoint2GPM) / intNumberOfBanks
                        DetermineConnections(sngMyGPMperCoil)

                        sngGPM = sngDecisionPoint2GPM
                        If sngGPM < 0 Then
                            CalcGoodCircuits = False
                            Exit Function
                        End If

                        bolChangedFlag = True
                        sngDecisionPoint2LWT = GetLeavingLiquidTemp()

                        sngPrevLWT_EWT_Min_WaterDT = sngEWT - sngWaterDT

                        ' Relative convergence on leaving temperature: an LWT of 140.00 against a
                        ' target of 140.05 gives 0.05 / 140 ≈ 0.00036, which is below 0.0005, so
                        ' the search stops.
                        If Math.Abs(sngDecisionPoint2LWT - sngPrevLWT_EWT_Min_WaterDT) / sngDecisionPoint2LWT < 0.0005 Then Exit For
                    End If
                Next

            Else   'NOT CALCULATING GPM, DETERMINE CIRCUIT CONNECTIONS
                bolChangedFlag = True
                ' With a given flow, connections and leaving temperature are computed once, with
                ' no search.
                sngMyGPMperCoil = sngGPM / intNumberOfBanks
                DetermineConnections(sngMyGPMperCoil)
                sngLWT = GetLeavingLiquidTemp()
                If bolConfigurationError = True Then
                    Exit Function
                End If
            End If

            ' FluidVelocityStatus reads the state left by the last rating, so the stored flow,
            ' velocity and tube-side pressure drop all belong to that final trial.
            If FluidVelocityStatus() < 2 Then
                intGoodCircuitCount = intGoodCircuitCount + 1
                'first index is number of good circuits
                sngSerp(intGoodCircuitCount, 1) = ElectronicCatalogTable(intCircuitLooper, 1)   '   serpentine description 1,2,3,4,5,6, or 7.
                sngSerp(intGoodCircuitCount, 2) = ElectronicCatalogTable(intCircuitLooper, 2)   '   table interger x value
                sngSerp(intGoodCircuitCount, 3) = ElectronicCatalogTable(intCircuitLooper, 3)   '   number of circuits for a given serpentine
                ' Stored as flow per bank, matching what was passed to DetermineConnections.
                sngSerp(intGoodCircuitCount, 4) = (sngGPM / intNumberOfBanks)
                sngSerp(intGoodCircuitCount, 5) = sngGlycolVelocity
                sngSerp(intGoodCircuitCount, 6) = sngTubesidePD
                sngSerp(intGoodCircuitCount, 7) = ElectronicCatalogTable(intCircuitLooper, 7)
            End If
        Next

        ' Counts filled rows by stopping at the first with no serpentine value; if all 20 are
        ' filled, the loop ends with the counter at 21, giving 20.
        For intCircuitLooper = 1 To 20
            If sngSerp(intCircuitLooper, 1) <= 0 Then Exit For
        Next

        intGoodCircuits = intCircuitLooper - 1

        CalcGoodCircuits = True

    End Function

    '  the forumulas were obtained as an excel spread sheet.  This is mostly the serp for serp calc
    Private Sub DetermineConnections(ByRef sngMyGPMperCoil As Single)
        ' Automatic sizing asks the physical configuration for size and count from the per-coil
        ' flow and tube diameter. A single-circuit coil gets one 0.5 connection in either mode,
        ' and manual mode flags that override.
        If strConnectSizingMethod = "Automatic" Then
            If intNumberOfCircuits = 1 Then
                sngConnectSize = 0.5
                intNumConnections = 1
            Else
                clsPhysConfig.GPM = sngMyGPMperCoil
                clsPhysConfig.TubeDiam = strTubeDia
                clsPhysConfig.GetConnectionBasedOnGPM()
                sngConnectSize = clsPhysConfig.ConnSize
                intNumConnections = clsPhysConfig.ConnQty

                ' For circuit ratios above 1, the connection size has a floor: 2.5 for 5/8 tubes
                ' (the value of cstMinFldVel) and 2 for 1/2 tubes. A 5/8 tube coil with ratio 2
                ' that is returned size 2 is raised to 2.5 and flagged as changed.
                If strTubeDia = "5/8" And sngCircuitRatio > 1 And sngConnectSize < cstMinFldVel Then
                    sngConnectSize = 2.5
                    bolConnectSizingMethodChanged = True
                End If

                If strTubeDia = "1/2" And sngCircuitRatio > 1 And sngConnectSize < 2 Then
                    sngConnectSize = 2
                    bolConnectSizingMethodChanged = True
                End If
            End If
        Else
            sngConnectSize = sngGivenConnectSize
            intNumConnections = intGivenNumConnections

            'CHECK FOR 1 CIRCUIT
            If intNumberOfCircuits = 1 Then
                sngConnectSize = 0.5
                intNumConnections = 1
                bolConnectSizingMethodChanged = True
            End If
        End If

        ' The material depends only on whether the final size is 0.5.
        If sngConnectSize = 0.5 Then
            strConnMaterialType = "MPT / Cooper"
        Else
            strConnMaterialType = "MPT / Red Brass"
        End If
    End Sub

    'write function for input connection type of x and quanty of number
    Private Function ConvertConnectionSizeAndQtyToOutput(ByVal prinovioConnNum As String, ByVal prinovioConnSize As String) As String
        ' Maps a connection size string to its output label, prefixed by the quantity in
        ' parentheses; quantity "3" with size "7/8" gives (3) 3/4 followed by an inch mark. Any
        ' size not listed returns an empty string. The doubled quote in each literal writes one
        ' inch mark.
        Dim strConnectionSize As String
        strConnectionSize = ""
        Select Case prinovioConnSize
            Case "1/2"
                strConnectionSize = "(" & prinovioConnNum & ") 1/2"""
            Case "7/8"
                strConnectionSize = "(" & prinovioConnNum & ") 3/4"""
            Case "1 1/8"
                strConnectionSize = "(" & prinovioConnNum & ") 1"""
            Case "1 3/8"
                strConnectionSize = "(" & prinovioConnNum & ") 1-1/4"""
            Case "1 5/8"
                strConnectionSize = "(" & prinovioConnNum & ") 1-1/2"""
            Case "2 1/8"
                strConnectionSize = "(" & prinovioConnNum & ") 2"""
            Case "2 5/8"
                strConnectionSize = "(" & prinovioConnNum & ") 2-1/2"""
            Case "3 1/8"
                strConnectionSize = "(" & prinovioConnNum & ") 3"""
            Case "4 1/8"
                strConnectionSize = "(" & prinovioConnNum & ") 4"""
        End Select

        Return strConnectionSize
    End Function

    ' Function written to interpolate the reynolds number to get the glycol multiplier
    Private Function GetGlycolMultiplier(ByVal reynoldsNumber As Integer) As Double

        ' Piecewise fit on the integer Reynolds number: 1 below 665, a rising log curve to 1998, a
        ' falling log curve to 8103, and 0.99 beyond that. At 665 the rising curve gives about
        ' 1.00, and at 1998 both curves give about 1.20. An input of 1000 gives 0.181818 × ln 1000
        ' − 0.181818 ≈ 1.074.
        If reynoldsNumber < 665 Then
            GetGlycolMultiplier = 1
        ElseIf reynoldsNumber < 1998 Then
            GetGlycolMultiplier = 0.181818 * System.Math.Log(reynoldsNumber) - 0.181818
        ElseIf reynoldsNumber < 8103 Then
            GetGlycolMultiplier = -0.15 * System.Math.Log(reynoldsNumber) + 2.34
        Else
            GetGlycolMultiplier = 0.99
        End If

    End Function

End Class
