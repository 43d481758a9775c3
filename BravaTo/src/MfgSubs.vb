''' <summary>
''' Holds AHRI 410 limit tables indexed by coil type, and routines shared by the coil models: a
''' range check of a coil against those tables, the certification note built from its result, and
''' tube circuiting helpers. The limit arrays are module-level state that must be filled before
''' CheckAHRI410Certified reads them. Until then, Double slots are 0 and fluid lists are Nothing.
''' ValidCalsatraCircuit splits a tube count into groups of circuits by length.
''' ValidCircuitOptionsCalsatra calls it for each candidate length to list usable circuit counts.
''' CalsatraCircuitingPDFactor calls it to rebuild the groups for a chosen count and turn their
''' unequal lengths into a pressure-drop factor.
''' </summary>
Module MfgSubs
    'contains sub routines used by multiple coil models
    Public LMT_MinFV_AHRI_410(9) As Double
    Public LMT_MaxFV_AHRI_410(9) As Double
    Public LMT_MinFluidVel_AHRI_410(9) As Double
    Public LMT_MaxFluidVel_AHRI_410(9) As Double
    Public LMT_MinFluidVelGlycol_AHRI_410(9) As Double
    Public LMT_MaxFluidVelGlycol_AHRI_410(9) As Double
    Public LMT_MinEDB_AHRI_410(9) As Double
    Public LMT_MaxEDB_AHRI_410(9) As Double
    Public LMT_MinEDBGlycol_AHRI_410(9) As Double
    Public LMT_MaxEDBGlycol_AHRI_410(9) As Double
    Public LMT_MinEWB_AHRI_410(9) As Double
    Public LMT_MaxEWB_AHRI_410(9) As Double
    Public LMT_MinEWBGlycol_AHRI_410(9) As Double
    Public LMT_MaxEWBGlycol_AHRI_410(9) As Double
    Public LMT_MinEFT_AHRI_410(9) As Double
    Public LMT_MaxEFT_AHRI_410(9) As Double
    Public LMT_MinEFTGlycol_AHRI_410(9) As Double
    Public LMT_MaxEFTGlycol_AHRI_410(9) As Double
    Public LMT_MinFH_AHRI_410(9) As Double
    Public LMT_MaxFH_AHRI_410(9) As Double
    Public LMT_MinFL_AHRI_410(9) As Double
    Public LMT_MaxFL_AHRI_410(9) As Double
    Public LMT_MinFPI_AHRI_410(9) As Double
    Public LMT_MaxFPI_AHRI_410(9) As Double
    Public LMT_MinRows_AHRI_410(9) As Double
    Public LMT_MaxRows_AHRI_410(9) As Double
    Public LMT_MinSST_Coil_AHRI_410(9) As Double
    Public LMT_MaxSST_Coil_AHRI_410(9) As Double
    Public LMT_MinSH_AHRI_410(9) As Double
    Public LMT_MaxSH_AHRI_410(9) As Double
    Public LMT_MinSTM_P_AHRI_410(9) As Double
    Public LMT_MaxSTM_P_AHRI_410(9) As Double
    Public LMT_MinSTM_SH_AHRI_410(9) As Double
    Public LMT_MaxSTM_SH_AHRI_410(9) As Double
    Public LMT_MinFinSurfaceTemp_AHRI_410(9) As Double
    Public LMT_MinFinSurfaceTempGlycol_AHRI_410(9) As Double
    Public LMT_Min_TubeWallTemp_AHRI_410(9) As Double
    Public LMT_Min_TubeWallTempGlycol_AHRI_410(9) As Double
    ''' <summary>
    ''' One list per slot, holding refrigerant identifiers as text; only AH coil types are checked
    ''' against it.
    ''' </summary>
    Public LMT_CertifiedFluids_AHRI_410(9) As ArrayList
    ''' <summary>
    ''' Returns True only if every limit that applies to the coil's slot holds. Each check can clear
    ''' the flag but none sets it back, so one failure decides the result. theCoil is late bound, so
    ''' a missing member, a Nothing fluid list or a slot outside 0 to 9 throws, and the Catch
    ''' returns False.
    ''' </summary>
    Public Function CheckAHRI410Certified(theCoil As Object) As Boolean
        Dim bIsAHRI410Certified As Boolean
        bIsAHRI410Certified = True
        Try

            Dim tmpString As String
            Dim idx As Integer
            Dim bCalcGlycol As Boolean
            Dim bIs_A_Coil As Boolean
            Dim bIs_AH_Coil As Boolean
            Dim bIs_AHD_Coil As Boolean
            Dim bIs_AD_Coil As Boolean
            Dim bIs_WetCoil As Boolean

            bCalcGlycol = False
            bIsAHRI410Certified = True
            Dim iCoilType As Integer = CInt(theCoil.CoilType)
            ' CoilType is read as bit flags: bits 2, 4 and 8 mark A coils, 16 and 32 mark AH
            ' coils.
            bIs_A_Coil = (iCoilType And 2) <> 0 Or (iCoilType And 4) <> 0 Or (iCoilType And 8) <> 0
            bIs_AH_Coil = (iCoilType And 16) <> 0 Or (iCoilType And 32) <> 0
            bIs_AD_Coil = (iCoilType And 64) <> 0 Or (iCoilType And 128) <> 0
            ' Rounded log2 plus one, so type 16 gives slot 5 and a mixed type such as 6 rounds
            ' 2.585 up to 3, giving slot 4. Type 0 gives negative infinity, which CInt cannot
            ' convert, so the result is False.
            idx = CInt(Math.Log(iCoilType, 2)) + 1
            bCalcGlycol = False
            If bIs_A_Coil Then
                bIs_AHD_Coil = True
                ' For A types the slot follows the operating case rather than the type bit. Fluid
                ' entering warmer than the air uses slot 4, the same as type 8. Otherwise the coil
                ' is treated as wet and uses slot 3, the same as type 4.
                If theCoil.EFT > theCoil.EDB Then
                    bIs_AHD_Coil = True
                    idx = CInt(Math.Log(8, 2)) + 1 '8 row AH coils are tested as Dry Coils
                Else
                    bIs_AHD_Coil = False
                    idx = CInt(Math.Log(4, 2)) + 1 ' 4 row AH Wet Surface coils are tested as wet coils
                End If
                ' Any non-zero fluid type or glycol percentage switches to the glycol limit set.
                If CInt(theCoil.FluidType) > 0 Or CDbl(theCoil.PctGlycol) <> 0 Then bCalcGlycol = True
                bIs_WetCoil = Not bIs_AHD_Coil
            End If
            Dim LMT_EDB As Double = LMT_MinEDB_AHRI_410(idx)
            Dim LMT_EDB_Max As Double = LMT_MaxEDB_AHRI_410(idx)
            Dim LMT_EWB As Double = LMT_MinEWB_AHRI_410(idx)
            Dim LMT_EWB_Max As Double = LMT_MaxEWB_AHRI_410(idx)
            Dim LMT_EFT As Double = LMT_MinEFT_AHRI_410(idx)
            Dim LMT_EFT_Max As Double = LMT_MaxEFT_AHRI_410(idx)
            Dim LMT_FV As Double = LMT_MinFV_AHRI_410(idx)
            Dim LMT_FV_Max As Double = LMT_MaxFV_AHRI_410(idx)
            Dim LMT_Fpi As Double = LMT_MinFPI_AHRI_410(idx)
            Dim LMT_Fpi_Max As Double = LMT_MaxFPI_AHRI_410(idx)
            Dim LMT_Rows As Double = LMT_MinRows_AHRI_410(idx)
            Dim LMT_Rows_Max As Double = LMT_MaxRows_AHRI_410(idx)
            Dim LMT_FH As Double = LMT_MinFH_AHRI_410(idx)
            Dim LMT_FH_Max As Double = LMT_MaxFH_AHRI_410(idx)
            Dim LMT_FL As Double = LMT_MinFL_AHRI_410(idx)
            Dim LMT_FL_Max As Double = LMT_MaxFL_AHRI_410(idx)
            Dim LMT_FluidVel As Double = LMT_MinFluidVel_AHRI_410(idx)
            Dim LMT_FluidVel_Max As Double = LMT_MaxFluidVel_AHRI_410(idx)
            Dim LMT_FinSurfaceTemp As Double = LMT_MinFinSurfaceTemp_AHRI_410(idx)
            Dim LMT_TubeWallTemp As Double = LMT_Min_TubeWallTemp_AHRI_410(idx)

            ' Only the fluid and entering-condition limits have glycol variants; geometry, face
            ' velocity and refrigerant limits stay on the plain tables.
            If bCalcGlycol Then
                LMT_EDB = LMT_MinEDBGlycol_AHRI_410(idx)
                LMT_EDB_Max = LMT_MaxEDBGlycol_AHRI_410(idx)
                LMT_EWB = LMT_MinEWBGlycol_AHRI_410(idx)
                LMT_EWB_Max = LMT_MaxEWBGlycol_AHRI_410(idx)
                LMT_EFT = LMT_MinEFTGlycol_AHRI_410(idx)
                LMT_EFT_Max = LMT_MaxEFTGlycol_AHRI_410(idx)
                LMT_FluidVel = LMT_MinFluidVelGlycol_AHRI_410(idx)
                LMT_FluidVel_Max = LMT_MaxFluidVelGlycol_AHRI_410(idx)
                LMT_FinSurfaceTemp = LMT_MinFinSurfaceTempGlycol_AHRI_410(idx)
                LMT_TubeWallTemp = LMT_Min_TubeWallTempGlycol_AHRI_410(idx)
            End If
            Dim LMT_SST As Double = LMT_MinSST_Coil_AHRI_410(idx)
            Dim LMT_SST_Max As Double = LMT_MaxSST_Coil_AHRI_410(idx)
            Dim LMT_SH As Double = LMT_MinSH_AHRI_410(idx)
            Dim LMT_SH_Max As Double = LMT_MaxSH_AHRI_410(idx)

            Dim LMT_SteamPressure As Double = LMT_MinSTM_P_AHRI_410(idx)
            Dim LMT_SteamPressure_Max As Double = LMT_MaxSTM_P_AHRI_410(idx)
            Dim LMT_SteamSuperHeat As Double = LMT_MinSTM_SH_AHRI_410(idx)
            Dim LMT_SteamSuperHeat_Max As Double = LMT_MaxSTM_SH_AHRI_410(idx)

            Dim arExceptions As ArrayList = LMT_CertifiedFluids_AHRI_410(idx)
            bIsAHRI410Certified = True
            If bIs_A_Coil Then
                If LMT_FluidVel > 100 Then 'values > 100 are interpreted as Re limit
                    ' The same field bounds either quantity: a limit of 500 is compared with
                    ' theCoil.Re, while a limit of 8 is compared with FluidVelocity.
                    If theCoil.Re < LMT_FluidVel Then bIsAHRI410Certified = False
                Else
                    If theCoil.FluidVelocity < LMT_FluidVel Then bIsAHRI410Certified = False
                End If

                If LMT_FluidVel_Max > 100 Then 'values > 100 are interpreted as Re limit
                    If theCoil.Re > LMT_FluidVel_Max Then bIsAHRI410Certified = False
                Else
                    If theCoil.FluidVelocity > LMT_FluidVel_Max Then bIsAHRI410Certified = False
                End If
                If CDbl(theCoil.EFT) < LMT_EFT Or CDbl(theCoil.EFT) > LMT_EFT_Max Then bIsAHRI410Certified = False

            End If

            ' These limits apply to every coil type. A slot whose bounds were never filled has 0
            ' for both minimum and maximum, so any positive value fails.
            If CDbl(theCoil.FPI) < LMT_Fpi Or CDbl(theCoil.FPI) > LMT_Fpi_Max Then bIsAHRI410Certified = False
            If CDbl(theCoil.FinHeight) < LMT_FH Or CDbl(theCoil.FinHeight) > LMT_FH_Max Then bIsAHRI410Certified = False
            If CDbl(theCoil.FinLength) < LMT_FL Or CDbl(theCoil.FinLength) > LMT_FL_Max Then bIsAHRI410Certified = False
            If CDbl(theCoil.Rows) < LMT_Rows Or CDbl(theCoil.Rows) > LMT_Rows_Max Then bIsAHRI410Certified = False
            If CDbl(theCoil.FVStd) < LMT_FV Or CDbl(theCoil.FVStd) > LMT_FV_Max Then bIsAHRI410Certified = False
            If CDbl(theCoil.EDB) < LMT_EDB Or CDbl(theCoil.EDB) > LMT_EDB_Max Then bIsAHRI410Certified = False
            ' bIs_WetCoil is set only in the A coil branch, so wet bulb is checked only for A
            ' coils whose fluid is not warmer than the air.
            If bIs_WetCoil Then
                If CDbl(theCoil.EWB) < LMT_EWB Or CDbl(theCoil.EWB) > LMT_EWB_Max Then bIsAHRI410Certified = False
            End If

            If bIs_AH_Coil Then
                If CDbl(theCoil.Trss) < LMT_SST Or CDbl(theCoil.Trss) > LMT_SST_Max Then bIsAHRI410Certified = False
                If CDbl(theCoil.SUPHT) < LMT_SH Or CDbl(theCoil.SUPHT) > LMT_SH_Max Then bIsAHRI410Certified = False
                ' Str puts a leading space before a non-negative number, and Trim removes it so
                ' the text can match list entries.
                tmpString = Trim(Str(theCoil.Ref))
                If arExceptions.Contains(tmpString) = False Then bIsAHRI410Certified = False
            End If
            Return bIsAHRI410Certified
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' The coil result outranks the company flag. Company certified and coil in range gives the
    ''' within-scope text. Company not certified gives the not-certified text. Any coil out of range
    ''' gives the out-of-scope text whatever the company flag is.
    ''' </summary>
    Public Function GetAHRICertificationNote(bCompany_ARICertified As Boolean, bIsAHRI410Certified As Boolean) As String
        Dim strWithinScope As String
        Dim strOutOfScope As String
        Dim strNotCertified As String
        Dim strCoilCertificationText As String

        strWithinScope = "Certified in accordance with the AHRI Forced-Circulation Air-Cooling and Air-Heating Coils Certification Program which is based on AHRI Standard 410 within the Range of Standard Rating Conditions listed in Table 1 of the Standard. Certified units may be found in the AHRI Directory at www.ahridirectory.org."
        strOutOfScope = "Coil is outside of the scope of AHRI Standard 410."
        strNotCertified = "Coil is NOT certified by AHRI."
        strCoilCertificationText = ""
        If bCompany_ARICertified Then
            strCoilCertificationText = strWithinScope
        Else
            strCoilCertificationText = strNotCertified
        End If
        If bIsAHRI410Certified = False Then strCoilCertificationText = strOutOfScope

        Return strCoilCertificationText
    End Function
    Public Function MfgCalcHT(ByRef TubeOD As Integer, ByRef finSur As String, ByRef fpi As Integer, ByRef Rows As Integer, ByRef theFaceVelocity As Double, Optional bUseDry As Boolean = True) As Double
        Return 0
    End Function
    ''' <summary>
    ''' Fills NcircArray from index 1 with circuit counts for successive candidate circuit lengths
    ''' and returns how many were stored. Index 0 is never written. An exception returns 0.
    ''' </summary>
    Public Function ValidCircuitOptionsCalsatra(Rows As Integer, TotalTubes As Integer, ByRef NcircArray() As Integer, Optional sameEnd As Integer = 1, Optional maxDroppedTubes As Integer = 0) As Integer
        Dim Ncirc, tmpTubesCircuit, tmpNcirc, sumDropped As Integer
        Dim CircuitArray As New List(Of Globals_Calcs.CircuitPair)
        Dim NumPasses As Integer
        Dim DroppedTube As Integer
        ValidCircuitOptionsCalsatra = 0
        Try
            Ncirc = 0
            Array.Clear(NcircArray, 0, NcircArray.Length)
            NumPasses = 2
            ' sameEnd 1 tries even lengths 2, 4, 6 and so on. sameEnd 0 tries odd lengths 1, 3, 5.
            ' sameEnd 2 tries every length from 2.
            If sameEnd = 2 Then ' sameend=2 indicates a 4 pass coil with connections on both ends, must calc circuit using 2 passes
                NumPasses = 1
                sameEnd = 1
            End If
            For tmpNcirc = 1 + sameEnd To TotalTubes Step NumPasses 'numPasses = 2 for in and out on same end
                ' The loop variable is the tubes per circuit, and the returned value is the total
                ' number of circuits. That value is 0 when no layout pattern fits.
                sumDropped = ValidCalsatraCircuit(tmpNcirc, Rows, TotalTubes, CircuitArray, DroppedTube)
                If sumDropped <> 0 Then
                    Ncirc += 1
                    NcircArray(Ncirc) = sumDropped
                Else
                    ' Fallback that accepts leftover tubes up to maxDroppedTubes. For 24 tubes at
                    ' length 10: 2 circuits use 20 tubes, so the length is kept only if
                    ' maxDroppedTubes is at least 4, and 2 is stored.
                    tmpTubesCircuit = Int(TotalTubes / tmpNcirc)
                    If tmpTubesCircuit * tmpNcirc >= TotalTubes - maxDroppedTubes Then
                        Ncirc += 1
                        NcircArray(Ncirc) = tmpTubesCircuit
                    End If
                End If
                ' Stops once the array's last slot is filled, or when the length reaches the whole
                ' tube count.
                If Ncirc = NcircArray.GetUpperBound(0) Or TotalTubes = tmpNcirc Then Exit For
            Next tmpNcirc
            ValidCircuitOptionsCalsatra = Ncirc
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns the number of circuits for a given circuit length, or 0 if no layout pattern fits.
    ''' It also fills CircuitList with (circuits, tubes) groups, main group first. Dropped becomes 1
    ''' when one tube is left over, and it is set only when a pattern fits. A rows or length of 0
    ''' overflows an Integer conversion and returns 0.
    ''' </summary>
    Public Function ValidCalsatraCircuit(tubesCircuit As Integer, rows As Integer, TotalTubes As Integer, Optional ByRef CircuitList As List(Of Globals_Calcs.CircuitPair) = Nothing, Optional ByRef Dropped As Integer = 0) As Integer
        Dim TubesRow As Integer
        Dim tubesCircuit_Max As Integer
        Dim circuitsPerCoil As Integer
        Dim oddTubes As Integer
        Dim nCircuits_ExtraTube As Integer
        Dim nTubesMaxCircuit As Integer
        Dim nTubesLastCircuit As Integer
        Dim nCircuits_LastTube As Integer
        Dim nCircuits_ExtTube As Integer
        Dim nTubes_LastTube As Integer
        Dim nCircuits_UTube As Integer
        Dim nTubes_UTube As Integer
        Dim nCircuitsTotal As Integer
        Dim tmpTubesCircuit As Integer
        ValidCalsatraCircuit = 0
        Try

            ' read the various indications of invalid circuit lengths

            TubesRow = TotalTubes / rows
            ' For 26 tubes at length 4: 6 full circuits use 24 tubes, leaving oddTubes = 2.
            tubesCircuit_Max = Int(TotalTubes / tubesCircuit)
            circuitsPerCoil = tubesCircuit_Max * tubesCircuit 'project the number of tubes needed
            oddTubes = TotalTubes - circuitsPerCoil 'find out how many tubes are not in a circuit
            ' A layout pattern fits when the remainder is 0 or 1, or when the coil has more than 2
            ' full circuits and the remainder suits one pattern. Remainder 2 or 4 suits the hole
            ' patterns. A remainder of length minus 2 suits the U-tube pattern when length exceeds
            ' 6. Remainders of length minus 1, 3 or 5 suit the odd-row patterns (rows 1, 3 or 5),
            ' and the length-minus-1 case also needs length above 6.
            Dim ValidHalfRowEnd As Boolean = oddTubes = 0 Or oddTubes = 1
            Dim Valid1HoleInput As Boolean = tubesCircuit_Max > 2 And oddTubes = 2
            Dim Valid1HoleOutput As Boolean = tubesCircuit_Max > 2 And oddTubes = 4
            Dim ValidU_Tube = tubesCircuit_Max > 2 And tubesCircuit > 6 And oddTubes = tubesCircuit - 2
            Dim ValidExtraTube = tubesCircuit_Max > 2 And tubesCircuit > 6 And (rows = 1 Or rows = 3 Or rows = 5) And tubesCircuit - oddTubes = 1
            Dim ValidIn1_Out2Tubes = tubesCircuit_Max > 2 And (rows = 1 Or rows = 3 Or rows = 5) And oddTubes = 3
            Dim ValidIn2_Out1Tubes = tubesCircuit_Max > 2 And (rows = 1 Or rows = 3 Or rows = 5) And oddTubes = 5

            Dim bValidCircuit = ValidHalfRowEnd Or Valid1HoleInput Or Valid1HoleOutput Or ValidU_Tube Or ValidExtraTube Or ValidIn1_Out2Tubes Or ValidIn2_Out1Tubes
            Dim Ncirc As Integer = 0
            If bValidCircuit Then
                If CircuitList IsNot Nothing Then CircuitList.Clear()
                Dim bExtTube As Boolean = ValidU_Tube Or ValidExtraTube
                Ncirc = If(ValidU_Tube Or ValidExtraTube, tubesCircuit_Max + 1, tubesCircuit_Max) 'set a maximum circuit number for even loading in a manifold
                nCircuits_ExtraTube = If(Valid1HoleInput Or ValidIn1_Out2Tubes, -1, 0)
                nCircuits_LastTube = If(Valid1HoleOutput Or ValidIn2_Out1Tubes, -2, 0)
                nCircuits_ExtTube = If(bExtTube, -1, 0)
                ' Main group count: each +2-tube circuit in the second group replaces one full
                ' circuit, and extended layouts add one circuit then take it back for the
                ' shortened third group. 26 tubes at length 4 gives 6 - 1 = 5 circuits of 4.
                nCircuitsTotal = Ncirc + nCircuits_ExtraTube + nCircuits_LastTube + nCircuits_ExtTube
                nTubesMaxCircuit = If(nCircuitsTotal > 0, tubesCircuit, 0)
                tmpTubesCircuit = nCircuitsTotal * tubesCircuit
                If nCircuitsTotal > 0 Then
                    If CircuitList IsNot Nothing Then
                        Dim circuitPair_Max As New Globals_Calcs.CircuitPair
                        circuitPair_Max.Circuits = nCircuitsTotal
                        circuitPair_Max.Tubes = nTubesMaxCircuit
                        If CircuitList IsNot Nothing Then CircuitList.Add(circuitPair_Max)
                    End If

                    ValidCalsatraCircuit += nCircuitsTotal 'increment counter for number of valid circuits for chosen tube number
                End If
                ' One or two circuits carry length + 2 tubes, so they absorb a remainder of 2 or
                ' 4. The 26-tube example adds (1, 6): 5×4 + 6 = 26, and the method returns 6.
                nCircuits_UTube = (nCircuits_ExtraTube + nCircuits_LastTube) * -1
                nTubes_UTube = If(nCircuits_UTube > 0, tubesCircuit + 2, 0)
                tmpTubesCircuit = nCircuits_UTube * (tubesCircuit + 2)
                If nCircuits_UTube > 0 Then
                    If CircuitList IsNot Nothing Then
                        Dim circuitPair_Input1 As New Globals_Calcs.CircuitPair
                        circuitPair_Input1.Circuits = nCircuits_UTube
                        circuitPair_Input1.Tubes = nTubes_UTube
                        If CircuitList IsNot Nothing Then CircuitList.Add(circuitPair_Input1)

                    End If
                    ValidCalsatraCircuit += nCircuits_UTube 'increment counter for number of valid circuits for chosen tube number
                End If
                ' Extended layouts add one circuit of length - 2. For 30 tubes at length 8 the
                ' groups are (3, 8) and (1, 6), which use all 30 tubes.
                If bExtTube Then
                    nCircuits_LastTube = 1 'the input and/or output circuits contains 1 tube, so reduce length of other circuits
                    nTubes_LastTube = 0
                Else
                    nCircuits_LastTube = 0
                    nTubes_LastTube = 0
                End If
                nTubesLastCircuit = If(nCircuits_LastTube > 0, tubesCircuit - 2, 0)
                tmpTubesCircuit = nCircuits_LastTube * (tubesCircuit - 2)
                If nCircuits_LastTube > 0 Then
                    If CircuitList IsNot Nothing Then
                        Dim circuitPair_Extra As New Globals_Calcs.CircuitPair
                        circuitPair_Extra.Circuits = nCircuits_LastTube
                        circuitPair_Extra.Tubes = nTubesLastCircuit
                        If CircuitList IsNot Nothing Then CircuitList.Add(circuitPair_Extra)

                    End If
                    ValidCalsatraCircuit += nCircuits_LastTube 'increment counter for number of valid circuits for chosen tube number
                End If
                ' These layouts cover all tubes but one, so one tube is left unused.
                Dropped = If(ValidExtraTube Or ValidIn1_Out2Tubes Or ValidIn2_Out1Tubes Or oddTubes = 1, 1, 0)
            End If
        Catch ex As Exception
            'do nothing, but need to catch if an attempt is made to divide by zero
        End Try
    End Function
    ''' <summary>
    ''' Returns the ratio by which the main group's pressure drop changes when the fluid divides
    ''' between two circuit lengths. It gives 1 when the layout cannot reproduce ncirc, when there
    ''' is only one group, or on any exception. passes is the flow exponent: 1, or 1.75 when
    ''' turbulent.
    ''' </summary>
    Public Function CalsatraCircuitingPDFactor(Rows As Double, TotalTubes As Double, ncirc As Double, FL As Double, connectionEnd As Integer, RBE As Double, gpm As Double, turbulent As Boolean) As Double
        Dim tubesCircuit_Max As Integer
        Dim inputEndTube As Integer = 1
        Dim passes As Double = 1
        If turbulent Then passes = 1.75
        CalsatraCircuitingPDFactor = 1
        Try
            Dim CircuitArray As New List(Of Globals_Calcs.CircuitPair)
            Dim DroppedTube As Integer
            ' With connectionEnd other than 2, length corrections move in steps of 2 so the length
            ' keeps its parity.
            If connectionEnd <> 2 Then inputEndTube = 2 'if connections on 1 end of coil, alternate tubes are used for the in, single pass and out paths
            tubesCircuit_Max = Int((TotalTubes / ncirc) + 0.5) 'max tubes per circuit
            ' connectionEnd 1 forces an even length and connectionEnd 0 an odd one, by lowering
            ' the length by 1 when needed.
            If (connectionEnd = 1 And (tubesCircuit_Max Mod 2) <> 0) Or (connectionEnd = 0 And (tubesCircuit_Max Mod 2) <> 1) Then tubesCircuit_Max -= 1
            Dim nValid As Integer = ValidCalsatraCircuit(tubesCircuit_Max, Rows, TotalTubes, CircuitArray, DroppedTube)
            ' One correction only: more circuits than wanted means a longer length, fewer means a
            ' shorter one. If the retry still misses ncirc, the factor stays 1.
            If nValid > ncirc Then
                tubesCircuit_Max += inputEndTube
                nValid = ValidCalsatraCircuit(tubesCircuit_Max, Rows, TotalTubes, CircuitArray, DroppedTube)
            ElseIf nValid < ncirc Then
                tubesCircuit_Max -= inputEndTube
                nValid = ValidCalsatraCircuit(tubesCircuit_Max, Rows, TotalTubes, CircuitArray, DroppedTube)
            End If
            ' Only the first two groups are used; a third group does not enter the factor.
            If nValid = ncirc And CircuitArray.Count > 1 Then
                Dim ncans_Max As Double = CircuitArray(0).Circuits
                Dim NcansPerCircuit_Max As Double = CircuitArray(0).Tubes
                Dim lgth_Max As Double
                Dim ncans_min As Double = CircuitArray(1).Circuits
                Dim NcansPerCircuit_min As Double = CircuitArray(1).Tubes
                Dim lgth_min As Double
                ' Circuit length is tubes times FL/12 plus one RBE for each bend between tubes.
                lgth_Max = NcansPerCircuit_Max * FL / 12 + (NcansPerCircuit_Max - 1) * RBE
                lgth_min = NcansPerCircuit_min * FL / 12 + (NcansPerCircuit_min - 1) * RBE
                Dim gpm1 As Double, gpm2 As Double
                gpm1 = gpm / (ncans_Max + ncans_min)
                ' gpm2 is the flow per second-group circuit at which length × flow^passes is equal
                ' in both groups, with all flow accounted for. gpm1 is the flow per circuit if the
                ' flow were split equally.
                gpm2 = gpm / (ncans_Max * (lgth_min / lgth_Max) ^ (1 / passes) + ncans_min)
                ' Example: 26 tubes, ncirc 6, FL 24, RBE 1, gpm 12, passes 1. The groups are 5
                ' circuits of 4 tubes (length 11) and 1 circuit of 6 tubes (length 17). gpm1 = 2
                ' and gpm2 ≈ 1.375. Main-group flow = (12 - 1.375)/5 = 2.125, so the factor is
                ' 1.0625.
                CalsatraCircuitingPDFactor = ((gpm - ncans_min * gpm2) / ncans_Max / gpm1) ^ passes
            End If
        Catch ex As Exception
            'do nothing, but need to catch if an attempt is made to divide by zero
        End Try
    End Function
End Module
