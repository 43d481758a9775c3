' Event handlers for the form's coil-option combo boxes (connections, duty, fin material, fin
' thickness, fin type, fluid and FPI) keep each box limited to its item list and rebuild the
' dependent option lists when a parent choice changes. When a value changes while bolLoadflag is
' True, they call ResetDefaults with the current cbMode text. Enter handlers call
' DisableDesiredControls and store the starting value in the ini* fields. Leave handlers then
' compare against those values to decide whether to keep a dependent selection or fall back to the
' first list item. Most KeyPress handlers swallow every key so the lists can only be picked from,
' while the FPI box accepts digits, the decimal point and backspace.
Option Strict Off
Option Explicit On

Partial Friend Class MainFrm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' On leaving, any connection text that is not one of the allowed list entries is replaced by
	''' Items(0). Under ST coils the three entries added by SelectDuty are allowed, so typing "Type
	''' X" turns back into "Type NS - Same End". For other coil types, how many entries are checked
	''' depends on how many items the list holds.
	''' </summary>
	Private Sub cbConnections_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbConnections.Leave

		Select Case strCoilType

			Case "ST"

				Select Case Trim(cbConnections.Text)
					Case cbConnections.Items(0), cbConnections.Items(1)
						'See Enter Event.
					Case cbConnections.Items(2)
						'Connections Info is stored on Item #2.

					Case Else

						'Stop the user from entering non-existant connection types

						cbConnections.Text = cbConnections.Items(0)

				End Select

			Case Else

				' With an empty list nothing is checked and the typed text stays as it is.
				If cbConnections.Items.Count > 0 Then
					' A two-item list allows Items(0) and Items(1), a four-item list allows all
					' four, and any other count allows the first three.
					If cbConnections.Items.Count = 2 Then
						Select Case Trim(cbConnections.Text)
							Case cbConnections.Items(0), cbConnections.Items(1)
								'See Enter Event.

							Case Else

								'Stop the user from entering non-existant connection types

								cbConnections.Text = cbConnections.Items(0)
						End Select
					Else
						If cbConnections.Items.Count = 4 Then
							Select Case Trim(cbConnections.Text)
								Case cbConnections.Items(0), cbConnections.Items(1), cbConnections.Items(2), cbConnections.Items(3)
									'See Enter Event.

								Case Else

									'Stop the user from entering non-existant connection types

									cbConnections.Text = cbConnections.Items(0)
							End Select
						Else
							Select Case Trim(cbConnections.Text)
								Case cbConnections.Items(0), cbConnections.Items(1), cbConnections.Items(2)
									'See Enter Event.

								Case Else

									'Stop the user from entering non-existant connection types

									cbConnections.Text = cbConnections.Items(0)
							End Select
						End If
					End If
				End If
		End Select

	End Sub

	''' <summary>
	''' A duty change is handled entirely by SelectDuty.
	''' </summary>
	Private Sub cbDuty_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDuty.SelectedIndexChanged
		SelectDuty()
	End Sub

	''' <summary>
	''' Runs only once loading has finished (bolLoadflag True) and only for ST coils. It resets
	''' defaults, saves the form, clears six option lists, disables the result boxes and refills the
	''' lists for the chosen duty. It ends by selecting the first fin thickness.
	''' </summary>
	Private Sub SelectDuty()

		Dim strString As String

		If bolLoadflag = True Then
			If strCoilType = "ST" Then

				strString = cbMode.Text
				Call ResetDefaults(strString)
				' SaveData runs after ResetDefaults but before the lists below are cleared and
				' refilled, so it sees the controls as they were before the duty switch.
				Call SaveData(rsTemp, Me)
				cbTubeWall.Items.Clear()
				cbFinThickness.Items.Clear()
				cbRows.Items.Clear()
				cbConnections.Items.Clear()
				cbTubeDia.Items.Clear()
				cbFpi.Items.Clear()

				'Disable textboxes
				txTotalBTU.Enabled = False
				txTotalBTU.TabStop = False
				txTotalBTU.BackColor = System.Drawing.SystemColors.Control
				txSensBTU.Enabled = False
				txSensBTU.TabStop = False
				txSensBTU.BackColor = System.Drawing.SystemColors.Control
				txLDB.Enabled = False
				txLDB.TabStop = False
				txLDB.BackColor = System.Drawing.SystemColors.Control
				txLWB.Enabled = False
				txLWB.TabStop = False
				txLWB.BackColor = System.Drawing.SystemColors.Control
				txFaceVel.Enabled = False
				txFaceVel.TabStop = False
				txAPD.Enabled = False
				txFluidVel.Enabled = False
				txLeavingLWTGPM.Enabled = False
				txFluidPD.Enabled = False
				txFluidPD.TabStop = False
				txFluidPD.BackColor = System.Drawing.SystemColors.Control
				txSConn.Enabled = False
				txSConn.BackColor = System.Drawing.SystemColors.Control
				txRConn.Enabled = False
				txSConn.Enabled = False
				txModel.Enabled = False

				' UCase makes the duty match case-insensitive. Only these two duties refill the
				' cleared lists.
				Select Case UCase(cbDuty.Text)
					Case "STANDARD STEAM"
						cbTubeDia.Items.Add("5/8")
						cbTubeDia.Text = "5/8"

						cbRows.Items.Add("1")
						cbRows.Items.Add("2")
						cbRows.Text = "1"
						cbRows.Enabled = True

						cbTubeWall.Items.Add("0.025")
						cbTubeWall.Items.Add("0.035")
						cbTubeWall.Items.Add("0.049")
						cbTubeWall.Text = "0.025"

						' The FPI text is set before its items are added. The default of 8 lies
						' inside the 6 to 14 list built below.
						cbFpi.Text = "8"


						' AL fins start at 0.008, while other fin materials also offer 0.006.
						Select Case Trim(cbFinMaterial.Text)
							Case "AL"
								cbFinThickness.Items.Add("0.008")
								cbFinThickness.Items.Add("0.010")
							Case Else
								cbFinThickness.Items.Add("0.006")
								cbFinThickness.Items.Add("0.008")
								cbFinThickness.Items.Add("0.010")
						End Select

						cbFpi.Items.Add(6)
						cbFpi.Items.Add(7)
						cbFpi.Items.Add(8)
						cbFpi.Items.Add(9)
						cbFpi.Items.Add(10)
						cbFpi.Items.Add(11)
						cbFpi.Items.Add(12)
						cbFpi.Items.Add(13)
						cbFpi.Items.Add(14)

						' Standard steam uses the hand selection and hides the connection choice.
						' Steam distributing does the reverse.
						cbHand.Visible = True
						lbHand.Visible = True
						cbHand.SelectedIndex = 0

						cbConnections.Visible = False
						lbConnection.Visible = False


					' Steam distributing locks the coil to one row on a 1-1/8 tube and allows FPI
					' down to 5.
					Case "STEAM DISTRIBUTING"

						cbRows.Items.Add("1")
						cbRows.Text = "1"
						cbRows.Enabled = False
						cbTubeDia.Items.Add("1-1/8")
						cbTubeDia.Text = "1-1/8"

						cbTubeWall.Items.Add("0.035")
						cbTubeWall.Items.Add("0.049")
						cbTubeWall.Text = "0.035"

						' This 0.010 text is overwritten at the end by Items(0). For a non-AL fin
						' without program limits the thickness therefore ends up at 0.006.
						cbFinThickness.Text = "0.010"
						cbFpi.Text = "8"

						Select Case Trim(cbFinMaterial.Text)
							Case "AL"
								cbFinThickness.Items.Add("0.010")
								cbFinThickness.Text = "0.010"
							Case Else
								' When bolProgramLimits is True, non-AL fins are limited to 0.010
								' only, matching the AL list.
								If bolProgramLimits = True Then
									cbFinThickness.Items.Add("0.010")
								Else
									cbFinThickness.Items.Add("0.006")
									cbFinThickness.Items.Add("0.008")
									cbFinThickness.Items.Add("0.010")
								End If
						End Select
						cbFpi.Items.Add(5)
						cbFpi.Items.Add(6)
						cbFpi.Items.Add(7)
						cbFpi.Items.Add(8)
						cbFpi.Items.Add(9)
						cbFpi.Items.Add(10)
						cbFpi.Items.Add(11)
						cbFpi.Items.Add(12)
						cbFpi.Items.Add(13)
						cbFpi.Items.Add(14)


						cbConnections.Visible = True
						lbConnection.Visible = True
						' These three entries, in this order, are the Items(0) to Items(2) that
						' cbConnections_Leave accepts for ST coils.
						cbConnections.Items.Add("Type NS - Same End")
						cbConnections.Items.Add("Type NO - Opp.End")
						cbConnections.Items.Add("Type NOD - 2 Supplies, Opp.End")
						cbConnections.Text = "Type NS - Same End"
						cbHand.Visible = False
						lbHand.Visible = False
				End Select


				' The thickness always falls back to the first entry of the rebuilt list. Standard
				' steam with AL fins therefore gets 0.008.
				cbFinThickness.Text = cbFinThickness.Items(0)

			End If 'strCoiltype= ST
		End If

	End Sub
	Private Sub cbDuty_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDuty.Enter
		DisableDesiredControls()

	End Sub

	''' <summary>
	''' Every key is turned into Chr(0) and marked handled, so no text can be typed and the duty can
	''' only be chosen from the list.
	''' </summary>
	Private Sub cbDuty_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cbDuty.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = 0
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' Only ST coils are checked here. Text that matches neither of the first two duties is reset
	''' to the first one.
	''' </summary>
	Private Sub cbDuty_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbDuty.Leave
		If strCoilType = "ST" Then
			Select Case Trim(cbDuty.Text)

				Case cbDuty.Items(0), cbDuty.Items(1)
					'See Enter Event
				Case Else
					cbDuty.Text = cbDuty.Items(0)
			End Select
		End If
	End Sub

	''' <summary>
	''' After ResetDefaults, the fin thickness list is rebuilt from the coil type, tube diameter and
	''' new fin material, and the first entry is selected.
	''' </summary>
	Private Sub cbFinMaterial_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbFinMaterial.SelectedIndexChanged

		Dim strFinThick As String
		Dim strMode As String

		If bolLoadflag = True Then

			strFinThick = cbFinThickness.Text

			strMode = cbMode.Text
			Call ResetDefaults(strMode)

			Select Case strCoilType


				' For ST coils a 5/8 tube follows the standard steam thickness rules, and choosing
				' AL also sets FPI to 8. Any other diameter follows the steam distributing rules.
				Case "ST"

					cbFinThickness.Items.Clear()

					If cbTubeDia.Text = "5/8" Then
						Select Case cbFinMaterial.Text
							Case "AL"
								cbFinThickness.Items.Add("0.008")
								cbFinThickness.Items.Add("0.010")
								cbFpi.Text = "8"
							Case Else
								cbFinThickness.Items.Add("0.006")
								cbFinThickness.Items.Add("0.008")
								cbFinThickness.Items.Add("0.010")
						End Select
					Else
						Select Case cbFinMaterial.Text
							Case "AL"
								cbFinThickness.Items.Add("0.010")
							Case Else
								If bolProgramLimits = True Then
									cbFinThickness.Items.Add("0.010")
								Else
									cbFinThickness.Items.Add("0.006")
									cbFinThickness.Items.Add("0.008")
									cbFinThickness.Items.Add("0.010")
								End If
						End Select
					End If

				' BC coils have a single fixed thickness of 0.008, and the box is disabled so it
				' cannot be changed.
				Case "BC"
					cbFinThickness.Items.Clear()
					cbFinThickness.Items.Add("0.008")
					cbFinThickness.Text = "0.008"
					cbFinThickness.Enabled = False


				' Other coil types choose by tube diameter: 3/8 and 1/2 offer only 0.006, and 5/8
				' depends on the fin material.
				Case Else
					cbFinThickness.Items.Clear()
					Select Case cbTubeDia.Text
						Case "3/8"

							cbFinThickness.Items.Add("0.006")
						Case "1/2"
							cbFinThickness.Items.Add("0.006")

						Case "5/8"
							If cbFinMaterial.Text = "AL" Then
								cbFinThickness.Items.Add("0.008")
								cbFinThickness.Items.Add("0.010")
							Else
								cbFinThickness.Items.Add("0.006")
								cbFinThickness.Items.Add("0.008")
								cbFinThickness.Items.Add("0.010")
							End If
					End Select
			End Select

			' Unlike cbFinMaterial_Leave, this handler makes no attempt to keep the previous
			' thickness. It always takes Items(0).
			cbFinThickness.Text = cbFinThickness.Items(0)

		End If
	End Sub

	''' <summary>
	''' The material and numeric thickness saved here let cbFinMaterial_Leave tell whether the
	''' material changed and restore the thickness if it is still offered.
	''' </summary>
	Private Sub cbFinMaterial_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbFinMaterial.Enter

		Call DisableDesiredControls()
		iniFinMaterial = Trim(cbFinMaterial.Text)
		iniFinThickness = Val(cbFinThickness.Text)

	End Sub

	''' <summary>
	''' All keys are swallowed, so the fin material can only be chosen from the list.
	''' </summary>
	Private Sub cbFinMaterial_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cbFinMaterial.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = 0
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	''' <summary>
	''' Checks the material against the first two entries, then rebuilds the thickness list with the
	''' same rules as the selection handler, except that FPI is not touched and ResetDefaults is not
	''' called. It then restores the earlier thickness when it is still valid.
	''' </summary>
	Private Sub cbFinMaterial_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbFinMaterial.Leave

		Select Case Trim(cbFinMaterial.Text)
			Case cbFinMaterial.Items(0), cbFinMaterial.Items(1)
				'See Enter Event.

			Case Else

				'Stop the user from entering non-existant fin material types.

				cbFinMaterial.Text = cbFinMaterial.Items(0)

		End Select

		Select Case strCoilType

			Case "ST"

				cbFinThickness.Items.Clear()

				If cbTubeDia.Text = "5/8" Then
					Select Case cbFinMaterial.Text
						Case "AL"
							cbFinThickness.Items.Add("0.008")
							cbFinThickness.Items.Add("0.010")
						Case Else
							cbFinThickness.Items.Add("0.006")
							cbFinThickness.Items.Add("0.008")
							cbFinThickness.Items.Add("0.010")
					End Select
				Else
					Select Case cbFinMaterial.Text
						Case "AL"
							cbFinThickness.Items.Add("0.010")
						Case Else
							If bolProgramLimits = True Then
								cbFinThickness.Items.Add("0.010")
							Else
								cbFinThickness.Items.Add("0.006")
								cbFinThickness.Items.Add("0.008")
								cbFinThickness.Items.Add("0.010")
							End If
					End Select
				End If

			Case "BC"

				cbFinThickness.Items.Clear()
				cbFinThickness.Items.Add("0.008")
				cbFinThickness.Text = "0.008"
				cbFinThickness.Enabled = False
			Case Else

				cbFinThickness.Items.Clear()

				Select Case cbTubeDia.Text

					Case "3/8"

						cbFinThickness.Items.Add("0.006")

					Case "1/2"

						cbFinThickness.Items.Add("0.006")

					Case "5/8"

						If cbFinMaterial.Text = "AL" Then
							cbFinThickness.Items.Add("0.008")
							cbFinThickness.Items.Add("0.010")
						Else
							cbFinThickness.Items.Add("0.006")
							cbFinThickness.Items.Add("0.008")
							cbFinThickness.Items.Add("0.010")
						End If


				End Select
		End Select

		' Each non-matching item sets the text to Items(0) until a numeric match ends the loop.
		' For example, with a starting value of 0.01 and the list 0.008, 0.010, the text is 0.008
		' at i=0 and 0.010 at i=1, where the loop exits. If the starting value was 0.006 on that
		' list, the text stays 0.008.
		For i = 0 To cbFinThickness.Items.Count - 1
			If iniFinThickness = Val(cbFinThickness.Items(i)) Then
				cbFinThickness.Text = cbFinThickness.Items(i)
				Exit For
			Else
				cbFinThickness.Text = cbFinThickness.Items(0)
			End If

		Next i

		' A changed material discards the restored value. Leaving with the same material keeps,
		' say, 0.010, while switching from another material to AL gives 0.008.
		If iniFinMaterial <> Trim(cbFinMaterial.Text) Then
			cbFinThickness.Text = cbFinThickness.Items(0)
		End If

	End Sub

	''' <summary>
	''' A thickness change while loaded resets the calculated defaults.
	''' </summary>
	Private Sub cbFinThickness_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbFinThickness.SelectedIndexChanged

		Dim strMode As String

		If bolLoadflag = True Then

			strMode = cbMode.Text
			Call ResetDefaults(strMode)

		End If
	End Sub
	''' <summary>
	''' The whole text is selected on entry, and its numeric value is stored for the comparison in
	''' cbFinMaterial_Leave.
	''' </summary>
	Private Sub cbFinThickness_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbFinThickness.Enter
		Call DisableDesiredControls()
		cbFinThickness.SelectionStart = 0
		cbFinThickness.SelectionLength = Len(cbFinThickness.Text)
		iniFinThickness = CSng(Trim(cbFinThickness.Text))

	End Sub

	''' <summary>
	''' All keys are swallowed, so the thickness can only be chosen from the list.
	''' </summary>
	Private Sub cbFinThickness_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cbFinThickness.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = 0
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	''' <summary>
	''' Every listed thickness is five characters long, such as "0.008". Anything shorter, such as
	''' "0.01" or an empty box, is reset to the first entry.
	''' </summary>
	Private Sub cbFinThickness_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbFinThickness.Leave
		If Len(cbFinThickness.Text) < 5 Then
			cbFinThickness.Text = cbFinThickness.Items(0)
		End If
	End Sub


	''' <summary>
	''' A fin type change while loaded resets the calculated defaults.
	''' </summary>
	Private Sub cbFinType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbFinType.SelectedIndexChanged
		Dim strMode As String

		If bolLoadflag = True Then

			strMode = cbMode.Text
			Call ResetDefaults(strMode)

		End If
	End Sub

	''' <summary>
	''' The fin type on entry is stored in iniFinType.
	''' </summary>
	Private Sub cbFinType_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbFinType.Enter
		Call DisableDesiredControls()
		iniFinType = Trim(cbFinType.Text)

	End Sub
	''' <summary>
	''' All keys are swallowed, so the fin type can only be chosen from the list.
	''' </summary>
	Private Sub cbFinType_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cbFinType.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = 0
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' ResetDefaults is called only while loaded, but the density fields are shown or hidden for
	''' CW, HW and BC coils on every text change. WATER hides them and any other fluid shows them.
	''' The fouling controls are not touched here.
	''' </summary>
	Private Sub cbFluid_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbFluid.TextChanged

		Dim strMode As String

		If bolLoadflag = True Then

			strMode = cbMode.Text
			Call ResetDefaults(strMode)

		End If
		'Enable and Disable the Fluid Density box
		Select Case strCoilType
			Case "CW", "HW", "BC"
				Select Case UCase(cbFluid.Text)
					Case "WATER"
						lbFluidWeight.Visible = False
						txFluidWeight.Visible = False
						lbFluidWeightUnits.Visible = False
					Case Else
						lbFluidWeight.Visible = True
						txFluidWeight.Visible = True
						lbFluidWeightUnits.Visible = True
				End Select
		End Select

	End Sub

	''' <summary>
	''' Also toggles the fouling controls, the opposite way to the density fields. Water shows
	''' fouling and hides density, and any other fluid hides fouling and shows density.
	''' </summary>
	Private Sub cbFluid_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbFluid.SelectedIndexChanged

		Dim strMode As String

		If bolLoadflag = True Then

			strMode = cbMode.Text
			Call ResetDefaults(strMode)

		End If
		'Enable and Disable the Fluid Density box
		'and the fluid fouling box.
		Select Case strCoilType
			Case "CW", "HW", "BC"
				Select Case UCase(cbFluid.Text)
					Case "WATER"
						lbFluidWeight.Visible = False
						txFluidWeight.Visible = False
						lbFluidWeightUnits.Visible = False
						FluidFoulingInterior.Visible = True
						FluidFoulingLable.Visible = True
					Case Else
						lbFluidWeight.Visible = True
						txFluidWeight.Visible = True
						lbFluidWeightUnits.Visible = True
						FluidFoulingInterior.Visible = False
						FluidFoulingLable.Visible = False
				End Select
		End Select

	End Sub
	''' <summary>
	''' The fluid on entry is stored so cbFluid_Leave can detect a change.
	''' </summary>
	Private Sub cbFluid_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbFluid.Enter
		Call DisableDesiredControls()
		iniFluid = Trim(cbFluid.Text)

	End Sub

	''' <summary>
	''' All keys are swallowed, so the fluid can only be chosen from the list.
	''' </summary>
	Private Sub cbFluid_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cbFluid.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = 0
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If

	End Sub
	''' <summary>
	''' A blank fluid falls back to the first list entry before the change check runs.
	''' </summary>
	Private Sub cbFluid_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbFluid.Leave

		If Len(Trim(cbFluid.Text)) = 0 Then
			cbFluid.Text = cbFluid.Items(0)
		End If
		If iniFluid <> Trim(cbFluid.Text) Then

			' Changing a CX coil to R-410A forces a 3/8 tube and runs
			' cbTubeDia_SelectedIndexChanged for the new diameter. Leaving without changing the
			' fluid skips this.
			If strCoilType = "CX" And cbFluid.Text = "R-410A" And cbTubeDia.Text <> "3/8" Then
				cbTubeDia.Text = "3/8"
				cbTubeDia_SelectedIndexChanged(cbTubeDia, New System.EventArgs())
			End If
		End If

	End Sub
	''' <summary>
	''' An FPI change while loaded resets the calculated defaults.
	''' </summary>
	Private Sub cbFpi_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbFpi.SelectedIndexChanged
		Dim strMode As String

		If bolLoadflag = True Then
			strMode = cbMode.Text
			Call ResetDefaults(strMode)

		End If

	End Sub

	''' <summary>
	''' Shows the FPI range for the current tube in the status bar. The minimum is 8 for 3/8 and
	''' 1/2, 6 for 5/8 and 5 for 1-1/8, and the maximum is always 14, so a 5/8 tube shows "FPI
	''' Limits: 6 to 14". Any other diameter leaves the minimum at 0.
	''' </summary>
	Private Sub cbFpi_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbFpi.Enter
		Dim minFPI As Single
		Dim maxFPI As Single

		Dim iFPI As String

		iFPI = cbFpi.Text
		Call DisableDesiredControls()

		Select Case Trim(cbTubeDia.Text)

			Case "3/8"
				minFPI = 8

			Case "1/2"
				minFPI = 8

			Case "5/8"
				minFPI = 6

			Case "1-1/8"
				minFPI = 5
		End Select

		maxFPI = 14
		' Str puts a leading space before positive numbers, which Trim removes.
		lblStatus.Text = "FPI Limits: " & Trim(Str(minFPI)) & " to " & Trim(Str(maxFPI))

		' An "AUTO" FPI is stored as 0. Any other text is stored as typed.
		If iFPI.ToUpper.Trim = "AUTO" Then
			iniFPI = 0
		Else
			iniFPI = Trim(iFPI)
		End If
	End Sub
	''' <summary>
	''' Unlike the other boxes, FPI can be typed.
	''' </summary>
	Private Sub cbFpi_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cbFpi.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Digits pass IsNumeric, and 8 and 46 are the backspace and period codes. Every other key,
		' including letters, is blocked.
		If Not IsNumeric(Chr(KeyAscii)) And Not (KeyAscii = 8) And Not (KeyAscii = 46) Then 'disallow anything but numbers, decimals, backspace
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

End Class
