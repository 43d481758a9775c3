' Returns the main form to a no-result state after a coil selection input changes. ResetDefaults
' disables saving, printing and the psychometric chart, clears the notice and circuit information,
' hides the circuit grid and clears the shared Coil_Global.bolOutsideARI flag. In rating mode it
' then disables and zeroes each output box. It also writes coil-type placeholders based on
' Coil_Global.strCoilType and retitles the standard tab. DisableDesiredControls repeats only the
' menu and toolbar step, leaving fields and flags untouched.
Partial Module Coil_General

    Public Sub ResetDefaults(ByRef SelectionType As String)
        My.Forms.MainFrm.ARINotice.Text = ""

        My.Forms.MainFrm.mnuSave.Enabled = False
        My.Forms.MainFrm.tsbSave.Enabled = False
        My.Forms.MainFrm.tsbPrint.Enabled = False
        My.Forms.MainFrm.mnuPrint.Enabled = False
        My.Forms.MainFrm.mnuPsychometricChart.Enabled = False

        My.Forms.MainFrm.LabelCircuitInfo.Text = ""
        ' This check reads the combo text rather than Coil_Global.strCoilType, and nothing here
        ' re-enables the box, so for "Steam Coil" it keeps whatever state it already had.
        If Not My.Forms.MainFrm.cboCoilType.Text = "Steam Coil" Then
            My.Forms.MainFrm.cbConnections.Enabled = False
        End If

        Coil_Global.bolOutsideARI = False
        My.Forms.MainFrm.dgvCircuitGrid.Visible = False

        With My.Forms.MainFrm

            ' UCase makes the match case-insensitive, so "Rating" and "rating" both take this
            ' branch. Any other value leaves these boxes enabled and keeps their text, apart from
            ' the overwrites below.
            If UCase(SelectionType) = "RATING" Then    'Clear outputs and disable input
                With .txLDB
                    .Enabled = False
                    .TabStop = False
                    .Text = "0"
                End With
                With .txLWB
                    .Enabled = False
                    .TabStop = False
                    .Text = "0"
                End With
                With .txTotalBTU
                    .Enabled = False
                    .TabStop = False
                    .Text = "0"
                End With
                With .txSensBTU
                    .Enabled = False
                    .TabStop = False
                    .Text = "0"
                End With
                With .txFaceVel
                    .Enabled = False
                    .TabStop = False
                    .Text = "0"
                End With
                With .txAPD
                    .Enabled = False
                    .TabStop = False
                    .Text = "0"
                End With
                With .txFluidVel
                    .Enabled = False
                    .TabStop = False
                    .Text = "0"
                End With
                With .txLeavingLWTGPM
                    .Enabled = False
                    .TabStop = False
                    .Text = "0"
                End With
                With .txFluidPD
                    .Enabled = False
                    .TabStop = False
                    .Text = "0"
                End With
                With .txRConn
                    .Enabled = False
                    .TabStop = False
                    .Text = "0"
                End With
                With .txSConn
                    .Enabled = False
                    .TabStop = False
                    .Text = "0"
                End With
                With .txModel
                    .Enabled = False
                    .TabStop = False
                    .Text = "0"
                End With
            End If 'SelectionType=Rating

            ' These assignments run after the rating block, so they replace its "0" text: APD
            ' becomes "0.0" and the model becomes "-".
            .txAPD.Text = "0.0"
            .txFluidVel.Text = "0"

            .txModel.Text = "-"

            ' For DX and CX the connection boxes keep their current text, which is "0" after a
            ' rating reset. Every other type shows "-".
            If Not Coil_Global.strCoilType = "DX" And _
                Not Coil_Global.strCoilType = "CX" Then
                .txSConn.Text = "-"
                .txRConn.Text = "-"
            End If

            ' For CW, HW and DX the leaving box is reset only while OptLWT is checked, otherwise
            ' its value stays. For ST it is always reset, and any other type leaves it as is.
            Select Case Coil_Global.strCoilType
                Case "CW", "HW", "DX"
                    If .OptLWT.Checked = True Then
                        .txLeavingLWTGPM.Text = "0"
                    End If
                Case "ST"
                    .txFluidVel.Text = "0"
                    .txLeavingLWTGPM.Text = "0"
            End Select

            .TabStandard.Text = Coil_CXAdvanced.AdvTabTitle(SelectionType)


        End With
    End Sub

    Public Sub DisableDesiredControls()
        My.Forms.MainFrm.mnuSave.Enabled = False
        My.Forms.MainFrm.tsbSave.Enabled = False
        My.Forms.MainFrm.mnuPrint.Enabled = False
        My.Forms.MainFrm.mnuPsychometricChart.Enabled = False
        My.Forms.MainFrm.tsbPrint.Enabled = False
    End Sub


End Module
