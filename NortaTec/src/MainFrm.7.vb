' Handles the main form's tube and coil-type combo boxes, switches the form between coil types,
' and routes the Enter key. The tube type and wall boxes reject typed keys and revert to their
' first list item when left with unexpected text, and changing one tube choice rebuilds the
' dependent lists. SelectCoilType saves the form through SaveData when bolLoadflag is set, seeks
' the new type's rsTemp record by SeekValue, fills its empty fields from the controls, then
' reloads the controls and data. bolLoadflag stays False during that reload, so guarded handlers
' such as cbTubeWall_SelectedIndexChanged skip their reset. Main_KeyPress turns Enter into a Tab
' or a focus jump, chosen by coil type, mode and the active control's Tag.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Windows.Forms.DataGridViewCellStyle
Imports VB = Microsoft.VisualBasic
Imports JalleLor.Validation

Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Public WithEvents cbCoilTag As System.Windows.Forms.ComboBox
#End Region

    ''' <summary>
    ''' Text that matches no list item after trimming reverts to the first item, so the list needs
    ''' at least one entry; trimmed text that matches is accepted but left untrimmed.
    ''' </summary>
    Private Sub cbTubeSurface_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbTubeSurface.Leave

        If Not cbTubeSurface.Items.Contains(Trim(cbTubeSurface.Text)) Then
            cbTubeSurface.Text = CStr(cbTubeSurface.Items.Item(0))
        End If

    End Sub

    ''' <summary>
    ''' Acts only for CW, HW, DX and CX coils. A 3/8 tube gets a one-entry wall list, 0.012 for
    ''' Rifled and 0.016 otherwise; a 1/2 tube keeps its list and selects the first wall; other
    ''' diameters are left alone.
    ''' </summary>
    Private Sub cbTubeType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbTubeType.SelectedIndexChanged

        Select Case strCoilType
            Case "CW", "HW", "DX", "CX"
            Case Else
                Exit Sub
        End Select

        If cbTubeDia.Text = "3/8" Then
            cbTubeWall.Items.Clear()
            Select Case cbTubeType.Text
                Case "Rifled"
                    cbTubeWall.Items.Add(("0.012"))
                    cbTubeWall.Text = CStr(cbTubeWall.Items.Item(0))
                Case Else
                    cbTubeWall.Items.Add(("0.016"))
                    cbTubeWall.Text = CStr(cbTubeWall.Items.Item(0))
            End Select
        ElseIf cbTubeDia.Text = "1/2" Then
            cbTubeWall.Text = CStr(cbTubeWall.Items.Item(0))
        End If

    End Sub

    ''' <summary>
    ''' Records the trimmed tube type in iniTubeType when focus arrives, after
    ''' DisableDesiredControls has run.
    ''' </summary>
    Private Sub cbTubeType_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbTubeType.Enter

        DisableDesiredControls()

        iniTubeType = Trim(cbTubeType.Text)

    End Sub

    ''' <summary>
    ''' Every key is turned into Chr(0) and marked handled, so the value can change only by picking
    ''' from the list.
    ''' </summary>
    Private Sub cbTubeType_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cbTubeType.KeyPress
        Dim KeyAscii As Short

        KeyAscii = Asc(eventArgs.KeyChar)
        KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Text of three characters or fewer reverts to the first item, and so does anything other than
    ''' the first two items; for example "Rif" reverts. The list needs at least two entries for the
    ''' check to run.
    ''' </summary>
    Private Sub cbTubeType_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbTubeType.Leave
        Dim chk As String

        If Len(cbTubeType.Text) <= 3 Then
            cbTubeType.Text = CStr(cbTubeType.Items.Item(0))
        End If

        chk = Trim(cbTubeType.Text)

        ' The empty Then branch makes this a negated test: only the first two items are kept.
        If (chk = cbTubeType.Items.Item(0)) OrElse (chk = cbTubeType.Items.Item(1)) Then
        Else
            cbTubeType.Text = CStr(cbTubeType.Items.Item(0))
        End If

    End Sub

    ''' <summary>
    ''' Runs only while bolLoadflag is True, so it does nothing during the reload inside
    ''' SelectCoilType. For DX coils the surface list is Smooth only, except a 1/2 tube with a 0.017
    ''' wall, which offers Smooth and Rifled without changing the current text.
    ''' </summary>
    Private Sub cbTubeWall_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbTubeWall.SelectedIndexChanged

        If bolLoadflag Then

            ResetDefaults((cbMode.Text))

            If strCoilType = "DX" Then

                If cbTubeDia.Text <> "1/2" OrElse cbTubeWall.Text <> "0.017" Then

                    cbTubeSurface.Items.Clear()
                    cbTubeSurface.Items.Add(("Smooth"))
                    cbTubeSurface.Text = CStr(cbTubeSurface.Items.Item(0))

                ElseIf cbTubeDia.Text = "1/2" AndAlso cbTubeWall.Text = "0.017" Then

                    cbTubeSurface.Items.Clear()
                    cbTubeSurface.Items.Add(("Smooth"))
                    cbTubeSurface.Items.Add(("Rifled"))

                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Stores the wall as a Single in iniTubeWall, so the box must hold numeric text when it gains
    ''' focus or CSng raises an exception.
    ''' </summary>
    Private Sub cbTubeWall_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbTubeWall.Enter

        DisableDesiredControls()

        iniTubeWall = CSng(Trim(cbTubeWall.Text))

    End Sub

    ''' <summary>
    ''' As with tube type, all keystrokes are discarded, so walls come only from the list.
    ''' </summary>
    Private Sub cbTubeWall_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cbTubeWall.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Only the length is checked: "0.01" reverts to the first item, while any five-character text
    ''' such as "0.016" is kept, even if it is not in the list.
    ''' </summary>
    Private Sub cbTubeWall_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbTubeWall.Leave

        If Len(cbTubeWall.Text) < 5 Then
            cbTubeWall.Text = CStr(cbTubeWall.Items.Item(0))
        End If

    End Sub

    ''' <summary>
    ''' Ignored until startupDone is set. The Integer index is converted for the ByRef Short
    ''' parameter; an index of -1 matches no case in SelectCoilType and leaves strCoilType as it
    ''' was.
    ''' </summary>
    Private Sub cboCoilType_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCoilType.SelectedIndexChanged
        If startupDone Then
            Dim coilIndex As Integer = cboCoilType.SelectedIndex
            SelectCoilType(coilIndex, True)
        End If
    End Sub

    Private Sub SelectCoilType(ByRef Index As Short, Optional ByVal doReset As Boolean = False)

        Dim JobName As String = "DEFAULT"

        ' Hides the grid, forces the first mode, and disables and greys the result boxes so the
        ' new type starts with no computed output showing.
        dgvCircuitGrid.Visible = False

        cbMode.SelectedIndex = 0
        cbConnections.Enabled = False
        txTotalBTU.Enabled = False
        txTotalBTU.TabStop = False
        txSensBTU.Enabled = False
        txSensBTU.TabStop = False
        txLDB.Enabled = False
        txLDB.TabStop = False
        txLWB.Enabled = False
        txLWB.TabStop = False
        txFaceVel.Enabled = False
        txFaceVel.TabStop = False
        txAPD.Enabled = False
        txFluidVel.Enabled = False
        txLeavingLWTGPM.Enabled = False
        txFluidPD.Enabled = False
        txFluidPD.TabStop = False
        txSConn.Enabled = False
        txRConn.Enabled = False
        txSConn.Enabled = False
        txModel.Enabled = False
        txTotalBTU.BackColor = System.Drawing.SystemColors.Control
        txSensBTU.BackColor = System.Drawing.SystemColors.Control
        txLDB.BackColor = System.Drawing.SystemColors.Control
        txLWB.BackColor = System.Drawing.SystemColors.Control
        txAPD.BackColor = System.Drawing.SystemColors.Control
        txFluidVel.BackColor = System.Drawing.SystemColors.Control
        txFaceVel.BackColor = System.Drawing.SystemColors.Control
        txLeavingLWTGPM.BackColor = System.Drawing.SystemColors.Control
        txFluidPD.BackColor = System.Drawing.SystemColors.Control

        HideAdvancedTab()

        ' When data is loaded, SeekValue is first set from the outgoing coil type, and BC also
        ' re-enables the wall box, before SaveData writes the form. JobName is then read from
        ' rsTemp; otherwise it stays "DEFAULT".
        If bolLoadflag Then
            Select Case strCoilType
                Case "CW" : SeekValue = 1
                Case "HW" : SeekValue = 2
                Case "DX" : SeekValue = 3
                Case "ST" : SeekValue = 4
                Case "BC" : SeekValue = 5 : cbTubeWall.Enabled = True
                Case "CX" : SeekValue = 6
                Case "CA" : SeekValue = 7
            End Select

            SaveData(rsTemp, Me)

            JobName = rsTemp.Fields("JobName").Value

        End If

        ' Maps the list index to the new type and record key: for example, index 2 gives "DX" with
        ' SeekValue 3, and index 6 gives "CA" with 7.
        Select Case Index
            Case 0 : strCoilType = "CW" : SeekValue = 1
            Case 1 : strCoilType = "HW" : SeekValue = 2
            Case 2 : strCoilType = "DX" : SeekValue = 3
            Case 3 : strCoilType = "ST" : SeekValue = 4
            Case 4 : strCoilType = "BC" : SeekValue = 5
            Case 5 : strCoilType = "CX" : SeekValue = 6
            Case 6 : strCoilType = "CA" : SeekValue = 7
        End Select

        If strCoilType = "BC" Then
            txQuantity.Enabled = False
        Else
            txQuantity.Enabled = True
        End If

        ' Only CA shows the advanced tab; HideAdvancedTab above hides it for every other type.
        If strCoilType = "CA" Then ShowAdvancedTab()

        cbHand.Items.Clear()
        cbHand.Items.AddRange(New Object() {"Same End", "Opposite End"})

        ' Defaults are applied for the mode forced to the first entry above.
        ResetDefaults((cbMode.Text))

        'UPGRADE_WARNING: Couldn't resolve default property of object SeekValue. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        rsTemp.Seek("=", SeekValue)
        ' After the Seek on SeekValue, the record for the new type is opened for editing; every
        ' write below goes to it until Update.
        rsTemp.Edit()

        ' The record takes the form's job name if its own name is DEFAULT in any case, "-", empty,
        ' or different from JobName. If nothing was loaded, JobName is "DEFAULT", so a record
        ' named "Pump" is overwritten as well. Or evaluates every operand; only the last test
        ' short-circuits.
        If UCase(rsTemp.Fields("JobName").Value) = "DEFAULT" _
                Or rsTemp.Fields("JobName").Value = "-" _
                Or Len(rsTemp.Fields("JobName").Value) = 0 _
                OrElse rsTemp.Fields("JobName").Value <> JobName Then
            'UPGRADE_WARNING: Couldn't resolve default property of object rsTemp.Fields(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            rsTemp.Fields("JobName").Value = Trim(txJobName.Text)
        End If

        If rsTemp.Fields("SERIAL").Value = "0" Then
            rsTemp.Fields("SERIAL").Value = "0"
        End If

        ' BC records are not touched here. Other types get their zero airflow, quantity and fin
        ' size fields filled from the form, so values already on the record win.
        If strCoilType <> "BC" Then
            If rsTemp.Fields("ACFM").Value = 0 Then rsTemp.Fields("ACFM").Value = Val(ConvertString(txInputCFM.Text))
            If rsTemp.Fields("SCFM").Value = 0 Then rsTemp.Fields("SCFM").Value = Val(GetCFMOutputValue(lbOutCFMCaption.Text))
            If rsTemp.Fields("QT").Value = 0 Then rsTemp.Fields("QT").Value = Val(txQuantity.Text)
            If rsTemp.Fields("CH").Value = 0 Then rsTemp.Fields("CH").Value = Val(txFinH.Text)
            If rsTemp.Fields("CL").Value = 0 Then rsTemp.Fields("CL").Value = Val(txFinL.Text)
        End If

        ' For water coils, tube diameter and fin material marked "-", and wall and fin thickness
        ' at zero, are filled from the current combo boxes.
        Select Case strCoilType
            Case "CW", "HW"
                Dim circuiting As Object = Trim(rsTemp.Fields("DXCircuiting").Value)
                If Trim(rsTemp.Fields("TUBEDIA").Value) = "-" Then rsTemp.Fields("TUBEDIA").Value = Trim(cbTubeDia.Text)
                If rsTemp.Fields("TT").Value = 0 Then rsTemp.Fields("TT").Value = Val(cbTubeWall.Text)
                If rsTemp.Fields("YF").Value = 0 Then rsTemp.Fields("YF").Value = Val(cbFinThickness.Text)
                If Trim(rsTemp.Fields("FM").Value) = "-" Then rsTemp.Fields("FM").Value = Trim(cbFinMaterial.Text)
        End Select

        rsTemp.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)

        ' Cleared before LoadControls and LoadDataToForm so that handlers guarded by bolLoadflag
        ' do not reset defaults while the controls are being refilled.
        bolLoadflag = False


        LoadControls()
        LoadDataToForm(True)

        ' Output fields go back to placeholders, because results from the previous type do not
        ' apply.
        cbCoilTag.Text = "-"
        txTotalBTU.Text = "0"
        txSensBTU.Text = "0"
        txLDB.Text = "0"
        txLWB.Text = "0"
        txFluidPD.Text = "0.0"
        txAPD.Text = "0.0"
        txFluidVel.Text = "0.0"
        txModel.Text = "-"

        ' DX and CX keep their connection texts; every other type shows "-".
        If strCoilType <> "DX" And strCoilType <> "CX" Then
            txSConn.Text = "-"
            txRConn.Text = "-"
        End If

        ' CW, HW and DX clear the leaving value only when the leaving-temperature option is
        ' checked; ST zeroes both velocity and leaving value.
        Select Case strCoilType
            Case "CW", "HW", "DX"
                If OptLWT.Checked Then txLeavingLWTGPM.Text = "0.0"
            Case "ST"
                txFluidVel.Text = "0"
                txLeavingLWTGPM.Text = "0"
        End Select


        ' BC fin sizes are rounded by the "#.##" format and then parsed by Val; for example,
        ' 24.456 becomes "24.46", giving 24.46, while 0 formats as an empty string and Val gives
        ' 0.
        If strCoilType = "BC" Then
            txFinH.Text = Trim(CStr(Val(String.Format("{0:#.##}", CheckFH(True)))))
            txFinL.Text = Trim(CStr(Val(String.Format("{0:#.##}", CheckFL()))))
        End If

        ' The serial number is reset to 0 every time
        ' a new coil type is selected in the wizard.
        ACD.SER = 0.0

        ' DX starts with no circuits, a smooth surface and R-410A, which also stops
        ' DXCircuiting_Click from running coils until ACD.Cir is set above zero again.
        If strCoilType = "DX" Then
            ACD.Cir = 0
            cbTubeSurface.Text = "Smooth"
            cbFluid.Text = "R-410A"
        End If

        cbConnections.Text = "Automatic Size Calculation"

        ACD.DXCircuiting = "Automatic Size Calculation"
        ' Restored so the guarded change handlers respond to the user again.
        bolLoadflag = True

        'UPGRADE_WARNING: Couldn't resolve default property of object cboCoilType. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cboCoilType.Focus()

    End Sub

    ''' <summary>
    ''' Maps the circuit-split text, trimmed and compared in upper case, to ACD.CONN values 1 to 5;
    ''' unknown text leaves CONN unchanged. Coils are run and the circuit dialog is shown modally
    ''' only when ACD.Cir is above zero, and CoilsRan is False for the length of RunCoils.
    ''' </summary>
    Private Sub DXCircuiting_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DXCircuiting.Click

        Select Case UCase(Trim(cbCircuting.Text))
            Case "NO CIRCUIT SPLITS" : ACD.CONN = 1
            Case "INTERTWINE SPLIT (50/50)" : ACD.CONN = 2
            Case "INTERTWINE/FACE SPLIT (25/25/25/25)" : ACD.CONN = 3
            Case "FACE SPLIT (1 TO 4)" : ACD.CONN = 4
            Case "INTERTWINE SPLIT (33/33/33)" : ACD.CONN = 5
        End Select

        If ACD.Cir > 0 Then
            Cursor.Current = Cursors.AppStarting

            CoilsRan = False
            RunCoils()
            CoilsRan = True

            Cursor.Current = Cursors.Default

            DXCircuitfrm.ShowDialog()

        End If

    End Sub

    ''' <summary>
    ''' A control tagged "LWB" passes its keys through untouched. Enter is always swallowed: in
    ''' SELECTION mode the last input of each type jumps to a BTU box, and in other modes the
    ''' circuit grid resets defaults and returns focus to the coil type list. Everywhere else it is
    ''' sent on as a Tab.
    ''' </summary>
    Private Sub Main_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        'UPGRADE_WARNING: Event Main.KeyPress may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If Me.ActiveControl.Tag = "LWB" Then

        ElseIf KeyAscii = System.Windows.Forms.Keys.Enter Then
            ' Zeroing the key makes the final check mark the event handled, so the Enter character
            ' never reaches the control.
            KeyAscii = 0

            Select Case strCoilType

                Case "CW"

                    Select Case UCase(cbMode.Text)
                        Case "SELECTION"
                            If Me.ActiveControl.Tag = "LWT" Then
                                txTotalBTU.Focus()
                            Else
                                SendKeys.SendWait("{TAB}")
                            End If

                        Case Else
                            If Me.ActiveControl.Tag = "CircuitGrid" Then
                                ResetDefaults(cbMode.Text)
                                cboCoilType.Focus()
                            Else
                                SendKeys.SendWait("{TAB}")
                            End If
                    End Select

                Case "HW", "BC"

                    Select Case UCase(cbMode.Text)
                        Case "SELECTION"
                            If Me.ActiveControl.Tag = "LWT" Then
                                txSensBTU.Focus()
                            Else
                                SendKeys.SendWait("{TAB}")
                            End If

                        Case Else
                            If (Me.ActiveControl.Tag = "CircuitGrid") Then
                                ResetDefaults(cbMode.Text)
                                cboCoilType.Focus()
                            Else
                                SendKeys.SendWait("{TAB}")
                            End If
                    End Select

                Case "DX"

                    Select Case UCase(cbMode.Text)
                        Case "SELECTION"
                            If Me.ActiveControl.Tag = "LiquidTemp" Then
                                txTotalBTU.Focus()
                            Else
                                SendKeys.SendWait("{TAB}")
                            End If

                        Case Else
                            If Me.ActiveControl.Tag = "CircuitGrid" Then
                                ResetDefaults(cbMode.Text)
                                cboCoilType.Focus()
                            Else
                                SendKeys.SendWait("{TAB}")
                            End If
                    End Select

                ' Steam has no circuit-grid branch: outside SELECTION mode Enter always tabs.
                Case "ST"

                    Select Case UCase(cbMode.Text)
                        Case "SELECTION"
                            If Me.ActiveControl.Tag = "SteamPressure" Then
                                txSensBTU.Focus()
                            Else
                                SendKeys.SendWait("{TAB}")
                            End If

                        Case Else
                            SendKeys.SendWait("{TAB}")
                    End Select

                ' Covers CX, CA and any other type, where the suction field is the last input in
                ' SELECTION mode.
                Case Else

                    Select Case UCase(cbMode.Text)
                        Case "SELECTION"
                            If Me.ActiveControl.Tag = "SUCT" Then
                                txTotalBTU.Focus()
                            Else
                                SendKeys.SendWait("{TAB}")
                            End If

                        Case Else
                            If Me.ActiveControl.Tag = "CircuitGrid" Then
                                ResetDefaults(cbMode.Text)
                                cboCoilType.Focus()
                            Else
                                SendKeys.SendWait("{TAB}")
                            End If
                    End Select

            End Select

        End If

        eventArgs.KeyChar = Chr(KeyAscii)

        ' Keys.None is zero, so only a cleared Enter is marked handled; other keys go through
        ' unchanged.
        If KeyAscii = System.Windows.Forms.Keys.None Then eventArgs.Handled = True

    End Sub

End Class
