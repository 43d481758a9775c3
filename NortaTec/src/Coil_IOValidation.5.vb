' Validates the numeric coil inputs typed on the main form and clamps out-of-range values, then
' tells the user once and sends focus back to the offending box. Each Check function reads its box
' with Val, resets and possibly sets the shared validation flag, records a field name, and passes
' that name through SetFocusToCoilControl to find the box to focus. The module-level message and
' limit variables are scratch space that every check overwrites. Some checks also write results
' into Coil_Global.ACD, so calling them has side effects beyond the returned value. Option Strict
' Off is what lets DisplayErrorMessage omit a return type and lets GetReturnConnectionSize pass an
' Object to Str.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
''' <summary>
''' Each check reads a MainFrm box, adjusts it to the rules, sets bolValidationError, warns once and
''' focuses the field once the caller's Leave has written the value back (from the message loop).
''' Callers use the returned value and the flag.
''' </summary>
Module Coil_IOValidation
	
    ''' <summary>
    ''' Title and body of the pending warning. When one check hits two problems, the later
    ''' assignment replaces the earlier text, so only the last message is shown.
    ''' </summary>
    Private strMsgTitle As String
    Private strMsgtxt As String
    Private strMinMax As String
    ''' <summary>
    ''' Limits for the current check, set again by each check before it compares and before
    ''' strMinMax is built from them.
    ''' </summary>
    Private minVal As Single
    Private maxVal As Single
    ''' <summary>
    ''' Holds the dialog result, which is stored only by CheckEWT; with only an OK button, that
    ''' result is always OK.
    ''' </summary>
    Private intMsgRtn As Short
    ''' <summary>
    ''' Holds the box to refocus only long enough to build the BeginInvoke delegate.
    ''' </summary>
    Private CoilControl As Control

	'************************************************************
	' FUNCTIONS FOR VALIDATING INPUT OF ALL CONTROLS ON MAIN FORM
	'************************************************************
    Public Function CheckEWT() As Single
        ' The flag is cleared before any test, so after the call it reflects only this check.
        Coil_Global.bolValidationError = False
        CheckEWT = Val(MainFrm.txEWT.Text)
        Dim LocEDB As Single = Val(MainFrm.txEDB.Text)

        ' CHECK TO SEE IF THIS IS A CHILLED WATER COIL AND ENSURE EWT IS < EDB
        ' Otherwise make sure EWT is greater than EDB
        Select Case Coil_Global.strCoilType
            Case "CW"
                ' The rule depends on the coil type: chilled water must enter colder than the air,
                ' and every other type must enter warmer. For example, CW with EDB 80 and EWT 85
                ' returns 79.5.
                If CheckEWT >= LocEDB Then
                    strMsgTitle = "EWT WARNING"
                    strMsgtxt = "EWT must be less than EDB." + vbCr + "EWT has been automatically adjusted."
                    ' Inside this branch the If condition already holds, so the result is always
                    ' EDB minus 0.5.
                    CheckEWT = If(CheckEWT >= LocEDB, LocEDB - 0.5, LocEDB)
                    Coil_Global.bolValidationError = True
                End If
            Case Else
                If CheckEWT <= LocEDB Then
                    strMsgTitle = "EWT WARNING"
                    strMsgtxt = "EWT must be greater than EDB." + vbCr + "EWT has been automatically adjusted."
                    ' Same as the CW case mirrored. For example, HW with EDB 70 and EWT 60 returns
                    ' 70.5.
                    CheckEWT = If(CheckEWT <= LocEDB, LocEDB + 0.5, LocEDB)
                    Coil_Global.bolValidationError = True
                End If
        End Select

        ' NOW CHECK LIMITS ON EWT AND ADJUST IF NEEDED BASED ON PROGRAM RESTRICTIONS
        Select Case Coil_Global.strCoilType
            Case "CW"
                ' Fluid text is uppercased, so "water" and "Water" both pick the plain-water
                ' range. Any other fluid, such as a glycol mix, gets the wider lower bound of 0.
                Select Case UCase((MainFrm.cbFluid.Text))
                    Case "WATER"
                        minVal = 32
                        maxVal = 90
                    Case Else
                        minVal = 0
                        maxVal = 90
                End Select
            Case "HW", "BC"
                Select Case UCase((MainFrm.cbFluid.Text))
                    Case "WATER"
                        minVal = 40
                        maxVal = 250
                    Case Else
                        minVal = 0
                        maxVal = 200
                End Select
        End Select

        ' Str puts a leading space before non-negative numbers; Trim removes it, so the text reads
        ' "32 to 90".
        strMinMax = VB.Trim(Str(minVal)) + " to " + VB.Trim(Str(maxVal))
        ' The limit clamp runs after the EDB adjustment, so its result wins when the two disagree.
        ' Out-of-range values pass through unchanged when bolProgramLimits is off.
        If CheckEWT < minVal Then
            If Coil_Global.bolProgramLimits Then
                Coil_Global.bolValidationError = True
                CheckEWT = minVal
                strMsgTitle = "EWT WARNING"
                strMsgtxt = "Entering Water Temperature (EWT) is outside of program limitations of " + strMinMax + "." + vbCr + "EWT has been automatically adjusted."
            End If
        ElseIf CheckEWT > maxVal Then
            If Coil_Global.bolProgramLimits Then
                Coil_Global.bolValidationError = True
                CheckEWT = maxVal
                strMsgTitle = "EWT WARNING"
                strMsgtxt = "Entering Water Temperature (EWT) is outside of program limitations of " + strMinMax + "." + vbCr + "EWT has been automatically adjusted."
            End If
        End If

        If Coil_Global.bolValidationError Then
            Coil_Global.strFocusFieldName = "EWT"
            ' The message box is modal, so focus is queued only after the user dismisses it.
            intMsgRtn = DisplayErrorMessage(strMsgtxt, strMsgTitle)
            CoilControl = SetFocusToCoilControl()
            ' The delegate binds to the control instance when it is created, so clearing
            ' CoilControl on the next line does not affect the queued Focus call.
            MainFrm.BeginInvoke(New MethodInvoker(AddressOf CoilControl.Focus))
            CoilControl = Nothing
        End If
    End Function

    Public Function CheckLWT() As Single
        ' This single box holds either a leaving water temperature or a flow in GPM, depending on
        ' whether OptLWT is checked.
        CheckLWT = Val(MainFrm.txEnteringLWTGPM.Text)
        Coil_Global.bolValidationError = False
        Dim LocEWT As Single
        LocEWT = Val(MainFrm.txEWT.Text)

        ' CHECK TO SEE IF THIS IS A CHILLED WATER COIL AND ENSURE LWT IS > EWT
        ' ELSE CHECK IF THIS IS A HOTWATER COIL AND ENSURE LWT IS < EWT
        Select Case Coil_Global.strCoilType
            Case "CW"
                If (MainFrm.OptLWT.Checked) Then
                    ' An empty or zero LWT gets a default of EWT+10. That value is then above EWT
                    ' and falls into Case Else, so EWT 45 yields LWT 55 and ACD.DT 10 with no
                    ' warning.
                    If (CheckLWT <= 0) Then CheckLWT = LocEWT + 10

                    Select Case CheckLWT
                        Case Is <= LocEWT
                            strMsgtxt = "LWT must be higher than EWT!" + vbCr + "LWT has been automatically adjusted."
                            strMsgTitle = "EWT / LWT CONFLICT"
                            ' An adjusted value skips the Case Else branch, so ACD.TGPM and ACD.DT
                            ' are not updated on this call.
                            CheckLWT = If(CheckLWT <= LocEWT, LocEWT + 0.5, LocEWT)
                            Coil_Global.bolValidationError = True
                        Case Else
                            Coil_Global.ACD.TGPM = 0
                            ' Exactly one of TGPM and DT is nonzero in ACD: DT is set here when
                            ' the user gives LWT, and TGPM is set when the user gives flow.
                            Coil_Global.ACD.DT = Math.Abs(CheckLWT - LocEWT) ' Delta T is always positive
                    End Select
                Else
                    ' A flow of zero or less leaves ACD untouched and returns the value as typed,
                    ' without a warning.
                    If (CheckLWT > 0) Then
                        Coil_Global.ACD.TGPM = CheckLWT
                        Coil_Global.ACD.DT = 0
                    End If
                End If
            Case "HW", "BC" ' If selected coil type "HOT WATER", check lwt
                If (MainFrm.OptLWT.Checked) Then
                    ' Hot water and booster coils cool the fluid, so the default is EWT-20 and LWT
                    ' must stay below EWT. For example, EWT 180 with LWT 190 returns 179.5.
                    If (CheckLWT <= 0) Then CheckLWT = LocEWT - 20

                    Select Case CheckLWT
                        Case Is >= LocEWT
                            strMsgtxt = "LWT must be lower than EWT!" + vbCr + "LWT has been automatically adjusted."
                            strMsgTitle = "EWT / LWT CONFLICT"
                            CheckLWT = If(CheckLWT >= LocEWT, LocEWT - 0.5, LocEWT)
                            Coil_Global.bolValidationError = True
                        Case Else
                            Coil_Global.ACD.TGPM = 0
                            Coil_Global.ACD.DT = Math.Abs(CheckLWT - LocEWT) ' Delta T is always positive
                    End Select
                Else
                    Select Case CheckLWT
                        Case Is <= 0
                            ' A missing flow switches the form to LWT entry and returns EWT-20. It
                            ' does not set the error flag or write to ACD.
                            MainFrm.OptLWT.Checked = True
                            CheckLWT = LocEWT - 20
                        Case Else
                            Coil_Global.ACD.TGPM = CheckLWT
                            Coil_Global.ACD.DT = 0
                    End Select
                End If
        End Select

        If Coil_Global.bolValidationError Then
            Coil_Global.strFocusFieldName = "LWT"
            Call DisplayErrorMessage(strMsgtxt, strMsgTitle)
            CoilControl = SetFocusToCoilControl()
            MainFrm.BeginInvoke(New MethodInvoker(AddressOf CoilControl.Focus))
            CoilControl = Nothing
        End If
    End Function
	Public Function CheckFLDWT() As Single
        Coil_Global.bolValidationError = False
        ' Valid range is 10 to 60. The two tests cannot both fire because the minimum is below the
        ' maximum.
        CheckFLDWT = Val(MainFrm.txFluidWeight.Text)

        minVal = 10
        maxVal = 60

        ' Make minor adjustments
        If CheckFLDWT < minVal Then
            If Coil_Global.bolProgramLimits Then
                Coil_Global.bolValidationError = True
                CheckFLDWT = minVal
            End If
        End If
        If CheckFLDWT > maxVal Then
            If Coil_Global.bolProgramLimits Then
                Coil_Global.bolValidationError = True
                CheckFLDWT = maxVal
            End If
        End If

        strMinMax = VB.Trim(Str(minVal)) + " to " + VB.Trim(Str(maxVal))
        ' Display WARNING once if need be and adjust input variables
        If Coil_Global.bolValidationError Then
            strMsgTitle = "FLUID WEIGHT WARNING"
            strMsgtxt = "Fluid Weight is outside of program limitations of " + strMinMax + "." + vbCr + "Fluid Weight has been automatically adjusted."
            Coil_Global.strFocusFieldName = "FLUID WT"
            Call DisplayErrorMessage(strMsgtxt, strMsgTitle)
            CoilControl = SetFocusToCoilControl()
            MainFrm.BeginInvoke(New MethodInvoker(AddressOf CoilControl.Focus))
            CoilControl = Nothing
        End If
    End Function
	
	Public Function CheckSTMP() As Single
        Coil_Global.bolValidationError = False
        ' Steam pressure is read from the EWT box, which holds pressure for steam coils. The
        ' STEAMPRESSURE focus name maps back to that same box.
        CheckSTMP = Val(MainFrm.txEWT.Text)

        minVal = 2
        maxVal = 100
        If CheckSTMP < minVal Then
            If Coil_Global.bolProgramLimits Then
                Coil_Global.bolValidationError = True
                CheckSTMP = minVal
            End If
        End If
        If CheckSTMP > maxVal Then
            If Coil_Global.bolProgramLimits Then
                Coil_Global.bolValidationError = True
                CheckSTMP = maxVal
            End If
        End If

        strMinMax = VB.Trim(Str(minVal)) + " to " + VB.Trim(Str(maxVal))
        If Coil_Global.bolValidationError Then
            strMsgTitle = "STMP WARNING"
            strMsgtxt = "Steam Pressure (STMP) is outside of program limitations of " + strMinMax + "." + vbCr + "STMP has been automatically adjusted."
            Coil_Global.strFocusFieldName = "STEAMPRESSURE"
            Call DisplayErrorMessage(strMsgtxt, strMsgTitle)
            CoilControl = SetFocusToCoilControl()
            MainFrm.BeginInvoke(New MethodInvoker(AddressOf CoilControl.Focus))
            CoilControl = Nothing
        End If
    End Function
    Public Function CheckSUCT() As Single
        Coil_Global.bolValidationError = False
        ' Clamped to 30 to 55 only when program limits are on.
        CheckSUCT = Val(MainFrm.txSuctTemp.Text)

        minVal = 30
        maxVal = 55
        If CheckSUCT < minVal Then
            If Coil_Global.bolProgramLimits Then
                Coil_Global.bolValidationError = True
                CheckSUCT = minVal
            End If
        End If
        If CheckSUCT > maxVal Then
            If Coil_Global.bolProgramLimits Then
                Coil_Global.bolValidationError = True
                CheckSUCT = maxVal
            End If
        End If

        strMinMax = VB.Trim(Str(minVal)) + " to " + VB.Trim(Str(maxVal))
        If Coil_Global.bolValidationError Then
            strMsgTitle = "SUCT TEMP WARNING"
            strMsgtxt = "Suction Temperature (SUCT) is outside of program limitations of " + strMinMax + "." + vbCr + "SUCT has been automatically adjusted."
            Coil_Global.strFocusFieldName = "SUCT"
            Call DisplayErrorMessage(strMsgtxt, strMsgTitle)
            CoilControl = SetFocusToCoilControl()
            MainFrm.BeginInvoke(New MethodInvoker(AddressOf CoilControl.Focus))
            CoilControl = Nothing
        End If
    End Function
    Public Function CheckSuperHeat() As Single
        Coil_Global.bolValidationError = False
        ' Superheat shares the txSHVapTemp box with vapor temperature. The SHSC focus name returns
        ' it.
        CheckSuperHeat = Val(MainFrm.txSHVapTemp.Text)

        minVal = 6
        maxVal = 15
        If CheckSuperHeat < minVal Then
            If Coil_Global.bolProgramLimits Then
                Coil_Global.bolValidationError = True
                CheckSuperHeat = minVal
            End If
        End If
        If CheckSuperHeat > maxVal Then
            If Coil_Global.bolProgramLimits Then
                Coil_Global.bolValidationError = True
                CheckSuperHeat = maxVal
            End If
        End If

        strMinMax = VB.Trim(Str(minVal)) + " to " + VB.Trim(Str(maxVal))
        If Coil_Global.bolValidationError Then
            strMsgTitle = "Superheat Temperature WARNING"
            strMsgtxt = "Superheat Temperature (SH) is outside of program limitations of " + strMinMax + "." + vbCr + "Superheat has been automatically adjusted."
            Coil_Global.strFocusFieldName = "SHSC"
            Call DisplayErrorMessage(strMsgtxt, strMsgTitle)
            CoilControl = SetFocusToCoilControl()
            MainFrm.BeginInvoke(New MethodInvoker(AddressOf CoilControl.Focus))
            CoilControl = Nothing
        End If
    End Function
    Public Function CheckLIQT() As Single
        Coil_Global.bolValidationError = False
        CheckLIQT = Val(MainFrm.txLiqTemp.Text)

        Dim SuctTemp As Single = Val(MainFrm.txSuctTemp.Text)
        Dim EntDb As Single = Val(MainFrm.txEDB.Text)

        ' Limits apply only to DX coils. For any other type the flag stays False, no message
        ' appears, and the typed value is returned.
        If Coil_Global.strCoilType = "DX" Then
            minVal = 80
            maxVal = 135
            If CheckLIQT < minVal Then
                If Coil_Global.bolProgramLimits Then
                    Coil_Global.bolValidationError = True
                    CheckLIQT = minVal
                End If
            End If
            If CheckLIQT > maxVal Then
                If Coil_Global.bolProgramLimits Then
                    Coil_Global.bolValidationError = True
                    CheckLIQT = maxVal
                End If
            End If
        End If

        strMinMax = VB.Trim(Str(minVal)) + " to " + VB.Trim(Str(maxVal))
        If Coil_Global.bolValidationError Then
            strMsgTitle = "LIQT TEMP WARNING"
            strMsgtxt = "Liquid Temperature (LIQT) is outside of program limitations of " + strMinMax + "." + vbCr + "LIQT has been automatically adjusted."
            Coil_Global.strFocusFieldName = "LIQT"
            Call DisplayErrorMessage(strMsgtxt, strMsgTitle)
            CoilControl = SetFocusToCoilControl()
            MainFrm.BeginInvoke(New MethodInvoker(AddressOf CoilControl.Focus))
            CoilControl = Nothing
        End If
    End Function
	
    Public Function CheckCONDT() As Single
        Coil_Global.bolValidationError = False
        ' Condensing temperature is read from the suction box, which the form reuses for this
        ' input. The CONDTEMP focus name maps back to that box.
        CheckCONDT = Val(MainFrm.txSuctTemp.Text)

        If CheckCONDT < 80 Then
            If Coil_Global.bolProgramLimits Then
                Coil_Global.bolValidationError = True
                CheckCONDT = 80
            End If
        End If
        If CheckCONDT > 145 Then
            If Coil_Global.bolProgramLimits Then
                Coil_Global.bolValidationError = True
                CheckCONDT = 145
            End If
        End If

        ' Limits are literals here rather than minVal/maxVal, so this check leaves the shared
        ' limit variables as the previous check set them.
        strMinMax = VB.Trim(Str(80)) + " to " + VB.Trim(Str(145))
        If Coil_Global.bolValidationError Then
            strMsgTitle = "Condensing Temperature WARNING"
            strMsgtxt = "Condensing temperature is outside of program limitations of " + strMinMax + "." + vbCr + "Condensing temperature has been automatically adjusted."
            Coil_Global.strFocusFieldName = "CONDTEMP"
            Call DisplayErrorMessage(strMsgtxt, strMsgTitle)
            CoilControl = SetFocusToCoilControl()
            MainFrm.BeginInvoke(New MethodInvoker(AddressOf CoilControl.Focus))
            CoilControl = Nothing
        End If
        ' ACD.CONDT is written on every call, whether or not a clamp happened.
        Coil_Global.ACD.CONDT = CheckCONDT
    End Function
    Public Function CheckVAPT() As Single
        Coil_Global.bolValidationError = False
        CheckVAPT = Val(MainFrm.txSHVapTemp.Text)

        Dim SuctTemp As Single = Val(MainFrm.txSuctTemp.Text)
        ' The lower bound is the current suction temperature, not a constant. For example, SUCT 40
        ' and vapor 35 returns 40, and the message reads "40 to 250".
        If CheckVAPT < SuctTemp Then
            If Coil_Global.bolProgramLimits Then
                Coil_Global.bolValidationError = True
                CheckVAPT = SuctTemp
            End If
        End If
        If CheckVAPT > 250 Then
            If Coil_Global.bolProgramLimits Then
                Coil_Global.bolValidationError = True
                CheckVAPT = 250
            End If
        End If

        strMinMax = VB.Trim(Str(SuctTemp)) + " to " + VB.Trim(Str(250))
        If Coil_Global.bolValidationError Then
            strMsgTitle = "Vapor Temperature WARNING"
            strMsgtxt = "Vapor temperature is outside of program limitations of " + strMinMax + "." + vbCr + "Vapor temperature has been automatically adjusted."
            Coil_Global.strFocusFieldName = "VAPORTEMP"
            Call DisplayErrorMessage(strMsgtxt, strMsgTitle)
            CoilControl = SetFocusToCoilControl()
            MainFrm.BeginInvoke(New MethodInvoker(AddressOf CoilControl.Focus))
            CoilControl = Nothing
        End If

        ' As with CONDT, ACD.VAPT always receives the final, possibly clamped value.
        Coil_Global.ACD.VAPT = CheckVAPT
    End Function

    Public Function GetSupplyConnectionSize(ByRef SupConnectionQty As String, ByRef SupConnectionSize As Single) As String
        ' Builds "(qty) size", with the size rendered by Fraction, then right-aligns the text in
        ' 10 characters. Ten spaces are prefixed and the rightmost 10 are kept, so a 7-character
        ' result gains 3 leading spaces and a 12-character one loses its first 2.
        GetSupplyConnectionSize = "(" & VB.LTrim(SupConnectionQty.ToString) & ") " & VB.LTrim(Fraction(SupConnectionSize))
        GetSupplyConnectionSize = VB.Right(New String(" ", 10) & GetSupplyConnectionSize, 10)
    End Function

    Public Function GetReturnConnectionSize(ByRef RetConnectionQty As Object, ByRef RetConnectionSize As Single) As String
        ' The quantity arrives as an Object and goes through Str, whose leading sign space is
        ' removed by LTrim. The padding and truncation work the same way as in the supply version.
        GetReturnConnectionSize = "(" & VB.LTrim(Str(RetConnectionQty)) & ") " & LTrim(Fraction(RetConnectionSize))
        GetReturnConnectionSize = Right(New String(" ", 10) & GetReturnConnectionSize, 10)
    End Function

    ''' <summary>
    ''' With no As clause the return type is Object, carrying the DialogResult. Because only OK is
    ''' offered, callers get OK every time.
    ''' </summary>
    Public Function DisplayErrorMessage(ByRef strMsgtxt As String, ByRef strTitle As String)
        DisplayErrorMessage = MessageBox.Show(strMsgtxt, strTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Function

    Public Function SetFocusToCoilControl() As Control
        ' txModel is the default, so an unknown or empty field name still returns a usable
        ' control.
        SetFocusToCoilControl = MainFrm.txModel
        ' Matching is case-insensitive because the stored name is uppercased first.
        Select Case UCase(Coil_Global.strFocusFieldName)
            Case "JOBNAME"
                ' These two cases focus their field immediately but still return txModel. A caller
                ' that queues Focus on the result therefore moves focus on to txModel afterward.
                MainFrm.txJobName.Focus()
                SetFocusToCoilControl = MainFrm.txModel
            Case "COIL TAG"
                MainFrm.cbCoilTag.Focus()
                SetFocusToCoilControl = MainFrm.txModel
            Case "COIL DUTY"
                SetFocusToCoilControl = MainFrm.cbDuty
            Case "MODE"
                SetFocusToCoilControl = MainFrm.cbMode
            Case "TUBESIZE"
                SetFocusToCoilControl = MainFrm.cbTubeDia
            Case "TUBEWALL"
                SetFocusToCoilControl = MainFrm.cbTubeWall
            Case "QUANTITY"
                SetFocusToCoilControl = MainFrm.txQuantity
            Case "FH"
                SetFocusToCoilControl = MainFrm.txFinH
            Case "FL"
                SetFocusToCoilControl = MainFrm.txFinL
            Case "ROWS"
                SetFocusToCoilControl = MainFrm.cbRows
            Case "FINMATERIAL"
                SetFocusToCoilControl = MainFrm.cbFinMaterial
            Case "FPI"
                SetFocusToCoilControl = MainFrm.cbFpi
            Case "FINTHICKNESS"
                SetFocusToCoilControl = MainFrm.cbFinThickness
            Case "CASING"
                SetFocusToCoilControl = MainFrm.cbCasing
            Case "CONNECTION"
                SetFocusToCoilControl = MainFrm.cbConnections
            Case "COIL HAND"
                SetFocusToCoilControl = MainFrm.cbHand
            Case "CIRCUITING"
                SetFocusToCoilControl = MainFrm.cbCircuting
            Case "CFM"
                SetFocusToCoilControl = MainFrm.txInputCFM
            Case "FV"
                ' CFM and face velocity share the one input box, so both names return txInputCFM.
                SetFocusToCoilControl = MainFrm.txInputCFM
            Case "ELEVATION"
                SetFocusToCoilControl = MainFrm.txElevation
            Case "EDB"
                SetFocusToCoilControl = MainFrm.txEDB
            Case "EWB"
                SetFocusToCoilControl = MainFrm.txEWB
            Case "FLUID"
                SetFocusToCoilControl = MainFrm.cbFluid
            Case "FLUID WT"
                SetFocusToCoilControl = MainFrm.txFluidWeight
            Case "EWT"
                SetFocusToCoilControl = MainFrm.txEWT
            Case "LWT"
                SetFocusToCoilControl = MainFrm.txEnteringLWTGPM
            Case "SUCT"
                SetFocusToCoilControl = MainFrm.txSuctTemp
            Case "SHSC"
                SetFocusToCoilControl = MainFrm.txSHVapTemp
            Case "LIQT"
                SetFocusToCoilControl = MainFrm.txLiqTemp
            Case "LDB"
                SetFocusToCoilControl = MainFrm.txLDB
            Case "LWB"
                SetFocusToCoilControl = MainFrm.txLWB
            Case "STEAMPRESSURE"
                SetFocusToCoilControl = MainFrm.txEWT
            Case "CONDTEMP"
                SetFocusToCoilControl = MainFrm.txSuctTemp
            Case "VAPORTEMP"
                SetFocusToCoilControl = MainFrm.txSHVapTemp
            Case "TUBESURFACE"
                SetFocusToCoilControl = MainFrm.cbTubeSurface
        End Select
    End Function
End Module
