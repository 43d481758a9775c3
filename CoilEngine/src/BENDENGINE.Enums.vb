''' <summary>
''' Returns property values for a propylene or an ethylene glycol mix, evaluated at the temperature
''' and glycol percentage stored through the two write-only properties. Each property has one fitted
''' cubic per 10% step from 0 to 60 percent. The 0% curves return the polynomial itself; the 10% to
''' 60% curves return e raised to the polynomial. Each public getter picks the two curves that
''' bracket the stored percentage and blends them with LI; viscosity is blended on a base-10 log
''' scale instead. Both properties should be set before any getter is called, because the getters
''' read only the two private fields.
''' </summary>
Public Class GlycolProp

	''' <summary>
	''' Rounded value of Euler's number, used as the base in every "e ^ eqn" return, so results
	''' differ slightly from what Math.Exp would give.
	''' </summary>
	Const e As Double = 2.71828183
	''' <summary>
	''' Temperature fed as x to every curve; it is written only by GlycolTemperature and is 0 until
	''' that setter runs.
	''' </summary>
	Private dblGlyTemp As Double
	''' <summary>
	''' Glycol percentage that selects the curve pair in each getter; it is written only by
	''' PercentGlycol, so an unset instance uses 0 and takes the 0 To 9 branch.
	''' </summary>
	Private intPercentGlycol As Short

	''' <summary>
	''' Coefficient holder for PolyN and evalpn, which read c(0) through c(N); the array is Nothing
	''' until Initialize runs, so indexing it before then throws.
	''' </summary>
	Public Structure Coef
		Public c() As Double
		''' <summary>
		''' ReDim c(10) creates eleven zeroed slots, indices 0 to 10, so polynomials up to order 10
		''' can be stored; the loop sets slots 0 through 9 to zero.
		''' </summary>
		Public Sub Initialize()
			ReDim c(10)
			Dim i As Integer
			For i = 0 To 9
				c(i) = 0
			Next
		End Sub
	End Structure

	''' <summary>
	''' Evaluates c(0) + c(1)*x + ... + c(N)*x^N by keeping a running power of Arg1 in Arg2. For N =
	''' 2, coefficients {1, 2, 3} and x = 2 it gives 1 + 4 + 12 = 17. N = 0 skips the loop and
	''' returns c(0).
	''' </summary>
	Private Function PolyN(ByRef N As Short, ByRef Arg1 As Double, ByRef c As Coef) As Double
		Dim Arg2, Acc As Double
		Dim i As Short
		Arg2 = Arg1
		Acc = c.c(0)
		' Arg2 holds Arg1^i at the start of each pass, so each term costs one multiply and one
		' add; N must not exceed the upper bound of c.c.
		For i = 1 To N
			Acc = Acc + c.c(i) * Arg2
			Arg2 = Arg2 * Arg1
		Next
		PolyN = Acc
	End Function

    ''' <summary>
    ''' Blends a (the curve at the lower multiple of ten) toward b (the next multiple) using only
    ''' the units digit of Percent. For Percent = 25, a = 2 and b = 4: Temp0 = 0.2, count = 5,
    ''' result = 3. At an exact multiple of ten, count is 0 and the result is a. This is why the
    ''' callers pass the curve for the band's own step as a.
    ''' </summary>
    Public Shared Function LI(ByRef Percent As Short, ByRef a As Double, ByRef b As Double) As Double
        '   Function returns linearly interpolated value when given 2
        '   arguments for glycol percentage
        Dim count As Short
        Dim Temp0 As Double
        Dim Temp1 As Double
        ' One tenth of the gap between the two bracketing curves, which is the change per whole
        ' percent inside a band.
        Temp0 = (b - a) / 10
        ' Mod 10 keeps only the position inside the current 10% band, for example 47 becomes 7.
        ' The caller's Select Case must therefore have already chosen the band that matches
        ' Percent.
        count = Percent Mod 10
        LI = (a) + (Temp0 * count)
    End Function

    ''' <summary>
    ''' Base-10 logarithm computed as a natural-log ratio. For x = 0 Math.Log returns negative
    ''' infinity, and for negative x it returns NaN, so a viscosity curve that is not positive
    ''' carries that result through the blend.
    ''' </summary>
    Private Function Log10(ByRef x As Double) As Double
        Log10 = Math.Log(x) / Math.Log(10)
    End Function

    ''' <summary>
    ''' Inverse of Log10: exp(x * ln 10) equals 10^x. The viscosity getters use it to turn a blended
    ''' logarithm back into a value.
    ''' </summary>
    Private Function TenToThe(ByRef x As Double) As Double
        TenToThe = Math.Exp(Math.Log(10) * x)
    End Function

    ''' <summary>
    ''' Horner evaluation of the same polynomial PolyN computes. It starts from the highest
    ''' coefficient c(order) and folds in each lower one. For order = 2, coefficients {1, 2, 3} and
    ''' x = 2 it gives (3*2 + 2)*2 + 1 = 17.
    ''' </summary>
    Private Function evalpn(ByRef order As Short, ByRef x As Double, ByRef c As Coef) As Double
        Dim i As Short
        Dim acc As Double

        ' Seeds the accumulator with the leading coefficient, so order must be a valid index of
        ' c.c. With order = 0 the loop does not run and c(0) is returned.
        acc = c.c(order)
        '   Loop Invariant {y = acc * x^i + p^i}
        For i = order - 1 To 0 Step -1
            acc = acc * x + c.c(i)
        Next i
        Return acc
    End Function

