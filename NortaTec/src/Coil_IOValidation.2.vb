' Copies a finished coil selection into one row of a DAO recordset. The values come from the main
' form, from results held in ACD, from module-level values such as strCoilType, DesiredSER and
' sngCircuitTable, and from a few constants. SaveData stamps the identity fields, turns
' strCoilType into a CoilIndex and a duty, and hands CA coils to AdvSaveData; for every other type
' it writes geometry, airflow, fluid, circuiting and note fields, and later type-specific
' assignments replace earlier general ones for the same field. A TempCoils recordset is located,
' edited and committed inside the sub, while any other recordset only has its fields filled, so
' the caller must have it in edit or add mode and must commit it. On failure a modal report pairs
' each stored field with the value it came from, and the exception is passed on unless the
' recordset is TempCoils.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports DAO

Partial Module Coil_IOValidation


    ''' <summary>
    ''' Reads strCoilType, ACD, SeekValue, DesiredSER, sngCircuitTable and the controls of main, and
    ''' writes only to rs, except that an empty fluid-weight box on main is set to "0". For CA the
    ''' row gets only the header fields set here plus whatever AdvSaveData writes. The name of rs
    ''' decides the commit path. Any name without TempCoils needs the caller to have called Edit or
    ''' AddNew first, because DAO rejects field assignments outside edit mode, and to call Update
    ''' afterwards.
    ''' </summary>
    Public Sub SaveData(ByRef rs As Recordset, ByVal main As MainFrm)

        'This sub saves all computed data to the output database

        Try

            ' Now is read once so that the month, day and year in JobOrderDate all come from the
            ' same instant; separate reads could straddle midnight and mix two days.
            Dim tmTime As Date

            ' Get current date and time
            tmTime = Now

            ' InStr is a case-sensitive substring test that returns 0 when the text is absent, so
            ' any recordset whose name merely contains TempCoils takes this path. Seek needs a
            ' table-type recordset with an Index already set, and looks up SeekValue. If no record
            ' matches there is no current record, so Edit raises an error and control goes to the
            ' Catch block.
            If InStr(rs.Name, "TempCoils") > 0 Then
                rs.Seek("=", SeekValue)
                ' Edit copies the current record into the edit buffer; every assignment below
                ' changes only that buffer until Update is called.
                rs.Edit()

            End If

            ' CoilIndex follows the type code: CW gives 1, HW 2, DX 3, ST 4, BC 5 and CA 7, while
            ' every other code, CX included, gives 6. The match is exact and case-sensitive, so
            ' "cw" also lands on 6.
            Select Case strCoilType
                Case "CW"
                    rs.Fields("CoilIndex").Value = 1
                Case "HW"
                    rs.Fields("CoilIndex").Value = 2
                Case "DX"
                    rs.Fields("CoilIndex").Value = 3
                Case "ST"
                    rs.Fields("CoilIndex").Value = 4
                Case "BC"
                    rs.Fields("CoilIndex").Value = 5
                Case "CA"
                    rs.Fields("CoilIndex").Value = 7
                Case Else
                    rs.Fields("CoilIndex").Value = 6
            End Select

            ' Built from the Major, Minor and Revision parts of the running assembly's version;
            ' the Build part is not used. Str writes a non-negative number with a leading space,
            ' which is why its results are wrapped in Trim.
            rs.Fields("Revision").Value = Trim(Str(My.Application.Info.Version.Major)) & "." & Str(My.Application.Info.Version.Minor) & "." & Trim(Str(My.Application.Info.Version.Revision))
            ' ProgMode, SERIAL, ShopOrder and Manufacturer get constant text here, not values from
            ' the form.
            rs.Fields("ProgMode").Value = "NM"
            ' Job name and coil tag are trimmed, so spaces typed around them on the form do not
            ' reach the row.
            rs.Fields("JobName").Value = Trim(main.txJobName.Text)
            rs.Fields("ID").Value = Trim(main.cbCoilTag.Text)
            rs.Fields("SERIAL").Value = "0"
            ' Month and day are written without leading zeros in month/day/year order, so for a
            ' four-digit year the text is 8 to 10 characters long.
            rs.Fields("JobOrderDate").Value = tmTime.Month & "/" & tmTime.Day & "/" & tmTime.Year
            ' CoilType stores the raw code, so a code that the CoilIndex mapping sends to 6 still
            ' appears here as it was set.
            rs.Fields("CoilType").Value = strCoilType
            rs.Fields("ShopOrder").Value = "-"
            rs.Fields("Manufacturer").Value = "Dortatro"

            ' Duty is Heating for HW, ST, BC, CX and CA, and Cooling for every other code,
            ' including CW, DX and any unrecognised one.
            Select Case strCoilType
                Case "HW", "ST", "BC", "CX", "CA"
                    rs.Fields("DUTY").Value = "Heating"

                Case Else
                    rs.Fields("DUTY").Value = "Cooling"

            End Select

            ' A CA row is filled by AdvSaveData and skips the rest of this sub, including the
            ' TempCoils Update near the end, so this sub issues no Update for a CA coil.
            If strCoilType = "CA" Then
                Call AdvSaveData(rs)

            Else
                ' From here on, numeric fields pass through Val, which reads the leading number of
                ' the text and ignores the rest: "24" and "24 in" both give 24, while empty or
                ' non-numeric text gives 0. Mode is stored in upper case; text fields such as FM
                ' and CASING take the control text unchanged.
                rs.Fields("Mode").Value = UCase(main.cbMode.Text)
                rs.Fields("QT").Value = Val(main.txQuantity.Text)
                rs.Fields("CH").Value = Val(main.txFinH.Text)
                rs.Fields("CL").Value = Val(main.txFinL.Text)
                rs.Fields("Row").Value = Val(main.cbRows.Text)
                rs.Fields("FPI").Value = Val(main.cbFpi.Text)
                rs.Fields("FFI").Value = Val(main.FluidFoulingInterior.Text)
                rs.Fields("FM").Value = main.cbFinMaterial.Text
                rs.Fields("CASING").Value = main.cbCasing.Text
                ' CalcSCFM records which airflow option was chosen, and the same choice decides
                ' below which of the two airflow fields takes the typed value.
                rs.Fields("CalcSCFM").Value = main.optACFM.Checked
                rs.Fields("EDB").Value = Val(main.txEDB.Text)
                rs.Fields("ALTD").Value = Val(main.txElevation.Text)
                ' With optACFM checked, the typed airflow is stored as ACFM and the value shown in
                ' lbOutCFMCaption, passed through GetCFMOutputValue and then Val, is stored as
                ' SCFM. With it unchecked the two roles swap.
                If main.optACFM.Checked Then
                    rs.Fields("ACFM").Value = Val(ConvertString(main.txInputCFM.Text))
                    rs.Fields("SCFM").Value = Val(GetCFMOutputValue(main.lbOutCFMCaption.Text))
                Else
                    rs.Fields("ACFM").Value = Val(GetCFMOutputValue(main.lbOutCFMCaption.Text))
                    rs.Fields("SCFM").Value = Val(ConvertString(main.txInputCFM.Text))
                End If
                ' TSH is written here and then written again further down when the sensible-heat
                ' text is numeric, so in that case the later value is the one stored.
                rs.Fields("TTH").Value = Val(ConvertString(main.txTotalBTU.Text))
                rs.Fields("TSH").Value = Val(ConvertString(main.txSensBTU.Text))
                rs.Fields("LDB").Value = Val(main.txLDB.Text)
                ' Commas are removed first because Val stops at the first comma: "1,250" would
                ' give 1, while "1250" gives 1250.
                rs.Fields("FaceVel").Value = Val(main.txFaceVel.Text.Replace(",", ""))
                rs.Fields("APD").Value = Val(main.txAPD.Text)
                ' MODEL and TUBEDIA keep the raw control text, so TUBEDIA matches exactly the text
                ' compared in the HAND block below.
                rs.Fields("MODEL").Value = main.txModel.Text
                rs.Fields("TUBEDIA").Value = main.cbTubeDia.Text

                ' TT and YF pass through Val, so text such as ".035" is stored as 0.035 and an
                ' empty box as 0.
                rs.Fields("TT").Value = Val(main.cbTubeWall.Text)
                ' For every non-CA coil, TM is fixed as CU and FinLouver as a dash; of the form
                ' texts here, only fin type and tube enhancement are trimmed.
                rs.Fields("TM").Value = "CU"
                rs.Fields("YF").Value = Val(main.cbFinThickness.Text)
                rs.Fields("FinType").Value = Trim(main.cbFinType.Text)
                rs.Fields("FinLouver").Value = "-"

                ' For DX coils, this TubeEnhancement value from the tube-type box is replaced
                ' further down by the tube-surface box.
                rs.Fields("TubeEnhancement").Value = Trim(main.cbTubeType.Text)
                ' All twelve DXCIRTable fields are zeroed first for every type, so a TempCoils
                ' record opened with Edit does not keep circuit-table values from an earlier coil.
                ' DX and CX rows overwrite them below, and each pass of the loop clears one row of
                ' three columns.
                For i = 1 To 4
                    Select Case i
                        Case 1
                            rs.Fields("DXCIRTable11").Value = 0
                            rs.Fields("DXCIRTable12").Value = 0
                            rs.Fields("DXCIRTable13").Value = 0

                        Case 2
                            rs.Fields("DXCIRTable21").Value = 0
                            rs.Fields("DXCIRTable22").Value = 0
                            rs.Fields("DXCIRTable23").Value = 0

                        Case 3
                            rs.Fields("DXCIRTable31").Value = 0
                            rs.Fields("DXCIRTable32").Value = 0
                            rs.Fields("DXCIRTable33").Value = 0
                        Case 4
                            rs.Fields("DXCIRTable41").Value = 0
                            rs.Fields("DXCIRTable42").Value = 0
                            rs.Fields("DXCIRTable43").Value = 0

                    End Select
                Next i


                ' These three descriptive values come from ACD rather than the form and are
                ' trimmed before they are stored.
                rs.Fields("FinConfiguration").Value = Trim(ACD.FinConfiguration)
                rs.Fields("TubeConstruction").Value = Trim(ACD.TubeConstruction)
                rs.Fields("TubeSpacing").Value = Trim(ACD.TubeSpacing)

                ' Connection and circuiting fields are set per type group; a code outside all
                ' three groups sets none of them here.
                Select Case strCoilType
                    Case "CW", "HW", "BC"
                        ' For CW, HW and BC, CONN and CQTY come straight from ACD.
                        rs.Fields("CONN").Value = ACD.CONN
                        rs.Fields("CQTY").Value = ACD.CQTY

                        ' The Nothing test must come first, because calling Contains on Nothing
                        ' would raise an error. A value containing Split takes the combo box's
                        ' selected item when one is selected, and its trimmed text otherwise. A
                        ' dash becomes the text Automatic Size Calculation, and any other value is
                        ' stored as it is. For example, ACD.DXCircuiting "-" with connection text
                        ' "2" stores Automatic Size Calculation.
                        If ACD.DXCircuiting Is Nothing Then
                            rs.Fields("DXCircuiting").Value = main.cbConnections.Text
                        ElseIf ACD.DXCircuiting.Contains("Split") AndAlso main.cbConnections.SelectedItem Is Nothing Then
                            rs.Fields("DXCircuiting").Value = Trim(main.cbConnections.Text)
                        ElseIf ACD.DXCircuiting.Contains("Split") AndAlso main.cbConnections.SelectedItem IsNot Nothing Then
                            rs.Fields("DXCircuiting").Value = Trim(main.cbConnections.SelectedItem.ToString)
                        ElseIf ACD.DXCircuiting.Equals("-") Then
                            rs.Fields("DXCircuiting").Value = "Automatic Size Calculation"
                        Else
                            rs.Fields("DXCircuiting").Value = ACD.DXCircuiting
                        End If

                        ' This runs after the chain above, so an empty connections box always
                        ' wins: with ACD.DXCircuiting "-" and empty connection text, the field
                        ' ends as "-" rather than Automatic Size Calculation.
                        If Len(main.cbConnections.Text) <= 0 Then
                            rs.Fields("DXCircuiting").Value = "-"
                        End If

                    ' Steam coils set FL here because the later block that copies the fluid combo
                    ' box skips ST. They also store the CCON and CCQT values from ACD.
                    Case "ST"
                        rs.Fields("FL").Value = "Steam"
                        rs.Fields("CONN").Value = ACD.CONN
                        rs.Fields("CQTY").Value = ACD.CQTY

                        rs.Fields("CCON").Value = ACD.CCON
                        rs.Fields("CCQT").Value = ACD.CCQT

                        ' STMP takes the EWT box, STMTemp the fluid-velocity box and STMCondRate
                        ' the leaving LWT/GPM box, so for ST those controls carry the steam
                        ' values.
                        rs.Fields("STMP").Value = Val(main.txEWT.Text)
                        rs.Fields("STMTemp").Value = Val(main.txFluidVel.Text)
                        rs.Fields("STMCondRate").Value = Val(main.txLeavingLWTGPM.Text)

                        ' Steam rows store "-" for DXCircuiting whatever ACD or the connections
                        ' box hold.
                        rs.Fields("DXCircuiting").Value = "-"

                    ' DP and Cir written here are replaced later by the block that runs for every
                    ' type except ST. Only CIRLoad, DXCircuiting and the circuit fields from this
                    ' group keep the values written here.
                    Case "DX", "CX", "CA"
                        rs.Fields("CONN").Value = ACD.CONN
                        rs.Fields("DP").Value = Val(main.txFluidPD.Text)
                        rs.Fields("Cir").Value = Val(main.txFluidVel.Text)
                        rs.Fields("CIRLoad").Value = Val(main.txLeavingLWTGPM.Text)

                        rs.Fields("DXCircuiting").Value = Trim(main.cbCircuting.Text)

                        ' CONN first gets ACD.CONN and is then replaced for the four known
                        ' circuiting texts: no splits gives 1, the 50/50 intertwine gives 2, the
                        ' 25/25/25/25 split gives 3 and the face split 1 to 4 gives 4. Text that
                        ' matches none of them exactly, including a difference in spacing or case,
                        ' keeps ACD.CONN.
                        Select Case Trim(main.cbCircuting.Text)
                            Case "No Circuit Splits"
                                rs.Fields("CONN").Value = 1

                            Case "Intertwine Split (50/50)"
                                rs.Fields("CONN").Value = 2
                            Case "Intertwine/Face Split (25/25/25/25)"
                                rs.Fields("CONN").Value = 3
                            Case "Face Split (1 to 4)"
                                rs.Fields("CONN").Value = 4

                        End Select


                        ' The per-circuit values come from the ACD arrays at positions 1 through
                        ' 4, one field for each position.
                        rs.Fields("DXCIR1").Value = ACD.DXCIR(1)
                        rs.Fields("DXCIR2").Value = ACD.DXCIR(2)
                        rs.Fields("DXCIR3").Value = ACD.DXCIR(3)
                        rs.Fields("DXCIR4").Value = ACD.DXCIR(4)

                        rs.Fields("TXV1").Value = ACD.TXV(1)
                        rs.Fields("TXV2").Value = ACD.TXV(2)
                        rs.Fields("TXV3").Value = ACD.TXV(3)
                        rs.Fields("TXV4").Value = ACD.TXV(4)

                        rs.Fields("HGB1").Value = ACD.HGB(1)
                        rs.Fields("HGB2").Value = ACD.HGB(2)
                        rs.Fields("HGB3").Value = ACD.HGB(3)
                        rs.Fields("HGB4").Value = ACD.HGB(4)


                        ' A circuit-table row is copied only when its first column is above zero.
                        ' Otherwise all three of its fields are written as zero, even if the other
                        ' columns hold values: sngCircuitTable(2, 1) = 0 with (2, 2) = 5 stores 0
                        ' in DXCIRTable22.
                        For i = 1 To 4
                            If sngCircuitTable(i, 1) > 0 Then
                                Select Case i
                                    Case 1
                                        rs.Fields("DXCIRTable11").Value = sngCircuitTable(i, 1)
                                        rs.Fields("DXCIRTable12").Value = sngCircuitTable(i, 2)
                                        rs.Fields("DXCIRTable13").Value = sngCircuitTable(i, 3)

                                    Case 2
                                        rs.Fields("DXCIRTable21").Value = sngCircuitTable(i, 1)
                                        rs.Fields("DXCIRTable22").Value = sngCircuitTable(i, 2)
                                        rs.Fields("DXCIRTable23").Value = sngCircuitTable(i, 3)

                                    Case 3
                                        rs.Fields("DXCIRTable31").Value = sngCircuitTable(i, 1)
                                        rs.Fields("DXCIRTable32").Value = sngCircuitTable(i, 2)
                                        rs.Fields("DXCIRTable33").Value = sngCircuitTable(i, 3)
                                    Case 4
                                        rs.Fields("DXCIRTable41").Value = sngCircuitTable(i, 1)
                                        rs.Fields("DXCIRTable42").Value = sngCircuitTable(i, 2)
                                        rs.Fields("DXCIRTable43").Value = sngCircuitTable(i, 3)
                                End Select

                            Else
                                Select Case i
                                    Case 1
                                        rs.Fields("DXCIRTable11").Value = 0
                                        rs.Fields("DXCIRTable12").Value = 0
                                        rs.Fields("DXCIRTable13").Value = 0

                                    Case 2
                                        rs.Fields("DXCIRTable21").Value = 0
                                        rs.Fields("DXCIRTable22").Value = 0
                                        rs.Fields("DXCIRTable23").Value = 0

                                    Case 3
                                        rs.Fields("DXCIRTable31").Value = 0
                                        rs.Fields("DXCIRTable32").Value = 0
                                        rs.Fields("DXCIRTable33").Value = 0
                                    Case 4
                                        rs.Fields("DXCIRTable41").Value = 0
                                        rs.Fields("DXCIRTable42").Value = 0
                                        rs.Fields("DXCIRTable43").Value = 0


                                End Select

                            End If

                        Next i

                End Select

                ' BC always stores Same End. For other types, a tube diameter whose text is
                ' exactly "1-1/8" stores the trimmed connections text instead of the hand box; any
                ' other spelling of that size uses the hand box.
                If strCoilType <> "BC" Then
                    Select Case main.cbTubeDia.Text
                        Case "1-1/8"
                            rs.Fields("HAND").Value = Trim(main.cbConnections.Text)
                        Case Else
                            rs.Fields("HAND").Value = main.cbHand.Text
                    End Select

                Else
                    rs.Fields("HAND").Value = "Same End"

                End If


                ' IsNumeric and CDbl follow the current culture, so "12,500" passes where the
                ' comma is a thousands separator and becomes 12500. Str then writes the number
                ' with a period as decimal separator, and Val reads it back, giving a Double that
                ' does not depend on the culture. The earlier TSH value is replaced only when this
                ' test passes.
                If IsNumeric(main.txSensBTU.Text) Then
                    rs.Fields("TSH").Value = Val(Str(CDbl(main.txSensBTU.Text)))
                End If

                ' EWB and LWB are set only for CW and DX. Val reads the number, and Str stores it
                ' as text with a leading space for non-negative values, so "67.5" becomes " 67.5".
                If strCoilType = "CW" Or strCoilType = "DX" Then
                    rs.Fields("EWB").Value = Str(Val(String.Format("{0:#.#}", main.txEWB.Text)))
                    rs.Fields("LWB").Value = Str(Val(String.Format("{0:#.#}", main.txLWB.Text)))
                End If

                ' ST has an empty case, so steam rows keep FL = Steam and skip every assignment in
                ' the Case Else below.
                Select Case strCoilType
                    Case "ST"
                    Case Else
                        Select Case strCoilType
                            Case "CW", "HW", "BC"
                                rs.Fields("FL").Value = main.cbFluid.Text
                            ' For DX, SUCT, SuperHeat and LIQT come from the suction,
                            ' superheat/vapour and liquid temperature boxes. TubeEnhancement is
                            ' replaced by the tube-surface box and TotalRefCharge comes from ACD.
                            Case "DX"
                                rs.Fields("FL").Value = main.cbFluid.Text
                                rs.Fields("SUCT").Value = Val(main.txSuctTemp.Text)
                                rs.Fields("SuperHeat").Value = Val(main.txSHVapTemp.Text)
                                rs.Fields("LIQT").Value = Val(main.txLiqTemp.Text)
                                rs.Fields("TubeEnhancement").Value = Trim(main.cbTubeSurface.Text)
                                rs.Fields("TotalRefCharge").Value = Trim(ACD.TotalRefCharge)
                            ' CX reuses the same three boxes as DX but stores them as CONDT, VAPT
                            ' and LIQT, and BubbleT takes the leaving LWT/GPM box, so what those
                            ' controls mean depends on the coil type.
                            Case "CX", "CA"
                                rs.Fields("FL").Value = main.cbFluid.Text
                                rs.Fields("CONDT").Value = Val(main.txSuctTemp.Text)
                                rs.Fields("VAPT").Value = Val(main.txSHVapTemp.Text)
                                rs.Fields("LIQT").Value = Val(main.txLiqTemp.Text)
                                rs.Fields("BubbleT").Value = Val(main.txLeavingLWTGPM.Text)
                        End Select

                        ' These lines run for every type except ST, after the group block, so the
                        ' DP and Cir written there for DX and CX are replaced here. DP becomes the
                        ' txFluidPD text passed through Val and Str, and Cir becomes ACD.Cir.
                        rs.Fields("DP").Value = Str(Val(String.Format("{0:0.##}", main.txFluidPD.Text)))
                        rs.Fields("SER").Value = ACD.SER
                        ' DesiredSER is a module-level value, not a member of ACD, and is stored
                        ' next to ACD.SER so that both can be read from the row.
                        rs.Fields("DesiredSER").Value = DesiredSER
                        rs.Fields("PASS").Value = ACD.PASS
                        rs.Fields("Cir").Value = ACD.Cir

                End Select

                ' Only CW, HW and BC store these fluid fields; no other type sets them in this
                ' sub.
                Select Case strCoilType
                    Case "CW", "HW", "BC"
                        If Len(main.txFluidWeight.Text) <= 0 Then
                            ' An empty fluid-weight box is filled with "0" on the form itself, so
                            ' after the save the user sees 0 there, and the error report reads the
                            ' same "0".
                            main.txFluidWeight.Text = "0"
                        End If

                        ' CG and EWT are stored as the box text, without the Val and Str step used
                        ' for other fields.
                        rs.Fields("CG").Value = String.Format("{0:0.0}", main.txFluidWeight.Text)
                        rs.Fields("EWT").Value = String.Format("{0:0.0}", main.txEWT.Text)

                        ' The two boxes named Entering and Leaving LWT/GPM swap roles with OptLWT.
                        ' When it is checked, LWT comes from the entering box, TGPM from the
                        ' leaving box and UseGPM is False; when it is not checked, the sources
                        ' swap and UseGPM is True. Only the checked branch passes the numbers
                        ' through Val and Str.
                        If main.OptLWT.Checked Then
                            rs.Fields("UseGPM").Value = False
                            rs.Fields("LWT").Value = Str(Val(String.Format("{0:0.0}", main.txEnteringLWTGPM.Text)))
                            rs.Fields("TGPM").Value = Str(Val(String.Format("{0:0.0#}", main.txLeavingLWTGPM.Text)))
                        Else
                            rs.Fields("UseGPM").Value = True
                            rs.Fields("LWT").Value = String.Format("{0:0.0}", main.txLeavingLWTGPM.Text)
                            rs.Fields("TGPM").Value = String.Format("{0:0.0#}", main.txEnteringLWTGPM.Text)

                        End If

                        ' Fluid velocity passes through Val and Str, so empty or non-numeric text
                        ' is stored as " 0".
                        rs.Fields("FluidVel").Value = Str(Val(String.Format("{0:0.##}", main.txFluidVel.Text)))

                End Select

                ' A note is copied only when ACD's note is not blank. Otherwise the field gets "-".
                If Trim(ACD.Note(1)) <> String.Empty Then
                    rs.Fields("Note1").Value = Trim(ACD.Note(1))
                Else
                    rs.Fields("Note1").Value = "-"
                End If

                If Trim(ACD.Note(2)) <> String.Empty Then
                    ' Only Note2 is capped, at 57 characters after trimming: a 70-character note
                    ' keeps its first 57, while a 57-character note is stored whole. Trim returns
                    ' an empty string for Nothing, so a missing note is stored as "-" like a blank
                    ' one.
                    If Trim(ACD.Note(2)).Length <= 57 Then
                        rs.Fields("Note2").Value = Trim(ACD.Note(2))
                    Else
                        rs.Fields("Note2").Value = Trim(ACD.Note(2)).Substring(0, 57)
                    End If
                Else
                    rs.Fields("Note2").Value = "-"
                End If

                If Trim(ACD.Note(3)) <> String.Empty Then
                    rs.Fields("Note3").Value = Trim(ACD.Note(3))
                Else
                    rs.Fields("Note3").Value = "-"
                End If

                If Trim(ACD.Note(4)) <> String.Empty Then
                    rs.Fields("Note4").Value = Trim(ACD.Note(4))
                Else
                    rs.Fields("Note4").Value = "-"
                End If

                If Trim(ACD.Note(5)) <> String.Empty Then
                    rs.Fields("Note5").Value = Trim(ACD.Note(5))
                Else
                    rs.Fields("Note5").Value = "-"
                End If

                If Trim(ACD.Note(6)) <> String.Empty Then
                    rs.Fields("Note6").Value = Trim(ACD.Note(6))
                Else
                    rs.Fields("Note6").Value = "-"
                End If

                If Trim(ACD.Note(7)) <> String.Empty Then
                    rs.Fields("Note7").Value = Trim(ACD.Note(7))
                Else
                    rs.Fields("Note7").Value = "-"
                End If

                'Assign one empty spaces for Empty data.
                If rs.Fields("FinType").Value = "" Then
                    ' Chr(32) is a single space. The test reads back the value just assigned, so a
                    ' blank fin-type box stores " " instead of an empty string. The same holds for
                    ' TubeEnhancement below, after any DX replacement.
                    rs.Fields("FinType").Value = Chr(32)
                End If

                If rs.Fields("TubeEnhancement").Value = "" Then
                    rs.Fields("TubeEnhancement").Value = Chr(32)
                End If


                If InStr(rs.Name, "TempCoils") > 0 Then
                    ' Commits the record found by Seek and opened by Edit. The second argument is
                    ' DAO's Force flag: with False, Update raises an error if another user changed
                    ' the record after Edit, and that error goes to the Catch block.
                    rs.Update(UpdateTypeEnum.dbUpdateRegular, False) ' Default value
                Else
                    If InStr(rs.Name, "CoilJobs") > 0 Then ' Stop saving the file on computers with very long paths
                    ElseIf InStr(rs.Name, "PrintBatch") > 0 Then ' Stop saving the file on computers with very long paths
                    ElseIf InStr(rs.Name, "DataSheet") > 0 Then
                    End If

                End If
            End If

        Catch ex As Exception

            ' Once the dialog closes, a TempCoils save returns, as that record is committed here
            ' or not at all. For the other recordsets the exception goes on to the caller, whose
            ' Update would otherwise commit the partly filled record. Assigning with
            ' = clears any report left from an earlier failure before the lines below append to
            ' it. Errors raised while this report is being built are not handled in SaveData and
            ' go to its caller.
            FormError.TextBoxErrorMessage.Text = "Error: " & ex.Message.ToString() & Environment.NewLine & Environment.NewLine & "--------------------------------------------------" & Environment.NewLine
            ' After the environment details, the report lists, for each field, its defined Size,
            ' the value now in the row and, for most fields, the form or ACD value it was taken
            ' from. Comparing a stored value's length with its Size helps spot text too long for
            ' its field.
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Computer OS: " & My.Computer.Info.OSFullName
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Computer OS version: " & My.Computer.Info.OSVersion
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Computer OS Platform: " & My.Computer.Info.OSPlatform
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Datapase path: " & strDataPath
            ' Fields are listed largely in the order SaveData writes them. A field not yet reached
            ' shows whatever the row held before, so the Database and System pairs help locate
            ' where filling stopped.
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database CoilIndex size: " & rs.Fields("CoilIndex").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database CoilIndex: " & rs.Fields("CoilIndex").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Revision size: " & rs.Fields("Revision").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Revision: " & rs.Fields("Revision").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System Revision: " & Trim(Str(My.Application.Info.Version.Major)) & "." & Str(My.Application.Info.Version.Minor) & "." & Trim(Str(My.Application.Info.Version.Revision))
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database ProgMode size: " & rs.Fields("ProgMode").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database ProgMode: " & rs.Fields("ProgMode").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database JobName size: " & rs.Fields("JobName").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database JobName: " & rs.Fields("JobName").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System JobName: " & Trim(main.txJobName.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database CoilTag size: " & rs.Fields("ID").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database CoilTag: " & rs.Fields("ID").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System CoilTag: " & Trim(main.cbCoilTag.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Serial size: " & rs.Fields("SERIAL").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Serial: " & rs.Fields("SERIAL").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database JobOrderDate size: " & rs.Fields("JobOrderDate").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database JobOrderDate: " & rs.Fields("JobOrderDate").Value
            ' The System date uses a two-digit day, while the stored JobOrderDate has no leading
            ' zeros, so a day below ten differs in form but not in value.
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System JobOrderDate: " & DateTime.Now.ToString("M/dd/yyyy")
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database CoilType size: " & rs.Fields("CoilType").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database CoilType: " & rs.Fields("CoilType").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System CoilType: " & strCoilType
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database ShopOrder size: " & rs.Fields("ShopOrder").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database ShopOrder: " & rs.Fields("ShopOrder").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Manufacturer size: " & rs.Fields("Manufacturer").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Manufacturer: " & rs.Fields("Manufacturer").Value


            ' Duty has no System line; its value follows from the CoilType shown above.
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Duty size: " & rs.Fields("DUTY").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Duty: " & rs.Fields("DUTY").Value


            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Mode size: " & rs.Fields("Mode").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Mode: " & rs.Fields("Mode").Value
            ' From here on, the stored values are written only for non-CA rows. For a CA coil they
            ' show what the record held before or what AdvSaveData wrote.
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System Mode: " & UCase(main.cbMode.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database QT Size: " & rs.Fields("QT").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database QT: " & rs.Fields("QT").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System QT: " & Val(main.txQuantity.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database CH size: " & rs.Fields("CH").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database CH: " & rs.Fields("CH").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System CH: " & Val(main.txFinH.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database CL size: " & rs.Fields("CL").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database CL: " & rs.Fields("CL").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System CL: " & Val(main.txFinL.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Row size: " & rs.Fields("Row").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Row: " & rs.Fields("Row").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System Row: " & Val(main.cbRows.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database FPI size: " & rs.Fields("FPI").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database FPI: " & rs.Fields("FPI").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System FPI: " & Val(main.cbFpi.Text)

            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database FFI size: " & rs.Fields("FFI").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database FFI: " & rs.Fields("FFI").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System FFI: " & Val(main.FluidFoulingInterior.Text)

            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database FM size: " & rs.Fields("FM").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database FM: " & rs.Fields("FM").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System FM: " & main.cbFinMaterial.Text
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Casing size: " & rs.Fields("CASING").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Casing: " & rs.Fields("CASING").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System Casing: " & main.cbCasing.Text
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database CalcSCFM size: " & rs.Fields("CalcSCFM").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database CalcSCFM: " & rs.Fields("CalcSCFM").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System CalcSCFM: " & main.optACFM.Checked

            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database EDB size: " & rs.Fields("EDB").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database EDB: " & rs.Fields("EDB").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System EDB: " & Val(main.txEDB.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database ALTD size: " & rs.Fields("ALTD").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database ALTD: " & rs.Fields("ALTD").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System ALTD: " & Val(main.txElevation.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database ACFM size: " & rs.Fields("ACFM").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database ACFM: " & rs.Fields("ACFM").Value
            ' The System airflow lines treat the typed value as ACFM and the caption value as SCFM
            ' whatever optACFM says, so with optACFM unchecked they show the reverse of the stored
            ' pair.
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System ACFM: " & Val(ConvertString(main.txInputCFM.Text))
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database SCFM size: " & rs.Fields("SCFM").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database SCFM: " & rs.Fields("SCFM").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System SCFM: " & Val(ConvertString(main.lbOutCFMCaption.Text))
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database TTH size: " & rs.Fields("TTH").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database TTH: " & rs.Fields("TTH").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System TTH: " & Val(ConvertString(main.txTotalBTU.Text))
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database TSH size: " & rs.Fields("TSH").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database TSH: " & rs.Fields("TSH").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System TSH: " & Val(ConvertString(main.txSensBTU.Text))
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database LDB size: " & rs.Fields("LDB").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database LDB: " & rs.Fields("LDB").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System LDB: " & Val(main.txLDB.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database FaceVel size: " & rs.Fields("FaceVel").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database FaceVel: " & rs.Fields("FaceVel").Value
            ' This applies the same comma removal as the save path, so the System value matches
            ' what Val stored.
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System FaceVel: " & Val(main.txFaceVel.Text.Replace(",", ""))
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database APD size: " & rs.Fields("APD").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database APD: " & rs.Fields("APD").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System APD: " & Val(main.txAPD.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Model size: " & rs.Fields("MODEL").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Model: " & rs.Fields("MODEL").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System Model: " & main.txModel.Text
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database TubeDia size: " & rs.Fields("TUBEDIA").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database TubeDia: " & rs.Fields("TUBEDIA").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System TubeDia: " & main.cbTubeDia.Text
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database TT size: " & rs.Fields("TT").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database TT: " & rs.Fields("TT").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System TT: " & Val(main.cbTubeWall.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database TM size: " & rs.Fields("TM").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database TM: " & rs.Fields("TM").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database YF size: " & rs.Fields("YF").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database YF: " & rs.Fields("YF").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System YF: " & Val(main.cbFinThickness.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database FinType size: " & rs.Fields("FinType").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database FinType: " & rs.Fields("FinType").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System FinType: " & Trim(main.cbFinType.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database FinLouver size: " & rs.Fields("FinLouver").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database FinLouver: " & rs.Fields("FinLouver").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database TubeEnhancement size: " & rs.Fields("TubeEnhancement").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database TubeEnhancement: " & rs.Fields("TubeEnhancement").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System TubeEnhancement: " & Trim(main.cbTubeType.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database FinConfiguration size: " & rs.Fields("FinConfiguration").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database FinConfiguration: " & rs.Fields("FinConfiguration").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System FinConfiguration: " & Trim(ACD.FinConfiguration)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database TubeConstruction size: " & rs.Fields("TubeConstruction").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database TubeConstruction: " & rs.Fields("TubeConstruction").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System TubeConstruction: " & Trim(ACD.TubeConstruction)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database TubeSpacing size: " & rs.Fields("TubeSpacing").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database TubeSpacing: " & rs.Fields("TubeSpacing").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System TubeSpacing: " & Trim(ACD.TubeSpacing)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Conn size: " & rs.Fields("CONN").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Conn: " & rs.Fields("CONN").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System Conn: " & ACD.CONN
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Qty size: " & rs.Fields("CQTY").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Qty: " & rs.Fields("CQTY").Value
            ' The System quantity passes through CInt, so a fractional CQTY is shown rounded, with
            ' halves going to the even number.
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System Qty: " & CInt(ACD.CQTY)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database DXCircuiting size: " & rs.Fields("DXCircuiting").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database DXCircuiting: " & rs.Fields("DXCircuiting").Value
            ' The System DXCircuiting line shows the connections box, which is only one of the
            ' sources the save path may use for that field.
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System DXCircuiting: " & Trim(main.cbConnections.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Hand size: " & rs.Fields("HAND").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Hand: " & rs.Fields("HAND").Value
            ' TSH appears a second time without a System line; the stored value is the later,
            ' culture-parsed one whenever that branch ran.
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database TSH size: " & rs.Fields("TSH").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database TSH: " & rs.Fields("TSH").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database EWB size: " & rs.Fields("EWB").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database EWB: " & rs.Fields("EWB").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System EWB: " & Str(Val(String.Format("{0:#.#}", main.txEWB.Text)))
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database LWB size: " & rs.Fields("LWB").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database LWB: " & rs.Fields("LWB").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System LWB: " & Str(Val(String.Format("{0:#.#}", main.txLWB.Text)))
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database FL size: " & rs.Fields("FL").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database FL: " & rs.Fields("FL").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System FL: " & main.cbFluid.Text
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database DP size: " & rs.Fields("DP").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database DP: " & rs.Fields("DP").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System DP: " & Str(Val(String.Format("{0:0.##}", main.txFluidPD.Text)))
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database SER size: " & rs.Fields("SER").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database SER: " & rs.Fields("SER").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System SER: " & ACD.SER
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database DesiredSER size: " & rs.Fields("DesiredSER").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database DesiredSER: " & rs.Fields("DesiredSER").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System DesiredSER: " & DesiredSER
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Pass size: " & rs.Fields("PASS").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Pass: " & rs.Fields("PASS").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System Pass: " & ACD.PASS
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Cir size: " & rs.Fields("Cir").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Cir: " & rs.Fields("Cir").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System Cir: " & ACD.Cir
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database CG size: " & rs.Fields("CG").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database CG: " & rs.Fields("CG").Value
            ' When an empty fluid-weight box was set to "0" during the save, this line also shows
            ' "0".
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System CG: " & String.Format("{0:0.0}", main.txFluidWeight.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database EWT size: " & rs.Fields("EWT").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database EWT: " & rs.Fields("EWT").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System EWT: " & String.Format("{0:0.0}", main.txEWT.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database UseGPM size: " & rs.Fields("UseGPM").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database UseGPM: " & rs.Fields("UseGPM").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database LWT size: " & rs.Fields("LWT").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database LWT: " & rs.Fields("LWT").Value
            ' The System LWT and TGPM lines both read the entering box. With OptLWT checked, the
            ' TGPM line does not show the box the stored value came from; with it unchecked, the
            ' LWT line does not.
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System LWT: " & Str(Val(String.Format("{0:0.0}", main.txEnteringLWTGPM.Text)))
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database TGPM size: " & rs.Fields("TGPM").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database TGPM: " & rs.Fields("TGPM").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System TGPM: " & String.Format("{0:0.0#}", main.txEnteringLWTGPM.Text)
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database FluidVel size: " & rs.Fields("FluidVel").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database FluidVel: " & rs.Fields("FluidVel").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System FluidVel: " & Str(Val(String.Format("{0:0.##}", main.txFluidVel.Text)))
            ' The note lines show the trimmed ACD note without the 57-character cap or the dash
            ' substitution, so an empty note appears blank here and as "-" in the row.
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Note1 size: " & rs.Fields("Note1").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Note1: " & rs.Fields("Note1").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System Note1: " & Trim(ACD.Note(1))
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Note2 size: " & rs.Fields("Note2").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Note2: " & rs.Fields("Note2").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System Note2: " & Trim(ACD.Note(2))
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Note3 size: " & rs.Fields("Note3").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Note3: " & rs.Fields("Note3").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System Note3: " & Trim(ACD.Note(3))
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Note4 size: " & rs.Fields("Note4").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Note4: " & rs.Fields("Note4").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System Note4: " & Trim(ACD.Note(4))
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Note5 size: " & rs.Fields("Note5").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Note5: " & rs.Fields("Note5").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System Note5: " & Trim(ACD.Note(5))
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Note6 size: " & rs.Fields("Note6").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Note6: " & rs.Fields("Note6").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System Note6: " & Trim(ACD.Note(6))
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "Database Note7 size: " & rs.Fields("Note7").Size
            FormError.TextBoxErrorMessage.Text &= Environment.NewLine + "Database Note7: " & rs.Fields("Note7").Value
            FormError.TextBoxErrorMessage.Text += Environment.NewLine + "System Note7: " & Trim(ACD.Note(7))
            ' The dialog is modal, so SaveData does not return or rethrow until the user closes
            ' it.
            FormError.ShowDialog()
            ' Throw with no operand rethrows the caught exception and keeps its original stack
            ' trace.
            If InStr(rs.Name, "TempCoils") = 0 Then Throw
        End Try


    End Sub

End Module
