' Handles the main form's menu, circuit grid, advanced CX tab and output text box events. The
' advanced tab handlers and the data folder chooser do nothing until startupDone is set, so values
' filled in while the form loads do not start work. Picking a circuit row sets DesiredSER and
' calls RunCoils, with CoilsRan cleared in between so the grid's own selection changes during the
' rerun are ignored. The advanced handlers swap tab pages and send each input change to
' AdvLoadInputsToCondenser, while the text box handlers reformat or recolour the results that the
' calculation routines write.
Imports System.IO

Partial Class MainFrm
    Inherits System.Windows.Forms.Form

#Region "Global Declarations"


#End Region

#Region "Tab Settings"

#End Region

#Region "Menu Functions"

    ''' <summary>
    ''' Entry 0 opens the folder chooser. The chosen folder is saved under CustomPRINOVIODataFolder, and
    ''' its name takes entry 2.
    ''' </summary>
    Private Sub ToolStripComboBoxPRINOVIODataFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripComboBoxPRINOVIODataFiles.SelectedIndexChanged
        ' startupDone keeps the list filling at load from opening the dialog.
        Try
            If startupDone = True Then
                If ToolStripComboBoxPRINOVIODataFiles.SelectedIndex = 0 Then
                    Dim dlgFolderChooseFolder As New FolderBrowserDialog
                    With dlgFolderChooseFolder
                        .ShowNewFolderButton = False
                        ' Starts from the saved folder when one is stored, and with no new-folder
                        ' button only an existing folder can be chosen.
                        .RootFolder = Environment.SpecialFolder.Desktop
                        .Description = "Select a folder that contains the BravaTo.dll and supporting files (i.e. refprop.dll, hdpsytech.dll, FinTube.dat, HtApd.dat and Limits.dat, etc.)."
                        If Not String.IsNullOrEmpty(xmlSettings.Retrieve("CustomPRINOVIODataFolder")) Then
                            .SelectedPath = xmlSettings.Retrieve("CustomPRINOVIODataFolder")
                        End If
                    End With

                    ' Cancel leaves the setting and the list unchanged.
                    Dim result As DialogResult = dlgFolderChooseFolder.ShowDialog()

                    If result = System.Windows.Forms.DialogResult.OK Then
                        With xmlSettings
                            .Update("CustomPRINOVIODataFolder", dlgFolderChooseFolder.SelectedPath)
                            .Save()
                        End With

                        ' Entries 0 and 1 stay fixed; the first chosen folder is appended as entry
                        ' 2 and later choices overwrite it, so a list of 2 grows to 3 while a list
                        ' of 3 keeps 3.
                        If ToolStripComboBoxPRINOVIODataFiles.Items.Count <= 2 Then
                            ToolStripComboBoxPRINOVIODataFiles.Items.Add(Path.GetFileName(dlgFolderChooseFolder.SelectedPath))
                        Else
                            ToolStripComboBoxPRINOVIODataFiles.Items.Item(2) = Path.GetFileName(dlgFolderChooseFolder.SelectedPath)
                        End If

                        ' Set from the message loop once this change has ended (on Mono a change
                        ' made inside it raises entry 0's again). Re-raises this event, but index 2
                        ' does not reopen the dialog.
                        BeginInvoke(New MethodInvoker(Sub() ToolStripComboBoxPRINOVIODataFiles.SelectedIndex = 2))
                    End If
                End If
            End If
        Catch ex As Exception
            ' Shows the whole exception text, stack trace included.
            MessageBox.Show(ex.ToString())
        End Try
    End Sub

    Private Sub ReportInSIUnitsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReportInSIUnitsToolStripMenuItem.Click
        ' Flips the check mark itself on each click.
        ReportInSIUnitsToolStripMenuItem.Checked = Not ReportInSIUnitsToolStripMenuItem.Checked
        bolReportInSIUnits = Not ReportInSIUnitsToolStripMenuItem.Checked

        ' Whatever was assigned just above, this leaves bolReportInSIUnits equal to the new
        ' Checked state; an item unchecked before the click gives True.
        If ReportInSIUnitsToolStripMenuItem.Checked Then
            bolReportInSIUnits = True
        Else
            bolReportInSIUnits = False
        End If
    End Sub
