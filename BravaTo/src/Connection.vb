Option Strict Off
Option Explicit On

Module Connection

    Public Function ConnSize(ByRef colConnList As Collection, ByRef colConnListFPM As Collection, ByRef colConnListDelT As Collection, ByRef colConnListDelP As Collection, ByRef theFluid As clsNISTFluid, _
                             ByVal strTubeType As String, ByVal dblW As Double, _
                             ByVal intPhase As Integer, _
                             ByVal dblT As Double, ByVal dblP As Double, _
                             ByVal dblRho As Double, ByVal dblMu As Double, _
                             ByVal dblMaxFPM As Double, Optional ByVal dblMaxDelT As Double = 9999, Optional ByVal dblMinFPM As Double = 0) As Boolean


        ' Given a Mass Flow Rate (lb/hr), Temperature (F), Pressure (PSI), and Density (lb/ft3), 
        '   and Maximum Allowed Feet per Minute,
        'This function sizes a multi-connection if necessary and/or returns N (number of connections),
        'OD (Outside Diameter), and DelT (max temperature difference across this circuiting)
        '   as a function call or in each array of Connection Lists in Module Connnection.
        ' Accessory Function: RefDeltaP

        Dim intCircuits As Integer, dblSatTemp As Double, blnSatFound As Boolean
        Dim dblOD As Double, dblFPM As Double, dblDelP As Double, dblDelT As Double, dblActTemp As Double
        Dim intCircCount As Integer, strMaxConnection As String, dblMaxConnFPM As Double, dblMaxConnDelP As Double, dblMaxConnDelT As Double
        Dim strCircName As String
        Dim strArrName(10) As String, dblArrFPM(10) As Double, dblArrDelT(10) As Double, dblArrDelP(10) As Double
        Dim strKey As String

        strMaxConnection = "None" : dblMaxConnFPM = 0 : dblMaxConnDelP = 0 : dblMaxConnDelT = 0
        blnSatFound = False   'Init Saturation found Logical

        Try
            If intPhase = 2 Then
                dblSatTemp = theFluid.VaporSatTemperature(dblP)
            Else
                dblSatTemp = theFluid.LiquidSatTemperature(dblP)
            End If

            'Initialize Array Elements to empty
            For intCircuits = 0 To 10
                strArrName(intCircuits) = ""
            Next intCircuits

            'Next loop uses Header ID to size a suitable Connection
            intCircCount = 1 : dblOD = 0 : strCircName = ""
            intCircuits = 1
            dblOD = FinTubeCalcs.GetHeaderID(1, strTubeType, intCircuits, strCircName)
            ' GetHeaderID returning 0 ends the list of sizes.
            Do While dblOD <> 0
                'Calculate FPM and DelP thru Header/Connection
                dblFPM = RefFPM(dblOD, dblW, dblRho)
                dblDelP = RefDeltaP(dblOD, dblW, dblRho, dblMu)

                'Proceed if DelP Doesn't exceed max allowable (P)
                If dblP - dblDelP > 0 Then

                    'Find out if CircDelT beats dblMaxDelT
                    If intPhase = 2 Then
                        dblActTemp = theFluid.VaporSatTemperature(dblP - dblDelP)
                    Else
                        dblActTemp = theFluid.LiquidSatTemperature(dblP - dblDelP)
                    End If
                    ' This is the saturation temperature drop from inlet to outlet pressure.
                    dblDelT = dblSatTemp - dblActTemp

                    'Save Info if first time through
                    If strMaxConnection = "None" Then
                        ' Init MaxConnection Properties
                        strMaxConnection = Trim(strCircName)
                        dblMaxConnFPM = dblFPM
                        dblMaxConnDelT = dblDelT
                        dblMaxConnDelP = dblDelP
                    End If

                    'Proceed if FPM is between Max and Min FPM
                    'FPM Too Small
                    If dblFPM > dblMinFPM Then
                        'FPM Too Big go to next
                        If dblFPM >= dblMaxFPM Then
                            'Go on to next Circuit
                        ElseIf dblDelT < dblMaxDelT Then 'Correct FPM, Pick Highest Circuit 1st run through this loop since DelT is greater
                            ' Slot 0 is overwritten by every size that meets both limits, so it
                            ' ends up holding the last such size in GetHeaderID order. That size
                            ' is also stored in its own slot below.
                            strArrName(0) = Trim(strCircName)
                            dblArrFPM(0) = dblFPM
                            dblArrDelT(0) = dblDelT
                            dblArrDelP(0) = dblDelP
                            blnSatFound = True
                            strArrName(intCircCount) = Trim(strCircName)
                            dblArrFPM(intCircCount) = dblFPM
                            dblArrDelT(intCircCount) = dblDelT
                            dblArrDelP(intCircCount) = dblDelP
                            intCircCount = intCircCount + 1
                            ' Slots 1 to 10 take one size each. Stopping here keeps the index
                            ' inside the 0 to 10 arrays.
                            If intCircCount > 10 Then
                                Exit Do
                            End If
                        Else
                            ' Sizes within the velocity limits but with too much temperature loss
                            ' are still listed. They only reach the output when at least one size
                            ' met the DelT limit.
                            strArrName(intCircCount) = Trim(strCircName)
                            dblArrFPM(intCircCount) = dblFPM
                            dblArrDelT(intCircCount) = dblDelT
                            dblArrDelP(intCircCount) = dblDelP
                            intCircCount = intCircCount + 1
                            If intCircCount > 10 Then
                                Exit Do
                            End If
                        End If
                    Else
                        'This hdr size results in too little FPM
                        'Save values incase FPM remains too little
                        strMaxConnection = Trim(strCircName)
                        dblMaxConnFPM = dblFPM
                        dblMaxConnDelT = dblDelT
                        dblMaxConnDelP = dblDelP
                    End If
                End If

                intCircuits = intCircuits + 1
                dblOD = FinTubeCalcs.GetHeaderID(1, strTubeType, intCircuits, strCircName)
            Loop
            ' The lists are only cleared once the loop has finished without error.
            colConnList.Clear() : colConnListFPM.Clear()
            colConnListDelT.Clear() : colConnListDelP.Clear()

            'Fill Connection Lists
            If blnSatFound Then
                For intCircuits = 0 To intCircCount - 1
                    ' Str puts a leading space on non-negative numbers. The four lists share the
                    ' keys "0", "1" and so on, so entries line up by key.
                    strKey = Trim(Str(intCircuits))
                    colConnList.Add(strArrName(intCircuits), strKey)
                    colConnListFPM.Add(dblArrFPM(intCircuits), strKey)
                    colConnListDelT.Add(dblArrDelT(intCircuits), strKey)
                    colConnListDelP.Add(dblArrDelP(intCircuits), strKey)
                Next intCircuits
            Else
                strKey = "0"
                colConnList.Add(strMaxConnection, strKey)
                colConnListFPM.Add(dblMaxConnFPM, strKey)
                colConnListDelT.Add(dblMaxConnDelT, strKey)
                colConnListDelP.Add(dblMaxConnDelP, strKey)
            End If
        Catch ex As Exception
            Throw
        End Try

        ConnSize = blnSatFound
    End Function

    Private Function RefDeltaP(ByVal d As Double, ByVal W As Double, ByVal rho As Double, ByVal mu As Double) As Double

        ' refrigerant side Pressure Loss (psi) for SuperHeated Vapor
        Dim L As Double
        Dim dp As Double

        ' A fixed length of 50 is used for every size.
        L = 50

        If rho * mu * d = 0 Then
            dp = 0
        Else
            ' The loss grows as W^1.75 and mu^0.25 and falls as d^4.75. Doubling W multiplies it
            ' by about 3.36, and halving d multiplies it by about 26.9.
            dp = 0.00000053764 * L * W ^ 1.75 / (rho * mu ^ -0.25 * d ^ 4.75)
        End If

        RefDeltaP = dp

    End Function
    Public Function RefFPM(ByVal d As Double, ByVal W As Double, ByVal rho As Double) As Double
        Dim v As Double

        ' A zero density or diameter gives 0, which fails the dblMinFPM check whenever that limit
        ' is 0 or more.
        If rho * d = 0 Then
            v = 0
        Else
            ' For example, W=600, rho=1, d=1 gives 9.6*600/3.14159, about 1833.5.
            v = 9.6 * W / (3.14159 * rho * d ^ 2)
        End If

        RefFPM = v
    End Function
End Module
