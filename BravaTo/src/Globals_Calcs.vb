Imports Microsoft.Win32
Imports System

Module Globals_Calcs
    '***************************************************************
    'This is the location for global variables for the BRAVATO project.
    '***************************************************************
    Public Const HDPSYTECH_DLL_NAME As String = "MelneNia.dll"
    ''' <summary>
    ''' Declared As Object, so every call on it is late-bound and resolved at run time. The enthalpy
    ''' helpers below throw if it is still Nothing.
    ''' </summary>
    Public MelneNia As Object
    Public gstrMelneNiaStatus As String

    ''' <summary>
    ''' IntPtr.Size is 8 in a 64-bit process and 4 in a 32-bit one. This is evaluated once, when the
    ''' module is first used.
    ''' </summary>
    Public is64BitProcess As Boolean = (IntPtr.Size = 8)

    Public Function GetThePath() As String

        'Get the application path on disk, not the shadow copy location 
        GetThePath = My.Application.Info.DirectoryPath

    End Function

    ''' <summary>
    ''' When DoSort is True, the list stays ascending with no repeats, provided it was already
    ''' sorted. On an empty list the string is simply appended.
    ''' </summary>
    Public Sub AddToList(ByVal theString As String, ByRef oArray As ArrayList, Optional ByVal DoSort As Boolean = True)
        'routine to add string to arraylist
        Dim X As String
        Dim iPos As Integer = 0
        ' With DoSort False the scan is skipped and the string is always appended, even if it is
        ' already present.
        If DoSort = True Then
            For Each X In oArray
                'compare the strings
                If theString = X Then Exit Sub 'if they are equal, exit the loop as X is already added
                ' String < follows Option Compare. Under the Binary default the order is by
                ' character code, so "Z" sorts before "a", and the equality test above is
                ' case-sensitive.
                If theString < X Then 'if the String is less than X
                    'then add it and exit
                    oArray.Insert(iPos, theString)
                    ' Leaving right after Insert matters: letting the For Each continue over a
                    ' changed ArrayList would throw on the next step.
                    Exit Sub
                End If
                iPos = iPos + 1
            Next
        End If
        'add the String as it is greater than the last item
        oArray.Add(theString)

    End Sub

    ''' <summary>
    ''' A String argument binds to the String overload above, so only non-string values reach this
    ''' one. Entries are stored as RFormat text but compared by numeric value, so "10" lands after
    ''' "9", not before it.
    ''' </summary>
    Public Sub AddToList(ByVal Value As Object, ByRef oArray As ArrayList, Optional ByVal DoSort As Boolean = True)
        'This routine adds a Single or Double value to an arraylist one time only.
        '				setarray - arraylist that will be sorted
        '				Value   - Single to add, will not add if already present
        'the strings do not need to be sorted.

        Dim fValue As Double
        Dim X As String
        Dim iPos As Integer
        Dim theString As String

        ' Any exception, including CDbl failing on a non-numeric entry, ends the call with the
        ' list unchanged and no error raised.
        Try
            fValue = Val(Value)
            theString = RFormat(Value, 1, -1)

            iPos = 0
            ' With DoSort False the value is always appended, even if an equal value is already
            ' present.
            If DoSort = True Then
                'loop through setarray looking for a rate greater than my supermatch
                For Each X In oArray
                    'compare the Single values
                    If fValue = Val(X) Then Exit Sub 'if they are equal, exit the loop as X is already added. 
                    If fValue < CDbl(X) Then 'if the Single is less than X
                        'then add it and exit
                        oArray.Insert(iPos, theString)
                        Exit Sub
                    End If
                    iPos = iPos + 1
                Next
            End If
            'add the Single as it is greater than the last item
            oArray.Add(theString)

        Catch ex As Exception

        End Try

    End Sub
#Region "Temperature & Flow Conversions"

    ''' <summary>
    ''' Converts a temperature difference, not a reading, so there is no 32 offset. Example: an 18 F
    ''' difference gives 10 C. Like the other conversions, the result is RFormat text read back by
    ''' Val, and Val only treats a period as the decimal separator.
    ''' </summary>
    Public Function dFtodC(ByVal theTemp As Double, Optional ByVal decimals As Integer = 0) As Double
        dFtodC = Val(RFormat(theTemp * 5 / 9, 1, decimals))
        Exit Function
    End Function

    ''' <summary>
    ''' Example: 212 F gives (212 - 32) * 5 / 9 = 100 C.
    ''' </summary>
    Public Function FtoC(ByVal theTemp As Double, Optional ByVal decimals As Integer = 0) As Double
        FtoC = Val(RFormat((theTemp - 32) * 5 / 9, 1, decimals))
        Exit Function
    End Function

    ''' <summary>
    ''' Example: 10 gpm * 0.06308 = 0.6308 L/s before rounding. The default of 0 decimals applies to
    ''' this value too.
    ''' </summary>
    Public Function GPMtoLPS(ByVal theGPM As Double, Optional ByVal decimals As Integer = 0) As Double
        GPMtoLPS = Val(RFormat(theGPM * 0.06308, 1, decimals))
        Exit Function
    End Function

    ''' <summary>
    ''' Example: 500 fpm * 0.00508 = 2.54 m/s.
    ''' </summary>
    Public Function FPMtoMPS(ByVal theFV As Double, Optional ByVal decimals As Integer = 0) As Double
        FPMtoMPS = Val(RFormat(theFV * 0.00508, 1, decimals))
        Exit Function
    End Function

    ''' <summary>
    ''' Example: 2 in * 25.4 = 50.8 mm. Lengths default to 2 decimals, unlike temperature and flow.
    ''' </summary>
    Public Function INtoMM(ByVal theInches As Double, Optional ByVal decimals As Integer = 2) As Double
        INtoMM = Val(RFormat(theInches * 25.4, 1, decimals))
        Exit Function
    End Function

    ''' <summary>
    ''' Example: 10 ft * 0.3048 = 3.048 m.
    ''' </summary>
    Public Function FTtoM(ByVal theFeet As Double, Optional ByVal decimals As Integer = 2) As Double
        FTtoM = Val(RFormat(theFeet * 0.3048, 1, decimals))
        Exit Function
    End Function

    ''' <summary>
    ''' The same temperature is passed as both dry bulb and wet bulb. A wet bulb equal to the dry
    ''' bulb means saturated air, so this gives enthalpy at 100% humidity.
    ''' </summary>
    Public Function SatEnthalpy(ByVal dTemperature As Double, ByVal daltitude As Double) As Double

        ' Humidity ratio is found first and then fed into the enthalpy call, all through the
        ' late-bound library object.
        SatEnthalpy = MelneNia.HDEnthalpy(dTemperature, MelneNia.HDHumidityRatio_DB_WB(dTemperature, dTemperature, daltitude), daltitude)

    End Function

    Public Function Enthalpy_DB_WB(ByVal dDBTemperature As Double, ByVal dWBTemperature As Double, ByVal daltitude As Double) As Double
        'Compute the enthalpy from the DB and WB temperature
        Enthalpy_DB_WB = MelneNia.HDEnthalpy(dDBTemperature, MelneNia.HDHumidityRatio_DB_WB(dDBTemperature, dWBTemperature, daltitude), daltitude)
        Exit Function
    End Function