#End Region

#Region "Circuit DataGrid Functions"

    ''' <summary>
    ''' Recalculates for the clicked circuit row. The CoilsRan check at the top makes this handler
    ''' ignore selection changes raised while RunCoils refills the grid, and the Visible check those
    ''' of a hidden grid's rows, which no longer stand for the coil (on Mono clearing them deselects
    ''' each row in turn).
    ''' </summary>
    Private Sub dgvCircuitGrid_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvCircuitGrid.SelectionChanged
        If CoilsRan And dgvCircuitGrid.Visible Then
            If dgvCircuitGrid.SelectedRows.Count > 0 Then
                ' Only the first selected row counts.
                Dim rowSelected As Integer = dgvCircuitGrid.SelectedRows(0).Index
                Cursor.Current = System.Windows.Forms.Cursors.AppStarting
                CoilsRan = False    'Stops the ChangeDataGrid and flashing $ when filter changed
                ' CW, HW, DX and CX read the circuit from the text of the row's first cell; big
                ' coils look it up in Serp instead.
                Select Case strCoilType
                    Case "CW", "HW"
                        DesiredSER = dgvCircuitGrid.Rows(rowSelected).Cells(0).Value.ToString
                        RunCoils()
                    Case "DX"
                        If rowSelected >= 0 Then DesiredSER = dgvCircuitGrid.Rows(rowSelected).Cells(0).Value.ToString
                        RunCoils()
                    Case "BC"   'For big coil the grids are lists of the circuits so add 1 to the 0 based list.
                        DesiredSER = Serp(rowSelected + 1, 1)
                        RunCoils()
                    Case "CX"
                        DesiredSER = dgvCircuitGrid.Rows(rowSelected).Cells(0).Value.ToString
                        RunCoils()
                End Select

                'Set Design Conditions to Reflect Row Selected
                '*********************************************
                If OptLWT.Checked = True Then
                    ' Reads the row index again after RunCoils, loads connection data from column
                    ' 4 of Serp for that row, then rebuilds the connection list.
                    LoadMinimizedConnectionData(Serp(dgvCircuitGrid.SelectedRows(0).Index + 1, 4))
                    cbConnections.Items.Clear()
                    ' Matches the 10-character right-aligned note DLLRatingOutput writes for one
                    ' 1/2 inch connection; that case offers only entry 1, otherwise each filled
                    ' entry from 1 up is listed and entry 0 is skipped.
                    If (txSConn.Text = "   (1) 1/2""") Then
                        cbConnections.Items.Add(strConnText(1))
                    Else
                        For i = 1 To strConnText.Count - 1
                            If Not strConnText(i) Is Nothing Then
                                cbConnections.Items.Add(strConnText(i))
                            End If
                        Next i
                    End If
                End If
                '*********************************************

                Cursor.Current = System.Windows.Forms.Cursors.Default
                dgvCircuitGrid.Focus()
                CoilsRan = True     'Allows the ChangeDataGrid and flashing $ when filter changed to execute
            End If
        End If
    End Sub

#End Region

