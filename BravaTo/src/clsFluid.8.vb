Partial Public Class clsFluid

    ''' <summary>
    ''' Checks the coil against the limit tables at the coil type's index (log2 of CoilType plus
    ''' one), with the glycol limits for glycols, and the entering fluid against its freezing
    ''' point, as clsCondenser.VerifyInputs does for the condenser. Every check runs; each failure
    ''' adds a message, and the inputs are valid when none was added. Also sets the surface, fin
    ''' and tube AHRI flags and the conductivities.
    ''' </summary>
    Public Function VerifyInputs(ByVal FreezingPoint As Double) As Boolean
        Dim iErr As Integer
        Dim strError As String
        Dim intRows As Integer
        ' For example, CoilType 2 (its value from Initialize_Class) gives log2 2 + 1 = 2. CInt
        ' rounds any fractional log, so CoilType 3 gives 2.585, which becomes 3.
        Dim idx As Integer = CInt(Math.Log(CoilType, 2) + 1)
        ' The error count is recorded here so the result depends only on errors added by this
        ' call. Errors left from earlier calls do not make it fail.
        Dim nErrors As Integer = mcolALLErrors.Count
        ' Only ethylene and propylene take the glycol limits. Every other fluid type, including
        ' the initial -1, uses the plain limit tables.
        Dim bGlycol As Boolean = (mlngFluidType = FLUID_ETHYLENE Or mlngFluidType = FLUID_PROPYLENE)
        Dim MinEDB As Double = If(bGlycol, LMT_MinEDBGlycol(idx), LMT_MinEDB(idx))
        Dim MaxEDB As Double = If(bGlycol, LMT_MaxEDBGlycol(idx), LMT_MaxEDB(idx))
        Dim MinEFT As Double = If(bGlycol, LMT_MinEFTGlycol(idx), LMT_MinEFT(idx))
        Dim MaxEFT As Double = If(bGlycol, LMT_MaxEFTGlycol(idx), LMT_MaxEFT(idx))

        ' A missing psychrometric object is only reported, and the checks go on without it.
        If MelneNia Is Nothing Then
            iErr = 15100
            strError = gstrMelneNiaStatus
            AddError(iErr, strError)
        End If

        ' Selection searches the rows itself; 3 rows stand in for the surface lookup.
        intRows = mlngRows
        ' In any other mode, a row count of 0 goes unchanged to both the surface lookup and the
        ' row range check.
        If intRows = 0 And mstrExecutionMode = "S" Then intRows = 3

        ' The flag is cleared first, so it starts False on every call whatever the lookup finds.
        bARISurface = False
        If SetFinSurface(mlngTubeOD, mstrFIN_TYPE, intRows, mdblFVStd, bARISurface) Then
            ' Selection mode skips the FPI and row limits. Fin height and length are checked in
            ' every mode, but only when a surface was found.
            If mstrExecutionMode <> "S" Then
                If mlngFPI < LMT_MinFPI(idx) Or mlngFPI > LMT_MaxFPI(idx) Then
                    iErr = 15101
                    strError = " Fins per inch ({0} FPI) is outside of the range of  {1} thru {2}."
                    AddError(iErr, strError, RFormat(mlngFPI, 1, 0), Str(LMT_MinFPI(idx)), Str(LMT_MaxFPI(idx)))
                End If
                If mlngRows < LMT_MinRows(idx) Or mlngRows > LMT_MaxRows(idx) Then
                    iErr = 15102
                    strError = " Number of Rows Specified ({0}) is outside of the range of  {1} thru {2}."
                    AddError(iErr, strError, RFormat(mlngRows, 1, 0), Str(LMT_MinRows(idx)), Str(LMT_MaxRows(idx)))
                End If
            End If
            If mdblFinHeight < LMT_MinFH(idx) Or mdblFinHeight > LMT_MaxFH(idx) Then
                iErr = 15103
                strError = " Fin Height ({0} in.) is outside of the range of {1} in. thru {2} in."
                AddError(iErr, strError, RFormat(mdblFinHeight, 1, 0), Str(LMT_MinFH(idx)), Str(LMT_MaxFH(idx)))
            End If
            If mdblFinLength < LMT_MinFL(idx) Or mdblFinLength > LMT_MaxFL(idx) Then
                iErr = 15104
                strError = " Finned Length ({0} in.) is outside of the range of {1} in. thru {2} in."
                AddError(iErr, strError, RFormat(mdblFinLength, 1, 0), Str(LMT_MinFL(idx)), Str(LMT_MaxFL(idx)))
            End If
        Else
            ' The message shows intRows, so in selection mode with no rows set it reports 3 rows.
            iErr = 15106
            strError = "Cannot find Fin Surface for " & Format(mlngTubeOD, "#") & mstrFIN_TYPE & " with " & Format(intRows, "## Rows")
            AddError(iErr, strError)
        End If

        ' Face velocity is checked even when the surface lookup failed.
        If mdblFVStd < LMT_MinFV(idx) Or mdblFVStd > LMT_MaxFV(idx) Then
            iErr = 15107
            strError = "Air face velocity ({0} fpm) is outside the range of {1} thru {2} fpm."
            AddError(iErr, strError, RFormat(mdblFVStd, 1, 0), Str(LMT_MinFV(idx)), Str(LMT_MaxFV(idx)))
        End If

        ' Altitudes from -500 up to, but not including, 19999 are accepted.
        If mdblALTD < -500 Or mdblALTD >= 19999 Then
            iErr = 15109
            strError = "Invalid Altitude."
            AddError(iErr, strError)
        End If

        If mdblEDB < MinEDB Or mdblEDB > MaxEDB Then
            iErr = 15110
            strError = "Entering Dry Bulb is outside the range of {0}F thru {1}F."
            AddError(iErr, strError, Str(MinEDB), Str(MaxEDB))
        End If

        ' A wet bulb equal to the dry bulb passes.
        If mdblEWB > mdblEDB Then
            iErr = 15111
            strError = "Entering Wet Bulb is above the dry bulb."
            AddError(iErr, strError)
        End If

        If mdblEFT < MinEFT Or mdblEFT > MaxEFT Then
            iErr = 15112
            strError = "Entering Fluid Temperature is outside the range of {0}F thru {1}F."
            AddError(iErr, strError, Str(MinEFT), Str(MaxEFT))
        End If

        ' This check is separate from the range check above, so both errors can be added. A
        ' temperature equal to the freezing point also fails.
        If mdblEFT <= FreezingPoint Then
            iErr = 15000 + ERROR_FLUID_EWT_LT_FREEZING
            strError = "Entering Fluid Temperature ({0}F) is at or below the freezing point of the fluid ({1}F)."
            AddError(iErr, strError, RFormat(mdblEFT, 1, 1), RFormat(FreezingPoint, 1, 1))
        End If

        ' A 0% glycol fails and 60% passes; non-glycol fluids skip this check.
        If bGlycol And (mlngGlycolPercent <= 0 Or mlngGlycolPercent > 60) Then
            iErr = 15113
            strError = "Glycol percentage ({0}%) is outside the range of 1 thru 60."
            AddError(iErr, strError, Str(mlngGlycolPercent))
        End If

        ' Rating mode fails only when GPM is not positive and LFT is exactly 0. For example, GPM 0
        ' with LFT 45 passes.
        If mstrExecutionMode = "R" And mdblGPM <= 0 And mdblLFT = 0 Then
            iErr = 15114
            strError = "Either the fluid flow (GPM) or the Leaving Fluid Temperature is required."
            AddError(iErr, strError)
        End If

        ' The product is 0 when either target is 0, so both LDB and LWB are needed. For example,
        ' LDB 55 with LWB 0 fails.
        If mstrExecutionMode = "S" And mdblTargetCapacity = 0 And mdblTargetLDB * mdblTargetLWB = 0 Then
            iErr = 15115
            strError = "Selection needs a Target Capacity or Target LDB and LWB."
            AddError(iErr, strError)
        End If

        ' The match is exact. Conn_Tube upper-cases on write, so the list must hold the same case.
        If Not marrValidConnectionMaterials.Contains(mstrConnTube) Then
            iErr = 15116
            strError = "Illegal Connection Tube Type [" & Trim(mstrConnTube) & "] specified."
            AddError(iErr, strError)
        End If

        ' The conductivities are recomputed from the current inputs and replace any values the
        ' setters left. A result of 0 means no match, and the AHRI flag adds no error.
        mdblTubeConductivity = SetConductivity(CoilType, "T", mlngTubeOD, mstrTubeMatl, mdblTubeThickness, mstrTubeSurface)
        bARITube = CheckARI(CoilType, "T", mlngTubeOD, mstrTubeMatl, mdblTubeThickness, "")
        If mdblTubeConductivity = 0 Then
            iErr = 15117
            strError = "Illegal Tube Material, Thickness, Surface or Conductivity."
            AddError(iErr, strError)
        End If

        mdblFinConductivity = SetConductivity(CoilType, "F", mlngTubeOD, mstrFinMatl, mdblFinThickness, "")
        bARIFin = CheckARI(CoilType, "F", mlngTubeOD, mstrFinMatl, mdblFinThickness, "")
        If mdblFinConductivity = 0 Then
            iErr = 15118
            strError = "Illegal Fin Material, Thickness or Conductivity."
            AddError(iErr, strError)
        End If

        ' True only when no error was added during this call.
        Return mcolALLErrors.Count = nErrors
    End Function

End Class
