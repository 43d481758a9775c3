' Stand-in for NIST REFPROP (refprop.dll, a native Windows library that is not available here):
' the refrigerant property core behind Nist7 (002 CoilEngine) and clsNISTFluid (005 BravaTo).
' Model: Peng-Robinson equation of state with van der Waals mixing (kij = 0), ideal-gas heat
' capacities linear in T, Peneloux volume shift fitted to the liquid density at 25 °C, bubble and
' dew points and two-phase flashes for the blends, Chung et al. (1988) vapour viscosity and thermal
' conductivity, saturated-liquid viscosity (Andrade) and conductivity (linear) through each
' component's values at 0 and 40 °C, mixed by mole fractions. Reference state IIR: h = 200 kJ/kg for saturated liquid at 0 °C.
' Public face in English units: °F, psia, Btu/lb, Btu/(lb °F), lb/ft³, lb/(ft h), Btu/(h ft °F).
' Link this file into a project with <Compile Include="..\..\stubs\Refprop\RefProps.vb" />.
Option Strict On
Option Explicit On

''' <summary>A pure refrigerant: critical data, acentric factor and ideal-gas heat capacity.</summary>
Friend NotInheritable Class RefComponent
    Public Name As String
    Public M As Double          ' g/mol
    Public Tc As Double         ' K
    Public Pc As Double         ' Pa
    Public W As Double          ' acentric factor
    Public Vc As Double         ' cm³/mol
    Public Dipole As Double     ' debye
    Public RhoL25 As Double     ' saturated liquid density at 25 °C, kg/m³ (fixes the volume shift)
    Public Ttrip As Double      ' K
    Public Cp0A As Double       ' ideal-gas cp = Cp0A + Cp0B·T, J/(mol K)
    Public Cp0B As Double
    Public MuA As Double        ' liquid viscosity ln(Pa s) = MuA + MuB/T
    Public MuB As Double
    Public KlA As Double        ' liquid conductivity W/(m K) = KlA + KlB·T
    Public KlB As Double
    Public Ac As Double         ' PR a at Tc
    Public Bc As Double         ' PR b
    Public Kappa As Double
    Public Shift As Double      ' Peneloux shift, m³/mol

    Public Sub New(name As String, m As Double, tc As Double, pcMPa As Double, w As Double, vc As Double,
                   dipole As Double, rhoL25 As Double, ttrip As Double, cpAt250 As Double, cpAt350 As Double,
                   muL0 As Double, muL40 As Double, kL0 As Double, kL40 As Double)
        Me.Name = name : Me.M = m : Me.Tc = tc : Pc = pcMPa * 1000000.0 : Me.W = w : Me.Vc = vc
        Me.Dipole = dipole : Me.RhoL25 = rhoL25 : Me.Ttrip = ttrip
        Cp0B = (cpAt350 - cpAt250) / 100.0 : Cp0A = cpAt250 - Cp0B * 250.0
        MuB = System.Math.Log(muL0 / muL40) / (1 / 273.15 - 1 / 313.15)
        MuA = System.Math.Log(muL0 / 1000.0) - MuB / 273.15
        KlB = (kL40 - kL0) / 40.0 : KlA = kL0 - KlB * 273.15
        Ac = 0.45724 * RefProps.R * RefProps.R * tc * tc / Pc
        Bc = 0.0778 * RefProps.R * tc / Pc
        Kappa = 0.37464 + 1.54226 * w - 0.26992 * w * w
    End Sub
End Class

''' <summary>A fluid: one component or a blend of fixed composition (mole fractions Z).</summary>
Friend NotInheritable Class RefFluid
    Public Name As String
    Public Comp() As RefComponent
    Public Z() As Double
    Public M As Double          ' g/mol
    Public HOffset As Double    ' J/mol
    Public ReadOnly Property IsPure As Boolean
        Get
            Return Comp.Length = 1
        End Get
    End Property
    Public ReadOnly Property N As Integer
        Get
            Return Comp.Length
        End Get
    End Property
End Class

''' <summary>A thermodynamic state in English units. Cp, Visc and Cond belong to single-phase states
''' (saturated liquid at quality 0, saturated vapour at quality 1) and are 0 inside the dome.</summary>
Friend NotInheritable Class RefState
    Public T As Double      ' °F
    Public P As Double      ' psia
    Public H As Double      ' Btu/lb
    Public D As Double      ' lb/ft³
    Public Cp As Double     ' Btu/(lb °F)
    Public Visc As Double   ' lb/(ft h)
    Public Cond As Double   ' Btu/(h ft °F)
End Class

