' Event handlers on the coil form's fin-per-inch, hand, mode and rows combo boxes, plus a
' steam-coil mode helper, keep the input lists, defaults and editability of the result text boxes
' consistent with the coil type in strCoilType and the mode in cbMode. A mode change rebuilds the
' rows and FPI lists. In Rating mode it fills read-only result boxes from the current rsTemp
' record; in Selection mode it clears them and unlocks the load inputs. DX, ST, BC and CX coils
' hand their mode setup to their own Set…SelectionAndRating routines. The change handlers act only
' while bolLoadflag is True, and each first calls ResetDefaults with the current mode text.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Imports System.Text
Imports CoilEngine
Imports JalleLor

Partial Friend Class MainFrm
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Checks a typed FPI against a range that depends on tube diameter, clamps it if out of range,
    ''' and keeps "Auto" as is. For example, with a "1/2" tube an entry of 20 shows the error,
    ''' becomes 14, and focus moves back. An entry of 3 becomes 8.
    ''' </summary>
    Private Sub cbFpi_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbFpi.Leave
        Dim MinVal As Single
        Dim curVal As Single
        Dim MaxVal As Single
        Dim tmpstr As String
        Dim tubeDiaStr As String
        tmpstr = cbFpi.Text.Trim.ToUpper
        tubeDiaStr = VB.Trim(cbTubeDia.Text)

        ' A diameter not listed here leaves MinVal at its default 0, so only the upper limit of 14
        ' applies. In that case a negative entry clamps to 0, which the "{0:#}" format renders as
        ' an empty string.
        Select Case tubeDiaStr
            Case "3/8"
                MinVal = 8
            Case "1/2"
                MinVal = 8
            Case "5/8"
                MinVal = 6
            Case "1-1/8"
                MinVal = 5
        End Select

        MaxVal = 14
        If tmpstr <> "AUTO" Then
            ' Val reads only the leading number, so text that isn't numeric (such as an empty box)
            ' becomes 0 and fails the minimum check.
            curVal = CSng(VB.Val(tmpstr))
            If curVal < MinVal OrElse curVal > MaxVal Then
                strMsgTitle = "Invalid # of FINS!"
                strMsgtxt = "Only " & VB.Trim(VB.Str(MinVal)) & " to " & VB.Trim(VB.Str(MaxVal)) & " Fins Per Inch are valid." & vbCr & "Please re-enter # Fins Per Inch if desired."
                ' strFocusFieldName is set before the message is shown so that
                ' SetFocusToCoilControl below can return the FPI control.
                strFocusFieldName = "FPI"
                DisplayErrorMessage(strMsgtxt, strMsgTitle)

                If curVal < MinVal Then curVal = MinVal
                If curVal > MaxVal Then curVal = MaxVal
                cbFpi.Text = String.Format("{0:#}", curVal)
                CoilControl = SetFocusToCoilControl()
                CoilControl.Focus()
                ' The reference is cleared once focus is set, so CoilControl holds nothing between
                ' events.
                CoilControl = Nothing
            End If
            ' For CW and HW in Selection mode, any numeric FPI entry, even a valid one, sets Rows
            ' back to "Auto".
            If (strCoilType = "CW" OrElse strCoilType = "HW") AndAlso cbMode.Text.Trim.ToUpper = "SELECTION" Then
                cbRows.Text = "Auto"
            End If
        End If
        lblStatus.Text = "Ready"
    End Sub

    ''' <summary>
    ''' ResetDefaults runs only while bolLoadflag is True, so setting the hand in code while that
    ''' flag is False triggers no reset.
    ''' </summary>
    Private Sub cbHand_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbHand.SelectedIndexChanged
        If bolLoadflag = True Then
            Call ResetDefaults(cbMode.Text)
        End If
    End Sub

    Private Sub cbHand_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbHand.Enter
        DisableDesiredControls()
    End Sub

    ''' <summary>
    ''' Every key is replaced by character 0 and marked handled, so the hand can change only by
    ''' picking from the list. Under Option Strict Off, Handled = 1 converts to True.
    ''' </summary>
    Private Sub cbHand_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cbHand.KeyPress
        ' This routine makes the control uneditable from the keyboard
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Disable all key strokes
        KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = 1
        End If
    End Sub


    ''' <summary>
    ''' Text that doesn't match an item falls back to the first item. The list must hold at least
    ''' one item, or Items(0) throws.
    ''' </summary>
    Private Sub cbHand_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbHand.Leave
        If Not cbHand.Items.Contains(VB.Trim(cbHand.Text)) Then
            ' Load Default
            cbHand.Text = CStr(cbHand.Items(0))
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the rows and FPI lists and the result boxes for the new mode, then sets the save
    ''' commands and connection fields for that mode.
    ''' </summary>
    Private Sub cbMode_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbMode.SelectedIndexChanged
        Dim strRows As String
        Dim strFPi As String

        If bolLoadflag = True Then
            Call ResetDefaults(cbMode.Text)

            ' The current rows and FPI text is captured after ResetDefaults but before the lists
            ' are cleared. This lets a numeric choice survive a switch into Rating mode, while
            ' "Auto" is swapped for a fixed default.
            strRows = cbRows.Text.ToUpper.Trim
            strFPi = cbFpi.Text.ToUpper.Trim


            Select Case strCoilType
                Case "CW", "HW"

                    Select Case UCase(cbMode.Text)
                        Case "RATING"
                            lbRow.Text = "Rows"
                            lbFpi.Text = "FPI"
                            cbRows.Items.Clear()
                            ' Only HW coils offer a single row. The list skips 7, 9 and 11.
                            If strCoilType = "HW" Then
                                cbRows.Items.Add("1")
                            End If
                            cbRows.Items.Add("2")
                            cbRows.Items.Add("3")
                            cbRows.Items.Add("4")
                            cbRows.Items.Add("5")
                            cbRows.Items.Add("6")
                            cbRows.Items.Add("8")
                            cbRows.Items.Add("10")
                            cbRows.Items.Add("12")
                            ' Rating has no "Auto" entry, so "Auto" becomes 2 rows for CW or 1 row
                            ' for HW.
                            If strRows <> "AUTO" Then
                                cbRows.Text = strRows
                            Else
                                If strCoilType = "CW" Then
                                    cbRows.Text = "2"
                                Else
                                    cbRows.Text = "1"
                                End If
                            End If
                            cbFpi.Items.Clear()
                            ' Only a "5/8" tube adds 6 and 7 FPI, matching the lower minimum of 6
                            ' that cbFpi_Leave allows for that size.
                            If cbTubeDia.Text = "5/8" Then
                                cbFpi.Items.Add("6")
                                cbFpi.Items.Add("7")
                            End If
                            cbFpi.Items.Add("8")
                            cbFpi.Items.Add("9")
                            cbFpi.Items.Add("10")
                            cbFpi.Items.Add("11")
                            cbFpi.Items.Add("12")
                            cbFpi.Items.Add("13")
                            cbFpi.Items.Add("14")
                            If strFPi <> "AUTO" Then
                                cbFpi.Text = strFPi
                            Else
                                ' An FPI of "Auto" becomes 14 in Rating mode.
                                cbFpi.Text = "14"
                            End If
                            ' The reads below take their values from whichever rsTemp record is
                            ' current after this seek on SeekValue.
                            rsTemp.Seek("=", SeekValue)
                            txTotalBTU.Enabled = False
                            txTotalBTU.TabStop = False
                            txTotalBTU.ReadOnly = True
                            txTotalBTU.BackColor = System.Drawing.SystemColors.Control
                            ' "{0:###,##0}" adds thousands separators and no decimals; for
                            ' example, 12345.6 displays as "12,346".
                            txTotalBTU.Text = VB.Trim(String.Format("{0:###,##0}", rsTemp.Fields("TTH").Value))
                            txSensBTU.Enabled = False
                            txSensBTU.TabStop = False
                            txSensBTU.ReadOnly = True
                            txSensBTU.BackColor = System.Drawing.SystemColors.Control
                            txSensBTU.Text = VB.Trim(String.Format("{0:###,##0}", rsTemp.Fields("TSH").Value))
                            txLDB.Enabled = False
                            txLDB.TabStop = False
                            txLDB.ReadOnly = True
                            txLDB.BackColor = System.Drawing.SystemColors.Control
                            ' The value is formatted to one decimal, then passed through Val, Str
                            ' and Trim, which drops a trailing ".0". For example, 55.0 shows as
                            ' "55" and 55.46 shows as "55.5"; Trim removes the leading space that
                            ' Str puts before positive numbers.
                            txLDB.Text = VB.Trim(VB.Str(VB.Val(String.Format("{0:0.0}", rsTemp.Fields("LDB").Value))))
                            txLWB.Enabled = False
                            txLWB.TabStop = False
                            txLWB.ReadOnly = True
                            txLWB.BackColor = System.Drawing.SystemColors.Control
                            txLWB.Text = VB.Trim(VB.Str(VB.Val(String.Format("{0:0.0}", rsTemp.Fields("LWB").Value))))
                            txFaceVel.Enabled = False
                            txFaceVel.TabStop = False
                            txFaceVel.ReadOnly = True
                            txFaceVel.Text = VB.Trim(VB.Str(VB.Val(String.Format("{0:0.0}", rsTemp.Fields("FaceVel").Value))))
                            txFaceVel.BackColor = System.Drawing.SystemColors.Control
                            txAPD.Enabled = False
                            txAPD.ReadOnly = True
                            ' "{0:0.0#}" keeps one or two decimals before the same Val/Str/Trim
                            ' pass, so 0.50 shows as "0.5" and 0.456 shows as "0.46".
                            txAPD.Text = VB.Trim(VB.Str(VB.Val(String.Format("{0:0.0#}", rsTemp.Fields("APD").Value))))
                            txAPD.BackColor = System.Drawing.SystemColors.Control
                            txFluidVel.Enabled = False
                            txFluidVel.ReadOnly = True
                            txFluidVel.Text = VB.Trim(VB.Str(VB.Val(String.Format("{0:0.0#}", rsTemp.Fields("FluidVel").Value))))
                            txFluidVel.BackColor = System.Drawing.SystemColors.Control
                            txLeavingLWTGPM.Enabled = False
                            txLeavingLWTGPM.ReadOnly = True
                            txLeavingLWTGPM.Text = VB.Trim(VB.Str(VB.Val(String.Format("{0:0.0}", rsTemp.Fields("LWT").Value))))
                            txLeavingLWTGPM.BackColor = System.Drawing.SystemColors.Control
                            ' Leaving wet bulb applies only to CW; HW hides the box and its
                            ' labels.
                            Select Case strCoilType
                                Case "CW"
                                    lbLWB.Visible = True
                                    lbLWBUnits.Visible = True
                                    txLWB.Visible = True
                                Case "HW"
                                    lbLWB.Visible = False
                                    lbLWBUnits.Visible = False
                                    txLWB.Visible = False
                            End Select
                            txFluidPD.Enabled = False
                            txFluidPD.TabStop = False
                            txFluidPD.ReadOnly = True
                            txFluidPD.BackColor = System.Drawing.SystemColors.Control
                            txFluidPD.Text = VB.Trim(VB.Str(VB.Val(String.Format("{0:0.0#}", rsTemp.Fields("DP").Value))))

                        ' Selection mode offers "Auto" first and selects it for both rows and FPI.
                        ' It then unlocks the load inputs and zeroes the result boxes so that
                        ' values from an earlier rating don't remain.
                        Case "SELECTION"
                            DesiredSER = 0
                            cbRows.Items.Clear()
                            cbRows.Items.Add("Auto")
                            If strCoilType = "HW" Then
                                cbRows.Items.Add("1")
                            End If
                            cbRows.Items.Add("2")
                            cbRows.Items.Add("3")
                            cbRows.Items.Add("4")
                            cbRows.Items.Add("5")
                            cbRows.Items.Add("6")
                            cbRows.Items.Add("8")
                            cbRows.Items.Add("10")
                            cbRows.Items.Add("12")
                            cbRows.Text = "Auto"

                            cbFpi.Items.Clear()
                            cbFpi.Items.Add("Auto")
                            If cbTubeDia.Text = "5/8" Then
                                cbFpi.Items.Add("6")
                                cbFpi.Items.Add("7")
                            End If
                            cbFpi.Items.Add("8")
                            cbFpi.Items.Add("9")
                            cbFpi.Items.Add("10")
                            cbFpi.Items.Add("11")
                            cbFpi.Items.Add("12")
                            cbFpi.Items.Add("13")
                            cbFpi.Items.Add("14")
                            cbFpi.Text = "Auto"

                            txTotalBTU.Enabled = True
                            txTotalBTU.TabStop = True
                            txTotalBTU.ReadOnly = False
                            txTotalBTU.Text = "0"
                            txTotalBTU.BackColor = System.Drawing.SystemColors.Window
                            txSensBTU.Enabled = True
                            txSensBTU.TabStop = True
                            txSensBTU.ReadOnly = False
                            txSensBTU.Text = "0"
                            txSensBTU.BackColor = System.Drawing.SystemColors.Window
                            txLDB.Enabled = True
                            txLDB.TabStop = True
                            txLDB.ReadOnly = False
                            txLDB.Text = "0"
                            txLDB.BackColor = System.Drawing.SystemColors.Window
                            txLWB.Enabled = True
                            txLWB.TabStop = True
                            txLWB.ReadOnly = False
                            txLWB.Text = "0"
                            txLWB.BackColor = System.Drawing.SystemColors.Window
                            txAPD.Text = "0"
                            txAPD.BackColor = System.Drawing.SystemColors.Control
                            txFluidVel.BackColor = System.Drawing.SystemColors.Control
                            txFaceVel.BackColor = System.Drawing.SystemColors.Control
                            txLeavingLWTGPM.BackColor = System.Drawing.SystemColors.Control
                            txFluidVel.Text = "0"
                            txLeavingLWTGPM.Text = "0"

                            txFluidPD.ReadOnly = False
                            txFluidPD.Enabled = True
                            txFluidPD.TabStop = True
                            txFluidPD.BackColor = System.Drawing.SystemColors.Window

                            ' CW and HW get different fluid pressure drop defaults. HW also hides
                            ' total BTU and leaving wet bulb, leaving sensible BTU and leaving dry
                            ' bulb as its load inputs.
                            Select Case strCoilType
                                Case "CW"
                                    lbLWB.Visible = True
                                    lbLWBUnits.Visible = True
                                    txLWB.Visible = True
                                    txTotalBTU.Visible = True
                                    lbTotalBTU.Visible = True
                                    lbTotalBTUUnits.Visible = True
                                    txFluidPD.Text = "23"
                                Case "HW"
                                    lbLWB.Visible = False
                                    lbLWBUnits.Visible = False
                                    txLWB.Visible = False
                                    txTotalBTU.Visible = False
                                    lbTotalBTU.Visible = False
                                    lbTotalBTUUnits.Visible = False
                                    txFluidPD.Text = "15"
                            End Select
                            ' Connection and model text is cleared because it belongs to a rated
                            ' result, which Selection hasn't produced yet.
                            txSConn.Text = ""
                            txRConn.Text = ""
                            txModel.Text = ""
                    End Select


                ' SetDXSelectionAndRating runs first; the lists below are then rebuilt over
                ' whatever it set.
                Case "DX"
                    SetDXSelectionAndRating(cbMode.Text)


                    Select Case UCase(cbMode.Text)
                        Case "RATING"
                            cbRows.Enabled = True
                            cbRows.Items.Clear()
                            cbRows.Items.Add("2")
                            cbRows.Items.Add("3")
                            cbRows.Items.Add("4")
                            cbRows.Items.Add("5")
                            cbRows.Items.Add("6")
                            cbRows.Items.Add("8")
                            cbRows.Items.Add("10")
                            cbRows.Items.Add("12")

                            ' For DX, "Auto" becomes 6 rows and 8 FPI in Rating mode. The DX rows
                            ' list has no single-row entry.
                            If strRows <> "AUTO" Then
                                cbRows.Text = strRows
                            Else
                                cbRows.Text = "6"
                            End If

                            cbFpi.Enabled = True
                            cbFpi.Items.Clear()
                            If cbTubeDia.Text = "5/8" Then
                                cbFpi.Items.Add("6")
                                cbFpi.Items.Add("7")
                            End If
                            cbFpi.Items.Add("8")
                            cbFpi.Items.Add("9")
                            cbFpi.Items.Add("10")
                            cbFpi.Items.Add("11")
                            cbFpi.Items.Add("12")
                            cbFpi.Items.Add("13")
                            cbFpi.Items.Add("14")
                            If strFPi <> "AUTO" Then
                                cbFpi.Text = strFPi
                            Else
                                cbFpi.Text = "8"
                            End If
                        Case "SELECTION"
                            lbRow.Text = "Rows"
                            lbFpi.Text = "FPI"
                            cbRows.Items.Clear()
                            cbRows.Items.Add("Auto")
                            cbRows.Items.Add("2")
                            cbRows.Items.Add("3")
                            cbRows.Items.Add("4")
                            cbRows.Items.Add("5")
                            cbRows.Items.Add("6")
                            cbRows.Items.Add("8")
                            cbRows.Items.Add("10")
                            cbRows.Items.Add("12")
                            cbRows.Text = "Auto"
                            ' In DX Selection the rows and FPI boxes are set to "Auto" and
                            ' disabled, so the user can't pick a fixed value.
                            cbRows.Enabled = False

                            cbFpi.Items.Clear()
                            cbFpi.Items.Add("Auto")
                            If cbTubeDia.Text = "5/8" Then
                                cbFpi.Items.Add("6")
                                cbFpi.Items.Add("7")
                            End If
                            cbFpi.Items.Add("8")
                            cbFpi.Items.Add("9")
                            cbFpi.Items.Add("10")
                            cbFpi.Items.Add("11")
                            cbFpi.Items.Add("12")
                            cbFpi.Items.Add("13")
                            cbFpi.Items.Add("14")
                            cbFpi.Text = "Auto"
                            cbFpi.Enabled = False
                    End Select


                ' Steam, booster and CX coils do their whole mode setup in their own routines, so
                ' the list rebuilding above doesn't apply to them.
                Case "ST"
                    SetSteamCoilSelectionAndRating(cbMode.Text)

                Case "BC"
                    SetBoosterCoilSelectionAndRating(cbMode.Text)

                Case "CX"
                    SetCXCoilSelectionAndRating(cbMode.Text)

            End Select


            ' This block runs for every coil type after the type-specific setup. Selection
            ' disables Save and the computed fields, while any other mode text enables Save.
            ' Connection and model boxes are disabled in both cases.
            Select Case UCase(cbMode.Text)
                Case "SELECTION"
                    mnuSave.Enabled = False
                    tsbSave.Enabled = False
                    txAPD.Enabled = False

                    txFaceVel.Enabled = False
                    txFaceVel.TabStop = False

                    txLeavingLWTGPM.Enabled = False
                    txFluidVel.Enabled = False

                    txRConn.Enabled = False
                    txSConn.Enabled = False
                    txModel.Enabled = False
                Case Else
                    mnuSave.Enabled = True
                    tsbSave.Enabled = True
                    txRConn.Enabled = False
                    txSConn.Enabled = False
                    txModel.Enabled = False
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Sets up steam-coil controls for "RATING" or "SELECTION". Any other value leaves the controls
    ''' unchanged. It doesn't rebuild the rows or FPI lists.
    ''' </summary>
    Private Sub SetSteamCoilSelectionAndRating(ByRef SelectionMode As Object)
        Select Case SelectionMode
            Case "RATING"
                lbRow.Text = "Rows"
                lbFpi.Text = "FPI"

                ' As in the CW/HW rating path, the result boxes below read from the rsTemp record
                ' current after seeking SeekValue.
                rsTemp.Seek("=", SeekValue)

                txTotalBTU.Enabled = False
                txTotalBTU.TabStop = False
                txTotalBTU.ReadOnly = True
                txTotalBTU.Text = VB.Trim(String.Format("{0:###,##0}", rsTemp.Fields("TTH").Value))
                txSensBTU.Enabled = False
                txSensBTU.TabStop = False
                txSensBTU.ReadOnly = True
                txSensBTU.Text = VB.Trim(String.Format("{0:###,##0}", rsTemp.Fields("TSH").Value))
                txLDB.Enabled = False
                txLDB.TabStop = False
                txLDB.ReadOnly = True
                ' Unlike the CW/HW path, this passes Val's Double straight to Trim, which converts
                ' it to text without Str's leading space. As before, a trailing ".0" is still
                ' dropped.
                txLDB.Text = VB.Trim(VB.Val(String.Format("{0:0.0}", rsTemp.Fields("LDB").Value)))
                txFaceVel.Enabled = False
                txFaceVel.TabStop = False
                txFaceVel.ReadOnly = True
                ' "{0:#.0}" has no leading zero, so 0.5 formats as ".5". Val then reads it back as
                ' 0.5, and the box shows "0.5".
                txFaceVel.Text = VB.Trim(VB.Val(String.Format("{0:#.0}", rsTemp.Fields("FaceVel").Value)))
                txFluidVel.Enabled = False
                txFluidVel.ReadOnly = True
                txLeavingLWTGPM.Enabled = False
                txLeavingLWTGPM.ReadOnly = True
                txAPD.Enabled = False
                txAPD.ReadOnly = True
                txAPD.Text = VB.Trim(VB.Val(String.Format("{0:0.0#}", rsTemp.Fields("APD").Value)))

            Case "SELECTION"
                ' In steam Selection the rows and FPI boxes act as limits; the labels change to
                ' say so and the boxes start at 1 row and 14 FPI.
                lbRow.Text = "Minimum Rows"
                cbRows.Text = "1"
                lbFpi.Text = "Maximum FPI"
                cbFpi.Text = "14"

                txTotalBTU.Enabled = True
                txTotalBTU.TabStop = True
                txTotalBTU.ReadOnly = False
                txTotalBTU.Text = "0"
                txTotalBTU.BackColor = System.Drawing.SystemColors.Window
                txSensBTU.Enabled = True
                txSensBTU.TabStop = True
                txSensBTU.ReadOnly = False
                txSensBTU.Text = "0"
                txSensBTU.BackColor = System.Drawing.SystemColors.Window
                txLDB.Enabled = True
                txLDB.TabStop = True
                txLDB.ReadOnly = False
                txLDB.Text = "0"
                txLDB.BackColor = System.Drawing.SystemColors.Window
                txAPD.Text = "0"
                txModel.Text = ""
                txAPD.BackColor = System.Drawing.SystemColors.Control
                txFluidVel.BackColor = System.Drawing.SystemColors.Control
                txFaceVel.BackColor = System.Drawing.SystemColors.Control
                txLeavingLWTGPM.BackColor = System.Drawing.SystemColors.Control
        End Select
    End Sub
    Private Sub cbMode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbMode.Enter
        DisableDesiredControls()
    End Sub


    ''' <summary>
    ''' Like the hand box, every keystroke is swallowed, so the mode changes only through list
    ''' selection.
    ''' </summary>
    Private Sub cbMode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cbMode.KeyPress
        ' This routine makes the control uneditable from the keyboard
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Disable all key strokes
        KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = 1
        End If
    End Sub


    ''' <summary>
    ''' Text matching either of the first two items is kept; anything else reverts to the first
    ''' item. The list must hold at least two items, or Items(1) throws.
    ''' </summary>
    Private Sub cbMode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbMode.Leave
        Select Case VB.Trim(cbMode.Text)
            Case cbMode.Items(0)
            Case cbMode.Items(1)
            Case Else
                ' Load Default
                cbMode.Text = CStr(cbMode.Items(0))
        End Select
    End Sub

    ''' <summary>
    ''' After ResetDefaults, booster coils get a single FPI choice tied to the row count: 1 row
    ''' gives 10 FPI and 2 rows give 8. Any other row count leaves the FPI list empty.
    ''' </summary>
    Private Sub cbRows_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbRows.SelectedIndexChanged
        If bolLoadflag = True Then
            Call ResetDefaults(cbMode.Text)

            If strCoilType = "BC" Then
                cbFpi.Items.Clear()
                Select Case cbRows.Text
                    Case "1"
                        cbFpi.Items.Add("10")
                        cbFpi.Text = "10"
                    Case "2"
                        cbFpi.Items.Add("8")
                        cbFpi.Text = "8"
                End Select
            End If
            ' Applies only when CoilSelectionBuild equals one of the two CompanyBuild values
            ' tested here, and only for a "1/2" tube on CW or HW coils.
            If Coil_Global.CoilSelectionBuild = Coil_Global.CompanyBuild.Test Or Coil_Global.CoilSelectionBuild = Coil_Global.CompanyBuild.TELVINIA Then
                If cbTubeDia.Text = "1/2" AndAlso (strCoilType.ToUpper = "CW" OrElse strCoilType.ToUpper = "HW") Then
                    cbFinType.Items.Clear()
                    ' AndAlso keeps "Auto" from reaching Convert.ToInt32, which would throw on
                    ' text that isn't numeric. Both branches list only "Standard"; the fin type
                    ' controls show only for 4 or more rows. For example, "4" shows them, while
                    ' "3" or "Auto" hides them.
                    If (Not cbRows.Text.Trim.ToUpper = "AUTO") AndAlso (System.Convert.ToInt32(cbRows.Text) >= 4) Then
                        cbFinType.Items.Add("Standard")
                        lbFinType.Visible = True
                        cbFinType.Visible = True
                    Else
                        cbFinType.Items.Add("Standard")
                        lbFinType.Visible = False
                        cbFinType.Visible = False
                    End If
                End If
            End If

        End If
    End Sub
End Class
