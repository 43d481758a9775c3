Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists, labels and visible inputs for strCoilType. The values come afterwards from
    ''' LoadDataToForm.
    ''' </summary>
    Public Sub LoadControls()
        Dim isWater As Boolean = (strCoilType = "CW" Or strCoilType = "HW" Or strCoilType = "BC")
        Dim isRefrigerant As Boolean = (strCoilType = "DX" Or strCoilType = "CX")

        ' The list and tab show the coil in use (after Open and Delete Jobs too); startupDone is held
        ' off so the list's change handler does not save and reset the coil.
        Dim started As Boolean = startupDone
        startupDone = False
        ' SeekValue serves both as the record key for rsTemp.Seek and as the list position plus
        ' one, so SeekValue 1 selects item 0, which is the CW entry that start-up pairs with it.
        cboCoilType.SelectedIndex = SeekValue - 1
        ' The saved value is put back rather than True, so a call made during start-up, while
        ' startupDone is still False, leaves it False.
        startupDone = started
        ' The advanced tab is hidden for every type first, so a switch from CA back to another
        ' type restores the standard tab; a CA coil then shows the advanced tab again at once.
        HideAdvancedTab()
        If strCoilType = "CA" Then
            ShowAdvancedTab()
            AdvLoadControls(adv_cbMode.Text, rsTemp)
            ' CA returns here, so none of the standard lists below are rebuilt for it; its
            ' controls come from the advanced mode and the shared recordset.
            Exit Sub
        End If

        cbDuty.Items.Clear()
        Select Case strCoilType
            Case "CW", "DX"
                cbDuty.Items.Add("Cooling")
            Case "ST"
                cbDuty.Items.Add("Standard Steam")
                cbDuty.Items.Add("Steam Distributing")
            Case Else
                cbDuty.Items.Add("Heating")
        End Select
        ' Every duty list holds at least one entry, so Items(0) exists: Cooling for CW and DX,
        ' Standard Steam for ST, and Heating for HW, BC, CX and any other type.
        cbDuty.Text = CStr(cbDuty.Items(0))

        cbFluid.Items.Clear()
        If isRefrigerant Then
            ' The refrigerant list is shared by DX and CX, and R-410A becomes the default because
            ' it is listed first.
            cbFluid.Items.AddRange(New Object() {"R-410A", "R-22", "R-407C", "R-134A"})
        ElseIf strCoilType = "ST" Then
            cbFluid.Items.Add("Steam")
        Else
            cbFluid.Items.AddRange(New Object() {"Water", "Ethylene", "Propylene"})
        End If
        cbFluid.Text = CStr(cbFluid.Items(0))

        cbTubeDia.Items.Clear()
        Select Case strCoilType
            Case "BC"
                cbTubeDia.Items.Add("1/2")
            Case "ST"
                cbTubeDia.Items.Add("5/8")
            Case Else
                cbTubeDia.Items.AddRange(New Object() {"1/2", "5/8"})
        End Select
        ' The last size is the default: 5/8 for every type except BC, whose only size is 1/2.
        cbTubeDia.Text = CStr(cbTubeDia.Items(cbTubeDia.Items.Count - 1))

        cbRows.Enabled = True
        cbFpi.Enabled = True
        cbFinThickness.Enabled = True
        ' BC offers one or two rows, HW and ST start at one, and the other types start at two; the
        ' lists skip 7, 9 and 11.
        cbRows.Items.Clear()
        Select Case strCoilType
            Case "BC"
                cbRows.Items.AddRange(New Object() {"1", "2"})
            Case "HW", "ST"
                cbRows.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "8", "10", "12"})
            Case Else
                cbRows.Items.AddRange(New Object() {"2", "3", "4", "5", "6", "8", "10", "12"})
        End Select
        lbRow.Text = "Rows"
        lbFpi.Text = "FPI"

        ' Walls, fin thicknesses and FPI follow the tube size (cbTubeDia_SelectedIndexChanged).
        If strCoilType = "BC" Then
            ' A booster coil has one fixed, locked fin thickness.
            cbFinThickness.Items.Clear()
            cbFinThickness.Items.Add("0.008")
            cbFinThickness.Text = "0.008"
            cbFinThickness.Enabled = False
        End If

        cbTubeType.Items.Clear()
        cbTubeType.Items.AddRange(New Object() {"Plain", "Rifled"})
        cbTubeType.Text = "Plain"
        cbTubeSurface.Items.Clear()
        cbTubeSurface.Items.Add("Smooth")
        cbTubeSurface.Text = "Smooth"

        cbCasing.Items.Clear()
        cbCasing.Items.AddRange(New Object() {"Flanged", "Slip & Drive"})
        cbCasing.Text = "Flanged"

        cbCircuting.Items.Clear()
        cbCircuting.Items.AddRange(New Object() {"No Circuit Splits", "Intertwine Split (50/50)", "Intertwine/Face Split (25/25/25/25)", "Face Split (1 to 4)"})
        ' No Circuit Splits is the default because it is the first entry.
        cbCircuting.Text = CStr(cbCircuting.Items(0))

        cbConnections.Items.Clear()
        cbConnections.Items.Add("Automatic Size Calculation")
        cbConnections.Text = "Automatic Size Calculation"

        ' Inputs each coil type reads (SaveData and the Check routines name them).
        lbTubeType.Visible = Not isRefrigerant : cbTubeType.Visible = Not isRefrigerant
        ' Tube surface, for refrigerant coils, and tube type (Plain or Rifled), for the rest, are
        ' shown in exclusive pairs.
        lbTubeSurface.Visible = isRefrigerant : cbTubeSurface.Visible = isRefrigerant
        lbCasing.Visible = (strCoilType = "BC") : cbCasing.Visible = (strCoilType = "BC")
        lbCircuiting.Visible = isRefrigerant : cbCircuting.Visible = isRefrigerant
        ' Only DX shows the circuiting panel; CX shares the circuiting list but not the panel.
        DXCircuiting.Visible = (strCoilType = "DX")
        lbHand.Visible = True : cbHand.Visible = True
        ' Connections are hidden for refrigerant coils; LoadDataToForm shows them again for a
        ' 1-1/8 steam coil.
        lbConnection.Visible = Not isRefrigerant : cbConnections.Visible = Not isRefrigerant
        ' Fin type stays hidden for every standard coil type.
        lbFinType.Visible = False : cbFinType.Visible = False

        ' Only the cooling coils, CW and DX, use wet-bulb temperatures.
        Dim showWB As Boolean = (strCoilType = "CW" Or strCoilType = "DX")
        lbEWB.Visible = showWB : txEWB.Visible = showWB : lbEWBUnits.Visible = showWB
        lbLWB.Visible = showWB : txLWB.Visible = showWB : lbLWBUnits.Visible = showWB
        ' Only a hot water selection hides the total (cbMode_SelectedIndexChanged).
        Dim showTotal As Boolean = Not (strCoilType = "HW" And UCase(cbMode.Text) = "SELECTION")
        ' A hot water coil in Rating mode still shows the total; only the HW and Selection pair
        ' hides it.
        lbTotalBTU.Visible = showTotal : txTotalBTU.Visible = showTotal : lbTotalBTUUnits.Visible = showTotal

        ' Steam hides the fluid list because that list holds nothing but Steam.
        lbFluid.Visible = (strCoilType <> "ST") : cbFluid.Visible = (strCoilType <> "ST")
        ' Fluid weight starts hidden for all types; LoadDataToForm shows it for a water-type coil
        ' whose fluid is not Water.
        lbFluidWeight.Visible = False : txFluidWeight.Visible = False : lbFluidWeightUnits.Visible = False
        FluidFoulingInterior.Visible = isWater : FluidFoulingLable.Visible = isWater
        lbEWT.Visible = Not isRefrigerant : txEWT.Visible = Not isRefrigerant : lbEWTUnits.Visible = Not isRefrigerant
        ' The LWT/GPM choice applies only to water-type coils.
        LWTGPMfrm.Visible = isWater
        lbEnteringLWTGPMUnits.Visible = isWater AndAlso OptLWT.Checked
        lbSuctTemp.Visible = isRefrigerant : txSuctTemp.Visible = isRefrigerant : lbSuctTempUnits.Visible = isRefrigerant
        lbSHVapTemp.Visible = isRefrigerant : txSHVapTemp.Visible = isRefrigerant : lbSHVapTempUnits.Visible = isRefrigerant
        lbLiqTemp.Visible = isRefrigerant : txLiqTemp.Visible = isRefrigerant : lbLiqTempUnits.Visible = isRefrigerant

        ' Steam keeps its pressure in the EWT box and its temperature and condensate in the
        ' fluid velocity and leaving boxes; a condenser keeps condensing, vapour and bubble
        ' temperatures in the suction, superheat and leaving boxes (SaveData).
        Select Case strCoilType
            ' Steam reuses the EWT, fluid velocity and leaving boxes for pressure, steam
            ' temperature and condensate rate.
            Case "ST"
                lbEWT.Text = "STMP" : lbEWTUnits.Text = "psig"
                lbFluidVel.Text = "Steam Temp" : lbFluidVelUnits.Text = "dF"
                lbLeavingLWTGPM.Text = "Cond. Rate" : lbLeavingLWTGPMUnits.Text = "lb/hr"
            ' DX and CX leave lbEWT unchanged, which is harmless because the EWT box is hidden for
            ' refrigerant coils.
            Case "DX"
                lbSuctTemp.Text = "Suction Temp" : lbSHVapTemp.Text = "Superheat"
                lbFluidVel.Text = "Circuits" : lbFluidVelUnits.Text = ""
                lbLeavingLWTGPM.Text = "Circuit Load" : lbLeavingLWTGPMUnits.Text = "tons"
            Case "CX"
                lbSuctTemp.Text = "Cond. Temp" : lbSHVapTemp.Text = "Vapor Temp"
                lbFluidVel.Text = "Circuits" : lbFluidVelUnits.Text = ""
                lbLeavingLWTGPM.Text = "Bubble Temp" : lbLeavingLWTGPMUnits.Text = "dF"
            Case Else
                lbEWT.Text = "EWT" : lbEWTUnits.Text = "dF"
                lbFluidVel.Text = "Fluid Velocity" : lbFluidVelUnits.Text = "fps"
                ' With OptLWT checked the leaving box holds the flow, so it reads GPM and hides
                ' its dF units; with OptGPM it reads LWT in dF. This matches the box swap in
                ' LoadDataToForm.
                lbLeavingLWTGPM.Text = If(OptLWT.Checked, "GPM", "LWT")
                lbLeavingLWTGPMUnits.Text = "dF"
                lbLeavingLWTGPMUnits.Visible = Not OptLWT.Checked
        End Select
        ' Refrigerant pressure drop is shown in psi, and liquid pressure drop in feet of head.
        lbFluidPDUnits.Text = If(isRefrigerant, "psi", "feet")

        ' A booster coil's quantity cannot be edited.
        txQuantity.Enabled = (strCoilType <> "BC")
    End Sub

    ''' <summary>
    ''' The mirror of SaveData: the record at SeekValue onto the form, ACD and the circuit table.
    ''' With bolSameJob the job name and coil tag typed on the form are kept (a change of coil
    ''' type); otherwise they come from the record (New, Open, Delete).
    ''' </summary>
    Public Sub LoadDataToForm(ByVal bolSameJob As Boolean)
        ' The form and LoadControls share rsTemp, whose PrimaryKey index is set at start-up. The
        ' values below are only assigned where the lists LoadControls built for the same
        ' strCoilType contain them, so LoadControls must run first.
        Dim rs As DAO.Recordset = rsTemp
        rs.Seek("=", SeekValue)

        If Not bolSameJob Then
            txJobName.Text = Trim(rs.Fields("JobName").Value)
            cbCoilTag.Text = Trim(rs.Fields("ID").Value)
        End If

        ' The job name and tag are already set above, and a CA coil hands the rest of the record
        ' to the advanced loader.
        If strCoilType = "CA" Then
            AdvLoadDataToForm(rs)
            Exit Sub
        End If

        txQuantity.Text = Trim(Str(rs.Fields("QT").Value))
        ' Format, then Val, Str and Trim drop trailing zeros and the leading space that Str adds
        ' for positive numbers: 24.50 gives "24.5" and 24.0 gives "24".
        txFinH.Text = Trim(Str(Val(String.Format("{0:0.##}", rs.Fields("CH").Value))))
        txFinL.Text = Trim(Str(Val(String.Format("{0:0.##}", rs.Fields("CL").Value))))
        ' A steam coil's tube size gives its duty: 1-1/8 tubes are steam distributing.
        If strCoilType = "ST" AndAlso Trim(rs.Fields("TUBEDIA").Value) = "1-1/8" Then
            ' Index 1 is Steam Distributing. The tube list is cut to the single 1-1/8 size, and
            ' the hand list gives way to connection types, which such a coil keeps in the HAND
            ' field.
            cbDuty.SelectedIndex = 1
            cbTubeDia.Items.Clear()
            cbTubeDia.Items.Add("1-1/8")
            cbConnections.Items.Clear()
            cbConnections.Items.AddRange(New Object() {"Type NS - Same End", "Type NO - Opp.End", "Type NOD - 2 Supplies, Opp.End"})
            lbConnection.Visible = True : cbConnections.Visible = True
            lbHand.Visible = False : cbHand.Visible = False
        End If
        ' A stored size missing from the list leaves the default that LoadControls chose.
        If cbTubeDia.Items.Contains(Trim(rs.Fields("TUBEDIA").Value)) Then cbTubeDia.Text = Trim(rs.Fields("TUBEDIA").Value)
        ' A zero row count or FPI in the record keeps the list's default.
        If rs.Fields("Row").Value > 0 Then cbRows.Text = Trim(Str(rs.Fields("Row").Value))
        If rs.Fields("FPI").Value > 0 Then cbFpi.Text = Trim(Str(rs.Fields("FPI").Value))
        FluidFoulingInterior.Text = String.Format("{0:0.00000}", rs.Fields("FFI").Value)
        ' A "-" means no fin material was stored.
        If Trim(rs.Fields("FM").Value) <> "-" Then cbFinMaterial.Text = Trim(rs.Fields("FM").Value)
        If strCoilType = "BC" Then cbCasing.Text = Trim(rs.Fields("CASING").Value)
        txEDB.Text = Trim(Str(Val(String.Format("{0:0.0}", rs.Fields("EDB").Value))))
        txElevation.Text = String.Format("{0:0}", rs.Fields("ALTD").Value)

        ' CalcSCFM tells which of ACFM and SCFM the input box held.
        If CBool(rs.Fields("CalcSCFM").Value) Then
            optACFM.Checked = True
            ' "###,##0" rounds to whole units with group separators, so 12345.6 shows as "12,346".
            txInputCFM.Text = String.Format("{0:###,##0}", rs.Fields("ACFM").Value)
            ' The calculated SCFM appears only as a caption, and only when it is positive.
            lbOutCFMCaption.Text = If(rs.Fields("SCFM").Value > 0, String.Format("{0:###,##0}", rs.Fields("SCFM").Value) & " SCFM", "")
        Else
            optSCFM.Checked = True
            txInputCFM.Text = String.Format("{0:###,##0}", rs.Fields("SCFM").Value)
            lbOutCFMCaption.Text = ""
        End If

        txTotalBTU.Text = String.Format("{0:###,##0}", rs.Fields("TTH").Value)
        txSensBTU.Text = String.Format("{0:###,##0}", rs.Fields("TSH").Value)
        txLDB.Text = Trim(Str(Val(String.Format("{0:0.0}", rs.Fields("LDB").Value))))
        ' This assignment raises txFaceVel_TextChanged, which rounds the one-decimal text again to
        ' a whole number.
        txFaceVel.Text = Trim(Str(Val(String.Format("{0:0.0}", rs.Fields("FaceVel").Value))))
        txAPD.Text = Trim(Str(Val(String.Format("{0:0.0#}", rs.Fields("APD").Value))))
        txModel.Text = Trim(rs.Fields("MODEL").Value)
        ' A zero wall or fin thickness keeps the first item of the list built for the tube size.
        If rs.Fields("TT").Value > 0 Then cbTubeWall.Text = String.Format("{0:0.000}", rs.Fields("TT").Value)
        If rs.Fields("YF").Value > 0 Then cbFinThickness.Text = String.Format("{0:0.000}", rs.Fields("YF").Value)
        If Trim(rs.Fields("FinType").Value) <> "" Then cbFinType.Text = Trim(rs.Fields("FinType").Value)
        If cbTubeType.Items.Contains(Trim(rs.Fields("TubeEnhancement").Value)) Then cbTubeType.Text = Trim(rs.Fields("TubeEnhancement").Value)

        ' These values have no controls on the form; ACD carries them until SaveData writes them
        ' back.
        ACD.FinConfiguration = Trim(rs.Fields("FinConfiguration").Value)
        ACD.TubeConstruction = Trim(rs.Fields("TubeConstruction").Value)
        ACD.TubeSpacing = Trim(rs.Fields("TubeSpacing").Value)
        ACD.CONN = rs.Fields("CONN").Value
        ACD.DXCircuiting = Trim(rs.Fields("DXCircuiting").Value)

        Select Case strCoilType
            Case "CW", "HW", "BC"
                ACD.CQTY = rs.Fields("CQTY").Value
            Case "ST"
                ACD.CQTY = rs.Fields("CQTY").Value
                ACD.CCON = rs.Fields("CCON").Value
                ACD.CCQT = rs.Fields("CCQT").Value
                txEWT.Text = Trim(Str(rs.Fields("STMP").Value))
                ' This assignment raises txFluidVel_TextChanged, which shows the steam temperature
                ' with one decimal.
                txFluidVel.Text = Trim(Str(rs.Fields("STMTemp").Value))
                txLeavingLWTGPM.Text = Trim(Str(rs.Fields("STMCondRate").Value))
            Case "DX", "CX"
                ' For CX this box is overwritten below with the bubble temperature, so only a DX
                ' coil keeps CIRLoad here.
                txLeavingLWTGPM.Text = Trim(Str(rs.Fields("CIRLoad").Value))
                If Trim(rs.Fields("DXCircuiting").Value) <> "-" Then cbCircuting.Text = Trim(rs.Fields("DXCircuiting").Value)
                ' The fields are numbered from 1: DXCIR1–4, TXV1–4, HGB1–4, and a 4×3 table in
                ' which i=2, j=3 reads "DXCIRTable23".
                For i = 1 To 4
                    ACD.DXCIR(i) = rs.Fields("DXCIR" & i).Value
                    ACD.TXV(i) = rs.Fields("TXV" & i).Value
                    ACD.HGB(i) = rs.Fields("HGB" & i).Value
                    For j = 1 To 3
                        sngCircuitTable(i, j) = rs.Fields("DXCIRTable" & i & j).Value
                    Next j
                Next i
        End Select

        If strCoilType <> "BC" Then
            If cbTubeDia.Text = "1-1/8" Then
                ' Only a 1-1/8 steam coil reaches this branch, since that size is added to the
                ' list only at the steam-distributing step above; its HAND field holds the
                ' connection type.
                cbConnections.Text = Trim(rs.Fields("HAND").Value)
            ElseIf cbHand.Items.Contains(Trim(rs.Fields("HAND").Value)) Then
                cbHand.Text = Trim(rs.Fields("HAND").Value)
            End If
        End If

        If strCoilType = "CW" Or strCoilType = "DX" Then
            txEWB.Text = Trim(Str(Val(rs.Fields("EWB").Value)))
            txLWB.Text = Trim(Str(Val(rs.Fields("LWB").Value)))
        End If

        If strCoilType <> "ST" Then
            ' Steam skips this block, so it loads no fluid, circuit or pressure-drop values.
            If cbFluid.Items.Contains(Trim(rs.Fields("FL").Value)) Then cbFluid.Text = Trim(rs.Fields("FL").Value)
            Select Case strCoilType
                Case "DX"
                    txSuctTemp.Text = Trim(Str(rs.Fields("SUCT").Value))
                    txSHVapTemp.Text = Trim(Str(rs.Fields("SuperHeat").Value))
                    txLiqTemp.Text = Trim(Str(rs.Fields("LIQT").Value))
                    If cbTubeSurface.Items.Contains(Trim(rs.Fields("TubeEnhancement").Value)) Then cbTubeSurface.Text = Trim(rs.Fields("TubeEnhancement").Value)
                    ACD.TotalRefCharge = rs.Fields("TotalRefCharge").Value
                Case "CX"
                    ' A condenser keeps its condensing and vapour temperatures in the suction and
                    ' superheat boxes.
                    txSuctTemp.Text = Trim(Str(rs.Fields("CONDT").Value))
                    txSHVapTemp.Text = Trim(Str(rs.Fields("VAPT").Value))
                    txLiqTemp.Text = Trim(Str(rs.Fields("LIQT").Value))
                    txLeavingLWTGPM.Text = Trim(Str(rs.Fields("BubbleT").Value))
            End Select
            txFluidPD.Text = Trim(Str(Val(String.Format("{0:0.##}", rs.Fields("DP").Value))))
            ' SER, DesiredSER, PASS and Cir are loaded for every type except steam.
            ACD.SER = rs.Fields("SER").Value
            DesiredSER = rs.Fields("DesiredSER").Value
            ACD.PASS = rs.Fields("PASS").Value
            ACD.Cir = rs.Fields("Cir").Value
        End If

        If strCoilType = "CW" Or strCoilType = "HW" Or strCoilType = "BC" Then
            txFluidWeight.Text = Trim(Str(rs.Fields("CG").Value))
            txEWT.Text = Trim(Str(rs.Fields("EWT").Value))
            ' The two boxes swap roles with the option, as SaveData stores them.
            If CBool(rs.Fields("UseGPM").Value) Then
                OptGPM.Checked = True
                txLeavingLWTGPM.Text = Trim(Str(rs.Fields("LWT").Value))
                txEnteringLWTGPM.Text = Trim(Str(rs.Fields("TGPM").Value))
            Else
                OptLWT.Checked = True
                txEnteringLWTGPM.Text = Trim(Str(rs.Fields("LWT").Value))
                txLeavingLWTGPM.Text = Trim(Str(rs.Fields("TGPM").Value))
            End If
            txFluidVel.Text = Trim(Str(Val(String.Format("{0:0.##}", rs.Fields("FluidVel").Value))))
            ' This runs after the fluid is loaded, so the saved fluid decides which boxes show:
            ' Ethylene shows the fluid weight and hides fouling, while Water does the reverse.
            Dim notWater As Boolean = UCase(cbFluid.Text) <> "WATER"
            lbFluidWeight.Visible = notWater : txFluidWeight.Visible = notWater : lbFluidWeightUnits.Visible = notWater
            FluidFoulingInterior.Visible = Not notWater : FluidFoulingLable.Visible = Not notWater
        End If

        ' Note1 to Note7 are loaded for every type except CA.
        For i = 1 To 7
            ACD.Note(i) = Trim(rs.Fields("Note" & i).Value)
        Next i
    End Sub

    ''' <summary>
    ''' Tube walls, fin thicknesses and FPI that the chosen tube size allows.
    ''' </summary>
    Private Sub cbTubeDia_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbTubeDia.SelectedIndexChanged
        Dim minFPI As Integer

        ' bolLoadflag is False during start-up loading, so only a user's change resets the
        ' defaults. The extra parentheses pass a copy of cbMode.Text.
        If bolLoadflag Then ResetDefaults((cbMode.Text))
        ' A CA coil gets its defaults reset but no tube-dependent lists.
        If strCoilType = "CA" Then Exit Sub

        cbTubeWall.Items.Clear()
        cbFinThickness.Items.Clear()
        Select Case Trim(cbTubeDia.Text)
            Case "1/2"
                cbTubeWall.Items.AddRange(New Object() {"0.017", "0.025"})
                cbFinThickness.Items.Add("0.006")
                minFPI = 8
            Case "1-1/8"
                ' Steam distributing, as SelectDuty lists it.
                cbTubeWall.Items.AddRange(New Object() {"0.035", "0.049"})
                ' bolProgramLimits is set True at start-up, so by default a 1-1/8 coil offers only
                ' 0.010, whatever the fin material.
                If cbFinMaterial.Text = "AL" OrElse bolProgramLimits Then
                    cbFinThickness.Items.Add("0.010")
                Else
                    cbFinThickness.Items.AddRange(New Object() {"0.006", "0.008", "0.010"})
                End If
                minFPI = 5
            ' This branch covers 5/8 and any other text, including an empty box.
            Case Else
                If strCoilType = "ST" Then
                    cbTubeWall.Items.AddRange(New Object() {"0.025", "0.035", "0.049"})
                Else
                    cbTubeWall.Items.AddRange(New Object() {"0.020", "0.025", "0.035", "0.049"})
                End If
                If cbFinMaterial.Text = "AL" Then
                    cbFinThickness.Items.AddRange(New Object() {"0.008", "0.010"})
                Else
                    cbFinThickness.Items.AddRange(New Object() {"0.006", "0.008", "0.010"})
                End If
                minFPI = 6
        End Select
        ' Each branch fills both lists, so Items(0) always exists; for example, a 5/8 water coil
        ' with AL fins defaults to a 0.020 wall and 0.008 fins.
        cbTubeWall.Text = CStr(cbTubeWall.Items(0))
        cbFinThickness.Text = CStr(cbFinThickness.Items(0))

        ' The previous FPI is kept if the new range holds it. Moving from 5/8 at 6 FPI to 1/2,
        ' whose range is 8 to 14, falls back to the last item, "14"; "Auto" is kept in Selection.
        Dim strFpi As String = cbFpi.Text
        cbFpi.Items.Clear()
        If UCase(cbMode.Text) = "SELECTION" Then cbFpi.Items.Add("Auto")
        For n As Integer = minFPI To 14
            cbFpi.Items.Add(CStr(n))
        Next n
        cbFpi.Text = If(cbFpi.Items.Contains(strFpi), strFpi, CStr(cbFpi.Items(cbFpi.Items.Count - 1)))
    End Sub

    ''' <summary>
    ''' Keeps the airflow on entry and shows the face velocity limits of the coil type.
    ''' </summary>
    Private Sub txInputCFM_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txInputCFM.Enter
        DisableDesiredControls()

        ' HW, BC and any other type fall to the heating limits.
        Select Case strCoilType
            Case "CW" : minARIVal = CoolARIminFV : maxARIVal = CoolARImaxFV
            Case "DX" : minARIVal = DXARIminFV : maxARIVal = DXARImaxFV
            Case "ST" : minARIVal = STMARIminFV : maxARIVal = STMARImaxFV
            Case "CX" : minARIVal = CXminFV : maxARIVal = CXmaxFV
            Case Else : minARIVal = HeatARIminFV : maxARIVal = HeatARImaxFV
        End Select
        lblStatus.Text = "AHRI Limits for FV: " & Trim(Str(minARIVal)) & " to " & Trim(Str(maxARIVal)) & " fpm"

        ' iniCFM keeps the airflow as it stood on entry; Val gives 0 for text it cannot parse.
        iniCFM = Val(ConvertString(txInputCFM.Text))
    End Sub

    ''' <summary>
    ''' DX: results become inputs in Selection, outputs read from the coil's record in Rating.
    ''' </summary>
    Private Sub SetDXSelectionAndRating(ByRef SelectionMode As Object)
        ' Under Option Strict Off the Object mode converts to the String parameter.
        SetRefrigerantSelectionAndRating(SelectionMode, "DX")
    End Sub

    Private Sub SetCXCoilSelectionAndRating(ByRef SelectionMode As Object)
        ' The shared setup runs first, and then the rows are replaced with 1 to 6. In Selection
        ' "Auto" comes first and becomes the default; in Rating the default is "1".
        SetRefrigerantSelectionAndRating(SelectionMode, "CX")
        Select Case UCase(SelectionMode)
            Case "RATING", "SELECTION"
                cbRows.Items.Clear()
                If UCase(SelectionMode) = "SELECTION" Then cbRows.Items.Add("Auto")
                cbRows.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6"})
                cbRows.Text = CStr(cbRows.Items(0))
        End Select
    End Sub

    Private Sub SetRefrigerantSelectionAndRating(ByVal SelectionMode As String, ByVal coilType As String)
        Select Case UCase(SelectionMode)
            Case "RATING"
                lbRow.Text = "Rows"
                lbFpi.Text = "FPI"
                ' Rating shows the results stored in the current coil's record, in read-only
                ' boxes.
                rsTemp.Seek("=", SeekValue)
                SetResultBoxes(False)
                txTotalBTU.Text = VB.Trim(String.Format("{0:###,##0}", rsTemp.Fields("TTH").Value))
                txSensBTU.Text = VB.Trim(String.Format("{0:###,##0}", rsTemp.Fields("TSH").Value))
                txLDB.Text = VB.Trim(VB.Str(VB.Val(String.Format("{0:0.0}", rsTemp.Fields("LDB").Value))))
                ' Only DX reads a leaving wet bulb; a condenser has none.
                If coilType = "DX" Then txLWB.Text = VB.Trim(VB.Str(VB.Val(String.Format("{0:0.0}", rsTemp.Fields("LWB").Value))))
                txFaceVel.Text = VB.Trim(VB.Str(VB.Val(String.Format("{0:0.0}", rsTemp.Fields("FaceVel").Value))))
                txAPD.Text = VB.Trim(VB.Str(VB.Val(String.Format("{0:0.0#}", rsTemp.Fields("APD").Value))))
                txFluidPD.Text = VB.Trim(VB.Str(VB.Val(String.Format("{0:0.0#}", rsTemp.Fields("DP").Value))))
            Case "SELECTION"
                ' Selection clears the target circuit and zeroes the results, which become the
                ' figures the user types. The fluid pressure drop keeps its value.
                DesiredSER = 0
                SetResultBoxes(True)
                txTotalBTU.Text = "0"
                txSensBTU.Text = "0"
                txLDB.Text = "0"
                txLWB.Text = "0"
                txAPD.Text = "0"
                txModel.Text = ""
                ' A condenser is selected for its heat of rejection alone.
                txSensBTU.Enabled = (coilType = "DX")
                txLWB.Enabled = (coilType = "DX")
        End Select
    End Sub

    ''' <summary>
    ''' Booster coil: one FPI per row count (cbRows_SelectedIndexChanged), results as for DX.
    ''' </summary>
    Private Sub SetBoosterCoilSelectionAndRating(ByRef SelectionMode As Object)
        Select Case UCase(SelectionMode)
            Case "RATING"
                lbRow.Text = "Rows"
                rsTemp.Seek("=", SeekValue)
                SetResultBoxes(False)
                ' The booster Rating branch does not refresh the total capacity box.
                txSensBTU.Text = VB.Trim(String.Format("{0:###,##0}", rsTemp.Fields("TSH").Value))
                txLDB.Text = VB.Trim(VB.Str(VB.Val(String.Format("{0:0.0}", rsTemp.Fields("LDB").Value))))
                txFaceVel.Text = VB.Trim(VB.Str(VB.Val(String.Format("{0:0.0}", rsTemp.Fields("FaceVel").Value))))
                txAPD.Text = VB.Trim(VB.Str(VB.Val(String.Format("{0:0.0#}", rsTemp.Fields("APD").Value))))
                txFluidPD.Text = VB.Trim(VB.Str(VB.Val(String.Format("{0:0.0#}", rsTemp.Fields("DP").Value))))
            Case "SELECTION"
                ' In Selection the row entry is a minimum, starting at one, and total and LWB are
                ' disabled after SetResultBoxes enabled them.
                lbRow.Text = "Minimum Rows"
                cbRows.Text = "1"
                SetResultBoxes(True)
                txTotalBTU.Enabled = False
                txLWB.Enabled = False
                txSensBTU.Text = "0"
                txLDB.Text = "0"
                txAPD.Text = "0"
                txModel.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Capacity, leaving air and fluid pressure drop boxes as inputs (Selection) or read-only
    ''' results (Rating).
    ''' </summary>
    Private Sub SetResultBoxes(ByVal asInputs As Boolean)
        ' The first group switches between input and result with the mode, and TabStop follows it
        ' so read-only results are skipped.
        For Each box As TextBox In New TextBox() {txTotalBTU, txSensBTU, txLDB, txLWB, txFluidPD}
            box.Enabled = asInputs
            box.TabStop = asInputs
            box.ReadOnly = Not asInputs
            box.BackColor = If(asInputs, System.Drawing.SystemColors.Window, System.Drawing.SystemColors.Control)
        Next
        ' Face velocity, air pressure drop, fluid velocity and the leaving box are read-only in
        ' both modes.
        For Each box As TextBox In New TextBox() {txFaceVel, txAPD, txFluidVel, txLeavingLWTGPM}
            box.Enabled = False
            box.ReadOnly = True
            box.BackColor = System.Drawing.SystemColors.Control
        Next
    End Sub

End Class