#End Region 'Temperature & Flow Conversions


#Region "CoilCalcs.h Enumerations"
    Public Enum eFlowTypes
        CROSSFLOW = 0
        COUNTERFLOW
        CROSSCOUNTERFLOW
        PARALLELFLOW
        CROSSPARALLELFLOW
    End Enum
    ''' <summary>
    ''' The value order differs from eFlowTypes and eThrmFlowTypes: COUNTERFLOW is 3 here but 1
    ''' there, and PARALLELFLOW is 1 here but 3 there. Converting between these enums through their
    ''' integer values changes the flow type.
    ''' </summary>
    Public Enum ePhysFlowTypes
        CROSSFLOW = 0
        PARALLELFLOW
        CROSSCOUNTERFLOW
        COUNTERFLOW
        CROSSPARALLELFLOW
    End Enum
    Public Enum eThrmFlowTypes
        CROSSFLOW = 0
        COUNTERFLOW
        CROSSCOUNTERFLOW
        PARALLELFLOW
        CROSSPARALLELFLOW
    End Enum
    Public Enum eWetness
        DRY = 0
        WETDRY = 1
        ALLWET = 2
    End Enum
    Public Structure CircuitPair
        Public Circuits As Integer
        Public Tubes As Integer
    End Structure

    Public Const CC_DESUPERHEATER As Short = 2          'Condenser Desuperheater

    Public Const CC_REHEAT As Short = 3                 'Dehumidifier Reheat

#End Region    'CoilCalcs.h Enumerations
#Region "Const.h Enumerations"

    ''' <summary>
    ''' The coil type codes are single bits, so they can be combined with Or and tested with And.
    ''' COIL_ALL is 255 = 1+2+4+...+128, which sets all eight bits.
    ''' </summary>
    Public Const COIL_ALL As Long = 255
    Public Const COIL_CONDENSER As Long = 1
    Public Const COIL_FLUID As Long = 2
    Public Const COIL_FLUID_COOLING As Long = 4
    Public Const COIL_FLUID_HEATING As Long = 8
    Public Const COIL_DX_REF As Long = 16
    Public Const COIL_DX_AC As Long = 32
    Public Const COIL_STEAM As Long = 64
    Public Const COIL_STEAM_DIST As Long = 128
    Public Const SINGLE_PITCHED As Long = 0
    Public Const SINGLE_UNPITCHED As Long = 1
    Public Const JET_PITCHED As Long = 2
    Public Const JET_UNPITCHED As Long = 3
    Public Const REGION_DS As Long = 1
    Public Const REGION_COND As Long = 2
    Public Const REGION_SC As Long = 3
    Public Const REGION_SH As Long = 4
    Public Const REGION_EVAP As Long = 5
    Public Const HT_FACTOR As Long = 1
    Public Const PD_FACTOR As Long = 2
    Public Const CONNECTION_OPPOSITE_END As Long = 0
    Public Const CONNECTION_SAME_END As Long = 1
    Public Const CONNECTION_BOTH_END As Long = 2

#End Region 'Const.h enumerations
#Region "cltdata.h enumerations"

    Public Const MAX_POINTS As Short = 100

#End Region 'cltdata.h enumerations
#Region "Const.bas defines section"

    ''' <summary>
    ''' This differs from Math.PI in the sixth decimal place, so results using one will not exactly
    ''' match results using the other.
    ''' </summary>
    Public Const PI As Double = 3.14159
    Public Const E As Double = 2.718281828  'Natural Logarithms
    Public Const GC As Double = 32.17       'Gravity Constant Engineering
    Public Const CPA As Double = 0.243      'specific heat of air
    ''' <summary>
    ''' 29.92 inHg and 14.696 psia are the same standard sea-level pressure in two different units.
    ''' </summary>
    Public Const PRESS_SEA_LEVEL As Double = 29.92 'Pressure at Sea Level in inches 
    Public Const APRESS_SEA_LEVEL As Double = 14.696 'absolute pressure at Sea Level psia

    Public Const PHASE_LIQUID As Integer = 1 'Liquid Phase
    Public Const PHASE_VAPOR As Integer = 2 'Vapor Phase

    ''' <summary>
    ''' Quality is the vapor mass fraction: 0 is saturated liquid and 1 is saturated vapor.
    ''' </summary>
    Public Const QUALITY_LIQUID As Integer = 0 'Liquid Quality
    Public Const QUALITY_VAPOR As Integer = 1 'Saturated Vapor (Quality = 1)

#End Region 'Const.bas defines section
#Region "Globals.bas defines section"

    Public Const MAXCOILS As Integer = 10    'Maximum number of coils

#End Region 'Globals.bas defines section
#Region "Coil Type Input Variable Limits"
    'Const.bas file
    'coil type input variable limits, desuperheater coil is regarded as a condenser coil
    Public LMT_MinFV(MAX_COIL_TYPES) As Double
    Public LMT_MaxFV(MAX_COIL_TYPES) As Double
    Public LMT_MinFV_ARI(MAX_COIL_TYPES) As Double
    Public LMT_MaxFV_ARI(MAX_COIL_TYPES) As Double

    Public LMT_MinFluidVel(MAX_COIL_TYPES) As Double
    Public LMT_MaxFluidVel(MAX_COIL_TYPES) As Double

    Public LMT_MinFluidVelGlycol(MAX_COIL_TYPES) As Double
    Public LMT_MaxFluidVelGlycol(MAX_COIL_TYPES) As Double

    Public LMT_MinFluidVel_ARI(MAX_COIL_TYPES) As Double
    Public LMT_MaxFluidVel_ARI(MAX_COIL_TYPES) As Double

    Public LMT_MinFluidVelGlycol_ARI(MAX_COIL_TYPES) As Double
    Public LMT_MaxFluidVelGlycol_ARI(MAX_COIL_TYPES) As Double

    Public LMT_MinEDB(MAX_COIL_TYPES) As Double
    Public LMT_MaxEDB(MAX_COIL_TYPES) As Double

    Public LMT_MinEDBGlycol(MAX_COIL_TYPES) As Double
    Public LMT_MaxEDBGlycol(MAX_COIL_TYPES) As Double

    Public LMT_MinEDB_ARI(MAX_COIL_TYPES) As Double
    Public LMT_MaxEDB_ARI(MAX_COIL_TYPES) As Double

    Public LMT_MinEDBGlycol_ARI(MAX_COIL_TYPES) As Double
    Public LMT_MaxEDBGlycol_ARI(MAX_COIL_TYPES) As Double

    Public LMT_MinEWB(MAX_COIL_TYPES) As Double
    Public LMT_MaxEWB(MAX_COIL_TYPES) As Double
    Public LMT_MinEWBGlycol(MAX_COIL_TYPES) As Double
    Public LMT_MaxEWBGlycol(MAX_COIL_TYPES) As Double
    Public LMT_MinEWB_ARI(MAX_COIL_TYPES) As Double
    Public LMT_MaxEWB_ARI(MAX_COIL_TYPES) As Double
    Public LMT_MinEWBGlycol_ARI(MAX_COIL_TYPES) As Double
    Public LMT_MaxEWBGlycol_ARI(MAX_COIL_TYPES) As Double

    Public LMT_MinEFT(MAX_COIL_TYPES) As Double
    Public LMT_MaxEFT(MAX_COIL_TYPES) As Double
    Public LMT_MinEFTGlycol(MAX_COIL_TYPES) As Double
    Public LMT_MaxEFTGlycol(MAX_COIL_TYPES) As Double
    Public LMT_MinEFT_ARI(MAX_COIL_TYPES) As Double
    Public LMT_MaxEFT_ARI(MAX_COIL_TYPES) As Double
    Public LMT_MinEFTGlycol_ARI(MAX_COIL_TYPES) As Double
    Public LMT_MaxEFTGlycol_ARI(MAX_COIL_TYPES) As Double

    Public LMT_MinSST(MAX_COIL_TYPES) As Double
    Public LMT_MaxSST(MAX_COIL_TYPES) As Double
    Public LMT_MinSST_ARI(MAX_COIL_TYPES) As Double
    Public LMT_MaxSST_ARI(MAX_COIL_TYPES) As Double

    Public LMT_MinFH(MAX_COIL_TYPES) As Double
    Public LMT_MaxFH(MAX_COIL_TYPES) As Double
    Public LMT_MinFH_ARI(MAX_COIL_TYPES) As Double
    Public LMT_MaxFH_ARI(MAX_COIL_TYPES) As Double

    Public LMT_MinFL(MAX_COIL_TYPES) As Double
    Public LMT_MaxFL(MAX_COIL_TYPES) As Double
    Public LMT_MinFL_ARI(MAX_COIL_TYPES) As Double
    Public LMT_MaxFL_ARI(MAX_COIL_TYPES) As Double

    Public LMT_MinFPI(MAX_COIL_TYPES) As Double
    Public LMT_MaxFPI(MAX_COIL_TYPES) As Double
    Public LMT_MinFPI_ARI(MAX_COIL_TYPES) As Double
    Public LMT_MaxFPI_ARI(MAX_COIL_TYPES) As Double

    Public LMT_MinRows(MAX_COIL_TYPES) As Double
    Public LMT_MaxRows(MAX_COIL_TYPES) As Double
    Public LMT_MinRows_ARI(MAX_COIL_TYPES) As Double
    Public LMT_MaxRows_ARI(MAX_COIL_TYPES) As Double

    Public LMT_MaxDroppedTubes(MAX_COIL_TYPES) As Double
    Public LMT_MaxDroppedTubes_Warn(MAX_COIL_TYPES) As Double
    Public LMT_MaxDroppedTubes_ARI(MAX_COIL_TYPES) As Double

    Public CONST_MaxFPD(MAX_COIL_TYPES) As Double
    Public CONST_BaseInternalFF(MAX_COIL_TYPES) As Double
    Public CONST_DRYOneRowQMult(MAX_COIL_TYPES) As Double
    Public CONST_DRYAllRowQMult(MAX_COIL_TYPES) As Double
    Public CONST_SteamJetHoleID(MAX_COIL_TYPES) As Double
    Public CONST_SteamHTCPitched(MAX_COIL_TYPES) As Double
    Public CONST_SteamHTCUnpitched(MAX_COIL_TYPES) As Double

    Public Const MAX_COIL_TYPES As Integer = 9

#End Region 'Coil Type Input Variable Limits
#Region "PSYCHROMETRICS section"
    Public Const ZZ As Double = 1.1
    Public Const ZZZ As Double = 1

    'Tube Wall Film Properties
    Public Const FLUID_FILM_THICKNESS As Double = 0.004
    Public Const FLUID_FILM_CONDUCTIVITY As Double = 0.34
    Public Const FROST_TEMPERATURE As Double = 30

#End Region 'PSYCHROMETRICS section
#Region "General Constants section"

    Public Const DELTATRMAX As Double = 0.25
    Public Const YFBASE As Double = 0.006

#End Region 'General Constants section
#Region "General Convergence Exponent Constants"

    Public Const FFACT_MULT As Double = 1 'CONST_FFACT_MULT
    Public Const JFZ_MULT As Double = 1 'CONST_JFZ_MULT
    Public Const APD_Pow As Double = 1

    ''' <summary>
    ''' FLUID_H2O (0) and FLUID_WATER (-1) are separate codes and do not compare equal.
    ''' </summary>
    Public Const FLUID_H2O As Integer = 0
    Public Const FLUID_WATER As Integer = -1
    Public Const FLUID_ETHYLENE As Integer = 1
    Public Const FLUID_PROPYLENE As Integer = 2
    Public Const FLUID_SPECIAL As Integer = 3
    ''' <summary>
    ''' Sized MAX_CIROPTIONS + 1 = 21 slots, indexed 0 to 20.
    ''' </summary>
    Public NcircArray(MAX_CIROPTIONS) As Integer

    Public numCirOptions As Integer
    Public Const MAX_CIROPTIONS As Integer = 20 'should be approximately - numrows * 3 => 24 * 3 = 72
    Public Const MAX_FIN_SURFACES As Integer = 500
    Public Const MAX_FINS_TUBES As Integer = 500
    Public Const MAX_LIMIT_RECORDS As Integer = 500

#End Region 'General Convergence Exponent Constants
#Region "Slip Ratio section"
    '******************************
    ' SLIP RATIO
    '******************************

    Public Const SLIP_HOMOGENEOUS As Double = 0.0
    Public Const SLIP_ZIVA_KINETIC_ENERGY As Double = 0.333
    Public Const SLIP_MOMENTUM As Double = 0.5

#End Region 'Slip Ratio section
#Region "Const.bas globals section"

    'MODCONST.BAS file
    Public Const FMT_F As String = "####.##" 'lists other possible numerical format constants

#End Region 'Const.bas globals section
#Region "Error Codes section"

    'error code bases
    Public Const G_CONDENSER_ERR_BASE As Short = 18000
    Public Const G_FLUID_ERR_BASE As Short = 15000
    Public Const G_EVAP_ERR_BASE As Short = 17000
    Public Const G_STEAM_ERR_BASE As Short = 16000
    Public Const ERROR_VB_ERROR As Short = 20000
    Public Const ERROR_BASE_ERROR As Short = 10000
    Public Const ERROR_BAD_INPUTS As Short = 1000

    'error codes
    Public Const ERROR_NONE As Short = 0
    Public Const ERROR_EXCEEDED_MAXPD As Short = 1
    Public Const ERROR_ILLEGAL_REFRIGERANT As Short = 2
    Public Const ERROR_ILLEGAL_FACE_VELOCITY As Short = 3
    Public Const ERROR_ILLEGAL_COILTYPE As Short = 4
    Public Const ERROR_ILLEGAL_COILTYPE_ROWS As Short = 5
    Public Const ERROR_ILLEGAL_CIRCUITING As Short = 6
    Public Const ERROR_CANT_FIND_SURFACE As Short = 7
    Public Const ERROR_EXECUTE_UNKNOWN As Short = 8
    Public Const ERROR_RECLAIM_INSUFFICIENT_INPUTS As Short = 9
    Public Const ERROR_RECLAIM_ILLEGAL_INPUTS As Short = 10
    Public Const ERROR_NO_VALID_SC_CIRCUITING As Short = 11
    Public Const ERROR_EXCEEDED_MAXLOOPS As Short = 12
    Public Const ERROR_EXCEEDED_MAX_FLUID_PD As Short = 13
    Public Const ERROR_EXCEEDED_MAX_FLUID_VEL As Short = 14
    Public Const ERROR_FLUID_EWT_LT_FREEZING As Short = 15
    Public Const ERROR_FROSTED_SURFACE_TEMP As Short = 16
    Public Const ERROR_NO_HT_COEFFICENTS As Short = 17
    Public Const ERROR_WET_CROSSFLOW_COOLING As Short = 18
    Public Const ERROR_MAX_REF_HDR_PD As Short = 19
    Public Const ERROR_EXCEEDED_SUPHT_MAXLOOPS As Short = 20
    Public Const ERROR_IMPOSSIBLE_CONDITIONS As Short = 21
    Public Const ERROR_EXCEEDED_MIN_REYNOLDS As Short = 22
    Public Const ERROR_FREEZING_CONDITION As Short = 23
    Public Const ERROR_EXCESSIVE_RPD As Short = 24
    Public Const ERROR_INCREASE_CIRCUITS As Short = 25
    Public Const ERROR_ILLEGAL_EXECUTIONMODE As Short = 26
    Public Const ERROR_MAX_REF_HDR_VEL As Short = 27
    Public Const ERROR_UNSTABLE_TUBESIDE_CONDITIONS As Short = 28
    Public Const ERROR_NO_SELECTION_FOUND As Short = 29

#End Region 'Error Codes section
#Region "Execution Modes section"

    Public Const EXECUTION_MODE_RATE As String = "R"
    Public Const EXECUTION_MODE_SELECTION As String = "S"
    ''' <summary>
    ''' EVAPSPLITS and RECLAIM share "C", and EVAPRPD and CONDRPD share "P". A mode letter alone
    ''' cannot tell these pairs apart, and a test against one constant also matches the other.
    ''' </summary>
    Public Const EXECUTION_MODE_EVAPSPLITS As String = "C"
    Public Const EXECUTION_MODE_EVAPRPD As String = "P"
    Public Const EXECUTION_MODE_RECLAIM As String = "C"
    Public Const EXECUTION_MODE_DESUPERHEATER As String = "D"
    Public Const EXECUTION_MODE_CONDRPD As String = "P"
    Public Const EXECUTION_MODE_CONDLLT As String = "L"
    Public Const EXECUTION_MODE_REHEAT As String = "H"

#End Region 'Execution Modes section
#Region "Copied from cltdata.h"

    'iteration loop limits
    Public Const MAX_LOOPS As Integer = 50
    Public Const MAX_XLOOPS As Integer = 30
    'maximum number of times to perform the subcooled heat rate calculation.
    Public Const MAX_SH_LOOPS As Integer = 20
    Public Const MAX_LOOPS_SHOWWARNING As Integer = 9999
    ''' <summary>
    ''' This sentinel is negative, so it cannot be mistaken for any of the positive loop limits.
    ''' </summary>
    Public Const NOT_SET As Integer = -9999