''' <summary>Refrigerant properties from a cubic equation of state (see the file header).</summary>
Friend Module RefProps
    Public Const R As Double = 8.314462618
    Private Const Sqrt2 As Double = 1.4142135623730951
    Private Const PsiaToPa As Double = 6894.757293
    Private Const JkgToBtulb As Double = 1.0 / 2326.0
    Private Const JkgKToBtulbF As Double = 1.0 / 4186.8
    Private Const KgM3ToLbFt3 As Double = 0.062427961
    Private Const PasToLbFtH As Double = 2419.088311
    Private Const WmKToBtuHFtF As Double = 0.577789317
    Private Const T0 As Double = 298.15
    Private Const PhaseLiquid As Integer = 0
    Private Const PhaseVapour As Integer = 1

    Private ReadOnly Components As New System.Collections.Generic.Dictionary(Of String, RefComponent)
    Private ReadOnly Fluids As New System.Collections.Generic.Dictionary(Of String, RefFluid)
    Private ReadOnly Lock As New Object

    Sub New()
        ' name, M g/mol, Tc K, Pc MPa, acentric, Vc cm³/mol, dipole D, liquid kg/m³ at 25 °C, triple K,
        ' ideal-gas cp J/(mol K) at 250 K and 350 K, saturated-liquid viscosity mPa s and conductivity
        ' W/(m K) at 0 °C and 40 °C
        AddComponent(New RefComponent("R12", 120.913, 385.12, 4.1361, 0.1795, 214.0, 0.51, 1311.0, 116.1, 68.0, 76.2, 0.252, 0.194, 0.0735, 0.0625))
        AddComponent(New RefComponent("R22", 86.468, 369.295, 4.99, 0.22082, 165.6, 1.458, 1191.0, 115.73, 52.2, 61.5, 0.211, 0.146, 0.0947, 0.0812))
        AddComponent(New RefComponent("R134A", 102.032, 374.21, 4.0593, 0.32684, 199.3, 2.058, 1206.7, 169.85, 78.5, 94.7, 0.267, 0.161, 0.092, 0.0748))
        AddComponent(New RefComponent("R32", 52.024, 351.255, 5.782, 0.2769, 122.7, 1.978, 961.0, 136.34, 39.7, 46.3, 0.151, 0.102, 0.147, 0.117))
        AddComponent(New RefComponent("R125", 120.022, 339.173, 3.6177, 0.3052, 209.2, 1.563, 1190.0, 172.52, 86.5, 103.0, 0.178, 0.108, 0.0717, 0.0556))
        AddComponent(New RefComponent("R1234YF", 114.042, 367.85, 3.3822, 0.276, 239.8, 2.48, 1092.0, 122.77, 93.0, 111.0, 0.198, 0.13, 0.0703, 0.0576))
        AddComponent(New RefComponent("R1234ZEE", 114.042, 382.51, 3.6349, 0.313, 233.1, 1.27, 1163.0, 168.62, 89.5, 107.0, 0.254, 0.166, 0.0833, 0.0704))
    End Sub

    Private Sub AddComponent(c As RefComponent)
        Components.Add(c.Name, c)
    End Sub

    ''' <summary>Mass fractions of the blends (ASHRAE 34 nominal compositions).</summary>
    Private Function BlendRecipe(name As String) As Object()
        Select Case name
            Case "R407C" : Return New Object() {"R32", 0.23, "R125", 0.25, "R134A", 0.52}
            Case "R410A" : Return New Object() {"R32", 0.5, "R125", 0.5}
            Case "R454B" : Return New Object() {"R32", 0.689, "R1234YF", 0.311}
            Case "R513A" : Return New Object() {"R1234YF", 0.56, "R134A", 0.44}
        End Select
        If Components.ContainsKey(name) Then Return New Object() {name, 1.0}
        Return Nothing
    End Function

    ''' <summary>Key of a fluid name as REFPROP callers pass it: "R410A.MIX", "R-410A", "r134a.fld",
    ''' "R1234ZE" all reduce to the bare upper-case designation.</summary>
    Public Function FluidKey(name As String) As String
        Dim k As String = If(name, "").Trim().ToUpperInvariant()
        Dim dot As Integer = k.LastIndexOf("."c)
        If dot > 0 Then k = k.Substring(0, dot)
        k = k.Replace("-", "").Replace("(E)", "E").Replace(" ", "")
        If k = "R1234ZE" Then k = "R1234ZEE"
        Return k
    End Function

    ''' <summary>The fluid for a name; throws ArgumentException for a fluid the core does not know.</summary>
    Public Function GetFluid(name As String) As RefFluid
        Dim key As String = FluidKey(name)
        SyncLock Lock
            Dim f As RefFluid = Nothing
            If Fluids.TryGetValue(key, f) Then Return f
            Dim recipe As Object() = BlendRecipe(key)
            If recipe Is Nothing Then Throw New System.ArgumentException("Unknown refrigerant: " & name)
            Dim n As Integer = recipe.Length \ 2
            f = New RefFluid With {.Name = key}
            ReDim f.Comp(n - 1) : ReDim f.Z(n - 1)
            Dim moles As Double = 0
            For i As Integer = 0 To n - 1
                f.Comp(i) = Components(CStr(recipe(2 * i)))
                EnsureShift(f.Comp(i))
                f.Z(i) = CDbl(recipe(2 * i + 1)) / f.Comp(i).M
                moles += f.Z(i)
            Next
            For i As Integer = 0 To n - 1
                f.Z(i) /= moles
                f.M += f.Z(i) * f.Comp(i).M
            Next
            ' IIR reference: saturated (bubble) liquid at 0 °C has h = 200 kJ/kg.
            Dim tRef As Double = 273.15
            Dim y() As Double = Nothing
            Dim pRef As Double = BubbleP(f, tRef, y)
            Dim zl As Double
            Dim hRaw As Double = IdealH(f, f.Z, tRef) + ResidualH(f, f.Z, tRef, pRef, PhaseLiquid, zl)
            f.HOffset = 200.0 * f.M - hRaw
            Fluids.Add(key, f)
            Return f
        End SyncLock
    End Function

    ' ---------------------------------------------------------------- equation of state

    ''' <summary>Mixture a, b, da/dT and the sums used by the fugacity (kij = 0, so a = (Σ x √a_i)²).</summary>
    Private Sub MixAB(f As RefFluid, x() As Double, t As Double, ByRef a As Double, ByRef b As Double,
                      ByRef dadT As Double, sqa() As Double)
        Dim s As Double = 0, ds As Double = 0
        b = 0
        For i As Integer = 0 To f.N - 1
            Dim c As RefComponent = f.Comp(i)
            Dim sr As Double = System.Math.Sqrt(t / c.Tc)
            Dim alf As Double = 1.0 + c.Kappa * (1.0 - sr)
            Dim ai As Double = c.Ac * alf * alf
            Dim daidT As Double = -c.Ac * c.Kappa * alf / System.Math.Sqrt(t * c.Tc)
            Dim sai As Double = System.Math.Sqrt(ai)
            If sqa IsNot Nothing Then sqa(i) = sai
            s += x(i) * sai
            ds += x(i) * daidT / (2.0 * sai)
            b += x(i) * c.Bc
        Next
        a = s * s
        dadT = 2.0 * s * ds
    End Sub

    ''' <summary>Compressibility root of the PR cubic: the smallest root above B for the liquid, the
    ''' largest for the vapour.</summary>
    Private Function ZRoot(aa As Double, bb As Double, phase As Integer) As Double
        Dim c2 As Double = -(1.0 - bb)
        Dim c1 As Double = aa - 3.0 * bb * bb - 2.0 * bb
        Dim c0 As Double = -(aa * bb - bb * bb - bb * bb * bb)
        Dim p As Double = c1 - c2 * c2 / 3.0
        Dim q As Double = 2.0 * c2 * c2 * c2 / 27.0 - c2 * c1 / 3.0 + c0
        Dim disc As Double = q * q / 4.0 + p * p * p / 27.0
        Dim zr As Double
        If disc > 0 Then
            Dim sd As Double = System.Math.Sqrt(disc)
            zr = Cbrt(-q / 2.0 + sd) + Cbrt(-q / 2.0 - sd) - c2 / 3.0
        Else
            Dim m As Double = 2.0 * System.Math.Sqrt(-p / 3.0)
            Dim arg As Double = 3.0 * q / (p * m)
            arg = System.Math.Max(-1.0, System.Math.Min(1.0, arg))
            Dim th As Double = System.Math.Acos(arg) / 3.0
            Dim best As Double = Double.NaN
            For k As Integer = 0 To 2
                Dim zk As Double = m * System.Math.Cos(th - 2.0 * System.Math.PI * k / 3.0) - c2 / 3.0
                If zk > bb Then
                    If Double.IsNaN(best) OrElse (phase = PhaseLiquid AndAlso zk < best) OrElse (phase = PhaseVapour AndAlso zk > best) Then best = zk
                End If
            Next
            zr = best
        End If
        ' Newton polish
        For it As Integer = 1 To 3
            Dim fz As Double = ((zr + c2) * zr + c1) * zr + c0
            Dim dfz As Double = (3.0 * zr + 2.0 * c2) * zr + c1
            If dfz = 0 Then Exit For
            zr -= fz / dfz
        Next
        Return zr
    End Function

    Private Function Cbrt(v As Double) As Double
        Return If(v < 0, -System.Math.Pow(-v, 1.0 / 3.0), System.Math.Pow(v, 1.0 / 3.0))
    End Function

    ''' <summary>ln φ_i of a phase of composition x at T (K), P (Pa); returns Z through zOut.</summary>
    Private Function LnPhi(f As RefFluid, x() As Double, t As Double, p As Double, phase As Integer, ByRef zOut As Double) As Double()
        Dim a, b, dadT As Double
        Dim sqa(f.N - 1) As Double
        MixAB(f, x, t, a, b, dadT, sqa)
        Dim aa As Double = a * p / (R * t) ^ 2
        Dim bb As Double = b * p / (R * t)
        Dim z As Double = ZRoot(aa, bb, phase)
        zOut = z
        Dim s As Double = System.Math.Sqrt(a)
        Dim lg As Double = System.Math.Log((z + (1 + Sqrt2) * bb) / (z + (1 - Sqrt2) * bb))
        Dim res(f.N - 1) As Double
        For i As Integer = 0 To f.N - 1
            Dim bi As Double = f.Comp(i).Bc / b
            res(i) = bi * (z - 1) - System.Math.Log(z - bb) - aa / (2 * Sqrt2 * bb) * (2 * sqa(i) * s / a - bi) * lg
        Next
        Return res
    End Function

    ''' <summary>Residual molar enthalpy, J/mol; z gives the compressibility.</summary>
    Private Function ResidualH(f As RefFluid, x() As Double, t As Double, p As Double, phase As Integer, ByRef z As Double) As Double
        Dim a, b, dadT As Double
        MixAB(f, x, t, a, b, dadT, Nothing)
        Dim aa As Double = a * p / (R * t) ^ 2
        Dim bb As Double = b * p / (R * t)
        z = ZRoot(aa, bb, phase)
        Dim lg As Double = System.Math.Log((z + (1 + Sqrt2) * bb) / (z + (1 - Sqrt2) * bb))
        Return R * t * (z - 1) + (t * dadT - a) / (2 * Sqrt2 * b) * lg
    End Function

    Private Function IdealH(f As RefFluid, x() As Double, t As Double) As Double
        Dim h As Double = 0
        For i As Integer = 0 To f.N - 1
            Dim c As RefComponent = f.Comp(i)
            h += x(i) * (c.Cp0A * (t - T0) + c.Cp0B / 2 * (t * t - T0 * T0))
        Next
        Return h
    End Function

    Private Function IdealCp(f As RefFluid, x() As Double, t As Double) As Double
        Dim cp As Double = 0
        For i As Integer = 0 To f.N - 1
            cp += x(i) * (f.Comp(i).Cp0A + f.Comp(i).Cp0B * t)
        Next
        Return cp
    End Function

    ''' <summary>Molar volume, m³/mol, with the Peneloux shift.</summary>
    Private Function MolarVolume(f As RefFluid, x() As Double, t As Double, p As Double, z As Double) As Double
        Dim v As Double = z * R * t / p
        For i As Integer = 0 To f.N - 1
            v -= x(i) * f.Comp(i).Shift
        Next
        Return v
    End Function

    Private Function MolarMass(f As RefFluid, x() As Double) As Double
        Dim m As Double = 0
        For i As Integer = 0 To f.N - 1
            m += x(i) * f.Comp(i).M
        Next
        Return m
    End Function

    ''' <summary>Peneloux shift of a pure component: PR liquid volume minus the real one at 25 °C.</summary>
    Private Sub EnsureShift(c As RefComponent)
        If c.Shift <> 0 Then Return
        Dim f As New RefFluid With {.Name = c.Name, .Comp = New RefComponent() {c}, .Z = New Double() {1.0}, .M = c.M}
        Dim y() As Double = Nothing
        Dim t As Double = 298.15
        Dim p As Double = BubbleP(f, t, y)
        Dim z As Double
        LnPhi(f, f.Z, t, p, PhaseLiquid, z)
        c.Shift = z * R * t / p - c.M / 1000.0 / c.RhoL25
    End Sub

    ' ---------------------------------------------------------------- phase equilibrium

    Private Function WilsonK(c As RefComponent, t As Double, p As Double) As Double
        Return c.Pc / p * System.Math.Exp(5.373 * (1 + c.W) * (1 - c.Tc / t))
    End Function

    ''' <summary>Bubble pressure (Pa) at T (K) of the fluid's own composition; y returns the incipient vapour.</summary>
    Private Function BubbleP(f As RefFluid, t As Double, ByRef y() As Double) As Double
        Return SatPoint(f, t, True, y)
    End Function

    ''' <summary>Dew pressure (Pa) at T (K); x returns the incipient liquid.</summary>
    Private Function DewP(f As RefFluid, t As Double, ByRef x() As Double) As Double
        Return SatPoint(f, t, False, x)
    End Function

    Private Function SatPoint(f As RefFluid, t As Double, bubble As Boolean, ByRef other() As Double) As Double
        Dim n As Integer = f.N
        Dim p As Double = 0
        For i As Integer = 0 To n - 1
            Dim c As RefComponent = f.Comp(i)
            If bubble Then
                p += f.Z(i) * c.Pc * System.Math.Exp(5.373 * (1 + c.W) * (1 - c.Tc / t))
            Else
                p += f.Z(i) / (c.Pc * System.Math.Exp(5.373 * (1 + c.W) * (1 - c.Tc / t)))
            End If
        Next
        If Not bubble Then p = 1.0 / p
        Dim k(n - 1) As Double
        For i As Integer = 0 To n - 1
            k(i) = WilsonK(f.Comp(i), t, p)
        Next
        Dim w(n - 1) As Double
        Dim z1, z2 As Double
        For it As Integer = 1 To 500
            Dim sum As Double = 0
            For i As Integer = 0 To n - 1
                w(i) = If(bubble, k(i) * f.Z(i), f.Z(i) / k(i))
                sum += w(i)
            Next
            For i As Integer = 0 To n - 1
                w(i) /= sum
            Next
            Dim lpl, lpv As Double()
            If bubble Then
                lpl = LnPhi(f, f.Z, t, p, PhaseLiquid, z1)
                lpv = LnPhi(f, w, t, p, PhaseVapour, z2)
            Else
                lpl = LnPhi(f, w, t, p, PhaseLiquid, z1)
                lpv = LnPhi(f, f.Z, t, p, PhaseVapour, z2)
            End If
            Dim sk As Double = 0
            For i As Integer = 0 To n - 1
                k(i) = System.Math.Exp(lpl(i) - lpv(i))
                sk += If(bubble, k(i) * f.Z(i), f.Z(i) / k(i))
            Next
            Dim pNew As Double = If(bubble, p * sk, p / sk)
            If Double.IsNaN(pNew) OrElse pNew <= 0 Then Exit For
            If System.Math.Abs(pNew / p - 1) < 0.0000001 Then
                p = pNew
                Exit For
            End If
            p = pNew
        Next
        For i As Integer = 0 To n - 1
            w(i) = If(bubble, k(i) * f.Z(i), f.Z(i) / k(i))
        Next
        Dim tot As Double = 0
        For i As Integer = 0 To n - 1
            tot += w(i)
        Next
        For i As Integer = 0 To n - 1
            w(i) /= tot
        Next
        other = w
        Return p
    End Function

    ''' <summary>Isothermal flash at T (K), P (Pa): molar vapour fraction beta (0..1) and phase
    ''' compositions x (liquid), y (vapour). Call only between the bubble and dew pressures.</summary>
    Private Sub Flash(f As RefFluid, t As Double, p As Double, ByRef beta As Double, ByRef x() As Double, ByRef y() As Double)
        Dim n As Integer = f.N
        ReDim x(n - 1) : ReDim y(n - 1)
        Dim k(n - 1) As Double
        For i As Integer = 0 To n - 1
            k(i) = WilsonK(f.Comp(i), t, p)
        Next
        beta = 0.5
        Dim z1, z2 As Double
        For it As Integer = 1 To 300
            beta = RachfordRice(f.Z, k, beta)
            For i As Integer = 0 To n - 1
                x(i) = f.Z(i) / (1 + beta * (k(i) - 1))
                y(i) = k(i) * x(i)
            Next
            Normalize(x) : Normalize(y)
            Dim lpl As Double() = LnPhi(f, x, t, p, PhaseLiquid, z1)
            Dim lpv As Double() = LnPhi(f, y, t, p, PhaseVapour, z2)
            Dim change As Double = 0
            For i As Integer = 0 To n - 1
                Dim kn As Double = System.Math.Exp(lpl(i) - lpv(i))
                change = System.Math.Max(change, System.Math.Abs(kn / k(i) - 1))
                k(i) = kn
            Next
            If change < 0.00000001 Then Exit For
        Next
        beta = RachfordRice(f.Z, k, beta)
        For i As Integer = 0 To n - 1
            x(i) = f.Z(i) / (1 + beta * (k(i) - 1))
            y(i) = k(i) * x(i)
        Next
        Normalize(x) : Normalize(y)
    End Sub

    Private Sub Normalize(v() As Double)
        Dim s As Double = 0
        For Each e As Double In v
            s += e
        Next
        For i As Integer = 0 To v.Length - 1
            v(i) /= s
        Next
    End Sub

    Private Function RachfordRice(z() As Double, k() As Double, guess As Double) As Double
        Dim lo As Double = 0, hi As Double = 1
        Dim kmax As Double = Double.MinValue, kmin As Double = Double.MaxValue
        For Each kk As Double In k
            kmax = System.Math.Max(kmax, kk) : kmin = System.Math.Min(kmin, kk)
        Next
        If kmax > 1 Then lo = System.Math.Max(0, 1 / (1 - kmax))
        If kmin < 1 Then hi = System.Math.Min(1, 1 / (1 - kmin))
        Dim fl As Double = RRf(z, k, 0), fh As Double = RRf(z, k, 1)
        If fl <= 0 Then Return 0
        If fh >= 0 Then Return 1
        Dim b As Double = System.Math.Max(lo, System.Math.Min(hi, guess))
        For it As Integer = 1 To 100
            Dim fb As Double = RRf(z, k, b)
            If fb > 0 Then lo = b Else hi = b
            Dim d As Double = 0
            For i As Integer = 0 To z.Length - 1
                Dim den As Double = 1 + b * (k(i) - 1)
                d -= z(i) * (k(i) - 1) ^ 2 / (den * den)
            Next
            Dim bn As Double = b - fb / d
            If bn <= lo OrElse bn >= hi Then bn = (lo + hi) / 2
            If System.Math.Abs(bn - b) < 0.000000000001 Then Return bn
            b = bn
        Next
        Return b
    End Function

    Private Function RRf(z() As Double, k() As Double, b As Double) As Double
        Dim s As Double = 0
        For i As Integer = 0 To z.Length - 1
            s += z(i) * (k(i) - 1) / (1 + b * (k(i) - 1))
        Next
        Return s
    End Function

    ''' <summary>Saturation pressure (Pa) at T (K) for mass quality q: bubble at 0, dew at 1, and for
    ''' blends the pressure whose flash gives q in between.</summary>
    Private Function SatPressureSI(f As RefFluid, t As Double, q As Double) As Double
        Dim w() As Double = Nothing
        If f.IsPure OrElse q <= 0 Then Return BubbleP(f, t, w)
        If q >= 1 Then Return DewP(f, t, w)
        Dim pb As Double = BubbleP(f, t, w), pd As Double = DewP(f, t, w)
        Dim lo As Double = pd, hi As Double = pb
        For it As Integer = 1 To 60
            Dim pm As Double = System.Math.Sqrt(lo * hi)
            If MassQuality(f, t, pm) > q Then lo = pm Else hi = pm
            If hi / lo - 1 < 0.000000001 Then Exit For
        Next
        Return System.Math.Sqrt(lo * hi)
    End Function

    Private Function MassQuality(f As RefFluid, t As Double, p As Double) As Double
        Dim beta As Double, x() As Double = Nothing, y() As Double = Nothing
        Flash(f, t, p, beta, x, y)
        Dim mv As Double = beta * MolarMass(f, y)
        Return mv / (mv + (1 - beta) * MolarMass(f, x))
    End Function

    ''' <summary>Saturation temperature (K) at P (Pa) for mass quality q (0 bubble, 1 dew).</summary>
    Private Function SatTemperatureSI(f As RefFluid, p As Double, q As Double) As Double
        Dim tc As Double = 0, pc As Double = 0, w As Double = 0
        For i As Integer = 0 To f.N - 1
            tc += f.Z(i) * f.Comp(i).Tc : pc += f.Z(i) * f.Comp(i).Pc : w += f.Z(i) * f.Comp(i).W
        Next
        ' Wilson estimate, then secant on ln P against 1/T.
        Dim t1 As Double = tc / (1 - System.Math.Log(p / pc) / (5.373 * (1 + w)))
        t1 = System.Math.Min(t1, 0.98 * tc)
        Dim t2 As Double = t1 * 0.98
        Dim f1 As Double = System.Math.Log(SatPressureSI(f, t1, q) / p)
        Dim f2 As Double = System.Math.Log(SatPressureSI(f, t2, q) / p)
        For it As Integer = 1 To 50
            If f2 = f1 Then Exit For
            Dim u As Double = 1 / t2 - f2 * (1 / t2 - 1 / t1) / (f2 - f1)
            Dim t3 As Double = 1 / u
            If t3 > 0.995 * tc Then t3 = 0.995 * tc
            t1 = t2 : f1 = f2
            t2 = t3
            f2 = System.Math.Log(SatPressureSI(f, t2, q) / p)
            If System.Math.Abs(f2) < 0.000000001 OrElse System.Math.Abs(t2 - t1) < 0.000001 Then Exit For
        Next
        Return t2
    End Function

    ' ---------------------------------------------------------------- states

    Private Function FtoK(tF As Double) As Double
        Return (tF - 32.0) / 1.8 + 273.15
    End Function

    Private Function KtoF(tK As Double) As Double
        Return (tK - 273.15) * 1.8 + 32.0
    End Function

    ''' <summary>Single-phase state of composition x at T (K), P (Pa) on the given root.</summary>
    Private Function PhaseState(f As RefFluid, x() As Double, t As Double, p As Double, phase As Integer) As RefState
        Dim z As Double
        Dim hm As Double = IdealH(f, x, t) + ResidualH(f, x, t, p, phase, z) + f.HOffset
        Dim mm As Double = MolarMass(f, x)
        Dim v As Double = MolarVolume(f, x, t, p, z)
        ' cp by differences along the same root
        Dim dt As Double = 0.01
        Dim zp, zmn As Double
        Dim hp As Double = IdealH(f, x, t + dt) + ResidualH(f, x, t + dt, p, phase, zp)
        Dim hmn As Double = IdealH(f, x, t - dt) + ResidualH(f, x, t - dt, p, phase, zmn)
        Dim cp As Double = (hp - hmn) / (2 * dt)
        Dim st As New RefState With {.T = KtoF(t), .P = p / PsiaToPa}
        st.H = hm / mm * 1000.0 * JkgToBtulb
        st.D = mm / 1000.0 / v * KgM3ToLbFt3
        st.Cp = cp / mm * 1000.0 * JkgKToBtulbF
        Dim mu As Double, lam As Double
        If phase = PhaseLiquid Then
            LiquidTransport(f, x, t, mu, lam)
        Else
            Chung(f, x, t, 1.0 / v / 1000000.0, IdealCp(f, x, t) - R, mu, lam)
        End If
        st.Visc = mu * PasToLbFtH
        st.Cond = lam * WmKToBtuHFtF
        Return st
    End Function

    ''' <summary>Two-phase state of the blend at T (K), P (Pa).</summary>
    Private Function TwoPhaseState(f As RefFluid, t As Double, p As Double) As RefState
        Dim beta As Double, x() As Double = Nothing, y() As Double = Nothing
        Flash(f, t, p, beta, x, y)
        Dim sl As RefState = PhaseState(f, x, t, p, PhaseLiquid)
        Dim sv As RefState = PhaseState(f, y, t, p, PhaseVapour)
        Dim mv As Double = beta * MolarMass(f, y)
        Dim q As Double = mv / (mv + (1 - beta) * MolarMass(f, x))
        Return Blend(sl, sv, q)
    End Function

    Private Function Blend(sl As RefState, sv As RefState, q As Double) As RefState
        Return New RefState With {.T = sl.T, .P = sl.P,
            .H = sl.H + q * (sv.H - sl.H),
            .D = 1.0 / ((1 - q) / sl.D + q / sv.D)}
    End Function

    ''' <summary>Saturation state at T (°F) and mass quality q: q = 0 the bubble liquid, q = 1 the dew
    ''' vapour, in between the two-phase mixture (for blends at the pressure giving that quality).</summary>
    Public Function StateTQ(fluid As String, tF As Double, q As Double) As RefState
        Dim f As RefFluid = GetFluid(fluid)
        Dim t As Double = FtoK(tF)
        Dim w() As Double = Nothing
        If q <= 0 Then
            Dim p As Double = BubbleP(f, t, w)
            Return PhaseState(f, f.Z, t, p, PhaseLiquid)
        ElseIf q >= 1 Then
            Dim p As Double = DewP(f, t, w)
            Return PhaseState(f, f.Z, t, p, PhaseVapour)
        ElseIf f.IsPure Then
            Dim p As Double = BubbleP(f, t, w)
            Return Blend(PhaseState(f, f.Z, t, p, PhaseLiquid), PhaseState(f, f.Z, t, p, PhaseVapour), q)
        Else
            Return TwoPhaseState(f, t, SatPressureSI(f, t, q))
        End If
    End Function

    ''' <summary>Saturation state at P (psia) and mass quality q (0 bubble liquid, 1 dew vapour).</summary>
    Public Function StatePQ(fluid As String, pPsia As Double, q As Double) As RefState
        Dim f As RefFluid = GetFluid(fluid)
        Dim p As Double = pPsia * PsiaToPa
        If q <= 0 Then
            Return PhaseState(f, f.Z, SatTemperatureSI(f, p, 0), p, PhaseLiquid)
        ElseIf q >= 1 Then
            Return PhaseState(f, f.Z, SatTemperatureSI(f, p, 1), p, PhaseVapour)
        ElseIf f.IsPure Then
            Dim t As Double = SatTemperatureSI(f, p, 0)
            Return Blend(PhaseState(f, f.Z, t, p, PhaseLiquid), PhaseState(f, f.Z, t, p, PhaseVapour), q)
        Else
            Dim tb As Double = SatTemperatureSI(f, p, 0), td As Double = SatTemperatureSI(f, p, 1)
            For it As Integer = 1 To 60
                Dim tm As Double = (tb + td) / 2
                If MassQuality(f, tm, p) < q Then tb = tm Else td = tm
                If td - tb < 0.000001 Then Exit For
            Next
            Return TwoPhaseState(f, (tb + td) / 2, p)
        End If
    End Function

    ''' <summary>State at T (°F), P (psia): liquid above the bubble pressure, vapour below the dew
    ''' pressure (and above the critical temperature), two-phase in between.</summary>
    Public Function StateTP(fluid As String, tF As Double, pPsia As Double) As RefState
        Dim f As RefFluid = GetFluid(fluid)
        Dim t As Double = FtoK(tF), p As Double = pPsia * PsiaToPa
        If t >= CriticalT(f) Then Return PhaseState(f, f.Z, t, p, PhaseVapour)
        Dim w() As Double = Nothing
        If p >= BubbleP(f, t, w) Then Return PhaseState(f, f.Z, t, p, PhaseLiquid)
        If f.IsPure OrElse p <= DewP(f, t, w) Then Return PhaseState(f, f.Z, t, p, PhaseVapour)
        Return TwoPhaseState(f, t, p)
    End Function

    ''' <summary>State at P (psia) and h (Btu/lb).</summary>
    Public Function StatePH(fluid As String, pPsia As Double, hBtu As Double) As RefState
        Dim f As RefFluid = GetFluid(fluid)
        Dim p As Double = pPsia * PsiaToPa
        Dim tb As Double = SatTemperatureSI(f, p, 0)
        Dim td As Double = If(f.IsPure, tb, SatTemperatureSI(f, p, 1))
        Dim sl As RefState = PhaseState(f, f.Z, tb, p, PhaseLiquid)
        Dim sv As RefState = PhaseState(f, f.Z, td, p, PhaseVapour)
        If hBtu <= sl.H Then Return SinglePhaseH(f, p, hBtu, tb, sl, PhaseLiquid)
        If hBtu >= sv.H Then Return SinglePhaseH(f, p, hBtu, td, sv, PhaseVapour)
        If f.IsPure Then Return Blend(sl, sv, (hBtu - sl.H) / (sv.H - sl.H))
        ' blend inside the dome: regula falsi (Illinois) on T between bubble and dew
        Dim ta As Double = tb, fa As Double = sl.H - hBtu
        Dim tz As Double = td, fz As Double = sv.H - hBtu
        Dim st As RefState = Nothing
        Dim side As Integer = 0
        For it As Integer = 1 To 60
            Dim tm As Double = tz - fz * (tz - ta) / (fz - fa)
            st = TwoPhaseState(f, tm, p)
            Dim fm As Double = st.H - hBtu
            If System.Math.Abs(fm) < 0.00001 Then Exit For
            If fm * fz > 0 Then
                tz = tm : fz = fm
                If side = 1 Then fa /= 2
                side = 1
            Else
                ta = tm : fa = fm
                If side = -1 Then fz /= 2
                side = -1
            End If
            If System.Math.Abs(tz - ta) < 0.000001 Then Exit For
        Next
        Return st
    End Function

    Private Function SinglePhaseH(f As RefFluid, p As Double, hBtu As Double, tSat As Double, sat As RefState, phase As Integer) As RefState
        Dim t As Double = tSat
        Dim st As RefState = sat
        For it As Integer = 1 To 50
            Dim dT As Double = (hBtu - st.H) / st.Cp / 1.8
            t += dT
            If phase = PhaseVapour Then t = System.Math.Max(t, tSat) Else t = System.Math.Min(t, tSat)
            st = PhaseState(f, f.Z, t, p, phase)
            If System.Math.Abs(st.H - hBtu) < 0.00001 Then Exit For
        Next
        Return st
    End Function

    ''' <summary>Saturation pressure, psia, at T (°F); q = 0 bubble, 1 dew.</summary>
    Public Function SatPressure(fluid As String, tF As Double, q As Double) As Double
        Return SatPressureSI(GetFluid(fluid), FtoK(tF), q) / PsiaToPa
    End Function

    ''' <summary>Saturation temperature, °F, at P (psia); q = 0 bubble, 1 dew.</summary>
    Public Function SatTemperature(fluid As String, pPsia As Double, q As Double) As Double
        Return KtoF(SatTemperatureSI(GetFluid(fluid), pPsia * PsiaToPa, q))
    End Function

    ' ---------------------------------------------------------------- fixed points

    Private Function CriticalT(f As RefFluid) As Double
        Dim tc As Double = 0
        For i As Integer = 0 To f.N - 1
            tc += f.Z(i) * f.Comp(i).Tc
        Next
        Return tc
    End Function

    ''' <summary>Critical temperature, °F (pseudo-critical, mole-averaged, for the blends).</summary>
    Public Function CriticalTemperature(fluid As String) As Double
        Return KtoF(CriticalT(GetFluid(fluid)))
    End Function

    ''' <summary>Critical pressure, psia (mole-averaged for the blends).</summary>
    Public Function CriticalPressure(fluid As String) As Double
        Dim f As RefFluid = GetFluid(fluid)
        Dim pc As Double = 0
        For i As Integer = 0 To f.N - 1
            pc += f.Z(i) * f.Comp(i).Pc
        Next
        Return pc / PsiaToPa
    End Function

    ''' <summary>Triple-point temperature, °F (the highest of the components for the blends).</summary>
    Public Function TriplePointTemperature(fluid As String) As Double
        Dim f As RefFluid = GetFluid(fluid)
        Dim tt As Double = 0
        For i As Integer = 0 To f.N - 1
            tt = System.Math.Max(tt, f.Comp(i).Ttrip)
        Next
        Return KtoF(tt)
    End Function

    ' ---------------------------------------------------------------- transport

    ''' <summary>Liquid viscosity (Pa s, ln μ mole-averaged) and conductivity (W/(m K), mass-averaged).</summary>
    Private Sub LiquidTransport(f As RefFluid, x() As Double, t As Double, ByRef mu As Double, ByRef lam As Double)
        Dim lnMu As Double = 0, mm As Double = MolarMass(f, x)
        lam = 0
        For i As Integer = 0 To f.N - 1
            Dim c As RefComponent = f.Comp(i)
            lnMu += x(i) * (c.MuA + c.MuB / t)
            lam += x(i) * c.M / mm * (c.KlA + c.KlB * t)
        Next
        mu = System.Math.Exp(lnMu)
    End Sub

    ' Chung et al. (1988) dense-fluid viscosity and conductivity, used for the vapour.

    Private ReadOnly ViscA As Double(,) = {
        {6.324, 50.412, -51.68, 1189.0}, {0.001210, -0.001154, -0.006257, 0.03728},
        {5.283, 254.209, -168.48, 3898.0}, {6.623, 38.096, -8.464, 31.42},
        {19.745, 7.63, -14.354, 31.53}, {-1.9, -12.537, 4.985, -18.15},
        {24.275, 3.45, -11.291, 69.35}, {0.7972, 1.117, 0.01235, -4.117},
        {-0.2382, 0.0677, -0.8163, 4.025}, {0.06863, 0.3479, 0.5926, -0.727}}
    Private ReadOnly CondB As Double(,) = {
        {2.4166, 0.74824, -0.91858, 121.72}, {-0.50924, -1.5094, -49.991, 69.983},
        {6.6107, 5.6207, 64.76, 27.039}, {14.543, -8.9139, -5.6379, 74.344},
        {0.79274, 0.82019, -0.69369, 6.3173}, {-5.8634, 12.801, 9.5893, 65.529},
        {91.089, 128.11, -54.217, 523.81}}

    ''' <summary>Viscosity (Pa s) and thermal conductivity (W/(m K)) of a phase of composition x at
    ''' T (K) and molar density rho (mol/cm³), from Chung's dense-fluid method with mole-averaged
    ''' (pseudo-component) parameters; cv0 is the ideal-gas cv, J/(mol K).</summary>
    Private Sub Chung(f As RefFluid, x() As Double, t As Double, rho As Double, cv0 As Double, ByRef mu As Double, ByRef lam As Double)
        Dim tc, vc, w, m, dip As Double
        For i As Integer = 0 To f.N - 1
            Dim c As RefComponent = f.Comp(i)
            tc += x(i) * c.Tc : vc += x(i) * c.Vc : w += x(i) * c.W : m += x(i) * c.M : dip += x(i) * c.Dipole
        Next
        Dim ts As Double = 1.2593 * t / tc
        Dim omega As Double = 1.16145 * ts ^ -0.14874 + 0.52487 * System.Math.Exp(-0.7732 * ts) + 2.16178 * System.Math.Exp(-2.43787 * ts)
        Dim mur As Double = 131.3 * dip / System.Math.Sqrt(vc * tc)
        Dim mur4 As Double = mur ^ 4
        Dim fc As Double = 1 - 0.2756 * w + 0.059035 * mur4
        Dim y As Double = rho * vc / 6.0
        Dim g1 As Double = (1 - 0.5 * y) / (1 - y) ^ 3
        Dim e(9) As Double
        For i As Integer = 0 To 9
            e(i) = ViscA(i, 0) + ViscA(i, 1) * w + ViscA(i, 2) * mur4
        Next
        Dim g2 As Double = (e(0) * ((1 - System.Math.Exp(-e(3) * y)) / y) + e(1) * g1 * System.Math.Exp(e(4) * y) + e(2) * g1) / (e(0) * e(3) + e(1) + e(2))
        Dim etass As Double = e(6) * y * y * g2 * System.Math.Exp(e(7) + e(8) / ts + e(9) / (ts * ts))
        Dim etas As Double = System.Math.Sqrt(ts) / omega * (fc * (1 / g2 + e(5) * y)) + etass
        mu = etas * 36.344 * System.Math.Sqrt(m * tc) / vc ^ (2.0 / 3.0) * 0.0000001
        Dim eta0 As Double = 40.785 * fc * System.Math.Sqrt(m * t) / (vc ^ (2.0 / 3.0) * omega) * 0.0000001
        ' conductivity
        Dim alpha As Double = cv0 / R - 1.5
        Dim beta As Double = 0.7862 - 0.7109 * w + 1.3168 * w * w
        Dim tr As Double = t / tc
        Dim zz As Double = 2.0 + 10.5 * tr * tr
        Dim psi As Double = 1 + alpha * ((0.215 + 0.28288 * alpha - 1.061 * beta + 0.26665 * zz) / (0.6366 + beta * zz + 1.061 * alpha * beta))
        Dim bq(6) As Double
        For i As Integer = 0 To 6
            bq(i) = CondB(i, 0) + CondB(i, 1) * w + CondB(i, 2) * mur4
        Next
        Dim h2 As Double = (bq(0) / y * (1 - System.Math.Exp(-bq(3) * y)) + bq(1) * g1 * System.Math.Exp(bq(4) * y) + bq(2) * g1) / (bq(0) * bq(3) + bq(1) + bq(2))
        Dim mk As Double = m / 1000.0
        Dim qq As Double = 0.003586 * System.Math.Sqrt(tc / mk) / vc ^ (2.0 / 3.0)
        lam = 31.2 * eta0 * psi / mk * (1 / h2 + bq(5) * y) + qq * bq(6) * y * y * System.Math.Sqrt(tr) * h2
    End Sub
End Module
