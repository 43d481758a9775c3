' Handles focus-entry, key-press and focus-leave events for the coil form's entry boxes:
' elevation, fluid and air temperatures, fin dimensions, fouling, fluid weight, liquid
' temperature, quantity and job name. Entry handlers usually call DisableDesiredControls, save the
' current text in an ini* field and post limits to lblStatus, chosen by strCoilType, cbTubeDia or
' cbFluid. Key handlers send each keystroke through NumbersOnly and drop any key whose code ends
' up 0. Some also move focus or call RunCoils on Enter. Leave handlers call ResetDefaults with the
' mode text, replace the text with a Check* result, and compare it with the ini* snapshot, so each
' Enter must run before its matching Leave.
Option Strict Off
Option Explicit On

Partial Friend Class MainFrm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' The character becomes a numeric code so NumbersOnly can filter it, then it is written back.
	''' A code of 0 sets Handled, so the TextBox never inserts that key.
	''' </summary>
	Private Sub txElevation_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txElevation.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call NumbersOnly(Me.ActiveControl, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub txElevation_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txElevation.Leave
		' The extra parentheses pass cbMode.Text as a value expression, so ResetDefaults cannot
		' change the combo's text even if its parameter is ByRef.
		ResetDefaults((cbMode.Text))

        ' Val reads only the leading number, so "5280ft" gives 5280 and "abc" or empty gives 0.
        ' The result is then clamped to 0..15000 here, not by a Check function.
        Dim sElevation As Single = Val(Me.txElevation.Text)  
		If sElevation < 0 Then
			sElevation = 0
		End If
		If sElevation > 15000 Then
			sElevation = 15000
		End If
		' "#0" rounds to a whole number, for example 1234.6 becomes "1235" and 20000 becomes
		' "15000" after the clamp.
		txElevation.Text = String.Format("{0:#0}", sElevation)
	End Sub
	
	Private Sub txEnteringLWTGPM_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txEnteringLWTGPM.Enter
		DisableDesiredControls()
		' The trimmed text is saved so the Leave handler can tell whether the user changed the
		' value.
		iniEnteringLWTGPM = Trim(txEnteringLWTGPM.Text)
	End Sub
	
	Private Sub txEnteringLWTGPM_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txEnteringLWTGPM.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call NumbersOnly(Me.ActiveControl, KeyAscii)
		' In the mode at index 1, Enter or Tab sends focus straight to txTotalBTU, skipping the
		' boxes in between. The key code is still checked for 0 afterwards.
		If cbMode.SelectedIndex = 1 Then
			If KeyAscii = 13 Or KeyAscii = 9 Then
				txTotalBTU.Focus()
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub txEnteringLWTGPM_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txEnteringLWTGPM.Leave
		ResetDefaults((cbMode.Text))
		' The CheckLWT result is cut to one decimal, then Val and the implicit string conversion
		' drop a trailing ".0", for example 44.96 becomes "45.0" and then "45".
		txEnteringLWTGPM.Text = Trim(Val(String.Format("{0:#.0}", CheckLWT)))

		' The leaving value is reset on every exit, whether or not the entering value changed.
		txLeavingLWTGPM.Text = "0"
		
		' The connection size returns to automatic only when the text differs from the snapshot
		' taken on Enter, and only for CW, HW and BC coils.
		If iniEnteringLWTGPM <> Trim(txEnteringLWTGPM.Text) Then
			If strCoilType = "CW" Or strCoilType = "HW" Or strCoilType = "BC" Then
				cbConnections.Text = "Automatic Size Calculation" ' Ver 1.88.0B 
			End If
		End If
	End Sub

    ''' <summary>
    ''' For CW and DX coils the EWB limits are 60 to 85, for any fluid. Other coil types keep
    ''' whatever minARIVal and maxARIVal were last set, so the label shows that older maximum.
    ''' </summary>
    Private Sub txEWB_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txEWB.Enter
        DisableDesiredControls()

        Select Case strCoilType
            Case "CW"
                minARIVal = 60

                Select Case UCase(cbFluid.Text)
                    Case "WATER"
                        maxARIVal = 85
                    Case Else
                        maxARIVal = 85

                End Select

            Case "DX"
                minARIVal = 60
                maxARIVal = 85
        End Select

        ' Str puts a leading space before positive numbers, and Trim removes it. Chr(176) supplies
        ' the degree sign.
        lblStatus.Text = "AHRI Limits for EWB: Less than or equal to " & Trim(Str(maxARIVal)) & Chr(176) & "F"

        iniEWB = Trim(txEWB.Text)
    End Sub

    Private Sub txEWB_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txEWB.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Call NumbersOnly(Me.ActiveControl, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txEWB_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txEWB.Leave
		ResetDefaults((cbMode.Text))
		' The value is replaced by the CheckEWB result rounded to one decimal.
		txEWB.Text = Trim(Val(String.Format("{0:#.0}", CheckEWB)))
		
		lblStatus.Text = "Ready"
		
		'UPGRADE_WARNING: Select Case strCoilType has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C9B16A4B-1C5E-404A-89C7-B6299A28916D"'
		Select Case strCoilType
            ' After "Ready" is posted, the next field's Enter handler is called directly with
            ' empty EventArgs. Focus does not move, but anything that handler posts to lblStatus
            ' replaces "Ready".
            Case "CW"
                cbFluid_Enter(cbFluid, New System.EventArgs())
            Case "DX"
                txSuctTemp_Enter(txSuctTemp, New System.EventArgs())
        End Select
	End Sub

    ''' <summary>
    ''' EWT limits depend on coil type. For CW they are 35–90 °F for water and 0–90 °F for other
    ''' fluids. For HW and BC they are 100–250 °F for any fluid. For ST the box holds steam
    ''' pressure, 2–100 psig. DX leaves the limits and the status unchanged.
    ''' </summary>
    Private Sub txEWT_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txEWT.Enter
        DisableDesiredControls()

        Select Case strCoilType
            Case "CW"
                Select Case UCase(cbFluid.Text)
                    Case "WATER"
                        maxARIVal = 90
                        minARIVal = 35
                    Case Else
                        maxARIVal = 90
                        minARIVal = 0
                End Select
                lblStatus.Text = "AHRI Limits for EWT: " & Trim(Str(minARIVal)) & Chr(176) & "F to " & _
                                                       Trim(Str(maxARIVal)) & Chr(176) & "F"

            Case "HW", "BC"
                Select Case UCase(cbFluid.Text)
                    Case "WATER"
                        maxARIVal = 250
                        minARIVal = 100
                    Case Else
                        maxARIVal = 250
                        minARIVal = 100
                End Select
                lblStatus.Text = "AHRI Limits for EWT: " & Trim(Str(minARIVal)) & Chr(176) & "F to " & _
                                                       Trim(Str(maxARIVal)) & Chr(176) & "F"

            Case "ST"
                maxARIVal = 100
                minARIVal = 2
                lblStatus.Text = "AHRI Limits for STMP: " & Trim(Str(minARIVal)) & " psig to " & _
                                                             Trim(Str(maxARIVal)) & " psig"

            Case Else
                ' DX coil
        End Select

        ' save value to see if it changes on leave
        iniEWT = Trim(txEWT.Text)

    End Sub

    Private Sub FluidFoulingInterior_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles FluidFoulingInterior.Enter
        lblStatus.Text = "Limits for FFI are 0.00000 to 0.00100"
    End Sub

    Private Sub FluidFoulingInterior_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FluidFoulingInterior.Leave
        Dim currentValue As Double = 0.0

        If Not IsNumeric(FluidFoulingInterior.Text) Then
            currentValue = 0.0
        Else
            currentValue = Convert.ToDouble(FluidFoulingInterior.Text)
        End If

        ' The value is clamped to 0..0.001 and shown with five decimals, for example 0.0025
        ' becomes "0.00100" and 0.0000251 becomes "0.00003".
        If currentValue < 0 Then
            currentValue = 0
        ElseIf currentValue > 0.001 Then
            currentValue = 0.001
        End If

        ' only send the summary 5 places after decimal...
        FluidFoulingInterior.Text = currentValue.ToString("F5")

        lblStatus.Text = "Ready"

    End Sub
	
	Private Sub txEWT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txEWT.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call NumbersOnly(Me.ActiveControl, KeyAscii)
		' Enter or Tab jumps to txTotalBTU only for steam coils in the mode at index 1. Other coil
		' types keep normal tab order.
		If strCoilType = "ST" And cbMode.SelectedIndex = 1 Then
			If KeyAscii = 13 Or KeyAscii = 9 Then
				txTotalBTU.Focus()
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub txEWT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txEWT.Leave
		ResetDefaults((cbMode.Text))
		' The shared message title is set before any of the Check functions below are called.
		strMsgTitle = "NOTICE!"
		
		'UPGRADE_WARNING: Select Case strCoilType has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C9B16A4B-1C5E-404A-89C7-B6299A28916D"'
		Select Case strCoilType
			' Steam coils are validated as pressure with CheckSTMP. CW and every other type go
			' through CheckEWT, with the same formatting.
			Case "ST"
                ' The value is rounded to one decimal, and Trim(Str(...)) removes the leading
                ' space Str gives positive numbers, so 212.04 becomes "212".
                txEWT.Text = Trim(Str((Val(String.Format("{0:#.0}", CheckSTMP))))) ' Version 4.5.4
            Case "CW"

                txEWT.Text = Trim(Str(Val(String.Format("{0:#.0}", CheckEWT))))


            Case Else
                txEWT.Text = Trim(Str(Val(String.Format("{0:#.0}", CheckEWT))))

        End Select

        lblStatus.Text = "Ready"
    End Sub

    Private Sub txFinH_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txFinH.Enter
		FinHeightChange()
	End Sub
	
	''' <summary>
	''' Saves the numeric fin height in iniFinH and sets minVal and maxVal from the tube diameter
	''' and coil type. For example, 5/8 with a BC coil gives 6 to 18. A diameter or coil type not
	''' listed leaves the previous limits in place, and those are what the label shows.
	''' </summary>
	Public Sub FinHeightChange()
		DisableDesiredControls()
		iniFinH = Val(txFinH.Text)
		Select Case cbTubeDia.Text
			Case "1/2"
				' For 1/2 tubes the maximum comes from CTYP4maxCH. For 5/8 CW, HW, DX and CX coils
				' it comes from CTYP5maxCH. Other maxima are fixed numbers.
				maxVal = CTYP4maxCH
				minVal = 7.5
			Case "5/8"
				Select Case strCoilType
					Case "CW", "HW", "DX", "CX"
                        maxVal = CTYP5maxCH ' Version 3.74  
						minVal = 6
					Case "ST" 
						maxVal = 54
						minVal = 6
					Case "BC"
						maxVal = 18
						minVal = 6
				End Select
			Case "1-1/8"
				maxVal = 54
				minVal = 12
		End Select
		
		lblStatus.text = "Limits for Fin Height: " & Trim(Str(minVal)) & " to " & Trim(Str(maxVal))
	End Sub
	
	Private Sub txFinH_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txFinH.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call NumbersOnly(Me.ActiveControl, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Saves the numeric fin length in iniFinL and picks the length limits. DX and CX coils use
	''' 20.25 to 157 for both 1/2 and 5/8 tubes. With 5/8 tubes, steam coils allow 108 for "SAME
	''' END" and 139 for "OPPOSITE END". Any other hand text leaves maxVal from before.
	''' </summary>
	Public Sub FinLengthChange()
		DisableDesiredControls()
		iniFinL = Val(txFinL.Text)
        'UPGRADE_WARNING: Select Case cbTubeDia.Text has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C9B16A4B-1C5E-404A-89C7-B6299A28916D"'
		Select Case cbTubeDia.Text
			Case "5/8"
                ' This minimum is set first and then overridden in the DX, CX and BC branches
                ' below.
                minVal = 6
                'UPGRADE_WARNING: Select Case strCoilType has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C9B16A4B-1C5E-404A-89C7-B6299A28916D"'
				Select Case strCoilType
					Case "CW", "HW" 'Ver 1.72 - Added back chilled W.
						maxVal = 240
                    Case "DX", "CX"
                        minVal = 20.25
                        maxVal = 157
					Case "ST"
                        'UPGRADE_WARNING: Select Case UCase(cbHand.Text) has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C9B16A4B-1C5E-404A-89C7-B6299A28916D"'
						Select Case UCase(cbHand.Text)
							Case "SAME END"
								maxVal = 108
							Case "OPPOSITE END"
								maxVal = 139
						End Select
					Case "BC"
						minVal = 6
						maxVal = 48
				End Select
			Case "1/2"
				minVal = 7.5
                'UPGRADE_WARNING: Select Case strCoilType has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C9B16A4B-1C5E-404A-89C7-B6299A28916D"'
				Select Case strCoilType
                    Case "CW", "HW"
                        maxVal = CTYP4WCmaxFL ' Version 4.7.8
                    Case "DX", "CX"
                        minVal = 20.25
                        maxVal = 157
				End Select
			Case "1-1/8"
				minVal = 18
                'UPGRADE_WARNING: Select Case UCase(cbConnections.Text) has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C9B16A4B-1C5E-404A-89C7-B6299A28916D"'
				Select Case UCase(cbConnections.Text) 'version 4.2.1.0 change
					Case "TYPE NS - SAME END" 'Version 1.8.1
						maxVal = 120.0
					Case Else
						maxVal = 139
				End Select
		End Select
		
		lblStatus.text = "Limits for Fin Length: " & Trim(Str(minVal)) & " to " & Trim(Str(maxVal))
	End Sub
	
	''' <summary>
	''' CheckFH(False) returns the validated height. If it differs from iniFinH, the face velocity
	''' is cleared to "0" and both SER values are zeroed so they are recomputed. The box then shows
	''' at most two decimals, for example 24.567 becomes "24.57".
	''' </summary>
	Private Sub txFinH_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txFinH.Leave
		Dim tempFinH As Single
		ResetDefaults((cbMode.Text))
		tempFinH = CheckFH(False) 'resets to a new TubeDia if needed
		If iniFinH <> tempFinH Then
			txFaceVel.Text = "0"
			ACD.SER = 0.0#
            DesiredSER = 0.0#
		End If
		txFinH.Text = Trim(Str(Val(String.Format("{0:#.##}", tempFinH)))) '>Reset to txt value after validation<
		lblStatus.Text = "Ready"
	End Sub
	
	Private Sub txFinL_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txFinL.Enter
		FinLengthChange()
	End Sub
	
	Private Sub txFinL_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txFinL.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call NumbersOnly(Me.ActiveControl, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' A changed fin length clears only the face velocity. The SER values are left as they are,
	''' unlike a fin height change.
	''' </summary>
	Private Sub txFinL_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txFinL.Leave
		Dim tempFL As Single
		ResetDefaults((cbMode.Text))
		tempFL = CheckFL
		If iniFinL <> tempFL Then
			txFaceVel.Text = "0"
		End If
		txFinL.Text = Trim(Str(Val(String.Format("{0:#.##}", tempFL))))
		lblStatus.Text = "Ready"
	End Sub
	
	''' <summary>
	''' Only disables the desired-value controls. No snapshot or limits are taken for pressure drop.
	''' </summary>
	Private Sub txFluidPD_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txFluidPD.Enter
		DisableDesiredControls()
	End Sub
	
	Private Sub txFluidPD_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txFluidPD.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call NumbersOnly(Me.ActiveControl, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' The 10%–60% hint appears only for non-water fluids on CW, HW or BC coils. Otherwise the
	''' status line is left as it was.
	''' </summary>
	Private Sub txFluidWeight_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txFluidWeight.Enter
		DisableDesiredControls()
		If UCase(cbFluid.Text) <> "WATER" Then
			'UPGRADE_WARNING: Select Case strCoilType has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C9B16A4B-1C5E-404A-89C7-B6299A28916D"'
			Select Case strCoilType
				Case "CW", "HW", "BC"
					lblStatus.text = Trim(Str(10)) & "% to " & Trim(Str(60)) & "% allowed."
				Case Else
			End Select
		End If
	End Sub
	
	Private Sub txFluidWeight_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txFluidWeight.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call NumbersOnly(Me.ActiveControl, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub txFluidWeight_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txFluidWeight.Leave
		ResetDefaults((cbMode.Text))
		' The weight is replaced by the CheckFLDWT result with one decimal, and a trailing ".0" is
		' dropped.
		txFluidWeight.Text = Trim(Str(Val(String.Format("{0:#.0}", CheckFLDWT))))
		lblStatus.Text = "Ready"
	End Sub
	
	''' <summary>
	''' Only the apostrophe (code 39) is blocked. Every other character, letters included, reaches
	''' the box unfiltered.
	''' </summary>
	Private Sub txJobName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txJobName.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		
		'Check for Valid Key Presses
		If KeyAscii = 39 Then 'Disallow Apostrophe
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

    ''' <summary>
    ''' A blank name, "default" in any letter case, or "-" becomes "default". Any other name is cut
    ''' to its first 40 characters, for example a 45-character name loses its last 5. The length
    ''' check uses the untrimmed text.
    ''' </summary>
    Private Sub txJobName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txJobName.Leave

        'Keep jobname on form as is but trim down lengthwise to 40 chars if necessary
        If Len(Trim(txJobName.Text)) > 0 And UCase(Trim(txJobName.Text)) <> "DEFAULT" And Trim(txJobName.Text) <> "-" Then
            If txJobName.Text.Length > 40 Then
                txJobName.Text = txJobName.Text.Substring(0, 40) 'Ver 1.6.6L
            End If
        Else
            txJobName.Text = "default"
        End If

        ' Force other fittings to sync with menu
        rsTemp.MoveLast(0) 'Bring Recordcounts to a real value
        ' MoveLast just above makes RecordCount reflect every row. Rewinding afterwards lets the
        ' loop start at the first row.
        rsTemp.MoveFirst()

        ' The loop count is read once when the loop starts. Each row gets the trimmed job name
        ' through Edit and Update, and MoveNext runs only while EOF is false.
        For i = 1 To rsTemp.RecordCount
            rsTemp.Edit() 'Edit Fields
            rsTemp.Fields("JobName").Value = Trim(txJobName.Text) 'Work
            rsTemp.Update(1, False) 'Update Fields
            If Not rsTemp.EOF Then rsTemp.MoveNext()
        Next i

    End Sub

    Private Sub txLDB_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txLDB.Enter
		DisableDesiredControls()
	End Sub
	
	''' <summary>
	''' Enter is always swallowed. It runs RunCoils only when ACD.CHO is "S" and the coil is steam,
	''' with the AppStarting cursor shown during the run.
	''' </summary>
	Private Sub txLDB_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txLDB.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call NumbersOnly(Me.ActiveControl, KeyAscii)
		If KeyAscii = 13 Then
			KeyAscii = 0
			If ACD.CHO = "S" Then
				If strCoilType = "ST" Then 'Version 1.5.8
					System.Windows.Forms.Cursor.Current = Cursors.AppStarting 'Changes the Cursor to Hourglass
					RunCoils()
					System.Windows.Forms.Cursor.Current = Cursors.Default 'Cursor returns to Default image
				End If
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Leaving this box does no validation or ResetDefaults call. It only resets the status line.
	''' </summary>
	Private Sub txLDB_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txLDB.Leave
		lblStatus.Text = "Ready"
	End Sub
	
	''' <summary>
	''' DX coils show liquid-temperature limits of 80–135 °F. CX coils show "Ready". Other coil
	''' types leave the status line unchanged.
	''' </summary>
	Private Sub txLiqTemp_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txLiqTemp.Enter
		DisableDesiredControls()
		'UPGRADE_WARNING: Select Case strCoilType has a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="C9B16A4B-1C5E-404A-89C7-B6299A28916D"'
		Select Case strCoilType
			Case "DX"
				minVal = 80
				maxVal = 135
				lblStatus.text = "Limits for LIQT: " & Trim(Str(minVal)) & Chr(176) & "F to " & Trim(Str(maxVal)) & Chr(176) & "F"
			Case "CX"
				'LLIQT 4.8.4A (REL 4.8.4)
				lblStatus.text = "Ready"
		End Select
	End Sub
	
	Private Sub txLiqTemp_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txLiqTemp.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call NumbersOnly(Me.ActiveControl, KeyAscii)
		' As with the entering-temperature box, Enter or Tab jumps to txTotalBTU in the mode at
		' index 1.
		If cbMode.SelectedIndex = 1 Then
			If KeyAscii = 13 Or KeyAscii = 9 Then
				txTotalBTU.Focus()
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' CheckLIQT sets the value, and both SER values are then zeroed on every leave, whether or not
	''' the temperature changed.
	''' </summary>
	Private Sub txLiqTemp_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txLiqTemp.Leave
		ResetDefaults((cbMode.Text))
		txLiqTemp.Text = Trim(Str(Val(String.Format("{0:#.0}", CheckLIQT))))
        ACD.SER = 0.0#
        DesiredSER = 0.0#
		lblStatus.Text = "Ready"
	End Sub
	
	Private Sub txLWB_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txLWB.Enter
		DisableDesiredControls()
	End Sub
	
	''' <summary>
	''' Enter is always swallowed. A DX coil in "SELECTION" mode runs RunCoils. Every other case
	''' moves focus to txFluidPD instead.
	''' </summary>
	Private Sub txLWB_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txLWB.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call NumbersOnly(Me.ActiveControl, KeyAscii)
		If KeyAscii = 13 Then
			KeyAscii = 0
			If strCoilType = "DX" And UCase(cbMode.text) = "SELECTION" Then 'Version 1.5.8
				System.Windows.Forms.Cursor.Current = Cursors.AppStarting 'Changes the Cursor to Hourglass
				RunCoils()
				System.Windows.Forms.Cursor.Current = Cursors.Default 'Cursor returns to Default image
			Else
				txFluidPD.Focus()
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' The value is checked with CheckLWB only in "SELECTION" mode, and this handler never calls
	''' ResetDefaults.
	''' </summary>
	Private Sub txLWB_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txLWB.Leave
		If UCase(cbMode.text) = "SELECTION" Then
			txLWB.text = Trim(Str(Val(String.Format("{0:#.0}", CheckLWB)))) '>Reset to txt value after validation<
		End If
		lblStatus.Text = "Ready"
	End Sub
	
	Private Sub txQuantity_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txQuantity.Enter
		DisableDesiredControls()
		' Val of the current quantity text is kept in iniQty, the same snapshot pattern used for
		' iniFinH and iniFinL.
		iniQty = Val(txQuantity.Text)
	End Sub
End Class