#End Region
#Region "DSR_1.5 constants section"

    Public Const RB_TUBE_EXTENSION As Double = 0.75             'Reverse Bends extend beyond fin edge by this amount
    Public Const HDR_TUBE_EXTENSION As Double = 2              't's spaced this much from last row and also from each header
    Public Const CONNECTION_LENGTH As Double = 3                'Added this length to length of last circuit for connection
    'Heat Transfer Coefficients for the tube and fin portion of the desuperheater
    Public Const CHT_DS As Double = 1.5                         'Desuperheater cooling HT coefficent
    Public Const CHT_COND As Double = 2.25                      'Condenser cooling heat transfer coefficient
    Public Const CHT_SC As Double = 3.5                         'Subcooler coil cooling heat transfer coefficient
    'DP for the tube and fin portion of the desuperheater
    Public Const CPD_DS As Double = 3                           'Desuperheater coil rating point R-22 DP
    Public Const CPD_COND As Double = 2.2                       'Condenser coil rating point R-22 DP
    Public Const CPD_SC As Double = 2.1                         'Subcooler coil rating point R-22 DP
    'heat transfer coefficients for EVAPORATOR
    Public Const CHT_EVAP As Double = 1.8                       'cooling HT coefficent if approaching sat gas it is 60% higher
    'heat transfer coefficients for SUPERHEATER
    Public Const CHT_SH As Double = 1.5                         'superheat cooling HT coefficent if approaching sat gas it is 60% higher
    'DP for the evaporator and superheater
    Public Const CPD_EVAP As Double = 1.75                      'Evaporator coil rating point DP
    Public Const CPD_SH As Double = 1.8                         'Superheater coil rating point DP
    Public Const MAX_SC_DELPD As Double = 20                   'maximum internal subcooler coil pressure drop
    Public Const MAX_SC_TV As Double = 6                       'maximum allowed unit tube pressure drop in psi/100 ft
    Public Const MAX_CONN_LL_FPM As Double = 400                'maximum velocity  = 400 FPM - liquid line
    Public Const MAX_CONN_LL_DT As Double = 2                   'maximum delt = 2 F - liquid line
    Public Const MAX_CONN_DL_FPM As Double = 150                'maximum velocity  = 150 FPM - liq presure drop line
    Public Const MIN_CONN_HG_FPM As Double = 1000               'minimum velocity  = 1000 FPM - hot gas line and sucion line (ELIMINATED)
    Public Const MAX_CONN_HG_FPM As Double = 4000               'maximum velocity  = 4000 FPM - hot gas line and sucion line
    Public Const MAX_CONN_HG_DT As Double = 1.5                 'maximum delt = 1.5 F - hot gas line
    '---------------------------------------------------------------------------    'used to control the lowest amount of reclaim the system will accept
    Public Const MIN_RECLAIM_QUALITY As Double = 0.2

    'EVAP_COILTYPE_TEMP should be set as a float to the condensing temperature
    'which is appropriate for an air-cooled evaporator coil.  For simplicity this
    'will be a constant valid for all refrigerants, although strictly speaking,
    'it should vary for each type of refrigerants.
    Public Const EVAP_COILTYPE_TEMP As Short = 28               'Evaporator Coil Type Temperature

    'variable used in DSR
    Public Const VMAXDS As Short = 26
    Public Const Z As Short = 5
    Public Const MAX_ROWS_DSR As Integer = 6
    Public Const MIN_FPI_DSR As Integer = 6
    Public Const MAX_FPI_DSR As Integer = 14

