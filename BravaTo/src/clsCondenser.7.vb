' Builds the condenser's lists of allowed coil, fin and tube choices from the FinTubeCalcs tables,
' and turns the class state into and out of a tilde-separated parameter string. Setting Parameters
' resets the class, applies the string, refreshes the refrigerant and the valid circuits, and then
' rebuilds the choice lists for the current tube OD. Reading Parameters first rebuilds the string
' from the current fields. The three choice lists are class-level state that
' CollectValidCoilOptions empties and refills on each call.
Imports System.Math
Imports GlobalCalcsVB.PrecisionDef
Imports GlobalCalcsVB.Refrigerant
Imports GlobalCalcsVB.UnitConversion
Imports GlobalCalcsVB.MathCustom
Imports GlobalCalcsVB.Correlations
Imports GlobalCalcsVB.Heat
Imports GlobalCalcsVB.Thermo
Imports GlobalCalcsVB.GlobalOptions
Imports GlobalCalcsVB
Imports GlobalCalcsVB.FluidTransport
Imports GlobalCalcsVB.FluidMassTransfer
Imports BravaTo.Globals_Calcs
Imports FinTubeCalcs
Partial Public Class clsCondenser

    ' Outputs

    Private Sub CollectValidCoilOptions(Optional ByRef limitTubeOD As Long = -1)

        ' Fills marrValidCoilOptions with display lines for surfaces, fins, tubes and headers, and
        ' fills the fin and tube material lists with "material thickness" entries. A limitTubeOD
        ' of zero or more keeps only entries for that tube OD. The default of -1 lets each fin and
        ' tube record set its own OD.
        Dim desc As String
        Dim i As Integer
        Dim surfDesc As String

        ' The lists are emptied first, so each call replaces the earlier results rather than
        ' adding to them.
        marrValidCoilOptions.Clear()
        marrValidFinMaterial.Clear()
        marrValidTubeMaterial.Clear()

        Dim TubeOD As Double


        ' The Long limit is held as a Double so it can be compared directly with the table
        ' diameters.
        TubeOD = limitTubeOD

        'Populate coil options first.

        For i = 0 To FinTubeCalcs.gNumFinSurfaces - 1
            ' A surface is listed only when its tube_dia exactly equals TubeOD, so with the
            ' default -1 a surface appears only if its diameter is -1.
            With FinTubeCalcs.gFinSurfaces(i)
                surfDesc = " Surface: " & Str(.tube_dia) & " " & Chr(CInt(.fin_vin))
                If TubeOD = .tube_dia Then AddToList(surfDesc, marrValidCoilOptions, True)
            End With
        Next

        For i = 0 To FinTubeCalcs.gNumFinTubes - 1
            With FinTubeCalcs.gFinsTubesHeaders(i)
                ' Only records that share a bit with CoilType are used. For example, with CoilType
                ' = 2, a record with CoilTypes = 514 passes because 514 And 2 = 2.
                If (.CoilTypes And CoilType) <> 0 Then
                    desc = ""
                    ' The same text is used in the display line and as the material-list entry.
                    ' For example, a Thickness of 0.0045 is written as "0.0045".
                    Dim tubeFinDesc As String = Trim(.Material) & " " & Format(.Thickness, "0.0000")
                    If Trim(.RecordType) = "F" Then
                        ' Str puts a leading space before a non-negative number, so a TubeOD of 3
                        ' gives "Fin:  3/8". The left padding is removed by the Trim at the add
                        ' below.
                        desc = "   Fin: " & Str(.TubeOD) & "/8 " & tubeFinDesc
                        ' With no limit, TubeOD follows this record, so the match below always
                        ' holds and every compatible fin is listed.
                        If limitTubeOD < 0 Then
                            TubeOD = .TubeOD
                        End If
                        If TubeOD = .TubeOD Then
                            AddToList(tubeFinDesc, marrValidFinMaterial, True)
                        End If
                    ElseIf Trim(.RecordType) = "T" Then
                        Dim rifled As String = ""
                        ' The " (Rifled)" suffix also goes into the tube material entry, so rifled
                        ' and plain tubes with the same material and thickness are kept as
                        ' separate choices.
                        If Trim(.Surface) = "R" Then
                            rifled = " (Rifled)"
                        End If
                        desc = "  Tube: " & Str(.TubeOD) & "/8 " & tubeFinDesc & rifled
                        If limitTubeOD < 0 Then
                            TubeOD = .TubeOD
                        End If
                        If TubeOD = .TubeOD Then
                            AddToList(tubeFinDesc & rifled, marrValidTubeMaterial, True)
                        End If
                    ElseIf Trim(.RecordType) = "H" Then
                        desc = "Header: " & .Surface & "   " & .Material
                        ' A header always takes its own OD, so every compatible header is listed
                        ' whatever the limit is.
                        TubeOD = .TubeOD
                    End If
                    ' The coil-type bit shifted up by eight marks a flagged record. With CoilType
                    ' = 2 the mask is 512, so CoilTypes = 514 gets the trailing " *" but CoilTypes
                    ' = 2 does not.
                    If (.CoilTypes And (CoilType * 256)) <> 0 Then
                        desc = desc & " *"
                    End If
                    If TubeOD = .TubeOD Then
                        AddToList(desc.Trim, marrValidCoilOptions, True)
                    End If
                    ' A header takes its own size above, so a positive limit is set back here
                    ' for the records that follow.
                    If limitTubeOD >= 0 Then TubeOD = limitTubeOD
                End If
            End With
        Next


    End Sub
    ''' <summary>
    ''' Get returns the state as a "~"-separated string of name/value pairs. Set loads that state
    ''' and rebuilds everything that depends on it.
    ''' </summary>
    Public Property Parameters() As String
        Get
            ' The string is rebuilt on every read, so it always matches the fields as they stand
            ' at that moment.
            ParametersGetFromClass()
            Return mvarParameters
        End Get
        Set(
            ByVal vData As String)
            ' The order matters here: the class is reset first, then the new string is stored and
            ' applied, and only then is the dependent state worked out from the applied fields.
            Initialize_Class()
            mvarParameters = vData
            ParametersSetForClass()
            ' The value goes through the Ref property using the mintRef that was just applied, not
            ' the previous one.
            Ref = mintRef
            mcolValidCircuits = GetValidCircuits()

            ' This runs last because it reads mlngTubeOD and CoilType as they are after the string
            ' has been applied. A negative mlngTubeOD lists choices for every OD.
            Me.CollectValidCoilOptions(mlngTubeOD)

        End Set
    End Property

    ''' <summary>
    ''' Writes a header pair followed by one name/value pair per field, all joined by "~" into one
    ''' flat sequence. A reader takes the items two at a time.
    ''' </summary>
    Private Sub ParametersGetFromClass()
        Dim sep As String
        Dim params As String
        sep = "~"
        Try

            params = "ParamName" & sep & "ParamValue"
            ' Str always writes numbers with "." as the decimal point, whatever the culture, and
            ' puts a leading space before non-negative values. For example, 12.5 becomes " 12.5".
            params = params & sep & "bNeedCircuits" & sep & Str(bNeedCircuits)
            params = params & sep & "bNeedScCircuits" & sep & Str(bNeedScCircuits)

            params = params & sep & "mblnRifledTube" & sep & Str(mblnRifledTube)
            params = params & sep & "mblnSameEndConn" & sep & Str(mblnSameEndConn)
            params = params & sep & "mblnUseNIST" & sep & Str(mblnUseNIST)

            params = params & sep & "mbNoLimits" & sep & Str(mbNoLimits)

            params = params & sep & "mdblACFM" & sep & Str(mdblACFM)
            params = params & sep & "mdblALTD" & sep & Str(mdblALTD)
            params = params & sep & "mdblAmtSubcooling" & sep & Str(mdblAmtSubcooling)
            params = params & sep & "mdblAPD" & sep & Str(mdblAPD)
            params = params & sep & "mdblAtmosphericPressure" & sep & Str(mdblAtmosphericPressure)
            params = params & sep & "mdblBarometricPressure" & sep & Str(mdblBarometricPressure)
            params = params & sep & "mdblCFM" & sep & Str(mdblCFM)
            params = params & sep & "mdblCoilRefCharge" & sep & Str(mdblCoilRefCharge)
            params = params & sep & "mdblCondTemp" & sep & Str(mdblCondTemp)
            params = params & sep & "mdblDelPrcds" & sep & Str(mdblDelPrcds)
            params = params & sep & "mdblDelPrCoil" & sep & Str(mdblDelPrCoil)
            params = params & sep & "mdblDelPrsc" & sep & Str(mdblDelPrsc)
            params = params & sep & "mdblDit" & sep & Str(mdblDit)
            params = params & sep & "mdblDot" & sep & Str(mdblDot)
            params = params & sep & "mdblDrainHeaderLength" & sep & Str(mdblDrainHeaderLength)
            params = params & sep & "mdblDropTubes" & sep & Str(mdblDropTubes)
            params = params & sep & "mdblEDB" & sep & Str(mdblEDB)
            params = params & sep & "mdblFA" & sep & Str(mdblFA)
            params = params & sep & "mdblFad" & sep & Str(mdblFad)
            params = params & sep & "mdblFFInside" & sep & Str(mdblFFInside)
            params = params & sep & "mdblFFOutside" & sep & Str(mdblFFOutside)
            params = params & sep & "mdblFinConductivity" & sep & Str(mdblFinConductivity)
            params = params & sep & "mdblFinHeight" & sep & Str(mdblFinHeight)
            params = params & sep & "mdblFinLength" & sep & Str(mdblFinLength)
            params = params & sep & "mdblFinThickness" & sep & Str(mdblFinThickness)
            params = params & sep & "mdblFloodedTubes" & sep & Str(mdblFloodedTubes)
            params = params & sep & "mdblCoilVolume" & sep & Str(mdblCoilVolume)
            params = params & sep & "mdblFloodRefCharge" & sep & Str(mdblFloodRefCharge)
            params = params & sep & "mdblFVOp" & sep & Str(mdblFVOp)
            params = params & sep & "mdblFVStd" & sep & Str(mdblFVStd)
            params = params & sep & "mdblGLIDEi" & sep & Str(mdblGLIDEi)
            params = params & sep & "mdblHotGasHeaderLength" & sep & Str(mdblHotGasHeaderLength)
            params = params & sep & "mdblHrq10" & sep & Str(mdblHrq10)
            params = params & sep & "mdblLDB" & sep & Str(mdblLDB)
            params = params & sep & "mdblLiquidHeaderLength" & sep & Str(mdblLiquidHeaderLength)
            params = params & sep & "mdblMaxRefPd" & sep & Str(mdblMaxRefPd)
            params = params & sep & "mdblMflux" & sep & Str(mdblMflux)
            params = params & sep & "mdblMScFlux" & sep & Str(mdblMScFlux)
            params = params & sep & "mdblNcsc" & sep & Str(mdblNcsc)
            params = params & sep & "mdblNominalRefCharge" & sep & Str(mdblNominalRefCharge)
            params = params & sep & "mdblNtsc" & sep & Str(mdblNtsc)
            params = params & sep & "mdblPCQual" & sep & Str(mdblPCQual)
            params = params & sep & "mdblPrq10" & sep & Str(mdblPrq10)
            params = params & sep & "mdblPrq20" & sep & Str(mdblPrq20)
            params = params & sep & "mdblQcds" & sep & Str(mdblQcds)
            params = params & sep & "mdblQcoil" & sep & Str(mdblQcoil)
            params = params & sep & "mdblQsub" & sep & Str(mdblQsub)
            params = params & sep & "mdblRBE" & sep & Str(mdblRBE)
            params = params & sep & "mdblRBL" & sep & Str(mdblRBL)
            params = params & sep & "mdblrQdsQcds" & sep & Str(mdblrQdsQcds)
            params = params & sep & "mdblRTLDS" & sep & Str(mdblRTLDS)
            params = params & sep & "mdblSCFM" & sep & Str(mdblSCFM)
            params = params & sep & "mdblScTubes" & sep & Str(mdblScTubes)
            params = params & sep & "mdblSf" & sep & Str(mdblSf)
            params = params & sep & "mdblSr" & sep & Str(mdblSr)
            params = params & sep & "mdblTargetCapacity" & sep & Str(mdblTargetCapacity)
            params = params & sep & "mdblTargetLDB" & sep & Str(mdblTargetLDB)
            params = params & sep & "mdblTargetLoadPct" & sep & Str(mdblTargetLoadPct)
            params = params & sep & "mdblTargetLRT" & sep & Str(mdblTargetLRT)
            params = params & sep & "mdblTHR" & sep & Str(mdblTHR)
            params = params & sep & "mdblTotalRefCharge" & sep & Str(mdblTotalRefCharge)
            params = params & sep & "mdblTrq10" & sep & Str(mdblTrq10)
            params = params & sep & "mdblTrq20" & sep & Str(mdblTrq20)
            params = params & sep & "mdblTubeConductivity" & sep & Str(mdblTubeConductivity)
            params = params & sep & "mdblTubes" & sep & Str(mdblTubes)
            params = params & sep & "mdblTubeThickness" & sep & Str(mdblTubeThickness)
            params = params & sep & "mdblVaporTemp" & sep & Str(mdblVaporTemp)
            params = params & sep & "mdblVf" & sep & Str(mdblVf)
            params = params & sep & "mdblVtq20" & sep & Str(mdblVtq20)
            params = params & sep & "mdblVtrsc15" & sep & Str(mdblVtrsc15)
            params = params & sep & "mdblVtrv30" & sep & Str(mdblVtrv30)
            params = params & sep & "mdblWr" & sep & Str(mdblWr)

            params = params & sep & "mintCoilIndex" & sep & Str(mintCoilIndex)
            params = params & sep & "mlngCircuits" & sep & Str(mlngCircuits)
            params = params & sep & "mlngCoilType" & sep & Str(mlngCoilType)
            params = params & sep & "mlngFlowType" & sep & Str(mlngFlowType)
            params = params & sep & "mlngFPI" & sep & Str(mlngFPI)
            params = params & sep & "mlngNtc" & sep & Str(mlngNtc)
            params = params & sep & "mlngNumberTubes" & sep & Str(mlngNumberTubes)
            ' This pair is named mlngRef but holds mintRef, so anything that reads the string has
            ' to look it up under the name mlngRef.
            params = params & sep & "mlngRef" & sep & Str(mintRef)
            params = params & sep & "mlngRows" & sep & Str(mlngRows)
            params = params & sep & "mlngScCircuits" & sep & Str(mlngScCircuits)
            params = params & sep & "mlngThreeWayBend" & sep & Str(mlngThreeWayBend)
            params = params & sep & "mlngTubeOD" & sep & Str(mlngTubeOD)

            ' String fields are appended exactly as they are, so the two-at-a-time pairing holds
            ' only while none of them contains a "~".
            params = params & sep & "mstrCFMT" & sep & mstrCFMT
            params = params & sep & "mstrConnTube" & sep & mstrConnTube
            params = params & sep & "mstrDataPathName" & sep & mstrDataPathName
            params = params & sep & "mstrDataVersion" & sep & mstrDataVersion
            params = params & sep & "mstrDLConnSize" & sep & mstrDLConnSize
            params = params & sep & "mstrExecutionMode" & sep & mstrExecutionMode
            params = params & sep & "mstrFIN_TYPE" & sep & mstrFIN_TYPE
            params = params & sep & "mstrFinMatl" & sep & mstrFinMatl
            params = params & sep & "mstrHGConnSize" & sep & mstrHGConnSize
            params = params & sep & "mstrLLConnSize" & sep & mstrLLConnSize
            params = params & sep & "mstrRefFileName" & sep & mstrRefFileName
            params = params & sep & "mstrTubeMatl" & sep & mstrTubeMatl
            params = params & sep & "mstrTubeSurface" & sep & mstrTubeSurface
            params = params & sep & "mstrTag" & sep & mstrTag
            params = params & sep & "msVersion" & sep & msVersion
            ' The result is stored only after the whole string is built. If anything above throws,
            ' the Catch swallows the error and mvarParameters keeps its previous value, which Get
            ' then returns.
            mvarParameters = params

        Catch ex As Exception

        End Try
    End Sub

End Class
