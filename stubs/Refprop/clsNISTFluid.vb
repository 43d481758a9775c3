' Stand-in for clsNISTFluid, BravaTo's wrapper of NIST REFPROP (refprop.dll, native Windows, not
' available here). Refrigerants answer from the managed property core in RefProps.vb (the same
' core as CoilEngine's Nist7); water (FluidNumber -1) answers from clsBrine's water polynomials.
' Linked into BravaTo/src/BravaTo.vbproj together with RefProps.vb.
' Units: °F, psia, Btu/lb, Btu/(lb °F), lb/ft³, lb/(ft h), Btu/(h ft °F).

''' <summary>
''' A refrigerant or water chosen by FluidName (REFPROP file name, e.g. "R410A.MIX") or by
''' FluidNumber (the designation's number, e.g. 410; -1 water). An unknown fluid leaves
''' FluidNumber 0, ErrorNumber 1 and the critical temperature 0.
''' </summary>
Public Class clsNISTFluid

    Private Shared ReadOnly FluidFiles() As String = {"R12.FLD", "R22.FLD", "R32.FLD", "R134A.FLD", "R407C.MIX", "R410A.MIX", "R454B.MIX", "R513A.MIX", "R1234YF.FLD", "R1234ZEE.FLD"}
    Private Shared ReadOnly FluidNumbers() As Integer = {12, 22, 32, 134, 407, 410, 454, 513, 1234, 1235}

    Private mFluidNumber As Integer
    Private mFluidName As String = ""
    Private mErrorNumber As Integer
    Private mWater As New clsBrine

    Public Property FilePath As String = ""

    Public Property UseNist As Boolean = True

    Public ReadOnly Property ErrorNumber() As Integer
        Get
            Return mErrorNumber
        End Get
    End Property

    Public Property FluidName() As String
        Get
            Return mFluidName
        End Get
        Set(value As String)
            Dim key As String = RefProps.FluidKey(value)
            mFluidName = If(value, "").ToUpper
            mFluidNumber = 0
            mErrorNumber = 1
            If key = "WATER" Then
                mFluidNumber = -1
                mErrorNumber = 0
            End If
            For i As Integer = 0 To FluidFiles.Length - 1
                If RefProps.FluidKey(FluidFiles(i)) = key Then
                    mFluidName = FluidFiles(i)
                    mFluidNumber = FluidNumbers(i)
                    mErrorNumber = 0
                End If
            Next
        End Set
    End Property

    Public Property FluidNumber() As Integer
        Get
            Return mFluidNumber
        End Get
        Set(value As Integer)
            Dim i As Integer = Array.IndexOf(FluidNumbers, value)
            If value = -1 Then
                FluidName = "WATER.FLD"
            ElseIf i >= 0 Then
                FluidName = FluidFiles(i)
            Else
                mFluidNumber = 0
                mFluidName = ""
                mErrorNumber = 1
            End If
        End Set
    End Property

    Public ReadOnly Property ValidRefrigerantNumbers() As ArrayList
        Get
            Return New ArrayList(FluidNumbers)
        End Get
    End Property

    Public ReadOnly Property ValidRefrigerantNames() As ArrayList
        Get
            Return New ArrayList(FluidFiles)
        End Get
    End Property

    Private ReadOnly Property IsRefrigerant() As Boolean
        Get
            Return mFluidNumber > 0
        End Get
    End Property

    Public ReadOnly Property CriticalTemperature() As Double
        Get
            Return If(IsRefrigerant, RefProps.CriticalTemperature(mFluidName), 0.0)
        End Get
    End Property

    Public ReadOnly Property CriticalPressure() As Double
        Get
            Return If(IsRefrigerant, RefProps.CriticalPressure(mFluidName), 0.0)
        End Get
    End Property

    Public ReadOnly Property TriplePointTemperature() As Double
        Get
            Return If(IsRefrigerant, RefProps.TriplePointTemperature(mFluidName), mWater.TriplePointTemperature)
        End Get
    End Property

    Public Property FreezingPoint() As Double
        Get
            Return If(IsRefrigerant, RefProps.TriplePointTemperature(mFluidName), mWater.FreezingPoint)
        End Get
        Set(value As Double)
            mWater.FreezingPoint = value
        End Set
    End Property

    Public Property Temperature() As Double
        Get
            Return mWater.Temperature
        End Get
        Set(value As Double)
            mWater.Temperature = value
        End Set
    End Property

    '--- saturation -------------------------------------------------------------------------------

    ''' <summary>Saturation pressure at T; quality 0 bubble, 1 dew.</summary>
    Public Function SatPressure(ByVal T As Double, Optional ByVal Quality As Double = 0) As Double
        Return RefProps.SatPressure(mFluidName, T, Quality)
    End Function

    ''' <summary>Saturation temperature at P; quality 0 bubble, 1 dew.</summary>
    Public Function SatTemperature(ByVal P As Double, Optional ByVal Quality As Double = 0) As Double
        Return RefProps.SatTemperature(mFluidName, P, Quality)
    End Function

    Public Function VaporSatPressure(ByVal T As Double) As Double
        Return RefProps.SatPressure(mFluidName, T, 1)
    End Function

    Public Function VaporSatTemperature(ByVal P As Double) As Double
        Return RefProps.SatTemperature(mFluidName, P, 1)
    End Function

    Public Function LiquidSatTemperature(ByVal P As Double) As Double
        Return RefProps.SatTemperature(mFluidName, P, 0)
    End Function

    Public Function VaporEnthalpy(ByVal T As Double) As Double
        Return RefProps.StateTQ(mFluidName, T, 1).H
    End Function

    Public Function VaporDensity(ByVal T As Double) As Double
        Return RefProps.StateTQ(mFluidName, T, 1).D
    End Function

    Public Function VaporViscosity(ByVal T As Double) As Double
        Return RefProps.StateTQ(mFluidName, T, 1).Visc
    End Function

    ''' <summary>Saturated liquid (phase 1) or vapour (phase 2) at T.</summary>
    Public Sub SaturatedProps(ByVal T As Double, ByVal Phase As Integer, ByRef Enthalpy As Double, ByRef SpecificHeat As Double, ByRef Viscosity As Double, ByRef Density As Double, ByRef Conductivity As Double)
        Props(RefProps.StateTQ(mFluidName, T, If(Phase = Globals_Calcs.PHASE_VAPOR, 1, 0)), Enthalpy, SpecificHeat, Viscosity, Density, Conductivity)
    End Sub

    ''' <summary>Saturated liquid (phase 1) or vapour (phase 2) at P.</summary>
    Public Sub SaturatedPropsAtPressure(ByVal P As Double, ByVal Phase As Integer, ByRef Enthalpy As Double, ByRef SpecificHeat As Double, ByRef Viscosity As Double, ByRef Density As Double, ByRef Conductivity As Double)
        Props(RefProps.StatePQ(mFluidName, P, If(Phase = Globals_Calcs.PHASE_VAPOR, 1, 0)), Enthalpy, SpecificHeat, Viscosity, Density, Conductivity)
    End Sub

    '--- superheated vapour --------------------------------------------------------------------

    Public Function TemperatureFuncHP(ByVal h As Double, ByVal P As Double) As Double
        Return RefProps.StatePH(mFluidName, P, h).T
    End Function

    Public Function SuperheatedEnthalpy(ByVal T As Double, ByVal P As Double) As Double
        Return RefProps.StateTP(mFluidName, T, P).H
    End Function

    Public Function SuperheatedDensity(ByVal T As Double, ByVal P As Double) As Double
        Return RefProps.StateTP(mFluidName, T, P).D
    End Function

    Public Function SuperheatedViscosity(ByVal T As Double, ByVal P As Double) As Double
        Return RefProps.StateTP(mFluidName, T, P).Visc
    End Function

    Public Function SuperheatedConductivity(ByVal T As Double, ByVal P As Double) As Double
        Return RefProps.StateTP(mFluidName, T, P).Cond
    End Function

    Public Function SuperheatedSpecificHeat(ByVal T As Double, ByVal P As Double) As Double
        Return RefProps.StateTP(mFluidName, T, P).Cp
    End Function

    Public Sub SuperheatedProps(ByVal T As Double, ByVal P As Double, ByRef Enthalpy As Double, ByRef SpecificHeat As Double, ByRef Viscosity As Double, ByRef Density As Double, ByRef Conductivity As Double)
        Props(RefProps.StateTP(mFluidName, T, P), Enthalpy, SpecificHeat, Viscosity, Density, Conductivity)
    End Sub

    Private Shared Sub Props(ByVal s As RefState, ByRef Enthalpy As Double, ByRef SpecificHeat As Double, ByRef Viscosity As Double, ByRef Density As Double, ByRef Conductivity As Double)
        Enthalpy = s.H
        SpecificHeat = s.Cp
        Viscosity = s.Visc
        Density = s.D
        Conductivity = s.Cond
    End Sub

    '--- liquid (saturated liquid for a refrigerant, clsBrine's polynomials for water) ----------

    Public ReadOnly Property LiquidEnthalpy(Optional ByVal T As Double = -9999.0#) As Double
        Get
            If IsRefrigerant Then Return RefProps.StateTQ(mFluidName, T, 0).H
            Return mWater.LiquidEnthalpy(T)
        End Get
    End Property

    Public ReadOnly Property LiquidDensity(Optional ByVal T As Double = -9999.0#) As Double
        Get
            If IsRefrigerant Then Return RefProps.StateTQ(mFluidName, T, 0).D
            Return mWater.LiquidDensity(T)
        End Get
    End Property

    Public ReadOnly Property LiquidSpecificHeat(Optional ByVal T As Double = -9999.0#) As Double
        Get
            If IsRefrigerant Then Return RefProps.StateTQ(mFluidName, T, 0).Cp
            Return mWater.LiquidSpecificHeat(T)
        End Get
    End Property

    Public ReadOnly Property LiquidViscosity(Optional ByVal T As Double = -9999.0#) As Double
        Get
            If IsRefrigerant Then Return RefProps.StateTQ(mFluidName, T, 0).Visc
            Return mWater.LiquidViscosity(T)
        End Get
    End Property

    Public ReadOnly Property LiquidConductivity(Optional ByVal T As Double = -9999.0#) As Double
        Get
            If IsRefrigerant Then Return RefProps.StateTQ(mFluidName, T, 0).Cond
            Return mWater.LiquidConductivity(T)
        End Get
    End Property

End Class
