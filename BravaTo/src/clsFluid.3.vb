' Works out the fin-surface geometry of a fin-tube coil from global lookup tables, keeps one
' result row per coil index in parallel keyed collections, gathers error messages, and builds the
' lists of valid fin surfaces, materials and connections. SetFinSurfaceValues must run before
' SaveOutputs, because SaveOutputs copies the current field values (tube count, air flows and the
' rest) into each output collection under the index as a trimmed string key. AddError queues
' messages with a "?:" prefix in mode "S", and SaveOutputs later re-tags those messages with the
' index it saves. CollectValidFinSurfaces calls CollectValidCoilOptions once per tube diameter and
' relies on the material lists that call leaves behind.
Option Strict Off
Option Explicit On

Partial Public Class clsFluid

#Region "Private Fields"
    
#End Region
    
#Region "Private methods"
    
    ''' <summary>
    ''' Returns True only when FinTubeCalcs.SetFinSurface succeeds; on failure the geometry,
    ''' tube-count and CalcHT-derived fields are reset to zero so values from an earlier surface do
    ''' not linger.
    ''' </summary>
    Private Function SetFinSurfaceValues() As Boolean
        SetFinSurfaceValues = False
        ' Face area from fin height and length divided by 144, e.g. 24 x 36 / 144 = 6.0; it must
        ' be set first because CalcAirFlows takes it as an argument.
        Me.mdblFA = Me.mdblFinHeight * Me.mdblFinLength / 144.0#
        GlobalSubs.CalcAirFlows(Me.mdblCFM, Me.mstrCFMT, Me.mdblFA, Me.mdblEDB, Me.mdblALTD, Me.mdblSCFM, Me.mdblFVStd, Me.mdblACFM, Me.mdblFVOp)
        Dim FVStd As Double
        ' When SCFM or face area is zero the product is zero, so a fixed velocity of 500 is used
        ' for the surface lookup instead of the stored standard velocity.
        If ((Me.mdblSCFM * Me.mdblFA) = 0) Then
            FVStd = 500.0#
        Else
            FVStd = Me.mdblFVStd
        End If
        If FinTubeCalcs.SetFinSurface(Me.mlngTubeOD, Me.mstrFIN_TYPE, Me.mlngRows, FVStd, False) Then
            Me.mdblSf = FinTubeCalcs.HtAPDRecord1.coil_sface
            Me.mdblSr = FinTubeCalcs.HtAPDRecord1.coil_sr
            Me.mdblDot = FinTubeCalcs.HtAPDRecord1.coil_dot
            ' Inside diameter is the outside diameter less two wall thicknesses, e.g. 0.625 - 2 x
            ' 0.02 = 0.585.
            Me.mdblDit = (Me.mdblDot - (2 * Me.mdblTubeThickness))
            Me.mdblRBE = FinTubeCalcs.HtAPDRecord1.coil_rbe
            ' CalcHT is called twice with the same inputs, differing only in the last flag; each
            ' result is kept in its own field.
            Me.mdblFad = FinTubeCalcs.CalcHT(Me.mlngTubeOD, Me.mstrFIN_TYPE, Me.mlngFPI, Me.mlngRows, FVStd, True)
            ' A result below 1 is inverted so the stored factor is at least 1, e.g. 0.8 becomes
            ' 1.25; zero is left alone to avoid dividing by zero.
            If ((Me.mdblFad < 1.0#) And Not (Me.mdblFad = 0)) Then
                Me.mdblFad = (1.0# / Me.mdblFad)
            End If
            Me.mdblFaw = FinTubeCalcs.CalcHT(Me.mlngTubeOD, Me.mstrFIN_TYPE, Me.mlngFPI, Me.mlngRows, FVStd, False)
            If ((Me.mdblFaw < 1.0#) And Not (Me.mdblFaw = 0)) Then
                Me.mdblFaw = (1.0# / Me.mdblFaw)
            End If
            ' Tube count is rows times fin height over the Sf spacing, rounded by CInt, e.g. 4 x
            ' 30 / 1.5 = 80.
            Me.mlngNt = CInt(Me.mlngRows * Me.mdblFinHeight / Me.mdblSf)
            SetFinSurfaceValues = True
        End If
        If Not SetFinSurfaceValues Then
            Me.mdblSf = 0.0#
            Me.mdblSr = 0.0#
            Me.mdblDot = 0.0#
            Me.mdblDit = 0.0#
            Me.mlngNt = 0
            Me.mdblFad = 0.0#
            Me.mdblFaw = 0.0#
        End If
        Return SetFinSurfaceValues
    End Function
    
    ''' <summary>
    ''' Accepts 0 up to the number of saved rows inclusive; anything else raises the error before
    ''' the index is stored.
    ''' </summary>
    Public WriteOnly Property SetCoilIndex() As Integer
        Set(ByVal Value As Integer)
            If ((Value < 0) Or (Value > Me.mcolOutRows.Count)) Then
                Err.Raise(-2147206303, "clsFluid=>CoilIndex", "No Output Available at this Index")
            End If
            Me.mintCoilIndex = Value
        End Set
    End Property
    
    ''' <summary>
    ''' Returns the index in the key format SaveOutputs uses: Str puts a leading space before
    ''' non-negative numbers and Trim strips it, so 3 becomes "3". The setter parses with Val, so
    ''' non-numeric text gives 0.
    ''' </summary>
    Private Property CoilIndex() As String
        Get
            If ((Me.mintCoilIndex < 0) Or (Me.mintCoilIndex > Me.mcolOutRows.Count)) Then
                Err.Raise(-2147206303, "clsFluid=>CoilIndex", "No Output Available at this Index")
            End If
            Dim idx As String = Trim(Str(Me.mintCoilIndex))
            Return idx
        End Get
        Set(ByVal Value As String)
            Me.mintCoilIndex = CInt(Val(Value))
        End Set
    End Property
    
    ''' <summary>
    ''' Replaces every output collection and the error collection with empty ones, sets the current
    ''' index to -1 and flags that circuits must be recalculated.
    ''' </summary>
    Private Sub ClearOutCollections()
        Me.mcolOutRows = New Collection
        Me.mcolOutFPI = New Collection
        Me.mcolOutNCirc = New Collection
        Me.mcolOutTubesCirc = New Collection
        Me.mcolOutDroppedTubes = New Collection
        Me.mcolOutTotalTubes = New Collection
        Me.mcolOutLDB = New Collection
        Me.mcolOutLWB = New Collection
        Me.mcolOutSCFM = New Collection
        Me.mcolOutACFM = New Collection
        Me.mcolOutQcoil = New Collection
        Me.mcolOutQScoil = New Collection
        Me.mcolOutAPD = New Collection
        Me.mcolOutGPM = New Collection
        Me.mcolOutLFT = New Collection
        Me.mcolOutDegWt = New Collection
        Me.mcolOutMoistAir = New Collection
        Me.mcolOutFluidVel = New Collection
        Me.mcolOutFluidPD = New Collection
        Me.mcolOutFluidVol = New Collection
        Me.mcolOutConnSize = New Collection
        Me.mcolOutConnNumber = New Collection
        Me.mcolOutRe = New Collection
        Me.mcolOutRHOfz = New Collection
        Me.mcolOutCPfz = New Collection
        Me.mcolOutMUfz = New Collection
        Me.mcolOutKfz = New Collection
        Me.mcolOutVfzConn = New Collection
        Me.mcolOutTwallfreeze = New Collection
        Me.mcolOutTCollar = New Collection
        Me.mcolOutFluidPDTubesRB = New Collection
        Me.mcolOutFluidPDHeadersConnections = New Collection
        Me.mcolOutFluidSideThermalResistance = New Collection
        Me.mcolOutTubeWallThermalResistance = New Collection
        Me.mcolOutFinThermalResistance = New Collection
        Me.mcolOutFinEfficiency = New Collection
        Me.mcolALLErrors = New Collection
        Me.mintCoilIndex = -1
        Me.bNeedCircuits = True
    End Sub
    
    ''' <summary>
    ''' Index 0 removes any row keyed "0" and stores nothing. With On Error/Resume Next a failing
    ''' statement is skipped and the rest still run, e.g. a Remove whose key is missing from one
    ''' collection.
    ''' </summary>
    Private Sub SaveOutputs(ByRef Index As Integer)
        On Error GoTo L0
        Dim idx As String = Trim(Str(Index))
        ' In mode "S" the pending "?:" errors are moved to this index: stale errors for the index
        ' are removed, each pending error is copied with "idx:" replacing its first two
        ' characters, then every pending one is removed. For example "?:00012 - text" saved at
        ' index 3 becomes "3:00012 - text"; at index 0 pending errors are simply discarded.
        If (Me.ExecutionMode = "S") Then
            Dim errPrefix As String = (idx & ":")
            If (Me.mcolALLErrors.Count > 0) Then
                Dim ixx As Integer
                If (Index > 0) Then
                    ' Runs backwards so a removal does not shift items not yet visited.
                    For ixx = Me.mcolALLErrors.Count To 1 Step -1
                        If (Left(CStr(Me.mcolALLErrors(ixx)), Len(errPrefix)) = errPrefix) Then
                            Me.mcolALLErrors.Remove(ixx)
                        End If
                    Next
                    ' The count is taken before the loop so the re-tagged copies appended inside
                    ' it are not visited again.
                    Dim cnt As Integer = Me.mcolALLErrors.Count
                    For ixx = 1 To cnt
                        If (Left(CStr(Me.mcolALLErrors(ixx)), 1) = "?") Then
                            Me.mcolALLErrors.Add((errPrefix & Mid(CStr(Me.mcolALLErrors(ixx)), 3)))
                        End If
                    Next
                End If
                For ixx = Me.mcolALLErrors.Count To 1 Step -1
                    If (Left(CStr(Me.mcolALLErrors(ixx)), 1) = "?") Then
                        Me.mcolALLErrors.Remove(ixx)
                    End If
                Next
            End If
        End If
        ' Only the rows collection is checked; the others are assumed to hold the same keys, and a
        ' mismatch is skipped by the error handler.
        If Me.mcolOutRows.Contains(idx) Then
            Me.mcolOutRows.Remove(idx)
            Me.mcolOutFPI.Remove(idx)
            Me.mcolOutNCirc.Remove(idx)
            Me.mcolOutTubesCirc.Remove(idx)
            Me.mcolOutDroppedTubes.Remove(idx)
            Me.mcolOutTotalTubes.Remove(idx)
            Me.mcolOutLDB.Remove(idx)
            Me.mcolOutLWB.Remove(idx)
            Me.mcolOutSCFM.Remove(idx)
            Me.mcolOutACFM.Remove(idx)
            Me.mcolOutQcoil.Remove(idx)
            Me.mcolOutQScoil.Remove(idx)
            Me.mcolOutAPD.Remove(idx)
            Me.mcolOutGPM.Remove(idx)
            Me.mcolOutLFT.Remove(idx)
            Me.mcolOutDegWt.Remove(idx)
            Me.mcolOutMoistAir.Remove(idx)
            Me.mcolOutFluidVel.Remove(idx)
            Me.mcolOutFluidPD.Remove(idx)
            Me.mcolOutFluidVol.Remove(idx)
            Me.mcolOutConnSize.Remove(idx)
            Me.mcolOutConnNumber.Remove(idx)
            Me.mcolOutRe.Remove(idx)
            Me.mcolOutRHOfz.Remove(idx)
            Me.mcolOutCPfz.Remove(idx)
            Me.mcolOutMUfz.Remove(idx)
            Me.mcolOutKfz.Remove(idx)
            Me.mcolOutVfzConn.Remove(idx)
            Me.mcolOutTwallfreeze.Remove(idx)
            Me.mcolOutTCollar.Remove(idx)
            Me.mcolOutFluidPDTubesRB.Remove(idx)
            Me.mcolOutFluidPDHeadersConnections.Remove(idx)
            Me.mcolOutFluidSideThermalResistance.Remove(idx)
            Me.mcolOutTubeWallThermalResistance.Remove(idx)
            Me.mcolOutFinThermalResistance.Remove(idx)
            Me.mcolOutFinEfficiency.Remove(idx)
        End If
        If (Index > 0) Then
            Me.mcolOutRows.Add(Str(Me.mlngRows), idx, Nothing, Nothing)
            Me.mcolOutFPI.Add(Str(Me.mlngFPI), idx, Nothing, Nothing)
            Me.mcolOutNCirc.Add(Str(Me.mlngCircuits), idx, Nothing, Nothing)
            ' Zero circuits records 0 instead of dividing; otherwise tubes per circuit is
            ' (NumberTubes - DropTubes) / circuits, e.g. (48 - 0) / 6 = 8, and an uneven split is
            ' stored with decimals.
            If (Me.mlngCircuits = 0) Then
                Me.mcolOutTubesCirc.Add(Str(0), idx, Nothing, Nothing)
            Else
                Me.mcolOutTubesCirc.Add(Str((Me.NumberTubes - Me.DropTubes) / Me.mlngCircuits), idx, Nothing, Nothing)
            End If
            Me.mcolOutDroppedTubes.Add(Str(Me.DropTubes), idx, Nothing, Nothing)
            Me.mcolOutTotalTubes.Add(Str(Me.mlngNt), idx, Nothing, Nothing)
            Me.mcolOutLDB.Add(Str(Me.mdblLDB), idx, Nothing, Nothing)
            Me.mcolOutLWB.Add(Str(Me.mdblLWB), idx, Nothing, Nothing)
            Me.mcolOutSCFM.Add(Str(Me.mdblSCFM), idx, Nothing, Nothing)
            Me.mcolOutACFM.Add(Str(Me.mdblACFM), idx, Nothing, Nothing)
            Me.mcolOutQcoil.Add(Str(Me.mdblQcoil), idx, Nothing, Nothing)
            Me.mcolOutQScoil.Add(Str(Me.mdblQScoil), idx, Nothing, Nothing)
            Me.mcolOutAPD.Add(Str(Me.mdblAPD), idx, Nothing, Nothing)
            Me.mcolOutGPM.Add(Str(Me.mdblGPM), idx, Nothing, Nothing)
            Me.mcolOutLFT.Add(Str(Me.mdblLFT), idx, Nothing, Nothing)
            Me.mcolOutDegWt.Add(Str(Me.mdblDegWt), idx, Nothing, Nothing)
            Me.mcolOutMoistAir.Add(Str(Me.mdblMoistAir), idx, Nothing, Nothing)
            Me.mcolOutFluidVel.Add(Str(Me.mdblFluidVel), idx, Nothing, Nothing)
            Me.mcolOutFluidPD.Add(Str(Me.mdblFluidPD), idx, Nothing, Nothing)
            Me.mcolOutFluidVol.Add(Str(Me.mdblFluidVol), idx, Nothing, Nothing)
            Me.mcolOutConnSize.Add(Me.mstrConnSize, idx, Nothing, Nothing)
            Me.mcolOutConnNumber.Add(Str(Me.mlngConnNumber), idx, Nothing, Nothing)
            Me.mcolOutRe.Add(Str(Me.mdblRe), idx, Nothing, Nothing)
            ' Fluid properties are read from mobjFluid at save time, so they reflect its current
            ' state rather than a field of this class.
            Me.mcolOutRHOfz.Add(Str(Me.mobjFluid.LiquidDensity), idx, Nothing, Nothing)
            Me.mcolOutCPfz.Add(Str(Me.mobjFluid.LiquidSpecificHeat), idx, Nothing, Nothing)
            Me.mcolOutMUfz.Add(Str(Me.mobjFluid.LiquidViscosity), idx, Nothing, Nothing)
            Me.mcolOutKfz.Add(Str(Me.mobjFluid.LiquidConductivity), idx, Nothing, Nothing)
            Me.mcolOutVfzConn.Add(Str(Me.mdblVfzConn), idx, Nothing, Nothing)
            Me.mcolOutTwallfreeze.Add(Str(Me.mdblTwallfreeze), idx, Nothing, Nothing)
            Me.mcolOutTCollar.Add(Str(Me.mdblTCollar), idx, Nothing, Nothing)
            Me.mcolOutFluidPDTubesRB.Add(Str(Me.mdblFluidPDTubesRB), idx, Nothing, Nothing)
            Me.mcolOutFluidPDHeadersConnections.Add(Str(Me.mdblFluidPDHeadersConnections), idx, Nothing, Nothing)
            Me.mcolOutFluidSideThermalResistance.Add(Str(Me.mdblFluidSideThermalResistance), idx, Nothing, Nothing)
            Me.mcolOutTubeWallThermalResistance.Add(Str(Me.mdblTubeWallThermalResistance), idx, Nothing, Nothing)
            Me.mcolOutFinThermalResistance.Add(Str(Me.mdblFinThermalResistance), idx, Nothing, Nothing)
            Me.mcolOutFinEfficiency.Add(Str(Me.mdblFinEfficiency), idx, Nothing, Nothing)
            ' The saved row becomes the current coil index.
            Me.mintCoilIndex = Index
        End If
        Exit Sub
L0:
        Resume Next
    End Sub
    
    ''' <summary>
    ''' errString is ByRef, so the numbered form is also written back into the caller's variable. A
    ''' positive number is padded to five digits, e.g. 12 gives "00012 - text"; then {0} to {5} are
    ''' filled from the optional strings. Nothing is recorded when the error collection is Nothing.
    ''' </summary>
    Private Sub AddError(ByRef errNo As Integer, ByRef errString As String, Optional ByVal str1 As String = "", Optional ByVal str2 As String = "", Optional ByVal str3 As String = "", Optional ByVal str4 As String = "", Optional ByVal str5 As String = "", Optional ByVal str6 As String = "")
        If Not (Me.mcolALLErrors Is Nothing) Then
            Dim prefix As String = ""
            If (Me.ExecutionMode = "S") Then
                prefix = "?:"
            End If
            If (errNo > 0) Then
                errString = (Format(errNo, "00000") & (" - " & errString))
            End If
            Dim ErrorText As String = (prefix & errString)
            ErrorText = ErrorText.Replace("{0}", str1)
            ErrorText = ErrorText.Replace("{1}", str2)
            ErrorText = ErrorText.Replace("{2}", str3)
            ErrorText = ErrorText.Replace("{3}", str4)
            ErrorText = ErrorText.Replace("{4}", str5)
            ErrorText = ErrorText.Replace("{5}", str6)
            ' A message equal to one already held, after trimming both, is not added again.
            For Each s As String In Me.mcolALLErrors
                If (Trim(s) = Trim(ErrorText)) Then
                    Exit Sub
                End If
            Next
            Me.mcolALLErrors.Add(ErrorText)
        End If
    End Sub
    
    ''' <summary>
    ''' Clears the destination object the caller passed and refills it with the source items as
    ''' strings, keyed by zero-based position: the first item gets "0", the second "1".
    ''' </summary>
    Private Sub CopyCol(ByVal DestCollection As Collection, ByVal SourceCollection As Collection)
        DestCollection.Clear()
        Dim ix As Integer
        For ix = 1 To SourceCollection.Count
            DestCollection.Add(SourceCollection(ix).ToString, Trim(Str((ix - 1))))
        Next
    End Sub
    
    ''' <summary>
    ''' Walks the surface table and, at each change of tube diameter, rebuilds the option lists for
    ''' that diameter; a diameter with no tube material or no fin material is skipped. CLng rounds
    ''' the diameter before comparison.
    ''' </summary>
    Private Sub CollectValidFinSurfaces()
        Dim ix As Integer
        Dim KeyValue As Long
        Dim prevKeyValue As Long = 0L
        Me.marrValidFinSurfaces.Clear()
        Dim FH As FinTubeCalcs.HeatTr_APD_Record
        Dim cnt As Integer = (FinTubeCalcs.gNumFinSurfaces - 1)
        For ix = 0 To cnt
            FH = FinTubeCalcs.gFinSurfaces(ix)
            KeyValue = CLng(FH.tube_dia)
            If (prevKeyValue <> KeyValue) Then
                CollectValidCoilOptions(KeyValue)
                If ((Me.marrValidTubeMaterial.Count * Me.marrValidFinMaterial.Count) = 0) Then
                    ' prevKeyValue is not updated on a skip, so the next record with that diameter
                    ' repeats the check.
                    Continue For
                End If
            End If
            ' Entry text is the diameter, the character from fin_vin, then "(sface X sr)", trimmed
            ' to drop the leading space Str adds.
            Globals_Calcs.AddToList((Str(FH.tube_dia) & Chr(CInt(FH.fin_vin)) _
                            & " (" & FH.coil_sface & " X " & FH.coil_sr & ")").Trim, _
                    Me.marrValidFinSurfaces, True)
            prevKeyValue = KeyValue
        Next
    End Sub
    
    ''' <summary>
    ''' Only header records ("H") whose coil-type bits overlap this object's CoilType contribute;
    ''' the Contains checks keep each size and material to a single entry.
    ''' </summary>
    Private Sub CollectValidConnectionSizes()
        Dim ix As Integer
        Me.marrValidConnections.Clear()
        Me.marrValidConnectionMaterials.Clear()
        Dim FTH As FinTubeCalcs.FinTube_Record
        Dim cnt As Integer = (FinTubeCalcs.gNumFinTubes - 1)
        For ix = 0 To cnt
            FTH = FinTubeCalcs.gFinsTubesHeaders(ix)
            If ((FTH.CoilTypes And Me.CoilType) <> 0) AndAlso (Trim(FTH.RecordType) = "H") Then
                Dim mat As String = Trim(FTH.Material)
                Dim con As String = Trim(FTH.Surface)
                If Not Me.marrValidConnections.Contains(con) Then
                    Globals_Calcs.AddToList(con, Me.marrValidConnections, False)
                End If
                If Not Me.marrValidConnectionMaterials.Contains(mat) Then
                    Globals_Calcs.AddToList(mat, Me.marrValidConnectionMaterials, True)
                End If
            End If
        Next
    End Sub
    
    ''' <summary>
    ''' A limit of -1 means fin and tube records of every diameter are accepted, while surface
    ''' records are listed only when their diameter equals the limit exactly. Each call clears the
    ''' three lists first, so they hold only the last diameter requested.
    ''' </summary>
    Private Sub CollectValidCoilOptions(Optional ByRef limitTubeOD As Long = -1)
        Dim ix As Integer
        Me.marrValidCoilOptions.Clear()
        Me.marrValidFinMaterial.Clear()
        Me.marrValidTubeMaterial.Clear()
        Dim limitOD As Double = limitTubeOD
        Dim FH As FinTubeCalcs.HeatTr_APD_Record
        Dim cnt As Integer = (FinTubeCalcs.gNumFinSurfaces - 1)
        For ix = 0 To cnt
            FH = FinTubeCalcs.gFinSurfaces(ix)
            Dim coil1 As String = " Surface: " & Str(FH.tube_dia) & " " & Chr(CInt(FH.fin_vin))
            If (limitOD = FH.tube_dia) Then
                Globals_Calcs.AddToList(coil1, Me.marrValidCoilOptions, True)
            End If
        Next
        Dim FTH As FinTubeCalcs.FinTube_Record
        cnt = (FinTubeCalcs.gNumFinTubes - 1)
        For ix = 0 To cnt
            FTH = FinTubeCalcs.gFinsTubesHeaders(ix)
            If ((FTH.CoilTypes And Me.CoilType) <> 0) Then
                Dim coil As String = ""
                Dim mat As String = ""
                Dim rif As String = Trim(FTH.Material) & " " & Format(FTH.Thickness, "0.0000")
                ' The limit is reset per record because the branches below overwrite it.
                limitOD = limitTubeOD
                If (Trim(FTH.RecordType) = "F") Then
                    coil = "   Fin: " & Str(FTH.TubeOD) & "/8 " & rif
                    If (limitTubeOD < 0) Then
                        limitOD = FTH.TubeOD
                    End If
                    If (limitOD = FTH.TubeOD) Then
                        Globals_Calcs.AddToList(rif, Me.marrValidFinMaterial, True)
                    End If
                ElseIf (Trim(FTH.RecordType) = "T") Then
                    mat = ""
                    If (Trim(FTH.Surface) = "R") Then
                        mat = " (Rifled)"
                    End If
                    coil = "  Tube: " & Str(FTH.TubeOD) & "/8 " & rif & mat
                    If (limitTubeOD < 0) Then
                        limitOD = FTH.TubeOD
                    End If
                    If (limitOD = FTH.TubeOD) Then
                        Globals_Calcs.AddToList((rif & mat), Me.marrValidTubeMaterial, True)
                    End If
                ElseIf (Trim(FTH.RecordType) = "H") Then
                    coil = "Header: " & FTH.Surface & "   " & FTH.Material
                    ' Header records take their own diameter as the limit, so a header matching
                    ' the coil type is always listed whatever limit was passed.
                    limitOD = FTH.TubeOD
                End If
                ' CoilType times 256 is the same bit moved up eight places, e.g. CoilType 2 tests
                ' 512; a record with that bit is marked with " *".
                If ((FTH.CoilTypes And (Me.CoilType * 256)) <> 0) Then
                    coil = (coil & " *")
                End If
                If (limitOD = FTH.TubeOD) Then
                    Globals_Calcs.AddToList(coil.Trim, Me.marrValidCoilOptions, True)
                End If
            End If
        Next
    End Sub
#End Region
    
#Region "Public methods"
    
    ''' <summary>
    ''' Reloads limits from the data path; the maximum fluid velocity becomes 9999 when limits are
    ''' off and 10 when they are on.
    ''' </summary>
    Public Sub ClearLimits(Optional ByVal bNoLimits As Boolean = True)
        FinTubeCalcs.ReadLimits(bNoLimits, Me.mstrDataPathName)
        If bNoLimits Then
            Me.mdblMaxFluidVelocity = 9999.0#
        Else
            Me.mdblMaxFluidVelocity = 10.0#
        End If
    End Sub
#End Region
    
End Class
