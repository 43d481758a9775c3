''' <summary>
''' Computes liquid conductivity, viscosity, density, specific heat and enthalpy, plus a freezing
''' point, for water (FluidNumber -1 or 0), ethylene glycol (1), propylene glycol (2) or a fluid
''' whose values the caller enters (3). Each property getter first passes its optional temperature
''' through CheckDLL, which makes it the current temperature unless it is the -9999 sentinel. It
''' then calls BrineProp at that stored temperature. BrineProp handles each fluid in its own way:
''' water uses polynomials in temperature alone, the glycols pick a coefficient array and evaluate
''' Calc10 in glycol percent and temperature, and fluid 3 returns the values stored through the
''' setters. Set FluidNumber before GlycolPercent, because the percent setter computes the freezing
''' point for whichever fluid is current at that moment. Selectors with no formula, and runtime
''' errors inside BrineProp, give 0 instead of raising.
''' </summary>
<ComClass()> _
Public Class clsBrine

#Region "Protected Class Types"
    ''' <summary>
    ''' Sentinel meaning "no value supplied": optional temperature, pressure and percent arguments
    ''' default to it, and mTemperature, mPressure, BrineProp and CalcFreezingPoint replace it with
    ''' the stored value, so a real input of exactly -9999 cannot be passed through.
    ''' </summary>
    Private Const USE_CURRENT As Double = -9999.0#

    ''' <summary>
    ''' Passed as iFunction to BrineProp and VB_calc_wtr_property; the glycols have formulas for
    ''' conductivity, viscosity, density and specific heat, water adds enthalpy, and fluid 3 returns
    ''' stored values for those five.
    ''' </summary>
    Public Enum eBrineProps
        ccLiquidConductivity = 1
        ccLiquidViscosity = 2
        ccLiquidDensity = 3
        ccLiquidEnthalpy = 4
        ccLiquidSpecificHeat = 5
        ccLiquidSatPressure = 6
        ccLiquidSatTemperature = 7
        ccCritTemp = 8
        ccCritPres = 9
        ccSatTemperature = 10
        ccSatPressure = 11
    End Enum

#End Region


