Imports System.Math
Imports PRINOVIO_Calcs
Imports PRINOVIO_Utilities
' ************************************************************
' Evaporator OO Object Coding

<ComClass()>
Partial Public Class clsEvap

    ''' <summary>
    ''' Rates one evaporator coil, optionally split into up to four circuit groups, or searches
    ''' rows, FPI and circuits for a target capacity; results are kept per index in the output
    ''' collections. mlngCoilType is 32 (selection) when Trss is above 28 °F, otherwise 16
    ''' (evaporator).
    ''' </summary>
    Private mlngCoilType        As Integer
    Private mbIsAHRI410Certified As Boolean
    Private mbIsAHRICertified As Boolean

    'this version number should change when updates are made to the clsAC class to provide some validation
    Private msVersion As String             'not visible as property to the user
    Private mstrDataVersion As String     'The version of the data that is stored in the datafiles.
    Private mstrDataPathName As String    'Current selected DataPath (initialized to a default).

    '==============================================================
    ' Private declarations to carry class variables in
    '==============================================================

    'RefDLL used by the class for GetProperties and RefQualChart

    Private mobjNISTFluid As clsNISTFluid
    Private mblnUseNIST As Boolean

    Private mdblDelPrCoil As Double


    Private mdblWr As Double
    Private mdblTrss As Double
    Private mdblSUPHT As Double
    Private mdblTrliq As Double
    Private mintRef As Integer
    Private mstrRefFileName As String
    Private mdblLDB As Double    'used
    Private mdblLWB As Double    'used
    Private mdblQcoil As Double    'used
    Private mdblQScoil As Double    'used

    Private mdblDegWt As Double    'used
    Private mdblMoistAir As Double    'used

    Private mstrConnSize As String
    Private mstrConnSizeSpec As String

    Private mdblVtrsuct As Double    'used
    Private mdblHdrPressLoss As Double    'used
    Private mdblHdrTempLoss As Double    'used
    Private mdblMaxHdrTempLoss As Double

    Private mdblVtrv80 As Double    'used
    Private mdblVtrv90slip As Double    'used
    Private mdblVtq90slip As Double    'used
    Private mdblVtq90 As Double    'used
    Private mdblMflux As Double    'used

    Private mdblAPD As Double
    Private mdblCoilRefCharge As Double
    Private mdblCondHt As Double    'GLF HT of Coil Volume for AHRI 410
    Private mstrCirSplits() As String    'String array containing circuit splits for calculations
    ''' <summary>
    ''' -1 after ClearOutCollections; otherwise the index last saved.
    ''' </summary>
    Private mintCoilIndex As Integer    'index into output results
    'Output collections
    Private mcolOutRows As Collection
    Private mcolOutFPI As Collection
    Private mcolOutNCirc As Collection
    Private mcolOutFH As Collection
    Private mcolOutTubesCir As Collection
    Private mcolOutHdrLength As Collection
    Private mcolOutLDB As Collection
    Private mcolOutLWB As Collection
    Private mcolOutSCFM As Collection
    Private mcolOutACFM As Collection
    Private mcolOutAPD As Collection
    Private mcolOutDegWt As Collection
    Private mcolOutMoistAir As Collection
    Private mcolOutConnSize As Collection
    Private mcolOutVtrsuct As Collection
    Private mcolOutHdrPressLoss As Collection
    Private mcolOutHdrTempLoss As Collection
    Private mcolOutCoilRefCharge As Collection
    Private mcolOutCondHt As Collection
    Private mcolOutDelPrCoil As Collection
    Private mcolOutWr As Collection
    Private mcolOutQcoil As Collection
    Private mcolOutQScoil As Collection

    'Lists to maintain valid and default parameters
    Private marrValidCoilOptions As ArrayList
    Private marrValidFinSurfaces As ArrayList
    Private marrValidFinMaterial As ArrayList
    Private marrValidTubeMaterial As ArrayList
    Private marrValidCircuits As ArrayList
    Private marrValidConnections As ArrayList
    Private marrValidConnectionMaterials As ArrayList
    Private marrValidRefrigerants As ArrayList
    Private marrValidRefrigerantNames As ArrayList

    'Error handling holders for various execution modes
    Private mcolALLErrors As Collection
    Private mstrErrors() As String

    ''' <summary>
    ''' Execute handles P, R, C and S. The value is upper-cased when set through ExecutionMode.
    ''' </summary>
    Private mstrExecutionMode As String 'P = performance R = Rate Only,S = Selection,C = Circuit Splits
    ''' <summary>
    ''' DoSelection accepts 0 to 4 and returns 5 for any other value.
    ''' </summary>
    Private mlngFlowType As Integer    'Lo/Hi/1 Circuit/Counterflow/Crosscounterflow

    'These variables only used in performance calculations
    'In general only three possible conditions should be used
    'standard:  varies Supply Airflow
    'black:     varies fixed face area coil, so S/Airflow <> S/Toadal due to standardized FPA(500fpm)
    'altitude:  varies actual airflow at a given pressure altitude
    '      Variable Priority to resolve conflicts in inputs
    Private mlngTubeOD As Integer
    Private mdblALTD As Double    '|| Decisions on Altitude only
    Private mdblAtmosphericPressure As Double    '|
    Private mdblBarometricPressure As Double    '||
    Private mdblCFM As Double    '
    Private mstrCFMT As String    '|Supply/Actual Type
    Private mdblACFM As Double    '|
    Private mdblSCFM As Double    '||
    Private mdblFA As Double    '|||
    Private mdblFVStd As Double    '||||
    Private mdblFVOp As Double    '||||||
    Private mdblEDB As Double    '||||||||
    Private mdblEWB As Double    '||||||||||
    'end performance input parameters ||||||||||||||
    ' from this point on they are used also in selection mode as input and output
    '** fin parameters
    Private mstrFIN_TYPE As String    '|||||||||||  could be solid,Louver,Smooth
    Private mdblFinHeight As Double    '|||||||||||
    Private mdblFinLength As Double    '|||||||||||

    Private mstrFinMatl As String    'fin material
    Private mdblFinThickness As Double    '|||||||||||
    Private mdblFinConductivity As Double    '|||||||||||
    Private mlngFPI As Integer
    Private mdblHdrLOverride As Double

    Private mstrConnTube As String    'U diameter return bends   'R reverse return half circles   ''  No specification then use circuit split
    Private mdblBaseFFInside As Double    '|||||||||||
    Private mdblFFInside As Double    '|||||||||||
    Private mdblFFOutside As Double    '|||||||||||
    Private mlngRows As Integer
    Private mlngCircuits As Integer
    Private mlngTubes As Integer
    Private mlngDropT As Integer    '|||||||||||
    Private mblnSameEndConn As Boolean    '|||||||||||
    Private mstrTubeMatl As String    '|||||||||||
    Private mstrTubeSurface As String    '|||||||||||
    Private mblnRifledTube As Boolean    '|||||||||||
    Private mdblTubeThickness As Double    '|||||||||||
    Private mdblTubeConductivity As Double

    '**end of input/output parameters
    Private mdblCapacityMultiplier As Double
    Private mdblTargetCapacity As Double
    Private mdblTargetLDB As Double    'Used in ChooserCalcs for LDB Solutions
    Private mdblTargetLWB As Double    'Used in ChooserCalcs for LDB Solutions

    Private mdblSf As Double
    Private mdblSr As Double
    Private mdblDot As Double
    Private mdblDit As Double
    Private mdblRBE As Double
    Private mlngNt As Integer
    ''' <summary>
    ''' Set by geometry setters and ClearOutCollections. The circuit list and Nt are rebuilt on the
    ''' next read that checks it.
    ''' </summary>
    Private bNeedCircuits As Boolean
    'variables added for AHRI410 execute function
    Private bARIFin As Boolean
    Private bARITube As Boolean
    Private bARISurface As Boolean
    ''' <summary>
    ''' The full coil height, saved before splits overwrite mdblFinHeight. The AHRI fin-height check
    ''' uses it.
    ''' </summary>
    Private dblAHRIFinHeight As Double

    'Tag used to identify instance of class
    Private mvarParameters As String
    Private mstrTag As String

    'pointer to the calculated results maintained in HeatRate
    Private mintReturnValue As Integer

    '======================================================================
    ' Ground Loop Heat Exchanger Values
    '======================================================================
    Private mdblHrq5 As Double    'Ground Loop heat exchanger rate at 5 feet of depth

    Private mdblHrv70 As Double    'Ground Loop heat exchanger rate at 70 feet of depth
    Private Const NO_VALUE As Double = -9999
    Private mdblCFMsda As Double    ' Evaporator condenser minimum cfm flow per ahri 340/360 (SCFM/Humidity ratio(Urate))
    ' Evaporator AHRI Condenser minimum cfm flow per ahri 340/360 (SCFM/(1+Humidity ratio(Urate)))

    Private mdblFad As Double
    Private mdblFaw As Double

    '==============================================================
    Public Property Tag() As String
        Get
            Return mstrTag
        End Get
        Set(value As String)
            mstrTag = value
        End Set
    End Property

    Public ReadOnly Property ReturnValue() As Integer
        Get
            Return mintReturnValue
        End Get
    End Property

    Public ReadOnly Property Hrq5() As Double
        Get
            Hrq5 = mdblHrq5
        End Get
    End Property

    Public ReadOnly Property Hrv70() As Double
        Get
            Hrv70 = mdblHrv70
        End Get
    End Property

    '==============================================================
    ' Constructors and initializers, These contain the
    ' intialization code that runs when the subclass is created.
    Public Sub New()
        MyBase.New()
        mobjNISTFluid = New clsNISTFluid
        ' Five split slots: 0 for the totals label and 1 to 4 for split codes.
        ReDim mstrCirSplits(4)
        ' Indexes 0 to 100. Execute looks up codes 1 to 99 here.
        ReDim mstrErrors(100)
        Initialize_Class()

    End Sub

    ''' <summary>
    ''' Resets inputs and outputs to defaults and reloads the data files from the default path;
    ''' Parameters calls it as well. Trss, EWB, Ref and FlowType are not reset here.
    ''' </summary>
    Private Sub Initialize_Class()
        'this one can run on a reset
        'Reset local variables
        If mobjNISTFluid Is Nothing Then mobjNISTFluid = New clsNISTFluid
        If MelneNia Is Nothing Then MelneNia = LoadHDPsyTech()
        mlngCoilType = 16

        'set options for New Coil Object
        msVersion = DLLVersion()
        mlngTubeOD = 0    '.75 Defaults
        mdblALTD = 0#
        mdblAtmosphericPressure = MelneNia.HDAtmosphericPressure(mdblALTD)
        mdblBarometricPressure = MelneNia.HDBarometricPressure(mdblALTD)


        mdblCFM = 0#
        mstrCFMT = "S"
        mstrExecutionMode = "R"
        mblnUseNIST = True

        mdblEDB = 0#
        mstrFIN_TYPE = "S"
        mdblFinHeight = 0#
        mdblFinLength = 0#

        mdblHdrLOverride = 0#
        mstrFinMatl = "AL"
        mdblFinThickness = 0#

        mlngFPI = 0
        mdblLDB = 0#
        mdblLWB = 0#
        mlngRows = 0
        mdblDegWt = 0#
        mdblMoistAir = 0#

        mdblVtrsuct = 0#
        mblnSameEndConn = True
        mdblHdrPressLoss = 0#
        mdblHdrTempLoss = 0#
        mdblVtrv80 = 0#
        mdblVtrv90slip = 0#
        mdblVtq90slip = 0#
        mdblVtq90 = 0#
        mdblMflux = 0#

        mstrConnSize = ""    'Circuit and tube size results
        mstrConnSizeSpec = ""
        mstrRefFileName = ""
        mdblWr = 0#
        mdblQcoil = 0#
        mdblQScoil = 0#
        mdblAPD = 0#
        mdblCoilRefCharge = 0#
        mdblCondHt = 0#
        mdblCapacityMultiplier = 1#

        ' Slot 0 is a label. Empty slots 1 to 4 mean the coil is rated unsplit.
        mstrCirSplits(0) = "Totals"
        Dim ix As Integer
        For ix = 1 To 4
            mstrCirSplits(ix) = ""
        Next ix

        mlngCircuits = 0
        mlngTubes = 0
        mlngDropT = 0

        mstrTubeMatl = "CU"
        mdblTubeThickness = 0#
        mstrTubeSurface = "S"

        mdblBaseFFInside = 0.0#
        mdblFFInside = 0.0#
        mdblFFOutside = 0.0#
        mdblRBE = 1.5    'default to 1.5 which is std for copper evap coil
        mstrConnTube = ""

        'Create valid option arraylists
        marrValidCoilOptions = New ArrayList
        marrValidFinSurfaces = New ArrayList
        marrValidFinMaterial = New ArrayList
        marrValidTubeMaterial = New ArrayList
        marrValidCircuits = New ArrayList
        marrValidConnections = New ArrayList
        marrValidConnectionMaterials = New ArrayList
        marrValidRefrigerants = New ArrayList
        marrValidRefrigerantNames = New ArrayList

        'Clear output collections
        ClearOutCollections()

        marrValidRefrigerants = mobjNISTFluid.ValidRefrigerantNumbers
        marrValidRefrigerantNames = mobjNISTFluid.ValidRefrigerantNames


        ' mstrErrors supplies the texts Execute uses for error codes 1 to 99.
        Call SetErrorStrings(mstrErrors)
        mstrDataPathName = GetThePath()
        ' Runs after the output collections exist, so a data file failure is recorded.
        ReadDataFiles()
    End Sub

    '==============================================================
    ' PROPERTIES

    '==============================================================
    ' Property Version
    ' (Get Only)
    ' Returns a string containing the version_string_name of this DLL
    '
    '================================================================
    Public ReadOnly Property Version() As String
        Get
            Version = msVersion
        End Get
    End Property

    '==============================================================
    ' Property CoilModelName
    ' (Get Only)
    ' Returns a string containing the coil model description
    '
    '================================================================
    Public ReadOnly Property CoilModelName() As String
        Get
            CoilModelName = BuildModelName(mstrFIN_TYPE, mlngTubeOD.ToString.Trim, "E", mlngFPI, mlngRows, mlngCircuits, mdblFinHeight, mdblFinLength)
        End Get
    End Property

    '==============================================================
    'The Globals for the DataPath, the Coil Type, TubeOD
    'And the Fin Surface are all retrieved from the datafiles.
    'Read in the database of materials and characteristics of the proposed model
    Private Sub ReadDataFiles()
        ' Counts are reset first so a failed read cannot leave the previous data's counts in
        ' place.
        gNumFinTubes = 0    'initialize number of FinTubeTypes
        gNumFinSurfaces = 0
        gNumLimits = 0
        gVersionRecord.Key = ""

        gNumFinTubes = FinTubeCalcs.ReadFinTubeHeaders(mstrDataPathName)
        gNumFinSurfaces = FinTubeCalcs.ReadFinSurfaces(mstrDataPathName)
        gNumLimits = FinTubeCalcs.ReadLimits(False, mstrDataPathName) 'load the limits values for each Tube_Type-Surface combination

        ' If any of the three files yields no records, the product is zero, and one message
        ' without a number prefix is logged.
        If gNumFinTubes * gNumFinSurfaces * gNumLimits = 0 Then
            AddError(-1, "Failed to read Datafiles in folder:[{0}].", mstrDataPathName)
        End If
        mstrDataVersion = FinTubeCalcs.gVersionRecord.Version

        ' The lists are built from the globals just read. CollectValidFinSurfaces runs last and
        ' refills the material lists for each tube diameter it scans, so they hold the last
        ' diameter's materials until TubeOD is set.
        CollectValidConnectionSizes()
        CollectValidCoilOptions()
        CollectValidFinSurfaces()
    End Sub
    '==============================================================
    ' Property DataFilePath:  The DataPath that the Coil Object will use
    ' Get/Set (String)
    '   Sets/Returns the contents of mstrDataPathName, the global property that SETs the path
    '   to the System ModelData Files.
    'NOTE:  The datafile names are:  Finname_cointype.fin,etc.
    '
    Public Property DataFilePath() As String
        Get
            ' Follows the global path, but does not reload data for it.
            If mstrDataPathName <> gDataPathName Then
                mstrDataPathName = gDataPathName
            End If
            Return mstrDataPathName
        End Get
        Set(value As String)
            Try
                ' The path is stored before the reload. If the reload throws, the path is cleared
                ' so that the next set reloads, and the exception goes to the caller.
                If mstrDataPathName <> value Then
                    mstrDataPathName = value
                    ReadDataFiles()
                End If
            Catch ex As Exception
                mstrDataPathName = ""
                Throw
            End Try
        End Set
    End Property
    '==============================================================
    ' Property CoilType
    ' (Get Only) (Integer)
    ' Returns an integer 16 or 32 containing the designated coil type
    ' ie.  16 = Refrigeration (Special Evap Coil )
    '       32 = Selection Model
    '   These values correspond to the Binary settings in the fintubedata Surfaces-type file
    Public ReadOnly Property CoilType() As Integer
        Get
            ' Recomputed from Trss on every read, so a coil type restored through Parameters is
            ' replaced here.
            If mdblTrss > 28.0 Then
                mlngCoilType = Globals_Calcs.COIL_DX_AC
            Else
                mlngCoilType = Globals_Calcs.COIL_DX_REF
            End If
            Return mlngCoilType
        End Get
    End Property

    '==============================================================
    ' Property DataVersion
    '
    ' (Get Only) (String)
    ' Returns the version of the data included in the datafiles
    Public ReadOnly Property DataVersion() As String
        Get
            Return mstrDataVersion
        End Get
    End Property

    '==============================================================
    'FINS
    '==============================================================

    ' Property FlowType
    ' Get/Set (Integer)
    '  ONLY REQUIRED  FOR SELECTION MODE
    '
    Public Property FlowType() As Integer
        Get
            Return mlngFlowType
        End Get
        Set(value As Integer)
            mlngFlowType = value
        End Set
    End Property

    '=====================================================================
    ' Property TubeOD
    ' Get/Set (Integer)
    '   Defines the Tube OD.  Acceptable values are 3,4,5,7,8,10,12
    '
    Public Property TubeOD() As Integer
        Get
            TubeOD = mlngTubeOD
        End Get
        Set(value As Integer)    '.25 inch OD = 2    'Not Null

            ' Only a change triggers the recalculation. Both conductivities are recomputed with
            ' the new OD, and the option lists are narrowed to it.
            If mlngTubeOD <> value Then
                mlngTubeOD = value
                'Set the fin thickness and tude thickness minimums
                If mstrFinMatl <> "" Then
                    mdblFinConductivity = FinTubeCalcs.SetConductivity(CoilType, "F", mlngTubeOD, mstrFinMatl, mdblFinThickness, "")
                End If
                If mstrTubeMatl <> "" Then
                    'With this release we can now specify different surface definitions for rifled and smoot tubes.
                    ' If in fact a choice is not specified with eh smoot or rifled tubes in the XL_dataFile then this surface will be assigned.
                    'It can not be left null or will not find a match and generate an error.
                    ' Most coils us the stadard copper tube whifch still has a choice of smoot or rifled.
                    mdblTubeConductivity = FinTubeCalcs.SetConductivity(CoilType, "T", mlngTubeOD, mstrTubeMatl, mdblTubeThickness, mstrTubeSurface)
                End If
                SetFinSurfaceValues() ' to establisth FAD and FAW and other constants
                Call CollectValidCoilOptions(mlngTubeOD)
            End If
        End Set
    End Property

    '==============================================================
    ' Property :   SameEnd
    ' Get/Set (Boolean)
    '   Defines tubes will entering and leaving on the save end of the coils.
    '   This will force a even number of tubes per strand.
    '   Note: for AHRI compliance this value must be set to FALSE.
    '

    Public Property SameEnd() As Boolean
        Get
            SameEnd = mblnSameEndConn
        End Get
        Set(value As Boolean)
            bNeedCircuits = True
            mblnSameEndConn = value
        End Set
    End Property

    '================================================================
    ' Property RifledTube
    ' Get/Set (Boolean)
    '   Identifies the use of smooth or rifled tubes.
    '    for AHRI certified coils this MUST be set to TRUE and the TubeSurface = "R"
    '
    Public Property RifledTube() As Boolean
        Get
            Return mblnRifledTube
        End Get
        Set(value As Boolean)
            ' Keeps TubeSurface in step, but unlike the TubeSurface setter it does not recompute
            ' tube conductivity.
            If value = True Then
                mstrTubeSurface = "R"
            Else
                mstrTubeSurface = "S"
            End If
            mblnRifledTube = value
        End Set
    End Property

    '   for ARI based Runs, the Tubes must be copper
    Public Property TubeThickness() As Double
        'properties for the TUBE_Fin record for Coil Resistance
        Get
            TubeThickness = mdblTubeThickness
        End Get
        Set(value As Double)    'Min 3 gage thick
            If mdblTubeThickness <> value Then
                mdblTubeThickness = value
                ' The inside diameter loses both walls: Dot 0.375 with a 0.012 wall gives 0.351.
                mdblDit = mdblDot - (2.0# * mdblTubeThickness)
                mdblTubeConductivity = FinTubeCalcs.SetConductivity(CoilType, "T", mlngTubeOD, mstrTubeMatl, mdblTubeThickness, mstrTubeSurface)
            End If
        End Set
    End Property

    Public ReadOnly Property TubeConductivity() As Double    'BTU.in/hr.sf.degF
        Get
            'properties for the TUBE_Fin record for Coil Resistance
            Return mdblTubeConductivity
        End Get
    End Property

    Public Property TubeMatl() As String
        'properties for the TUBE_Fin record for Coil Resistance
        Get
            TubeMatl = mstrTubeMatl
        End Get
        Set(value As String)
            ' Upper-cased, and conductivity is recomputed on every assignment, even an unchanged
            ' one.
            mstrTubeMatl = UCase(value)
            mdblTubeConductivity = FinTubeCalcs.SetConductivity(CoilType, "T", mlngTubeOD, mstrTubeMatl, mdblTubeThickness, mstrTubeSurface)
        End Set
    End Property

    Public Property TubeSurface() As String
        'properties for the TUBE_Fin record for Coil Resistance
        Get
            Return mstrTubeSurface
        End Get
        Set(value As String)
            ' The test is case-insensitive; any value other than R clears RifledTube.
            If value.ToUpper = "R" Then mblnRifledTube = True Else mblnRifledTube = False
            mstrTubeSurface = UCase(value)
            mdblTubeConductivity = FinTubeCalcs.SetConductivity(CoilType, "T", mlngTubeOD, mstrTubeMatl, mdblTubeThickness, mstrTubeSurface)
        End Set
    End Property

    '   TUBES

    '================================================================
    ' Property Tubes
    ' Get/Set (Integer)
    '   Nt    = Number of tubes in total the coil model. (Not tubes/circuit)
    '
    '   this momber identifies the number of tubes in the coil.
    '   This overrides the internal calculated value to allow the user to force the use of a specific number of tubes.
    '   Normally for ARI based Runs, this number should be calculated by the algorithm (specifying this number forces
    '   a user defined value that may be off by a few tubes from optimal layout.)
    Public Property Tubes() As Integer
        Get
            Return mlngTubes
        End Get
        Set(value As Integer)
            bNeedCircuits = True
            mlngTubes = value
        End Set
    End Property
    '================================================================
    ' Property : Conn_Tube
    ' Get/Set (String)
    '  Only used for condensers and selection models to specify the U or R connections
    '  of the hairpins between circuits.
    Public Property Conn_Tube() As String

        Get
            Return mstrConnTube
        End Get
        Set(value As String)
            mstrConnTube = UCase(value)
        End Set
    End Property

    '==============================================================
    ' Property : FFInside
    ' Get/Set (Double)
    ' Normally Not used. Historically used for refrigeration coil multipliers
    Public Property FFInside() As Double
        Get
            Return mdblFFInside
        End Get
        Set(value As Double)
            mdblFFInside = value
        End Set
    End Property

    '================================================================
    ' Property FFOutside
    ' Get/Set ()
    '   Normally the FFOutside now incorporates all of the fouling factors.
    '
    Public Property FFOutside() As Double
        Get
            Return mdblFFOutside
        End Get
        Set(value As Double)    'Based on fin material and thickness
            mdblFFOutside = value
        End Set
    End Property

    '===============================================================
    '================================================================
    ' Property Rows
    ' Get/Set (Integer)
    ' Normal Method for setting the number of Rows
    Public Property Rows() As Integer
        Get
            Rows = mlngRows
        End Get
        Set(value As Integer)
            If mlngRows <> value Then
                bNeedCircuits = True
                mlngRows = value
                SetFinSurfaceValues() ' to establisth FAD and FAW and other constants
            End If
        End Set
    End Property
    '================================================================
    ' Property Circuits
    ' Get/Set (Integer)

    ' Nc = Number of circuits on the same end.
    '  The fluid connections for a coil contain a header(and supply and return tubes
    '  that can serve a number of tubes.)  Its importance is that it can determine
    '  the header pressure loss associated with a suction line for example.
    '  Normally ARI calculates circuits based on subdivising the number of tubes in the coil
    '  per row.  However, for condensers and selection models it is common to circuit to alternative
    '  rows for improved performance reasons.  This is controlled by the mstrConnTube variable.
    '
    '
    Public Property Circuits() As Integer
        Get
            Circuits = mlngCircuits
        End Get
        Set(value As Integer)    'Number of circuits (minimum 1)
            ' Marks the valid circuit list and Nt as stale.
            bNeedCircuits = True
            mlngCircuits = value
        End Set
    End Property
    '================================================================
    ' Property DropTubes
    ' (Get Only) (Integer)
    ' if the number of circuits exceeds half of the number of tubes
    '  than some tubes must be dropped to accept the number of tubes(Nt)
    '  selected as an even number and less than the total number of tubes
    '  available in that space.

    Public ReadOnly Property DropTubes() As Integer    '# circutis*#tubes <Muiltiple of Tubes <  total tubes
        Get
            ' Rebuilds the circuit list and Nt first when a geometry setter has marked them stale.
            If bNeedCircuits = True Then Call GetValidCircuits()
            ' In circuit mode the value left by Execute is returned unchanged.
            If mstrExecutionMode <> "C" Then
                If mlngCircuits Then    'start with an integer number of tubes
                    ' This branch runs only when no tubes per circuit were given, and it stores
                    ' the quotient in mlngTubes. Later reads therefore skip the branch and keep
                    ' the first result. For example, Nt 50 with 8 circuits sets 6 tubes and 2
                    ' dropped, while Nt 48 leaves mlngTubes at 0 and drops none.
                    If mlngTubes = 0 Then
                        If mlngNt Mod mlngCircuits Then

                            mlngTubes = CInt(Int(mlngNt / mlngCircuits))
                            mlngDropT = mlngNt - mlngCircuits * mlngTubes


                        Else
                            mlngDropT = 0
                        End If
                    End If
                Else
                    mlngDropT = 0
                End If
            End If
            DropTubes = mlngDropT

        End Get
    End Property

    '================================================================
    ' Property FPI
    ' Get/Set (Integer)
    '   defines the Fin Densit (FPI)
    Public Property FPI() As Integer
        Get
            Return mlngFPI
        End Get
        Set(value As Integer)

            mlngFPI = value
        End Set
    End Property

    ' Property: FinThickness
    ' Get/Set (Double)
    ' Defines the Thickness of the fin For resistance calculations
    Public Property FinThickness() As Double
        Get
            Return mdblFinThickness
        End Get
        Set(value As Double)
            mdblFinThickness = value
            mdblFinConductivity = FinTubeCalcs.SetConductivity(CoilType, "F", mlngTubeOD, mstrFinMatl, mdblFinThickness, "")
        End Set
    End Property

    ' Property: FinConductivity
    ' Get Only (Double)
    ' Based on the Fin Material it identifies the Conductivity of the fin material
    Public ReadOnly Property FinConductivity() As Double

        Get
            Return mdblFinConductivity
        End Get
    End Property

    '======================================================================
    ' Property: FinMatl
    ' Get/Set (String)
    '   Defines the fin material for coil resistance calculations
    Public Property FinMatl() As String

        Get
            'properties for the TUBE_Fin record for Coil Resistance
            Return mstrFinMatl
        End Get
        Set(value As String)    'fin material
            mstrFinMatl = UCase(value)
            mdblFinConductivity = FinTubeCalcs.SetConductivity(CoilType, "F", mlngTubeOD, mstrFinMatl, mdblFinThickness, "")
        End Set
    End Property
    '================================================================
    ' Property FinLength
    ' inches - actual finned length
    ' Get/Set (Double)
    '  define the physically formed length of the full length tube (hairpin)
    Public Property FinLength() As Double
        Get
            Return mdblFinLength
        End Get
        Set(value As Double)
            ' Does not mark circuits stale, because Nt depends on rows and height, not length.
            If mdblFinLength <> value Then
                mdblFinLength = value
                SetFinSurfaceValues() ' to establisth FAD and FAW and other constants
            End If
        End Set
    End Property
    '================================================================
    ' Property FinHeight
    ' Get/Set of type Double
    '   Inches - overall height of coil
    '   defines the actual coil height which helps determine the actual face velocity and then AC or selection level
    Public Property FinHeight() As Double
        Get

            Return mdblFinHeight
        End Get
        Set(value As Double)    'check parameters

            If mdblFinHeight <> value Then
                bNeedCircuits = True
                mdblFinHeight = value
                SetFinSurfaceValues() ' to establisth FAD and FAW and other constants

            End If
        End Set
    End Property
    '==============================================================
    ' Property HeaderLength
    ' Get/Set (Double)
    '   The header length must be overriden if the computed lengeth is not the same as the physical length.
    '   This will also create an additional pressure loss for the header
    '   stub tube/  This isdesignated by the 'S" on the revised output string for oil stubs.
    '
    Public Property HeaderLength() As Double
        Get
            Return mdblHdrLOverride
        End Get
        Set(value As Double)
            If mdblHdrLOverride <> value Then


                mdblHdrLOverride = value
            End If
        End Set
    End Property
    '================================================================
    ' Property FIN_TYPE
    ' This data actually comes from the Fin Surface and Tube Combination file
    Public Property FIN_TYPE() As String

        'M - Microfin - for hot water coils this  matche
        'R - Riffling - tubes which have an internal twist to all turbulence
        '   (creating better heat transfer, less internal velocities can be used)
        'S - Smoothe G- Slit fins or Louvuered fins

        Get
            Return mstrFIN_TYPE
        End Get
        Set(value As String)    'This could be G for slitg or L for louver, otherwise S for smooth
            If mstrFIN_TYPE <> UCase(value) Then
                mstrFIN_TYPE = UCase(value)
                SetFinSurfaceValues() ' to establisth FAD and FAW and other constants
            End If
        End Set
    End Property

    '==============================================================

    Public Property TargetCapacity() As Double
        Get
            Return mdblTargetCapacity
        End Get
        Set(value As Double)
            mdblTargetCapacity = value
        End Set
    End Property
    Public Property TargetLDB() As Double
        Get
            Return mdblTargetLDB
        End Get
        Set(value As Double)
            mdblTargetLDB = value
        End Set
    End Property
    Public Property TargetLWB() As Double
        Get
            Return mdblTargetLWB
        End Get
        Set(value As Double)
            mdblTargetLWB = value
        End Set
    End Property

    '================================================================
    'AIR
    '================================================================
    ' Property Ref
    ' Get/Set (Integer)
    '  Use Private RefFileName None for now
    Public Property Ref() As Integer
        Get
            Ref = mintRef
        End Get
        Set(value As Integer)

                If mobjNISTFluid Is Nothing Then mobjNISTFluid = New clsNISTFluid
                ' Set first so the fluid lookup reads from the current data path.
                mobjNISTFluid.FilePath = mstrDataPathName
                ' A zero number with a known file name selects by name; otherwise by number.
                ' mintRef is read back from the fluid object, so it holds the number actually
                ' selected.
                If value = 0 And mstrRefFileName <> "" Then
                    mobjNISTFluid.FluidName = mstrRefFileName
                Else
                    mobjNISTFluid.FluidNumber = value
                End If
                mintRef = mobjNISTFluid.FluidNumber
            
        End Set
    End Property
    '================================================================
    ' Property RefFileName
    ' Get/Set (String)
    Public Property RefFileName() As String

        Get
            ' Filled from the refrigerant number the first time it is read.
            If mstrRefFileName = "" And mintRef <> 0 Then
                mobjNISTFluid.FilePath = mstrDataPathName
                mobjNISTFluid.FluidNumber = mintRef
                mstrRefFileName = mobjNISTFluid.FluidName
            End If
            Return mstrRefFileName
        End Get

        Set(value As String)

            mstrRefFileName = value.ToUpper


            If mobjNISTFluid Is Nothing Then mobjNISTFluid = New clsNISTFluid
            If mstrRefFileName <> mobjNISTFluid.FluidName Then
                mobjNISTFluid.FluidName = mstrRefFileName
            End If
            mintRef = mobjNISTFluid.FluidNumber
        End Set
    End Property

    '================================================================
    ' Property LDB
    ' Get (Double)
    '   Air Out Dry Bulb returned by AIRDRY Property or LDB set in Selection Mode
    Public Property LDB() As Double    'F
        Get
            Return mdblLDB
        End Get
        Set(value As Double)
            mdblLDB = value
        End Set
    End Property
    '================================================================
    ' Property LWB
    ' Get (Double)
    '   Air Out Wet Bulb returned by AIRwet Property or a LWB input parameter in Selection Mode
    Public Property LWB() As Double    'F
        Get
            Return mdblLWB
        End Get
        Set(value As Double)
            mdblLWB = value
        End Set
    End Property
    '================================================================
    ' Property EDB
    ' Get (Double)
    '   Air Dry Bulb Entering  Input Property
    Public Property EDB() As Double    'F

        Get
            Return mdblEDB
        End Get
        Set(value As Double)
            mdblEDB = value
        End Set
    End Property
    '================================================================
    ' Property EWB
    ' Get (Double)
    '   Wet Air Bulb Entering Input Property
    Public Property EWB() As Double    'F
        Get
            Return mdblEWB
        End Get
        Set(value As Double)
            mdblEWB = value
        End Set
    End Property

    '================================================================
    ' WATER  Input Parameters
    ' Property wr
    ' Get/Set (Double)
    ' Tubeside Flowrate (gpm)  (Note  returns a positive value from WATERWR.)
    Public Property Wr() As Double    'gpm
        Get
            Return mdblWr
        End Get
        Set(value As Double)
            mdblWr = value
        End Set
    End Property
    '================================================================
    ' REFRIGERANT
    ' Property Trss
    ' Get/Set (Double)
    '   Refrigerant Saturated Suction Temperature at Coil in Degress F ()
    '*NOTE   CoilType is set to ECTT_SELECTION if Trss temperature is > 28 degrees F)
    ' Note that 28 corresponds to the DP for 7 and 12 tubes which have breaks in the
    ' the effective HT coefficent at this temperature Due to different coefficents
    ' due to frost formation at this greater than 28 degree super heat.
    ' Refrigeration coils typically operate at a temperature that would not form
    ' oil or frost on the coil.
    Public Property Trss() As Double    '--- Refrig suction temp. ( )
        Get
            Return mdblTrss
        End Get
        Set(value As Double)
            mdblTrss = value
            ' Exactly 28 °F still counts as an evaporator. Conductivities already set keep the
            ' coil type in force when they were computed; changing Trss does not recompute them.
            If mdblTrss > 28# Then    'Suction temp at or color than 28F can result in coil frosting )
                mlngCoilType = Globals_Calcs.COIL_DX_AC    '32
            Else
                mlngCoilType = Globals_Calcs.COIL_DX_REF    '16
            End If
        End Set
    End Property

    ' Property SUPHT
    ' Get/Set (Double)
    '   SuperHeating degrees F (Saturated temp-Suction Temp) (Input Value)
    Public Property SUPHT() As Double    '--- Refrig superheating
        Get
            Return mdblSUPHT
        End Get
        Set(value As Double)
            mdblSUPHT = value
        End Set
    End Property

    '   Property Trliq
    ' Get/Set (Double)
    '   Specified Refrigerant Temperature Degees F at the Inlet of the Refrigerant Flow Control Device.
    Public Property Trliq() As Double    ' Refrig. entering temp ( )
        Get
            Return mdblTrliq
        End Get
        Set(value As Double)
            mdblTrliq = value
        End Set
    End Property

    '================================================================
    ' Property CapacityMultiplier
    ' Get/Set Capacity Multiplier (Double)
    '   This value is required to adjust Refrigeration coil capacities in the same way [Ah95/Sh*465] was used.
    Public Property CapacityMultiplier() As Double    '(Ah95/Sh*465)  Used for refrigeration coils for ARI-210-15...
        Get
            Return mdblCapacityMultiplier
        End Get
        Set(value As Double)
            mdblCapacityMultiplier = value
        End Set
    End Property
    '
    '   Property DelPrCoil
    ' Get Only (Double)
    ' Delta Pressure drop property of the complete coil (total of suction header and coil circuits)
    Public ReadOnly Property DelPrCoil() As Double
        Get
            Return mdblDelPrCoil
        End Get
    End Property

    '================================================================
    ' Property ExecutionMode
    ' Get/Set (String)
    '   R Rating S Selecting, T Searching
    Public Property ExecutionMode() As String    ' Rating S Selecting, T Searching
        Get
            Return mstrExecutionMode
        End Get
        Set(value As String)

            mstrExecutionMode = value.ToUpper
        End Set
    End Property
    '================================================================
    ' Property IsAHRICertified
    ' Get Only (Boolean)
    '   Determines if the AHRI410 for Forced Air HVAC Coils Program has been met
    Public ReadOnly Property IsAHRICertified() As Boolean
        Get
            Return mbIsAHRICertified
        End Get
    End Property
    '================================================================
    ' Property IsAHRI410Certified
    ' Get Only (Boolean)
    '   As quick program to identify that the current coil meets the program
    '   for AHRI410 Certification for 'Forced Air Coils For Refrigeration and Air-Conditioning
    Public ReadOnly Property IsAHRI410Certified() As Boolean
        Get
            Return mbIsAHRI410Certified
        End Get
    End Property

    '================================================================
    ' Property UseNIST
    ' Get/Set (Boolean)
    '   Default to True indicating use the HDXLairProperties (-40 to 300F) database
    '   if False - uses the TKSairProperties.XL (-40 to 160F) database
    Public Property UseNIST() As Boolean
        Get
            Return mblnUseNIST
        End Get
        Set(value As Boolean)
            mblnUseNIST = value
        End Set
    End Property
    '================================================================
    ' Property CFMT
    ' Get Set (String) 'R 'r'=ACTUAL  =SUPPLAY
    '   Defines if the user is entering in Actual(R) or Supply air
    Public Property CFMT() As String    'Air Volumetric flowrate type
        Get
            Return mstrCFMT
        End Get
        Set(value As String)
            ' Only a change of type recalculates. The same number is then reinterpreted as supply
            ' or actual airflow.
            If mstrCFMT <> UCase(value) Then

                mstrCFMT = UCase(value)
                mdblFA = mdblFinHeight * mdblFinLength / 144.0#
                CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
            End If
        End Set
    End Property
    '================================================================
    ' Property CFM
    ' Get Set (Double) 'air volumetric flowrate
    '   Defines the CFM
    Public Property CFM() As Double    'air volumetric flowrate
        Get
            Return mdblCFM
        End Get
        Set(value As Double)


            ' Interpreted with the current CFMT. The ACFM and SCFM setters force the type, so the
            ' last airflow setter decides how mdblCFM is read.
            mdblCFM = value
            mdblFA = mdblFinHeight * mdblFinLength / 144.0#
            CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
        End Set
    End Property
    '================================================================
    ' Property ACFM
    ' Get Set (Double) 'air volumetric flowrate
    Public Property ACFM() As Double    'air volumetric flowrate

        Get
            Return mdblACFM
        End Get
        Set(value As Double)

            mdblCFM = value
            mstrCFMT = "A"
            mdblFA = mdblFinHeight * mdblFinLength / 144.0#
            CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
        End Set
    End Property
    '================================================================
    ' Property SCFM
    ' Get Set (Double) 'air volumetric flowrate
    Public Property SCFM() As Double    'air volumetric flowrate
        Get
            Return mdblSCFM
        End Get
        Set(value As Double)
            mdblCFM = value
            mstrCFMT = "S"
            mdblFA = mdblFinHeight * mdblFinLength / 144.0#
            CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
        End Set
    End Property

    '================================================================
    ' Property CFMsda
    ' Get Only (Double) SCFM
    '   SCFM divided by 1 + Ur which is used in SI calculations
    Public ReadOnly Property CFMsda() As Double    'Evap coil calculated min condenser on SCFM (External Static Pressure corr "SCFM[bp29.92/(bp29.92-ESP)])

        Get
            Dim ahrivol As Double, Ur As Double
            ahrivol = 0.0#
            Ur = calc_W1(mdblEDB, ahrivol, mdblALTD)

            'Humidity ratio of the coil Entering airflow
            mdblCFMsda = mdblSCFM / (1.0# + Ur)
            Return mdblCFMsda
        End Get
    End Property
    '================================================================
    ' Property ALTD
    ' Get Set (Double)
    '   Altitude, Atmospheric Pressure and Barometric pressure are dependent on Altitude
    Public Property ALTD() As Double    'Altitude feet above sea level
        Get
            Return mdblALTD
        End Get
        Set(value As Double)
            ' Altitude and both pressures are kept consistent. Whichever was set last determines
            ' the other two, and the airflows are recomputed.
            mdblALTD = value
            mdblAtmosphericPressure = MelneNia.HDAtmosphericPressure(mdblALTD)
            mdblBarometricPressure = MelneNia.HDBarometricPressure(mdblALTD)
            mdblFA = mdblFinHeight * mdblFinLength / 144.0#
            CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
        End Set
    End Property
    '================================================================
    ' Property Altitude
    ' Get Set Altitude in ft (Double)
    '   Altitude, Atmospheric Pressure and Barometric pressure are dependent on Altitude
    Public Property Altitude() As Double    'Altitude feet above sea level
        Get
            Return mdblALTD
        End Get
        Set(value As Double)
            mdblALTD = value
            mdblAtmosphericPressure = MelneNia.HDAtmosphericPressure(mdblALTD)
            mdblBarometricPressure = MelneNia.HDBarometricPressure(mdblALTD)
            mdblFA = mdblFinHeight * mdblFinLength / 144.0#
            CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
        End Set
    End Property
    '================================================================
    ' Property AtmosphericPressure
    '
    ' Get/Set (Double)
    Public Property AtmosphericPressure() As Double    'inches Hg --- only have 1 spellling of var name
        Get
            Return mdblAtmosphericPressure
        End Get
        Set(value As Double)
            mdblAtmosphericPressure = value
            ' Setting a pressure derives the altitude first, then the other pressure from that
            ' altitude.
            mdblALTD = MelneNia.HDAltitude_AP(mdblAtmosphericPressure)
            mdblBarometricPressure = MelneNia.HDBarometricPressure(mdblALTD)
            mdblFA = mdblFinHeight * mdblFinLength / 144.0#
            CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
        End Set
    End Property
    '================================================================
    ' Property BarometricPressure
    ' Get Set (Double)
    Public Property BarometricPressure() As Double    'inches Hg
        Get
            Return mdblBarometricPressure
        End Get
        Set(value As Double)
            mdblBarometricPressure = value
            mdblALTD = MelneNia.HDAltitude_BP(BarometricPressure)
            mdblAtmosphericPressure = MelneNia.HDAtmosphericPressure(mdblALTD)
            mdblFA = mdblFinHeight * mdblFinLength / 144.0#
            CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
        End Set
    End Property
    '================================================================
    ' Property Qcoil
    ' Get Only (Double)
    ' btu/hr Returns total heat rate of the coil
    Public ReadOnly Property Qcoil() As Double    'btu/hr
        Get
            Return mdblQcoil
        End Get
    End Property
    '================================================================
    ' Property QScoil
    ' Get Only (Double)
    ' btu/hr Returns sensible cooling portion of mdblQcoil (used in conditional formatting)
    Public ReadOnly Property QScoil() As Double    'btu/hr
        Get
            Return mdblQScoil
        End Get
    End Property

    '================================================================
    ' Property DegWt
    ' Get Only (Double)
    ' F  Returns depression of wet bulb temp from ent DB
    Public ReadOnly Property DegWt() As Double    'F   Depression of Wetbulb from ent db
        Get
            Return mdblDegWt
        End Get
    End Property
    '================================================================
    ' Property MoistAir
    ' Get Only (Double)
    ' lb/hr   Returns Air Mass Flow Rate)
    Public ReadOnly Property MoistAir() As Double    'lb/hr Air Mass Flow Rate)
        Get
            Return mdblMoistAir
        End Get
    End Property
    '================================================================
    ' Property Vtrsuct
    ' Get Only (Double)
    ' ft3/sec Tube Refrg Volume flow rate (Uses Suction volume calculated with actual flowrate and conditions)
    Public ReadOnly Property Vtrsuct() As Double
        Get

            Return mdblVtrsuct
        End Get
    End Property
    '================================================================
    ' Property HdrPressLoss
    ' Get Only (Double)
    ' psid   Coil Header Pressure Loss
    Public ReadOnly Property HdrPressLoss() As Double
        Get
            Return mdblHdrPressLoss
        End Get
    End Property

    '================================================================
    ' Property HdrTempLoss
    ' Get Only (Doubole)
    ' ∆F  Coil Header Temperature Loss
    Public ReadOnly Property HdrTempLoss() As Double
        Get
            Return mdblHdrTempLoss
        End Get
    End Property

    '================================================================
    ' Property Vtrv80
    ' Get Only (Doubole)
    ' Ft/Sec Ft3/Sec Tube Refrg Volume velocity rate at 80% quality
    Public ReadOnly Property Vtrv80() As Double
        Get
            Return mdblVtrv80
        End Get
    End Property

    '================================================================
    ' Property Vtrv90slip
    ' Get Only (Doubole)
    ' ft/sec  Tube Refrg Volume velocity rate at 90% quality
    Public ReadOnly Property Vtrv90slip() As Double    'ft/sec
        Get
            Return mdblVtrv90slip
        End Get
    End Property

    '================================================================
    ' Property Vtq90slip
    ' Get Only (Doubole)
    ' btu/hr.ft3   Heating Value of Volume of suction gas Vtq90 *3600/(1728*144)
    Public ReadOnly Property Vtq90slip() As Double    'btu/hr.ft3   Heating Value of Volume of suction gas Vtq90 *3600/(1728*144)
        Get
            Return mdblVtq90slip
        End Get
    End Property

    '================================================================
    ' Property Vtq90
    ' Get Only (Doubole)
    ' Btu/hr.sqft   Volume Heating Value of Suction gas at 90%
    Public ReadOnly Property Vtq90() As Double    'btu/hr.sqft   Heating Value of Volume of suction gas at 90%
        Get
            Return mdblVtq90
        End Get
    End Property

    '================================================================
    ' Property Mflux
    ' Get Only (Double)
    Public ReadOnly Property Mflux() As Double    'lb/hr.sft   Mass Flux of suction gas
        Get
            Return mdblMflux
        End Get
    End Property

    '================================================================
    ' Property ConnectionSize
    ' Get Set (String)
    '
    Public Property ConnectionSize() As String    'Multiple suction supply tubes and multiple return tubes connect to a header

        Get
            Return mstrConnSize
        End Get
        Set(strHdrTubeSize As String)    'K  'L'    'nChar#4   Hdr Tube diameter
            ' Stores only the requested size. The getter returns the size from the last rating.
            mstrConnSizeSpec = Trim(UCase(strHdrTubeSize))    'The new value that is specificed
        End Set
    End Property
    '================================================================
    ' Property CoilRefCharge
    ' Get Only (Double)
    Public ReadOnly Property CoilRefCharge() As Double
        Get
            Return mdblCoilRefCharge
        End Get
    End Property
    '================================================================
    ' Property CondHt
    ' Get Only (Double)
    Public ReadOnly Property CondHt() As Double
        Get
            Return mdblCondHt
        End Get
    End Property
    '================================================================
    '================================================================
    ' Property APD
    ' Get Only (Double)
    '  Air pressure drop of the coil in inches H20
    Public ReadOnly Property APD() As Double
        Get
            Return mdblAPD
        End Get
    End Property
    '================================================================
    ' Property FA
    ' Get Only (Double)
    ' Coil Face Area in SQUARE FEET
    Public ReadOnly Property FA() As Double    '
        Get
            Return mdblFA
        End Get
    End Property
    '================================================================
    ' Property FVStd
    ' Get Only (Double)
    '
    Public ReadOnly Property FVStd() As Double    '
        Get
            Return mdblFVStd
        End Get
    End Property
    '================================================================
    ' Property FVOperating
    ' Get Only (Double)
    '    Actual feet per minute Operating face velocity at the coil (fpm)
    Public ReadOnly Property FVOperating() As Double    'ft3/min  Actual feet per minute Operating face velocity at the coil (fpm)
        Get
            Return mdblFVOp
        End Get
    End Property
    '================================================================
    ' Property Sf
    ' Get Only (Double)
    '    FT - width of the fin per row based on the number of circuits and other output values based on Select Fin type
    'word, Data is dimensioned as units in feet from the datarecord (to bee safe)
    Public ReadOnly Property Sf() As Double    '3/8" Fin unrollec face width used for AHRI 410 calculations
        Get
            Return mdblSf
        End Get
    End Property
    '================================================================
    ' Property Sr
    ' Get Only (Double)
    '   FT - row depth
    Public ReadOnly Property Sr() As Double    '  0.50 Row Depth
        Get
            Return mdblSr
        End Get
    End Property
    '================================================================
    ' Property Dot
    ' Get Only (Double)
    '   FT - Tube Outside Diameter
    Public ReadOnly Property Dot() As Double    ' 0.625 Tub OD
        Get
            Return mdblDot
        End Get
    End Property
    '================================================================
    ' Property Dit
    ' Get Only (Double)
    '   FT- Tube Outside Diameter - 2* the tube thickness

    Public ReadOnly Property Dit() As Double
        Get
            ' Recomputed on each read so it follows the current Dot and wall thickness.
            mdblDit = mdblDot - (2.0# * mdblTubeThickness)
            Return mdblDit
        End Get
    End Property
    '================================================================
    ' Property RBE
    ' Get Only (Double)
    '   1.4 Return Bend Expansion factor (1.40 Aluminium Copper - 1.20 Steel
    Public ReadOnly Property RBE() As Double    '1.4 Return Bend Expansion factor (1.40 Aluminium Copper - 1.20 Steel
        Get
            Return mdblRBE
        End Get
    End Property
    '================================================================
    ' Property NumberTubes
    ' Get Only (Integer)
    '   The number of tubes in the coil.
    Public ReadOnly Property NumberTubes() As Integer
        Get
            If bNeedCircuits = True Then Call GetValidCircuits()
            Return mlngNt    'implemented for ProperCalcs
        End Get
    End Property

    '   This property can be called directly and it will set or reset the
    '   appropriate variables.  (It is called everytime the
    '   Rows,FPI, and circuits are changes

    Public ReadOnly Property FAD() As Double
        Get
            ' Each read reruns the surface lookup and airflow recalculation, and returns 0 when no
            ' surface matches.
            If SetFinSurfaceValues() Then FAD = mdblFad Else FAD = 0.0#
        End Get
    End Property
    Public ReadOnly Property FAW() As Double
        Get
            If SetFinSurfaceValues() Then FAW = mdblFaw Else FAW = 0.0#
        End Get
    End Property

    '=================================================================================
    '   Output Collections
    '
    '   Output Values from a single or multiple executes of rating and selection mode
    '   calculations.  The OutCount property identifies the number of values stored
    '   within the class while a coil is being used or tested.
    '
    '================================================================
    ' Properties OutCount
    ' Get Only (Integer)
    '   Records the nth number of coil parameters stored in the internal collection arrays when the class executes
    '   in a multi-coil mode (R or S). In rating mode this provides the capability of storing each circuit split
    '   so that they can be accessed by thye calling program using the CoilIndex.
    '   Note this also identifies the choice of coil in selection mode.
    '   It also dimensions the Output properties below so that the value of the calling program can access
    '   the values at a specified location "CoilIndex" then receive the values by calling the property.
    Public ReadOnly Property OutCount() As Integer
        Get
            ' Includes the totals record. A two-split rating stores 1, 2 and 0, so OutCount is 3.
            OutCount = mcolOutRows.Count    'The controlloing counter
        End Get
    End Property
    ' sets or gets values in the input string of circuit splits used as a sequence in executions.

    Public Property CircuitSplit(Index As Integer) As String
        Get
            Return mstrCirSplits(Index)
        End Get
        Set(value As String)
            ' Only splits 1 to 4 are writable; slot 0 holds the "Totals" label. Split codes are
            ' one letter and two digits, such as "U04".
            If Index >= 1 And Index <= 4 Then
                mstrCirSplits(Index) = UCase(value)
            End If
        End Set
    End Property

    ' This accesses the stored values in the collection with the key identified by the Index (Suffix value of the CoilIndex)
    Public ReadOnly Property OutRows(Optional Index As Integer = 1) As Integer

        Get
            ' An index with no record raises an error from the Collection. Values are stored as
            ' text and converted back here.
            OutRows = CInt(mcolOutRows.Item(CStr(Index)))
        End Get
    End Property

    Public ReadOnly Property OutSCFM(Optional Index As Integer = 1) As Double

        Get
            OutSCFM = CDbl(mcolOutSCFM.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutACFM(Optional Index As Integer = 1) As Double

        Get
            OutACFM = CDbl(mcolOutACFM.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutQcoil(Optional Index As Integer = 1) As Double

        Get
            OutQcoil = CDbl(mcolOutQcoil.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutQSCoil(Optional Index As Integer = 1) As Double

        Get
            OutQSCoil = CDbl(mcolOutQScoil.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutNCirc(Optional Index As Integer = 1) As Double

        Get
            OutNCirc = CDbl(mcolOutNCirc.Item(CStr(Index)))
        End Get
    End Property

    Public ReadOnly Property OutFH(Optional Index As Integer = 1) As Double

        Get
            OutFH = CDbl(mcolOutFH.Item(CStr(Index)))
        End Get
    End Property

    Public ReadOnly Property OutTubesCir(Optional Index As Integer = 1) As Double
        Get
            OutTubesCir = CDbl(mcolOutTubesCir.Item(CStr(Index)))
        End Get
    End Property

    Public ReadOnly Property OutHdrLength(Optional Index As Integer = 1) As Double
        Get
            OutHdrLength = CDbl(mcolOutHdrLength.Item(CStr(Index)))
        End Get
    End Property

    Public ReadOnly Property OutLDB(Optional Index As Integer = 1) As Double

        Get
            OutLDB = CDbl(mcolOutLDB.Item(CStr(Index)))
        End Get
    End Property

    Public ReadOnly Property OutLWB(Optional Index As Integer = 1) As Double

        Get
            OutLWB = CDbl(mcolOutLWB.Item(CStr(Index)))
        End Get
    End Property

    Public ReadOnly Property OutFPI(Optional Index As Integer = 1) As Integer

        Get
            OutFPI = CInt(mcolOutFPI.Item(CStr(Index)))
        End Get
    End Property

    Public ReadOnly Property OutAPD(Optional Index As Integer = 1) As Double

        Get
            OutAPD = CDbl(mcolOutAPD.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutDegWt(Optional Index As Integer = 1) As Double

        Get
            OutDegWt = CDbl(mcolOutDegWt.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutMoistAir(Optional Index As Integer = 1) As Double

        Get
            OutMoistAir = CDbl(mcolOutMoistAir.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutConnSize(Optional Index As Integer = 1) As String

        Get
            OutConnSize = CStr(mcolOutConnSize.Item(CStr(Index)))
        End Get
    End Property

    Public ReadOnly Property OutCoilRefCharge(Optional Index As Integer = 1) As Double

        Get
            OutCoilRefCharge = CDbl(mcolOutCoilRefCharge.Item(CStr(Index)))
        End Get
    End Property

    Public ReadOnly Property OutCondHt(Optional Index As Integer = 1) As Double

        Get
            OutCondHt = CDbl(mcolOutCondHt.Item(CStr(Index)))
        End Get
    End Property

    Public ReadOnly Property OutSuctLineVelocity(Optional Index As Integer = 1) As Double
        'Suction Line Velocity

        Get
            OutSuctLineVelocity = CDbl(mcolOutVtrsuct.Item(CStr(Index)))
        End Get
    End Property

    Public ReadOnly Property OutHdrPressLoss(Optional Index As Integer = 1) As Double

        Get
            OutHdrPressLoss = CDbl(mcolOutHdrPressLoss.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutHdrTempLoss(Optional Index As Integer = 1) As Double

        Get
            OutHdrTempLoss = CDbl(mcolOutHdrTempLoss.Item(CStr(Index)))
        End Get
    End Property

    Public ReadOnly Property OutDelPrCoil(Optional Index As Integer = 1) As Double

        Get
            OutDelPrCoil = CDbl(mcolOutDelPrCoil.Item(CStr(Index)))
        End Get
    End Property
    Public ReadOnly Property OutWr(Optional Index As Integer = 1) As Double
        'Supply Water flow rate

        Get
            OutWr = CDbl(mcolOutWr.Item(CStr(Index)))
        End Get
    End Property

    Public ReadOnly Property OutErrors_Count(Optional CoilIndex As Integer = 0) As Integer
        Get
            If bNeedCircuits = True Then
                marrValidCircuits = GetValidCircuits()
            End If
            OutErrors_Count = mcolALLErrors.Count
            ' With a coil index, this counts the messages tagged "N:" for that coil plus every
            ' message with no colon at all. A message with a colon elsewhere in its text is not
            ' counted.
            If CoilIndex <> 0 Then
                Dim ihold As Integer
                ihold = 0
                For Each msg As String In mcolALLErrors
                    'Returns the total errors for the specified coil
                    If Left(msg, Len(Trim(Str(CoilIndex)) & ":")) = Trim(Str(CoilIndex)) & ":" Or InStr(msg, ":") = 0 Then ihold += 1
                Next
                OutErrors_Count = ihold
            End If
        End Get
    End Property
    ' based on the index it returns one error from the collection for the speciified coil
    '   if the coilIndex is 0 then a single return is assumed.
    Public ReadOnly Property OutErrors(index As Integer, Optional CoilIndex As Integer = 0) As String
        Get
            ' The plain 1-based item is set first and stays the result if the filtered count never
            ' reaches index.
            OutErrors = mcolALLErrors.Item(index)
            If CoilIndex <> 0 Then
                Dim ihold As Integer
                ihold = 0
                For Each msg As String In mcolALLErrors
                    'Returns the total errors for the specified coil
                    If Left(msg, Len(Trim(Str(CoilIndex)) & ":")) = CStr(Trim(Str(CoilIndex))) & ":" Or InStr(msg, ":") = 0 Then ihold += 1
                    If ihold = index Then
                        ' Returns the text after the first colon, which drops the "N:" tag.
                        Return (Mid(msg, InStr(msg, ":") + 1))
                    End If
                Next
            End If
        End Get
    End Property

    '================================================================
    ' Lists (Arraylist)
    '
    '   The publics collection values below can be respectively accessed
    '   quickly to list the contents for the purposes of display in a screen presentation so they can be loaded once based on the
    '   TubeOD and the datafile restriction.
    '
    '   Each of these objects was dimensioned in the engine class while reading
    '   the datafiles available for the application.
    ''================================================================
    Public ReadOnly Property ValidConnections() As ArrayList
        Get
            Return marrValidConnections
        End Get
    End Property

    Public ReadOnly Property ValidConnections(index As Integer) As String
        Get
            ' 0-based.
            Return marrValidConnections.Item(index)
        End Get
    End Property
    Public ReadOnly Property ValidConnections_Count() As Integer
        Get
            Return marrValidConnections.Count
        End Get
    End Property

    Public ReadOnly Property ValidRefrigerants() As ArrayList
        Get
            Return marrValidRefrigerants    'Array of the dimensioned Refrigerant numbers that are available
        End Get
    End Property
    '================================================================
    ' Property ValidRefrigerantsNames(w) as string
    ' Get Only (ArrayList)
    ' returns an array of refrigerant names from the datafiles
    Public ReadOnly Property ValidRefrigerantNames() As ArrayList
        Get
            Return marrValidRefrigerantNames    'Array of the dimensioned Refrigerant names that are available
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
            Return marrValidFinSurfaces
        End Get
    End Property
    Public ReadOnly Property ValidCoilOptions(index As Integer) As String
        Get
            ' 1-based, unlike ValidConnections(index), which is 0-based.
            Return marrValidCoilOptions.Item(index - 1)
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

    Public ReadOnly Property ValidCircuits() As ArrayList
        Get
            If bNeedCircuits = True Then marrValidCircuits = GetValidCircuits()
            Return marrValidCircuits
        End Get
    End Property
    Public ReadOnly Property ValidCircuits(index As Integer) As Integer
        Get
            If bNeedCircuits = True Then marrValidCircuits = GetValidCircuits()
            ' 1-based.
            Return marrValidCircuits.Item(index - 1)
        End Get
    End Property
    Public ReadOnly Property ValidCircuits_Count() As Integer
        Get
            If bNeedCircuits = True Then marrValidCircuits = GetValidCircuits()
            Return marrValidCircuits.Count
        End Get
    End Property

    ''' <summary>
    ''' Builds the list of circuit counts that the current rows, height and surface allow. The stale
    ''' flag is cleared even when the surface lookup fails, so the empty list stays until a setter
    ''' marks circuits as needed again.
    ''' </summary>
    Private Function GetValidCircuits() As ArrayList
        'Load an empty collection and mark the need as done
        Dim iRows As Integer
        Dim icoil As Integer
        Dim marrCircuits As ArrayList
        marrCircuits = New ArrayList

        marrCircuits.Clear()
        iRows = 0
        ' ValidCircuitOptions receives 1 here when both connections are on the same end.
        If mblnSameEndConn Then iRows = 1
        If SetFinSurfaceValues() Then
            mlngNt = CInt(mlngRows * mdblFinHeight / mdblSf)    '(0 indexing)
            numCirOptions = ValidCircuitOptions(mlngNt, NcircArray, iRows, 0)
            For icoil = 1 To numCirOptions
                AddToList((NcircArray(icoil)), marrCircuits, False)
            Next icoil
        End If
        '**** need to clear the output collections so that they match the continuous run process.
        GetValidCircuits = marrCircuits
        bNeedCircuits = False
    End Function
    'This function that return the set fin surface values requestes SCFM and FVOp values.
    Private Function SetFinSurfaceValues() As Boolean

        SetFinSurfaceValues = False
        'set the airside performance from the standard airflow

        mdblFA = mdblFinHeight * mdblFinLength / 144.0#
        CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)    'Insure that all variables remain equal
        Dim dblFVstd As Double
        'if there is an od airbound condition then we still need to find prerequisite variables.
        If (mdblSCFM * mdblFA) = 0.0# Then
            dblFVstd = 500#

        Else
            dblFVstd = mdblFVStd
        End If
        If SetFinSurface(mlngTubeOD, mstrFIN_TYPE, mlngRows, dblFVstd, False) = True Then    'SetFinSurface returns True if sucessful
            mdblSf = HtAPDRecord1.coil_sface
            mdblSr = HtAPDRecord1.coil_sr
            mdblDot = HtAPDRecord1.coil_dot
            mdblDit = mdblDot - (2.0# * mdblTubeThickness)
            mdblRBE = HtAPDRecord1.coil_rbe
            mdblFad = CalcHT(mlngTubeOD, mstrFIN_TYPE, mlngFPI, mlngRows, dblFVstd, True)
            ' A factor below 1 is inverted, so 0.8 is stored as 1.25. Both factors end up either
            ' at least 1 or exactly 0.
            If (mdblFad < 1.0# And mdblFad <> 0.0#) Then mdblFad = 1.0# / mdblFad    'Mat Corrected value of Fad
            mdblFaw = CalcHT(mlngTubeOD, mstrFIN_TYPE, mlngFPI, mlngRows, dblFVstd, False)
            If (mdblFaw < 1.0# And mdblFaw <> 0.0#) Then mdblFaw = 1.0# / mdblFaw    'Mat Corrected value of Faw
            mlngNt = CInt(mlngRows * mdblFinHeight / mdblSf)    '(0 indexing)
            SetFinSurfaceValues = True
        End If
        ' mdblRBE keeps its previous value when the lookup fails.
        If SetFinSurfaceValues = False Then
            mdblSf = 0
            mdblSr = 0
            mdblDot = 0
            mdblDit = 0
            mlngNt = 0
            mdblFad = 0.0
            mdblFaw = 0.0

        End If

    End Function

    '=================================================================================
    ' Output collection index handlers
    Public WriteOnly Property SetCoilIndex() As Integer
        Set(value As Integer)
            ' Accepts 0 (totals) through OutCount; anything else raises vbObjectError + 17201.
            If value < 0 Or value > mcolOutRows.Count Then
                Err.Raise(vbObjectError + 17201, "clsEvap=>CoilIndex", "No Output Available at this Index")
            End If
            mintCoilIndex = value
        End Set
    End Property
    Private Property CoilIndex() As String
        Set(value As String)
            mintCoilIndex = CInt(Val(value))
        End Set
        Get
            If mintCoilIndex < 0 Or mintCoilIndex > mcolOutRows.Count Then
                Err.Raise(vbObjectError + 17201, "clsEvap=>CoilIndex", "No Output Available at this Index")
            End If
            CoilIndex = Trim(Str(mintCoilIndex))
        End Get

    End Property

    '================================================================
    ' Private sub ClearOutCollections()
    ' resets the various output record keeping variables and marks the need
    ' to redefined the circuit list when SetFinSurfaceValues() next gets executed.
    ' this should also be executed before any setting of properties that are saved to identity a question
    ' were needed and previously stored
    ' (change of FPI[there are generally two sets], Rows etc.)
    '================================================================
    Private Sub ClearOutCollections()

        'Create output collections and set initial index pointers in case a calculation being tried.

        mcolOutRows = New Collection
        mcolOutFPI = New Collection
        mcolOutNCirc = New Collection
        mcolOutFH = New Collection
        mcolOutTubesCir = New Collection
        mcolOutHdrLength = New Collection

        mcolOutLDB = New Collection
        mcolOutLWB = New Collection

        mcolOutSCFM = New Collection
        mcolOutACFM = New Collection
        mcolOutQcoil = New Collection
        mcolOutQScoil = New Collection

        mcolOutAPD = New Collection
        mcolOutDegWt = New Collection
        mcolOutMoistAir = New Collection
        mcolOutConnSize = New Collection

        mcolOutVtrsuct = New Collection
        mcolOutHdrPressLoss = New Collection
        mcolOutHdrTempLoss = New Collection
        mcolOutCoilRefCharge = New Collection
        mcolOutCondHt = New Collection
        mcolOutDelPrCoil = New Collection
        mcolOutWr = New Collection

        mcolALLErrors = New Collection
        ' -1 marks that no output record is selected.
        mintCoilIndex = -1

        'the list of possible circuits will need to be based on output constants that need to be defined before they can be used.
        bNeedCircuits = True
    End Sub

    '================================================================
    ' Private function or sub SaveOutputs
    '   This internal routine is called to save the coil parameter
    '   calculations upon exit from the execute function
    '================================================================
    Private Sub SaveOutputs(ByRef Index As Integer)

        On Error GoTo ErrHandler
        Dim strIndex As String
        Dim ipoint As Integer
        ' Keys are the index without the leading space Str adds, so " 1" becomes "1". The Out
        ' properties look up CStr(Index), which produces the same text.
        strIndex = Trim(Str(Index))

        ' Outputs second line for Selection Mode
        If mstrExecutionMode = "S" Or mstrExecutionMode = "C" Then
            Dim rdblQRoom As String
            rdblQRoom = strIndex & ":"
            '================================================================
            If mcolALLErrors.Count Then    'write this error message at the beginning of all collected messages
                ' For a real coil index, three steps run. This coil's older "N:" messages are
                ' dropped. Each "?:" warning is copied with the index in place of "?", so
                ' "?:Suction velocity…" becomes "1:Suction velocity…" for index 1. For index 0 no
                ' copy is made, so the warnings are simply discarded below.
                If Index > 0 Then    'we can not know the index so we need to remove all short warning messages
                    ' The loop runs backwards so each removal does not shift items still to be
                    ' checked.
                    For ipoint = mcolALLErrors.Count To 1 Step -1
                        If Left(mcolALLErrors.Item(ipoint), 2) = rdblQRoom Then
                            mcolALLErrors.Remove(ipoint)
                        End If
                    Next
                    'Add all Warning messages to this collection
                    For ipoint = 1 To mcolALLErrors.Count
                        If Left(mcolALLErrors.Item(ipoint), 1) = "?" Then mcolALLErrors.Add(rdblQRoom & Mid(mcolALLErrors.Item(ipoint), 3))
                    Next ipoint
                End If
                '  Remove the warning messages from the collection.
                For ipoint = mcolALLErrors.Count To 1 Step -1
                    If Left(mcolALLErrors.Item(ipoint), 1) = "?" Then mcolALLErrors.Remove(ipoint)
                Next
            End If

        End If

        'Remove the Existing Out'Put line and redo in case the input parameters have changed
        If mcolOutRows.Contains(strIndex) Then
            'remove
            mcolOutRows.Remove(strIndex)
            mcolOutFPI.Remove(strIndex)
            mcolOutNCirc.Remove(strIndex)
            mcolOutFH.Remove(strIndex)
            mcolOutTubesCir.Remove(strIndex)
            mcolOutHdrLength.Remove(strIndex)
            mcolOutLDB.Remove(strIndex)
            mcolOutLWB.Remove(strIndex)
            mcolOutSCFM.Remove(strIndex)
            mcolOutACFM.Remove(strIndex)
            mcolOutQcoil.Remove(strIndex)
            mcolOutQScoil.Remove(strIndex)

            mcolOutAPD.Remove(strIndex)
            mcolOutDegWt.Remove(strIndex)
            mcolOutMoistAir.Remove(strIndex)
            mcolOutConnSize.Remove(strIndex)

            mcolOutVtrsuct.Remove(strIndex)
            mcolOutHdrPressLoss.Remove(strIndex)
            mcolOutHdrTempLoss.Remove(strIndex)
            mcolOutCoilRefCharge.Remove(strIndex)
            mcolOutCondHt.Remove(strIndex)
            mcolOutDelPrCoil.Remove(strIndex)
            mcolOutWr.Remove(strIndex)

        End If


        mcolOutRows.Add(Str(mlngRows), strIndex)    'Store input and output parameters
        mcolOutFPI.Add(Str(mlngFPI), strIndex)
        mcolOutNCirc.Add(Str(mlngCircuits), strIndex)    'Store input and output parameters
        mcolOutFH.Add(Str(mdblFinHeight), strIndex)
        ' With no tubes per circuit given, the stored value is Nt / circuits truncated. For
        ' example, Nt 50 with 8 circuits stores 6.
        If mlngTubes = 0 Then    'Store input and output parameters
            mcolOutTubesCir.Add(Str(Int(mlngNt / mlngCircuits)), strIndex)
        Else
            mcolOutTubesCir.Add(Str(mlngTubes), strIndex)
        End If
        mcolOutHdrLength.Add(Str(mdblHdrLOverride), strIndex)

        mcolOutLDB.Add(Str(mdblLDB), strIndex)
        mcolOutLWB.Add(Str(mdblLWB), strIndex)

        mcolOutSCFM.Add(Str(mdblSCFM), strIndex)
        mcolOutACFM.Add(Str(mdblACFM), strIndex)
        mcolOutQcoil.Add(Str(mdblQcoil), strIndex)
        mcolOutQScoil.Add(Str(mdblQScoil), strIndex)


        mcolOutAPD.Add(Str(mdblAPD), strIndex)
        mcolOutDegWt.Add(Str(mdblDegWt), strIndex)
        mcolOutMoistAir.Add(Str(mdblMoistAir), strIndex)
        mcolOutConnSize.Add(mstrConnSize, strIndex)

        mcolOutVtrsuct.Add(Str(mdblVtrsuct), strIndex)
        mcolOutHdrPressLoss.Add(Str(mdblHdrPressLoss), strIndex)
        mcolOutHdrTempLoss.Add(Str(mdblHdrTempLoss), strIndex)
        mcolOutCoilRefCharge.Add(Str(mdblCoilRefCharge), strIndex)
        mcolOutCondHt.Add(Str(mdblCondHt), strIndex)
        mcolOutDelPrCoil.Add(Str(mdblDelPrCoil), strIndex)

        mcolOutWr.Add(Str(mdblWr), strIndex)

        mintCoilIndex = Index

        Exit Sub

' Resume Next skips any failing Add or Remove and carries on with the next statement.
ErrHandler:
        Resume Next
    End Sub
    '================================================================
    ' Private sub AddError
    ' Add the current error to the collection of errors to aide the debugging of complex calculations.
    '  and (if isdesignated as a warning rather than an error it is marked with a "?" before the long description.
    '================================================================
    Private Sub AddError(ByRef errNo As Integer, ByRef errString As String, Optional str1 As String = "", Optional str2 As String = "", Optional str3 As String = "", Optional str4 As String = "", Optional str5 As String = "", Optional str6 As String = "")
        ' This will place {n} parameters that are identified by there place in the errString.

        Dim mstrMessage As String, strWarn As String
        Dim pMsg As Object
        ' Messages are dropped while the error collection does not exist yet.
        If Not mcolALLErrors Is Nothing Then

            '*** IF THIS EXECUTION IS AN Algebraic one, Add an indicator to the beginning of the error message  if this is a warning md
            strWarn = ""
            'The identifier for warning messages for algebraic calculations is a "?".  This needs to be checked before the custum string application.
            If ExecutionMode = "S" Then strWarn = "?:"
            ' Only positive numbers are prefixed, padded to five digits: 26 gives "00026 - " and
            ' 17006 gives "17006 - ". Negative numbers such as -9999 add the text alone. errString
            ' is ByRef, so the caller's variable also receives the prefix.
            If errNo > 0 Then errString = Format(errNo, "00000") & " - " & errString
            mstrMessage = strWarn & errString

            ' Placeholders are plain text replacements, not String.Format. A placeholder with no
            ' argument supplied becomes empty, and other braces stay as typed.
            mstrMessage = mstrMessage.Replace("{0}", str1)
            mstrMessage = mstrMessage.Replace("{1}", str2)
            mstrMessage = mstrMessage.Replace("{2}", str3)
            mstrMessage = mstrMessage.Replace("{3}", str4)
            mstrMessage = mstrMessage.Replace("{4}", str5)
            mstrMessage = mstrMessage.Replace("{5}", str6)

            ' A message identical apart from surrounding spaces is added only once, so repeated
            ' checks across loop passes do not pile up.
            For Each pMsg In mcolALLErrors
                If Trim(pMsg) = Trim(mstrMessage) Then
                    Exit Sub
                End If
            Next

            mcolALLErrors.Add(mstrMessage)
        End If
    End Sub

    '==============================================================
    '================================================================
    ' Private sub CopyCol
    '================================================================
    Private Sub CopyCol(DestCollection As Collection, SourceCollection As Collection)
        'Copy from SourceCollection to DestCollection
        Dim ipoint As Integer
        DestCollection.Clear()
        For ipoint = 1 To SourceCollection.Count
            ' Keys are shifted to 0-based, so the first item gets key "0".
            DestCollection.Add(SourceCollection.Item(ipoint).ToString, Trim(Str(ipoint - 1)))
        Next

    End Sub

    Private Sub CollectValidFinSurfaces()

        'Collect semi-unique FinSurfaces from HeadDptTable and return array
        Dim j As Integer
        Dim tdiaCheck As Long, tdia As Long
        tdiaCheck = 0

        marrValidFinSurfaces.Clear()
        For j = 0 To gNumFinSurfaces - 1
            With gFinSurfaces(j)
                tdia = .tube_dia
                ' Material lists are rebuilt only when the tube diameter changes. A diameter with
                ' no fin or tube material contributes no surfaces. Because tdiaCheck is not
                ' updated for such a diameter, the check repeats on its next record.
                If tdiaCheck <> tdia Then
                    Call CollectValidCoilOptions(tdia)
                    If marrValidTubeMaterial.Count * marrValidFinMaterial.Count = 0 Then Continue For
                End If
                ' The entry text is the diameter, the fin code as a character, and the face and
                ' row spacing in parentheses.
                AddToList((Str(.tube_dia) & Chr(.fin_vin) & " (" & .coil_sface & " X " & .coil_sr & ")").Trim, marrValidFinSurfaces, True)
                tdiaCheck = tdia
            End With
        Next j

    End Sub
    Private Sub CollectValidConnectionSizes()
        'Collect semi-unique connection sizes from HeadDptTable and return arrays
        Dim j As Integer
        Dim conn As String, cmat As String

        marrValidConnections.Clear()
        marrValidConnectionMaterials.Clear()
        For j = 0 To gNumFinTubes - 1
            With gFinsTubesHeaders(j)
                ' A record applies when its CoilTypes bits include the current coil type (16 or
                ' 32). Only header records give connection sizes, taken from the Surface field.
                If (.CoilTypes And CoilType) = 0 Then Continue For
                If Trim(.RecordType) <> "H" Then Continue For
                cmat = Trim(.Material)
                conn = Trim(.Surface)
                If Not marrValidConnections.Contains(conn) Then AddToList(conn, marrValidConnections, False)
                If Not marrValidConnectionMaterials.Contains(cmat) Then AddToList(cmat, marrValidConnectionMaterials, True)
            End With
        Next j

    End Sub

    '============================================================
    Private Sub CollectValidCoilOptions(Optional ByRef limitTubeOD As Long = -1)
        'returns the Fin and Tube material for a given TubeOD or all if lngTubeOD is less than 0

        Dim j As Integer
        Dim tsmat As String, caption As String, smat As String, dstring As String
        Dim tdia As Double

        marrValidCoilOptions.Clear()
        marrValidFinMaterial.Clear()
        marrValidTubeMaterial.Clear()

        For j = 0 To gNumFinSurfaces - 1
            With gFinSurfaces(j)
                dstring = " Surface: " & Str(.tube_dia) & " " & Chr(.fin_vin)
                If tdia = .tube_dia Then AddToList(dstring, marrValidCoilOptions, True)
            End With
        Next j
        ' A limit of -1 (the default) lists materials for every tube diameter; otherwise only
        ' records of that OD are listed. Header records are always listed, since connection sizes
        ' need not match the coil OD.
        For j = 0 To gNumFinTubes - 1
            With gFinsTubesHeaders(j)
                If (.CoilTypes And CoilType) = 0 Then Continue For
                caption = ""
                smat = Trim(.Material) & " " & Format(.Thickness, "0.0000")
                tdia = limitTubeOD
                If Trim(.RecordType) = "F" Then
                    caption = "   Fin: " & Str(.TubeOD) & "/8 " & smat
                    If limitTubeOD < 0 Then tdia = .TubeOD
                    If tdia = .TubeOD Then AddToList(smat, marrValidFinMaterial, True)
                ElseIf Trim(.RecordType) = "T" Then
                    tsmat = ""
                    If Trim(.Surface) = "R" Then tsmat = " (Rifled)"
                    caption = "  Tube: " & Str(.TubeOD) & "/8 " & smat & tsmat
                    If limitTubeOD < 0 Then tdia = .TubeOD
                    If tdia = .TubeOD Then AddToList(smat & tsmat, marrValidTubeMaterial, True)
                ElseIf Trim(.RecordType) = "H" Then
                    caption = "Header: " & .Surface & "   " & .Material
                    tdia = .TubeOD 'Connections may be different than coil O.D.s
                End If
                ' Bits at CoilType × 256 (4096 for 16, 8192 for 32) mark the entry with "*".
                If (.CoilTypes And CoilType * 256) Then caption &= " *"

                If tdia = .TubeOD Then AddToList(caption.Trim, marrValidCoilOptions, True)

            End With
        Next j


    End Sub

    ''' <summary>
    ''' Reloads limits from the current data path. bNoLimits is passed straight to ReadLimits.
    ''' </summary>
    Public Sub ClearLimits(Optional bNoLimits As Boolean = True)
        'Reset the limits to the hard defaults and reset all limit lines to the index key (zeros) for progressive lookup process
        'while cleaing theis limit set the top index must be set to the new .gLimitIndex because of resetting process
        ReadLimits(bNoLimits, mstrDataPathName)
    End Sub
    '================================================================
    ' Function Execute()
    '   This function responds to current mode in the ExecutionMode property
    '   Execute Rating normal condition gets done in this execute subroutine.
    '   Execute Selection mode is evaluated in the DoSelection
    '                   routine to prevent loss of processing time on the initial rating.
    '
    '================================================================
    Public Function Execute() As Integer
        Dim strConnSize As String = ""
        Dim rdblSUP_HA As Double
        Dim rdblSUP_L As Double
        Dim rdblMtr As Double
        Dim rdblTotLDB As Double, rdblTotLWB As Double, rdblTotWr As Double, rdblTotMoistAir As Double
        Dim rdblMaxDelPrCoil As Double, rdblMaxAPD As Double, rdblMaxDegWt As Double, rdblMaxVtrsuct As Double
        Dim rdblTotCoilRefCharge As Double, rdblTotCondHt As Double
        Dim rdblDelPrCoil As Double
        Dim rdblSaveFH As Double

        Dim rdblWr As Double, rdblQcoil As Double, rdblQScoil As Double, rdblFFInside As Double
        Dim rdblLDB As Double

        Dim rdblDegWt As Double, rdblMoistAir As Double, rdblVtrsuct As Double
        Dim rdblHdrPressLoss As Double, rdblHdrTempLoss As Double, rdblMaxHdrTempLoss As Double, rdblVtrv80 As Double
        Dim rdblAPD As Double, rdblCoilRefCharge As Double, rdblMflux As Double
        Dim rdblCondHt As Double        'GLF HT of Coil Volume for AHRI 410

        Dim rdblVtrv90slip As Double, rdblVtq90slip As Double, rdblVtq90 As Double
        Dim mstrMsgAdded As String = ""
        Dim intErr As Integer
        Dim i1 As Integer
        Dim strAnError As String

        'if rate is true runs for all instances set in the splits array
        '   otherwise quit and run the rating normally

        On Error GoTo RateError
        msVersion = DLLVersion()
        '=============================================================

        'Clear the return value form previous executions
        mintReturnValue = 0

        ' Each run starts with empty output and error collections, so OutCount and the messages
        ' describe only this run.
        ClearOutCollections()

        CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)

        mdblLDB = 0
        mdblLWB = 0
        mdblQcoil = 0
        mdblQScoil = 0
        mdblAPD = 0
        mdblDegWt = 0
        mdblMoistAir = 0
        mstrConnSize = ""
        mdblVtrsuct = 0
        mdblHdrPressLoss = 0
        mdblHdrTempLoss = 0
        mdblVtrv80 = 0
        mdblVtrv90slip = 0
        mdblVtq90slip = 0
        mdblVtq90 = 0
        mdblMflux = 0

        ' The split loop overwrites mdblCFM with each split's airflow. This copy is put back on
        ' both exit paths.
        Dim rdblIntCFM As Double = mdblCFM    'In case of SC or OD problems
        Dim dblCapacityMod As Double = mdblCapacityMultiplier
        ' A multiplier of zero means unset and is treated as 1.
        If dblCapacityMod = 0.0# Then dblCapacityMod = 1.0#
        Dim intCoilInt As Integer
        ' Converts the coil type bit value to a limit-table index: 16 gives Log2 = 4 and index 5,
        ' and 32 gives index 6. Reading CoilType here also refreshes mlngCoilType from Trss before
        ' the Select below tests it.
        intCoilInt = CInt(Log(CoilType, 2) + 1)
        ' When the coil type's CONST_MaxFPD entry is 99999, the multiplier handed to RateEvap is
        ' scaled by 1000. For example, 1.0 becomes 1000.
        If CONST_MaxFPD(intCoilInt) = 99999 Then
            dblCapacityMod = dblCapacityMod * 1000
        End If

        ' Performance mode rates at sea level with a fixed 500 fpm face velocity, so a 6 sq ft
        ' face gives 3000 SCFM here. The caller's altitude and airflow are not restored afterwards.
        If mstrExecutionMode = "P" Then  'Reset the Altitude Settings for proper standard flow 
            mdblALTD = 0.0#
            SCFM = mdblFA * 500#
            ' The 80 °F / 67 °F entering conditions apply only when both entering temperatures are
            ' zero. Setting either one keeps the caller's values.
            If (mdblEDB = 0.0# And mdblEWB = 0.0#) Then
                'Use AHRI Standard Rating Conditions For Check
                ' for Heating/Refrigeration Coils use 80 for DB
                mdblEDB = 80.0#
                mdblEWB = 67.0#   ' Note that a low supheating will fall into frosting range
            End If
        End If
        '===============================================================================================
        '   One call to RateEvap is used to get all of the possible output values
        '       based on the current settings of the input variables.
        '===============================================================================================
        If SetFinSurfaceValues() Then
            ' This point is reached only when the fin surface lookup succeeded; otherwise Execute
            ' returns 7, reported as 17007. Nt = Rows × FinHeight / Sf, rounded by CInt to the
            ' nearest integer with ties to even. For example, 4 rows, a height of 30 and Sf 1.5
            ' give 80 tubes. SetupSplits reads this value.
            mlngNt = CInt(mlngRows * mdblFinHeight / mdblSf)    'Nt is defined as the Number of Tubes for the passed condition
            If Trim(mstrConnSizeSpec) <> "" Then
                strConnSize = mstrConnSizeSpec
            Else
                strConnSize = ""
            End If

            ' The fluid is selected again on every run, so a change of data path or refrigerant
            ' since the last run takes effect. A name is used only when no refrigerant number is
            ' set.
            mobjNISTFluid.FilePath = mstrDataPathName
            If mintRef = 0 Then
                If mstrRefFileName <> "" Then mobjNISTFluid.FluidName = mstrRefFileName
            Else
                mobjNISTFluid.FluidNumber = mintRef
            End If
            mobjNISTFluid.UseNist = mblnUseNIST

            If dblCapacityMod = 0 Then dblCapacityMod = 1.0#    'If the multiplier was not defined then assume it is one.
            'store any special conditions and holder variables
            dblAHRIFinHeight = mdblFinHeight    'save actual height for ARI330 determinations
            rdblSUP_HA = 0
            rdblSUP_L = 0
            rdblMtr = 0
            rdblTotLDB = 0
            rdblTotLWB = 0
            rdblTotWr = 0
            rdblTotMoistAir = 0
            rdblMaxDelPrCoil = 0
            rdblMaxAPD = 0
            rdblMaxDegWt = 0
            rdblMaxVtrsuct = 0
            rdblTotCoilRefCharge = 0
            rdblTotCondHt = 0

            Select Case mstrExecutionMode
                Case "R", "C", "P"

                    Dim rintIndex As Integer
                    rintIndex = 1    'Rating, performance and circuit execution

                    'Fixed set of arrays for any muti and single instance calculations

                    Dim SplitFH(4) As Double, SplitCFM(4) As Double, SplitCirc(4) As Integer, SplitTubesCir(4) As Integer, SplitHdrLength(4) As Double
                    ' Slot 0 keeps the caller's unsplit inputs. Slots 1 to 4 receive one entry per
                    ' split, and the slot 0 values are written back after the loop.
                    SplitFH(0) = mdblFinHeight
                    SplitCFM(0) = mdblSCFM
                    SplitCirc(0) = mlngCircuits
                    SplitTubesCir(0) = mlngTubes
                    SplitHdrLength(0) = mdblHdrLOverride
                    dblAHRIFinHeight = mdblFinHeight    'save actual height for ARI330 determinations
                    ' Returns the number of splits to run, which is 1 when no valid split codes
                    ' are set. A result of 0 is reported as error 6.
                    rintIndex = SetupSplits(SplitFH, SplitCFM, SplitCirc, SplitTubesCir, SplitHdrLength)
                    If rintIndex > 0 Then    'setupSplits returns the number of instances that will be executed
                        'Verify inputs.
                        If VerifyInputs() Then
                            Dim TotalTubesCir As Integer, i As Integer
                            TotalTubesCir = 0
                            mlngDropT = 0
                            rdblSaveFH = 0
                            For i = 1 To rintIndex
                                '=================================================================================
                                '
                                '   This is the only place where the data is passed from the coil and run thru the internal function in this class, unfortunately.
                                '===================================================================================================
                                If Trim(mstrConnSizeSpec) <> "" Then
                                    strConnSize = mstrConnSizeSpec
                                Else
                                    strConnSize = ""
                                End If
                                ' Each split is rated as a separate coil with its own height,
                                ' airflow, circuits, tubes per circuit and header length. These
                                ' fields are overwritten here and restored after the loop.
                                mdblFinHeight = SplitFH(i)
                                mdblCFM = SplitCFM(i)
                                mlngCircuits = SplitCirc(i)
                                mlngTubes = SplitTubesCir(i)
                                mdblHdrLOverride = SplitHdrLength(i)
                                TotalTubesCir = TotalTubesCir + (mlngCircuits * mlngTubes)

                                ' Dropped tubes are computed only on the last split, as the coil's
                                ' Nt minus all circuited tubes. For example, Nt 80 with two splits
                                ' of 4 circuits × 9 tubes leaves 80 − 72 = 8.
                                If TotalTubesCir > 0 And i = rintIndex Then mlngDropT = mlngNt - TotalTubesCir
                                ' In performance mode rdblQcoil carries the target capacity into
                                ' RateEvap; in other modes it enters as zero.
                                If mstrExecutionMode = "P" Then
                                    rdblQcoil = TargetCapacity
                                    mdblALTD = 0.0#
                                    mdblSCFM = mdblFA * 500#
                                    If (mdblEDB = 0.0# And mdblEWB = 0.0#) Then
                                        'Use AHRI Standard Rating Conditions For Check
                                        ' for Heating/Refrigeration Coils use 80 for DB
                                        mdblEDB = 80.0#
                                        mdblEWB = 67.0#   ' Note that a low supheating will fall into frosting range
                                    End If
                                Else
                                    rdblQcoil = 0.0#
                                End If

                                mdblFA = mdblFinHeight * mdblFinLength / 144.0#  'Recalculate the FA based on the FinHeight
                                'SCFM, ACFM change based on FH so calculate it here for each new FH
                                CalcAirFlows(mdblCFM, "S", mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
                                ' The inside fouling factor given to RateEvap is the base value
                                ' plus the user's FFInside.
                                rdblFFInside = mdblBaseFFInside + mdblFFInside
                                ' LWB is passed as the property, not the field. VB passes a
                                ' property ByRef by copying the result back through its setter
                                ' after the call returns. So mdblLWB already holds RateEvap's
                                ' leaving wet bulb, even when the call fails.
                                intErr = RateEvap(mstrExecutionMode, mlngFlowType, mobjNISTFluid, mlngTubeOD, mstrFIN_TYPE, mlngFPI, mlngRows, mdblFinHeight, mdblFinLength, mlngCircuits, mlngTubes, mdblHdrLOverride, mblnRifledTube, mblnSameEndConn, rdblFFInside, mdblFFOutside, mdblSr, mdblSf, mdblDot, mdblDit, mdblRBE, mdblTubeConductivity, mdblFinThickness, mdblFinConductivity, mdblALTD, mdblSCFM, mdblEDB, mdblEWB, mdblTrss, mdblSUPHT, mdblTrliq, dblCapacityMod, mstrConnTube, rdblWr, rdblDelPrCoil, rdblQcoil, rdblQScoil, rdblLDB, LWB, rdblDegWt, rdblMoistAir, strConnSize, rdblVtrsuct, rdblHdrPressLoss, rdblHdrTempLoss, rdblMaxHdrTempLoss, rdblVtrv80, rdblVtrv90slip, rdblVtq90slip, rdblVtq90, rdblMflux, rdblAPD, rdblCoilRefCharge, rdblCondHt, mdblHrq5, mdblHrv70, True)

                                ' On failure the rating outputs are cleared, but header pressure
                                ' and temperature loss keep what RateEvap returned.
                                ' VerifyARIOutputs(False) then adds limit warnings without the
                                ' certification notes, and the split is not saved.
                                If intErr Then    'no parameter is passed back on an error
                                    mdblLDB = 0.0#
                                    mdblLWB = 0.0#
                                    mdblWr = 0.0#
                                    mdblQcoil = 0.0#
                                    mdblQScoil = 0.0#

                                    mdblDelPrCoil = 0.0#
                                    mdblAPD = 0.0#
                                    mdblCoilRefCharge = 0.0#
                                    mdblCondHt = 0.0#
                                    mdblDegWt = 0.0#
                                    mdblMoistAir = 0.0#
                                    mstrConnSize = ""
                                    mdblVtrsuct = 0.0#

                                    mdblHdrPressLoss = rdblHdrPressLoss
                                    mdblHdrTempLoss = rdblHdrTempLoss
                                    mdblMaxHdrTempLoss = rdblMaxHdrTempLoss
                                    mdblVtrv80 = 0.0#
                                    mdblVtrv90slip = 0.0#
                                    mdblVtq90slip = 0.0#
                                    mdblVtq90 = 0.0#
                                    mdblMflux = 0.0#
                                    VerifyARIOutputs(False)
                                Else
                                    mdblLDB = rdblLDB
                                    mdblLWB = LWB
                                    mdblWr = rdblWr
                                    mdblQcoil = rdblQcoil
                                    mdblQScoil = rdblQScoil

                                    mdblDelPrCoil = rdblDelPrCoil
                                    mdblAPD = rdblAPD
                                    mdblCoilRefCharge = rdblCoilRefCharge
                                    mdblCondHt = rdblCondHt
                                    mdblDegWt = rdblDegWt
                                    mdblMoistAir = rdblMoistAir
                                    mstrConnSize = strConnSize
                                    mdblVtrsuct = rdblVtrsuct

                                    mdblHdrPressLoss = rdblHdrPressLoss
                                    mdblHdrTempLoss = rdblHdrTempLoss
                                    mdblMaxHdrTempLoss = rdblMaxHdrTempLoss
                                    mdblVtrv80 = rdblVtrv80
                                    mdblVtrv90slip = rdblVtrv90slip
                                    mdblVtq90slip = rdblVtq90slip
                                    mdblVtq90 = rdblVtq90
                                    mdblMflux = rdblMflux

                                    ' The only non-zero result here is 19, a header pressure loss
                                    ' over 7 psi. The split is then not saved, and the loop stops
                                    ' once the totals below are updated.
                                    intErr = VerifyARIOutputs(True) 'Had to add this to see warning for ALTD = 0.0
                                    If intErr = 0 Then
                                        SaveOutputs(i)
                                    End If
                                End If

                                ' Totals are updated before the error check further down, so a
                                ' failing split's returned values still count. Capacities, water
                                ' flow, circuits, air mass, charge and CondHt are summed. Pressure
                                ' drop, APD, DegWt and suction velocity keep the largest value.
                                rdblSUP_HA += rdblQcoil
                                rdblSUP_L += rdblQScoil
                                rdblMtr += mlngCircuits
                                ' Leaving temperatures are airflow-weighted averages. For example,
                                ' splits of 1200 and 800 SCFM out of 2000, leaving at 55 and 60
                                ' °F, give 0.6 × 55 + 0.4 × 60 = 57 °F.
                                rdblTotLDB += mdblSCFM / SplitCFM(0) * rdblLDB
                                rdblTotLWB += mdblSCFM / SplitCFM(0) * LWB
                                rdblTotWr += mdblWr
                                rdblTotMoistAir += mdblMoistAir
                                rdblMaxDelPrCoil = Max(rdblMaxDelPrCoil, rdblDelPrCoil)
                                rdblMaxAPD = Max(rdblMaxAPD, rdblAPD)
                                rdblMaxDegWt = Max(rdblMaxDegWt, rdblDegWt)
                                rdblMaxVtrsuct = Max(rdblMaxVtrsuct, rdblVtrsuct)
                                rdblTotCoilRefCharge += rdblCoilRefCharge
                                rdblTotCondHt += rdblCondHt

                                'Find largest Hdr ID tube size defined and pick its size string
                                Dim TubeIDCheck As Long, CheckDiaID As Double
                                TubeIDCheck = 0
                                ' The connection size reported for the whole coil is the one with
                                ' the largest header inside diameter. Because the comparison is
                                ' >=, a later split wins a tie.
                                CheckDiaID = FinTubeCalcs.GetHeaderID(CoilType, mstrConnTube, strConnSize, 0.0#, TubeIDCheck)
                                If CheckDiaID >= rdblSaveFH Then
                                    mstrMsgAdded = strConnSize
                                    rdblSaveFH = CheckDiaID
                                End If
                                If intErr Then Exit For
                            Next i    'if executing a single instance still record the first instance done.
                        Else    ' invalid input parameters
                            intErr = -1
                        End If

                    Else
                        intErr = 6
                    End If

                    'Restore original values before leaving in case they are null
                    mdblFinHeight = SplitFH(0)
                    mdblCFM = SplitCFM(0)
                    mlngTubes = SplitTubesCir(0)
                    mdblHdrLOverride = SplitHdrLength(0)
                    mdblFA = mdblFinHeight * mdblFinLength / 144.0#  'Recalculate the FA based on the FinHeight
                    'SCFM, ACFM change based on FH so calculate it here for each new FH
                    CalcAirFlows(mdblCFM, "S", mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)

                    'for A circuit execution
                    If mstrExecutionMode = "C" Then
                        mdblQcoil = rdblSUP_HA
                        mdblQScoil = rdblSUP_L
                        mlngCircuits = CInt(rdblMtr)
                        mdblLDB = rdblTotLDB
                        mdblLWB = rdblTotLWB
                        mdblWr = rdblTotWr
                        mdblMoistAir = rdblTotMoistAir
                        mdblDelPrCoil = rdblMaxDelPrCoil
                        mdblAPD = rdblMaxAPD
                        mdblCoilRefCharge = rdblTotCoilRefCharge
                        mdblCondHt = rdblTotCondHt
                        mdblDegWt = rdblMaxDegWt
                        mstrConnSize = mstrMsgAdded
                        mdblVtrsuct = rdblMaxVtrsuct
                        mlngTubes = SplitTubesCir(1)
                        mdblHdrPressLoss = 0.0#    'Do not save/overwrite the data values in the running or selection modes.
                        mdblHdrTempLoss = 0.0#
                        mdblVtrv80 = 0.0#
                        mdblVtrv90slip = 0.0#
                        mdblVtq90slip = 0.0#
                        mdblVtq90 = 0.0#
                        mdblMflux = 0.0#
                    End If

                    'MIUST ALSO FINISH SAVING THE INPUT PRAMETER STATES
                    i1 = 0
                    ' Index 0 is the totals record. Split results are stored under 1 to 4.
                    SaveOutputs(i1)

                    mdblFinHeight = SplitFH(0)
                    mdblCFM = SplitCFM(0)
                    mlngCircuits = SplitCirc(0)
                    mlngTubes = SplitTubesCir(0)
                    mdblHdrLOverride = SplitHdrLength(0)
                    mdblFA = mdblFinHeight * mdblFinLength / 144.0#  'Recalculate the FA based on the FinHeight
                    'SCFM, ACFM change based on FH so calculate it here for each new FH
                    CalcAirFlows(mdblCFM, "S", mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)
                Case "S"
                    ' Selection runs only for suction temperatures above 28 °F. mlngCoilType was
                    ' already refreshed by the CoilType read above.
                    If mlngCoilType = Globals_Calcs.COIL_DX_AC Then
                        intErr = DoSelection()
                    Else
                        i1 = 26    'Not averagecoil or Selection
                        strAnError = " Illegal Execution Mode - Selection Mode not available in Refrigeration mode. (Suction Temp < {0})"
                        AddError(i1, strAnError, GlobalSubs.RFormat(28S, 1, 2))
                        intErr = 26

                    End If

                ' Any mode other than R, C, P or S returns 26, reported as 17026.
                Case Else
                    intErr = 26
            End Select
            Execute = intErr
        Else
            'This is the Bad condition Name (none found that fits this condition.
            Execute = 7

        End If
        mdblCFM = rdblIntCFM
        ' A zero result leaves here. Any other value falls through into the error block below.
        If Execute = 0 Then
            mintReturnValue = Execute
            Exit Function
        End If
' This point is reached in two ways: by a runtime error, or by falling through when Execute is
' non-zero. Either way the result is turned into one reported code, and the code is stored in
' mintReturnValue.
RateError:
        'Need to build/validate checks to make sure a unique error value is always sent back with the message
        '   The error handler will look for the DLL Error by adding 20000 to the positive error #.

        Dim strDesc As String
        strDesc = ""
        ' A runtime error is reported as 20000 plus the VB error number. For example, division by
        ' zero (11) returns 20011.
        If Err.Number > 0 Then    'These are class level error numbers that can be created by the new class.
            Execute = 20000 + Err.Number    'or code errors.
            AddError(Execute, Err.Description)
        Else
            ' Codes from validation map by range. 1 to 99 become 17000 plus the code, with the
            ' text taken from mstrErrors, so 6 returns 17006. Every code from 100 to 16999
            ' collapses to 8 and returns 10008. Codes of 17000 and above pass through, and those
            ' above 20000 get an "Internal Error" text. A negative result, such as -1 from failed
            ' input verification, skips all of this and is returned without a message or output
            ' record.
            If Execute > 0 Then    'If the error value comes from the validations
                If Execute < 100 Then    ' This is the intAn Error from this DLL
                    strDesc = mstrErrors(Execute)
                    Execute = 17000 + Execute
                    AddError(Execute, strDesc)
                ElseIf Execute < 17000 Then
                    Execute = 8
                    strDesc = mstrErrors(Execute)
                    Execute = 10000 + Execute
                    AddError(Execute, strDesc)
                Else
                    If Execute > 20000 Then strDesc = "Internal Error - " & GetVBErrorDescription(Execute - 20000)
                    AddError(Execute, strDesc)
                End If

                ' Stores the current state under index 0 even on failure. Callers reading the
                ' totals record after an error then find an entry instead of a missing key.
                i1 = 0    'Mark that the message was retrieved already in an ErrorString
                SaveOutputs(i1)
            End If
        End If

        mdblCFM = rdblIntCFM    'Put this back in case the coil does not use one of the CFM/CFMT variables
        mintReturnValue = Execute

    End Function
    '============================================================================================
    ' Private Function VerifyARIOutputs()
    '============================================================================================
    ' Verifies Suction line velocity, refpressure drop, supply and return line velocities
    ' AHRI check to verify limits against ahri validations for the coil type and verifies connection sizes
    Private Function VerifyARIOutputs(Optional ByRef bDoARIMesgs As Boolean = True) As Integer
        VerifyARIOutputs = 0
        Dim strStr1 As String
        Dim dblMinFPI As Double, dblMaxFPI As Double
        Dim i1 As Integer
        Dim EdbMin As Double, EdbMax As Double, EwbMin As Double, EwbMax As Double, FVstdMin As Double, FVstdMax As Double
        Dim strAHRIStdType As String, iCT As Integer
        Dim dblDTMax As Double, dblStMin As Double, dblStMax As Double
        Dim dblTDmax As Double
        Dim dblMinFH As Double, dblMaxFH As Double, dblMinFL As Double, dblMaxFL As Double
        Dim FPminLimit As Double, FPmaxLimit As Double
        Dim bAHRIValid As Boolean

        ' The same coil-type-to-index conversion as in Execute: 16 gives 5 and 32 gives 6.
        iCT = CInt(Log(CoilType, 2) + 1)    'Convert the coil type a zero based index
        strAHRIStdType = "A/C"
        ' At 28 °F suction and below the coil type is the evaporator, and messages name
        ' Refrigeration applications; above that they name A/C.
        If CoilType = Globals_Calcs.COIL_DX_REF Then
            strAHRIStdType = "Refrigeration"
        End If
        '=========================================================================

        i1 = 17100    '  ARI520

        EdbMin = LMT_MinEDB_ARI(iCT)
        EdbMax = LMT_MaxEDB_ARI(iCT)
        EwbMin = LMT_MinEWB_ARI(iCT)
        EwbMax = LMT_MaxEWB_ARI(iCT)
        FVstdMin = LMT_MinFV_ARI(iCT)
        FVstdMax = LMT_MaxFV_ARI(iCT)
        dblMinFPI = LMT_MinFPI_ARI(iCT)
        dblMaxFPI = LMT_MaxFPI_ARI(iCT)
        Dim dblMinRows As Double, dblMaxRows As Double
        dblMinRows = LMT_MinRows_ARI(iCT)
        dblMaxRows = LMT_MaxRows_ARI(iCT)

        dblDTMax = LMT_MaxDroppedTubes_Warn(iCT)
        dblStMin = LMT_MinSST_ARI(iCT)
        dblStMax = LMT_MaxSST_ARI(iCT)

        dblTDmax = LMT_MaxDroppedTubes_ARI(iCT)
        dblMinFH = LMT_MinFH_ARI(iCT)
        dblMaxFH = LMT_MaxFH_ARI(iCT)
        dblMinFL = LMT_MinFL_ARI(iCT)
        dblMaxFL = LMT_MaxFL_ARI(iCT)
        FinTubeCalcs.CheckFPILimits(dblMinFPI, dblMaxFPI)
        bAHRIValid = True

        ' -9999 is negative, so AddError adds these messages without a number prefix. In selection
        ' mode they become "?:" warnings.
        i1 = -9999    'clear the error pointer
        ' Dropped-tube checks run only when tubes per circuit is set. With Nt 80 and a 10 % limit,
        ' more than 8 dropped tubes triggers the message. The warning percentage only warns; the
        ' AHRI percentage, when above zero, also voids certification.
        If mlngTubes Then
            If mlngDropT > ((mlngNt * dblDTMax) / 100) Then
                strStr1 = CStr("Warning - Dropped Tubes ({0}) exceeds {1}% of Total Tubes ({2}).")    'The limit is specified in the Limit record
                AddError(i1, strStr1, Trim(Str(mlngDropT)), Trim(Str(dblDTMax)), Trim(Str(mlngNt)))    'without invoking and error
            End If
            If dblTDmax > 0 And mlngDropT > ((mlngNt * dblTDmax) / 100) Then
                strStr1 = CStr("Limit Warning - Dropped Tubes ({0}) exceeds {1}% of Total Tubes ({2}).")
                AddError(i1, strStr1, Trim(Str(mlngDropT)), Trim(Str(dblTDmax)), Trim(Str(mlngNt)))    'invoking and an error condition
                'must be executed after to overwrite the warning that was introduced if both instances are invalid.
                bAHRIValid = False
            End If
        End If

        'need to calculate the suction conditions before an aproprate question can be asked
        If mdblVtrsuct > 0.0# Then
            If mdblVtrsuct < 500# Then    '500 fpm
                strStr1 = CStr("Suction velocity ({0} fpm [{1} m/s]) below recommended limit of {2} fpm [{3} m/s].")
                AddError(i1, strStr1, RFormat(mdblVtrsuct, 1, 0), Str(FPMtoMPS(mdblVtrsuct, 2)), Str(500#), Str(FPMtoMPS(500#, 2)))
            End If
            If mdblVtrsuct > 4000# Then    '4000 fpm
                strStr1 = CStr("Suction velocity ({0} fpm [{1} m/s]) exceeds recommended limit of {2} fpm [{3} m/s].")
                AddError(i1, strStr1, RFormat(mdblVtrsuct, 1, 0), Str(FPMtoMPS(mdblVtrsuct, 2)), Str(4000#), Str(FPMtoMPS(4000#, 2)))
            End If
        End If

        If mdblDelPrCoil > 0.0# Then
            ' uses the Nominal ambient condition constants to define acceptable ranges of Sat and Super coolers
            If (mdblEDB - mdblTrss) > 20 Then
                If mintRef = 410 Then
                    FPminLimit = 4
                    FPmaxLimit = 12
                Else
                    FPminLimit = 2
                    FPmaxLimit = 8
                End If
            Else
                If mintRef = 410 Then
                    FPminLimit = 2
                    FPmaxLimit = 8
                Else
                    FPminLimit = 1
                    FPmaxLimit = 5
                End If
            End If

            If mdblDelPrCoil < FPminLimit Or mdblDelPrCoil > FPmaxLimit Then
                strStr1 = CStr("Warning: Refrigerant Pressure Drop of {0} psi is outside the range of {1}-{2} psi recommended for application.  Consider changing the number of circuits accordingly.")

                AddError(i1, strStr1, RFormat(mdblDelPrCoil, 1, 2), RFormat(FPminLimit, 1, 0), RFormat(FPmaxLimit, 1, 0))

            End If

        End If

        ' message based on the suction line pressure loss configuration
        If mdblHdrPressLoss > 7 Then
            strStr1 = CStr("Suction header / connection pressure loss ({0} psi) exceeds recommended limit of {2} psi.")
            AddError(i1, strStr1, RFormat(mdblHdrPressLoss, 1, 2), Str(dFtodC(mdblHdrPressLoss, 4)), RFormat(7.0#, 1, 2), Str(dFtodC(7.0#, 4)))
            VerifyARIOutputs = 19
        End If


        '   there is a separate message for HdrTemp Loss that has a variable assessment based on the application temperature level
        '       the assessment of the TL is done by the server based on the ID and length of the header pipe or connection.
        '       It references each tube type identify this acceptable limit.
        If mdblHdrTempLoss > mdblMaxHdrTempLoss Then
            strStr1 = CStr("Suction header / connection temperature loss ({0} °F [ {1} °C]) exceeds recommended limit of {2} °F [ {3} °C]).")
            AddError(i1, strStr1, RFormat(mdblHdrTempLoss, 1, 2), Str(dFtodC(mdblHdrTempLoss, 4)), RFormat(mdblMaxHdrTempLoss, 1, 2), Str(dFtodC(mdblMaxHdrTempLoss, 4)))
        End If

        'This structure puts the ARI parameters first and then the selection recommendations later if they are required.
        'ARI-520 Checks on basic ari overall limits on fpi and coil operating parameters

        If mlngFPI < dblMinFPI Or mlngFPI > dblMaxFPI Then
            strStr1 = CStr("AHRI Limit -  Fins per inch ({0} FPI) is outside of the range of  {1} thru {2}.")

            AddError(i1, strStr1, RFormat(mlngFPI, 1, 0), Str(dblMinFPI), Str(dblMaxFPI))
            bAHRIValid = False

        End If

        ' Uses the full coil height saved before splitting, so split heights are not tested
        ' against the fin-height range.
        If dblAHRIFinHeight < dblMinFH Or dblAHRIFinHeight > dblMaxFH Then
            strStr1 = CStr("AHRI Limit -  Fin Height ({0} in. [{1} mm]) is outside of the range of {2} in. thru {3} in. [{4} mm thru {5} mm].")

            AddError(i1, strStr1, RFormat(dblAHRIFinHeight, 1, 0), Str(INtoMM(dblAHRIFinHeight, 2)), Str(dblMinFH), Str(dblMaxFH), Str(INtoMM(dblMinFH, 2)), Str(INtoMM(dblMaxFH, 2)))
            bAHRIValid = False

        End If

        If mdblFinLength < dblMinFL Or mdblFinLength > dblMaxFL Then
            strStr1 = CStr("AHRI Limit -  Finned Length ({0} in. [{1} mm]) is outside of the range of {2} in. thru {3} in. [{4} mm thru {5} mm].")
            AddError(i1, strStr1, RFormat(mdblFinLength, 1, 0), Str(INtoMM(mdblFinLength, 2)), Str(dblMinFL), Str(dblMaxFL), Str(INtoMM(dblMinFL, 2)), Str(INtoMM(dblMaxFL, 2)))
            bAHRIValid = False
        End If

        'need to reoutput the minimum row count becasue of the changes that can be made to the model by the rates of change
        If mlngRows < dblMinRows Or mlngRows > dblMaxRows Then
            strStr1 = CStr("AHRI Limit -  Number of Rows Specified ({0}) is outside of the range of  {1} thru {2}.")

            AddError(i1, strStr1, RFormat(mlngRows, 1, 0), Str(dblMinRows), Str(dblMaxRows))
            bAHRIValid = False

        End If

        If mdblFVStd < FVstdMin Or mdblFVStd > FVstdMax Then
            strStr1 = CStr("AHRI Limit - Air face velocity ({0} fpm [{1} mps]) is outside the range of {2} thru {3} fpm [{4} mps thru {5} mps].")

            AddError(i1, strStr1, RFormat(mdblFVStd, 1, 0), Str(FPMtoMPS(mdblFVStd, 2)), Str(FVstdMin), Str(FVstdMax), Str(FPMtoMPS(FVstdMin, 2)), Str(FPMtoMPS(FVstdMax, 2)))
            bAHRIValid = False
        End If
        If mdblEWB < EwbMin Or mdblEWB > EwbMax Then
            strStr1 = CStr("AHRI Limit - Entering Wet Bulb is outside the range of {0}F thru {1}F [{2}C thru {3}C] for {4} applications.")
            AddError(i1, strStr1, Str(EwbMin), Str(EwbMax), Str(FtoC(EwbMin, 0)), Str(FtoC(EwbMax, 0)), strAHRIStdType)
            bAHRIValid = False
        End If
        ' Warning messages to watch for frost formation

        If mdblTrss < 30.0# And mdblQcoil > mdblQScoil Then
            strStr1 = CStr("Performance values may be incorrect due to possible frost formation on coil surface.")
            AddError(i1, strStr1)
            'This is a warning system at present and does not invalidate the coil recommendation.
        End If

        If mdblTrss < dblStMin Or mdblTrss > dblStMax Then
            strStr1 = CStr("AHRI Limit - Saturated Suction Temperature is outside the range of {0}F thru {1}F [{2}C thru {3}C] for {4} applications.")
            AddError(i1, strStr1, Str(dblStMin), Str(dblStMax), Str(FtoC(dblStMin, 0)), Str(FtoC(dblStMax, 0)), strAHRIStdType)
            bAHRIValid = False
        End If

        If mdblEDB < EdbMin Or mdblEDB > EdbMax Then
            strStr1 = CStr("AHRI Limit - Entering Dry Bulb is outside the range of {0}F thru {1}F [{2}C thru {3}C] for {4} applications.")
            AddError(i1, strStr1, Str(EdbMin), Str(EdbMax), Str(FtoC(EdbMin, 0)), Str(FtoC(EdbMax, 0)), strAHRIStdType)
            bAHRIValid = False

        End If

        Dim bIsAHRI410Certified As Boolean
        ' Certification status and notes are produced only for successful ratings. After a
        ' failure, the previous IsAHRICertified values remain.
        If bDoARIMesgs = True Then
            bIsAHRI410Certified = CheckAHRI410Certified(Me)

            ' All three component flags must be True for the coil to count as AHRI certified.
            bAHRIValid = bAHRIValid And bARISurface And bARIFin And bARITube
            strStr1 = GetAHRICertificationNote(bAHRIValid, bIsAHRI410Certified)
            Me.mbIsAHRI410Certified = bIsAHRI410Certified
            Me.mbIsAHRICertified = bAHRIValid
            AddError(i1, strStr1)
            If Not (bAHRIValid And bARIFin And bARITube And bARISurface) Then    ' if one of the coils components are not certified.
                If (bARISurface = False) Then
                    strStr1 = CStr("Use of the Specified Fin Surface is NOT AHRI Certified.")    'single replacement
                    AddError(i1, strStr1)
                End If
                If (bARIFin = False) Then
                    strStr1 = CStr("Use of the Specified Fin Material is NOT AHRI Certified.")    'single replacement
                    AddError(i1, strStr1)
                End If
                If (bARITube = False) Then
                    strStr1 = CStr("Use of the Specified Tube Material is NOT AHRI Certified.")     ' single replacement
                    AddError(i1, strStr1)
                End If

            End If

            strStr1 = "All ratings assume a standard coil orientation with horizontal tubes and a vertical coil face with horizontal airflow."    'Add standard messages for all coil installations
            AddError(i1, strStr1)
            strStr1 = "User assumes responsibility for material compatibility and for reasonable operating conditions/parameters for the special fluid."    'Add standard messages for all coil installations
            AddError(i1, strStr1)

        End If

    End Function

    '============================================================================================
    ' Private Function SetupSplits
    ' Defines the circuit sequence to lookup in the case of selection or circuit splitting of operations
    '============================================================================================
    Private Function SetupSplits(ByRef iSplitFH() As Double, ByRef iSplitSCFM() As Double, ByRef iSplitCircuits() As Integer, ByRef iSplitTubesCir() As Integer, ByRef iSplitHdrLength() As Double) As Integer
        ' Fills slots 1 to 4 from split codes of one letter and two digits, such as "U04" for four
        ' circuits. Returns how many slots to run.
        Dim n As Integer, iCircuits As Integer
        Dim Intarr(4) As Integer                    'Circuits per split
        Dim CTotal As Integer                    'Circuits Total
        Dim HCTotal As Double                    'Height Total
        Dim TTotal As Integer                    'Tubes Total
        Dim strType As String                    'Split Type U/N/E/I/L

        CTotal = 0    'initialize counter for all coolings splits defined in individual values
        HCTotal = 0.0#    'initialized to 0.0 must add up to FinHeight (when using proportion split definition)
        strType = ""

        For n = 1 To 4
            Dim strSplit As String = mstrCirSplits(n)
            If Trim(strSplit) <> "" Then
                ' Splitting is abandoned, and the coil runs unsplit, if a code is not exactly
                ' three characters or its letter differs from split 1's. strType is taken only
                ' from split 1, so filling split 2 while split 1 is empty also abandons splitting.
                If strSplit.Length <> 3 Then iCircuits = 0 : Exit For
                If n = 1 Then strType = Left(strSplit, 1)
                If strType <> Left(strSplit, 1) Then iCircuits = 0 : Exit For

                Intarr(n) = CInt(Val(Mid(strSplit, 2, 99)))
                iCircuits += Intarr(n)
            End If
        Next n

        'Determine number of subdivisions and each value
        TTotal = mlngNt
        CTotal = 0
        If iCircuits > 0 Then
            Dim RTotal As Double
            Dim SCFM As Double
            RTotal = mdblFinHeight
            SCFM = mdblSCFM
            For n = 1 To 4
                If Intarr(n) Then    'Only write out to the output variables if there is data in the found-split
                    CTotal = CTotal + 1
                    iSplitCircuits(n) = Intarr(n)
                    ' This reduces to Int(Nt / total circuits), the same for every split. For
                    ' example, Nt 80 with "U04" and "U06" gives 8 tubes per circuit.
                    iSplitTubesCir(n) = CInt(Int(Intarr(n) / iCircuits * TTotal / Intarr(n)))    ' Truncate value to force proportional split that sum to 100%

                    ' Same-end coils need an even tube count per circuit and opposite-end coils an
                    ' odd one, so one tube is removed when the parity is wrong. 8 stays 8 for
                    ' same-end and becomes 7 otherwise.
                    If mblnSameEndConn Then
                        If iSplitTubesCir(n) Mod 2 Then iSplitTubesCir(n) -= 1
                    Else
                        If iSplitTubesCir(n) Mod 2 = 0 Then iSplitTubesCir(n) -= 1
                    End If
                    ' Height and airflow are shared in proportion to circuits. With 10 circuits in
                    ' all and a height of 30, a 4-circuit split gets 12 and a 6-circuit split gets
                    ' 18.
                    iSplitFH(n) = Intarr(n) / iCircuits * RTotal
                    iSplitSCFM(n) = Intarr(n) / iCircuits * SCFM

                    If strType = "F" Then    'Force Full length circuits
                        iSplitHdrLength(n) = 0
                    ElseIf strType = "I" Then
                        iSplitHdrLength(n) = RTotal
                    End If

                End If
                HCTotal = HCTotal + iSplitFH(n)
            Next n
            'Remainder will be checked against FH early in rate evap routine.
        Else
            ' Without valid codes, slot 1 carries the caller's unsplit values and one run is made.
            CTotal = 1
            iSplitFH(1) = mdblFinHeight
            iSplitSCFM(1) = mdblSCFM
            iSplitCircuits(1) = mlngCircuits
            iSplitTubesCir(1) = mlngTubes
            iSplitHdrLength(1) = mdblHdrLOverride

        End If
        SetupSplits = CTotal

    End Function
    '============================================================================================
    '   Private function DoSelection()
    ' Evaluates a list of valid circuit matchups for coil models that had different material
    ' combinitions that satisfied input paramters for the minimum and maximum record values
    ' hoever fin height has been substitued by entering or leaving air temperatures depending on the coil type.
    ' This is evaluated a againgst current inputs that were set at the maximum (like air quantity, ambient DB and WB, material combinntions
    ' (possibly subject to a material lock) material and thickness, fin surface, tube material and thickness,
    '   etc.
    '============================================================================================
    Private Function DoSelection() As Integer
        'select the smalllest coil for the application
        Dim dblDbT As Double
        Dim dblWbT As Double
        Dim intSpRows As Integer
        Dim intSpRecord As Integer
        Dim intSpCircuits As Integer
        Dim intNt As Integer
        Dim strConnSize As String = ""
        Dim dblDegWt As Double, dblMoistAir As Double, dblVtrsuct As Double, dblLDB As Double
        Dim dblHdrPressLoss As Double, dblHdrTempLoss As Double, dblMaxHdrTempLoss As Double, dblVtrv80 As Double
        Dim dblVtrv90slip As Double, dblVtq90slip As Double, dblVtq90 As Double, dblMflux As Double
        Dim dblAPD As Double, dblWr As Double, dblQcoil As Double, dblQScoil As Double, dblDelPrCoil As Double
        Dim dblCoilRefCharge As Double, dblCondHt As Double
        Dim dblFFInside As Double, dblCapacityMult As Double
        Dim TotFPIArr As Integer
        Dim ntCheck As Integer
        Dim TargetCap As Double
        Dim intSp As Integer, intMaxTubeCir As Integer, intMaxRowsCapacity As Integer
        Dim dblMaxCapacity As Double, dblLastCapacity As Double, dblSpCapacity As Double, intSpCapacity As Integer
        Dim MaxCompute As Double, MinCompute As Double, MinFPI As Double, MaxFPI As Double
        Dim n As Integer
        Dim bDone As Boolean
        Dim xTest As Integer
        Dim strMode As String
        Dim maxcircuitoptions As Integer = 0
        Dim intErr As Integer
        Dim i1 As Integer
        Dim strHold As String
        On Error GoTo ErrHandler
        Const MinimumNumberOfCircuits As Integer = 3

        '================================================================================================================================================
        '   Get all of the min and max value details for the current coil type and connection size
        xTest = CInt(Log(CoilType, 2) + 1)
        ' The row range comes from the limit tables and is capped by CheckRowLimit, then narrowed
        ' by flow type below. Types 1 and 3 raise the minimum to 3, type 0 allows 1 to 2 rows, and
        ' types 2 and 4 allow exactly 2. Any other flow type returns 5 before any state is
        ' changed.
        MinCompute = LMT_MinRows(xTest)
        MaxCompute = LMT_MaxRows(xTest)
        MaxCompute = Min(MaxCompute, CheckRowLimit())

        MinFPI = LMT_MinFPI(xTest)
        MaxFPI = LMT_MaxFPI(xTest)
        MinFPI = XL_minFPI(MinFPI)    'set upper and lower bounds so1/16<FPI<1/4
        MaxFPI = XL_maxFPI(MaxFPI)

        If mlngFlowType = 3 Then    'Alg. Parallel
            MinCompute = MinimumNumberOfCircuits
        ElseIf mlngFlowType = 0 Then    'CounterCurrent
            MinCompute = 1
            MaxCompute = 2
        ElseIf mlngFlowType = 2 Then    'Alg CounterFlow
            MinCompute = 2
            MaxCompute = 2
        ElseIf mlngFlowType = 1 Then    'CrossCounterFlow
            MinCompute = MinimumNumberOfCircuits
        ElseIf mlngFlowType = 4 Then    'Four Circuit CounterFlow
            MinCompute = 2
            MaxCompute = 2
        Else
            Return 5
        End If
        '===============================================================================================================
        '   Clear Rows and Circuits from previous passes
        ClearOutCollections()

        dblDbT = mdblTargetLDB
        dblWbT = mdblTargetLWB

        ' A zero target capacity is derived from the target leaving temperatures when both are
        ' non-zero. The TargetCapacity property keeps that derived value afterwards.
        If TargetCapacity = 0 And Not (dblDbT * dblWbT = 0) Then TargetCapacity = GetTargetTLD(Me, dblDbT, dblWbT)
        TargetCap = mdblTargetCapacity

        ' ValidCircuitOptions receives 1 here when both connections are on the same end.
        If mblnSameEndConn = True Then
            TotFPIArr = 1
        Else
            TotFPIArr = 0
        End If


        ' Selection overwrites rows, FPI and circuits. The chosen coil's values remain in these
        ' fields afterwards.
        mlngRows = 0
        mlngFPI = 0
        mlngCircuits = 0
        mdblLDB = 0
        mdblLWB = 0
        mdblQcoil = 0
        mdblQScoil = 0
        mdblAPD = 0
        mdblDegWt = 0
        mdblMoistAir = 0
        mstrConnSize = ""

        ' check selection limits for a given coil.
        dblCapacityMult = mdblCapacityMultiplier
        ' intErr starts at 0, so only failed input verification returns here, with -1.
        If VerifyInputs() = False Then intErr = -1
        '
        If intErr <> 0 Then Return intErr    'don't return contents if it is an app-type error

        mobjNISTFluid.FilePath = mstrDataPathName
        If mintRef = 0 Then
            If mstrRefFileName <> "" Then mobjNISTFluid.FluidName = mstrRefFileName
        Else
            mobjNISTFluid.FluidNumber = mintRef
        End If
        mobjNISTFluid.UseNist = mblnUseNIST

        '===========================================
        '    DO SELECTION PROCESS
        '   Step 1:  START WITH THE MINIMUM NUMBER OF ROWS
        '   Step 2:  FIND THE  MAXIMUM settings for the NUMBER OF TUBES for this NUMBER OF ROWS
        ' Step 3:   DETERMINE PERFORMANCE
        ' Step 4:   IF NOT FEASABLE, THEN INCREASE ROWS AND DO IT AGAIN
        '
        '===========================================

        SaveOutputs(1)    'This starts the selection process in the collections which SaveOutputs might remove during the process.

        ' Index 1 was seeded with the zeroed state just above. It is replaced each time a coil
        ' meeting the target is found, while index 2 holds the best coil that fell short.
        dblLastCapacity = 0.0#
        intSpRows = CInt(MinCompute - 1)
        dblSpCapacity = 0.0#
        intSpCapacity = 9999
        strMode = mstrExecutionMode

        ' Rows grow from the minimum until a pass reaches the target capacity or the row limit is
        ' reached.
        Do While dblLastCapacity < TargetCap And intSpRows < MaxCompute    'ARI 520

            intSpRecord = CInt(MaxFPI)
            bDone = False
            intSpRows = intSpRows + 1    ' increment the rows for the new pass ok
            'Check for over row selection for this type of coil
            If intSpRows > 5 And intSpRows Mod 2 = 1 Then intSpRows = intSpRows + 1    ' You add two so they are alwas even so you can show every other row number until you run out.
            ' Tubes for this row count use the same rule as Nt. For example, 4 rows, a height of
            ' 30 and Sf 1.5 give 80.
            intNt = CInt(intSpRows * mdblFinHeight / mdblSf)
            dblMaxCapacity = 0.0#
            intErr = 0
            '***************
            'For every fin surface there is a tube and applicable circuit pattern
            ' The tube and circuit pattern is identified with every tube

            numCirOptions = ValidCircuitOptions(intNt, NcircArray, TotFPIArr, 0)
            maxcircuitoptions = numCirOptions
            '===============================================================================
            '   Separated small loop to identify the least number of circuits
            '   that would result in the larger number of tubes.
            '
            '   Assume that Large Tubes per circuit will give best performance

            For n = numCirOptions To 1 Step -1
                ' intSp still holds the value from the previous row pass here. It is reset to 0
                ' only after this scan.
                If NcircArray(n) < intSp Then maxcircuitoptions = n
            Next n

            ' At most two thirds of the circuit options are scanned. For example, 9 options allow
            ' 6.
            maxcircuitoptions = CInt(Min(maxcircuitoptions, Int(numCirOptions * (2 / 3))))
            intSp = 0
            ' The search has two phases. While intSp = 0, circuit counts are swept at the highest
            ' FPI to find where capacity peaks. Once intSp holds that circuit count, each pass
            ' rates one coil, lowering FPI one step, until capacity no longer exceeds the target
            ' or the minimum FPI is reached.
            Do While intSp = 0 Or bDone = False
                'start with the larger circuit combination computed to be the number for tubes
                intMaxTubeCir = 0

                If numCirOptions > 0 Then    'Execution loop
                    '
                    '   Start with the small number of circuits for extended coil size
                    For n = maxcircuitoptions To 1 Step -1
                        intSpCircuits = NcircArray(n)
                        If intSp <> 0 Then    'Start with in index value of largest number of circuits that have the maximum number of tubes
                            intSpCircuits = intSp
                            ' FPI is lowered before a rating only when the previous rating
                            ' succeeded.
                            If intErr = 0 Then intSpRecord = intSpRecord - 1
                        End If

                        If Trim(mstrConnSizeSpec) <> "" Then    'Set circuit size and length if manually designated
                            strConnSize = mstrConnSizeSpec
                        Else
                            strConnSize = ""
                        End If
                        dblFFInside = mdblBaseFFInside + mdblFFInside
                        dblQcoil = TargetCap
                        ' Holds the row count given to RateEvap. A different value afterwards ends
                        ' this circuit sweep.
                        ntCheck = intSpRows
                        intErr = RateEvap(strMode, mlngFlowType, mobjNISTFluid, mlngTubeOD, mstrFIN_TYPE, intSpRecord, intSpRows, mdblFinHeight, mdblFinLength, intSpCircuits, mlngTubes, mdblHdrLOverride, mblnRifledTube, mblnSameEndConn, dblFFInside, mdblFFOutside, mdblSr, mdblSf, mdblDot, mdblDit, mdblRBE, mdblTubeConductivity, mdblFinThickness, mdblFinConductivity, mdblALTD, mdblSCFM, mdblEDB, mdblEWB, mdblTrss, mdblSUPHT, mdblTrliq, dblCapacityMult, mstrConnTube, dblWr, dblDelPrCoil, dblQcoil, dblQScoil, dblLDB, LWB, dblDegWt, dblMoistAir, strConnSize, dblVtrsuct, dblHdrPressLoss, dblHdrTempLoss, dblMaxHdrTempLoss, dblVtrv80, dblVtrv90slip, dblVtq90slip, dblVtq90, dblMflux, dblAPD, dblCoilRefCharge, dblCondHt, mdblHrq5, mdblHrv70, True)

                        If intErr = 0 Then
                            mlngRows = intSpRows
                            mlngFPI = intSpRecord
                            mlngCircuits = intSpCircuits
                            mdblLDB = dblLDB
                            mdblLWB = LWB
                            mdblWr = dblWr

                            mdblQcoil = dblQcoil
                            mdblQScoil = dblQScoil

                            mdblDelPrCoil = dblDelPrCoil
                            mdblAPD = dblAPD
                            mdblCoilRefCharge = dblCoilRefCharge
                            mdblCondHt = dblCondHt
                            mdblDegWt = dblDegWt
                            mdblMoistAir = dblMoistAir
                            mdblVtrsuct = dblVtrsuct

                            mdblHdrPressLoss = dblHdrPressLoss
                            mdblHdrTempLoss = dblHdrTempLoss
                            mdblMaxHdrTempLoss = dblMaxHdrTempLoss
                            mdblVtrv80 = dblVtrv80
                            mdblVtrv90slip = dblVtrv90slip
                            mdblVtq90slip = dblVtq90slip
                            mdblVtq90 = dblVtq90
                            mdblMflux = dblMflux
                            ' Phase one: while capacity keeps rising, the coil is saved at index
                            ' 1. The first drop fixes intSp to the previous, higher-capacity
                            ' circuit count, because counts are scanned downward.
                            If intSp = 0 Then    'Record is tested only if the max number of tubes has been reached.
                                If dblQcoil < dblMaxCapacity Then
                                    If n > 0 Then    'use the min number of circuits with the max number of tubes
                                        intSp = NcircArray(n + 1)
                                    End If
                                Else
                                    dblMaxCapacity = dblQcoil
                                    mstrConnSize = strConnSize
                                    VerifyARIOutputs(True)
                                    SaveOutputs(1)
                                End If
                            ElseIf dblQcoil > TargetCap Then
                                dblMaxCapacity = dblQcoil
                                mstrConnSize = strConnSize
                                VerifyARIOutputs(True)
                                SaveOutputs(1)
                            Else
                                bDone = True
                            End If
                            ' Rows and FPI are packed as rows × 100 + FPI, so 4 rows at 12 FPI
                            ' gives 412. Candidates therefore compare by rows first, then FPI.
                            intMaxRowsCapacity = (intSpRows * 100) + intSpRecord
                            ' The highest capacity still below target is kept at index 2.
                            If dblQcoil > dblSpCapacity And dblQcoil < TargetCap Then
                                'Save the last coil perforance
                                VerifyARIOutputs(True)
                                SaveOutputs(2)
                                dblSpCapacity = dblQcoil
                                intSpCapacity = intMaxRowsCapacity
                            End If
                            If intMaxRowsCapacity < intSpCapacity Then
                                dblSpCapacity = 0.0#
                            End If
                        Else
                            ' Get the last one before you go to the next size
                            VerifyARIOutputs(False)
                            '
                            If intErr = 19 Then Return intErr    'This is a loop end condition.
                            ' Codes 19 and 5 from RateEvap end the selection at once with that
                            ' code.
                            If intErr = 5 Then Return intErr
                            mdblLDB = 0
                            mdblLWB = 0
                            mdblWr = 0
                            mdblQcoil = 0
                            mdblQScoil = 0
                            mdblDelPrCoil = 0
                            mdblAPD = 0
                            mdblCoilRefCharge = 0
                            mdblCondHt = 0
                            mdblDegWt = 0
                            mdblMoistAir = 0
                            mdblVtrsuct = 0
                            mdblHdrPressLoss = 0
                            mdblHdrTempLoss = 0
                            mdblMaxHdrTempLoss = 0
                            mdblVtrv80 = 0
                            mdblVtrv90slip = 0
                            mdblVtq90slip = 0
                            mdblVtq90 = 0
                            mdblMflux = 0
                            ' A code above 20000 stops the search and becomes the result.
                            If intErr > 20000 Then Return intErr
                            If ntCheck <> intSpRows Then    'start over
                                Exit For
                            End If
                        End If
                        If intSp <> 0 Then
                            intMaxTubeCir = intSp
                            Exit For    'Jump back to top
                        End If
                    Next n
                    intSp = intMaxTubeCir
                    ' When the peak capacity of this pass is below target and the rating had no
                    ' error, this row count ends and more rows are tried. A peak at or above
                    ' target stops the outer loop.
                    If dblMaxCapacity < TargetCap Then
                        If intErr = 0 Then
                            bDone = True
                        End If
                    Else
                        dblLastCapacity = dblMaxCapacity
                    End If
                    If intSpRecord = MinFPI Then
                        bDone = True
                    End If
                    ' intSp = -1 together with bDone ends the inner loop.
                    If intSp = 0 Then
                        intSp = -1
                        bDone = True
                    End If
                Else
                    intSp = -1
                    bDone = True
                End If
            Loop
        Loop

        DoSelection = 0
        If intSp <= 0 And intErr <> 0 Then
            DoSelection = intErr
        End If
        ' Success means some pass reached the target. Otherwise message 17029 is added and 29 is
        ' returned.
        If dblLastCapacity <> 0 Then Exit Function

        i1 = 17029
        strHold = " No Selections found that meet capacity.(Rows {0} through {1}.)"
        AddError(i1, strHold, CStr(MinCompute), CStr(MaxCompute))
        Return 29

ErrHandler:
        ' A runtime error anywhere in the selection returns 1.
        DoSelection = 1
    End Function

#Region "Governing Parameter Options"
    '================================================================
    ' Property Parameters
    ' Get Set the input parameters that can be used directly for the next
    ' Execution
    '================================================================
    Public Property Parameters() As String
        Get
            ParametersGetFromClass()
            Return mvarParameters
        End Get
        Set(value As String)
            ' Resetting first reloads data files from the default path. A data path read from the
            ' string is stored but not reloaded.
            Me.Initialize_Class()    ' clears out the class
            Me.mvarParameters = value
            ' Fields are assigned directly, bypassing the property setters. Derived values such as
            ' conductivities and coil type therefore come from the string as saved.
            ParametersSetForClass()
            'Add in local initializing code that is not included in the validations

            Me.Ref = mintRef
            marrValidCircuits = GetValidCircuits()
            CollectValidCoilOptions(mlngTubeOD)
        End Set
    End Property
    '================================================================
    ' Private sub ParametersGetFromClass()
    ' Used to create the override input string
    '================================================================
    Private Sub ParametersGetFromClass()

        Dim strHold As String
        Dim strSeparator As String

        ' The format is "ParamName~ParamValue" followed by name~value pairs. No name or value may
        ' contain "~", or later pairs misalign when read back.
        strSeparator = "~"

        Try

            strHold = "ParamName" & strSeparator & "ParamValue"

            strHold = strHold & strSeparator & "bARIFin" & strSeparator & Str(bARIFin)
            strHold = strHold & strSeparator & "bARISurface" & strSeparator & Str(bARISurface)
            strHold = strHold & strSeparator & "bARITube" & strSeparator & Str(bARITube)
            strHold = strHold & strSeparator & "bNeedCircuits" & strSeparator & Str(bNeedCircuits)
            strHold = strHold & strSeparator & "dblAHRIFinHeight" & strSeparator & Str(dblAHRIFinHeight)
            strHold = strHold & strSeparator & "mblnRifledTube" & strSeparator & Str(mblnRifledTube)
            strHold = strHold & strSeparator & "mblnSameEndConn" & strSeparator & Str(mblnSameEndConn)
            strHold = strHold & strSeparator & "mblnUseNIST" & strSeparator & Str(mblnUseNIST)
            strHold = strHold & strSeparator & "mdblACFM" & strSeparator & Str(mdblACFM)
            strHold = strHold & strSeparator & "mdblALTD" & strSeparator & Str(mdblALTD)
            strHold = strHold & strSeparator & "mdblAPD" & strSeparator & Str(mdblAPD)
            strHold = strHold & strSeparator & "mdblAtmosphericPressure" & strSeparator & Str(mdblAtmosphericPressure)
            strHold = strHold & strSeparator & "mdblBarometricPressure" & strSeparator & Str(mdblBarometricPressure)

            strHold = strHold & strSeparator & "mdblBaseFFInside" & strSeparator & Str(mdblBaseFFInside)
            strHold = strHold & strSeparator & "mdblCapacityMultiplier" & strSeparator & Str(mdblCapacityMultiplier)
            strHold = strHold & strSeparator & "mdblCFM" & strSeparator & Str(mdblCFM)
            strHold = strHold & strSeparator & "mdblCFMsda" & strSeparator & Str(mdblCFMsda)
            strHold = strHold & strSeparator & "mdblCoilRefCharge" & strSeparator & Str(mdblCoilRefCharge)
            strHold = strHold & strSeparator & "mdblCondHt" & strSeparator & Str(mdblCondHt)
            strHold = strHold & strSeparator & "mdblDegWt" & strSeparator & Str(mdblDegWt)
            strHold = strHold & strSeparator & "mdblDelPrCoil" & strSeparator & Str(mdblDelPrCoil)
            strHold = strHold & strSeparator & "mdblDit" & strSeparator & Str(mdblDit)
            strHold = strHold & strSeparator & "mdblDot" & strSeparator & Str(mdblDot)
            strHold = strHold & strSeparator & "mdblEDB" & strSeparator & Str(mdblEDB)
            strHold = strHold & strSeparator & "mdblEWB" & strSeparator & Str(mdblEWB)
            strHold = strHold & strSeparator & "mdblFA" & strSeparator & Str(mdblFA)
            strHold = strHold & strSeparator & "mdblFad" & strSeparator & Str(mdblFad)

            strHold = strHold & strSeparator & "mdblFFInside" & strSeparator & Str(mdblFFInside)
            strHold = strHold & strSeparator & "mdblFFOutside" & strSeparator & Str(mdblFFOutside)
            strHold = strHold & strSeparator & "mdblFinConductivity" & strSeparator & Str(mdblFinConductivity)
            strHold = strHold & strSeparator & "mdblFinHeight" & strSeparator & Str(mdblFinHeight)
            strHold = strHold & strSeparator & "mdblFinLength" & strSeparator & Str(mdblFinLength)
            strHold = strHold & strSeparator & "mdblFinThickness" & strSeparator & Str(mdblFinThickness)
            strHold = strHold & strSeparator & "mdblFVOp" & strSeparator & Str(mdblFVOp)
            strHold = strHold & strSeparator & "mdblFVStd" & strSeparator & Str(mdblFVStd)
            strHold = strHold & strSeparator & "mdblHdrLOverride" & strSeparator & Str(mdblHdrLOverride)
            strHold = strHold & strSeparator & "mdblHdrPressLoss" & strSeparator & Str(mdblHdrPressLoss)
            strHold = strHold & strSeparator & "mdblHdrTempLoss" & strSeparator & Str(mdblHdrTempLoss)
            strHold = strHold & strSeparator & "mdblHrq5" & strSeparator & Str(mdblHrq5)
            strHold = strHold & strSeparator & "mdblHrv70" & strSeparator & Str(mdblHrv70)

            strHold = strHold & strSeparator & "mdblLDB" & strSeparator & Str(mdblLDB)
            strHold = strHold & strSeparator & "mdblLWB" & strSeparator & Str(mdblLWB)
            strHold = strHold & strSeparator & "mdblMaxHdrTempLoss" & strSeparator & Str(mdblMaxHdrTempLoss)
            strHold = strHold & strSeparator & "mdblMflux" & strSeparator & Str(mdblMflux)
            strHold = strHold & strSeparator & "mdblMoistAir" & strSeparator & Str(mdblMoistAir)
            strHold = strHold & strSeparator & "mdblQcoil" & strSeparator & Str(mdblQcoil)
            strHold = strHold & strSeparator & "mdblQScoil" & strSeparator & Str(mdblQScoil)
            strHold = strHold & strSeparator & "mdblRBE" & strSeparator & Str(mdblRBE)
            strHold = strHold & strSeparator & "mdblSCFM" & strSeparator & Str(mdblSCFM)

            strHold = strHold & strSeparator & "mdblSf" & strSeparator & Str(mdblSf)
            strHold = strHold & strSeparator & "mdblSr" & strSeparator & Str(mdblSr)
            strHold = strHold & strSeparator & "mdblSUPHT" & strSeparator & Str(mdblSUPHT)

            strHold = strHold & strSeparator & "mdblTargetCapacity" & strSeparator & Str(mdblTargetCapacity)
            strHold = strHold & strSeparator & "mdblTargetLDB" & strSeparator & Str(mdblTargetLDB)
            strHold = strHold & strSeparator & "mdblTargetLWB" & strSeparator & Str(mdblTargetLWB)
            strHold = strHold & strSeparator & "mdblTrliq" & strSeparator & Str(mdblTrliq)
            strHold = strHold & strSeparator & "mdblTrss" & strSeparator & Str(mdblTrss)
            strHold = strHold & strSeparator & "mdblTubeConductivity" & strSeparator & Str(mdblTubeConductivity)
            strHold = strHold & strSeparator & "mdblTubeThickness" & strSeparator & Str(mdblTubeThickness)
            strHold = strHold & strSeparator & "mdblVtq90" & strSeparator & Str(mdblVtq90)
            strHold = strHold & strSeparator & "mdblVtq90slip" & strSeparator & Str(mdblVtq90slip)
            strHold = strHold & strSeparator & "mdblVtrsuct" & strSeparator & Str(mdblVtrsuct)
            strHold = strHold & strSeparator & "mdblVtrv80" & strSeparator & Str(mdblVtrv80)
            strHold = strHold & strSeparator & "mdblVtrv90slip" & strSeparator & Str(mdblVtrv90slip)
            strHold = strHold & strSeparator & "mdblWr" & strSeparator & Str(mdblWr)

            strHold = strHold & strSeparator & "mintCoilIndex" & strSeparator & Str(mintCoilIndex)
            strHold = strHold & strSeparator & "mintRef" & strSeparator & Str(mintRef)

            strHold = strHold & strSeparator & "mlngCircuits" & strSeparator & Str(mlngCircuits)
            strHold = strHold & strSeparator & "mlngCoilType" & strSeparator & Str(mlngCoilType)
            strHold = strHold & strSeparator & "mlngDropT" & strSeparator & Str(mlngDropT)
            strHold = strHold & strSeparator & "mlngFlowType" & strSeparator & Str(mlngFlowType)
            strHold = strHold & strSeparator & "mlngFPI" & strSeparator & Str(mlngFPI)
            strHold = strHold & strSeparator & "mlngNt" & strSeparator & Str(mlngNt)
            strHold = strHold & strSeparator & "mlngRows" & strSeparator & Str(mlngRows)
            strHold = strHold & strSeparator & "mlngTubeOD" & strSeparator & Str(mlngTubeOD)
            strHold = strHold & strSeparator & "mlngTubes" & strSeparator & Str(mlngTubes)

            strHold = strHold & strSeparator & "mstrCFMT" & strSeparator & mstrCFMT
            strHold = strHold & strSeparator & "mstrCirSplits(0)" & strSeparator & mstrCirSplits(0)
            strHold = strHold & strSeparator & "mstrCirSplits(1)" & strSeparator & mstrCirSplits(1)
            strHold = strHold & strSeparator & "mstrCirSplits(2)" & strSeparator & mstrCirSplits(2)
            strHold = strHold & strSeparator & "mstrCirSplits(3)" & strSeparator & mstrCirSplits(3)
            strHold = strHold & strSeparator & "mstrCirSplits(4)" & strSeparator & mstrCirSplits(4)
            strHold = strHold & strSeparator & "mstrConnSize" & strSeparator & mstrConnSize
            strHold = strHold & strSeparator & "mstrConnSizeSpec" & strSeparator & mstrConnSizeSpec
            strHold = strHold & strSeparator & "mstrConnTube" & strSeparator & mstrConnTube
            strHold = strHold & strSeparator & "mstrDataPathName" & strSeparator & mstrDataPathName
            strHold = strHold & strSeparator & "mstrDataVersion" & strSeparator & mstrDataVersion
            strHold = strHold & strSeparator & "mstrExecutionMode" & strSeparator & mstrExecutionMode
            strHold = strHold & strSeparator & "mstrFIN_TYPE" & strSeparator & mstrFIN_TYPE
            strHold = strHold & strSeparator & "mstrFinMatl" & strSeparator & mstrFinMatl
            strHold = strHold & strSeparator & "mstrRefFileName" & strSeparator & mstrRefFileName
            strHold = strHold & strSeparator & "mstrTubeMatl" & strSeparator & mstrTubeMatl
            strHold = strHold & strSeparator & "mstrTubeSurface" & strSeparator & mstrTubeSurface
            strHold = strHold & strSeparator & "mstrTag" & strSeparator & mstrTag
            strHold = strHold & strSeparator & "msVersion" & strSeparator & msVersion
            ' If building the string throws, mvarParameters keeps its previous text.
            mvarParameters = strHold
        Catch ex As Exception
        End Try
    End Sub
    '================================================================
    ' Private sub ParametersSetForClass()
    ' Reads a string of values that are provided to a new class instance
    '================================================================
    Private Sub ParametersSetForClass()
        Dim strVariable As String
        Dim strValue As String
        Dim strParameters As String
        Dim strSeparator As String

        strSeparator = "~"

        Try
            strParameters = mvarParameters
            Do While Len(strParameters) > 0
                strVariable = GetStrPart(strParameters, 1, strSeparator)
                strValue = GetStrPart(strParameters, 2, strSeparator)

                Select Case strVariable
                    Case "bARIFin"
                        bARIFin = CBool(strValue)
                    Case "bARISurface"
                        bARISurface = CBool(strValue)
                    Case "bARITube"
                        bARITube = CBool(strValue)
                    Case "bNeedCircuits"
                        bNeedCircuits = CBool(strValue)
                    Case "dblAHRIFinHeight"
                        dblAHRIFinHeight = CDbl(strValue)
                    Case "mblnRifledTube"
                        mblnRifledTube = CBool(strValue)
                    Case "mblnSameEndConn"
                        mblnSameEndConn = CBool(strValue)
                    Case "mblnUseNIST"
                        mblnUseNIST = CBool(strValue)
                    Case "mdblACFM"
                        mdblACFM = CDbl(strValue)
                    Case "mdblALTD"
                        mdblALTD = CDbl(strValue)
                    Case "mdblAPD"
                        mdblAPD = CDbl(strValue)
                    Case "mdblAtmosphericPressure"
                        mdblAtmosphericPressure = CDbl(strValue)
                    Case "mdblBarometricPressure"
                        mdblBarometricPressure = CDbl(strValue)

                    Case "mdblBaseFFInside"
                        mdblBaseFFInside = CDbl(strValue)
                    Case "mdblCapacityMultiplier"
                        mdblCapacityMultiplier = CDbl(strValue)
                    Case "mdblCFM"
                        mdblCFM = CDbl(strValue)
                    Case "mdblCFMsda"
                        mdblCFMsda = CDbl(strValue)
                    Case "mdblCoilRefCharge"
                        mdblCoilRefCharge = CDbl(strValue)
                    Case "mdblCondHt"
                        mdblCondHt = CDbl(strValue)
                    Case "mdblDegWt"
                        mdblDegWt = CDbl(strValue)
                    Case "mdblDelPrCoil"
                        mdblDelPrCoil = CDbl(strValue)
                    Case "mdblDit"
                        mdblDit = CDbl(strValue)
                    Case "mdblDot"
                        mdblDot = CDbl(strValue)
                    Case "mdblEDB"
                        mdblEDB = CDbl(strValue)
                    Case "mdblEWB"
                        mdblEWB = CDbl(strValue)
                    Case "mdblFA"
                        mdblFA = CDbl(strValue)
                    Case "mdblFad"
                        mdblFad = CDbl(strValue)

                    Case "mdblFFInside"
                        mdblFFInside = CDbl(strValue)
                    Case "mdblFFOutside"
                        mdblFFOutside = CDbl(strValue)
                    Case "mdblFinConductivity"
                        mdblFinConductivity = CDbl(strValue)
                    Case "mdblFinHeight"
                        mdblFinHeight = CDbl(strValue)
                    Case "mdblFinLength"
                        mdblFinLength = CDbl(strValue)
                    Case "mdblFinThickness"
                        mdblFinThickness = CDbl(strValue)
                    Case "mdblFVOp"
                        mdblFVOp = CDbl(strValue)
                    Case "mdblFVStd"
                        mdblFVStd = CDbl(strValue)
                    Case "mdblHdrLOverride"
                        mdblHdrLOverride = CDbl(strValue)
                    Case "mdblHdrPressLoss"
                        mdblHdrPressLoss = CDbl(strValue)
                    Case "mdblHdrTempLoss"
                        mdblHdrTempLoss = CDbl(strValue)
                    Case "mdblHrq5"
                        mdblHrq5 = CDbl(strValue)
                    Case "mdblHrv70"
                        mdblHrv70 = CDbl(strValue)

                    Case "mdblLDB"
                        mdblLDB = CDbl(strValue)
                    Case "mdblLWB"
                        mdblLWB = CDbl(strValue)
                    Case "mdblMaxHdrTempLoss"
                        mdblMaxHdrTempLoss = CDbl(strValue)
                    Case "mdblMflux"
                        mdblMflux = CDbl(strValue)
                    Case "mdblMoistAir"
                        mdblMoistAir = CDbl(strValue)
                    Case "mdblQcoil"
                        mdblQcoil = CDbl(strValue)
                    Case "mdblQScoil"
                        mdblQScoil = CDbl(strValue)
                    Case "mdblRBE"
                        mdblRBE = CDbl(strValue)
                    Case "mdblSCFM"
                        mdblSCFM = CDbl(strValue)

                    Case "mdblSf"
                        mdblSf = CDbl(strValue)
                    Case "mdblSr"
                        mdblSr = CDbl(strValue)
                    Case "mdblSUPHT"
                        mdblSUPHT = CDbl(strValue)

                    Case "mdblTargetCapacity"
                        mdblTargetCapacity = CDbl(strValue)
                    Case "mdblTargetLDB"
                        mdblTargetLDB = CDbl(strValue)
                    Case "mdblTargetLWB"
                        mdblTargetLWB = CDbl(strValue)
                    Case "mdblTrliq"
                        mdblTrliq = CDbl(strValue)
                    Case "mdblTrss"
                        mdblTrss = CDbl(strValue)
                    Case "mdblTubeConductivity"
                        mdblTubeConductivity = CDbl(strValue)
                    Case "mdblTubeThickness"
                        mdblTubeThickness = CDbl(strValue)
                    Case "mdblVtq90"
                        mdblVtq90 = CDbl(strValue)
                    Case "mdblVtq90slip"
                        mdblVtq90slip = CDbl(strValue)
                    Case "mdblVtrsuct"
                        mdblVtrsuct = CDbl(strValue)
                    Case "mdblVtrv80"
                        mdblVtrv80 = CDbl(strValue)
                    Case "mdblVtrv90slip"
                        mdblVtrv90slip = CDbl(strValue)
                    Case "mdblWr"
                        mdblWr = CDbl(strValue)

                    Case "mintCoilIndex"
                        mintCoilIndex = CInt(strValue)
                    Case "mintRef"
                        mintRef = CInt(strValue)

                    Case "mlngCircuits"
                        mlngCircuits = CInt(strValue)
                    Case "mlngCoilType"
                        mlngCoilType = CInt(strValue)
                    Case "mlngDropT"
                        mlngDropT = CInt(strValue)
                    Case "mlngFlowType"
                        mlngFlowType = CInt(strValue)
                    Case "mlngFPI"
                        mlngFPI = CInt(strValue)
                    Case "mlngNt"
                        mlngNt = CInt(strValue)
                    Case "mlngRows"
                        mlngRows = CInt(strValue)
                    Case "mlngTubeOD"
                        mlngTubeOD = CInt(strValue)
                    Case "mlngTubes"
                        mlngTubes = CInt(strValue)

                    Case "mstrCFMT"
                        mstrCFMT = strValue
                    Case "mstrCirSplits(0)"
                        mstrCirSplits(0) = strValue
                    Case "mstrCirSplits(1)"
                        mstrCirSplits(1) = strValue
                    Case "mstrCirSplits(2)"
                        mstrCirSplits(2) = strValue
                    Case "mstrCirSplits(3)"
                        mstrCirSplits(3) = strValue
                    Case "mstrCirSplits(4)"
                        mstrCirSplits(4) = strValue
                    Case "mstrConnSize"
                        mstrConnSize = strValue
                    Case "mstrConnSizeSpec"
                        mstrConnSizeSpec = strValue
                    Case "mstrConnTube"
                        mstrConnTube = strValue
                    Case "mstrDataPathName"
                        mstrDataPathName = strValue
                    Case "mstrDataVersion"
                        mstrDataVersion = strValue
                    Case "mstrExecutionMode"
                        mstrExecutionMode = strValue
                    Case "mstrFIN_TYPE"
                        mstrFIN_TYPE = strValue
                    Case "mstrFinMatl"
                        mstrFinMatl = strValue
                    Case "mstrRefFileName"
                        mstrRefFileName = strValue
                    Case "mstrTubeMatl"
                        mstrTubeMatl = strValue
                    Case "mstrTubeSurface"
                        mstrTubeSurface = strValue
                    Case "mstrTag"
                        mstrTag = strValue
                    Case "msVersion"
                        msVersion = strValue
                End Select

                ' Drops the pair just read and both separators, so "mlngRows~4~mlngFPI~12" becomes
                ' "mlngFPI~12". The leading header pair matches no Case and is skipped the same
                ' way.
                strParameters = Mid(strParameters, Len(strVariable) + Len(strValue) + 3)
            Loop
        Catch ex As Exception
            ' On a conversion failure, the fields read before it keep their new values.
            MyDebugMsgBox(String.Format("ParametersSetForClass - clsEvap ():" & Err.Description & ", " & CStr(Err.Number) & ", " & Err.Source & ", " & CStr(Err.LastDllError)), MsgBoxStyle.OkOnly, Nothing)
        End Try
    End Sub
    '================================================================
    ' Property ShowDebugMsg
    '   Allows the calling class to cause the server to return more debug information
    '   (primarily used in engine class development.
    '================================================================

    Public WriteOnly Property ShowDebugMsg() As Boolean
        '   Allows the calling class to cause the server to return more debug information
        Set(value As Boolean)
            bShowDebugMsg = value    'Display a trace of (from->to) messages to the server (debug info)
        End Set

    End Property
#End Region

End Class