#Region "CX Advanced"

    ''' <summary>
    ''' Swaps the standard tab for the advanced one and titles it from the advanced mode. The
    ''' advanced tab is chosen before the standard one goes (Mono shows no page otherwise).
    ''' </summary>
    Public Sub ShowAdvancedTab()
        TabControl1.TabPages.Add(TabCXAdv)
        TabControl1.SelectedTab = TabCXAdv
        TabControl1.TabPages.Remove(TabStandard)
        TabControl1.Visible = True
        PanelStandard.Visible = False
        TabCXAdv.Text = AdvTabTitle(adv_cbMode.Text)
        AdvShowOutputTabs(True)
    End Sub

    Public Sub HideAdvancedTab()
        ' Looking the page up by key gives Nothing when ShowAdvancedTab removed it, so it is added
        ' back once and never twice.
        If TabControl1.TabPages.Item("TabStandard") Is Nothing Then
            TabControl1.TabPages.Add(TabStandard)
        End If
        ' Retitled from the standard mode selector, the counterpart of the advanced title set in
        ' ShowAdvancedTab.
        TabStandard.Text = AdvTabTitle(cbMode.Text)
        TabControl1.TabPages.Remove(TabCXAdv)
        AdvShowOutputTabs(False)
        ' Hides the tab control and shows the standard panel, reversing ShowAdvancedTab.
        TabControl1.Visible = False
        PanelStandard.Visible = True
    End Sub

    Private Sub adv_optFullCircuits_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles adv_optFullCircuits.CheckedChanged
        If startupDone Then
            ' Toggles the full-circuit state first, then reloads the condenser inputs.
            AdvToggleFullCircuits()
            AdvLoadInputsToCondenser()
        End If
    End Sub

    ''' <summary>
    ''' One handler for many controls, raised on each text or selection change and again on Leave,
    ''' so the condenser inputs are reloaded on every keystroke as well as when focus leaves a box.
    ''' </summary>
    Private Sub adv_ParameterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles adv_cbRows.SelectedIndexChanged, adv_cbFpi.SelectedIndexChanged, adv_cbFinMatl.SelectedIndexChanged, adv_cbFinThickness.SelectedIndexChanged, adv_cbTubeDia.SelectedIndexChanged, adv_cbTubeWall.SelectedIndexChanged, adv_cbFluid.SelectedIndexChanged, adv_cbConnType.Leave, adv_cbConnType.SelectedIndexChanged, adv_cbFlowType.Leave, adv_cbFlowType.SelectedIndexChanged, adv_cbFpi.Leave, adv_cbFinType.Leave, adv_cbFinMatl.Leave, adv_cbFinThickness.Leave, adv_cbFinType.SelectedIndexChanged, adv_cbTubeDia.Leave, adv_cbTubeWall.Leave, adv_cbFluid.Leave, adv_cbTubeMatl.SelectedIndexChanged, adv_cbTubeMatl.Leave, adv_cbNumCircuits.SelectedIndexChanged, adv_cbNumCircuits.Leave, adv_cbRows.Leave, adv_chkRifled.CheckedChanged, adv_txFinH.Leave, adv_txFinH.TextChanged, adv_txFinL.Leave, adv_txFinL.TextChanged, adv_txLDB.Leave, adv_txLDB.TextChanged, adv_txCondTemp.Leave, adv_txCondTemp.TextChanged, adv_txDrainHeaderLen.Leave, adv_txDrainHeaderLen.TextChanged, adv_txEDB.Leave, adv_txEDB.TextChanged, adv_txElevation.Leave, adv_txElevation.TextChanged, adv_txHotGasHeaderLen.Leave, adv_txHotGasHeaderLen.TextChanged, adv_txInputCFM.Leave, adv_txInputCFM.TextChanged, adv_txInsideTubeFF.Leave, adv_txInsideTubeFF.TextChanged, adv_txLeavingLWTGPM.Leave, adv_txLeavingLWTGPM.TextChanged, adv_txLiquidHeaderLen.Leave, adv_txLiquidHeaderLen.TextChanged, adv_txTubesPerCircuit.Leave, adv_txTubesPerCircuit.TextChanged, adv_txOutsideSurfaceFF.Leave, adv_txOutsideSurfaceFF.TextChanged, adv_txSubCoolerTubes.Leave, adv_txSubCoolerTubes.TextChanged, adv_txSubCoolerTubesPerCirc.Leave, adv_txSubCoolerTubesPerCirc.TextChanged, adv_txTotalBTU.Leave, adv_txTotalBTU.TextChanged, adv_txVaporTemp.Leave, adv_txVaporTemp.TextChanged, rec_txCondLoad.Leave, rec_txCondLoad.TextChanged, rec_txFlowRate.Leave, rec_txFlowRate.TextChanged, rec_txMaxRefPD.Leave, rec_txMaxRefPD.TextChanged, rec_txTHR.Leave, rec_txTHR.TextChanged, adv_optACFM.CheckedChanged
        If startupDone Then
            AdvLoadInputsToCondenser()
        End If
    End Sub

    Private Sub adv_cbMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles adv_cbMode.SelectedIndexChanged
        If startupDone Then
            ' Looking a page up by key gives Nothing for a page that is not shown, so each output
            ' tab is removed only if present, and outputs are cleared once per removed tab, up to
            ' three times.
            Dim RatingTab As TabPage = TabControl1.TabPages("TabRating")
            Dim SelectionTab As TabPage = TabControl1.TabPages("TabSelection")
            Dim ReclaimTab As TabPage = TabControl1.TabPages("TabReclaim")

            If Not RatingTab Is Nothing Then
                TabControl1.TabPages.Remove(RatingTab)
                AdvClearOutputs()
            End If

            If Not SelectionTab Is Nothing Then
                TabControl1.TabPages.Remove(SelectionTab)
                AdvClearOutputs()
            End If

            If Not ReclaimTab Is Nothing Then
                TabControl1.TabPages.Remove(ReclaimTab)
                AdvClearOutputs()
            End If

            ' With the output tabs gone, the status link is hidden and the inputs are reloaded for
            ' the new mode.
            adv_lnkStatus.Visible = False
            AdvLoadInputsToCondenser()
        End If
    End Sub

    Private Sub btnAdvRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdvRun.Click
        If startupDone Then
            AdvExecuteCondenser()
        End If
    End Sub

    Private Sub adv_lnkStatus_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles adv_lnkStatus.LinkClicked
        If startupDone Then
            AdvSwitchToAdvancedTab()
        End If
    End Sub