#Region "Protected Class Members"
    ''' <summary>
    ''' Temperature used by every liquid getter; CheckDLL overwrites it whenever a getter receives
    ''' an explicit temperature, so that value persists for later calls made without one.
    ''' </summary>
    Dim mCurrentTemperature As Double '// Fahrenheit
    ''' <summary>
    ''' Pressure handed to BrineProp by LiquidSatTemperature; CheckDLL updates it when a pressure
    ''' argument is supplied.
    ''' </summary>
    Dim mCurrentPressure As Double
    ''' <summary>
    ''' Selects the branch in BrineProp and CalcFreezingPoint; any number other than -1 to 3 gives 0
    ''' for properties and 32 °F for the freezing point.
    ''' </summary>
    Dim mFluidNumber As Integer
    Dim mFluidName As String
    ''' <summary>
    ''' Glycol concentration, used as the first variable of Calc10 and as the variable of the
    ''' freezing-point fit, which only accepts 0 to 60.
    ''' </summary>
    Dim mGlycolPercent As Integer
    ''' <summary>
    ''' Cached freezing point in °F, refreshed by the GlycolPercent setter, or lazily by the getters
    ''' when it holds the sentinel.
    ''' </summary>
    Dim mFreezingPoint As Double
    ''' <summary>
    ''' Set to the sentinel by InitializeClass and not assigned anywhere else in this class, so
    ''' CriticalTemperature and CriticalPressure report -9999.
    ''' </summary>
    Dim mCriticalTemperature As Double
    Dim mCriticalPressure As Double
    Dim mbNeedtoCalculate As Boolean


    '// These variables store the liquid phase properties
    Dim mLiquidConductivity As Double
    ''' <summary>
    ''' Along with mLiquidConductivity above, these liquid fields cache the last getter result and
    ''' also hold the entered values that BrineProp returns for fluid 3.
    ''' </summary>
    Dim mLiquidViscosity As Double
    Dim mLiquidDensity As Double
    Dim mLiquidEnthalpy As Double
    Dim mLiquidSpecificHeat As Double
    Dim mLiquidSatPressure As Double
    Dim mLiquidSatTemperature As Double
    Dim mSatPressure As Double
    Dim mSatTemperature As Double

    '//     |                ETHYLENE GLYCOL FLUID PROPERTY COEFFICIENT ARRAYS
    '//     |      DENSITY   SPECIFIC HEAT   CONDUCTIVITY   VISCOSITY(MULT.)
    Dim EGDensity() As Double = New Double() _
            {62.7130160983768, 0.11946086166343, -0.00382025148061562, -0.000360854028370905, -0.0000907242035507618, -0.0000465475736685624, _
             0.000000905293954688186, -0.000000162104175178853, -0.00000000451209464525379, -0.000000000311644306689786, 0.0#}
    ''' <summary>
    ''' Each coefficient array has 11 entries: the first ten are the terms Calc10 evaluates, and the
    ''' last is a flag; density, specific heat and conductivity carry 0 there, so Calc10 returns
    ''' their polynomial directly.
    ''' </summary>
    Dim EGSpecificHeat() As Double = New Double() _
            {0.97321031704544, -0.00387015765040058, 0.000160768499409109, -0.0000131819189161868, 0.0000074083841252251, 0.0000000150748265854722, _
             0.0000000189531584597526, -0.00000000746767664969322, 0.0000000000539244181534726, -0.0000000000708580861150396, 0.0#}
    Dim EGConductivity() As Double = New Double() _
            {0.303930843835097, -0.00277098738549597, 0.000706102112001772, 0.0000123736471786717, -0.00000956552468264281, -0.00000135023674080372, _
             -0.00000000993308416323215, 0.0000000226875051271088, 0.0000000158204205073863, -0.0000000000811780326529353, 0.0#}
    ''' <summary>
    ''' Viscosity arrays carry 9999 in the last slot, so Calc10 returns the exponential; this
    ''' general array is chosen only above 250 °F.
    ''' </summary>
    Dim EGViscosity() As Double = New Double() _
            {1.95956902750519, 0.0348396048227851, -0.0225125128570065, 0.000126944398694962, -0.000125878453391181, 0.0000885866065111670, _
             -0.000000961228490884270, -0.000000544117230889420, 0.000000247346696498612, -0.000000158479667179786, 9999.0}
    ''' <summary>
    ''' With percent and temperature both 0, this array gives exp(2.08696) ≈ 8.06.
    ''' </summary>
    Dim EGViscosity70() As Double = New Double() _
            {2.08695955549527, 0.0399834165558213, -0.0340293420013761, -0.000239830115269697, 0.0000825377886263243, 0.000263261199371893, _
             0.00000298556314739970, -0.000000933038506389279, -0.00000164153852189809, -0.000000822771741447562, 9999.0}
    Dim EGViscosity150() As Double = New Double() _
            {1.85487091456197, 0.0322459096878304, -0.0190754960535521, 0.000132292878270303, -0.0000788456070990742, 0.0000575399322442564, _
             -0.000000611543624733862, -0.00000105652028606080, 0.000000220450500905323, -0.0000000880032685828592, 9999.0}
    Dim EGViscosity250() As Double = New Double() _
            {1.24895966597941, 0.0354308517866164, -0.00935497306138790, 0.000190308092183369, -0.000136570904375773, 0.00000848391622269217, _
             -0.00000296827178191231, 0.000000191091345442042, 0.000000131082083425778, 0.00000000524965332746879, 9999.0}

    '//     |                PROPYLENE GLYCOL FLUID PROPERTY COEFFICIENT ARRAYS
    '//     |      DENSITY   SPECIFIC HEAT   CONDUCTIVITY   VISCOSITY(MULT.)
    Dim PGDensity() As Double = New Double() _
            {62.6517979430323, 0.0983172629876632, -0.00309130606477654, -0.000563873687834296, -0.00023378332646486, -0.0000442682239167555, _
             0.000000737094860484594, 0.000000849396203509949, -0.0000000219199898565159, -0.00000000939232168314542, 0.0#}
    Dim PGSpecificHeat() As Double = New Double() _
            {0.982958847140618, -0.00217878948142402, 0.000159069542758, -0.0000256783217948280, 0.00000770257835309469, -0.000000174908838796976, _
             -0.00000000876591389437945, -0.00000000527932313439467, 0.000000000324231092228736, 0.000000000384799459531182, 0.0#}
    Dim PGConductivity() As Double = New Double() _
            {0.305234886232905, -0.00311326881892211, 0.000702671028071307, 0.0000137952215026799, -0.00000919007308395719, -0.00000132841763421185, _
             -0.0000000274259795114158, 0.0000000158946905427706, 0.0000000155367497008686, -0.000000000172107027133458, 0.0#}
    Dim PGViscosity() As Double = New Double() _
            {2.13105055987946, 0.0491565385972747, -0.0241232579031621, 0.000329005777461520, -0.000329937329231975, 0.0000982595517129228, _
             -0.00000298598143273223, -0.000000172845387375793, 0.000000713364562236202, -0.000000178497914828701, 9999.0}
    ''' <summary>
    ''' BrineProp picks this array at or below 70 °F, using the same band limits as for ethylene
    ''' glycol.
    ''' </summary>
    Dim PGViscosity60() As Double = New Double() _
            {2.17049180680129, 0.0200791868174185, -0.0176182374623064, 0.00193881123143524, -0.000741254679125152, 0.0000739393413836519, _
             -0.0000241053544975661, 0.00000463971435919009, 0.00000156665584260096, -0.0000000222238472126807, 9999.0}
    Dim PGViscosity140() As Double = New Double() _
            {2.04125546088801, 0.0528953265141984, -0.022367047310389, 0.000216895136916313, -0.000370625124727814, 0.0000941014018147064, _
             -0.00000190842268152887, 0.0000000973866542898566, 0.000000854567608386618, -0.000000200459279967769, 9999.0}
    Dim PGViscosity250() As Double = New Double() _
            {2.38405594302765, 0.0271628915777790, -0.0229699815863587, 0.000488740999023070, -0.000145458955987050, 0.0000670598548670458, _
             -0.00000318174764519645, -0.000000906000601952750, 0.000000351559533229154, -0.0000000872233654072724, 9999.0}
#End Region


#Region "Constructors"
    Public Sub New()
        InitializeClass()
    End Sub
#End Region

#Region "Private Methods"
    Private Sub InitializeClass()
        ' Temperature and pressure start as the sentinel, so a getter called before any
        ' temperature is supplied evaluates the fits at -9999.
        mCurrentTemperature = USE_CURRENT
        mCurrentPressure = USE_CURRENT
        mCriticalTemperature = USE_CURRENT
        mCriticalPressure = USE_CURRENT
        ' Zero percent and 32 °F describe plain water until GlycolPercent is assigned.
        mGlycolPercent = 0
        mFreezingPoint = 32.0
        '// We must recalculate.
        mbNeedtoCalculate = True
    End Sub
#End Region

#Region "Public Methods"

    Public Property FluidNumber() As Integer
        Get
            FluidNumber = mFluidNumber
        End Get
        Set(ByVal Value As Integer)
            ' Changing the fluid does not refresh mFreezingPoint; assign GlycolPercent afterwards
            ' to get the freezing point for the new fluid.
            mFluidNumber = Value
        End Set
    End Property
    Public Property FluidName() As String
        Get
            FluidName = mFluidName
        End Get
        Set(ByVal Value As String)
            ' Stored upper-cased, so reads return the upper-case form; a Nothing value raises
            ' NullReferenceException.
            mFluidName = Value.ToUpper()
        End Set
    End Property
    Public Property GlycolPercent() As Integer
        Get
            GlycolPercent = mGlycolPercent
        End Get
        Set(ByVal Value As Integer)
            mGlycolPercent = Value
            ' Runs after mGlycolPercent is stored, because CalcFreezingPoint called without an
            ' argument reads that field; it also uses the FluidNumber current at this moment.
            mFreezingPoint = CalcFreezingPoint
        End Set
    End Property
    Public Property Temperature() As Double
        Get
            Temperature = mCurrentTemperature
        End Get
        Set(ByVal Value As Double)
            ' Changes the temperature used by later getter calls made without an argument.
            mCurrentTemperature = Value
        End Set
    End Property
    Public Property Pressure() As Double
        Get
            Pressure = mCurrentPressure
        End Get
        Set(ByVal Value As Double)
            mCurrentPressure = Value
        End Set
    End Property
    '// Read only
    Public ReadOnly Property CriticalTemperature() As Double
        Get
            CriticalTemperature = mCriticalTemperature
        End Get
    End Property
    Public ReadOnly Property CriticalPressure() As Double
        Get
            CriticalPressure = mCriticalPressure
        End Get
    End Property
    Public Property FreezingPoint() As Double
        Get
            ' Recomputes only when the cache holds the sentinel, which happens after the setter
            ' stores -9999; otherwise the value from GlycolPercent or from a direct assignment is
            ' returned.
            If (mFreezingPoint = USE_CURRENT) Then
                mFreezingPoint = CalcFreezingPoint(mGlycolPercent)
            End If
            FreezingPoint = mFreezingPoint
        End Get
        Set(ByVal Value As Double)
            ' A value set here stays until GlycolPercent is assigned again and overwrites it with
            ' the fitted value.
            mFreezingPoint = Value
        End Set
    End Property
    Public ReadOnly Property TriplePointTemperature() As Double
        Get
            ' Same lazy refresh as FreezingPoint; this property reports the freezing point as the
            ' triple-point temperature.
            If (mFreezingPoint = USE_CURRENT) Then
                mFreezingPoint = CalcFreezingPoint(mGlycolPercent)
            End If
            TriplePointTemperature = mFreezingPoint
        End Get
    End Property
    ''' <summary>
    ''' Every liquid getter follows one pattern: CheckDLL makes nTFahr the current temperature
    ''' unless it is the -9999 default, then BrineProp evaluates at that stored temperature and the
    ''' result is cached in the backing field.
    ''' </summary>
    Public Property LiquidConductivity(Optional ByVal nTFahr As Double = -9999.0#) As Double
        Get
            ' The Try block in CheckDLL only copies doubles, so here it returns True and the 0
            ' branch is not reached.
            If CheckDLL(nTFahr) Then
                mLiquidConductivity = BrineProp(eBrineProps.ccLiquidConductivity, mCurrentTemperature)
            Else
                mLiquidConductivity = 0
            End If
            LiquidConductivity = mLiquidConductivity
        End Get
        Set(ByVal value As Double)
            ' For fluid 3 BrineProp returns this stored value, so the setter defines that fluid;
            ' for other fluids the next read overwrites it with the fitted value.
            mLiquidConductivity = value
        End Set
    End Property
    Public Property LiquidViscosity(Optional ByVal nTFahr As Double = -9999.0#) As Double
        Get
            If CheckDLL(nTFahr) Then
                mLiquidViscosity = BrineProp(eBrineProps.ccLiquidViscosity, mCurrentTemperature)
            Else
                mLiquidViscosity = 0
            End If
            LiquidViscosity = mLiquidViscosity
        End Get
        Set(ByVal value As Double)
            mLiquidViscosity = value
        End Set
    End Property
    Public Property LiquidDensity(Optional ByVal nTFahr As Double = -9999.0#) As Double
        Get
            If CheckDLL(nTFahr) Then
                mLiquidDensity = BrineProp(eBrineProps.ccLiquidDensity, mCurrentTemperature)
            Else
                mLiquidDensity = 0
            End If
            LiquidDensity = mLiquidDensity
        End Get
        Set(ByVal value As Double)
            mLiquidDensity = value
        End Set
    End Property
    Public ReadOnly Property LiquidEnthalpy(Optional ByVal nTFahr As Double = -9999.0#) As Double
        Get
            If CheckDLL(nTFahr) Then
                ' For glycols BrineProp finds no enthalpy coefficient array and returns 0; for
                ' fluid 3 there is no setter, so it returns whatever an earlier read cached,
                ' initially 0.
                mLiquidEnthalpy = BrineProp(eBrineProps.ccLiquidEnthalpy, mCurrentTemperature)
            Else
                mLiquidEnthalpy = 0
            End If
            LiquidEnthalpy = mLiquidEnthalpy
        End Get
    End Property
    Public Property LiquidSpecificHeat(Optional ByVal nTFahr As Double = -9999.0#) As Double
        Get
            If CheckDLL(nTFahr) Then
                mLiquidSpecificHeat = BrineProp(eBrineProps.ccLiquidSpecificHeat, mCurrentTemperature)
            Else
                mLiquidSpecificHeat = 0
            End If
            LiquidSpecificHeat = mLiquidSpecificHeat
        End Get
        Set(ByVal value As Double)
            mLiquidSpecificHeat = value
        End Set
    End Property
    Public ReadOnly Property LiquidSatPressure(Optional ByVal nTFahr As Double = -9999.0#) As Double
        Get
            If CheckDLL(nTFahr) Then
                mLiquidSatPressure = BrineProp(eBrineProps.ccLiquidSatPressure, mCurrentTemperature)
            Else
                mLiquidSatPressure = 0
            End If
            LiquidSatPressure = mLiquidSatPressure
        End Get
    End Property
    Public ReadOnly Property LiquidSatTemperature(Optional ByVal nSatPress As Double = -9999.0#) As Double
        Get
            ' The named argument routes the value into CheckDLL's pressure slot and leaves the
            ' current temperature unchanged; BrineProp then receives the current pressure in place
            ' of a temperature.
            If CheckDLL(nPress:=nSatPress) Then
                mLiquidSatTemperature = BrineProp(eBrineProps.ccLiquidSatTemperature, mCurrentPressure)
            Else
                mLiquidSatTemperature = 0
            End If
            LiquidSatTemperature = mLiquidSatTemperature
        End Get
    End Property
    Public ReadOnly Property SatPressure(ByVal nTFahr As Double, Optional ByVal dQuality As Double = 0.0#) As Double
        Get
            ' Evaluates at the given temperature without going through CheckDLL, so the current
            ' temperature is not changed.
            mSatPressure = BrineProp(eBrineProps.ccSatPressure, nTFahr)
            SatPressure = mSatPressure
        End Get
    End Property
    Public ReadOnly Property SatTemperature(ByVal nSatPress As Double, Optional ByVal dQuality As Double = 0.0#) As Double
        Get
            mSatTemperature = BrineProp(eBrineProps.ccSatTemperature, nSatPress)
            SatTemperature = mSatTemperature
        End Get
    End Property
    Public Sub SaturatedProps(ByVal nTFahr As Double, ByRef dblEnthalpy As Double, ByRef dblSpecificHeat As Double, ByRef dblViscosity As Double, ByRef dblDensity As Double, ByRef dblConductivity As Double)
        ' Delegates to BrineSaturatedProps, which fills all five outputs at nTFahr without
        ' altering the current temperature.
        BrineSaturatedProps(nTFahr, dblEnthalpy, dblSpecificHeat, dblViscosity, dblDensity, dblConductivity)
        Exit Sub
    End Sub
#End Region

#Region "Private Methods"
    Private Sub BrineSaturatedProps(ByVal nTFahr As Double, ByRef dblEnthalpy As Double, ByRef dblSpecificHeat As Double, ByRef dblViscosity As Double, ByRef dblDensity As Double, ByRef dblConductivity As Double)
        ' If any evaluation raises, L0 zeroes all five outputs, including any already filled;
        ' BrineProp also turns its own errors into 0.
        On Error GoTo L0
        dblConductivity = BrineProp(eBrineProps.ccLiquidConductivity, nTFahr)
        dblViscosity = BrineProp(eBrineProps.ccLiquidViscosity, nTFahr)
        dblDensity = BrineProp(eBrineProps.ccLiquidDensity, nTFahr)
        dblEnthalpy = BrineProp(eBrineProps.ccLiquidEnthalpy, nTFahr)
        dblSpecificHeat = BrineProp(eBrineProps.ccLiquidSpecificHeat, nTFahr)
        Exit Sub
L0:
        dblConductivity = 0.0 : dblViscosity = 0.0 : dblDensity = 0.0 : dblEnthalpy = 0.0 : dblSpecificHeat = 0.0
    End Sub
    Private Function CheckDLL(Optional ByVal nTemp As Double = -9999.0#, Optional ByVal nPress As Double = -9999.0#) As Boolean
        Dim oEx As Exception
        Try
            ' Set before the assignments so that a normal finish returns True; the Catch sets
            ' False.
            CheckDLL = True
            ' mTemperature and mPressure turn the sentinel into the stored value, so a call
            ' without an argument keeps the current state, while an explicit argument overwrites
            ' it for all later calls.
            mCurrentTemperature = mTemperature(nTemp)
            mCurrentPressure = mPressure(nPress)

        Catch oEx
            CheckDLL = False
        End Try
    End Function

    Private Function mTemperature(ByVal theTemp As Double) As Double
        If theTemp = USE_CURRENT Then
            theTemp = mCurrentTemperature
        End If
        mTemperature = theTemp
    End Function
    Private Function mPressure(ByVal thePressure As Double) As Double
        If thePressure = USE_CURRENT Then
            thePressure = mCurrentPressure
        End If
        mPressure = thePressure
    End Function
    Private Function BrineProp(ByVal iFunction As Integer, ByVal nXValue As Double, Optional ByVal nYValue As Double = -9999.0#) As Double
        Dim dTemp As Double, XValue As Double, YValue As Double
        Dim Coef(0 To 11) As Double
        On Error GoTo L0
        dTemp = 0
        XValue = nXValue
        ' Every call in this class passes only two arguments, so YValue is always mGlycolPercent.
        If (nYValue = USE_CURRENT) Then YValue = mGlycolPercent Else YValue = nYValue
        ' Cleared so that a selector with no matching case leaves Coef as Nothing, and the
        ' function falls through to L0 and returns 0.
        Coef = Nothing

        Select Case mFluidNumber
            ' Both -1 and 0 use the water polynomials in temperature only and ignore glycol
            ' percent.
            Case -1 'Water
                BrineProp = VB_calc_wtr_property(iFunction, nXValue)
                Exit Function
            Case 0 'Water
                BrineProp = VB_calc_wtr_property(iFunction, nXValue)
                Exit Function
            Case 1
                Select Case iFunction
                    Case eBrineProps.ccLiquidConductivity
                        Coef = EGConductivity
                    Case eBrineProps.ccLiquidViscosity
                        ' Viscosity is banded by temperature: up to 70, up to 150, up to 250, then
                        ' the general array; for example 100 °F selects EGViscosity150.
                        Select Case XValue
                            Case Is <= 70
                                Coef = EGViscosity70
                            Case Is <= 150
                                Coef = EGViscosity150
                            Case Is <= 250
                                Coef = EGViscosity250
                            Case Else
                                Coef = EGViscosity
                        End Select
                    Case eBrineProps.ccLiquidDensity
                        Coef = EGDensity
                    Case eBrineProps.ccLiquidSpecificHeat
                        Coef = EGSpecificHeat
                End Select
            Case 2
                Select Case iFunction
                    Case eBrineProps.ccLiquidConductivity
                        Coef = PGConductivity
                    Case eBrineProps.ccLiquidViscosity
                        ' Same band limits as ethylene glycol, so PGViscosity140 covers above 70
                        ' and up to 150 °F.
                        Select Case XValue
                            Case Is <= 70
                                Coef = PGViscosity60
                            Case Is <= 150
                                Coef = PGViscosity140
                            Case Is <= 250
                                Coef = PGViscosity250
                            Case Else
                                Coef = PGViscosity
                        End Select
                    Case eBrineProps.ccLiquidDensity
                        Coef = PGDensity
                    Case eBrineProps.ccLiquidSpecificHeat
                        Coef = PGSpecificHeat
                End Select
            Case 3
                ' Fluid 3 returns the values stored in the member fields without any fit; other
                ' selectors return dTemp, which is 0.
                Select Case iFunction
                    Case eBrineProps.ccLiquidConductivity
                        BrineProp = mLiquidConductivity
                        Exit Function
                    Case eBrineProps.ccLiquidViscosity
                        BrineProp = mLiquidViscosity
                        Exit Function
                    Case eBrineProps.ccLiquidDensity
                        BrineProp = mLiquidDensity
                        Exit Function
                    Case eBrineProps.ccLiquidSpecificHeat
                        BrineProp = mLiquidSpecificHeat
                        Exit Function
                    Case eBrineProps.ccLiquidEnthalpy
                        BrineProp = mLiquidEnthalpy
                        Exit Function
                    Case Else
                        BrineProp = dTemp
                        Exit Function
                End Select
        End Select
        ' Argument order matters: YValue (glycol percent) goes into Calc10's X_Val and XValue
        ' (temperature) into its Y_Val.
        If Coef IsNot Nothing Then
            BrineProp = Calc10(Coef, YValue, XValue)
            Exit Function
        End If
L0:
        ' Reached both by runtime errors and by selectors that left Coef as Nothing.
        BrineProp = 0
    End Function
    Private Function CalcFreezingPoint(Optional ByVal nXValue As Double = -9999.0#) As Double
        Dim dTemp As Double, XValue As Double
        On Error GoTo L0
        If (nXValue = USE_CURRENT) Then XValue = mGlycolPercent Else XValue = nXValue
        dTemp = 32.0
        ' A percent outside 0 to 60 returns 32 °F before the fluid number is examined.
        If XValue < 0.0# Or XValue > 60.0# Then
            CalcFreezingPoint = dTemp
            Exit Function
        End If
        Select Case mFluidNumber
            Case -1
                ' Water gives 32.018 °F whatever the percent.
                CalcFreezingPoint = 32.018
            Case 0
                CalcFreezingPoint = 32.018
            Case 1
                ' Sixth-order fit in percent; for example 30 gives about 7.58 − 39.16 + 73.32 −
                ' 63.74 + 13.20 − 19.61 + 32.04 ≈ 4.6 °F, and 0 gives 32.04 °F.
                CalcFreezingPoint = 0.0000000104 * XValue ^ 6 - 0.0000016116 * XValue ^ 5 + 0.0000905217 * XValue ^ 4 - 0.0023608772 * XValue ^ 3 + 0.014666034 * XValue ^ 2 - 0.6535569456 * XValue + 32.0446359281
            Case 2
                CalcFreezingPoint = -0.0000000015 * XValue ^ 6 + 0.0000002149 * XValue ^ 5 - 0.0000107776 * XValue ^ 4 - 0.0000965226 * XValue ^ 3 + 0.00246234 * XValue ^ 2 - 0.6194212882 * XValue + 32.0069968692
            Case Else
                CalcFreezingPoint = dTemp
        End Select
        Exit Function
L0:
        ' Any runtime error reports 32 °F instead of raising.
        CalcFreezingPoint = 32.0#
    End Function

    Private Function Calc10(ByVal coef() As Double, ByVal X_Val As Double, ByVal Y_Val As Double) As Double
        ' Full cubic in two variables: the constant term plus every linear, quadratic and cubic
        ' product of X_Val (percent) and Y_Val (temperature). For example, EGDensity at 0 percent
        ' and 10 °F keeps only the constant and pure Y_Val terms: 62.7130 − 0.0382 − 0.0047 ≈
        ' 62.670.
        Calc10 = coef(0) + coef(1) * X_Val + coef(2) * Y_Val + coef(3) * X_Val * X_Val + coef(4) * X_Val * Y_Val + coef(5) * Y_Val * Y_Val + coef(6) * X_Val * X_Val * X_Val + coef(7) * X_Val * X_Val * _
                        Y_Val + coef(8) * X_Val * Y_Val * Y_Val + coef(9) * Y_Val * Y_Val * Y_Val
        ' A positive last element, such as 9999 in the viscosity arrays, makes the polynomial the
        ' natural log of the result; a 0 flag leaves it unchanged.
        If coef(10) > 0.0 Then
            Calc10 = [Math].Exp(Calc10)
        End If
    End Function
    ''' <summary>
    ''' Fills all five water properties in one pass, using the same polynomials in temperature as
    ''' VB_calc_wtr_property; x is only read.
    ''' </summary>
    Private Sub VB_calc_wtr_properties(ByRef x As Double, ByRef rhow As Double, ByRef ykw As Double, ByRef cpw As Double, ByRef xmuw As Double, ByRef enthalpy As Double)
        Dim x2 As Double, x3 As Double, x4 As Double, x5 As Double
        x2 = x * x
        x3 = x * x2
        x4 = x * x3
        x5 = x * x4
        ' For example, 60 °F gives −0.0068 + 0.0907 − 0.6163 + 0.6647 + 62.2292 ≈ 62.36.
        rhow = -0.000000000524 * x4 + 0.000000420097 * x3 - 0.000171192054 * x2 + 0.011078214746 * x + 62.229184529696
        ykw = -0.000000000014 * x4 + 0.0000000106210 * x3 - 0.00000425888 * x2 + 0.001023130789 * x + 0.292744265958
        cpw = 0.000000000038 * x4 - 0.000000024433 * x3 + 0.000006270265 * x2 - 0.00067063668 * x + 1.02371073295
        If x < 150.0 Then
            xmuw = -0.000000000151 * x5 + 0.000000086595 * x4 - 0.000020523340 * x3 + 0.002625456228 * x2 - 0.197968513747 * x + 8.565426584903
        Else
            xmuw = -0.000000000003 * x5 + 0.000000003217 * x4 - 0.000001641541 * x3 + 0.000447910233 * x2 - 0.068594560255 * x + 5.361531363385
        End If
        enthalpy = -0.000000000304 * x4 + 0.000000431941 * x3 - 0.000114641583 * x2 + 1.010329448864 * x - 32.206558830879
    End Sub
    ''' <summary>
    ''' Computes the powers once, then the selector picks one polynomial; any selector not listed
    ''' leaves ret at 0.
    ''' </summary>
    Private Function VB_calc_wtr_property(ByVal iFunction As Integer, ByVal x As Double) As Double
        Dim ret As Double
        Dim x2 As Double, x3 As Double, x4 As Double, x5 As Double
        x2 = x * x
        x3 = x * x2
        x4 = x * x3
        x5 = x * x4
        Select Case iFunction
            Case eBrineProps.ccLiquidConductivity
                ret = -0.000000000014 * x4 + 0.0000000106210 * x3 - 0.00000425888 * x2 + 0.001023130789 * x + 0.292744265958
            Case eBrineProps.ccLiquidViscosity
                ' Two viscosity fits meet at 150 °F; exactly 150 uses the upper fit.
                If x < 150.0 Then
                    ret = -0.000000000151 * x5 + 0.000000086595 * x4 - 0.000020523340 * x3 + 0.002625456228 * x2 - 0.197968513747 * x + 8.565426584903
                Else
                    ret = -0.000000000003 * x5 + 0.000000003217 * x4 - 0.000001641541 * x3 + 0.000447910233 * x2 - 0.068594560255 * x + 5.361531363385
                End If
            Case eBrineProps.ccLiquidDensity
                ret = -0.000000000524 * x4 + 0.000000420097 * x3 - 0.000171192054 * x2 + 0.011078214746 * x + 62.229184529696
            Case eBrineProps.ccLiquidSpecificHeat
                ret = 0.000000000038 * x4 - 0.000000024433 * x3 + 0.000006270265 * x2 - 0.00067063668 * x + 1.02371073295
            Case eBrineProps.ccLiquidEnthalpy
                ret = -0.000000000304 * x4 + 0.000000431941 * x3 - 0.000114641583 * x2 + 1.010329448864 * x - 32.206558830879
        End Select
        Return CDbl(ret)
    End Function
#End Region
End Class
