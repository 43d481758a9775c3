' Exposes the condenser's inputs, derived values and results as properties over private fields and
' collections that other parts of the class fill. The Out... readers look up one result row in
' keyed collections, using the row number as a string key. The per-coil connection readers go one
' level deeper, into an array of collections indexed by coil. Several setters recompute dependent
' state right away, such as altitude and air flows, conductivities and valid coil options, and the
' circuit lists are rebuilt lazily when a flag marks them stale. The order in which callers set
' inputs therefore decides which values those recalculations see.
Option Strict Off
Option Explicit On

Partial Public Class clsCondenser

    ''' <summary>
    ''' Each Out... reader turns the row number into a string key, so Index 1 reads the item stored
    ''' under "1", not the first item by position. A key that is not in the collection makes Item
    ''' raise an error rather than return a default, so only rows that were actually stored can be
    ''' read.
    ''' </summary>
    Public ReadOnly Property OutRows(Optional ByVal Index As Integer = 1) As Integer
        Get
            ' CInt converts the stored Object into an integer; the Double readers below use CDbl
            ' the same way.
            OutRows = CInt(mcolOutRows.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutWr(Optional ByVal Index As Integer = 1) As Double
        Get
            OutWr = CDbl(mcolOutWr.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutCoilRefCharge(Optional ByVal Index As Integer = 1) As Double
        Get
            OutCoilRefCharge = CDbl(mcolOutCoilRefCharge.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutTotalRefCharge(Optional ByVal Index As Integer = 1) As Double
        Get
            OutTotalRefCharge = CDbl(mcolOutTotalRefCharge.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutFloodRefCharge(Optional ByVal Index As Integer = 1) As Double
        Get
            OutFloodRefCharge = CDbl(mcolOutFloodRefCharge.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutTrq20(Optional ByVal Index As Integer = 1) As Double
        Get
            OutTrq20 = CDbl(mcolOutTrq20.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutSCFM(Optional ByVal Index As Integer = 1) As Double
        Get
            OutSCFM = CDbl(mcolOutSCFM.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutACFM(Optional ByVal Index As Integer = 1) As Double
        Get
            OutACFM = CDbl(mcolOutACFM.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutRTLDS(Optional ByVal Index As Integer = 1) As Double
        Get
            OutRTLDS = CDbl(mcolOutRTLDS.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutQcds(Optional ByVal Index As Integer = 1) As Double
        Get
            OutQcds = CDbl(mcolOutQcds.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutrQdsQcds(Optional ByVal Index As Integer = 1) As Double
        Get
            OutrQdsQcds = CDbl(mcolOutrQdsQcds.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutQcoil(Optional ByVal Index As Integer = 1) As Double
        Get
            OutQcoil = CDbl(mcolOutQcoil.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutNCirc(Optional ByVal Index As Integer = 1) As Double
        Get
            OutNCirc = CDbl(mcolOutNCirc.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutSCTubes(Optional ByVal Index As Integer = 1) As Double
        Get
            OutSCTubes = CDbl(mcolOutSCTubes.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutSCCirc(Optional ByVal Index As Integer = 1) As Double
        Get
            OutSCCirc = CDbl(mcolOutSCCirc.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutLDB(Optional ByVal Index As Integer = 1) As Double
        Get
            OutLDB = CDbl(mcolOutLDB.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutGLIDEi(Optional ByVal Index As Integer = 1) As Double
        Get
            OutGLIDEi = CDbl(mcolOutGLIDEi.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutFPI(Optional ByVal Index As Integer = 1) As Integer
        Get
            OutFPI = CInt(mcolOutFPI.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutDelPrcds(Optional ByVal Index As Integer = 1) As Double
        Get
            OutDelPrcds = CDbl(mcolOutDelPrcds.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutPrq10(Optional ByVal Index As Integer = 1) As Double
        Get
            OutPrq10 = CDbl(mcolOutPrq10.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutTrq10(Optional ByVal Index As Integer = 1) As Double
        Get
            OutTrq10 = CDbl(mcolOutTrq10.Item(CStr(Index)))
        End Get
    End Property
    ''' <summary>
    ''' This value is not stored in its own collection but worked out on each read from the two
    ''' temperature collections for the same row. For example, Trq20 of 105.0 and Trq10 of 95.0
    ''' under key "1" give 10.0. With Option Strict Off the subtraction is done late-bound on the
    ''' stored Objects.
    ''' </summary>
    Public ReadOnly Property OutAmtSubcooling(Optional ByVal Index As Integer = 1) As Double
        Get
            OutAmtSubcooling = mcolOutTrq20.Item(CStr(Index)) - mcolOutTrq10.Item(CStr(Index))
        End Get
    End Property
    Public ReadOnly Property OutPrq20(Optional ByVal Index As Integer = 1) As Double
        Get
            OutPrq20 = CDbl(mcolOutPrq20.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutDelPrsc(Optional ByVal Index As Integer = 1) As Double
        Get
            OutDelPrsc = CDbl(mcolOutDelPrsc.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutCoilVolume(Optional ByVal Index As Integer = 1) As Double
        Get
            OutCoilVolume = CDbl(mcolOutCoilVolume.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutDelPrCoil(Optional ByVal Index As Integer = 1) As Double
        Get
            OutDelPrCoil = CDbl(mcolOutDelPrCoil.Item(CStr(Index)))
        End Get
    End Property
    ''' <summary>
    ''' The three Conn readers return the stored value as text, so whatever object was added under
    ''' that key is formatted with CStr.
    ''' </summary>
    Public ReadOnly Property OutConnLL(Optional ByVal Index As Integer = 1) As String
        Get
            OutConnLL = CStr(mcolOutConnLL.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutConnHG(Optional ByVal Index As Integer = 1) As String
        Get
            OutConnHG = CStr(mcolOutConnHG.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutConnDL(Optional ByVal Index As Integer = 1) As String
        Get
            OutConnDL = CStr(mcolOutConnDL.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutAPD(Optional ByVal Index As Integer = 1) As Double
        Get
            OutAPD = CDbl(mcolOutAPD.Item(CStr(Index)))
        End Get
    End Property
    ''' <summary>
    ''' Returns how many entries coil iCoil has in its hot-gas list. No range check is made here, so
    ''' iCoil must be a valid slot of the per-coil array.
    ''' </summary>
    Public ReadOnly Property OutConnHGListCount(Optional ByVal iCoil As Integer = 0) As Integer
        Get
            OutConnHGListCount = mcolOutConnHGList(iCoil).Count
        End Get
    End Property
    ''' <summary>
    ''' Accepted coils run from 0 through OutCount inclusive, where OutCount is the number of result
    ''' rows. A coil outside that range yields an empty string instead of indexing the array.
    ''' </summary>
    Public ReadOnly Property OutConnHGList(ByVal iCoil As Integer, ByVal Index As Integer) As String
        Get
            ' VB's And evaluates both comparisons, but both are plain integer tests, so nothing is
            ' lost by not short-circuiting.
            If iCoil >= 0 And iCoil <= OutCount Then
                OutConnHGList = CStr(mcolOutConnHGList(iCoil).Item(CStr(Index)))
            Else
                OutConnHGList = ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the same coil-range rule as OutConnHGList and returns 0.0 for a coil outside
    ''' 0..OutCount.
    ''' </summary>
    Public ReadOnly Property OutConnHGFPM(ByVal iCoil As Integer, ByVal Index As Integer) As Double
        Get
            If iCoil >= 0 And iCoil <= OutCount Then
                OutConnHGFPM = CDbl(mcolOutConnHGFPM(iCoil).Item(CStr(Index)))
            Else
                OutConnHGFPM = 0.0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Besides the range check, this reader looks at the coil's collection count first, so a coil
    ''' with no stored entries returns 0.0 instead of raising on a missing key. A non-empty
    ''' collection still raises if Index is not one of its keys.
    ''' </summary>
    Public ReadOnly Property OutConnHGDelT(ByVal iCoil As Integer, ByVal Index As Integer) As Double
        Get
            Dim iCount As Integer
            ' Sets the default up front, so both the out-of-range branch and the empty-collection
            ' path return 0.0.
            OutConnHGDelT = 0.0
            If iCoil >= 0 And iCoil <= OutCount Then
                iCount = mcolOutConnHGDelT(iCoil).Count
                If iCount > 0 Then
                    OutConnHGDelT = CDbl(mcolOutConnHGDelT(iCoil).Item(CStr(Index)))
                End If
            Else
                OutConnHGDelT = 0.0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Follows the same pattern as OutConnHGDelT: range check, empty check, then a keyed lookup
    ''' with 0.0 as the fallback.
    ''' </summary>
    Public ReadOnly Property OutConnHGDelP(ByVal iCoil As Integer, ByVal Index As Integer) As Double
        Get
            Dim iCount As Integer
            OutConnHGDelP = 0.0
            If iCoil >= 0 And iCoil <= OutCount Then
                iCount = mcolOutConnHGDelP(iCoil).Count
                If iCount > 0 Then
                    OutConnHGDelP = CDbl(mcolOutConnHGDelP(iCoil).Item(CStr(Index)))
                End If
            Else
                OutConnHGDelP = 0.0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same as OutConnHGListCount, applied to the discharge-line collections and without a range
    ''' check.
    ''' </summary>
    Public ReadOnly Property OutConnDLListCount(Optional ByVal iCoil As Integer = 0) As Integer
        Get
            OutConnDLListCount = mcolOutConnDLList(iCoil).Count
        End Get
    End Property
    ''' <summary>
    ''' yy holds the coil's entry count, so an empty list returns "" rather than raising on a
    ''' missing key.
    ''' </summary>
    Public ReadOnly Property OutConnDLList(ByVal iCoil As Integer, ByVal Index As Integer) As String
        Get
            Dim yy As Integer
            OutConnDLList = ""
            If iCoil >= 0 And iCoil <= OutCount Then
                yy = mcolOutConnDLList(iCoil).Count
                If yy > 0 Then
                    OutConnDLList = CStr(mcolOutConnDLList(iCoil).Item(CStr(Index)))
                End If
            Else
                OutConnDLList = ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Follows the guarded pattern: coil in 0..OutCount, a non-empty collection, then a lookup by
    ''' string key, with 0.0 otherwise.
    ''' </summary>
    Public ReadOnly Property OutConnDLFPM(ByVal iCoil As Integer, ByVal Index As Integer) As Double
        Get
            Dim iCount As Integer
            OutConnDLFPM = 0.0
            If iCoil >= 0 And iCoil <= OutCount Then
                iCount = mcolOutConnDLFPM(iCoil).Count
                If iCount > 0 Then
                    OutConnDLFPM = CDbl(mcolOutConnDLFPM(iCoil).Item(CStr(Index)))
                End If
            Else
                OutConnDLFPM = 0.0
            End If
        End Get
    End Property
    Public ReadOnly Property OutConnDLDelT(ByVal iCoil As Integer, ByVal Index As Integer) As Double
        Get
            Dim iCount As Integer
            OutConnDLDelT = 0.0
            If iCoil >= 0 And iCoil <= OutCount Then
                iCount = mcolOutConnDLDelT(iCoil).Count
                If iCount > 0 Then
                    OutConnDLDelT = CDbl(mcolOutConnDLDelT(iCoil).Item(CStr(Index)))
                End If
            Else
                OutConnDLDelT = 0.0
            End If
        End Get
    End Property
    Public ReadOnly Property OutConnDLDelP(ByVal iCoil As Integer, ByVal Index As Integer) As Double
        Get
            Dim iCount As Integer
            OutConnDLDelP = 0.0
            If iCoil >= 0 And iCoil <= OutCount Then
                iCount = mcolOutConnDLDelP(iCoil).Count
                If iCount > 0 Then
                    OutConnDLDelP = CDbl(mcolOutConnDLDelP(iCoil).Item(CStr(Index)))
                End If
            Else
                OutConnDLDelP = 0.0
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same as the other ListCount readers: a direct count with no range check, and coil 0 when the
    ''' argument is omitted.
    ''' </summary>
    Public ReadOnly Property OutConnLLListCount(Optional ByVal iCoil As Integer = 0) As Integer
        Get
            OutConnLLListCount = mcolOutConnLLList(iCoil).Count
        End Get
    End Property
    ''' <summary>
    ''' Returns "" when the coil is out of range or has no entries. Otherwise it returns the entry
    ''' stored under CStr(Index).
    ''' </summary>
    Public ReadOnly Property OutConnLLList(ByVal iCoil As Integer, ByVal Index As Integer) As String
        Get
            Dim iCount As Integer
            OutConnLLList = ""
            If iCoil >= 0 And iCoil <= OutCount Then
                iCount = mcolOutConnLLList(iCoil).Count
                If iCount > 0 Then
                    OutConnLLList = CStr(mcolOutConnLLList(iCoil).Item(CStr(Index)))
                End If
            Else
                OutConnLLList = ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' There is no Else branch here. The 0.0 assigned first is what an out-of-range coil gets, so
    ''' the result matches the other guarded readers.
    ''' </summary>
    Public ReadOnly Property OutConnLLFPM(ByVal iCoil As Integer, ByVal Index As Integer) As Double
        Get
            Dim iCount As Integer
            OutConnLLFPM = 0.0
            If iCoil >= 0 And iCoil <= OutCount Then
                iCount = mcolOutConnLLFPM(iCoil).Count
                If iCount > 0 Then
                    OutConnLLFPM = CDbl(mcolOutConnLLFPM(iCoil).Item(CStr(Index)))
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property OutConnLLDelT(ByVal iCoil As Integer, ByVal Index As Integer) As Double
        Get
            Dim iCount As Integer
            OutConnLLDelT = 0.0
            If iCoil >= 0 And iCoil <= OutCount Then
                iCount = mcolOutConnLLDelT(iCoil).Count
                If iCount > 0 Then
                    OutConnLLDelT = CDbl(mcolOutConnLLDelT(iCoil).Item(CStr(Index)))
                End If
            Else
                OutConnLLDelT = 0.0
            End If
        End Get
    End Property
    Public ReadOnly Property OutConnLLDelP(ByVal iCoil As Integer, ByVal Index As Integer) As Double
        Get
            Dim iCount As Integer
            OutConnLLDelP = 0.0
            If iCoil >= 0 And iCoil <= OutCount Then
                iCount = mcolOutConnLLDelP(iCoil).Count
                If iCount > 0 Then
                    OutConnLLDelP = CDbl(mcolOutConnLLDelP(iCoil).Item(CStr(Index)))
                End If
            Else
                OutConnLLDelP = 0.0
            End If
        End Get
    End Property
    ''' <summary>
    ''' With CoilIndex 0 this returns the size of the whole error list. For any other coil it counts
    ''' the messages prefixed with "&lt;coil&gt;:" plus every message that has no colon at all, so
    ''' general messages count toward each coil. For example, for coil 2 the messages "2:rows",
    ''' "note" and "3:fins" count 2. "12:x" does not count, because its first two characters are
    ''' "12", not "2:".
    ''' </summary>
    Public ReadOnly Property OutErrors_Count(Optional ByVal CoilIndex As Integer = 0) As Integer
        Get
            Dim iCount As Integer
            Dim iCtr As Integer
            Dim strMsg As String
            ' Reading the count first rebuilds the valid-circuit list when it is flagged stale,
            ' because that rebuild can add errors to the list being counted.
            If bNeedCircuits = True Then
                mcolValidCircuits = GetValidCircuits()
            End If
            iCount = mcolALLErrors.Count
            If CoilIndex = 0 Then
                OutErrors_Count = iCount
            Else
                iCtr = 0
                For Each strMsg In mcolALLErrors
                    ' Str puts a leading space before a positive number, and Trim removes it, so
                    ' the prefix compared is exactly "2:" for coil 2.
                    If Left(strMsg, Len(Trim(Str(CoilIndex)) & ":")) = Trim(Str(CoilIndex)) & ":" Or InStr(strMsg, ":") = 0 Then iCtr = iCtr + 1
                Next
                OutErrors_Count = iCtr
            End If
        End Get
    End Property
    ''' <summary>
    ''' Index is 1-based. With CoilIndex 0 it selects from the whole error list and returns the
    ''' message unchanged. For a coil it walks the list with the same matching rule as
    ''' OutErrors_Count and returns the index-th match, so the two properties must agree on which
    ''' messages belong to a coil.
    ''' </summary>
    Public ReadOnly Property OutErrors(ByVal index As Integer, Optional ByVal CoilIndex As Integer = 0) As String
        Get
            Dim strMsg As String
            Dim iCtr As Integer
            ' The positional lookup runs before any filtering. If no per-coil match reaches index,
            ' this unfiltered message is what gets returned, so index must also be within the
            ' whole list's count.
            OutErrors = mcolALLErrors.Item(index)
            If CoilIndex = 0 Then Exit Property

            iCtr = 0
            For Each strMsg In mcolALLErrors
                If Left(strMsg, Len(Trim(Str(CoilIndex)) & ":")) = Trim(Str(CoilIndex)) & ":" Or InStr(strMsg, ":") = 0 Then iCtr = iCtr + 1
                If iCtr = index Then
                    ' Removes everything up to and including the first colon, so "2:rows" becomes
                    ' "rows". A message with no colon has InStr returning 0, which makes Mid start
                    ' at position 1 and return the whole message.
                    OutErrors = Mid(strMsg, InStr(strMsg, ":") + 1)
                    Exit Property
                End If
            Next
        End Get
    End Property

#Region " Valid..., Out... Properties "

    ''' <summary>
    ''' The list-returning Valid... properties hand back the class's own ArrayList rather than a
    ''' copy, so a caller that changes the returned list changes the class's state.
    ''' </summary>
    Public ReadOnly Property ValidConnections() As ArrayList
        Get
            Return marrValidConnections
        End Get
    End Property

    ''' <summary>
    ''' This indexer is 0-based, reading the ArrayList directly, unlike ValidCoilOptions(index).
    ''' </summary>
    Public ReadOnly Property ValidConnections(ByVal index As Integer) As String
        Get
            Return marrValidConnections(index)
        End Get
    End Property

    Public ReadOnly Property ValidConnections_Count() As Integer
        Get
            Return marrValidConnections.Count
        End Get
    End Property

    Public ReadOnly Property ValidConnectionMaterials() As ArrayList
        Get
            Return marrValidConnectionMaterials
        End Get
    End Property

    Public ReadOnly Property ValidConnectionMaterials(ByVal index As Integer) As String
        Get
            Return marrValidConnectionMaterials(index)
        End Get
    End Property

    Public ReadOnly Property ValidConnectionMaterials_Count() As Integer
        Get
            Return marrValidConnectionMaterials.Count
        End Get
    End Property

    Public ReadOnly Property ValidRefrigerants() As ArrayList
        Get
            Return marrValidRefrigerants
        End Get
    End Property

    Public ReadOnly Property ValidRefrigerantNames() As ArrayList
        Get
            Return marrValidRefrigerantNames
        End Get
    End Property

    Public ReadOnly Property ValidFinMaterial() As ArrayList
        Get
            Return marrValidFinMaterial
        End Get
    End Property

    Public ReadOnly Property ValidTubeMaterial() As ArrayList
        Get
            Return marrValidTubeMaterial
        End Get
    End Property

    Public ReadOnly Property ValidFinSurfaces() As ArrayList
        Get
            ValidFinSurfaces = marrValidFinSurfaces
        End Get
    End Property

    ''' <summary>
    ''' This indexer is 1-based: index 1 reads element 0 of the ArrayList.
    ''' </summary>
    Public ReadOnly Property ValidCoilOptions(ByVal index As Integer) As String
        Get
            Return marrValidCoilOptions(index - 1)
        End Get
    End Property

    Public ReadOnly Property ValidCoilOptions() As ArrayList
        Get
            Return marrValidCoilOptions
        End Get
    End Property

    Public ReadOnly Property ValidCoilOptions_Count() As Integer
        Get
            Return marrValidCoilOptions.Count
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other Valid... lists, this builds a fresh ArrayList on every read, so callers get
    ''' a separate list. It first rebuilds the stored circuits if SameEnd or other code has marked
    ''' them stale.
    ''' </summary>
    Public ReadOnly Property ValidCircuits() As ArrayList
        Get
            Dim i As Integer
            Dim marrTemp As ArrayList
            marrTemp = New ArrayList
            If bNeedCircuits = True Then
                mcolValidCircuits = GetValidCircuits()
            End If
            marrTemp.Clear()
            ' The stored circuits are read from position 1 up to Count, and each one is passed
            ' through AddToList into the new list.
            For i = 1 To mcolValidCircuits.Count

                AddToList(mcolValidCircuits(i), marrTemp, False)
            Next

            Return marrTemp
        End Get
    End Property

    ''' <summary>
    ''' Uses the same positions as the loop in ValidCircuits, from 1 to Count, after the same
    ''' stale-flag refresh.
    ''' </summary>
    Public ReadOnly Property ValidCircuits(ByVal index As Integer) As Integer
        Get
            If bNeedCircuits = True Then
                mcolValidCircuits = GetValidCircuits()
            End If
            Return mcolValidCircuits(index)
        End Get
    End Property
    ''' <summary>
    ''' Refreshes the circuit list before counting it, so the count matches what ValidCircuits
    ''' returns afterwards.
    ''' </summary>
    Public ReadOnly Property ValidCircuits_Count() As Integer
        Get
            If bNeedCircuits = True Then
                mcolValidCircuits = GetValidCircuits()
            End If
            Return mcolValidCircuits.Count
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Setting the pressure recomputes, in this order, the altitude, then the atmospheric pressure
    ''' from that altitude, then the face area, and then the air flows from all of them. Because of
    ''' this, the air-flow inputs and the fin height and length must already be set when this is
    ''' assigned, or the flows are worked out from stale values.
    ''' </summary>
    Public Property BarometricPressure() As Double
        Get
            BarometricPressure = mdblBarometricPressure
        End Get
        Set(ByVal Value As Double)
            mdblBarometricPressure = Value
            mdblALTD = MelneNia.HDAltitude_BP(BarometricPressure)
            mdblAtmosphericPressure = MelneNia.HDAtmosphericPressure(mdblALTD)
            ' Face area is fin height times fin length divided by 144; for example, 30 by 48 gives
            ' 1440 / 144 = 10.0. When both dimensions are in inches, this turns square inches into
            ' square feet.
            mdblFA = (mdblFinHeight * mdblFinLength) / 144.0#
            ' Receives the flow, its type, the face area, mdblEDB and the altitude computed just
            ' above, along with the fields for standard and actual flow and face velocity.
            Call CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, _
                          mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)


        End Set
    End Property

    ''' <summary>
    ''' FlowType and CondFlow read and write the same field, so either name sets the flow type for
    ''' both.
    ''' </summary>
    Public Property FlowType() As Integer
        Get
            FlowType = mlngFlowType
        End Get
        Set(ByVal Value As Integer)
            mlngFlowType = Value
        End Set
    End Property
    Public Property CondFlow() As Integer
        Get
            CondFlow = mlngFlowType
        End Get
        Set(ByVal Value As Integer)
            mlngFlowType = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting the tube size recomputes the fin and tube conductivities from the materials,
    ''' thicknesses and tube surface already stored. It then refreshes the fin surface values and
    ''' the list of valid coil options for this size. Materials, thicknesses and RifledTube should
    ''' therefore be set before TubeOD for this recalculation to use them.
    ''' </summary>
    Public Property TubeOD() As Integer
        Get
            TubeOD = mlngTubeOD
        End Get
        Set(ByVal Value As Integer)
            mlngTubeOD = Value
            ' The fin conductivity is asked for with kind "F" and an empty surface code. The tube
            ' one below uses kind "T" and the current tube surface code.
            mdblFinConductivity = FinTubeCalcs.SetConductivity(CoilType, "F", mlngTubeOD, _
                                                               mstrFinMatl, mdblFinThickness, _
                                                               "")

            mdblTubeConductivity = FinTubeCalcs.SetConductivity(CoilType, "T", mlngTubeOD, _
                                                               mstrTubeMatl, mdblTubeThickness, _
                                                               mstrTubeSurface)

            SetFinSurfaceValues()
            Call CollectValidCoilOptions(mlngTubeOD)
        End Set
    End Property

    Public Property SameEnd() As Boolean
        Get
            SameEnd = mblnSameEndConn
        End Get
        Set(ByVal Value As Boolean)
            ' Changing which end the connections are on marks both circuit lists stale. The next
            ' read of ValidCircuits, ValidCircuits_Count or OutErrors_Count then calls
            ' GetValidCircuits again instead of using the old list.
            bNeedCircuits = True
            bNeedScCircuits = True
            mblnSameEndConn = Value
        End Set
    End Property

    Public Property RifledTube() As Boolean
        Get
            RifledTube = mblnRifledTube
        End Get
        Set(ByVal Value As Boolean)

            ' rifled tube MUST be internal finned tube
            ' if user wants rifled tube this sets correct surface mapping
            If Value = True Then
                ' Only the surface code changes here; the tube conductivity computed in the TubeOD
                ' setter is not recomputed until TubeOD is set again.
                mstrTubeSurface = "R"
            Else
                mstrTubeSurface = "S"
            End If
            mblnRifledTube = Value
        End Set
    End Property

    ''' <summary>
    ''' Wr, THR, TargetLoadPct and PCQual simply store the value; no derived state is updated when
    ''' they change.
    ''' </summary>
    Public Property Wr() As Double
        Get
            Wr = mdblWr
        End Get
        Set(ByVal Value As Double)
            mdblWr = Value
        End Set
    End Property

    Public Property THR() As Double
        Get
            THR = mdblTHR
        End Get
        Set(ByVal Value As Double)
            mdblTHR = Value
        End Set
    End Property

    Public Property TargetLoadPct() As Double
        Get
            TargetLoadPct = mdblTargetLoadPct
        End Get
        Set(ByVal Value As Double)
            mdblTargetLoadPct = Value
        End Set
    End Property

    Public Property PCQual() As Double
        Get
            PCQual = mdblPCQual
        End Get
        Set(ByVal Value As Double)
            mdblPCQual = Value
        End Set
    End Property

    ''' <summary>
    ''' The read-only result properties from here on return fields that are written elsewhere in the
    ''' class. They have no per-row key, unlike the Out... readers above.
    ''' </summary>
    Public ReadOnly Property Qcoil() As Double
        Get
            Qcoil = mdblQcoil
        End Get
    End Property

    Public ReadOnly Property Qcds() As Double
        Get
            Qcds = mdblQcds
        End Get
    End Property

    Public ReadOnly Property rQdsQcds() As Double
        Get
            rQdsQcds = mdblrQdsQcds
        End Get
    End Property

    Public ReadOnly Property APD() As Double
        Get
            APD = mdblAPD
        End Get
    End Property

    Public ReadOnly Property DelPrcds() As Double
        Get
            DelPrcds = mdblDelPrcds
        End Get
    End Property

    Public ReadOnly Property CoilRefCharge() As Double
        Get
            CoilRefCharge = mdblCoilRefCharge
        End Get
    End Property

    Public ReadOnly Property TotalRefCharge() As Double
        Get
            TotalRefCharge = mdblTotalRefCharge
        End Get
    End Property

    Public ReadOnly Property DelPrCoil() As Double
        Get
            DelPrCoil = mdblDelPrCoil
        End Get
    End Property

    Public ReadOnly Property FloodRefCharge() As Double
        Get
            FloodRefCharge = mdblFloodRefCharge
        End Get
    End Property

    Public ReadOnly Property Trq20() As Double
        Get
            Trq20 = mdblTrq20
        End Get
    End Property

    Public ReadOnly Property Prq20() As Double
        Get
            Prq20 = mdblPrq20
        End Get
    End Property

    Public ReadOnly Property GLIDEi() As Double
        Get
            GLIDEi = mdblGLIDEi
        End Get
    End Property

    Public ReadOnly Property Vtrv30() As Double
        Get
            Return mdblVtrv30
        End Get
    End Property

    Public ReadOnly Property Vtq20() As Double
        Get
            Return mdblVtq20
        End Get
    End Property

    Public ReadOnly Property Vtrsc15() As Double
        Get
            Return mdblVtrsc15
        End Get
    End Property

    Public ReadOnly Property Mflux() As Double
        Get
            Return mdblMflux
        End Get
    End Property

    Public ReadOnly Property Frcond() As Double
        Get
            Return mdblFrcond
        End Get
    End Property

    Public ReadOnly Property MScFlux() As Double
        Get
            Return mdblMScFlux
        End Get
    End Property

    Public ReadOnly Property Ntsc() As Double
        Get
            Ntsc = mdblNtsc
        End Get
    End Property

    Public ReadOnly Property Qsub() As Double
        Get
            Qsub = mdblQsub
        End Get
    End Property

    Public ReadOnly Property Ncsc() As Double
        Get
            Ncsc = mdblNcsc
        End Get
    End Property

    Public ReadOnly Property DelPrsc() As Double
        Get
            DelPrsc = mdblDelPrsc
        End Get
    End Property

    Public ReadOnly Property Trq10() As Double
        Get
            Trq10 = mdblTrq10
        End Get
    End Property

    Public ReadOnly Property Prq10() As Double
        Get
            Prq10 = mdblPrq10
        End Get
    End Property

    Public ReadOnly Property Hrq10() As Double
        Get
            Hrq10 = mdblHrq10
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored field, whereas OutAmtSubcooling works out the difference from the row
    ''' collections on each read.
    ''' </summary>
    Public ReadOnly Property AmtSubcooling() As Double
        Get
            AmtSubcooling = mdblAmtSubcooling
        End Get
    End Property

    Public ReadOnly Property RTLDS() As Double
        Get
            RTLDS = mdblRTLDS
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

    Public ReadOnly Property Vf() As Double
        Get
            Vf = mdblVf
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
            Dit = mdblDit
        End Get
    End Property

    Public ReadOnly Property RBE() As Double
        Get
            RBE = mdblRBE
        End Get
    End Property

    Public ReadOnly Property RBL() As Double
        Get
            RBL = mdblRBL
        End Get
    End Property
    ''' <summary>
    ''' Nt and NumberTubes are two names for the same field.
    ''' </summary>
    Public ReadOnly Property Nt() As Integer
        Get
            Nt = mlngNumberTubes
        End Get
    End Property

    Public ReadOnly Property NumberTubes() As Integer
        Get
            NumberTubes = mlngNumberTubes
        End Get
    End Property

    Public ReadOnly Property Ntc() As Integer
        Get
            Ntc = mlngNtc
        End Get
    End Property

    ''' <summary>
    ''' Each read calls SetFinSurfaceValues again. If it returns False, this returns 0.0 instead of
    ''' the stored value, so a stale mdblFad is never reported for a surface that could not be set.
    ''' </summary>
    Public ReadOnly Property FAD() As Double
        Get
            If SetFinSurfaceValues() = False Then
                FAD = 0.0#
            Else
                FAD = mdblFad
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the same recompute-on-read rule as FAD: the stored value is returned only when
    ''' SetFinSurfaceValues succeeds.
    ''' </summary>
    Public ReadOnly Property FAW() As Double
        Get
            If SetFinSurfaceValues() = False Then
                FAW = 0.0#
            Else
                FAW = mdblFaw
            End If
        End Get
    End Property
    ''' <summary>
    ''' The number of result rows. It is also the upper bound (inclusive) of the coil range accepted
    ''' by the per-coil connection readers.
    ''' </summary>
    Public ReadOnly Property OutCount() As Integer
        Get
            OutCount = mcolOutRows.Count
        End Get
    End Property

    Public ReadOnly Property FloodedTubes() As Double
        Get
            FloodedTubes = mdblFloodedTubes
        End Get
    End Property
    Public ReadOnly Property CoilVolume() As Double
        Get
            CoilVolume = mdblCoilVolume
        End Get
    End Property
    Public ReadOnly Property NominalRefCharge() As Double
        Get
            NominalRefCharge = mdblNominalRefCharge
        End Get
    End Property


End Class