#End Region

#Region "Old Winner Code"

#End Region

#Region "About Form"

    Private Sub AboutToolStripItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' One build value gets its own about form; every other build uses the shared About dialog.
        Select Case CoilSelectionBuild
            Case CompanyBuild.DalnoVia
                FormAboutDalnoVia.ShowDialog()
            Case Else
                About.ShowDialog()
        End Select
    End Sub

#End Region

#Region "Dealer Job Import"

    Private Sub ImportSavedJobsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ImportSavedJobsToolStripMenuItem.Click
    End Sub

#End Region

#Region "Button Enable Functions"

#End Region

#Region "Text Formatting Functions"

    ''' <summary>
    ''' Shows face velocity without decimals, e.g. 512.3 becomes "512". Empty or non-numeric text
    ''' is left as it is. The reformatted text parses back to the same string, so the nested
    ''' change stops there.
    ''' </summary>
    Private Sub txFaceVel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txFaceVel.TextChanged
        ' Under a culture with comma grouping, 1234.6 shows as "1,235", which IsNumeric and CSng
        ' still accept, so the nested change reproduces the same text.
        Dim strFV As Single
        If Not IsNumeric(txFaceVel.Text) Then Exit Sub
        strFV = CSng(txFaceVel.Text)
        txFaceVel.Text = strFV.ToString("N0")
    End Sub

    Private Sub txFluidVel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txFluidVel.TextChanged
        Dim strFV As Single
        If Not IsNumeric(txFluidVel.Text) Then Exit Sub
        strFV = CSng(txFluidVel.Text)
        ' Keeps one decimal, e.g. "3.14159" becomes "3.1", which reformats to itself on the nested
        ' change; non-numeric text is left as typed.
        txFluidVel.Text = strFV.ToString("F1")
    End Sub

    Private Sub txSConn_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txSConn.TextChanged
        ' Two connections show in red and one in black, e.g. "   (2) 1/2"" turns red; any other
        ' count keeps the current colour.
        If txSConn.Text.Contains("(2)") Then
            txSConn.ForeColor = Color.Red
        ElseIf txSConn.Text.Contains("(1)") Then
            txSConn.ForeColor = Color.Black
        End If
    End Sub

    Private Sub txRConn_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txRConn.TextChanged
        ' Same colouring as the supply box, applied to the return connection text.
        If txRConn.Text.Contains("(2)") Then
            txRConn.ForeColor = Color.Red
        ElseIf txRConn.Text.Contains("(1)") Then
            txRConn.ForeColor = Color.Black
        End If
    End Sub

#End Region

#Region "Form Designer Generated"

#End Region
End Class