#End Region 'DSR constants section
#Region "Coil Calcs Limits section"
    'Defines for limits and warnings

    'gas phase - used for suction line, condenser free area, and compressor exit header - this will be max header vel too
    Public Const MAX_REF_HDR_PD As Double = 7
    ''' <summary>
    ''' These limits nest: 500 recommended minimum &lt; 1000 minimum &lt; 3000 maximum &lt; 4000
    ''' recommended maximum &lt; 5000 allowed maximum. Keep that order if any value changes.
    ''' </summary>
    Public Const MIN_SUCT_LINE_VEL As Double = 1000
    Public Const MAX_SUCT_LINE_VEL As Double = 3000
    Public Const MIN_RECM_SUCT_LINE_VEL As Double = 500
    Public Const MAX_RECM_SUCT_LINE_VEL As Double = 4000
    Public Const MAX_ALLOW_SUCT_LINE_VEL As Double = 5000

    'gas temperature
    Public Const MAX_SUCT_LINE_TEMP_LOSS As Double = 2 'used for both superheat and condensers
    Public Const MAX_HEADER_TEMP_LOSS As Double = 0.7

    '(non-steam) fluids - free area velocity
    Public Const MAX_FLUID_VELOCITY As Double = 10 'warns EXCEEDED_MAX_FLUID_VEL noncrit
    Public Const MAX_FLUID_PD As Double = 30
    ''' <summary>
    ''' The selection limit is tighter than MAX_FLUID_PD (20 vs 30).
    ''' </summary>
    Public Const MAX_FLUID_PD_SELECTION As Double = 20
    Public Const MIN_REYNOLD_NUMBER_GLYCOL As Double = 500 'set to 1200 for refrigeration data - was 500
    Public Const MIN_REYNOLD_NUMBER As Double = 1500

#End Region 'Coil Calcs Limits section
#Region "coil rotate section"
    Public Const MAX_COOLING_ROWS As Integer = 24
    Public Const MIN_COUNTERFLOW_ROWS As Integer = 3
    'Checking the coil ratings with different circuiting.
    Public Const CIRCUITING_MAX_ROWS_FED As Integer = 2

#End Region 'coil rotate section
End Module
