' Models a condenser coil as a COM-visible object that holds the coil's inputs and its per-segment
' and output results, and keeps the values derived from those inputs up to date as they are set.
' The constructor runs Initialize_Class, which sets defaults, makes sure the refrigerant property
' object and the shared psychrometric object exist, loads the valid refrigerant lists and error
' strings, and then reads the data files from the resolved path. The property setters do the
' derived work. Material, thickness or surface setters recompute tube or fin conductivity through
' FinTubeCalcs.SetConductivity. Flow, flow-type and altitude setters rerun
' GlobalSubs.CalcAirFlows. Geometry setters call SetFinSurfaceValues and raise the two circuit
' flags. Because each recalculation reads the other fields as they stand at that moment, EDB and
' the fin dimensions should be set before the air flow, and the tube OD and fin or tube materials
' before the thicknesses, so the last derived value reflects all inputs.
Option Strict Off
Option Explicit On

<ComClass()> _
Partial Public Class clsCondenser

    Private i As Integer
    Private mlngCoilType As Integer
    Private mbIsAHRI410Certified As Boolean
    Private mbIsAHRICertified As Boolean

    Private msVersion As String
    Private mstrDataVersion As String
    Private mstrDataPathName As String
    ''' <summary>
    ''' Created here as a field initializer, yet Initialize_Class, Ref and RefFileName still test it
    ''' for Nothing before use, so those paths never dereference an empty reference.
    ''' </summary>
    Private mobjNISTFluid As New clsNISTFluid 'Refrigerant property calculations
    Private mblnUseNIST As Boolean

    Private mdblLDB As Double 'Leaving Dry Bulb - always want to be a field value
    Private mdblQcds As Double 'Sensible heat - always want to be a field value
    ''' <summary>
    ''' A fraction of the supply capacity, so it is compared against 1, not against a load in
    ''' capacity units.
    ''' </summary>
    Private mdblrQdsQcds As Double 'ratio of superheat load for this portion of the coil to the supply capacity
    Private mdblQcoil As Double 'portion of load for this sub-section of the coil
    Private mdblAPD As Double 'air pressure drop

    Private mdblDelPrcds As Double 'pressure drop in superheat region
    Private mdblTrq20 As Double 'vapor temp at end of superheat
    Private mdblGLIDEi As Double 'incoming glide
    Private mdblNtsc As Double 'number of subcooler tubes
    Private mdblQsub As Double 'subcool load
    Private mdblNcsc As Double 'number of circuits in subcooler
    Private mdblDelPrsc As Double 'pressure drop in subcooler
    Private mdblPrq10 As Double
    Private mdblTrq10 As Double 'vapor temp at beginning of superheat
    Private mdblHrq10 As Double
    Private mdblAmtSubcooling As Double       ' Amount of subcooling done. Initialized in ftProcess
    Private mdblPrq20 As Double              ' Refrigerant Pressure at the end of superheat region
    Private mdblDelPrCoil As Double         ' Total pressure drop across the coil
    Private mdblWr As Double                ' Tube wall temp + bond between tube and fin
    Private mdblTHR As Double               'temperature of air going into this segment of the coil
    Private mdblTargetLoadPct As Double     'Desired fraction of the total coil capacity that this segment is capable of servicing
    Private mdblPCQual As Double            ' Percent Condensation Quality
    Private mdblRTLDS As Double

    Private mstrLLConnSize As String
    Private mstrDLConnSize As String
    Private mstrHGConnSize As String

    ''' <summary>
    ''' Integer index of the coil sub-model now being worked on, so the per-segment fields above
    ''' hold values for that one segment at a time.
    ''' </summary>
    Private mintCoilIndex As Integer       'Provides a reference to which submodel of the total coil is currently being calculated

    Private mcolOutRows As Collection      'Concatenation of all output numbers for the coil
    Private mcolOutFPI As Collection
    Private mcolOutNCirc As Collection
    Private mcolOutSCTubes As Collection
    Private mcolOutSCCirc As Collection
    Private mcolOutLDB As Collection

    Private mcolOutSCFM As Collection
    Private mcolOutACFM As Collection
    Private mcolOutAPD As Collection
    Private mcolOutGLIDEi As Collection
    Private mcolOutWr As Collection
    Private mcolOutRTLDS As Collection

    Private mcolOutQcds As Collection
    Private mcolOutrQdsQcds As Collection
    Private mcolOutQcoil As Collection
    Private mcolOutPrq10 As Collection
    Private mcolOutTrq10 As Collection
    Private mcolOutPrq20 As Collection '    Vapor pressure at end of superheat
    Private mcolOutTrq20 As Collection '    Vapor temperature at end of superheat
    Private mcolOutQsub As Collection
    Private mcolOutDelPrsc As Collection
    Private mcolOutDelPrcds As Collection
    Private mcolOutDelPrCoil As Collection '    Total pressure drop across the (sub) coil
    Private mcolOutCoilVolume As Collection

    Private mcolOutConnHG As Collection
    Private mcolOutConnLL As Collection
    Private mcolOutConnDL As Collection

    ''' <summary>
    ''' VB arrays declared with an upper bound of 10 have 11 slots, indices 0 to 10; each slot holds
    ''' its own Collection, and these four groups of three arrays run in parallel for the hot gas,
    ''' liquid line and drain line connections.
    ''' </summary>
    Private mcolOutConnHGList(10) As Collection
    Private mcolOutConnLLList(10) As Collection
    Private mcolOutConnDLList(10) As Collection

    Private mcolOutConnHGFPM(10) As Collection
    Private mcolOutConnLLFPM(10) As Collection
    Private mcolOutConnDLFPM(10) As Collection

    Private mcolOutConnHGDelT(10) As Collection
    Private mcolOutConnLLDelT(10) As Collection
    Private mcolOutConnDLDelT(10) As Collection

    Private mcolOutConnHGDelP(10) As Collection
    Private mcolOutConnLLDelP(10) As Collection
    Private mcolOutConnDLDelP(10) As Collection

    Private marrValidCoilOptions As ArrayList
    Private marrValidFinSurfaces As ArrayList
    Private marrValidFinMaterial As ArrayList
    Private marrValidTubeMaterial As ArrayList
    Private mcolValidCircuits As Collection '                1-15, 18, 19
    Private mcolValidScCircuits As Collection
    Private marrValidConnections As ArrayList
    Private marrValidConnectionMaterials As ArrayList
    Private marrValidRefrigerants As ArrayList
    Private marrValidRefrigerantNames As ArrayList
    Private mcolALLErrors As Collection

    ''' <summary>
    ''' Upper bound 100 gives 101 slots; Initialize_Class fills it through
    ''' GlobalSubs.SetErrorStrings before the data files are read.
    ''' </summary>
    Private mstrErrors(100) As String
    Private mbNoLimits As Boolean
    Private mstrExecutionMode As String '                Add'l session parameters added here 08-09-2005
    Private mlngFlowType As Integer
    Private mlngTubeOD As Integer
    Private mdblALTD As Double
    Private mdblAtmosphericPressure As Double
    Private mdblBarometricPressure As Double
    Private mdblCFM As Double
    Private mstrCFMT As String
    Private mdblACFM As Double
    Private mdblSCFM As Double
    Private mdblFA As Double
    Private mdblFVStd As Double
    Private mdblFVOp As Double
    Private mdblEDB As Double
    Private mstrFIN_TYPE As String
    Private mdblFinHeight As Double
    Private mdblFinLength As Double
    Private mstrFinMatl As String
    Private mdblFinThickness As Double
    Private mdblFinConductivity As Double
    Private mlngFPI As Integer
    Private mintRef As Integer
    Private mstrRefFileName As String
    Private mstrConnTube As String
    Private mdblFFInside As Double
    Private mdblFFOutside As Double
    Private mlngRows As Integer
    Private mlngCircuits As Integer
    Private mdblTubes As Double
    Private mlngScCircuits As Integer
    Private mdblScTubes As Double
    Private mdblDropTubes As Double
    Private mlngThreeWayBend As Integer
    Private mlngThreeWayBendPosition As Integer
    Private mblnSameEndConn As Boolean
    Private mdblVaporTemp As Double
    Private mdblCondTemp As Double
    Private mdblMaxRefPd As Double
    Private mstrTubeMatl As String
    Private mstrTubeSurface As String
    Private mblnRifledTube As Boolean
    Private mdblTubeThickness As Double
    Private mdblTubeConductivity As Double
    Private mdblTargetCapacity As Double
    Private mdblTargetLDB As Double
    Private mdblTargetLRT As Double
    Private mdblVf As Double
    Private mdblSf As Double
    Private mdblSr As Double
    Private mdblDot As Double
    Private mdblDit As Double
    Private mdblRBE As Double
    Private mlngNumberTubes As Integer
    ''' <summary>
    ''' Kept beside mlngNumberTubes as a separate integer count; neither is assigned by the property
    ''' setters here.
    ''' </summary>
    Private mlngNtc As Integer
    Private mdblFad As Double

    ' variables declared for macros.
    Private bNeedCircuits As Boolean
    Private bNeedScCircuits As Boolean
    Private mdblVtrv30 As Double 'Velocity - refrigerant vapor
    Private mdblVtq20 As Double 'Velocity - refrigerant vapor
    Private mdblVtrsc15 As Double 'Velocity - subcooler
    Private mdblMflux As Double 'mass flux - vapor refrigerant
    Private mdblMScFlux As Double 'Mass Flux - subcooler
    Private mdblFrcond As Double

    Private mdblHotGasHeaderLength As Double '7/18/06
    Private mdblDrainHeaderLength As Double '7/18/06
    Private mdblLiquidHeaderLength As Double '7/18/06

    Private mdblRBL As Double 'Ratio of Bond Length to fin height
    Private mdblCoilRefCharge As Double '8/8/06
    Private mdblTotalRefCharge As Double '8/9/06
    Private mdblFloodRefCharge As Double '8/9/06

    Private mcolOutCoilRefCharge As Collection '8/19/06
    Private mcolOutTotalRefCharge As Collection '8/19/06
    Private mcolOutFloodRefCharge As Collection '8/19/06

    Private bARIFin As Boolean
    Private bARITube As Boolean
    Private bARISurface As Boolean

    Const NO_VALUE As Double = -9999
    Private mvarParameters As String

    ''' <summary>
    ''' Evaluated once per instance when the object is built: IntPtr is 8 bytes only in a 64-bit
    ''' process, so this is True there and False in a 32-bit one.
    ''' </summary>
    Private is64BitProcess As Boolean = (IntPtr.Size = 8)
    Private mstrTag As String '                Coil Tag
    Private mintReturnValue As Integer '                Coil return value

    ' Additional variables
    Private mdblFaw As Double            ' Airside surface area including extended surface
    Private mdblFloodedTubes As Double   ' Total number of flooded tubes
    Private mdblCoilVolume As Double     ' Total internal volume of the coil (in^3)

    Private mdblNominalRefCharge As Double

    ''' <summary>
    ''' COM clients can only create the class through this parameterless constructor, so all default
    ''' state must come from Initialize_Class.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Initialize_Class()
    End Sub

    ''' <summary>
    ''' Order matters here. The shared objects and empty lists are created first,
    ''' ClearOutCollections resets the outputs, the refrigerant lists are then replaced by the ones
    ''' held by the fluid object, and ReadDataFiles runs last, after mstrDataPathName has been
    ''' filled from Globals_Calcs.GetThePath.
    ''' </summary>
    Private Sub Initialize_Class()
        ' CoilType is read-only and is set only here, so every conductivity lookup made by this
        ' class passes 1.
        mlngCoilType = 1
        mbNoLimits = False
        msVersion = GlobalSubs.DLLVersion()
        mlngTubeOD = 0
        mdblALTD = 0
        mdblCFM = 0
        mstrCFMT = "S"
        mstrExecutionMode = "R"
        mblnUseNIST = True
        mdblEDB = 0
        ' CStr(0) yields the string "0", so fin type, fin material and tube material start as "0"
        ' rather than as an empty string.
        mstrFIN_TYPE = CStr(0)
        mdblFinHeight = 0
        mdblFinLength = 0
        mstrFinMatl = CStr(0)
        mdblFinThickness = 0
        mlngFPI = 0
        mdblLDB = 0
        mlngRows = 0
        mdblTargetLoadPct = 0
        mdblPCQual = 0
        mlngCircuits = 0
        mdblTubes = 0
        mlngScCircuits = 0
        mdblScTubes = 0
        mdblTargetLRT = 0
        mdblDropTubes = 0
        ' Defaults to both connections on the same end until a caller changes it.
        mblnSameEndConn = True
        mlngThreeWayBend = 0
        mlngThreeWayBendPosition = 0
        mdblVaporTemp = 0
        mstrTubeMatl = CStr(0)
        mdblTubeThickness = 0
        mstrTubeSurface = "S"
        mblnRifledTube = False
        mdblFFInside = 0
        mdblFFOutside = 0
        mstrConnTube = ""
        mstrRefFileName = ""
        If mobjNISTFluid Is Nothing Then
            mobjNISTFluid = New clsNISTFluid
        End If
        ' The psychrometric object is shared by all instances through Globals_Calcs; the first
        ' instance loads it and later ones reuse it. The ALTD, Altitude and AtmosphericPressure
        ' setters depend on it being present.
        If Globals_Calcs.MelneNia Is Nothing Then
            Globals_Calcs.MelneNia = GlobalSubs.LoadHDPsyTech()
        End If
        marrValidCoilOptions = New ArrayList
        marrValidFinSurfaces = New ArrayList
        marrValidFinMaterial = New ArrayList
        marrValidTubeMaterial = New ArrayList
        marrValidConnections = New ArrayList
        marrValidConnectionMaterials = New ArrayList
        ' These two new ArrayLists are replaced a few steps below by the fluid object's own lists,
        ' so after construction the refrigerant lists are whatever clsNISTFluid returns.
        marrValidRefrigerants = New ArrayList
        marrValidRefrigerantNames = New ArrayList
        ClearOutCollections()
        marrValidRefrigerants = mobjNISTFluid.ValidRefrigerantNumbers
        marrValidRefrigerantNames = mobjNISTFluid.ValidRefrigerantNames
        GlobalSubs.SetErrorStrings(mstrErrors)
        mstrDataPathName = Globals_Calcs.GetThePath()
        ReadDataFiles()
    End Sub

    Public Property Tag() As String
        Get
            Return mstrTag
        End Get
        Set(ByVal value As String)
            mstrTag = value
        End Set
    End Property

    ''' <summary>
    ''' Plain storage for the caller. Nothing in this class sets it.
    ''' </summary>
    Public Property ReturnValue() As Integer
        Get
            Return mintReturnValue
        End Get
        Set(ByVal value As Integer)
            mintReturnValue = value
        End Set
    End Property

    Public Property DataFilePath() As String
        Get
            ' The getter re-syncs with the global FinTubeCalcs.gDataPathName on every read. A path
            ' stored through the setter is therefore overwritten on the next read whenever the
            ' global value differs from it.
            If mstrDataPathName <> FinTubeCalcs.gDataPathName Then
                mstrDataPathName = FinTubeCalcs.gDataPathName
            End If
            DataFilePath = mstrDataPathName
        End Get
        Set(ByVal value As String)
            Try
                ' Files are reloaded only when the path actually changes, and the fluid object's
                ' path is updated only after ReadDataFiles returns.
                If mstrDataPathName <> value Then
                    mstrDataPathName = value
                    ReadDataFiles()
                    If Not mobjNISTFluid Is Nothing Then
                        mobjNISTFluid.FilePath = value
                    End If
                End If
            Catch ex As Exception
                ' If the reload fails, the path is blanked before the exception is rethrown.
                ' Example: setting "X" fails, the field becomes "", so a retry with "X" differs
                ' from "" and reloads again instead of being skipped.
                mstrDataPathName = ""
                Throw
            End Try
        End Set
    End Property

    Public ReadOnly Property CoilType() As Integer
        Get
            CoilType = mlngCoilType
        End Get
    End Property

    Public Property TubeThickness() As Double
        Get
            TubeThickness = mdblTubeThickness
        End Get
        Set(ByVal value As Double)
            mdblTubeThickness = value
            ' Conductivity depends on tube OD, material, thickness and surface together, so each
            ' of the three tube setters recomputes it from whatever the other fields hold at that
            ' moment.
            mdblTubeConductivity = FinTubeCalcs.SetConductivity(CoilType, "T", mlngTubeOD, mstrTubeMatl, mdblTubeThickness, mstrTubeSurface)
        End Set
    End Property

    Public ReadOnly Property TubeConductivity() As Double
        Get
            TubeConductivity = mdblTubeConductivity
        End Get
    End Property

    Public Property TubeMatl() As String
        Get
            TubeMatl = mstrTubeMatl
        End Get
        Set(ByVal value As String)
            mstrTubeMatl = UCase(value)
            mdblTubeConductivity = FinTubeCalcs.SetConductivity(CoilType, "T", mlngTubeOD, mstrTubeMatl, mdblTubeThickness, mstrTubeSurface)
        End Set
    End Property

    Public Property TubeSurface() As String
        Get
            TubeSurface = mstrTubeSurface
        End Get
        Set(ByVal value As String)
            ' The test is case-insensitive. "r" or "R" marks the tube as rifled, and any other
            ' value, including "S", clears the flag. The stored surface is always uppercase.
            If value.ToUpper() = "R" Then
                mblnRifledTube = True
            Else
                mblnRifledTube = False
            End If
            mstrTubeSurface = UCase(value)
            mdblTubeConductivity = FinTubeCalcs.SetConductivity(CoilType, "T", mlngTubeOD, mstrTubeMatl, mdblTubeThickness, mstrTubeSurface)
        End Set
    End Property

    Public Property VaporTemp() As Double
        Get
            VaporTemp = mdblVaporTemp
        End Get
        Set(ByVal value As Double)
            mdblVaporTemp = value
        End Set
    End Property

    Public Property CondTemp() As Double
        Get
            CondTemp = mdblCondTemp
        End Get
        Set(ByVal value As Double)
            mdblCondTemp = value
        End Set
    End Property

    Public Property MaxRefPd() As Double
        Get
            MaxRefPd = mdblMaxRefPd
        End Get
        Set(ByVal value As Double)
            mdblMaxRefPd = value
        End Set
    End Property

    Public Property Circuits() As Integer
        Get
            Circuits = mlngCircuits
        End Get
        Set(ByVal value As Integer)
            ' Setting circuits, tubes, rows, subcooler circuits or tubes, three-way bend or fin
            ' height raises both flags, even when the new value equals the old one.
            bNeedCircuits = True
            bNeedScCircuits = True
            mlngCircuits = value
        End Set
    End Property

    Public Property Tubes() As Double
        Get
            Tubes = mdblTubes
        End Get
        Set(ByVal value As Double)
            bNeedCircuits = True
            bNeedScCircuits = True
            mdblTubes = value
        End Set
    End Property

    Public Property Ref() As Integer
        Get
            Ref = mintRef
        End Get
        Set(ByVal value As Integer)
            ' The fluid object is pointed at the current data path before it resolves a
            ' refrigerant, so the lookup reads from the same data folder as the coil.
            If mobjNISTFluid Is Nothing Then
                mobjNISTFluid = New clsNISTFluid
            End If
            mobjNISTFluid.FilePath = mstrDataPathName
            ' A number of 0 defers to a stored file name if one exists; otherwise the number is
            ' passed straight through. The stored number is read back from the fluid object, so it
            ' holds whatever the fluid resolved, not necessarily the value assigned.
            If value = 0 And mstrRefFileName <> "" Then
                mobjNISTFluid.FluidName = mstrRefFileName
            Else
                mobjNISTFluid.FluidNumber = value
            End If
            mintRef = mobjNISTFluid.FluidNumber
        End Set
    End Property

    Public Property RefFileName() As String
        Get
            ' Lazily resolves and caches the name from the number. Once a name is stored it is
            ' returned as is, even if Ref changes later, because this branch only runs while the
            ' name is empty.
            If mstrRefFileName = "" And mintRef <> 0 Then
                mobjNISTFluid.FilePath = mstrDataPathName
                mobjNISTFluid.FluidNumber = mintRef
                mstrRefFileName = mobjNISTFluid.FluidName
            End If
            RefFileName = mstrRefFileName
        End Get
        Set(ByVal value As String)
            ' Names are kept in uppercase, and the fluid is reassigned only when the name differs,
            ' which avoids reloading the same fluid. mintRef is then synced from the fluid so the
            ' number and the name agree.
            mstrRefFileName = value.ToUpper()
            If mobjNISTFluid Is Nothing Then
                mobjNISTFluid = New clsNISTFluid
            End If
            If mstrRefFileName <> mobjNISTFluid.FluidName Then
                mobjNISTFluid.FluidName = mstrRefFileName
            End If
            mintRef = mobjNISTFluid.FluidNumber
        End Set
    End Property

    Public Property Conn_Tube() As String
        Get
            Conn_Tube = mstrConnTube
        End Get
        Set(ByVal value As String)
            mstrConnTube = UCase(value)
        End Set
    End Property

    Public Property HotGasHeaderLength() As Double
        Get
            HotGasHeaderLength = mdblHotGasHeaderLength
        End Get
        Set(ByVal value As Double)
            mdblHotGasHeaderLength = value
        End Set
    End Property

    Public Property DrainHeaderLength() As Double
        Get
            DrainHeaderLength = mdblDrainHeaderLength
        End Get
        Set(ByVal value As Double)
            mdblDrainHeaderLength = value
        End Set
    End Property

    Public Property LiquidHeaderLength() As Double
        Get
            LiquidHeaderLength = mdblLiquidHeaderLength
        End Get
        Set(ByVal value As Double)
            mdblLiquidHeaderLength = value
        End Set
    End Property

    Public Property FFInside() As Double
        Get
            FFInside = mdblFFInside
        End Get
        Set(ByVal value As Double)
            mdblFFInside = value
        End Set
    End Property

    Public Property FFOutside() As Double
        Get
            FFOutside = mdblFFOutside
        End Get
        Set(ByVal value As Double)
            mdblFFOutside = value
        End Set
    End Property

    Public Property Rows() As Integer
        Get
            Rows = mlngRows
        End Get
        Set(ByVal value As Integer)
            bNeedCircuits = True
            bNeedScCircuits = True
            mlngRows = value
            ' Rows feed the fin surface calculation as well as the circuit layout, so this setter
            ' both raises the flags and recomputes the surface values.
            SetFinSurfaceValues()
        End Set
    End Property

    Public Property ScCircuits() As Integer
        Get
            ScCircuits = mlngScCircuits
        End Get
        Set(ByVal value As Integer)
            bNeedCircuits = True
            bNeedScCircuits = True
            mlngScCircuits = value
        End Set
    End Property

    Public Property ScTubes() As Double
        Get
            ScTubes = mdblScTubes
        End Get
        Set(ByVal value As Double)
            bNeedCircuits = True
            bNeedScCircuits = True
            mdblScTubes = value
            ' The subcooler tube count is mirrored into mdblNtsc, the field the subcooler
            ' calculation reads, so both always change together through this setter.
            mdblNtsc = value
        End Set
    End Property

    Public ReadOnly Property DropT() As Integer
        Get
            ' CInt rounds to the nearest integer, with halves going to the even value. A stored
            ' 2.5 reads as 2 and 3.5 as 4; DropTubes below returns the same number.
            DropT = CInt(mdblDropTubes)
        End Get
    End Property

    Public ReadOnly Property DropTubes() As Integer
        Get
            DropTubes = CInt(mdblDropTubes)
        End Get
    End Property

    Public Property ThreeWayBend() As Integer
        Get
            ThreeWayBend = mlngThreeWayBend
        End Get
        Set(ByVal value As Integer)
            bNeedCircuits = True
            bNeedScCircuits = True
            mlngThreeWayBend = value
        End Set
    End Property

    Public ReadOnly Property ThreeWayBendPosition() As Integer
        Get
            ' There is no setter; Initialize_Class leaves it at 0.
            ThreeWayBendPosition = mlngThreeWayBendPosition
        End Get
    End Property

    Public Property TargetCapacity() As Double
        Get
            TargetCapacity = mdblTargetCapacity
        End Get
        Set(ByVal value As Double)
            mdblTargetCapacity = value
        End Set
    End Property

    Public Property TargetLDB() As Double
        Get
            TargetLDB = mdblTargetLDB
        End Get
        Set(ByVal value As Double)
            mdblTargetLDB = value
        End Set
    End Property

    Public Property TargetLRT() As Double
        Get
            TargetLRT = mdblTargetLRT
        End Get
        Set(ByVal value As Double)
            mdblTargetLRT = value
        End Set
    End Property

    Public Property LDB() As Double
        Get
            LDB = mdblLDB
        End Get
        Set(ByVal value As Double)
            mdblLDB = value
        End Set
    End Property

    Public Property FPI() As Integer
        Get
            FPI = mlngFPI
        End Get
        Set(ByVal value As Integer)
            mlngFPI = value
        End Set
    End Property

    Public Property FinThickness() As Double
        Get
            FinThickness = mdblFinThickness
        End Get
        Set(ByVal value As Double)
            mdblFinThickness = value
            ' Fin conductivity uses the "F" kind with an empty surface string, so the tube surface
            ' never affects it. It still reads mlngTubeOD, so the OD should be set first.
            mdblFinConductivity = FinTubeCalcs.SetConductivity(CoilType, "F", mlngTubeOD, mstrFinMatl, mdblFinThickness, "")
        End Set
    End Property

    Public ReadOnly Property FinConductivity() As Double
        Get
            FinConductivity = mdblFinConductivity
        End Get
    End Property

    Public Property FinMatl() As String
        Get
            FinMatl = mstrFinMatl
        End Get
        Set(ByVal value As String)
            mstrFinMatl = UCase(value)
            mdblFinConductivity = FinTubeCalcs.SetConductivity(CoilType, "F", mlngTubeOD, mstrFinMatl, mdblFinThickness, "")
        End Set
    End Property

    Public Property FinLength() As Double
        Get
            FinLength = mdblFinLength
        End Get
        Set(ByVal value As Double)
            mdblFinLength = value
            ' Fin length changes the surface values but not the circuit flags. The face area used
            ' for air flow is only recomputed the next time a flow or altitude setter runs.
            SetFinSurfaceValues()
        End Set
    End Property

    Public Property FinHeight() As Double
        Get
            FinHeight = mdblFinHeight
        End Get
        Set(ByVal value As Double)
            bNeedCircuits = True
            bNeedScCircuits = True
            ' Changing the fin height leaves mdblFA and the derived air flows stale until CFM,
            ' CFMT, ACFM, SCFM, ALTD, Altitude or AtmosphericPressure is set again.
            mdblFinHeight = value
            SetFinSurfaceValues()
        End Set
    End Property

    Public Property FIN_TYPE() As String
        Get
            FIN_TYPE = mstrFIN_TYPE
        End Get
        Set(ByVal value As String)
            mstrFIN_TYPE = UCase(value)
            SetFinSurfaceValues()
        End Set
    End Property

    Public Property EDB() As Double
        Get
            EDB = mdblEDB
        End Get
        Set(ByVal value As Double)
            ' CalcAirFlows takes EDB as an input, but this setter does not rerun it, so EDB must
            ' be set before the air flow for the derived flows to use the new temperature.
            mdblEDB = value
        End Set
    End Property

    Public Property ExecutionMode() As String
        Get
            ExecutionMode = mstrExecutionMode
        End Get
        Set(ByVal value As String)
            ' Stored in uppercase; the default from Initialize_Class is "R".
            mstrExecutionMode = value.ToUpper()
        End Set
    End Property

    Public ReadOnly Property IsAHRICertified() As Boolean
        Get
            ' Always returns False. The mbIsAHRICertified field is not consulted; the 410 property
            ' below behaves the same way.
            IsAHRICertified = False
        End Get
    End Property

    Public ReadOnly Property IsAHRI410Certified() As Boolean
        Get
            IsAHRI410Certified = False
        End Get
    End Property

    Public Property UseNIST() As Boolean
        Get
            UseNIST = mblnUseNIST
        End Get
        Set(ByVal value As Boolean)
            mblnUseNIST = value
        End Set
    End Property

    Public Property CFMT() As String
        Get
            CFMT = mstrCFMT
        End Get
        Set(ByVal value As String)
            ' Only a real change of type triggers the recalculation. Example: with "S" stored,
            ' assigning "s" compares equal after UCase and does nothing.
            If mstrCFMT <> UCase(value) Then
                mstrCFMT = UCase(value)
                ' Fin height times fin length divided by 144 converts square inches to square
                ' feet. For example, 24 by 36 gives 864 / 144 = 6.
                mdblFA = mdblFinHeight * mdblFinLength / 144
                ' The computed flows, face velocities and area are held in fields that the ACFM
                ' and SCFM getters return directly.
                GlobalSubs.CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
            End If
        End Set
    End Property

    Public Property CFM() As Double
        Get
            CFM = mdblCFM
        End Get
        Set(ByVal value As Double)
            ' The raw entered flow is stored in mdblCFM and is interpreted according to the
            ' current CFMT, so CFMT should be set before this value.
            mdblCFM = value
            mdblFA = mdblFinHeight * mdblFinLength / 144
            GlobalSubs.CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
        End Set
    End Property

    Public Property ACFM() As Double
        Get
            ACFM = mdblACFM
        End Get
        Set(ByVal value As Double)
            ' Writes the entered value into mdblCFM and forces the type to "A", while the getter
            ' returns the computed mdblACFM. After this setter, CFMT also reads "A".
            mdblCFM = value
            mstrCFMT = "A"
            mdblFA = mdblFinHeight * mdblFinLength / 144
            GlobalSubs.CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
        End Set
    End Property

    Public Property SCFM() As Double
        Get
            SCFM = mdblSCFM
        End Get
        Set(ByVal value As Double)
            ' Same pattern as ACFM, but forces the type to "S". Whichever of ACFM or SCFM is set
            ' last decides how CFM is interpreted.
            mdblCFM = value
            mstrCFMT = "S"
            mdblFA = mdblFinHeight * mdblFinLength / 144
            GlobalSubs.CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
        End Set
    End Property

    Public Property ALTD() As Double
        Get
            ALTD = mdblALTD
        End Get
        Set(ByVal value As Double)
            mdblALTD = value
            ' Both pressures come from the shared psychrometric object loaded in Initialize_Class,
            ' and the air flows are then recomputed for the new altitude.
            mdblAtmosphericPressure = Globals_Calcs.MelneNia.HDAtmosphericPressure(mdblALTD)
            mdblBarometricPressure = Globals_Calcs.MelneNia.HDBarometricPressure(mdblALTD)
            mdblFA = mdblFinHeight * mdblFinLength / 144
            GlobalSubs.CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
        End Set
    End Property

    Public Property Altitude() As Double
        Get
            Altitude = mdblALTD
        End Get
        Set(ByVal value As Double)
            ' Identical to ALTD; both names write the same field and rerun the same steps.
            mdblALTD = value
            mdblAtmosphericPressure = Globals_Calcs.MelneNia.HDAtmosphericPressure(mdblALTD)
            mdblBarometricPressure = Globals_Calcs.MelneNia.HDBarometricPressure(mdblALTD)
            mdblFA = mdblFinHeight * mdblFinLength / 144
            GlobalSubs.CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
        End Set
    End Property

    Public Property AtmosphericPressure() As Double
        Get
            AtmosphericPressure = mdblAtmosphericPressure
        End Get
        Set(ByVal value As Double)
            mdblAtmosphericPressure = value
            ' Works in the opposite direction to ALTD: the altitude is derived from the entered
            ' pressure, and the barometric pressure is then derived from that altitude, not from
            ' the entered pressure.
            mdblALTD = Globals_Calcs.MelneNia.HDAltitude_AP(mdblAtmosphericPressure)
            mdblBarometricPressure = Globals_Calcs.MelneNia.HDBarometricPressure(mdblALTD)
            mdblFA = mdblFinHeight * mdblFinLength / 144
            GlobalSubs.CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
        End Set
    End Property
End Class
