' Holds the inputs and results of a fluid coil calculation as private fields exposed through
' COM-visible properties. Several setters keep derived values in step: tube or fin material,
' thickness, surface and tube OD feed SetConductivity, while fin geometry, FPI, rows and fin type
' call SetFinSurfaceValues. Air-flow, flow-type and altitude setters recompute the face area and
' call CalcAirFlows. Construction loads the shared MelneNia object once, sets defaults and reads
' the data files into module-level counts. Setters that change the circuit layout raise
' bNeedCircuits, which DropTubes later uses to rebuild the valid circuit list.
Imports System.Runtime.InteropServices

<ComClass()> _
Partial Public Class clsFluid

    'Variables used in class module
    Dim i As Integer 'Looping variable
    ''' <summary>
    ''' Set to 2 during initialization and never changed here; read through CoilType and passed as
    ''' the first argument of every SetConductivity call.
    ''' </summary>
    Dim mlngCoilType As Integer
    Dim mbIsAHRI410Certified As Boolean
    Dim mbIsAHRICertified As Boolean
    Dim msVersion As String 'DLL version
    Dim mstrDataVersion As String 'Current version of the data files used in the calcuations
    ''' <summary>
    ''' Folder that ReadDataFiles reads from; the DataFilePath getter overwrites it with
    ''' gDataPathName whenever the two differ.
    ''' </summary>
    Dim mstrDataPathName As String
    Dim mdblLDB As Double
    Dim mdblLWB As Double
    Dim mdblQcoil As Double
    Dim mdblQScoil As Double
    Dim mdblDegWt As Double
    Dim mdblMoistAir As Double
    Dim mdblFluidVel As Double
    Dim mdblFluidPD As Double
    Dim mdblFluidVol As Double
    Dim mstrConnSize As String
    Dim mstrConnSizeSpec As String
    Dim mlngConnNumber As Long
    Dim mdblRe As Double
    Dim mdblWfzt As Double
    Dim mdblCRR As Double
    Dim mdblEFFfz As Double
    Dim mdblVfzConn As Double
    ''' <summary>
    ''' Both this and mdblTCollar start at 9999 rather than 0, so they begin far above any real
    ''' temperature.
    ''' </summary>
    Dim mdblTwallfreeze As Double
    Dim mdblTCollar As Double
    Dim mdblAPD As Double
    Dim mdblJfzMultiplier As Double
    Dim mdblFFactMultiplier As Double
    Dim mintCoilIndex As Integer

    '***************************************************************
    'Output Collections 
    Dim mcolOutRows As Collection
    Dim mcolOutFPI As Collection
    Dim mcolOutNCirc As Collection
    Dim mcolOutTubesCirc As Collection
    Dim mcolOutDroppedTubes As Collection
    Dim mcolOutTotalTubes As Collection
    Dim mcolOutLDB As Collection
    Dim mcolOutLWB As Collection
    Dim mcolOutSCFM As Collection
    Dim mcolOutACFM As Collection
    Dim mcolOutAPD As Collection
    Dim mcolOutGPM As Collection
    Dim mcolOutLFT As Collection
    Dim mcolOutDegWt As Collection
    Dim mcolOutMoistAir As Collection
    Dim mcolOutFluidVel As Collection
    Dim mcolOutFluidPD As Collection
    Dim mcolOutFluidVol As Collection
    Dim mcolOutConnSize As Collection
    Dim mcolOutConnNumber As Collection
    Dim mcolOutRe As Collection
    Dim mcolOutRHOfz As Collection
    Dim mcolOutCPfz As Collection
    Dim mcolOutMUfz As Collection
    Dim mcolOutKfz As Collection
    Dim mcolOutVfzConn As Collection
    Dim mcolOutTwallfreeze As Collection
    Dim mcolOutTCollar As Collection
    Dim mcolOutFluidPDTubesRB As Collection
    Dim mcolOutFluidPDHeadersConnections As Collection
    Dim mcolOutFluidSideThermalResistance As Collection
    Dim mcolOutTubeWallThermalResistance As Collection
    Dim mcolOutFinThermalResistance As Collection
    Dim mcolOutFinEfficiency As Collection
    Dim mcolOutQcoil As Collection
    Dim mcolOutQScoil As Collection

    'Array variables used in class module
    Dim marrValidCoilOptions As ArrayList
    ''' <summary>
    ''' Each marrValid list is replaced with a new empty ArrayList during initialization before
    ''' ReadDataFiles fills them.
    ''' </summary>
    Dim marrValidFinSurfaces As ArrayList
    Dim marrValidFinMaterial As ArrayList
    Dim marrValidTubeMaterial As ArrayList
    ''' <summary>
    ''' Replaced by the result of GetValidCircuits when DropTubes is read while bNeedCircuits is
    ''' set.
    ''' </summary>
    Dim marrValidCircuits As ArrayList
    Dim marrValidConnections As ArrayList
    Dim marrValidConnectionMaterials As ArrayList

    'Error handling variables
    Dim mcolALLErrors As Collection
    ''' <summary>
    ''' Sized to 101 slots (0 to 100) by New before Initialize_Class passes it to SetErrorStrings.
    ''' </summary>
    Dim mstrErrors() As String
    
    'Recalc Variables
    Dim mstrExecutionMode As String
    ''' <summary>
    ''' Starts at -1 so that no fluid type is selected until a caller sets one.
    ''' </summary>
    Dim mlngFluidType As Long
    Dim mlngGlycolPercent As Long
    Dim mdblEFT As Double
    Dim mdblLFT As Double
    Dim mdblGPM As Double
    Dim mdblTargetLFT As Double
    Dim mdblTargetGPM As Double
    ''' <summary>
    ''' True when the last GPM or LFT write found a nonzero GPM; then mdblTargetGPM holds the flow
    ''' and mdblTargetLFT is 0, otherwise the reverse.
    ''' </summary>
    Dim mblnUsingGPM As Boolean

    'Customer input variables
    Dim mdblALTD As Double
    Dim mdblAtmosphericPressure As Double
    Dim mdblBarometricPressure As Double
    Dim mdblCFM As Double
    Dim mstrCFMT As String
    ''' <summary>
    ''' Stored as an Integer but passed as trimmed text to BuildModelName in CoilModelName.
    ''' </summary>
    Dim mlngTubeOD As Integer
    Dim mlngFlowType As Integer
    Dim mdblACFM As Double
    Dim mdblSCFM As Double
    ''' <summary>
    ''' Whole-coil face area in square feet: fin height times fin length in square inches, divided
    ''' by 144.
    ''' </summary>
    Dim mdblFA As Double
    Dim mdblFVStd As Double
    Dim mdblFVOp As Double
    Dim mobjFluid As Object
    Dim mdblTargetLDB As Double
    Dim mdblTargetLWB As Double
    Dim mdblEDB As Double
    Dim mdblEWB As Double
    Dim mdblTargetCapacity As Double
    Dim mstrFIN_TYPE As String
    Dim mdblFinHeight As Double
    Dim mdblFinLength As Double
    Dim mstrFinMatl As String
    Dim mdblFinThickness As Double
    Dim mdblFinConductivity As Double
    Dim mlngFPI As Integer
    Dim mstrConnTube As String
    Dim mdblBaseFFInside As Double
    Dim mdblFFInside As Double
    Dim mdblFFOutside As Double
    Dim mdblOneRowQMult As Double
    Dim mdblAllRowQMult As Double
    Dim mlngRows As Integer
    Dim mlngCircuits As Integer
    Dim mlngTubes As Integer
    Dim mlngDropT As Integer
    Dim mlngMaxRowsFed As Integer
    Dim mblnSameEndConn As Boolean
    Dim mblnBothEndConn As Boolean
    Dim mstrTubeMatl As String
    Dim mstrTubeSurface As String
    Dim mdblTubeThickness As Double
    Dim mdblTubeConductivity As Double
    Dim mdblMaxFluidVelocity As Double
    Dim mdblMaxFluidPD As Double
    ''' <summary>
    ''' NO_VALUE means no override; only a positive value here replaces mdblMaxFluidPD in the
    ''' MaxFluidPD getter.
    ''' </summary>
    Dim mdblMaxFluidPDOverride As Double
    Dim mdblSf As Double
    Dim mdblSr As Double
    Dim mdblDot As Double
    ''' <summary>
    ''' Recomputed by the TubeThickness setter as mdblDot minus twice the wall; for example 0.5 - 2
    ''' * 0.016 = 0.468.
    ''' </summary>
    Dim mdblDit As Double
    Dim mdblRBE As Double
    ''' <summary>
    ''' Tube count that DropTubes divides among the circuits.
    ''' </summary>
    Dim mlngNt As Integer
    Dim mblnUseNIST As Boolean
    Dim mblnUseOldARICalcs As Boolean
    ''' <summary>
    ''' Raised by every setter that changes the circuit layout (rows, tubes, circuits, fin height,
    ''' connection ends, max rows fed); read by DropTubes.
    ''' </summary>
    Dim bNeedCircuits As Boolean
    Dim mdblSpecConductivity As Double
    Dim mdblSpecViscosity As Double
    Dim mdblSpecDensity As Double
    Dim mdblSpecSpecificHeat As Double
    Dim mdblSpecFreezingPoint As Double
    Dim bARIFin As Boolean
    Dim bARITube As Boolean
    Dim bARISurface As Boolean
    Dim mvarParameters As String
    ''' <summary>
    ''' Marker for unset values, used for the PD override and specified freezing point.
    ''' </summary>
    Const NO_VALUE As Double = -9999
    
    'Proporties that are for .NET use only
    ''' <summary>
    ''' .NET tag value. Stuffed in the engine and
    ''' returned in in the properties.
    ''' </summary>
    Dim mstrTag As String

    'Return Value 
    '0=Coil found ok
    'Negative = error
    Dim mintReturnValue As Integer

    ''' <summary>
    ''' Written as a side effect each time CFMsda is read; not set anywhere else here.
    ''' </summary>
    Dim mdblCFMsda As Double
    Dim mdblFluidPDTubesRB As Double
    Dim mdblFluidPDHeadersConnections As Double
    Dim mdblFluidSideThermalResistance As Double
    Dim mdblTubeWallThermalResistance As Double
    Dim mdblFinThermalResistance As Double
    Dim mdblFinEfficiency As Double
    Dim mdblFad As Double
    Dim mdblFaw As Double

    Public Property Tag As String
        Get
            Tag = mstrTag
        End Get
        Set(ByVal vData As String)
            mstrTag = vData
        End Set
    End Property
    Public ReadOnly Property ReturnValue As Integer
        Get
            ReturnValue = mintReturnValue
        End Get
    End Property

    ''' <summary>
    ''' The error array must be sized before Initialize_Class, because initialization passes it to
    ''' SetErrorStrings.
    ''' </summary>
    Sub New()

        'Clear erro messages
        ReDim mstrErrors(100)
        Initialize_Class()

    End Sub
    ''' <summary>
    ''' Any exception is caught and dropped, so the constructor never throws; steps after the one
    ''' that failed keep their type defaults, for example no data files are read if an earlier call
    ''' throws.
    ''' </summary>
    Private Sub Initialize_Class()

        Try

            mlngCoilType = 2
            'Get DLL version
            msVersion = DLLVersion()

            'Load psy dll
            If MelneNia Is Nothing Then
                ' MelneNia is not a field of this instance, so it is loaded only when still
                ' Nothing and later instances reuse it. It must be loaded before the pressure
                ' calls below.
                MelneNia = LoadHDPsyTech()
            End If

            Tag = ""
            ' -1 means no fluid chosen yet.
            mlngFluidType = -1
            mdblALTD = 0
            
            ' Altitude starts at 0, so both pressures here are the values MelneNia returns for sea
            ' level; the ALTD setter refreshes them.
            mdblAtmosphericPressure = MelneNia.HDAtmosphericPressure(mdblALTD)
            mdblBarometricPressure = MelneNia.HDBarometricPressure(mdblALTD)

            'These should probably go into a additional defaults function
            mdblCFM = 0
            mstrCFMT = "S"
            ' Mode is stored in upper case, matching what the ExecutionMode setter does with
            ' caller values.
            mstrExecutionMode = "R"   'Not really sure the 'R' implys a finddata always done for each input change
            mblnUseNIST = True
            mblnUseOldARICalcs = False
            mdblEDB = 0
            mstrFIN_TYPE = CStr(0)
            mdblFinHeight = 0
            mdblFinLength = 0
            mstrFinMatl = CStr(0)
            mdblFinThickness = 0
            mlngFPI = 0
            mdblLDB = 0
            mdblLWB = 0
            mlngRows = 0
            mdblDegWt = 0
            mdblMoistAir = 0
            mdblFluidVel = 0
            mdblFluidPD = 0
            mdblFluidVol = 0
            mstrConnSize = ""
            mlngConnNumber = 0
            mstrConnSizeSpec = ""
            mdblRe = 0
            mdblWfzt = 0
            mdblEFFfz = 0
            mdblCRR = 0
            ' Both freeze temperatures start high at 9999, not at 0 like the other results.
            mdblTwallfreeze = 9999
            mdblTCollar = 9999
            mblnSameEndConn = True
            mblnBothEndConn = False
            mlngCircuits = 0
            mlngTubes = 0
            mlngDropT = 0
            ' Same default of 2 that the MaxRowsFed getter and setter fall back to when the value
            ' is 0.
            mlngMaxRowsFed = 2
            mstrTubeMatl = CStr(0)
            mdblTubeThickness = 0
            mstrTubeSurface = "S"
            mdblBaseFFInside = 0
            mdblFFInside = 0
            mdblFFOutside = 0
            ' All four multipliers start at 1, so they leave the values they scale unchanged until
            ' a caller sets them.
            mdblOneRowQMult = 1 'One Row Multiplier(Extended surface heat transfer multiplierd)
            mdblAllRowQMult = 1 '3+ Row Multiplier(Extended surface heat transfer multiplierd)
            mdblJfzMultiplier = 1 '(Extended surface heat transfer multiplierd)
            mdblFFactMultiplier = 1 '(Extended surface D'Arcy F Factor multiplierd)
            mdblMaxFluidVelocity = 10 '(fps)
            mdblMaxFluidPD = 30 '(ft water)
            ' Neither override applies until a caller sets a real value.
            mdblMaxFluidPDOverride = NO_VALUE
            mdblRBE = 1.5
            mstrConnTube = ""
            mdblSpecConductivity = 0
            mdblSpecViscosity = 0
            mdblSpecDensity = 0
            mdblSpecSpecificHeat = 0
            mdblSpecFreezingPoint = NO_VALUE
            'resetting arrays
            marrValidCoilOptions = New ArrayList
            marrValidFinSurfaces = New ArrayList
            marrValidFinMaterial = New ArrayList
            marrValidTubeMaterial = New ArrayList
            marrValidCircuits = New ArrayList
            marrValidConnections = New ArrayList
            marrValidConnectionMaterials = New ArrayList

            'Clear output collections
            ClearOutCollections()
            'Load Error messages into string
            SetErrorStrings(mstrErrors)
            ' The path must be known before ReadDataFiles, which reads every table from
            ' mstrDataPathName.
            mstrDataPathName = GetThePath()
            ReadDataFiles()

        Catch ex As Exception
            'don't do anything
        End Try

    End Sub

    Public ReadOnly Property Version As String
        Get
            Version = msVersion
        End Get
    End Property
    Public ReadOnly Property CoilModelName As String
        Get
            ' Built fresh on each read from the current fin type, tube OD, FPI, rows, circuits and
            ' fin size, with "W" always passed as the third argument.
            CoilModelName = BuildModelName(mstrFIN_TYPE, mlngTubeOD.ToString.Trim, "W", mlngFPI, mlngRows, mlngCircuits, mdblFinHeight, mdblFinLength)
        End Get
    End Property
    Public ReadOnly Property UsingGPM As Boolean
        Get
            UsingGPM = mblnUsingGPM
        End Get
    End Property

    ''' <summary>
    ''' Resets the module-level table counts and version key, rereads the fin-tube, fin-surface and
    ''' limit tables, then rebuilds the valid connection, coil-option and fin-surface lists. A
    ''' failed read is recorded with AddError rather than thrown here, and the valid lists are still
    ''' collected from whatever was loaded.
    ''' </summary>
    Private Sub ReadDataFiles()

        'Initialize module private variables
        gNumFinTubes = 0
        gNumFinSurfaces = 0
        gNumLimits = 0
        gVersionRecord.Key = ""

        'Load Eng Tables
        gNumFinTubes = ReadFinTubeHeaders(mstrDataPathName)
        gNumFinSurfaces = ReadFinSurfaces(mstrDataPathName)

        gNumLimits = ReadLimits(False, mstrDataPathName)

        ' One product checks all three counts: if any table read returns 0 the product is 0, e.g.
        ' 12 * 0 * 5 = 0, and the error is added.
        If (gNumFinTubes * gNumFinSurfaces * gNumLimits) = 0 Then
            AddError(-1, "Failed to read Datafiles in folder:[{0}].", mstrDataPathName, "", "", "", "", "")
        End If

        'Add valid Data
        mstrDataVersion = gVersionRecord.Version

        CollectValidConnectionSizes()
        ' -1 is passed because no tube OD is known yet; the TubeOD setter repeats this call with
        ' the real OD.
        CollectValidCoilOptions(-1)
        CollectValidFinSurfaces()

    End Sub
    Public Property DataFilePath As String
        Get
            ' A path changed elsewhere through gDataPathName is copied here on read, without
            ' rereading the files.
            If mstrDataPathName <> gDataPathName Then
                mstrDataPathName = gDataPathName
            End If
            DataFilePath = mstrDataPathName
        End Get
        Set(ByVal vData As String)
            Try
                ' Files are reread only when the path really changes. If the read fails, the path is
                ' cleared so that the next set rereads, and the exception goes to the caller.
                If mstrDataPathName <> vData Then
                    mstrDataPathName = vData
                    ReadDataFiles()
                End If
            Catch ex As Exception
                mstrDataPathName = ""
                Throw
            End Try

        End Set
    End Property
    Public ReadOnly Property CoilType As Integer
        Get
            CoilType = mlngCoilType
        End Get
    End Property
    Public ReadOnly Property DataVersion As String
        Get
            DataVersion = mstrDataVersion
        End Get
    End Property
    Public Property FlowType As Integer
        Get
            FlowType = mlngFlowType
        End Get
        Set(ByVal vData As Integer)
            mlngFlowType = vData
        End Set
    End Property
    Public Property TubeOD As Integer
        Get
            TubeOD = mlngTubeOD
        End Get
        Set(ByVal vData As Integer)

            ' Skipped when the OD is unchanged, so repeated writes of the same OD do no
            ' recalculation.
            If mlngTubeOD <> vData Then
                mlngTubeOD = vData
                'Tube OD changed, go get the tube conducitivy
                If mstrFinMatl <> "" Then
                    mdblFinConductivity = SetConductivity(CoilType, "F", mlngTubeOD, mstrFinMatl, mdblFinThickness, "")
                End If
                If mstrTubeMatl <> "" Then
                    mdblTubeConductivity = SetConductivity(CoilType, "T", mlngTubeOD, mstrTubeMatl, mdblTubeThickness, mstrTubeSurface)
                End If
                SetFinSurfaceValues()

                ' Rebuilds the valid coil options for the new OD after the fin surface values are
                ' updated.
                CollectValidCoilOptions(mlngTubeOD)
            End If
        End Set

    End Property

    Public Property SameEnd As Boolean
        Get
            SameEnd = mblnSameEndConn
        End Get
        Set(ByVal Value As Boolean)
            ' Setting SameEnd always clears BothEndConnection, so BothEndConnection must be set
            ' after SameEnd to stick.
            bNeedCircuits = True
            mblnSameEndConn = Value
            mblnBothEndConn = False
        End Set
    End Property
    Public Property BothEndConnection As Boolean
        Get
            BothEndConnection = mblnBothEndConn
        End Get
        Set(ByVal rhs As Boolean)
            ' Unlike SameEnd, this leaves mblnSameEndConn as it is.
            bNeedCircuits = True
            mblnBothEndConn = rhs
        End Set
    End Property

    Public Property TubeThickness As Double
        Get
            TubeThickness = mdblTubeThickness
        End Get
        Set(ByVal vData As Double)
            ' Only a changed wall updates the inside diameter and tube conductivity.
            If mdblTubeThickness <> vData Then
                mdblTubeThickness = vData
                mdblDit = mdblDot - (2 * mdblTubeThickness)
                mdblTubeConductivity = SetConductivity(CoilType, "T", mlngTubeOD, mstrTubeMatl, mdblTubeThickness, mstrTubeSurface)
            End If
        End Set
    End Property
    Public ReadOnly Property TubeConductivity As Double
        Get
            TubeConductivity = mdblTubeConductivity
        End Get
    End Property
    Public Property TubeMatl As String
        Get
            TubeMatl = mstrTubeMatl
        End Get
        Set(ByVal vData As String)
            ' Stored in upper case before the lookup, so material codes match whatever case the
            ' caller used.
            mstrTubeMatl = UCase(vData)
            mdblTubeConductivity = SetConductivity(CoilType, "T", mlngTubeOD, mstrTubeMatl, mdblTubeThickness, mstrTubeSurface)
        End Set
    End Property
    Public Property TubeSurface As String
        Get
            TubeSurface = mstrTubeSurface
        End Get
        Set(ByVal vData As String)
            mstrTubeSurface = UCase(vData)
            mdblTubeConductivity = SetConductivity(CoilType, "T", mlngTubeOD, mstrTubeMatl, mdblTubeThickness, mstrTubeSurface)
        End Set
    End Property
    ''' <summary>
    ''' Number of tubes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Tubes As Integer
        Get
            Tubes = mlngTubes
        End Get
        Set(ByVal vData As Integer)
            ' Changing the tube count forces DropTubes to rebuild the valid circuit list.
            bNeedCircuits = True
            mlngTubes = vData
        End Set
    End Property
    Public Property Conn_Tube As String
        Get
            Conn_Tube = mstrConnTube
        End Get
        Set(ByVal vData As String)
            mstrConnTube = UCase(vData)
        End Set
    End Property
    Public Property FFInside As Double
        Get
            FFInside = mdblFFInside
        End Get
        Set(ByVal vData As Double)
            mdblFFInside = vData
        End Set
    End Property
    Public Property FFOutside As Double
        Get
            FFOutside = mdblFFOutside
        End Get
        Set(ByVal vData As Double)
            mdblFFOutside = vData
        End Set
    End Property

    ''' <summary>
    ''' Number of rows
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Rows As Integer
        Get
            Rows = mlngRows
        End Get
        Set(ByVal vData As Integer)
            ' Only a real change marks circuits stale and recomputes the fin surface values.
            If mlngRows <> vData Then
                bNeedCircuits = True
                mlngRows = vData

                'Change SRPrime
                SetFinSurfaceValues()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Number of Circuits
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Circuits As Integer
        Get
            Circuits = mlngCircuits
        End Get
        Set(ByVal vData As Integer)
            bNeedCircuits = True
            mlngCircuits = vData
        End Set
    End Property
    Public Property MaxRowsFed As Integer
        Get
            ' A stored 0 is turned into 2 on read as well as on write.
            If mlngMaxRowsFed = 0 Then
                mlngMaxRowsFed = 2
            End If
            MaxRowsFed = mlngMaxRowsFed
        End Get
        Set(ByVal vData As Integer)
            bNeedCircuits = True
            mlngMaxRowsFed = vData
            '5/2012 this is a hack
            If mlngMaxRowsFed = 0 Then
                mlngMaxRowsFed = 2
            End If
        End Set
    End Property
    Public ReadOnly Property DropTubes As Integer
        Get

            ' GetValidCircuits runs only when a layout input changed since the last read.
            If (bNeedCircuits) Then
                marrValidCircuits = GetValidCircuits() 'If bNeedCircuits is true this also calculates the number of tubes
            End If

            ' With no circuits set, DropTubes reports 0.
            If mlngCircuits <> 0 Then
                ' If Tubes already holds a value, the drop count is left as it stands.
                If mlngTubes = 0 Then

                    ' For example, 22 tubes in 4 circuits leave 22 Mod 4 = 2, so Tubes becomes
                    ' Int(22 / 4) = 5 and DropTubes becomes 22 - 20 = 2. Both are assigned only
                    ' when ValidCalsatraCircuit returns 0; otherwise DropTubes keeps whatever
                    ' value it already had.
                    If (mlngNt Mod mlngCircuits) <> 0 Then
                        Dim lngTempTubes As Integer
                        lngTempTubes = Int(mlngNt / mlngCircuits)
                        Dim lstPairings As New List(Of Globals_Calcs.CircuitPair)

                        If ValidCalsatraCircuit(lngTempTubes, Rows, mlngNt, lstPairings, mlngDropT) = 0 Then 'Valid card
                            mlngTubes = Int(mlngNt / mlngCircuits)
                            mlngDropT = mlngNt - (mlngCircuits * mlngTubes)
                        End If

                    Else
                        ' Tubes divide evenly, so no tubes are dropped; mlngTubes stays 0 on this
                        ' path.
                        mlngDropT = 0
                    End If
                End If
            Else

                mlngDropT = 0

            End If

            DropTubes = mlngDropT


        End Get
    End Property
    Public Property MaxFluidVelocity As Double
        Get
            MaxFluidVelocity = mdblMaxFluidVelocity
        End Get
        Set(ByVal vData As Double)
            mdblMaxFluidVelocity = vData
        End Set
    End Property
    ''' <summary>
    ''' The override wins when it is positive; for example, writing 25 makes this return 25, and
    ''' writing 0 stores NO_VALUE so it falls back to the default of 30.
    ''' </summary>
    Public Property MaxFluidPD As Double
        Get
            MaxFluidPD = mdblMaxFluidPD
            If mdblMaxFluidPDOverride > 0 Then
                MaxFluidPD = mdblMaxFluidPDOverride
            End If
        End Get
        Set(ByVal vData As Double)
            mdblMaxFluidPDOverride = vData
            If mdblMaxFluidPDOverride <= 0 Then
                mdblMaxFluidPDOverride = NO_VALUE
            End If

        End Set
    End Property
    Public Property GlycolJfzMultiplier As Double
        Get
            GlycolJfzMultiplier = mdblJfzMultiplier
        End Get
        Set(ByVal vData As Double)
            mdblJfzMultiplier = vData
        End Set
    End Property
    ''' <summary>
    ''' Shares mdblFFactMultiplier with FluidFFactMultiplier, so setting either property changes
    ''' both.
    ''' </summary>
    Public Property GlycolFFactMultiplier As Double
        Get
            GlycolFFactMultiplier = mdblFFactMultiplier
        End Get
        Set(ByVal vData As Double)
            mdblFFactMultiplier = vData
        End Set
    End Property
    Public Property FluidFFactMultiplier As Double
        Get
            FluidFFactMultiplier = mdblFFactMultiplier
        End Get
        Set(ByVal vData As Double)
            mdblFFactMultiplier = vData
        End Set
    End Property
    Public Property FPI As Integer
        Get
            FPI = mlngFPI
        End Get
        Set(ByVal vData As Integer)
            ' Only a changed fin count recomputes the fin surface values.
            If mlngFPI <> vData Then
                mlngFPI = vData
                SetFinSurfaceValues()
            End If
        End Set
    End Property
    Public Property FinThickness As Double
        Get
            FinThickness = mdblFinThickness
        End Get
        Set(ByVal vData As Double)
            ' Conductivity is recomputed on every write, even when the thickness is unchanged.
            mdblFinThickness = vData
            mdblFinConductivity = SetConductivity(CoilType, "F", mlngTubeOD, mstrFinMatl, mdblFinThickness, "")
        End Set
    End Property
    Public ReadOnly Property FinConductivity As Double
        Get
            FinConductivity = mdblFinConductivity
        End Get
    End Property
    Public Property FinMatl As String
        Get
            FinMatl = mstrFinMatl
        End Get
        Set(ByVal vData As String)
            ' Upper-cased before the conductivity lookup; this lookup always passes an empty
            ' surface argument.
            mstrFinMatl = UCase(vData)
            mdblFinConductivity = SetConductivity(CoilType, "F", mlngTubeOD, mstrFinMatl, mdblFinThickness, "")
        End Set
    End Property
    Public Property FinLength As Double
        Get
            FinLength = mdblFinLength
        End Get
        Set(ByVal vData As Double)
            ' Fin length also feeds the face area, but that area is recomputed only by the
            ' air-flow setters, not here.
            If (mdblFinLength <> vData) Then
                mdblFinLength = vData
                'Change SRPrime
                SetFinSurfaceValues()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Assumed height in inches
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FinHeight As Double
        Get
            FinHeight = mdblFinHeight
        End Get
        Set(ByVal vData As Double)
            ' Fin height changes both the circuit layout and the surface values, so it raises
            ' bNeedCircuits as well.
            If (mdblFinHeight <> vData) Then
                bNeedCircuits = True
                mdblFinHeight = vData
                'Change SRPrime
                SetFinSurfaceValues()
            End If
        End Set
    End Property
    Public Property FIN_TYPE As String
        Get
            FIN_TYPE = mstrFIN_TYPE
        End Get
        Set(ByVal vData As String)
            ' Compared after upper-casing, so writing the same type in another case does nothing.
            If mstrFIN_TYPE <> UCase(vData) Then
                mstrFIN_TYPE = UCase(vData)
                'Change SRPrime
                SetFinSurfaceValues()
            End If
        End Set
    End Property
    Public Property TargetCapacity As Double
        Get
            TargetCapacity = mdblTargetCapacity
        End Get
        Set(ByVal vData As Double)
            mdblTargetCapacity = vData
        End Set
    End Property
    Public Property TargetLDB As Double
        Get
            TargetLDB = mdblTargetLDB
        End Get
        Set(ByVal vData As Double)
            mdblTargetLDB = vData
        End Set
    End Property
    Public Property TargetLWB As Double
        Get
            TargetLWB = mdblTargetLWB
        End Get
        Set(ByVal vData As Double)
            mdblTargetLWB = vData
        End Set
    End Property
    Public Property LDB As Double
        Get
            LDB = mdblLDB
        End Get
        Set(ByVal vData As Double)
            mdblLDB = vData
        End Set
    End Property
    Public Property LWB As Double
        Get
            LWB = mdblLWB
        End Get
        Set(ByVal vData As Double)
            mdblLWB = vData
        End Set
    End Property
    Public Property EDB As Double
        Get
            EDB = mdblEDB
        End Get
        Set(ByVal vData As Double)
            mdblEDB = vData
        End Set
    End Property
    Public Property EWB As Double
        Get
            EWB = mdblEWB
        End Get
        Set(ByVal vData As Double)
            mdblEWB = vData
        End Set
    End Property

    Public Property EFT As Double
        Get
            EFT = mdblEFT
        End Get
        Set(ByVal vData As Double)
            mdblEFT = vData
        End Set
    End Property
    ''' <summary>
    ''' IF LFT Is Set(written) as a GPM then Using GPM Is TRUE
    ''' IF LFT Is Set As A LFT then USING GPM Is FALSE
    ''' GPM Is the targer GPM
    ''' LFT Is the target LFT
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LFT As Double
        Get
            LFT = mdblLFT
        End Get
        Set(ByVal vData As Double)
            mdblLFT = vData

            If (mdblGPM <> 0) Then
                mblnUsingGPM = True

                mdblTargetLFT = 0
                mdblTargetGPM = mdblGPM
            Else
                mblnUsingGPM = False
                mdblTargetLFT = mdblLFT
                mdblTargetGPM = 0
            End If

        End Set
    End Property
    Public Property GPM As Double
        Get
            GPM = mdblGPM
        End Get
        Set(ByVal vData As Double)
            ' Setting GPM back to 0 reuses the last stored LFT as the target; for example, LFT =
            ' 45 then GPM = 20 then GPM = 0 ends with target LFT 45.
            mdblGPM = vData
            If (mdblGPM <> 0) Then
                mblnUsingGPM = True

                mdblTargetLFT = 0
                mdblTargetGPM = mdblGPM
            Else
                mblnUsingGPM = False
                mdblTargetLFT = mdblLFT
                mdblTargetGPM = 0
            End If

        End Set
    End Property

    Public Property ExecutionMode As String
        Get
            ExecutionMode = mstrExecutionMode
        End Get
        Set(ByVal vData As String)
            mstrExecutionMode = vData.ToUpper
        End Set
    End Property

    Public ReadOnly Property IsAHRICertified As Boolean
        Get
            IsAHRICertified = mbIsAHRICertified
        End Get
    End Property
    Public ReadOnly Property IsAHRI410Certified As Boolean
        Get
            IsAHRI410Certified = mbIsAHRI410Certified
        End Get
    End Property
    Public Property UseOldARIMethod As Boolean
        Get
            UseOldARIMethod = mblnUseOldARICalcs
        End Get
        Set(ByVal vData As Boolean)
            mblnUseOldARICalcs = vData
        End Set
    End Property
    Public Property UseNIST As Boolean
        Get
            UseNIST = mblnUseNIST
        End Get
        Set(ByVal vData As Boolean)
            mblnUseNIST = vData
        End Set
    End Property
    Public Property CFMT As String
        Get
            CFMT = mstrCFMT
        End Get
        Set(ByVal vData As String)
            ' Only a changed flow type recomputes the face area and air flows.
            If mstrCFMT <> UCase(vData) Then
                mstrCFMT = UCase(vData)

                'Constant face area
                '**** Note that face area of entire coil is used, not just face area of one circuit
                mdblFA = (mdblFinHeight * mdblFinLength) / 144

                ' Passes the current CFM, flow type, face area, EDB and altitude, with the SCFM,
                ' standard face velocity, ACFM and operating face velocity fields as the last four
                ' arguments.
                Call CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
            End If
        End Set
    End Property
    Public Property CFM As Double
        Get
            CFM = mdblCFM
        End Get
        Set(ByVal vData As Double)

            ' Keeps the existing flow type; the face area uses the current fin size, so setting
            ' CFM before fin height and length gives a face area of 0.
            mdblCFM = vData
            'Constant face area 
            '**** Note that face area of entire coil is used, not just face area of one circuit
            mdblFA = (mdblFinHeight * mdblFinLength) / 144
            Call CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)

        End Set
    End Property
    ''' <summary>
    ''' Returns the ACFM computed by the last CalcAirFlows call, which need not equal the value last
    ''' written.
    ''' </summary>
    Public Property ACFM As Double
        Get
            'this should return acfm just like all of the others
            ACFM = mdblACFM
        End Get
        Set(ByVal vData As Double)

            mdblCFM = vData
            ' Writing ACFM stores the value as CFM and switches the flow type to actual before
            ' recalculating.
            mstrCFMT = "A"
            'Constant face area 
            '**** Note that face area of entire coil is used, not just face area of one circuit
            mdblFA = (mdblFinHeight * mdblFinLength) / 144
            Call CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
        End Set
    End Property
    Public Property SCFM As Double
        Get
            SCFM = mdblSCFM
        End Get
        Set(ByVal vData As Double)
            mdblCFM = vData
            ' Writing SCFM stores the value as CFM and switches the flow type to standard.
            mstrCFMT = "S"
            'Constant face area 
            '**** Note that face area of entire coil is used, not just face area of one circuit
            mdblFA = (mdblFinHeight * mdblFinLength) / 144
            Call CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)

        End Set
    End Property

    ''' <summary>
    ''' Converts SCFM to dry-air flow by dividing by one plus the humidity ratio at EDB, 0 psig and
    ''' the current altitude; for example, 2000 / (1 + 0.01) = 1980.2.
    ''' </summary>
    Public ReadOnly Property CFMsda As Double
        Get
            Dim Wz As Double      '[lb/lb]
            Const PSIG = 0    '[psig]

            Wz = calc_W1(mdblEDB, PSIG, mdblALTD)

            mdblCFMsda = mdblSCFM / (1 + Wz)

            CFMsda = mdblCFMsda
        End Get

    End Property

    Public Property ALTD As Double
        Get
            ALTD = mdblALTD
        End Get
        Set(ByVal vData As Double)
            ' EDB and CFM should be set before altitude, since the air flows are recomputed here
            ' from their current values.
            mdblALTD = vData
            ' Both pressures and the air flows depend on altitude, so all are refreshed here. This
            ' needs MelneNia, which is loaded during construction.
            mdblAtmosphericPressure = MelneNia.HDAtmosphericPressure(mdblALTD)
            mdblBarometricPressure = MelneNia.HDBarometricPressure(mdblALTD)
            'Constant face area 
            '**** Note that face area of entire coil is used, not just face area of one circuit
            mdblFA = (mdblFinHeight * mdblFinLength) / 144
            Call CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)

        End Set
    End Property


End Class
