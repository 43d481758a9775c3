' Works out condenser coil geometry, the allowed circuit counts and the rating results, and keeps
' them in the class's member fields. GetValidCircuits and GetValidScCircuits turn a tube count
' into lists of allowed circuit counts through ValidCircuitOptions, then clear the bNeedCircuits
' and bNeedScCircuits flags. The ScCircuits count and indexed properties rebuild their cached list
' only while bNeedScCircuits is set. Execute is the main entry point: it computes air flows,
' checks inputs, loads fin surface data and derives tube counts, then picks a path by
' mstrExecutionMode (RateCondenser, DoSelection or DesuperReheat). It then copies or zeroes the
' output fields, and any nonzero code falls into a handler that maps it to a final error code.
Option Strict Off
Option Explicit On

Partial Public Class clsCondenser

   ''' <summary>
   ''' Loads fin surface data for the current airflow and returns the allowed circuit counts as
   ''' strings. The list is filled only when mdblTubes is zero: the tube count is then taken from
   ''' rows and fin height. When mdblTubes is set, the tube count is tubes per circuit times
   ''' mlngCircuits and the returned collection is empty.
   ''' </summary>
   Private Function GetValidCircuits() As Collection
      Dim col As Collection = New Collection
      ' The airflow is refreshed first so that the face velocity below uses the current SCFM and
      ' not a stale value.
      mdblSCFM = GetSCFM()
      Dim inc As Integer

      'Initialize
      If mblnSameEndConn Then
         inc = 1
      Else
         inc = 0
      End If

      'Set Fin Surface Data and Find Number of Tubes
      'Based on the Volume Flow Rate
      mdblFA = mdblFinHeight * mdblFinLength / 144
      mdblVf = mdblSCFM / mdblFA

      ' The HtAPDRecord1 fields are read only after SetFinSurface returns True. On False, every
      ' geometry value below is zeroed instead.
      If FinTubeCalcs.SetFinSurface(mlngTubeOD, _
            mstrFIN_TYPE, _
            mlngRows, _
            mdblVf, _
            False) Then

         mdblSf = FinTubeCalcs.HtAPDRecord1.coil_sface
         mdblDot = FinTubeCalcs.HtAPDRecord1.coil_dot
         ' The inside diameter is the outside diameter minus two wall thicknesses. For example,
         ' 0.375 - 2 * 0.014 = 0.347.
         mdblDit = mdblDot - 2 * mdblTubeThickness
         mdblRBE = FinTubeCalcs.HtAPDRecord1.coil_rbe
         mdblRBL = FinTubeCalcs.HtAPDRecord1.coil_rbl

         ' Forces at least one subcooling circuit before the subcooling tubes are subtracted from
         ' the total.
         If mlngScCircuits = 0 Then mlngScCircuits = 1

         If mdblTubes = 0 Then

            'Needed for circuit routine below
            mlngNumberTubes = CInt(mlngRows * mdblFinHeight / mdblSf)
            mlngNtc = mlngNumberTubes - mlngScCircuits * mdblScTubes

            ' ValidCircuitOptions fills NcircArray from index 1 and returns how many entries it
            ' filled. Str turns each entry into text, with a leading space for a positive number.
            NumCirOptions = ValidCircuitOptions( _
                        mlngNtc, _
                        NcircArray, _
                        inc, 0)

            For i = 1 To NumCirOptions
               col.Add(Str(NcircArray(i)))
            Next
         Else
            ' With tubes per circuit given, there is one option and no list. For example, 12 tubes
            ' * 8 circuits = 96.
            mlngNumberTubes = CInt(mdblTubes * mlngCircuits)
            mlngNtc = mlngNumberTubes - mlngScCircuits * mdblScTubes
            NumCirOptions = 1
         End If

         mdblFad = FinTubeCalcs.CalcHT(mlngTubeOD, _
            mstrFIN_TYPE, _
            mlngFPI, _
            mlngRows, _
            mdblVf, _
            True)

         ' A result below 1 is replaced by its reciprocal, so 0.8 becomes 1.25.
         If mdblFad < 1 Then mdblFad = 1 / mdblFad
      Else
         mdblSf = 0
         mdblDot = 0
         mdblDit = 0
         mlngNumberTubes = 0
         mlngNtc = 0
         mdblFad = 0
      End If

      ' The flag is cleared even when the surface lookup fails, so code that checks it will treat
      ' the result as current.
      bNeedCircuits = False

      GetValidCircuits = col

      Exit Function

   End Function

   ''' <summary>
   ''' Copies the cached mcolValidScCircuits into a new ArrayList through AddToList. Unlike the
   ''' count and indexed forms, it reads the cache as it stands and does not check bNeedScCircuits.
   ''' </summary>
   Public ReadOnly Property ValidScCircuits() As System.Collections.ArrayList
      Get
         Dim alist As New System.Collections.ArrayList()
         Dim i As Integer
         Dim max As Integer

         max = mcolValidScCircuits.Count

         alist.Clear()

         For i = 1 To max
            AddToList(mcolValidScCircuits(i), alist, True)
         Next

         Return alist
      End Get
   End Property

   ''' <summary>
   ''' Rebuilds the cached subcooling circuit list when bNeedScCircuits is set, then returns how
   ''' many options it holds.
   ''' </summary>
   Public ReadOnly Property ValidScCircuits_Count() As Integer
      Get
         If bNeedScCircuits Then
            mcolValidScCircuits = GetValidScCircuits()
         End If
         Return mcolValidScCircuits.Count
      End Get
   End Property

   ''' <summary>
   ''' index is 1-based, as in a VB Collection, and an out-of-range index raises an error. The
   ''' stored strings are converted to Integer on assignment, which Option Strict Off allows.
   ''' </summary>
   Public ReadOnly Property ValidScCircuits(ByVal index As Integer) As Integer

      Get
         If bNeedScCircuits Then
            mcolValidScCircuits = GetValidScCircuits()
         End If

         Dim cir As Integer
         cir = mcolValidScCircuits(index)

         Return cir

      End Get
   End Property

   ''' <summary>
   ''' Recomputes the air flows and loads the fin surface at the standard face velocity. It then
   ''' stores the geometry and the two CalcHT factors, one with True and one with False. It returns
   ''' True only when SetFinSurface finds a surface; otherwise it zeroes those values.
   ''' </summary>
   Private Function SetFinSurfaceValues() As Boolean
      SetFinSurfaceValues = False

      Dim Vf As Double

      mdblFA = mdblFinHeight * mdblFinLength / 144#
      CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)

      'Use default velocity if entered velocity is 0
      If mdblSCFM * mdblFA = 0 Then
         Vf = 500
      Else
         Vf = mdblFVStd
      End If

      If FinTubeCalcs.SetFinSurface(mlngTubeOD, _
              mstrFIN_TYPE, _
              mlngRows, _
              Vf, _
              False) Then

         mdblSf = FinTubeCalcs.HtAPDRecord1.coil_sface
         mdblSr = FinTubeCalcs.HtAPDRecord1.coil_sr
         mdblDot = FinTubeCalcs.HtAPDRecord1.coil_dot
         mdblDit = mdblDot - 2 * mdblTubeThickness
         mdblRBE = FinTubeCalcs.HtAPDRecord1.coil_rbe

         mdblFad = FinTubeCalcs.CalcHT(mlngTubeOD, mstrFIN_TYPE, mlngFPI, mlngRows, Vf, True)

         ' The zero check keeps a zero factor at zero; any other value below 1 is inverted, so 0.5
         ' becomes 2.
         If mdblFad < 1 And mdblFad <> 0 Then mdblFad = 1 / mdblFad

         mdblFaw = FinTubeCalcs.CalcHT(mlngTubeOD, mstrFIN_TYPE, mlngFPI, mlngRows, Vf, False)

         If mdblFaw < 1 And mdblFaw <> 0 Then mdblFaw = 1 / mdblFaw

         SetFinSurfaceValues = True

      Else
         mdblSf = 0
         mdblSr = 0
         mdblDot = 0
         mdblDit = 0
         mlngNumberTubes = 0
         mdblFad = 0
         mdblFaw = 0
      End If

   End Function

   ''' <summary>
   ''' Accepts 0 through mcolOutRows.Count inclusive. Any other value raises an error before
   ''' mintCoilIndex is changed.
   ''' </summary>
   Public WriteOnly Property SetCoilIndex() As Integer

      Set(ByVal value As Integer)
         If value < 0 Or value > mcolOutRows.Count Then
            Err.Raise(-2147203303, "clsCondenser=>CoilIndex", "No Output Available at this Index")
         End If

         mintCoilIndex = value
      End Set
   End Property

   ''' <summary>
   ''' The getter checks the range again, because mcolOutRows may have changed since the index was
   ''' set, and returns the index as trimmed text. The setter parses the text with Val, so
   ''' non-numeric text gives 0, and it does no range check.
   ''' </summary>
   Private Property CoilIndex() As String
      Get
         If mintCoilIndex < 0 Or mintCoilIndex > mcolOutRows.Count Then
            Err.Raise(-2147203303, "clsCondenser=>CoilIndex", "No Output Available at this Index")
         End If

         CoilIndex = Trim(Str(mintCoilIndex))

      End Get

      Set(ByVal value As String)
         mintCoilIndex = Val(value)

      End Set

   End Property

   ''' <summary>
   ''' Lists the allowed circuit counts for the subcooling section. It uses mdblScTubes, rounded by
   ''' CInt, as the tube count, in the same way GetValidCircuits handles the main tubes, and then
   ''' clears bNeedScCircuits.
   ''' </summary>
   Private Function GetValidScCircuits() As Collection
      Dim col As Collection = New Collection
      Dim inc As Integer

      'Initialize
      If mblnSameEndConn Then
         inc = 1
      Else
         inc = 0
      End If

      NumCirOptions = ValidCircuitOptions( _
               CInt(mdblScTubes), _
               NcircArray, _
               inc, 0)

      For i = 1 To NumCirOptions
         col.Add(Str(NcircArray(i)))
      Next

      bNeedScCircuits = False
      GetValidScCircuits = col

   End Function

   ''' <summary>
   ''' Reloads the limits through FinTubeCalcs and records whether they apply. mdblMaxRefPd becomes
   ''' -1 with no limits and 0 otherwise, and Execute passes it to RateCondenser as MaxRefPd.
   ''' </summary>
   Public Sub ClearLimits(Optional ByVal bNoLimits As Boolean = True)
      'left over from older versions that written data to registry

      FinTubeCalcs.ReadLimits(bNoLimits, mstrDataPathName)

      mbNoLimits = bNoLimits
      If mbNoLimits Then
         mdblMaxRefPd = -1
      Else
         mdblMaxRefPd = 0
      End If

   End Sub


   ''' <summary>
   ''' Runs one calculation in the mode given by mstrExecutionMode and fills the output fields. It
   ''' returns 0 on success; otherwise it returns a code set by the ErrorHandler block, which also
   ''' records an error.
   ''' </summary>
   Public Function Execute() As Integer
      Dim returnvalue As Integer
      Dim LDB, Qc As Double
      Dim APD, Prcds As Double
      Dim GLIDEi, Trq20 As Double
      Dim Ntsc As Double
      Dim Qsub As Double
      Dim Ncsc As Double
      Dim DelPrsc As Double, Trq10, TrqDV As Double
      Dim Wr As Double
      Dim dblVtRv30, dblVtQ20, dblVtRsc15, Mflx, MScFlux, dblFRCond As Double
      Dim Qcds, rQdsQcds As Double
      Dim Prq10, EmptyCoil As Double
      Dim Prq20 As Double
      Dim DropDeg As Double
      Dim TAdbIn As Double
      Dim bError As Boolean
      Dim chimney As Long
      Dim ecton As Integer
      Dim NewTqt, DiffSq1, DiffSq2, dblScTubes As Double
      Dim ErrorString As String
      Dim lngtmp As Long
      Dim StoreCollectionHGList As Collection
      Dim StoreCollectionHGFPM As Collection
      Dim StoreCollectionLLList As Collection
      Dim StoreCollectionLLFPM As Collection
      Dim StoreCollectionDLList As Collection
      Dim StoreCollectionDLFPM As Collection
      Dim StoreCollectionLLDelT As Collection
      Dim StoreCollectionLLDelP As Collection
      Dim StoreCollectionDLDelT As Collection
      Dim StoreCollectionDLDelP As Collection
      Dim StoreCollectionHGDelT As Collection
      Dim StoreCollectionHGDelP As Collection

      Dim dblNominalRefCharge As Double
      Dim dblFloodRefCharge As Double
      Dim dblCoilRefCharge As Double
      Dim dblTotalRefCharge As Double
      Dim dblDelPrCoil As Double
      Dim dblCoilVolume As Double

      ' Each call creates a new set of collections. These are the objects stored at index 1 of the
      ' output collections, so they are not shared with an earlier run.
      StoreCollectionHGList = New Collection
      StoreCollectionLLList = New Collection
      StoreCollectionDLList = New Collection
      StoreCollectionHGFPM = New Collection
      StoreCollectionLLFPM = New Collection
      StoreCollectionDLFPM = New Collection
      StoreCollectionLLDelT = New Collection
      StoreCollectionDLDelT = New Collection
      StoreCollectionHGDelT = New Collection
      StoreCollectionLLDelP = New Collection
      StoreCollectionDLDelP = New Collection
      StoreCollectionHGDelP = New Collection

      'save properites that are modified by calling process
      Dim MaxRefPd As Double
      Dim circ As Long
      Dim ntubes As Double
      Dim dtubes As Double
      Dim scircuits As Long
      Dim Nttsc As Double

      ' The rating calls receive these local copies, and the subcooling loop changes them, so
      ' mlngCircuits, mdblTubes, mdblDropTubes and mdblScTubes keep the caller's values.
      MaxRefPd = mdblMaxRefPd
      circ = mlngCircuits
      ntubes = mdblTubes
      dtubes = mdblDropTubes
      scircuits = mlngScCircuits
      Nttsc = mdblScTubes

      ' A runtime error from here on jumps to ErrorHandler, where Err.Number > 0 becomes 20000 +
      ' Err.Number.
      On Error GoTo ErrorHandler

      msVersion = GlobalSubs.DLLVersion()
      mintReturnValue = 0

      '@Calculate_Air_Flows
      Call CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, _
              mdblEDB, mdblALTD, _
              mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)

      ' In mode P this value seeds Qc, which is passed to RateCondenser.
      TAdbIn = mdblTargetCapacity

      ' Mode P fixes altitude at 0. It defaults SCFM to face area * 500 when SCFM is zero, and
      ' sets entering dry bulb to 95 when it is below 30.
      If mstrExecutionMode = "P" Then
         mdblALTD = 0
         If mdblSCFM = 0 Then
            mdblSCFM = mdblFA * 500
         End If

         If mdblEDB < 30 Then
            mdblEDB = 95
         End If

         Qc = TAdbIn
      End If

      ' When limits are enforced, a failed check returns -1 at once. When mbNoLimits is set, the
      ' run goes on, and the -1 is later overwritten by the result.
      If Not VerifyInputs() Then
         Execute = -1
         mintReturnValue = Execute
         If Not mbNoLimits Then
            Exit Function
         End If
      End If

      'Clear Out any Retained Values
      ClearOutCollections()

      'Set Fin Surface Data
      mdblFA = mdblFinHeight * mdblFinLength / 144
      ' The face velocity uses SCFM after any mode P default, so it must come after that block.
      mdblVf = mdblSCFM / mdblFA       '@Define_Fin_Surface_Data,_Ln_1

      If FinTubeCalcs.SetFinSurface( _
            mlngTubeOD, _
            mstrFIN_TYPE, _
            mlngRows, _
            mdblVf, _
            False) Then

         'Find Number of Tubes
         mdblSr = FinTubeCalcs.HtAPDRecord1.coil_sr
         mdblSf = FinTubeCalcs.HtAPDRecord1.coil_sface
         mdblDot = FinTubeCalcs.HtAPDRecord1.coil_dot
         mdblRBE = FinTubeCalcs.HtAPDRecord1.coil_rbe
         mdblRBL = FinTubeCalcs.HtAPDRecord1.coil_rbl

         mdblDit = mdblDot - 2 * mdblTubeThickness
         ' Same tube count formula as GetValidCircuits. Here Nttsc is subtracted once and is not
         ' multiplied by the number of subcooling circuits.
         mlngNumberTubes = CInt(mlngRows * mdblFinHeight / mdblSf)

         mlngNtc = mlngNumberTubes - Nttsc

         'Set sat'd & gas props
         mobjNISTFluid.FilePath = mstrDataPathName

         ' mintRef = 0 selects a fluid by file name, only if one is given. Any other value selects
         ' a fluid by number and applies the NIST flag.
         If mintRef = 0 Then
            If mstrRefFileName <> "" Then
               mobjNISTFluid.FluidName = mstrRefFileName
            End If
         Else
            mobjNISTFluid.FluidNumber = mintRef
            mobjNISTFluid.UseNist = mblnUseNIST
         End If

         bError = False

         ' Mode L starts with no subcooling tubes, so the first pass rates the whole coil. For
         ' example, 96 tubes over 8 circuits gives 12 tubes per circuit.
         If mstrExecutionMode = "L" Then
            Trq10 = mdblTargetLRT
            Nttsc = 0       'set subcooling circuit tubes to zero
            ntubes = ((mlngNumberTubes - (Nttsc * mdblNcsc)) / circ)
         End If

         ecton = 0
         dblNominalRefCharge = 0
         ' RateCondenser may change chimney, and its final value is stored as
         ' mlngThreeWayBendPosition.
         chimney = mlngThreeWayBend

         Select Case mstrExecutionMode

            Case "R", "P", "L"

               ' Modes R and P make one pass. Mode L repeats while RateCondenser returns 0, until
               ' Trq10 is within 0.045 of the target, an error is recorded, or ecton goes above
               ' 10.
               Do While Not bError
                  EmptyCoil = 0

                  'Call coil rate code
                  returnvalue = Condenser.RateCondenser(mstrExecutionMode, _
                       mlngFlowType, _
                       mlngTubeOD, _
                       mstrFIN_TYPE, _
                       mlngFPI, _
                       mlngRows, _
                       mdblFinHeight, _
                       mdblFinLength, _
                       circ, _
                       ntubes, _
                       dtubes, _
                       mblnRifledTube, _
                       mblnSameEndConn, _
                       mdblFFInside, _
                       mdblFFOutside, _
                       mdblSr, _
                       mdblSf, _
                       mdblDot, _
                       mdblDit, _
                       mdblRBE, _
                       mdblRBL, _
                       mdblTubeConductivity, _
                       mdblFinThickness, _
                       mdblFinConductivity, _
                       mdblSCFM, _
                       mdblEDB, _
                       mobjNISTFluid, _
                       mdblVaporTemp, _
                       mdblCondTemp, _
                       MaxRefPd, _
                       scircuits, _
                       Nttsc, _
                       mstrConnTube, _
                       mdblHotGasHeaderLength, _
                       mdblDrainHeaderLength, _
                       mdblLiquidHeaderLength, _
                       EmptyCoil, _
                       chimney, _
                       Wr, _
                       Qc, _
                       LDB, _
                       APD, _
                       Prcds, _
                       Qcds, _
                       rQdsQcds, _
                       Trq20, _
                       Prq20, _
                       GLIDEi, _
                       Ntsc, _
                       Qsub, _
                       Ncsc, _
                       DelPrsc, _
                       Trq10, _
                       Prq10, _
                       mdblHrq10, _
                       dblDelPrCoil, _
                       dblCoilRefCharge, _
                       dblTotalRefCharge, _
                       dblFloodRefCharge, _
                       dblVtRv30, _
                       dblVtQ20, _
                       dblVtRsc15, _
                       Mflx, _
                       MScFlux, _
                       dblCoilVolume, _
                       dblFRCond, _
                       StoreCollectionHGList, _
                       StoreCollectionLLList, _
                       StoreCollectionDLList, _
                       StoreCollectionHGFPM, _
                       StoreCollectionLLFPM, _
                       StoreCollectionDLFPM, _
                       StoreCollectionHGDelT, _
                       StoreCollectionLLDelT, _
                       StoreCollectionDLDelT, _
                       StoreCollectionHGDelP, _
                       StoreCollectionLLDelP, _
                       StoreCollectionDLDelP)

                  ' The mode and ecton checks come before returnvalue, so modes R and P stop after
                  ' one pass whatever the result. Mode L stops after ecton 10 and keeps that
                  ' pass's outputs.
                  If mstrExecutionMode <> "L" Or ecton > 10 Then
                     bError = True
                  ElseIf returnvalue = 0 Then
                     'check if subcooling circuit generates necessary subcooling
                     mdblNcsc = circ
                     mlngScCircuits = circ
                     ' The test uses the TargetLRT property, while the rest of the loop uses
                     ' mdblTargetLRT.
                     If Math.Abs(Trq10 - TargetLRT) < 0.045 Then
                        'done, no change
                        bError = True
                     ElseIf ecton = 0 Then
                        ' TrqDV keeps the leaving temperature with no subcooling tubes. Later
                        ' passes scale from it.
                        TrqDV = Trq10
                        dblNominalRefCharge = dblTotalRefCharge
                        ' With no subcooling tubes the leaving temperature is already below
                        ' target, so adding tubes cannot help. Error 18130 is recorded and
                        ' returned, and the loop ends after this pass.
                        If TrqDV < mdblTargetLRT Then

                           ErrorString = String.Format("ERROR finding Leaving Refrigerant Temp.  Trq10 = {0}, TargetLRT = {1}", RFormat(Trq10, 1, -1), RFormat(mdblTargetLRT, 1, -1))

                           lngtmp = 18130
                           AddError(lngtmp, ErrorString, "", "", "", "", "", "")
                           returnvalue = lngtmp

                           bError = True
                        End If

                        'determine how many tubes needed
                        dblScTubes = ((NumberTubes * 0.15) / mdblNcsc) * ((Trq10 - mdblTargetLRT) / (Trq10 - mdblEDB)) / 0.6
                        ecton = ecton + 1

                     Else

                        ' Later passes scale linearly from the no-subcooling temperature. For
                        ' example, 2 tubes with TrqDV 110, target 100 and Trq10 104 give 2 * 10 /
                        ' 6 = 3.33. Converge then updates dblScTubes and ecton from that value.
                        NewTqt = dblScTubes * (TrqDV - mdblTargetLRT) / (TrqDV - Trq10)
                        Converge(dblScTubes, NewTqt, DiffSq1, DiffSq2, ecton, 0.001, 0.05)

                     End If

                     Nttsc = dblScTubes

                     ' Assigning to a Long rounds half to even, so with a three-way bend 7
                     ' circuits give 3.5, which becomes 4, while 5 give 2.5, which becomes 2.
                     If ThreeWayBend <> 0 Then
                        scircuits = circ / 2.0#
                     Else
                        scircuits = circ
                     End If

                     ' The tubes left over per main circuit. For example, (96 - 2 * 8) / 8 = 10.
                     ntubes = (mlngNumberTubes - (Nttsc * scircuits)) / circ
                     mdblFloodedTubes = Nttsc * mdblNcsc
                     mdblNominalRefCharge = dblNominalRefCharge

                  Else
                     bError = True
                  End If
               Loop

               ' Outputs are copied only on success. The amount of subcooling is Trq20 - Trq10.
               If returnvalue = 0 Then

                  mdblLDB = LDB
                  mdblQcoil = Qc
                  mdblAPD = APD
                  mdblDelPrcds = Prcds
                  mdblTrq20 = Trq20
                  mdblGLIDEi = GLIDEi
                  mdblNtsc = Ntsc
                  mdblQsub = Qsub
                  mdblNcsc = Ncsc
                  mdblDelPrsc = DelPrsc
                  mdblTrq10 = Trq10
                  mdblWr = Wr
                  mdblVtrv30 = dblVtRv30
                  mdblVtq20 = dblVtQ20
                  mdblVtrsc15 = dblVtRsc15
                  mdblMflux = Mflx
                  mdblMScFlux = MScFlux
                  mdblFrcond = dblFRCond
                  mdblRTLDS = 0
                  mdblQcds = Qcds
                  mdblrQdsQcds = rQdsQcds
                  mdblPrq10 = Prq10
                  mdblTrq10 = Trq10
                  mdblPrq20 = Prq20
                  mdblDelPrsc = DelPrsc
                  mdblDelPrCoil = dblDelPrCoil
                  mdblCoilVolume = dblCoilVolume
                  mdblCoilRefCharge = dblCoilRefCharge
                  mdblTotalRefCharge = dblTotalRefCharge
                  mdblFloodRefCharge = dblFloodRefCharge
                  mdblAmtSubcooling = mdblTrq20 - mdblTrq10
                  ' These lookups use the key "0". If RateCondenser left no item under that key,
                  ' the lookup raises an error and control goes to ErrorHandler.
                  mstrHGConnSize = StoreCollectionHGList("0")
                  mstrLLConnSize = StoreCollectionLLList("0")
                  mstrDLConnSize = StoreCollectionDLList("0")

                  'add collections to output collection
                  mcolOutConnHGList(1) = StoreCollectionHGList
                  mcolOutConnLLList(1) = StoreCollectionLLList
                  mcolOutConnDLList(1) = StoreCollectionDLList
                  mcolOutConnHGFPM(1) = StoreCollectionHGFPM
                  mcolOutConnLLFPM(1) = StoreCollectionLLFPM
                  mcolOutConnDLFPM(1) = StoreCollectionDLFPM
                  mcolOutConnHGDelT(1) = StoreCollectionHGDelT
                  mcolOutConnLLDelT(1) = StoreCollectionLLDelT
                  mcolOutConnDLDelT(1) = StoreCollectionDLDelT
                  mcolOutConnHGDelP(1) = StoreCollectionHGDelP
                  mcolOutConnLLDelP(1) = StoreCollectionLLDelP
                  mcolOutConnDLDelP(1) = StoreCollectionDLDelP

                  mlngThreeWayBendPosition = chimney

                  ' Outputs are saved only when the output check returns 0. A nonzero result
                  ' becomes the value Execute returns.
                  returnvalue = VerifyARIOutputs(1)
                  If returnvalue = 0 Then
                     SaveOutputs(1)
                  End If

               Else

                  ' On failure every output is zeroed, so the properties do not report the
                  ' previous run.
                  mdblLDB = 0
                  mdblQcoil = 0
                  mdblAPD = 0
                  mdblDelPrcds = 0
                  mdblTrq20 = 0
                  mdblGLIDEi = 0
                  mdblNtsc = 0
                  mdblQsub = 0
                  mdblNcsc = 0
                  mdblDelPrsc = 0
                  mdblTrq10 = 0
                  mdblWr = 0
                  mdblVtrv30 = 0
                  mdblVtq20 = 0
                  mdblVtrsc15 = 0
                  mdblMflux = 0
                  mdblMScFlux = 0
                  mdblFrcond = 0
                  mdblRTLDS = 0
                  mdblPrq10 = 0
                  mdblTrq10 = 0
                  mdblPrq20 = 0
                  mdblDelPrsc = 0
                  mdblDelPrCoil = 0
                  mdblCoilVolume = 0
                  mdblCoilRefCharge = 0
                  mdblTotalRefCharge = 0
                  mdblFloodRefCharge = 0
                  mdblAmtSubcooling = 0
                  mstrLLConnSize = ""
                  mstrDLConnSize = ""
                  mstrHGConnSize = ""

               End If

            ' Modes S and C hand the whole run to DoSelection, and its code is returned.
            Case "S", "C"

               returnvalue = DoSelection()

               Exit Select

            ' Mode O runs nothing, and returnvalue keeps its initial 0, so Execute returns
            ' success.
            Case "O"

            ' Mode D fills only the hot gas collections, so only they are copied to the outputs.
            Case "D"

               returnvalue = Reclaim.DesuperReheat("D", _
                               mlngTubeOD, _
                               mstrFIN_TYPE, _
                               mlngFPI, _
                               mlngRows, _
                               mdblFinHeight, _
                               mdblFinLength, _
                               circ, _
                               mblnSameEndConn, _
                               mdblFFInside, _
                               mdblFFOutside, _
                               mdblSr, _
                               mdblSf, _
                               mdblDot, _
                               mdblDit, _
                               mdblRBE, _
                               mdblTubeConductivity, _
                               mdblFinThickness, _
                               mdblFinConductivity, _
                               mdblSCFM, _
                               mdblEDB, _
                               mobjNISTFluid, _
                               mdblVaporTemp, _
                               mdblCondTemp, _
                               mstrConnTube, _
                               LDB, _
                               Qc, _
                               APD, _
                               Prcds, _
                               Trq20, _
                               GLIDEi, _
                               Ntsc, _
                               Qsub, _
                               Ncsc, _
                               DelPrsc, _
                               Trq10, _
                               mdblWr, _
                               DropDeg, _
                               StoreCollectionHGList, _
                               StoreCollectionHGFPM, _
                               StoreCollectionHGDelT, _
                               StoreCollectionHGDelP)

               If (returnvalue = 0) Then

                  mdblLDB = LDB
                  mdblQcoil = Qc
                  mdblAPD = APD
                  mdblDelPrcds = Prcds
                  mdblTrq20 = Trq20
                  mdblGLIDEi = GLIDEi
                  mdblNtsc = Ntsc
                  mdblQsub = Qsub
                  mdblNcsc = Ncsc
                  mdblDelPrsc = DelPrsc
                  mdblTrq10 = Trq10

                  mdblRTLDS = DropDeg
                  mstrHGConnSize = StoreCollectionHGList("0")

                  'add collections to output collection
                  mcolOutConnHGList(1) = StoreCollectionHGList
                  mcolOutConnHGFPM(1) = StoreCollectionHGFPM
                  mcolOutConnHGDelT(1) = StoreCollectionHGDelT
                  mcolOutConnHGDelP(1) = StoreCollectionHGDelP

                  returnvalue = VerifyARIOutputs(1)
                  If returnvalue = 0 Then
                     SaveOutputs(1)
                  End If

               Else
                  ' Codes 18200, 18210 and 18130 get a message here. Any other nonzero code goes
                  ' to the handler without one.
                  If (returnvalue = 18200) Then
                     ErrorString = "Selection Not Possible."
                     AddError(returnvalue, ErrorString, "", "", "", "", "", "")
                  ElseIf (returnvalue = 18210) Then
                     ErrorString = "Minimum Coil Produces Condensing - Consider Reheat Coil"
                     AddError(returnvalue, ErrorString, "", "", "", "", "", "")
                  ElseIf (returnvalue = 18130) Then
                     ErrorString = "ERROR finding Leaving Refrigerant Temp."
                     AddError(returnvalue, ErrorString, "", "", "", "", "", "")
                  End If

                  mdblLDB = 0
                  mdblQcoil = 0
                  mdblAPD = 0
                  mdblDelPrcds = 0
                  mdblTrq20 = 0
                  mdblGLIDEi = 0
                  mdblNtsc = 0
                  mdblQsub = 0
                  mdblNcsc = 0
                  mdblDelPrsc = 0
                  mdblTrq10 = 0
                  mdblWr = 0
                  mdblRTLDS = 0
                  mstrHGConnSize = ""

               End If

            ' Mode H saves its outputs without calling VerifyARIOutputs, then recomputes the tube
            ' counts using the local subcooling values.
            Case "H"

               returnvalue = Reclaim.DesuperReheat("H", _
                               mlngTubeOD, _
                               mstrFIN_TYPE, _
                               mlngFPI, _
                               mlngRows, _
                               mdblFinHeight, _
                               mdblFinLength, _
                               circ, _
                               mblnSameEndConn, _
                               mdblFFInside, _
                               mdblFFOutside, _
                               mdblSr, _
                               mdblSf, _
                               mdblDot, _
                               mdblDit, _
                               mdblRBE, _
                               mdblTubeConductivity, _
                               mdblFinThickness, _
                               mdblFinConductivity, _
                               mdblSCFM, _
                               mdblEDB, _
                               mobjNISTFluid, _
                               mdblVaporTemp, _
                               mdblCondTemp, _
                               mstrConnTube, _
                               LDB, _
                               Qc, _
                               APD, _
                               Prcds, _
                               Trq20, _
                               GLIDEi, _
                               Ntsc, _
                               Qsub, _
                               Ncsc, _
                               DelPrsc, _
                               Trq10, _
                               mdblWr, _
                               DropDeg, _
                               StoreCollectionHGList, _
                               StoreCollectionHGFPM, _
                               StoreCollectionHGDelT, _
                               StoreCollectionHGDelP)

               If (returnvalue = 0) Then

                  mdblLDB = LDB
                  mdblQcoil = Qc
                  mdblAPD = APD
                  mdblDelPrcds = Prcds
                  mdblTrq20 = Trq20
                  mdblGLIDEi = GLIDEi
                  mdblNtsc = Ntsc
                  mdblQsub = Qsub
                  mdblNcsc = Ncsc
                  mdblDelPrsc = DelPrsc
                  mdblTrq10 = Trq10

                  mdblRTLDS = DropDeg
                  mstrHGConnSize = StoreCollectionHGList("0")

                  'add collections to output collection
                  mcolOutConnHGList(1) = StoreCollectionHGList
                  mcolOutConnHGFPM(1) = StoreCollectionHGFPM
                  mcolOutConnHGDelT(1) = StoreCollectionHGDelT
                  mcolOutConnHGDelP(1) = StoreCollectionHGDelP

                  SaveOutputs(1)

                  ' At least one subcooling circuit is used when there are subcooling tubes. For
                  ' example, 4 tubes with 0 circuits become 1 circuit, so mlngNtc = 96 - 4 = 92.
                  If Nttsc > 0 And scircuits = 0 Then
                     scircuits = 1
                  End If

                  mlngNumberTubes = CInt(mlngRows * mdblFinHeight / mdblSf)
                  mlngNtc = mlngNumberTubes - (scircuits * Nttsc)

               Else
                  If (returnvalue = 18220) Then
                     ErrorString = "Selection Not Possible - Alter Conditions"
                     AddError(returnvalue, ErrorString, "", "", "", "", "", "")
                  End If

                  mdblLDB = 0
                  mdblQcoil = 0
                  mdblAPD = 0
                  mdblDelPrcds = 0
                  mdblTrq20 = 0
                  mdblGLIDEi = 0
                  mdblNtsc = 0
                  mdblQsub = 0
                  mdblNcsc = 0
                  mdblDelPrsc = 0
                  mdblTrq10 = 0
                  mdblWr = 0
                  mdblRTLDS = 0
                  mstrHGConnSize = ""

               End If

            Case Else
               ' An unknown mode gives code 26, which the handler turns into 10026 with the
               ' message stored at mstrErrors(26).
               returnvalue = 26
         End Select

         Execute = returnvalue

      Else
         ' Code 7 means no fin surface was found, and the handler turns it into 10007.
         Execute = 7
      End If

      ' Only success leaves here. Every nonzero code falls through into ErrorHandler below.
      If Execute = 0 Then
         mintReturnValue = Execute
         Exit Function
      End If

ErrorHandler:

      Dim strError As String
      strError = ""

      ' A runtime error gives 20000 plus its number, and a code below 100 gives 10000 plus the
      ' code with its message from mstrErrors. For example, 7 becomes 10007.
      If Err.Number > 0 Then
         Execute = 20000 + Err.Number
         AddError(Execute, Err.Description, "", "", "", "", "", "")
      ElseIf Execute < 100 Then
         strError = mstrErrors(Execute)
         Execute = 10000 + Execute
         AddError(Execute, strError, "", "", "", "", "", "")

      ElseIf (Execute < 18000 And mcolALLErrors.Count = 0) Then
         Execute = 8
         strError = mstrErrors(Execute)
         Execute = 10000 + Execute
         AddError(Execute, strError, "", "", "", "", "", "")

      Else
         If Execute > 20000 Then
            strError = "Internal Error - " & GetVBErrorDescription(Execute - 20000)
         End If
         AddError(Execute, strError, "", "", "", "", "", "")
      End If

      ' mintReturnValue ends up holding the same final code that Execute returns.
      mintReturnValue = Execute

   End Function

End Class