#Region "Poly Eqns for Specific Heat of Propylene At 0.00pc"
    ''' <summary>
    ''' The 0% curve returns the cubic directly, not e to the cubic as the 10% to 60% curves do. Its
    ''' coefficients match EthyelSpecificHeat0, so the two fluids share the same 0% end point.
    ''' </summary>
    Private Function PropylSpecificHeat0(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000005538356 * (x ^ 3)) + (0.000002964009288 * (x ^ 2)) - (0.000433069745444 * (x)) + 1.017928431372730
        Return eqn
    End Function
#End Region

#Region "Poly Eqns for Specific Heat of Propylene At 10.00pc"
    ''' <summary>
    ''' The 10% through 60% curves fit the natural log of the property, so the cubic is
    ''' exponentiated before it is returned.
    ''' </summary>
    Private Function PropylSpecificHeat10(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.0000000000072950 * (x ^ 3)) + (0.0000000000229910 * (x ^ 2)) + (0.0002170267222520 * (x)) - 0.0412461157168030
        Return e ^ eqn
    End Function
#End Region

#Region "Poly Eqns for Specific Heat of Propylene At 20.00pc"
    Private Function PropylSpecificHeat20(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (0.000000000320622 * (x ^ 3)) - (0.000000146360952 * (x ^ 2)) + (0.000321182562542 * (x)) - 0.07312522321211
        Return e ^ eqn
    End Function
#End Region

#Region "Poly Eqns for Specific Heat of Propylene At 30.00pc"
    Private Function PropylSpecificHeat30(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (0.0000000001688600 * (x ^ 3)) - (0.000000143483893 * (x ^ 2)) + (0.000416796060987 * (x)) - 0.1115233569707860
        Return e ^ eqn
    End Function
#End Region

#Region "Poly Eqns for Specific Heat of Propylene At 40.00pc"
    Private Function PropylSpecificHeat40(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (0.0000000001308810 * (x ^ 3)) - (0.000000158556016 * (x ^ 2)) + (0.000515440928169 * (x)) - 0.1568265946130390
        Return e ^ eqn
    End Function
#End Region

#Region "Poly Eqns for Specific Heat of Propylene At 50.00pc"
    Private Function PropylSpecificHeat50(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (0.000000000725510 * (x ^ 3)) - (0.000000392127678 * (x ^ 2)) + (0.000648597365593 * (x)) - 0.2118354784678690
        Return e ^ eqn
    End Function
#End Region

#Region "Poly Eqns for Specific Heat of Propylene At 60.00pc"
    Private Function PropylSpecificHeat60(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.00000000073458500 * (x ^ 3)) - (0.000000074395539 * (x ^ 2)) + (0.000760191256126 * (x)) - 0.2767550175015510
        Return e ^ eqn
    End Function
#End Region

    ''' <summary>
    ''' Returns the propylene specific-heat curve value, interpolated linearly between the two 10%
    ''' curves around intPercentGlycol at dblGlyTemp. Both bracketing curves are evaluated on every
    ''' call, even when the units digit is 0.
    ''' </summary>
    Function GetPropSpecificHeat() As Double
        Dim Temp1, Temp2 As Double
        Select Case intPercentGlycol
            ' Each Case band covers ten whole percents. It passes the lower curve as a and the
            ' upper curve as b, because LI only looks at Percent Mod 10.
            Case 0 To 9
                Temp1 = LI(intPercentGlycol, PropylSpecificHeat0(dblGlyTemp), PropylSpecificHeat10(dblGlyTemp))
            Case 10 To 19
                Temp1 = LI(intPercentGlycol, PropylSpecificHeat10(dblGlyTemp), PropylSpecificHeat20(dblGlyTemp))
            Case 20 To 29
                Temp1 = LI(intPercentGlycol, PropylSpecificHeat20(dblGlyTemp), PropylSpecificHeat30(dblGlyTemp))
            Case 30 To 39
                Temp1 = LI(intPercentGlycol, PropylSpecificHeat30(dblGlyTemp), PropylSpecificHeat40(dblGlyTemp))
            Case 40 To 49
                Temp1 = LI(intPercentGlycol, PropylSpecificHeat40(dblGlyTemp), PropylSpecificHeat50(dblGlyTemp))
            Case 50 To 59
                Temp1 = LI(intPercentGlycol, PropylSpecificHeat50(dblGlyTemp), PropylSpecificHeat60(dblGlyTemp))
            ' 60 needs its own case: 60 Mod 10 is 0, and there is no 70% curve to pair with, so
            ' the 60% curve is returned directly.
            Case 60
                Temp1 = PropylSpecificHeat60(dblGlyTemp)
            ' A percentage below 0 or above 60 matches no curve, so Temp1 keeps its default and
            ' the getter returns 0.
            Case Else
        End Select
        Return Temp1
    End Function

#Region "Poly Eqns for Specific Gravity of Propylene At 0.00pc"
    ''' <summary>
    ''' Plain cubic with a large constant term. At dblGlyTemp = 0 it gives about 62.30, while the
    ''' 10% curve gives e^4.152, about 63.6. A 5% mix at that temperature therefore blends to about
    ''' 62.94. The coefficients match EthyelSpecificGravity0.
    ''' </summary>
    Private Function PropylSpecificGravity0(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (0.000000163828689 * (x ^ 3)) - (0.00012745098039 * (x ^ 2)) + (0.008056372548715 * (x)) + 62.2985913312858
        Return eqn
    End Function
#End Region
#Region "Poly Eqns for Specific Gravity of Propylene At 10.00pc"
    ''' <summary>
    ''' Exponentiated fit like the other 10% to 60% curves; its constant term near 4.15 is a natural
    ''' log, not the value itself.
    ''' </summary>
    Private Function PropylSpecificGravity10(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.00000000029887300 * (x ^ 3)) - (0.000000696601706 * (x ^ 2)) - (0.000084967562378 * (x)) + 4.15235438732460
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Specific Gravity of Propylene At 20.00pc"
    Private Function PropylSpecificGravity20(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.00000000031207500 * (x ^ 3)) - (0.000000704342125 * (x ^ 2)) - (0.00011340628819800 * (x)) + 4.16505906015736
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Specific Gravity of Propylene At 30.00pc"
    Private Function PropylSpecificGravity30(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.00000000017078800 * (x ^ 3)) - (0.00000077175387 * (x ^ 2)) - (0.000133237746921 * (x)) + 4.17581492818696
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Specific Gravity of Propylene At 40.00pc"
    Private Function PropylSpecificGravity40(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.00000000027352500 * (x ^ 3)) - (0.000000738132966 * (x ^ 2)) - (0.00016191294533600 * (x)) + 4.18527092484420
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Specific Gravity of Propylene At 50.00pc"
    Private Function PropylSpecificGravity50(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.00000000041806300 * (x ^ 3)) - (0.00000070487112 * (x ^ 2)) - (0.00018635507251400 * (x)) + 4.19319863818623
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Specific Gravity of Propylene At 60.00pc"
    Private Function PropylSpecificGravity60(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.00000000026697100 * (x ^ 3)) - (0.000000741536669 * (x ^ 2)) - (0.00020760450241800 * (x)) + 4.19990806785988
        Return e ^ eqn
    End Function
#End Region
    ''' <summary>
    ''' Returns the propylene specific-gravity value, using the same band choice and LI blending as
    ''' GetPropSpecificHeat. The result is 0 outside 0 to 60 percent.
    ''' </summary>
    Function GetPropSpecificGravity() As Double
        Dim Temp1, Temp2 As Double
        Select Case intPercentGlycol
            Case 0 To 9
                Temp1 = LI(intPercentGlycol, PropylSpecificGravity0(dblGlyTemp), PropylSpecificGravity10(dblGlyTemp))
            Case 10 To 19
                Temp1 = LI(intPercentGlycol, PropylSpecificGravity10(dblGlyTemp), PropylSpecificGravity20(dblGlyTemp))
            Case 20 To 29
                Temp1 = LI(intPercentGlycol, PropylSpecificGravity20(dblGlyTemp), PropylSpecificGravity30(dblGlyTemp))
            Case 30 To 39
                Temp1 = LI(intPercentGlycol, PropylSpecificGravity30(dblGlyTemp), PropylSpecificGravity40(dblGlyTemp))
            Case 40 To 49
                Temp1 = LI(intPercentGlycol, PropylSpecificGravity40(dblGlyTemp), PropylSpecificGravity50(dblGlyTemp))
            Case 50 To 59
                Temp1 = LI(intPercentGlycol, PropylSpecificGravity50(dblGlyTemp), PropylSpecificGravity60(dblGlyTemp))
            Case 60
                Temp1 = PropylSpecificGravity60(dblGlyTemp)
            Case Else
        End Select
        Return Temp1
    End Function

#Region "Poly Eqns for Thermal Conductivity of Propylene At 0.00pc"
    ''' <summary>
    ''' Plain cubic for the 0% end, with the same coefficients as EthyelThermalConductivity0; the
    ''' 10% to 60% curves that follow are exponentiated.
    ''' </summary>
    Private Function PropylThermalConductivity0(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000000640695 * (x ^ 3)) - (0.000001512125903 * (x ^ 2)) + (0.000782264791880 * (x)) + 0.300174974200283
        Return eqn
    End Function
#End Region
#Region "Poly Eqns for Thermal Conductivity of Propylene At 10.00pc"
    Private Function PropylThermalConductivity10(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (0.000000000736121 * (x ^ 3)) - (0.00000477894764 * (x ^ 2)) + (0.00210107816812 * (x)) - 1.28719541521413
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Thermal Conductivity of Propylene At 20.00pc"
    Private Function PropylThermalConductivity20(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (0.000000006019906 * (x ^ 3)) - (0.000006435298291 * (x ^ 2)) + (0.002191695713015 * (x)) - 1.3966974519503100
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Thermal Conductivity of Propylene At 30.00pc"
    Private Function PropylThermalConductivity30(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (0.000000001927427 * (x ^ 3)) - (0.000004634460364 * (x ^ 2)) + (0.001895963788348 * (x)) - 1.4968207035223300
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Thermal Conductivity of Propylene At 40.00pc"
    Private Function PropylThermalConductivity40(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000000500368 * (x ^ 3)) - (0.000003733860924 * (x ^ 2)) + (0.001713666459866 * (x)) - 1.6033836451805900
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Thermal Conductivity of Propylene At 50.00pc"
    Private Function PropylThermalConductivity50(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (0.000000000194451 * (x ^ 3)) - (0.000003441409668 * (x ^ 2)) + (0.001523379942772 * (x)) - 1.7115136002240600
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Thermal Conductivity of Propylene At 60.00pc"
    Private Function PropylThermalConductivity60(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (0.000000000423943 * (x ^ 3)) - (0.000002998791591 * (x ^ 2)) + (0.001292385861284 * (x)) - 1.8203633751649900
        Return e ^ eqn
    End Function
#End Region
    ''' <summary>
    ''' Returns the propylene thermal-conductivity value, blending the bracketing 10% curves
    ''' linearly through LI. Exactly 60 uses the 60% curve alone, and values outside 0 to 60 return
    ''' 0.
    ''' </summary>
    Function GetPropThermalConductivity() As Double
        Dim Temp1, Temp2 As Double
        Select Case intPercentGlycol
            Case 0 To 9
                Temp1 = LI(intPercentGlycol, PropylThermalConductivity0(dblGlyTemp), PropylThermalConductivity10(dblGlyTemp))
            Case 10 To 19
                Temp1 = LI(intPercentGlycol, PropylThermalConductivity10(dblGlyTemp), PropylThermalConductivity20(dblGlyTemp))
            Case 20 To 29
                Temp1 = LI(intPercentGlycol, PropylThermalConductivity20(dblGlyTemp), PropylThermalConductivity30(dblGlyTemp))
            Case 30 To 39
                Temp1 = LI(intPercentGlycol, PropylThermalConductivity30(dblGlyTemp), PropylThermalConductivity40(dblGlyTemp))
            Case 40 To 49
                Temp1 = LI(intPercentGlycol, PropylThermalConductivity40(dblGlyTemp), PropylThermalConductivity50(dblGlyTemp))
            Case 50 To 59
                Temp1 = LI(intPercentGlycol, PropylThermalConductivity50(dblGlyTemp), PropylThermalConductivity60(dblGlyTemp))
            Case 60
                Temp1 = PropylThermalConductivity60(dblGlyTemp)
            Case Else
        End Select
        Return Temp1
    End Function
#Region "Poly Eqns for Viscosity of Propylene At 0.00pc"
    ''' <summary>
    ''' Plain cubic for the 0% end; its coefficients match EthyelViscosity0. The getter takes the
    ''' log10 of its result, so it must stay positive over the temperatures used.
    ''' </summary>
    Private Function PropylViscosity0(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000001011136911 * (x ^ 3)) + (0.000499763931889 * (x ^ 2)) - (0.088443997248028 * (x)) + 6.48311248710040
        Return eqn
    End Function
#End Region

#Region "Poly Eqns for Viscosity of Propylene At 10.00pc"
    Private Function PropylViscosity10(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000166841751 * (x ^ 3)) + (0.0000934082681860 * (x ^ 2)) - (0.025345504677957 * (x)) + 2.57836454912529
        Return e ^ eqn
    End Function
#End Region

#Region "Poly Eqns for Viscosity of Propylene At 20.00pc"
    Private Function PropylViscosity20(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000150296705 * (x ^ 3)) + (0.00009377186989500 * (x ^ 2)) - (0.02758960112334300 * (x)) + 3.07491864259536
        Return e ^ eqn
    End Function
#End Region

#Region "Poly Eqns for Viscosity of Propylene At 30.00pc"
    Private Function PropylViscosity30(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000168533961 * (x ^ 3)) + (0.000113859878875 * (x ^ 2)) - (0.033378960695627 * (x)) + 3.79882258914432
        Return e ^ eqn
    End Function
#End Region

#Region "Poly Eqns for Viscosity of Propylene At 40.00pc"
    Private Function PropylViscosity40(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000267753596 * (x ^ 3)) + (0.000160772312268 * (x ^ 2)) - (0.041700683955201 * (x)) + 4.58087562215132
        Return e ^ eqn
    End Function
#End Region

#Region "Poly Eqns for Viscosity of Propylene At 50.00pc"
    Private Function PropylViscosity50(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000252185404 * (x ^ 3)) + (0.000154123593518 * (x ^ 2)) - (0.041961762190496 * (x)) + 4.990584259805240
        Return e ^ eqn
    End Function
#End Region

#Region "Poly Eqns for Viscosity of Propylene At 60.00pc"
    Private Function PropylViscosity60(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000216372042 * (x ^ 3)) + (0.000150841578021 * (x ^ 2)) - (0.045051866134363 * (x)) + 5.62451664085382
        Return e ^ eqn
    End Function
#End Region

    ''' <summary>
    ''' Unlike the other getters, this one blends the base-10 logarithms of the two bracketing
    ''' curves and then raises 10 to the blend, which gives a geometric rather than arithmetic
    ''' interpolation. The result is assigned through the function name in each case.
    ''' </summary>
    Function GetPropViscosity() As Double
        Dim Temp1, Temp2, Temp3, Temp4 As Double
        Select Case intPercentGlycol
            Case 0 To 9
                ' Temp4 is reused for each raw curve value; only its logarithm is kept, in Temp2
                ' or Temp3.
                Temp4 = PropylViscosity0(dblGlyTemp)
                Temp2 = Log10(Temp4)
                Temp4 = PropylViscosity10(dblGlyTemp)
                Temp3 = Log10(Temp4)
                ' Example at dblGlyTemp = 0 and 5%: the curves give about 6.483 and 13.17, with
                ' logs 0.812 and 1.120. LI gives 0.966, and 10^0.966 is about 9.24, the geometric
                ' mean, where a linear blend would give 9.83.
                Temp1 = LI(intPercentGlycol, Temp2, Temp3)
                GetPropViscosity = TenToThe(Temp1)
            Case 10 To 19
                ' Temp2 and Temp3 swap roles from one band to the next, but each LI call still
                ' receives the lower-percentage log first and the higher one second.
                Temp4 = PropylViscosity10(dblGlyTemp)
                Temp3 = Log10(Temp4)
                Temp4 = PropylViscosity20(dblGlyTemp)
                Temp2 = Log10(Temp4)
                Temp1 = LI(intPercentGlycol, Temp3, Temp2)
                GetPropViscosity = TenToThe(Temp1)
            Case 20 To 29
                Temp4 = PropylViscosity20(dblGlyTemp)
                Temp2 = Log10(Temp4)
                Temp4 = PropylViscosity30(dblGlyTemp)
                Temp3 = Log10(Temp4)
                Temp1 = LI(intPercentGlycol, Temp2, Temp3)
                GetPropViscosity = TenToThe(Temp1)
            Case 30 To 39
                Temp4 = PropylViscosity30(dblGlyTemp)
                Temp3 = Log10(Temp4)
                Temp4 = PropylViscosity40(dblGlyTemp)
                Temp2 = Log10(Temp4)
                Temp1 = LI(intPercentGlycol, Temp3, Temp2)
                GetPropViscosity = TenToThe(Temp1)
            Case 40 To 49
                Temp4 = PropylViscosity40(dblGlyTemp)
                Temp2 = Log10(Temp4)
                Temp4 = PropylViscosity50(dblGlyTemp)
                Temp3 = Log10(Temp4)
                Temp1 = LI(intPercentGlycol, Temp2, Temp3)
                GetPropViscosity = TenToThe(Temp1)
            Case 50 To 59
                Temp4 = PropylViscosity50(dblGlyTemp)
                Temp3 = Log10(Temp4)
                Temp4 = PropylViscosity60(dblGlyTemp)
                Temp2 = Log10(Temp4)
                Temp1 = LI(intPercentGlycol, Temp3, Temp2)
                GetPropViscosity = TenToThe(Temp1)
            Case 60
                ' At exactly 60 the 60% curve is returned without the log round trip, since there
                ' is nothing to blend with.
                GetPropViscosity = PropylViscosity60(dblGlyTemp)
            ' No assignment happens here, so percentages outside 0 to 60 leave the function result
            ' at its default of 0.
            Case Else
        End Select
    End Function

#Region "Poly Eqns for Specific Heat of Ethyelene At 0.00pc"
    ''' <summary>
    ''' Same coefficients as PropylSpecificHeat0, so propylene and ethylene results meet at 0
    ''' percent and diverge only through their 10% to 60% curves.
    ''' </summary>
    Private Function EthyelSpecificHeat0(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000005538356 * (x ^ 3)) + (0.000002964009288 * (x ^ 2)) - (0.000433069745444 * (x)) + 1.01792843137273
        Return eqn
    End Function
#End Region
#Region " Poly Eqns for Specific Heat of Ethyelene At 10.00pc"
    ''' <summary>
    ''' Ethylene 10% specific-heat fit in log form; it is exponentiated like its propylene
    ''' counterpart.
    ''' </summary>
    Private Function EthyelSpecificHeat10(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (0.000000000321132 * (x ^ 3)) - (0.000000142599938 * (x ^ 2)) + (0.000261975327072 * (x)) - 0.069372270812876
        Return e ^ eqn
    End Function
#End Region
#Region " Poly Eqns for Specific Heat of Ethyelene At 20.00pc"
    Private Function EthyelSpecificHeat20(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000001196849 * (x ^ 3)) + (0.000000305382610 * (x ^ 2)) + (0.000315614736734 * (x)) - 0.115134119284480
        Return e ^ eqn
    End Function
#End Region
#Region " Poly Eqns for Specific Heat of Ethyelene At 30.00pc"
    Private Function EthyelSpecificHeat30(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (0.000000000242781 * (x ^ 3)) - (0.000000199058023 * (x ^ 2)) + (0.000458506631792 * (x)) - 0.168122160548462
        Return e ^ eqn
    End Function
#End Region
#Region " Poly Eqns for Specific Heat of Ethyelene At 40.00pc"
    Private Function EthyelSpecificHeat40(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000000250350 * (x ^ 3)) - (0.000000049398309 * (x ^ 2)) + (0.000547017684988 * (x)) - 0.224574288445037
        Return e ^ eqn
    End Function
#End Region
#Region " Poly Eqns for Specific Heat of Ethyelene At 50.00pc"
    Private Function EthyelSpecificHeat50(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (0.000000000761772 * (x ^ 3)) - (0.000000426192566 * (x ^ 2)) + (0.000700250894263 * (x)) - 0.289106095716479
        Return e ^ eqn
    End Function
#End Region
#Region " Poly Eqns for Specific Heat of Ethyelene At 60.00pc"
    Private Function EthyelSpecificHeat60(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000000306647 * (x ^ 3)) - (0.000000219414038 * (x ^ 2)) + (0.000822728034636 * (x)) - 0.359990822035382
        Return e ^ eqn
    End Function
#End Region
    ''' <summary>
    ''' Returns the ethylene specific-heat value using the same band selection and LI blend as the
    ''' propylene getter. Exactly 60 returns the 60% curve, and values outside 0 to 60 return 0.
    ''' </summary>
    Function GetEthSpecificHeat() As Double
        Dim Temp1, Temp2 As Double
        Select Case intPercentGlycol
            Case 0 To 9
                Temp1 = LI(intPercentGlycol, EthyelSpecificHeat0(dblGlyTemp), EthyelSpecificHeat10(dblGlyTemp))
            Case 10 To 19
                Temp1 = LI(intPercentGlycol, EthyelSpecificHeat10(dblGlyTemp), EthyelSpecificHeat20(dblGlyTemp))
            Case 20 To 29
                Temp1 = LI(intPercentGlycol, EthyelSpecificHeat20(dblGlyTemp), EthyelSpecificHeat30(dblGlyTemp))
            Case 30 To 39
                Temp1 = LI(intPercentGlycol, EthyelSpecificHeat30(dblGlyTemp), EthyelSpecificHeat40(dblGlyTemp))
            Case 40 To 49
                Temp1 = LI(intPercentGlycol, EthyelSpecificHeat40(dblGlyTemp), EthyelSpecificHeat50(dblGlyTemp))
            Case 50 To 59
                Temp1 = LI(intPercentGlycol, EthyelSpecificHeat50(dblGlyTemp), EthyelSpecificHeat60(dblGlyTemp))
            Case 60
                Temp1 = EthyelSpecificHeat60(dblGlyTemp)
            Case Else
        End Select
        Return Temp1
    End Function
#Region " Poly Eqns for Specific Gravity of Ethyelene At 0.00pc"
    ''' <summary>
    ''' Same coefficients as PropylSpecificGravity0; this is the plain, non-exponentiated end point
    ''' of the ethylene gravity curves.
    ''' </summary>
    Private Function EthyelSpecificGravity0(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (0.000000163828689 * (x ^ 3)) - (0.00012745098039 * (x ^ 2)) + (0.008056372548715 * (x)) + 62.2985913312858
        Return eqn
    End Function
#End Region
#Region " Poly Eqns for Specific Gravity of Ethyelene At 10.00pc"
    Private Function EthyelSpecificGravity10(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000000293607 * (x ^ 3)) - (0.000000671674125 * (x ^ 2)) - (0.000079875970378 * (x)) + 4.15704627993561
        Return e ^ eqn
    End Function
#End Region
#Region " Poly Eqns for Specific Gravity of Ethyelene At 20.00pc"
    Private Function EthyelSpecificGravity20(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000000342777 * (x ^ 3)) - (0.000000660273041 * (x ^ 2)) - (0.000092132474183 * (x)) + 4.17388836452332
        Return e ^ eqn
    End Function
#End Region
#Region " Poly Eqns for Specific Gravity of Ethyelene At 30.00pc"
    Private Function EthyelSpecificGravity30(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000000235578 * (x ^ 3)) - (0.000000682152747 * (x ^ 2)) - (0.000103769694142 * (x)) + 4.18972501016199
        Return e ^ eqn
    End Function
#End Region
#Region " Poly Eqns for Specific Gravity of Ethyelene At 40.00pc"
    Private Function EthyelSpecificGravity40(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000000183312 * (x ^ 3)) - (0.000000690261004 * (x ^ 2)) - (0.000116012243002 * (x)) + 4.20427993014397
        Return e ^ eqn
    End Function
#End Region
#Region " Poly Eqns for Specific Gravity of Ethyelene At 50.00pc"
    Private Function EthyelSpecificGravity50(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000000279764 * (x ^ 3)) - (0.000000662509194 * (x ^ 2)) - (0.000130900258912 * (x)) + 4.21798768227467
        Return e ^ eqn
    End Function
#End Region
#Region " Poly Eqns for Specific Gravity of Ethyelene At 60.00pc"
    Private Function EthyelSpecificGravity60(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000000263972 * (x ^ 3)) - (0.000000664168685 * (x ^ 2)) - (0.00014441484053 * (x)) + 4.230883647697
        Return e ^ eqn
    End Function
#End Region
    ''' <summary>
    ''' Returns the ethylene specific-gravity value. It blends the bracketing curves linearly with
    ''' LI, handles 60 separately because 60 Mod 10 is 0, and returns 0 outside 0 to 60.
    ''' </summary>
    Function GetEthSpecificGravity() As Double
        Dim Temp1, Temp2 As Double
        Select Case intPercentGlycol
            Case 0 To 9
                Temp1 = LI(intPercentGlycol, EthyelSpecificGravity0(dblGlyTemp), EthyelSpecificGravity10(dblGlyTemp))
            Case 10 To 19
                Temp1 = LI(intPercentGlycol, EthyelSpecificGravity10(dblGlyTemp), EthyelSpecificGravity20(dblGlyTemp))
            Case 20 To 29
                Temp1 = LI(intPercentGlycol, EthyelSpecificGravity20(dblGlyTemp), EthyelSpecificGravity30(dblGlyTemp))
            Case 30 To 39
                Temp1 = LI(intPercentGlycol, EthyelSpecificGravity30(dblGlyTemp), EthyelSpecificGravity40(dblGlyTemp))
            Case 40 To 49
                Temp1 = LI(intPercentGlycol, EthyelSpecificGravity40(dblGlyTemp), EthyelSpecificGravity50(dblGlyTemp))
            Case 50 To 59
                Temp1 = LI(intPercentGlycol, EthyelSpecificGravity50(dblGlyTemp), EthyelSpecificGravity60(dblGlyTemp))
            Case 60
                Temp1 = EthyelSpecificGravity60(dblGlyTemp)
            Case Else
        End Select
        Return Temp1
    End Function
#Region "Poly Eqns for Thermal Conductivity of Ethyelene At 0.00pc"
    ''' <summary>
    ''' Same coefficients as PropylThermalConductivity0; plain cubic at the 0% end.
    ''' </summary>
    Private Function EthyelThermalConductivity0(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000000640695 * (x ^ 3)) - (0.000001512125903 * (x ^ 2)) + (0.000782264791880 * (x)) + 0.300174974200283
        Return eqn
    End Function
#End Region
#Region "Poly Eqns for Thermal Conductivity of Ethyelene At 10.00pc"
    Private Function EthyelThermalConductivity10(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (0.000000003177450 * (x ^ 3)) - (0.000005701634790 * (x ^ 2)) + (0.002202743850821 * (x)) - 1.28420285164602
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Thermal Conductivity of Ethyelene At 20.00pc"
    Private Function EthyelThermalConductivity20(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (0.000000005774868 * (x ^ 3)) - (0.000006196187264 * (x ^ 2)) + (0.002126256235152 * (x)) - 1.37517896054792
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Thermal Conductivity of Ethyelene At 30.00pc"
    Private Function EthyelThermalConductivity30(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (0.000000004106177 * (x ^ 3)) - (0.000005175142172 * (x ^ 2)) + (0.001888015879887 * (x)) - 1.46264520378155
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Thermal Conductivity of Ethyelene At 40.00pc"
    Private Function EthyelThermalConductivity40(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000001072856 * (x ^ 3)) - (0.000003117700056 * (x ^ 2)) + (0.001565955038165 * (x)) - 1.54796236993202
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Thermal Conductivity of Ethyelene At 50.00pc"
    Private Function EthyelThermalConductivity50(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000001394259 * (x ^ 3)) - (0.000002709950001 * (x ^ 2)) + (0.0013953245976350 * (x)) - 1.63459104770563
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Thermal Conductivity of Ethyelene At 60.00pc"
    Private Function EthyelThermalConductivity60(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (0.000000000601664 * (x ^ 3)) - (0.000002759376069 * (x ^ 2)) + (0.00120621051885 * (x)) - 1.71541121277203
        Return e ^ eqn
    End Function
#End Region
    ''' <summary>
    ''' Returns the ethylene thermal-conductivity value with the same linear banded blend as the
    ''' other getters. The result is 0 when the percentage is outside 0 to 60.
    ''' </summary>
    Function GetEthThermalConductivity() As Double
        Dim Temp1, Temp2 As Double
        Select Case intPercentGlycol
            Case 0 To 9
                Temp1 = LI(intPercentGlycol, EthyelThermalConductivity0(dblGlyTemp), EthyelThermalConductivity10(dblGlyTemp))
            Case 10 To 19
                Temp1 = LI(intPercentGlycol, EthyelThermalConductivity10(dblGlyTemp), EthyelThermalConductivity20(dblGlyTemp))
            Case 20 To 29
                Temp1 = LI(intPercentGlycol, EthyelThermalConductivity20(dblGlyTemp), EthyelThermalConductivity30(dblGlyTemp))
            Case 30 To 39
                Temp1 = LI(intPercentGlycol, EthyelThermalConductivity30(dblGlyTemp), EthyelThermalConductivity40(dblGlyTemp))
            Case 40 To 49
                Temp1 = LI(intPercentGlycol, EthyelThermalConductivity40(dblGlyTemp), EthyelThermalConductivity50(dblGlyTemp))
            Case 50 To 59
                Temp1 = LI(intPercentGlycol, EthyelThermalConductivity50(dblGlyTemp), EthyelThermalConductivity60(dblGlyTemp))
            Case 60
                Temp1 = EthyelThermalConductivity60(dblGlyTemp)
            Case Else
        End Select
        Return Temp1
    End Function


#Region "Poly Eqns for Viscosity of Ethyelene At 0.00pc"
    ''' <summary>
    ''' Same coefficients as PropylViscosity0; the getter takes its log10, so a non-positive value
    ''' would pass negative infinity or NaN into the blend.
    ''' </summary>
    Private Function EthyelViscosity0(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000001011136911 * (x ^ 3)) + (0.000499763931889 * (x ^ 2)) - (0.088443997248028 * (x)) + 6.48311248710040
        Return eqn
    End Function
#End Region
#Region "Poly Eqns for Viscosity of Ethyelene At 10.00pc"
    Private Function EthyelViscosity10(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000111043339 * (x ^ 3)) + (0.000070302673324 * (x ^ 2)) - (0.021263982765459 * (x)) + 2.23018944542218
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Viscosity of Ethyelene At 20.00pc"
    Private Function EthyelViscosity20(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000149817973 * (x ^ 3)) + (0.00008741668453300 * (x ^ 2)) - (0.024304162008274 * (x)) + 2.68511636307184
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Viscosity of Ethyelene At 30.00pc"
    Private Function EthyelViscosity30(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000139399466 * (x ^ 3)) + (0.00008459769044800 * (x ^ 2)) - (0.025245313029520 * (x)) + 3.03879643384060
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Viscosity of Ethyelene At 40.00pc"
    Private Function EthyelViscosity40(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000216727248 * (x ^ 3)) + (0.000112945598444 * (x ^ 2)) - (0.028985073440837 * (x)) + 3.4805193174091300
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Viscosity of Ethyelene At 50.00pc"
    Private Function EthyelViscosity50(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.00000019274168 * (x ^ 3)) + (0.000105900436021 * (x ^ 2)) - (0.0294917628115 * (x)) + 3.82767618286971
        Return e ^ eqn
    End Function
#End Region
#Region "Poly Eqns for Viscosity of Ethyelene At 60.00pc"
    Private Function EthyelViscosity60(ByRef x As Double) As Double
        Dim eqn As Double
        eqn = (-0.000000151678282 * (x ^ 3)) + (0.00009718569946400 * (x ^ 2)) - (0.0311306046624360 * (x)) + 4.27955152125748
        Return e ^ eqn
    End Function
#End Region
    ''' <summary>
    ''' Ethylene counterpart of GetPropViscosity: it interpolates the logarithms of the two
    ''' bracketing curves and converts back with TenToThe, so the step between 10% curves is
    ''' geometric.
    ''' </summary>
    Function GetEthViscosity() As Double
        Dim Temp1, Temp2, Temp3, Temp4 As Double
        Select Case intPercentGlycol
            Case 0 To 9
                Temp4 = EthyelViscosity0(dblGlyTemp)
                Temp2 = Log10(Temp4)
                Temp4 = EthyelViscosity10(dblGlyTemp)
                Temp3 = Log10(Temp4)
                Temp1 = LI(intPercentGlycol, Temp2, Temp3)
                GetEthViscosity = TenToThe(Temp1)
            Case 10 To 19
                ' As in the propylene getter, Temp3 holds the lower curve's log in this band and
                ' Temp2 the upper one. The argument order to LI still stays lower first.
                Temp4 = EthyelViscosity10(dblGlyTemp)
                Temp3 = Log10(Temp4)
                Temp4 = EthyelViscosity20(dblGlyTemp)
                Temp2 = Log10(Temp4)
                Temp1 = LI(intPercentGlycol, Temp3, Temp2)
                GetEthViscosity = TenToThe(Temp1)
            Case 20 To 29
                Temp4 = EthyelViscosity20(dblGlyTemp)
                Temp2 = Log10(Temp4)
                Temp4 = EthyelViscosity30(dblGlyTemp)
                Temp3 = Log10(Temp4)
                Temp1 = LI(intPercentGlycol, Temp2, Temp3)
                GetEthViscosity = TenToThe(Temp1)
            Case 30 To 39
                Temp4 = EthyelViscosity30(dblGlyTemp)
                Temp3 = Log10(Temp4)
                Temp4 = EthyelViscosity40(dblGlyTemp)
                Temp2 = Log10(Temp4)
                Temp1 = LI(intPercentGlycol, Temp3, Temp2)
                GetEthViscosity = TenToThe(Temp1)
            Case 40 To 49
                Temp4 = EthyelViscosity40(dblGlyTemp)
                Temp2 = Log10(Temp4)
                Temp4 = EthyelViscosity50(dblGlyTemp)
                Temp3 = Log10(Temp4)
                Temp1 = LI(intPercentGlycol, Temp2, Temp3)
                GetEthViscosity = TenToThe(Temp1)
            Case 50 To 59
                Temp4 = EthyelViscosity50(dblGlyTemp)
                Temp3 = Log10(Temp4)
                Temp4 = EthyelViscosity60(dblGlyTemp)
                Temp2 = Log10(Temp4)
                Temp1 = LI(intPercentGlycol, Temp3, Temp2)
                GetEthViscosity = TenToThe(Temp1)
            Case 60
                ' Exactly 60 returns the 60% curve unchanged, skipping Log10 and TenToThe.
                GetEthViscosity = EthyelViscosity60(dblGlyTemp)
            ' Any percentage outside 0 to 60 falls through without assigning the result, so the
            ' function returns 0.
            Case Else
        End Select
    End Function


    ''' <summary>
    ''' Stores the temperature every curve is evaluated at; nothing is recalculated here, because
    ''' each getter reads the field when it is called.
    ''' </summary>
    WriteOnly Property GlycolTemperature() As Double
        Set(ByVal Value As Double)
            dblGlyTemp = Value
        End Set
    End Property
    ''' <summary>
    ''' Stores the glycol percentage that every getter's Select Case uses. Values 0 to 60 select a
    ''' curve pair or the 60% curve, and anything else makes the getters return 0.
    ''' </summary>
    WriteOnly Property PercentGlycol() As Short
        Set(ByVal Value As Short)
            intPercentGlycol = Value
        End Set
    End Property

End Class
