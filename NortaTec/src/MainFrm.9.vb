' Handles the main form's field, toolbar and menu events. Numeric text boxes filter keystrokes
' with NumbersOnly and, on leaving, clamp, round or reformat their values. Leaving a temperature
' field, or changing a limit option, clears the saturation values held in ACD.SER and DesiredSER
' and refreshes the status line through another field's Enter handler. The New and Delete Jobs
' commands both copy the TempCoilsBack rows back over the rsTemp working rows, then reload the
' controls with bolLoadflag held False. Save and Print write rsTemp first and then pass it on to
' the print batch, the job store or the printer.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Data.OleDb
Imports System.Math
Partial Friend Class MainFrm
	Inherits System.Windows.Forms.Form
	
	Private Sub txQuantity_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txQuantity.KeyPress
		' NumbersOnly may replace the key code with 0, and a 0 code marks the keystroke as handled
		' so the character never reaches the box.
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call NumbersOnly(ActiveControl, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub txQuantity_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txQuantity.Leave
		Dim NewQuantity As Short
		Call ResetDefaults((cbMode.Text))
		' Val treats non-numeric text as 0, so a blank or "abc" ends up as 1 below. Min and Max
		' keep the value in 0 to 20, so "25" becomes 20. Assigning to a Short rounds to even, so
		' "7.5" gives 8 and "6.5" gives 6.
		NewQuantity = Max(Min(Val(txQuantity.Text), 20), 0)
		If NewQuantity <= 0 Then
			NewQuantity = 1
		End If
		If NewQuantity > 20 Then
			NewQuantity = 20
		End If
		' A different unit count from the one recorded in iniQty zeroes the face velocity field.
		If iniQty <> Val(NewQuantity) Then
			txFaceVel.Text = "0"
		End If
		txQuantity.Text = NewQuantity
	End Sub
	
	Private Sub txRConn_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txRConn.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Every keystroke is discarded, so the user cannot type into this box.
		KeyAscii = 0
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub txSConn_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txSConn.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = 0
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub txSensBTU_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txSensBTU.Enter
		Call DisableDesiredControls()
	End Sub
	
	Private Sub txSensBTU_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txSensBTU.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call NumbersOnly(ActiveControl, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub txSensBTU_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txSensBTU.Leave
		' Non-numeric text is left as typed. The clamp and the reformat apply only in Selection
		' mode, whatever the letter case of the mode text.
		If IsNumeric(txSensBTU.Text) Then
			If UCase(cbMode.Text) = "SELECTION" Then
				If Val(txSensBTU.Text) < 0 Then txSensBTU.Text = "0"
				' The pattern adds thousands separators and rounds to a whole number, so 12345.6
				' shows as "12,346". IsNumeric accepts the comma, so leaving the box again
				' reformats the same value.
				txSensBTU.Text = String.Format("{0:###,##0}", CDbl(txSensBTU.Text))
			End If
		End If
	End Sub
	
	Private Sub txSuctTemp_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txSuctTemp.Enter
		Call DisableDesiredControls()
		
		' For DX coils the status line shows the suction range set here in minARIVal and
		' maxARIVal, 30 to 55. The value Chr(176) is the degree sign.
		Select Case strCoilType
			Case "DX"
				minARIVal = 30
				maxARIVal = 55
				lblStatus.Text = "AHRI Limits for SUCT: " & Trim(Str(minARIVal)) & Chr(176) & "F to " & Trim(Str(maxARIVal)) & Chr(176) & "F"
			Case "CX"
				lblStatus.Text = "Ready"
			Case Else
				
		End Select
		' The text as it was on entry is kept in iniSuctTemp.
		iniSuctTemp = Trim(txSuctTemp.Text)
	End Sub
	
	Private Sub txSuctTemp_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txSuctTemp.Leave
		Call ResetDefaults((cbMode.Text))
		Select Case strCoilType
			Case "DX"
				' CheckSUCT's result is formatted to one decimal and then passed through Val and
				' Str, which drops a trailing ".0". So 42.0 becomes "42.0", then 42, then "42",
				' while 40.26 becomes "40.3".
				txSuctTemp.Text = Trim(Str(Val(String.Format("{0:#.0}", CheckSUCT()))))
			Case "CX"
				txSuctTemp.Text = Trim(Str(Val(String.Format("{0:#.0}", CheckCONDT()))))
			Case Else
				
		End Select
		
		' A changed temperature makes any earlier saturation result stale, so both stored values
		' are cleared.
		ACD.SER = 0
		DesiredSER = 0
		lblStatus.Text = "Ready"
		
		' For DX coils this moves the status line on to the liquid-temperature limits by running
		' that field's Enter handler directly.
		If strCoilType = "DX" Then
			txLiqTemp_Enter(txLiqTemp, New System.EventArgs())
		End If
		
	End Sub
	
	Private Sub txSHVapTemp_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txSHVapTemp.Enter
		Call DisableDesiredControls()
		
		Select Case strCoilType
			Case "DX"
				minARIVal = 6
				lblStatus.Text = "AHRI Minimum for SH: " & Trim(Str(minARIVal)) & Chr(176) & "F"
			Case "CX"
				lblStatus.Text = "Ready"
			Case Else
				
		End Select
		
		iniSHSCTemp = Trim(txSHVapTemp.Text)
	End Sub
	
	Private Sub txSHVapTemp_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txSHVapTemp.Leave
		Call ResetDefaults((cbMode.Text))
		Select Case strCoilType
			Case "DX"
				' Superheat is rounded to a whole degree before the same Val and Str pass, so 7.6
				' shows as "8".
				txSHVapTemp.Text = Trim(Str(Val(String.Format("{0:0}", CheckSuperHeat()))))
			Case "CX"
				
			Case Else
				
		End Select
		
		ACD.SER = 0
		DesiredSER = 0
		lblStatus.Text = "Ready"
		
		If strCoilType = "DX" Then
			txLiqTemp_Enter(txLiqTemp, New System.EventArgs())
		End If
		
	End Sub
	
	Private Sub txTotalBTU_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txTotalBTU.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call NumbersOnly(ActiveControl, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub txTotalBTU_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txTotalBTU.Leave
		If IsNumeric(txTotalBTU.Text) Then
			If UCase(cbMode.Text) = "SELECTION" Then
				If Val(txTotalBTU.Text) < 0 Then txTotalBTU.Text = "0"
				txTotalBTU.Text = String.Format("{0:###,##0}", CDbl(txTotalBTU.Text))
			End If
		End If
	End Sub
	
	Private Sub tsbNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNew.Click, NewToolStripMenuItem.Click
		'Clear all data for this tag
		Try
			txJobName.Enabled = True
			cbCoilTag.Items.Clear()
			dgvCircuitGrid.Rows.Clear()
			dgvCircuitGrid.Visible = False
			ARINotice.Text = ""
			' The print batch table is emptied, so rows queued before the new record start are not
			' kept.
			Coildb.Execute("DELETE * FROM PrintBatch")
			
			BackDB = Coildb.OpenRecordset("TempCoilsBack")
			
			
			'Reset all records to initial value
			'(These are values selected through the startup
			'form load of "Default standard")
			rsTemp.MoveLast()
			rsTemp.MoveFirst()
			BackDB.MoveLast()
			BackDB.MoveFirst()
			rsTemp.Edit()
			' Rows are paired by position and fields by index, so both tables need the same field
			' order. The loop runs at least once, which makes an empty backup table fail here and
			' go to the Catch. Edit is issued for the next row only while backup rows remain, so
			' no edit is left open after the last Update.
			Do
				For i = 0 To BackDB.Fields.Count - 1
					rsTemp.Fields(i).Value = BackDB.Fields(i).Value
				Next 
				rsTemp.Update()
				rsTemp.MoveNext()
				BackDB.MoveNext()
				If Not BackDB.EOF Then rsTemp.Edit()
			Loop Until BackDB.EOF
			BackDB.Close()
			' bolLoadflag stays False while LoadControls and LoadDataToForm refill the form. It is
			' set back to True only after the saturation values are cleared.
			bolLoadflag = False
			LoadControls()
			LoadDataToForm(False)
			'Reset Saturation Temp of SER if SER was selected/calculated
			ACD.SER = 0
			DesiredSER = 0
			bolLoadflag = True
			cbMode.SelectedIndex = 0
			txJobName.Focus()
		Catch ex As Exception
			MessageBox.Show("There was an issue creating a new record. Try compacting or recreating the database from the 'Tools' -> 'Manage Database' menu.", "Clear Record error", MessageBoxButtons.OK, MessageBoxIcon.Information)
		End Try
		
	End Sub
	
	Private Sub tsbOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuJobOpen.Click, tsbOpen.Click
		dgvCircuitGrid.Rows.Clear()
		dgvCircuitGrid.Visible = False
		ARINotice.Text = ""
		
		'Delete the printbatch db
		Coildb.Execute("DELETE * FROM PrintBatch")
		
		'Open the File Open Dialog to open an old file
		FileOpen_Renamed.ShowDialog()
		bolLoadflag = False
		startupDone = False
		If strCoilType <> "ST" Then
			cbConnections.Enabled = False
		End If
		Call LoadControls()
		LoadDataToForm(False)
		startupDone = True
		' After a reload, Save, Print and the psychometric chart are switched off and the
		' good-circuit count is reset to 0.
		mnuSave.Enabled = False
		mnuPrint.Enabled = False
		mnuPsychometricChart.Enabled = False
		tsbSave.Enabled = False
		tsbPrint.Enabled = False
		intGoodCircuits = 0
		cbMode.SelectedIndex = 0
		bolLoadflag = True
	End Sub
	
	Private Sub tsbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSave.Click, mnuSave.Click
		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
		' The form goes into rsTemp first, and the print batch and job saves that follow read from
		' it. The False argument keeps this save out of the print queue, while Print passes True.
		SaveData(rsTemp, Me)
		Call SaveDataToPrintBatchDB(False, Me)
		Call SaveDataToCoilJobs(Me)
		System.Windows.Forms.Cursor.Current = Cursors.Default
	End Sub
	
	Private Sub tsbPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrint.Click, mnuPrint.Click
		Try
			Dim prtDialog As New PrintDialog
			' The dialog opens on the printer saved in the user settings. The settings are updated
			' only after a print or queue that completes without an exception.
			prtDialog.PrinterSettings.PrinterName = xmlSettings.Retrieve("PrinterName")
			If prtDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
				System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
				SaveData(rsTemp, Me)
				' With batch printing on, the record is queued instead of printed now. DoEvents
				' lets the form repaint after the dialog closes, before the print job starts.
				If bolBatchPrinting Then
					Call SaveDataToPrintBatchDB(True, Me)
				Else
					Application.DoEvents()
					Call PrintToPrinter(prtDialog.PrinterSettings.PrinterName.ToString(), prtDialog.PrinterSettings.Copies)
				End If
				System.Windows.Forms.Cursor.Current = Cursors.Default
				With xmlSettings
					.Update("PrinterName", prtDialog.PrinterSettings.PrinterName.ToString())
					.Save()
				End With
			End If
		Catch eX As Exception
			If MessageBox.Show("Printing error.  Display error message?", "Printing Error", MessageBoxButtons.OKCancel, MessageBoxIcon.Error) = Windows.Forms.DialogResult.OK Then
				MessageBox.Show(eX.ToString(), "Error Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
			End If
		Finally
			System.Windows.Forms.Cursor.Current = Cursors.Default
			' Whatever happens in the print path, the form ends enabled and the cursor returns to
			' normal.
			Me.Enabled = True
		End Try
	End Sub
	
	Private Sub mnuPrintBatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintBatch.Click
		frmBatchPrint.ShowDialog()
	End Sub
	
	Private Sub mnuPrintSavedJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrintSavedJob.Click
		' A saved coil prints through the working row of its own type, so the form's coil type gets
		' its row back afterwards.
		Dim formSeekValue As Byte = SeekValue
		' The flag is set only for the time the dialog is open. JobTagDelete is also opened from
		' Delete Jobs, where the flag is False.
		bolPrintSavedJob = True
		JobTagDelete.ShowDialog()
		bolPrintSavedJob = False
		SeekValue = formSeekValue
	End Sub
	
	Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
		Me.Close()
	End Sub
	
	Private Sub dgvCircuitGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvCircuitGrid.KeyDown
		' Enter and Tab are both consumed, so the grid does not move its own selection. Only Tab
		' also resets the defaults and moves focus to the coil type list.
		If e.KeyCode = System.Windows.Forms.Keys.Enter Or e.KeyCode = System.Windows.Forms.Keys.Tab Then
			If e.KeyCode = System.Windows.Forms.Keys.Tab Then
				Call ResetDefaults(cbMode.Text)
				cboCoilType.Focus()
			End If
			e.Handled = True
		End If
	End Sub
	
	Public Sub mnuDisableConnLimits_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuDisableConnLimits.Click
		mnuDisableConnLimits.Checked = Not mnuDisableConnLimits.Checked
		Call ResetDefaults((cbMode.Text))
		ACD.SER = 0
		DesiredSER = 0
		lblStatus.Text = "Ready"
		' After the limits are toggled, the air-flow field's Enter handler runs to refresh the
		' status line for the new limits.
		txInputCFM_Enter(txInputCFM, New System.EventArgs())
	End Sub
	
	Private Sub DisableRefpropToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisableRefpropToolStripMenuItem.Click
		DisableRefpropToolStripMenuItem.Checked = Not DisableRefpropToolStripMenuItem.Checked
		Call ResetDefaults((cbMode.Text))
		lblStatus.Text = "Ready"
	End Sub
	
	Private Sub ViewDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewDatabaseToolStripMenuItem.Click
		Try
			' The data path is opened with the shell's default handler for it.
			Diagnostics.Process.Start(strDataPath)
		Catch ex As Exception
			MessageBox.Show(ex.Message, "View database error", MessageBoxButtons.OK, MessageBoxIcon.Information)
		End Try
	End Sub
	
	Private Sub MainFrm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		'Give focus to the job name text box
		txJobName.Select()
		txJobName.Focus()
		
		'If the program was an update on launch, show pop up
		If Not updater Is Nothing AndAlso Not String.IsNullOrEmpty(updater.updateNotice) Then
			MessageBox.Show(updater.updateNotice, "Coil Selection updated", MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If
	End Sub
	
	Public Sub CheckForUpdate(ByVal company As Updater.UpdateCompany)
		Try
			updater = New Updater(company)
			' Any failure while creating the updater or checking the version ends in the offer to
			' open the download page.
			updater.IsVersionBehind(My.Application.Info.Version.ToString, "")
		Catch ex As Exception
			OpenDownloadPage("Unable to verify if program is the latest version. Would you like to open the download page to see if an update is available?")
		End Try
	End Sub
	
	Private Sub LoadUserSettings(ByVal company As String)
		Try
			xmlSettings = New XMLSetting
			' The settings folder is the user's application-data folder, then the company name,
			' then the updater's default settings subfolder.
			xmlSettings.settingPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & Path.DirectorySeparatorChar & company & xmlSettings.defaultSettingsDirectory
			' A False result from Load is turned into an exception so it reaches the same message
			' as a thrown error.
			If Not xmlSettings.Load("") Then Throw New Exception
		Catch ex As Exception
			MessageBox.Show("Unable to load user settings from this local machine.", "Load settings error", MessageBoxButtons.OK, MessageBoxIcon.Information)
		End Try
	End Sub
	
	Private Sub OpenDownloadPage(ByVal message As String)
		Try
			If MessageBox.Show(message, "Open download page?", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
				updater.LaunchDownloadPage()
			End If
		Catch ex As Exception
			' If the browser cannot be started, the download link is shown in the message so the
			' user can open it by hand.
			MessageBox.Show("Unable to open the download page in a default internet browser. Please navigate to URL " & updater.appDownloadLink & " to access the download page.", "Unable to open download page.", MessageBoxButtons.OK, MessageBoxIcon.Information)
		End Try
	End Sub
	
	Private Sub CheckForUpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdateToolStripMenuItem.Click
		Try
			' The installer is launched before the form closes, and only when the user confirms.
			If updater.IsVersionBehind(My.Application.Info.Version.ToString, "") Then
				'Latest version is noted. Does the user want to update?
				If MessageBox.Show("A required update is available. Would you like to update the program now? Clicking the OK button will close the program and launch the updater.", "Update Available", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
					'Launch the update installer
					updater.LaunchUpdateInstaller()
					
					'Close program
					Me.Close()
				End If
			Else
				MessageBox.Show("You are using the latest version of this program. No update is needed.", "Latest version installed", MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If
		Catch ex As Exception
			'Unable to call the url
			OpenDownloadPage("Unable to check for an update. Would you like to open the download page to verify the latest version available?")
		End Try
	End Sub
	
	Private Sub DownloadPageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadPageToolStripMenuItem.Click
		OpenDownloadPage("Would you like to open the download page for the latest Coil Selection version available?")
	End Sub
	
	Private Sub mnuPsychometricChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPsychometricChart.Click
		frmPsychometric.ShowDialog()
	End Sub
	
	Private Sub DebugInfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DebugInfoToolStripMenuItem.Click
		FormDebug.ShowDialog()
	End Sub
	
	Private Sub ContactUsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContactUsToolStripMenuItem.Click
		Try
			' The build setting decides whether the contact link opens a web page or a new email.
			' If starting it fails, a message gives the same destination in text.
			If CoilSelectionBuild = CompanyBuild.DalnoVia Then
				System.Diagnostics.Process.Start("https://www.coilvendor.example/contact-us/")
			Else
				System.Diagnostics.Process.Start("mailto:" & "support@parentco.example?subject=" & "Application Support - Engineering Systems [Coil Selection program]")
			End If
		Catch ex As Exception
			If CoilSelectionBuild = CompanyBuild.DalnoVia Then
				MessageBox.Show("Please navigate to URL https://www.coilvendor.example/contact-us with an internet browser to contact us. Thank you.", "Contact Us", MessageBoxButtons.OK, MessageBoxIcon.Information)
			Else
				MessageBox.Show("Please send an email to IT Support at support@parentco.example and we will get back to you as soon as possible. Thank you.", "Contact Us", MessageBoxButtons.OK, MessageBoxIcon.Information)
			End If
		End Try
	End Sub
	
	Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
		' Holding Ctrl and Shift while opening Help reveals the database and debug items. Nothing
		' here hides them again.
		If My.Computer.Keyboard.ShiftKeyDown AndAlso My.Computer.Keyboard.CtrlKeyDown Then
			ViewDatabaseToolStripMenuItem.Visible = True
			DebugInfoToolStripMenuItem.Visible = True
		End If
	End Sub
	
	Private Sub ManageDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManageDatabaseToolStripMenuItem.Click
		'Show the manage database form
		FormManageDatabase.ShowDialog()
	End Sub
	
	Private Sub DisableAHRIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisableAHRIToolStripMenuItem.Click
		DisableAHRIToolStripMenuItem.Checked = Not DisableAHRIToolStripMenuItem.Checked
		' bolShowARInotices is the opposite of the new check state, so a checked item turns the
		' notices off.
		bolShowARInotices = Not DisableAHRIToolStripMenuItem.Checked
		
		If DisableAHRIToolStripMenuItem.Checked Then
			bolShowARInotices = False
		Else
			bolShowARInotices = True
		End If
		Call ResetDefaults((cbMode.Text))
	End Sub
	
	Private Sub DisableProgramLimitsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisableProgramLimitsToolStripMenuItem.Click
		DisableProgramLimitsToolStripMenuItem.Checked = Not DisableProgramLimitsToolStripMenuItem.Checked
		' bolProgramLimits is true while the item is unchecked. The status refresh that follows
		' matches the one in the connection-limits toggle.
		bolProgramLimits = Not DisableProgramLimitsToolStripMenuItem.Checked
		
		If DisableProgramLimitsToolStripMenuItem.Checked Then
			bolProgramLimits = False
		Else
			bolProgramLimits = True
		End If
		Call ResetDefaults((cbMode.Text))
		ACD.SER = 0
		DesiredSER = 0
		lblStatus.Text = "Ready"
		txInputCFM_Enter(txInputCFM, New System.EventArgs())
	End Sub
	
	Private Sub IncreaseFinHeightToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncreaseFinHeightToolStripMenuItem.Click
		' The check state is read before it is toggled. Turning the option on sets both height
		' limits to 100, and turning it off sets them back to 60.
		If IncreaseFinHeightToolStripMenuItem.Checked Then
			CTYP4maxCH = 60
			CTYP5maxCH = 60
		Else
			CTYP4maxCH = 100
			CTYP5maxCH = 100
		End If
		
		IncreaseFinHeightToolStripMenuItem.Checked = Not IncreaseFinHeightToolStripMenuItem.Checked
		
		' A field that already has focus gets no new Enter event from Focus. In that case the
		' height change is applied directly.
		If Not ActiveControl Is txFinH Then
			txFinH.Focus()
		Else
			FinHeightChange()
		End If
	End Sub
	
	Private Sub IncreaseFinLengthToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncreaseFinLengthToolStripMenuItem.Click
		' Turning the option on raises the fin length limit to 240, and turning it off restores
		' 216. The limit is applied the same way as fin height.
		If IncreaseFinLengthToolStripMenuItem.Checked Then
			CTYP4WCmaxFL = 216
		Else
			CTYP4WCmaxFL = 240
		End If
		
		IncreaseFinLengthToolStripMenuItem.Checked = Not IncreaseFinLengthToolStripMenuItem.Checked
		
		If Not ActiveControl Is txFinL Then
			txFinL.Focus()
		Else
			FinLengthChange()
		End If
	End Sub
	
	Private Sub BatchPrintingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BatchPrintingToolStripMenuItem.Click
		BatchPrintingToolStripMenuItem.Checked = Not BatchPrintingToolStripMenuItem.Checked
		' bolBatchPrinting follows the check state. Print reads it to queue the record or send it
		' to the printer.
		If BatchPrintingToolStripMenuItem.Checked Then
			bolBatchPrinting = True
		Else
			bolBatchPrinting = False
		End If
	End Sub
	
	Private Sub DeleteJobsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteJobsToolStripMenuItem.Click
		Try
			dgvCircuitGrid.Rows.Clear()
			dgvCircuitGrid.Visible = False
			ARINotice.Text = ""
			' After the delete dialog closes, the grid and notice are cleared again and the
			' working rows are restored from TempCoilsBack, the same way as for a new record.
			JobTagDelete.ShowDialog()
			txJobName.Enabled = True
			dgvCircuitGrid.Rows.Clear()
			dgvCircuitGrid.Visible = False
			ARINotice.Text = ""
			BackDB = Coildb.OpenRecordset("TempCoilsBack")
			'Reset all records to initial value
			'(These are values selected through the startup
			'form load of "Default standard")
			rsTemp.MoveLast()
			rsTemp.MoveFirst()
			BackDB.MoveLast()
			BackDB.MoveFirst()
			rsTemp.Edit()
			Do
				For i = 0 To BackDB.Fields.Count - 1
					rsTemp.Fields(i).Value = BackDB.Fields(i).Value
				Next 
				rsTemp.Update()
				rsTemp.MoveNext()
				BackDB.MoveNext()
				If Not BackDB.EOF Then rsTemp.Edit()
			Loop Until BackDB.EOF
			BackDB.Close()
			'This is the default to AHRI, therefore set to 1
			strCoilType = "CW"
			SeekValue = 1
			bolLoadflag = False
			LoadControls()
			LoadDataToForm(False)
			'Reset Saturation Temp of SER if SER was selected/calculated
			ACD.SER = 0
			DesiredSER = 0
			bolLoadflag = True
		Catch ex As Exception
			MessageBox.Show("There was an issue creating a new record. Try compacting or recreating the database from the 'Tools' -> 'Manage Database' menu.", "Clear Record error", MessageBoxButtons.OK, MessageBoxIcon.Information)
		End Try
	End Sub
	
	Private Sub CreateDebugLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateDebugLogToolStripMenuItem.Click
		' Only the checkmark changes here.
		CreateDebugLogToolStripMenuItem.Checked = Not CreateDebugLogToolStripMenuItem.Checked
	End Sub
	
	Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
		' The build setting decides which About form is shown.
		Select Case CoilSelectionBuild
			Case CompanyBuild.DalnoVia
				FormAboutDalnoVia.ShowDialog()
			Case Else
				About.ShowDialog()
		End Select
	End Sub
	
	
End Class
