' Validates a condenser coil design and collects every problem found into mcolALLErrors, returning
' False when that collection ends up non-empty. Along the way it also computes and stores derived
' values that other members read, such as face area, face velocity, surface geometry, tube counts,
' dropped tubes and conductivities. The order matters: face area feeds the air-flow calculation,
' that velocity selects the fin surface, and surface spacing drives tube counts and circuit
' checks. Which checks run depends on mstrExecutionMode and on whether rows, FPI and circuits were
' supplied.
Partial Public Class clsCondenser

    Public Function VerifyInputs() As Boolean
        ' Check the coil design variables and return false if any are invalid.

        VerifyInputs = True     'Let's be optimistic

        ' A fresh collection on each call keeps errors from an earlier call out of the result,
        ' since the final return is based only on this collection's count.
        mcolALLErrors = New Collection()
        Dim iErr As Integer = 18000

        Dim bulflag As Boolean
        Dim intError As Integer
        Dim strError As String         '12.06.11 TFS 164


        Dim dblMinEDB As Double, dblMaxEDB As Double
        Dim dblMinFV As Double, dblMaxFV As Double
        Dim dblMINFPI As Double, dblMAXFPI As Double
        Dim dblMinRows As Double, dblMaxRows As Double
        Dim dblMaxDroppedTubes As Double
        Dim dblMinFinHeight As Double, dblMaxFinHeight As Double
        Dim dblMinFinLength As Double, dblMaxFinLength As Double

        Dim intArrayIndex As Integer

        ' Math.Log(1, 2) is 0, so this index evaluates to 1 for the limit lookups below.
        intArrayIndex = CInt(Math.Log(1, 2) + 1)

        dblMinEDB = LMT_MinEDB(intArrayIndex)
        dblMaxEDB = LMT_MaxEDB(intArrayIndex)
        dblMinFV = LMT_MinFV(intArrayIndex)
        dblMaxFV = LMT_MaxFV(intArrayIndex)

        dblMINFPI = LMT_MinFPI(intArrayIndex)
        dblMAXFPI = LMT_MaxFPI(intArrayIndex)
        dblMinRows = LMT_MinRows(intArrayIndex)
        dblMaxRows = LMT_MaxRows(intArrayIndex)
        dblMaxDroppedTubes = LMT_MaxDroppedTubes(intArrayIndex)
        dblMinFinHeight = LMT_MinFH(intArrayIndex)
        dblMaxFinHeight = LMT_MaxFH(intArrayIndex)
        dblMinFinLength = LMT_MinFL(intArrayIndex)
        dblMaxFinLength = LMT_MaxFL(intArrayIndex)

        ' When MelneNia is Nothing, gstrMelneNiaStatus is reported as the error text under code
        ' 18000, and validation still continues.
        If MelneNia Is Nothing Then
            Call AddError(iErr, gstrMelneNiaStatus, "", "", "", "", "", "")
        End If

        ' Fin height and length are in inches, so dividing their product by 144 gives face area in
        ' square feet; e.g. 30 x 48 / 144 = 10.
        mdblFA = mdblFinHeight * mdblFinLength / 144

        ' Face area has to be set before this call because it is passed in; mdblSCFM used next and
        ' mdblFVStd range-checked later are among the arguments.
        Call CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)

        ' This face velocity is what SetFinSurface uses to pick a surface, so it must be computed
        ' before that lookup.
        mdblVf = mdblSCFM / mdblFA

        Dim intSaveRows As Integer
        Dim bolFoundDiameter As Boolean
        Dim bolThrowaway As Boolean       '12.03.30

        intArrayIndex = 0
        ' This second meaning of intArrayIndex (0 or 1 by same-end connections) is what
        ' ValidCircuitOptions receives further down.
        If mblnSameEndConn Then intArrayIndex = 1

        bARISurface = False
        ' With no rows given in S or C mode, three rows are assumed for the surface lookup and all
        ' row-based tube counts.
        If mlngRows = 0 And (mstrExecutionMode = "S" Or mstrExecutionMode = "C") Then
            intSaveRows = 3
        Else
            intSaveRows = mlngRows
        End If

        ' Surface geometry is read from HtAPDRecord1 only when this returns True; otherwise error
        ' 18120 is reported and every tube and circuit check is skipped.
        bolFoundDiameter = SetFinSurface(mlngTubeOD, mstrFIN_TYPE, intSaveRows, mdblVf, bARISurface)
        If bolFoundDiameter Then
            mdblSf = HtAPDRecord1.coil_sface
            mdblDot = HtAPDRecord1.coil_dot
            ' Inside diameter is the outside diameter less two walls; e.g. 0.375 - 2 x 0.016 =
            ' 0.343.
            mdblDit = mdblDot - 2 * mdblTubeThickness
            mdblRBE = HtAPDRecord1.coil_rbe
            mdblRBL = HtAPDRecord1.coil_rbl

            If mdblTubes = 0 And mstrExecutionMode <> "H" Then
                ' Fin height must be a whole multiple of the tube spacing; e.g. 30 / 1.5 = 20
                ' passes, while 31 / 1.5 does not.
                If Int(mdblFinHeight / mdblSf) <> mdblFinHeight / mdblSf Then
                    iErr = 18110
                    strError = "Illegal Fin Height for this tube spacing. (" & Format(mdblSf, "#.##)")
                    AddError(iErr, strError, "", "", "", "", "", "")
                End If

                ' Tube count is rows times tubes per row; e.g. 3 x 30 / 1.5 = 60.
                mlngNumberTubes = CInt(intSaveRows * mdblFinHeight / mdblSf)
                ' Same-end connections require an even tube count, so an odd total is reported.
                If mblnSameEndConn AndAlso mlngNumberTubes Mod 2 <> 0 Then
                    iErr = 18111
                    strError = "Error - Odd number of Tubes with Same End Connections. (" & Format(mdblSf, "#.##)")
                    AddError(iErr, strError, "", "", "", "", "", "")
                End If
            End If

            If mstrExecutionMode = "R" Or mstrExecutionMode = "P" Or mstrExecutionMode = "C" Then
                'Range check fpi, fin height and fin width
                If mstrExecutionMode <> "C" Then
                    ' In R and P modes FPI is always range-checked; in C mode it is checked below
                    ' only when the coil is fully specified.
                    If mlngFPI < dblMINFPI Or mlngFPI > dblMAXFPI Then
                        iErr = 18124
                        strError = " Fins per inch ({0} FPI) is outside of the range of  {1} thru {2}."
                        Call AddError(iErr, strError, RFormat(mlngFPI, 1, 0), Str(dblMINFPI), Str(dblMAXFPI), "", "", "")
                    End If
                End If

                If mdblFinHeight < dblMinFinHeight Or mdblFinHeight > dblMaxFinHeight Then
                    iErr = 18125
                    strError = " Fin Height ({0} in. [{1} mm]) is outside of the range of {2} in. thru {3} in. [{4} mm thru {5} mm]."
                    Call AddError(iErr, strError, RFormat(mdblFinHeight, 1, 0), Str(INtoMM(mdblFinHeight, 2)), Str(dblMinFinHeight), Str(dblMaxFinHeight), Str(INtoMM(dblMinFinHeight, 2)), Str(INtoMM(dblMaxFinHeight, 2)))
                End If

                If mdblFinLength < dblMinFinLength Or mdblFinLength > dblMaxFinLength Then
                    iErr = 18126
                    strError = " Finned Length ({0} in. [{1} mm]) is outside of the range of {2} in. thru {3} in. [{4} mm thru {5} mm]."
                    Call AddError(iErr, strError, RFormat(mdblFinLength, 1, 0), Str(INtoMM(mdblFinLength, 2)), Str(dblMinFinLength), Str(dblMaxFinLength), Str(INtoMM(dblMinFinLength, 2)), Str(INtoMM(dblMaxFinLength, 2)))
                End If

                bolThrowaway = False
                If mstrExecutionMode = "R" Or mstrExecutionMode = "P" Or mstrExecutionMode = "L" Then bolThrowaway = True
                If mstrExecutionMode = "C" Then
                    ' In C mode the coil counts as fully specified only when rows, FPI and
                    ' circuits are all nonzero, which makes their product nonzero.
                    If mlngRows * mlngFPI * mlngCircuits <> 0 Then bolThrowaway = True
                End If
                If bolThrowaway Then
                    If mstrExecutionMode = "C" AndAlso (mlngFPI < dblMINFPI Or mlngFPI > dblMAXFPI) Then
                        iErr = 18124
                        strError = " Fins per inch ({0} FPI) is outside of the range of  {1} thru {2}."
                        Call AddError(iErr, strError, RFormat(mlngFPI, 1, 0), Str(dblMINFPI), Str(dblMAXFPI), "", "", "")
                    End If
                    mdblDropTubes = 0

                    ' The ElseIf chain reports only the first row problem, and any row problem
                    ' skips all tube and circuit checks.
                    If intSaveRows < dblMinRows Or intSaveRows > dblMaxRows Then
                        iErr = 18112
                        strError = " Number of Rows Specified ({0}) is outside of the range of  {1} thru {2}."
                        Call AddError(iErr, strError, RFormat(intSaveRows, 1, 0), Str(dblMinRows), Str(dblMaxRows), "", "", "")

                    ElseIf mlngFlowType = 0 And intSaveRows > 3 Then
                        iErr = 18113
                        strError = "Rows must be <= 3 for CROSSFLOW Coils"
                        Call AddError(iErr, strError, "", "", "", "", "", "")
                    ElseIf mlngFlowType = 1 And intSaveRows < 3 Then  'COUNTERFLOW
                        iErr = 18114
                        strError = "Rows must be >= 3 for COUNTERFLOW Coils"
                        Call AddError(iErr, strError, "", "", "", "", "", "")
                    Else
                        ' Tube count is recomputed here because the block above only sets it when
                        ' mdblTubes is 0 and the mode is not H.
                        mlngNumberTubes = CInt(intSaveRows * mdblFinHeight / mdblSf)

                        ' Specifying subcooling tubes with no subcooling circuit count defaults to
                        ' one subcooling circuit.
                        If mdblScTubes > 0 And mlngScCircuits = 0 Then mlngScCircuits = 1
                        If mdblTubes <> 0 Then
                            ' Dropped tubes are whatever the circuiting leaves unused; e.g. 60 -
                            ' (4 x 12 + 1 x 6) = 6, which passes a 10% limit because 6 is not
                            ' greater than 6.
                            mdblDropTubes = CInt(mlngNumberTubes - (mlngCircuits * mdblTubes + mlngScCircuits * mdblScTubes))

                            If mdblDropTubes < 0 Then
                                iErr = 18117
                                strError = "User-specified Circuiting exceeds total Coil Tubes."
                                Call AddError(iErr, strError, "", "", "", "", "", "")
                            ElseIf mdblDropTubes > mlngNumberTubes * dblMaxDroppedTubes / 100 Then
                                iErr = 18118
                                strError = "Dropped Tubes ({0}) exceeds {1}% of Total Tubes ({2})."
                                Call AddError(iErr, strError, Trim(Str(mdblDropTubes)), Trim(Str(dblMaxDroppedTubes)), Trim(Str(mlngNumberTubes)), "", "", "")
                            End If
                        Else
                            ' Without tubes per circuit, only the tubes left after subcooling are
                            ' offered to ValidCircuitOptions, which fills NcircArray from index 1
                            ' with numCirOptions allowed counts.
                            mlngNtc = CInt(mlngNumberTubes - mlngScCircuits * mdblScTubes)

                            numCirOptions = ValidCircuitOptions(mlngNtc, NcircArray, intArrayIndex, 0)

                            bulflag = True
                            ' The requested circuit count must match one of the returned options,
                            ' or error 18119 is added.
                            For i = 1 To numCirOptions
                                If mlngCircuits = NcircArray(i) Then
                                    bulflag = False
                                    Exit For
                                End If
                            Next
                            If bulflag = True Then
                                iErr = 18119
                                strError = "Illegal Circuiting Specified."
                                Call AddError(iErr, strError, "", "", "", "", "", "")
                            End If
                        End If
                    End If
                End If
            End If

        Else
            iErr = 18120
            strError = "Cannot find Fin Surface for " & Format(mlngTubeOD, "#") & mstrFIN_TYPE & " with " & Format(intSaveRows, "## Rows")
            AddError(iErr, strError, "", "", "", "", "", "")
        End If

        iErr = 18121
        ' The connection tube name must appear exactly in marrValidConnectionMaterials.
        If Not marrValidConnectionMaterials.Contains(mstrConnTube) Then
            strError = "Illegal Connection Tube Type [" & Trim(mstrConnTube) & "] specified."
            Call AddError(iErr, strError, "", "", "", "", "", "")
        End If
        Dim bRefIsInvalid As Boolean = True

        iErr = 18122
        ' The fluid object's path is synced to the data path before its refrigerant lists are
        ' consulted.
        If mstrDataPathName <> "" And mobjNISTFluid.FilePath <> mstrDataPathName Then
            mobjNISTFluid.FilePath = mstrDataPathName
        End If

        ' A refrigerant passes if its number or its upper-cased file name is listed; bRefIsInvalid
        ' later decides whether the real critical temperature is used.
        If Not (mobjNISTFluid.ValidRefrigerantNumbers.Contains(mintRef) Or mobjNISTFluid.ValidRefrigerantNames.Contains(mstrRefFileName.ToUpper)) Then
            strError = "Illegal Refrigerant [" & Str(mintRef) & "] specified."
            AddError(iErr, strError, "", "", "", "", "", "")
        Else
            bRefIsInvalid = False
        End If

        ' Codes after this point are increments from iErr, so in P mode they continue from 18122
        ' rather than 18201.
        If mstrExecutionMode <> "P" Then
            iErr = 18200
            iErr = iErr + 1
            'Range check for face velocity
            If mdblFVStd < dblMinFV Or mdblFVStd > dblMaxFV Then
                strError = "Air face velocity ({0} fpm [{1} mps]) is outside the range of {2} thru {3} fpm [{4} mps thru {5} mps]."
                Call AddError(iErr, strError, RFormat(mdblFVStd, 1, 0), Str(FPMtoMPS(mdblFVStd, 2)), Str(dblMinFV), Str(dblMaxFV), Str(FPMtoMPS(dblMinFV, 2)), Str(FPMtoMPS(dblMaxFV, 2)))
            End If
        End If

        iErr = iErr + 1
        ' Altitude must be at least -500 and below 19999.
        If mdblALTD < -500 Or mdblALTD >= 19999 Then
            strError = "Invalid Altitude."
            AddError(iErr, strError, "", "", "", "", "", "")
        End If

        iErr = iErr + 1
        ' Entering air must be at or above the minimum and strictly below the condensing
        ' temperature.
        If mdblEDB < dblMinEDB Or mdblEDB >= mdblCondTemp Then
            strError = "Invalid Entering Air Temperature. Range " & Format(dblMinEDB, "#0.00") & " - Condensing temp."
            AddError(iErr, strError, "", "", "", "", "", "")
        End If

        iErr = iErr + 1
        'Input Verification if not reclaim
        If (mstrExecutionMode = "S" Or mstrExecutionMode = "C") Then
            ' A fully specified C-mode coil must leave both targets at zero; every other S or C
            ' case may set only one of them.
            If bolThrowaway And mstrExecutionMode = "C" Then
                If (mdblTargetCapacity + mdblTargetLDB) <> 0 Then
                    strError = "Error - Neither Target Capacity nor Target LDB allowed for fully specified Reclaim Coil."
                    Call AddError(iErr, strError, "", "", "", "", "", "")
                End If
            Else
                If mdblTargetCapacity <> 0 And mdblTargetLDB <> 0 Then
                    strError = "Error - Both Target Capacity And Target LDB are specified."
                    Call AddError(iErr, strError, "", "", "", "", "", "")
                End If

                If mdblTargetCapacity = 0 Then
                    ' When only the leaving dry bulb target is given, capacity is derived from it
                    ' before the range check below.
                    mdblTargetCapacity = GetTargetTLD(Me, mdblTargetLDB, 0)
                End If

                If mdblTargetCapacity <= 0 Or mdblTargetCapacity > 9999999 Then
                    strError = "Invalid Requested Capacity."
                    Call AddError(iErr, strError, "", "", "", "", "", "")
                End If

                ' Subcooling tubes can only be given once both rows and FPI are set.
                If (mlngRows = 0 Or mlngFPI = 0) And mdblScTubes <> 0 Then
                    strError = "Must set FPI and Rows to specify # of Subcooling Tubes."
                    Call AddError(iErr, strError, "", "", "", "", "", "")
                End If
            End If
        End If

        iErr = iErr + 1
        ' The condensing limit is derived from the critical temperature; e.g. 200 gives min(150,
        ' 180) = 150, 150 gives min(135, 130) = 130, and an invalid refrigerant uses 160, giving
        ' min(135, 140) = 135.
        Dim dblMaxTempR22 As Double = 160
        Dim dblMaxTemp As Double
        Dim dblType1Max As Double
        Dim dblType2Max As Double
        Dim dblCritTemp As Double

        dblType2Max = dblMaxTempR22

        If bRefIsInvalid = False Then
            ' A refrigerant number of 0 selects the fluid by file name; otherwise the number and
            ' the NIST flag are applied.
            If mintRef = 0 Then
                If mstrRefFileName <> "" Then mobjNISTFluid.FluidName = mstrRefFileName
            Else
                mobjNISTFluid.FluidNumber = mintRef
                mobjNISTFluid.UseNist = mblnUseNIST
            End If

            dblCritTemp = mobjNISTFluid.CriticalTemperature
            ' A critical temperature of 0 is treated as an initialization failure and reported
            ' under code 2, outside the iErr sequence.
            If dblCritTemp = 0 Then
                intError = 2
                strError = "Refrigerant Initialization Error. BaseFolder =[{0}]."
                AddError(intError, strError, mobjNISTFluid.FilePath, "", "", "", "", "")
            End If
        Else
            dblCritTemp = dblMaxTempR22
        End If

        If dblCritTemp > dblMaxTempR22 Then
            dblType2Max = dblMaxTempR22 - 10
        Else
            dblType2Max = dblMaxTempR22 - 25
        End If

        dblType1Max = dblCritTemp - 20


        If dblType2Max > dblType1Max Then
            dblType2Max = dblType1Max
        End If

        ' With mbNoLimits set, the limit is simply critical temperature minus 10, overriding the
        ' derivation above.
        If mbNoLimits Then
            dblType2Max = mobjNISTFluid.CriticalTemperature - 10
        End If
        dblMaxTemp = dblType2Max


        If mdblCondTemp < 70 Or mdblCondTemp > dblMaxTemp Then
            ' The message shows the upper bound less 0.01 because the limit itself is still
            ' accepted.
            strError = "Invalid Condensing Temperature... range " & Format(70, "#0.00") & " - " & Format(dblMaxTemp - 0.01, "#0.00")
            AddError(iErr, strError, "", "", "", "", "", "")
        End If

        iErr = iErr + 1
        ' Vapor temperature must be above condensing temperature and no more than 250.
        If mdblVaporTemp <= mdblCondTemp Or mdblVaporTemp > 250 Then
            strError = "Invalid Vapor temp Temperature... range " & Format(mdblCondTemp, "#0.00") & " - " & Format(250, "#0.00")
            AddError(iErr, strError, "", "", "", "", "", "")
        End If
        iErr = iErr + 1
        ' A conductivity of 0 means the tube combination was not recognized; the ARI flags are
        ' stored whether or not it is valid.
        mdblTubeConductivity = SetConductivity(Me.CoilType, "T", mlngTubeOD, mstrTubeMatl, mdblTubeThickness, mstrTubeSurface)
        bARITube = CheckARI(Me.CoilType, "T", mlngTubeOD, mstrTubeMatl, mdblTubeThickness, "")
        If mdblTubeConductivity = 0 Then
            strError = "Illegal Tube Material, Thickness, Surface or Conductivity."
            AddError(iErr, strError, "", "", "", "", "", "")
        End If

        mdblFinConductivity = SetConductivity(Me.CoilType, "F", mlngTubeOD, mstrFinMatl, mdblFinThickness, "")
        bARIFin = CheckARI(Me.CoilType, "F", mlngTubeOD, mstrFinMatl, mdblFinThickness, "")

        iErr = iErr + 1
        If mdblFinConductivity = 0 Then
            strError = "Illegal Fin Material, Thickness or Conductivity."
            AddError(iErr, strError, "", "", "", "", "", "")
        End If

        iErr = iErr + 1
        ' This adds the upper EDB limit, so a temperature that is too low also fails the earlier
        ' check and is reported twice.
        If mdblEDB < dblMinEDB Or mdblEDB > dblMaxEDB Then
            strError = "Entering Dry Bulb is outside the range of {0}F thru {1}F [{2}C thru {3}C]."
            Call AddError(iErr, strError, Str(dblMinEDB), Str(dblMaxEDB), Str(FtoC(dblMinEDB, 0)), Str(FtoC(dblMaxEDB, 0)), "", "")
        End If

        iErr = 17108
        If mstrDataPathName <> "" And mobjNISTFluid.FilePath <> mstrDataPathName Then
            mobjNISTFluid.FilePath = mstrDataPathName
        End If

        ' The refrigerant is checked again under code 17108, so an invalid refrigerant yields two
        ' entries in the collection.
        If Not (mobjNISTFluid.ValidRefrigerantNumbers.Contains(mintRef) Or mobjNISTFluid.ValidRefrigerantNames.Contains(mstrRefFileName.ToUpper)) Then
            strError = "Illegal Refrigerant [" & Str(mintRef) & "] specified."
            AddError(iErr, strError, "", "", "", "", "", "")
        End If

        ' Only the count decides the result; the messages stay in mcolALLErrors for the caller to
        ' read.
        If mcolALLErrors.Count > 0 Then
            VerifyInputs = False
        End If
    End Function

End Class
