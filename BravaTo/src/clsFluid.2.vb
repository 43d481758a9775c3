' Exposes a coil's inputs and computed results as properties, and builds the list of valid circuit
' counts for the chosen fin surface and connection layout. Setting altitude, atmospheric pressure
' or barometric pressure derives the other two through MelneNia. Each of those setters then
' recomputes the face area and reruns CalcAirFlows, so the three site values and the air-flow
' fields stay consistent whichever one is set last. Scalar results are read straight from fields,
' while the Out properties read one result row from per-run collections by a string key. Reads
' that depend on circuits check bNeedCircuits and call GetValidCircuits first, which sets the tube
' count and clears that flag; the error readers can filter messages by a numeric coil prefix.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class clsFluid

#Region "Pulic Properties For Class clsFluid"
    Public Property Altitude() As Double
        Get
            Altitude = mdblALTD
        End Get
        Set(ByVal Value As Double)
            ' Altitude is the pivot for the three site properties: both pressures are derived from
            ' it here, and the other two setters convert their input to altitude first, so all
            ' three always describe the same site.
            mdblALTD = Value
            mdblAtmosphericPressure = MelneNia.HDAtmosphericPressure(mdblALTD)
            mdblBarometricPressure = MelneNia.HDBarometricPressure(mdblALTD)
            ' Face area is fin height times fin length divided by 144; for example, 24 by 36 gives
            ' 864 / 144 = 6.0. It is recomputed before CalcAirFlows because that call takes it as
            ' an input.
            mdblFA = (mdblFinHeight * mdblFinLength) / 144.0#
            ' CalcAirFlows receives the flow value and its type string, the face area, mdblEDB and
            ' the new altitude. It also receives the standard and actual flow fields and their
            ' face-velocity fields, so FVStd and FVOperating are read after a site change.
            CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, _
                         mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
        End Set
    End Property

    Public Property AtmosphericPressure() As Double
        Get
            AtmosphericPressure = mdblAtmosphericPressure
        End Get
        Set(ByVal Value As Double)
            mdblAtmosphericPressure = Value
            ' Altitude is recovered from the given pressure, and barometric pressure is then
            ' derived from that altitude rather than from the input directly.
            mdblALTD = MelneNia.HDAltitude_AP(mdblAtmosphericPressure)
            mdblBarometricPressure = MelneNia.HDBarometricPressure(mdblALTD)
            ' Same face-area and air-flow refresh as in the Altitude setter, so changing the
            ' pressure has the same effect as changing the altitude.
            mdblFA = (mdblFinHeight * mdblFinLength) / 144.0#
            CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, _
                         mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
        End Set
    End Property

    Public Property BarometricPressure() As Double
        Get
            BarometricPressure = mdblBarometricPressure
        End Get
        Set(ByVal Value As Double)
            mdblBarometricPressure = Value
            ' The property getter returns the field assigned on the line above, so the new
            ' barometric pressure is converted to altitude, and atmospheric pressure then follows
            ' from that altitude.
            mdblALTD = MelneNia.HDAltitude_BP(BarometricPressure)
            mdblAtmosphericPressure = MelneNia.HDAtmosphericPressure(mdblALTD)
            mdblFA = (mdblFinHeight * mdblFinLength) / 144.0#
            CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, _
                         mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
        End Set
    End Property

    Public Property FluidType() As Integer
        Get
            FluidType = mlngFluidType
        End Get
        Set(ByVal Value As Integer)
            mlngFluidType = Value
        End Set
    End Property

    Public Property PctGlycol() As Integer
        Get
            PctGlycol = mlngGlycolPercent
        End Get
        Set(ByVal Value As Integer)
            mlngGlycolPercent = Value
        End Set
    End Property

    Public Property LiquidConductivity() As Double
        Get
            LiquidConductivity = mdblSpecConductivity
        End Get
        Set(ByVal Value As Double)
            mdblSpecConductivity = Value
        End Set
    End Property

    Public Property LiquidViscosity() As Double
        Get
            LiquidViscosity = mdblSpecViscosity
        End Get
        Set(ByVal Value As Double)
            mdblSpecViscosity = Value
        End Set
    End Property

    Public Property LiquidDensity() As Double
        Get
            LiquidDensity = mdblSpecDensity
        End Get
        Set(ByVal Value As Double)
            mdblSpecDensity = Value
        End Set
    End Property

    Public Property LiquidSpecificHeat() As Double
        Get
            LiquidSpecificHeat = mdblSpecSpecificHeat
        End Get
        Set(ByVal Value As Double)
            mdblSpecSpecificHeat = Value
        End Set
    End Property

    Public Property LiquidFreezingPoint() As Double
        Get
            LiquidFreezingPoint = mdblSpecFreezingPoint
        End Get
        Set(ByVal Value As Double)
            mdblSpecFreezingPoint = Value
        End Set
    End Property

    Public ReadOnly Property Qcoil() As Double
        Get
            Qcoil = mdblQcoil
        End Get
    End Property

    Public ReadOnly Property QScoil() As Double
        Get
            QScoil = mdblQScoil
        End Get
    End Property

    Public ReadOnly Property DegWt() As Double
        Get
            DegWt = mdblDegWt
        End Get
    End Property

    Public ReadOnly Property MoistAir() As Double
        Get
            MoistAir = mdblMoistAir
        End Get
    End Property

    Public ReadOnly Property FluidVelocity() As Double
        Get
            FluidVelocity = mdblFluidVel
        End Get
    End Property

    Public ReadOnly Property FluidPD() As Double
        Get
            FluidPD = mdblFluidPD
        End Get
    End Property

    Public ReadOnly Property FluidPDTubesRB() As Double
        Get
            FluidPDTubesRB = mdblFluidPDTubesRB
        End Get
    End Property

    Public ReadOnly Property FluidPDHeadersConnections() As Double
        Get
            FluidPDHeadersConnections = mdblFluidPDHeadersConnections
        End Get
    End Property

    Public ReadOnly Property FluidSideThermalResistance() As Double
        Get
            FluidSideThermalResistance = mdblFluidSideThermalResistance
        End Get
    End Property

    Public ReadOnly Property TubeWallThermalResistance() As Double
        Get
            TubeWallThermalResistance = mdblTubeWallThermalResistance
        End Get
    End Property

    Public ReadOnly Property FinThermalResistance() As Double
        Get
            FinThermalResistance = mdblFinThermalResistance
        End Get
    End Property

    Public ReadOnly Property FinEfficiency() As Double
        Get
            FinEfficiency = mdblFinEfficiency
        End Get
    End Property

    Public ReadOnly Property FluidVolume() As Double
        Get
            FluidVolume = mdblFluidVol
        End Get
    End Property

    ''' <summary>
    ''' The setter and getter use different fields: a value set here is stored upper-cased in
    ''' mstrConnSizeSpec, while reads return mstrConnSize, so reading the property does not echo the
    ''' value just assigned.
    ''' </summary>
    Public Property ConnectionSize() As String
        Get
            ConnectionSize = mstrConnSize
        End Get
        Set(ByVal Value As String)
            mstrConnSizeSpec = UCase(Value)
        End Set
    End Property

    Public Property ConnectionNumber() As Long
        Get
            ConnectionNumber = mlngConnNumber
        End Get
        Set(ByVal Value As Long)
            mlngConnNumber = Value
        End Set
    End Property

    Public ReadOnly Property Re() As Double
        Get
            Re = mdblRe
        End Get
    End Property

    Public ReadOnly Property Wfzt() As Double
        Get
            Wfzt = mdblWfzt
        End Get
    End Property

    Public ReadOnly Property CRR() As Double
        Get
            CRR = mdblCRR
        End Get
    End Property

    Public ReadOnly Property EFFfz() As Double
        Get
            EFFfz = mdblEFFfz
        End Get
    End Property

    Public ReadOnly Property Twallfreeze() As Double
        Get
            Twallfreeze = mdblTwallfreeze
        End Get
    End Property

    Public ReadOnly Property TCollar() As Double
        Get
            TCollar = mdblTCollar
        End Get
    End Property

    Public ReadOnly Property APD() As Double
        Get
            APD = mdblAPD
        End Get
    End Property

    Public ReadOnly Property FA() As Double
        Get
            FA = mdblFA
        End Get
    End Property

    Public ReadOnly Property FVStd() As Double
        Get
            FVStd = mdblFVStd
        End Get
    End Property

    Public ReadOnly Property FVOperating() As Double
        Get
            FVOperating = mdblFVOp
        End Get
    End Property

    Public ReadOnly Property Sf() As Double
        Get
            Sf = mdblSf
        End Get
    End Property

    Public ReadOnly Property Sr() As Double
        Get
            Sr = mdblSr
        End Get
    End Property

    Public ReadOnly Property Dot() As Double
        Get
            Dot = mdblDot
        End Get
    End Property

    Public ReadOnly Property Dit() As Double
        Get
            ' Inner diameter is the outer diameter minus two wall thicknesses, e.g. 0.625 - 2 *
            ' 0.02 = 0.585. It is recomputed and cached on every read, so it follows any change to
            ' Dot or the tube thickness.
            mdblDit = mdblDot - 2.0# * mdblTubeThickness
            Dit = mdblDit
        End Get
    End Property

    Public ReadOnly Property RBE() As Double
        Get
            RBE = mdblRBE
        End Get
    End Property

    Public ReadOnly Property NumberTubes() As Integer
        Get
            ' The tube count is only set by GetValidCircuits, so it is rebuilt here when the
            ' circuit list is marked stale. The returned list is stored.
            If bNeedCircuits Then marrValidCircuits = GetValidCircuits()
            NumberTubes = mlngNt
        End Get
    End Property

    Public ReadOnly Property FAD() As Double
        Get
            ' SetFinSurfaceValues runs on every read; when it reports failure the property returns
            ' 0 instead of whatever mdblFad last held.
            If SetFinSurfaceValues() Then
                FAD = mdblFad
            Else
                FAD = 0
            End If
        End Get
    End Property

    Public ReadOnly Property FAW() As Double
        Get
            ' As with FAD, a failed fin-surface lookup yields 0 rather than a stale value.
            If SetFinSurfaceValues() Then
                FAW = mdblFaw
            Else
                FAW = 0
            End If
        End Get
    End Property


#Region "Output Properties for Class clsFluid"

    ''' <summary>
    ''' Counts only the row collection; the Out properties below read their other collections with
    ''' the same string keys, one key per result row.
    ''' </summary>
    Public ReadOnly Property OutCount() As Integer
        Get
            OutCount = mcolOutRows.Count
        End Get
    End Property

    ''' <summary>
    ''' The row number is converted to a string key, so row 3 is looked up by the key "3", not by
    ''' position. Index defaults to 1, the first row, here and in every Out property below.
    ''' </summary>
    Public ReadOnly Property OutRows(Optional ByVal Index As Integer = 1) As Integer
        Get
            OutRows = mcolOutRows.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutSCFM(Optional ByVal Index As Integer = 1) As Double
        Get
            OutSCFM = mcolOutSCFM.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutACFM(Optional ByVal Index As Integer = 1) As Double
        Get
            OutACFM = mcolOutACFM.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutQcoil(Optional ByVal Index As Integer = 1) As Double
        Get
            OutQcoil = mcolOutQcoil.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutQSCoil(Optional ByVal Index As Integer = 1) As Double
        Get
            OutQSCoil = mcolOutQScoil.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutNCirc(Optional ByVal Index As Integer = 1) As Double
        Get
            OutNCirc = mcolOutNCirc.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutTubesCirc(Optional ByVal Index As Integer = 1) As Double
        Get
            OutTubesCirc = mcolOutTubesCirc.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutDroppedTubes(Optional ByVal Index As Integer = 1) As Double
        Get
            OutDroppedTubes = mcolOutDroppedTubes.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutTotalTubes(Optional ByVal Index As Integer = 1) As Double
        Get
            OutTotalTubes = mcolOutTotalTubes.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutLDB(Optional ByVal Index As Integer = 1) As Double
        Get
            OutLDB = mcolOutLDB.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutLWB(Optional ByVal Index As Integer = 1) As Double
        Get
            OutLWB = mcolOutLWB.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutFPI(Optional ByVal Index As Integer = 1) As Integer
        Get
            OutFPI = mcolOutFPI.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutAPD(Optional ByVal Index As Integer = 1) As Double
        Get
            OutAPD = mcolOutAPD.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutGPM(Optional ByVal Index As Integer = 1) As Double
        Get
            OutGPM = mcolOutGPM.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutLFT(Optional ByVal Index As Integer = 1) As Double
        Get
            OutLFT = mcolOutLFT.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutDegWt(Optional ByVal Index As Integer = 1) As Double
        Get
            OutDegWt = mcolOutDegWt.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutMoistAir(Optional ByVal Index As Integer = 1) As Double
        Get
            OutMoistAir = mcolOutMoistAir.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutFluidVel(Optional ByVal Index As Integer = 1) As Double
        Get
            OutFluidVel = mcolOutFluidVel.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutFluidVol(Optional ByVal Index As Integer = 1) As Double
        Get
            OutFluidVol = mcolOutFluidVol.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutConnSize(Optional ByVal Index As Integer = 1) As String
        Get
            OutConnSize = mcolOutConnSize.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutConnNumber(Optional ByVal Index As Integer = 1) As Long
        Get
            OutConnNumber = mcolOutConnNumber.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutFluidPD(Optional ByVal Index As Integer = 1) As Double
        Get
            OutFluidPD = mcolOutFluidPD.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutRe(Optional ByVal Index As Integer = 1) As Double
        Get
            OutRe = mcolOutRe.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutRHOfz(Optional ByVal Index As Integer = 1) As Double
        Get
            OutRHOfz = mcolOutRHOfz.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutCPfz(Optional ByVal Index As Integer = 1) As Double
        Get
            OutCPfz = mcolOutCPfz.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutMUfz(Optional ByVal Index As Integer = 1) As Double
        Get
            OutMUfz = mcolOutMUfz.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutKfz(Optional ByVal Index As Integer = 1) As Double
        Get
            OutKfz = mcolOutKfz.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutVfzConn(Optional ByVal Index As Integer = 1) As Double
        Get
            OutVfzConn = mcolOutVfzConn.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutTwallfreeze(Optional ByVal Index As Integer = 1) As Double
        Get
            OutTwallfreeze = mcolOutTwallfreeze.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutTCollar(Optional ByVal Index As Integer = 1) As Double
        Get
            OutTCollar = mcolOutTCollar.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutFluidPDTubesRB(Optional ByVal Index As Integer = 1) As Double
        Get
            OutFluidPDTubesRB = mcolOutFluidPDTubesRB.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutFluidPDHeadersConnections(Optional ByVal Index As Integer = 1) As Double
        Get
            OutFluidPDHeadersConnections = mcolOutFluidPDHeadersConnections.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutFluidSideThermalResistance(Optional ByVal Index As Integer = 1) As Double
        Get
            OutFluidSideThermalResistance = mcolOutFluidSideThermalResistance.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutTubeWallThermalResistance(Optional ByVal Index As Integer = 1) As Double
        Get
            OutTubeWallThermalResistance = mcolOutTubeWallThermalResistance.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutFinThermalResistance(Optional ByVal Index As Integer = 1) As Double
        Get
            OutFinThermalResistance = mcolOutFinThermalResistance.Item(CStr(Index))
        End Get
    End Property

    Public ReadOnly Property OutFinEfficiency(Optional ByVal Index As Integer = 1) As Double
        Get
            OutFinEfficiency = mcolOutFinEfficiency.Item(CStr(Index))
        End Get
    End Property


    ''' <summary>
    ''' CoilIndex 0 counts every message. A nonzero value counts only messages prefixed with that
    ''' number and a colon, plus any message with no colon at all, which counts as shared by every
    ''' coil.
    ''' </summary>
    Public ReadOnly Property OutErrors_Count(Optional ByVal CoilIndex As Integer = 0) As Integer
        Get
            If bNeedCircuits Then marrValidCircuits = GetValidCircuits()
            Dim iCount As Integer = mcolALLErrors.Count
            Dim Item_Renamed As String
            If CoilIndex Then
                iCount = 0
                For Each Item_Renamed In mcolALLErrors
                    ' Str puts a leading space before a positive number, hence the Trim. For
                    ' CoilIndex 2 the prefix is "2:" and two characters are compared: "2:Low
                    ' velocity" counts, "12:High PD" does not because its first two characters are
                    ' "12", and "No data" counts because it has no colon.
                    If Left(Item_Renamed, Len(Trim(Str(CoilIndex))) + 1) = Trim(Str(CoilIndex)) + ":" Or VB.InStr(Item_Renamed, ":") = 0 Then iCount = iCount + 1
                Next
            End If
            Return iCount
        End Get
    End Property

    ''' <summary>
    ''' Index is passed straight to the error collection when there is no coil filter. With a
    ''' filter, the same matching rule as OutErrors_Count picks the index-th matching message, so
    ''' both properties must be called with the same CoilIndex.
    ''' </summary>
    Public ReadOnly Property OutErrors(ByVal index As Integer, _
                                       Optional ByVal CoilIndex As Integer = 0) As String
        Get
            Dim Item_Renamed As String
            ' This lookup runs even when filtering, so index must also be a valid position in the
            ' whole collection, not only among the filtered messages.
            OutErrors = mcolALLErrors.Item(index)
            If CoilIndex Then
                Dim iCount As Integer = 0
                For Each Item_Renamed In mcolALLErrors
                    If Left(Item_Renamed, Len(Trim(Str(CoilIndex))) + 1) = Trim(Str(CoilIndex)) + ":" Or VB.InStr(Item_Renamed, ":") = 0 Then iCount = iCount + 1
                    ' Everything up to and including the first colon is cut off. A message with no
                    ' colon comes back whole, because InStr returns 0 and Mid then starts at
                    ' position 1.
                    If iCount = index Then OutErrors = Mid(Item_Renamed, InStr(Item_Renamed, ":") + 1) : Exit Property
                Next
            End If
        End Get
    End Property
#End Region

    Public ReadOnly Property ValidConnections() As ArrayList
        Get
            ValidConnections = marrValidConnections
        End Get
    End Property

    ''' <summary>
    ''' Zero-based index straight into the ArrayList, unlike ValidCoilOptions and ValidCircuits,
    ''' which take one-based indexes and subtract 1.
    ''' </summary>
    Public ReadOnly Property ValidConnections(ByVal index As Integer) As String
        Get
            ValidConnections = marrValidConnections.Item(index)
        End Get
    End Property

    Public ReadOnly Property ValidConnections_Count() As Integer
        Get
            ValidConnections_Count = marrValidConnections.Count
        End Get
    End Property

    Public ReadOnly Property ValidConnectionMaterials() As ArrayList
        Get
            ValidConnectionMaterials = marrValidConnectionMaterials
        End Get
    End Property

    ''' <summary>
    ''' Also zero-based, like ValidConnections.
    ''' </summary>
    Public ReadOnly Property ValidConnectionMaterials(ByVal index As Integer) As String
        Get
            ValidConnectionMaterials = marrValidConnectionMaterials.Item(index)
        End Get
    End Property

    Public ReadOnly Property ValidConnectionMaterials_Count() As Integer
        Get
            ValidConnectionMaterials_Count = marrValidConnectionMaterials.Count
        End Get
    End Property

    Public ReadOnly Property ValidFinMaterial() As ArrayList
        Get
            ValidFinMaterial = marrValidFinMaterial
        End Get
    End Property


    Public ReadOnly Property ValidTubeMaterial() As ArrayList
        Get
            ValidTubeMaterial = marrValidTubeMaterial
        End Get
    End Property

    Public ReadOnly Property ValidFinSurfaces() As ArrayList
        Get
            ValidFinSurfaces = marrValidFinSurfaces
        End Get
    End Property

    Public ReadOnly Property ValidCoilOptions(ByVal index As Integer) As String
        Get
            ' One-based: index 1 returns the first option, and index 0 falls outside the list.
            ValidCoilOptions = marrValidCoilOptions.Item(index - 1)
        End Get
    End Property

    Public ReadOnly Property ValidCoilOptions() As System.Collections.ArrayList
        Get
            ValidCoilOptions = marrValidCoilOptions
        End Get
    End Property

    Public ReadOnly Property ValidCoilOptions_Count() As Integer
        Get
            ValidCoilOptions_Count = marrValidCoilOptions.Count
        End Get
    End Property

    Public ReadOnly Property ValidCircuit(ByVal theCircuits As Integer) As Boolean
        Get
            'see if supplied value of number of Circuits is in the list of valid circuits
            Dim sCircuits As String
            ' Str(8) gives " 8" and the trim makes it "8". ArrayList.Contains compares with
            ' Equals, so this finds a match only when the circuit list holds its counts as
            ' strings.
            sCircuits = Str(theCircuits).Trim
            If bNeedCircuits Then marrValidCircuits = GetValidCircuits()
            ValidCircuit = marrValidCircuits.Contains(sCircuits)

        End Get
    End Property

    Public ReadOnly Property ValidCircuits() As ArrayList
        Get
            ' Unlike the other circuit readers, this rebuilds the list on every read whether or
            ' not bNeedCircuits is set, then returns the stored list itself.
            marrValidCircuits = GetValidCircuits()
            ValidCircuits = marrValidCircuits
        End Get
    End Property

    Public ReadOnly Property ValidCircuits(ByVal index As Integer) As Integer
        Get
            If bNeedCircuits Then marrValidCircuits = GetValidCircuits()
            ' One-based index; under Option Strict Off the stored element is converted to Integer
            ' on return.
            ValidCircuits = marrValidCircuits.Item(index - 1)
        End Get
    End Property

    Public ReadOnly Property ValidCircuits_Count() As Integer
        Get
            If bNeedCircuits Then marrValidCircuits = GetValidCircuits()
            ValidCircuits_Count = marrValidCircuits.Count
        End Get
    End Property

    ''' <summary>
    ''' The list is rebuilt from scratch from the current rows, fin height, fin surface and
    ''' connection flags. It also sets mlngNt, which NumberTubes returns, and clears bNeedCircuits,
    ''' so callers that check the flag rely on this being the only place where both are refreshed.
    ''' </summary>
    Private Function GetValidCircuits() As ArrayList
        ' Function returns list of Valid circuits Nckt for this coil (Connection Option + selected
        '      Fin surface) available from your Manufacturer.
        Dim ValidCircuits As New ArrayList

        ValidCircuits.Clear()

        ' Connection layout passed to the circuit routine: 0 when neither flag is set, 1 for
        ' same-end and 2 for both-end. Because the both-end test runs last, it wins if both flags
        ' are true.
        Dim ConnOption As Integer = 0
        If mblnSameEndConn Then ConnOption = 1
        If mblnBothEndConn Then ConnOption = 2

        ' If the fin surface can't be set, the returned list stays empty and mlngNt keeps its
        ' previous value; Sf must be nonzero for the division below.
        If SetFinSurfaceValues() Then 'sets Sf which is needed for routines below
            ' Tubes are rows times fin height divided by the Sf spacing. For example, 4 * 30 / 1.5
            ' = 80, while 4 * 30 / 1.75 = 68.57 becomes 69, because the implicit conversion rounds
            ' to the nearest whole number, with halves going to the even number.
            mlngNt = (mlngRows * mdblFinHeight) / mdblSf
            ' ValidCircuitOptionsCalsatra fills NcircArray and returns how many entries it filled;
            ' the loop below reads those entries from index 1, not 0.
            numCirOptions = ValidCircuitOptionsCalsatra(mlngRows, mlngNt, _
                                                     NcircArray, ConnOption, 0)

            For icir As Integer = 1 To numCirOptions
                AddToList(NcircArray(icir), ValidCircuits, False)
            Next
        End If

        GetValidCircuits = ValidCircuits

        ' Cleared even when the fin surface failed and the list is empty, so later reads that
        ' check the flag reuse that empty list until the flag is set again.
        bNeedCircuits = False

    End Function

#End Region

End Class
