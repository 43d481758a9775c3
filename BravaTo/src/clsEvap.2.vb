Partial Public Class clsEvap

    ''' <summary>
    ''' Checks the coil against the limit tables at the coil type's index (log2 of CoilType plus
    ''' one), the surface, materials and refrigerant, as clsCondenser.VerifyInputs does for the
    ''' condenser. Every check runs; each failure adds a message, and the inputs are valid when
    ''' none was added. Also sets the surface, fin and tube AHRI flags and the conductivities.
    ''' </summary>
    Public Function VerifyInputs() As Boolean
        Dim iErr As Integer
        Dim strError As String
        Dim intRows As Integer
        ' The table index is log2 of CoilType plus one, rounded by CInt, so CoilType 1 gives 1, 2
        ' gives 2 and 4 gives 3.
        Dim idx As Integer = CInt(Math.Log(CoilType, 2) + 1)
        ' The count is taken before any check, so messages already in the collection do not make
        ' this call fail; only messages added below count.
        Dim nErrors As Integer = mcolALLErrors.Count

        ' A missing MelneNia object adds its status text as the error, and the remaining checks
        ' still run.
        If MelneNia Is Nothing Then
            iErr = 17100
            strError = gstrMelneNiaStatus
            AddError(iErr, strError)
        End If

        ' Selection searches the rows itself; 3 rows stand in for the surface lookup.
        intRows = mlngRows
        If intRows = 0 And mstrExecutionMode = "S" Then intRows = 3

        ' The flag is reset before the lookup so a result from an earlier call cannot carry over.
        bARISurface = False
        ' The fin, row, size and circuiting checks run only when the surface is found; otherwise
        ' the single 17106 error stands in for all of them.
        If SetFinSurface(mlngTubeOD, mstrFIN_TYPE, intRows, mdblFVStd, bARISurface) Then
            If mstrExecutionMode <> "S" Then
                ' Mode "S" skips fins per inch and rows, because mlngRows may still be 0 there.
                If mlngFPI < LMT_MinFPI(idx) Or mlngFPI > LMT_MaxFPI(idx) Then
                    iErr = 17101
                    strError = " Fins per inch ({0} FPI) is outside of the range of  {1} thru {2}."
                    AddError(iErr, strError, RFormat(mlngFPI, 1, 0), Str(LMT_MinFPI(idx)), Str(LMT_MaxFPI(idx)))
                End If
                If mlngRows < LMT_MinRows(idx) Or mlngRows > LMT_MaxRows(idx) Then
                    iErr = 17102
                    strError = " Number of Rows Specified ({0}) is outside of the range of  {1} thru {2}."
                    AddError(iErr, strError, RFormat(mlngRows, 1, 0), Str(LMT_MinRows(idx)), Str(LMT_MaxRows(idx)))
                End If
            End If
            If mdblFinHeight < LMT_MinFH(idx) Or mdblFinHeight > LMT_MaxFH(idx) Then
                iErr = 17103
                strError = " Fin Height ({0} in.) is outside of the range of {1} in. thru {2} in."
                AddError(iErr, strError, RFormat(mdblFinHeight, 1, 0), Str(LMT_MinFH(idx)), Str(LMT_MaxFH(idx)))
            End If
            If mdblFinLength < LMT_MinFL(idx) Or mdblFinLength > LMT_MaxFL(idx) Then
                iErr = 17104
                strError = " Finned Length ({0} in.) is outside of the range of {1} in. thru {2} in."
                AddError(iErr, strError, RFormat(mdblFinLength, 1, 0), Str(LMT_MinFL(idx)), Str(LMT_MaxFL(idx)))
            End If
            ' A rated coil without tubes per circuit must have one of the legal circuit counts.
            If mstrExecutionMode = "R" And mlngTubes = 0 Then
                ' The tube count is rows times fin height over coil_sface, rounded by CInt, so 4
                ' rows of 30 in. with 1.5 gives 80. The connection option is 1 for same-end
                ' connections and 0 otherwise.
                numCirOptions = ValidCircuitOptions(CInt(mlngRows * mdblFinHeight / HtAPDRecord1.coil_sface), NcircArray, If(mblnSameEndConn, 1, 0), 0)
                ' Only entries 1 through numCirOptions are searched, since slot 0 is unused; a
                ' zero or negative option count searches nothing, so any circuit count is then
                ' reported as illegal.
                If Array.IndexOf(NcircArray, mlngCircuits, 1, Math.Max(numCirOptions, 0)) < 0 Then
                    iErr = 17105
                    strError = "Illegal Circuiting Specified."
                    AddError(iErr, strError)
                End If
            End If
        Else
            iErr = 17106
            strError = "Cannot find Fin Surface for " & Format(mlngTubeOD, "#") & mstrFIN_TYPE & " with " & Format(intRows, "## Rows")
            AddError(iErr, strError)
        End If

        ' Face velocity is checked whether or not the surface was found, except in mode "P".
        If mstrExecutionMode <> "P" And (mdblFVStd < LMT_MinFV(idx) Or mdblFVStd > LMT_MaxFV(idx)) Then
            iErr = 17107
            strError = "Air face velocity ({0} fpm) is outside the range of {1} thru {2} fpm."
            AddError(iErr, strError, RFormat(mdblFVStd, 1, 0), Str(LMT_MinFV(idx)), Str(LMT_MaxFV(idx)))
        End If

        ' The refrigerant passes if its number is in the number list or its upper-cased file name
        ' is in the name list.
        If Not (mobjNISTFluid.ValidRefrigerantNumbers.Contains(mintRef) Or mobjNISTFluid.ValidRefrigerantNames.Contains(UCase(mstrRefFileName))) Then
            iErr = 17108
            strError = "Illegal Refrigerant [" & Str(mintRef) & "] specified."
            AddError(iErr, strError)
        End If

        ' Altitudes from -500 up to, but not including, 19999 are accepted.
        If mdblALTD < -500 Or mdblALTD >= 19999 Then
            iErr = 17109
            strError = "Invalid Altitude."
            AddError(iErr, strError)
        End If

        If mdblEDB < LMT_MinEDB(idx) Or mdblEDB > LMT_MaxEDB(idx) Then
            iErr = 17110
            strError = "Entering Dry Bulb is outside the range of {0}F thru {1}F."
            AddError(iErr, strError, Str(LMT_MinEDB(idx)), Str(LMT_MaxEDB(idx)))
        End If

        ' A wet bulb equal to the dry bulb passes; only a higher one fails.
        If mdblEWB < LMT_MinEWB(idx) Or mdblEWB > LMT_MaxEWB(idx) Or mdblEWB > mdblEDB Then
            iErr = 17111
            strError = "Entering Wet Bulb is outside the range of {0}F thru {1}F or above the dry bulb."
            AddError(iErr, strError, Str(LMT_MinEWB(idx)), Str(LMT_MaxEWB(idx)))
        End If

        ' Suction must be strictly below the entering dry bulb, so an equal value fails.
        If mdblTrss < LMT_MinSST(idx) Or mdblTrss > LMT_MaxSST(idx) Or mdblTrss >= mdblEDB Then
            iErr = 17112
            strError = "Saturated Suction Temperature is outside the range of {0}F thru {1}F or not below the entering air."
            AddError(iErr, strError, Str(LMT_MinSST(idx)), Str(LMT_MaxSST(idx)))
        End If

        ' Zero superheat passes, but the liquid temperature must be strictly above suction.
        If mdblSUPHT < 0 Or mdblTrliq <= mdblTrss Then
            iErr = 17113
            strError = "Superheat must not be negative and the liquid temperature must be above the suction temperature."
            AddError(iErr, strError)
        End If

        ' The product is zero when either target is zero, so both LDB and LWB are needed; LDB 55
        ' with LWB 0 and no capacity fails.
        If mstrExecutionMode = "S" And mdblTargetCapacity = 0 And mdblTargetLDB * mdblTargetLWB = 0 Then
            iErr = 17114
            strError = "Selection needs a Target Capacity or Target LDB and LWB."
            AddError(iErr, strError)
        End If

        ' The tube name must match a list entry exactly; it is trimmed only for the message.
        If Not marrValidConnectionMaterials.Contains(mstrConnTube) Then
            iErr = 17115
            strError = "Illegal Connection Tube Type [" & Trim(mstrConnTube) & "] specified."
            AddError(iErr, strError)
        End If

        ' A conductivity of zero marks an invalid tube combination, while the AHRI flag is set
        ' from its own lookup whatever that result is.
        mdblTubeConductivity = SetConductivity(CoilType, "T", mlngTubeOD, mstrTubeMatl, mdblTubeThickness, mstrTubeSurface)
        bARITube = CheckARI(CoilType, "T", mlngTubeOD, mstrTubeMatl, mdblTubeThickness, "")
        If mdblTubeConductivity = 0 Then
            iErr = 17116
            strError = "Illegal Tube Material, Thickness, Surface or Conductivity."
            AddError(iErr, strError)
        End If

        ' Fins follow the same rule as tubes but pass an empty surface.
        mdblFinConductivity = SetConductivity(CoilType, "F", mlngTubeOD, mstrFinMatl, mdblFinThickness, "")
        bARIFin = CheckARI(CoilType, "F", mlngTubeOD, mstrFinMatl, mdblFinThickness, "")
        If mdblFinConductivity = 0 Then
            iErr = 17117
            strError = "Illegal Fin Material, Thickness or Conductivity."
            AddError(iErr, strError)
        End If

        ' The result is True only when no message was added here; for example, 2 messages before
        ' and 2 after gives True.
        Return mcolALLErrors.Count = nErrors
    End Function

End Class
