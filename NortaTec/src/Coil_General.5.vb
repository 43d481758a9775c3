' Copies one stored coil record into the shared ACD structure. It reads from rsTemp for normal
' work or from PrintBatchTb when printing, always using the row the recordset is already on, since
' nothing here moves it. Most columns are copied as stored. In the normal branch a few text
' columns (mode, tube diameter, hand) are turned into codes. Nullable columns get fixed defaults.
' Note2 goes through ExpandNote2, which reads ACD.DP back from the structure, so the order of
' assignments matters. A read error shows a dialog and leaves ACD partly updated.
Partial Module Coil_General


    ''' <summary>
    ''' ForPrinting picks the source: False reads rsTemp, True reads PrintBatchTb. It is passed
    ''' ByRef but never changed here. The two branches are not mirrors. The printing branch sets no
    ''' CHO, CTYP, HAND or FFO, and it picks the DT case from TGPM rather than a UseGPM column.
    ''' Fields a branch skips keep whatever ACD held from the previous record.
    ''' </summary>
    Public Sub AssignToStructure(ByRef ForPrinting As Boolean)
        ' A failing read or conversion jumps straight to the outer Catch, so every assignment
        ' after it is skipped. ACD then mixes this record's early fields with the previous
        ' record's later ones.
        Try

            If ForPrinting = False Then
                ' Columns read without an IsDBNull check are expected to hold values. A null in
                ' one whose ACD member has a fixed type can fail the conversion and end the whole
                ' copy.
                ACD.JobName = rsTemp.Fields("JobName").Value
                ACD.JobOrderDate = rsTemp.Fields("JobOrderDate").Value
                ACD.Manufacturer = rsTemp.Fields("Manufacturer").Value
                ACD.MODEL = rsTemp.Fields("MODEL").Value
                ACD.CoilType = rsTemp.Fields("CoilType").Value
                ACD.ID = rsTemp.Fields("ID").Value
                ACD.SERIAL = rsTemp.Fields("SERIAL").Value
                ' Mode is compared in upper case, so "Rating" and "RATING" both give R. Any other
                ' mode matches no case and leaves CHO unchanged.
                Select Case UCase(rsTemp.Fields("Mode").Value)
                    Case "RATING"
                        ACD.CHO = "R"
                    Case "SELECTION"
                        ACD.CHO = "S"
                    Case "RECLAIM"
                        ACD.CHO = "C"
                End Select
                ' Only the first four characters are kept, upper-cased, so a stored "Cooling"
                ' becomes "COOL". Shorter text is kept whole.
                ACD.DUTY = UCase(Left(rsTemp.Fields("DUTY").Value, 4))
                ACD.QT = rsTemp.Fields("QT").Value
                ACD.CH = rsTemp.Fields("CH").Value
                ACD.CL = rsTemp.Fields("CL").Value
                ACD.Row = rsTemp.Fields("Row").Value
                ACD.TUBEDIA = rsTemp.Fields("TUBEDIA").Value

                ' The diameter text is trimmed before matching, so " 1/2 " still gives CTYP 4. Any
                ' diameter not listed leaves CTYP as it was, while TUBEDIA above keeps the raw
                ' text.
                Select Case Trim(rsTemp.Fields("TUBEDIA").Value)
                    Case "5/8"
                        ACD.CTYP = 5
                    Case "1/2"
                        ACD.CTYP = 4
                    Case "3/8"
                        ACD.CTYP = 3
                    Case "1-1/8"
                        ACD.CTYP = 9
                End Select

                ACD.FPI = rsTemp.Fields("FPI").Value
                ACD.FFO = rsTemp.Fields("FFO").Value
                ACD.FFI = rsTemp.Fields("FFI").Value
                ACD.FM = rsTemp.Fields("FM").Value
                ACD.YF = rsTemp.Fields("YF").Value
                ACD.FinType = rsTemp.Fields("FinType").Value
                ACD.FinLouver = rsTemp.Fields("FinLouver").Value
                ACD.FL = rsTemp.Fields("FL").Value

                ' The test runs on the value just stored in ACD.FL, trimmed and upper-cased, so "
                ' water" also counts. For water, CG is forced to 0 and the CG column is never
                ' read, so a null there does no harm. Any other fluid takes CG from the record.
                Select Case UCase(Trim(ACD.FL))
                    Case "WATER"
                        ACD.CG = 0
                    Case Else
                        ACD.CG = rsTemp.Fields("CG").Value
                End Select

                ACD.TM = rsTemp.Fields("TM").Value
                ACD.TT = rsTemp.Fields("TT").Value

                ACD.TubeEnhancement = rsTemp.Fields("TubeEnhancement").Value
                ACD.FinConfiguration = rsTemp.Fields("FinConfiguration").Value
                ACD.TubeConstruction = rsTemp.Fields("TubeConstruction").Value
                ACD.TubeSpacing = rsTemp.Fields("TubeSpacing").Value
                ' HANDText keeps the raw wording, while the Select below turns the same column
                ' into the numeric HAND code.
                ACD.HANDText = rsTemp.Fields("HAND").Value


                ' Several wordings share a code; for example, "RH SAME END" and "TYPE NS - SAME
                ' END" both give 1. The text is upper-cased but not trimmed, so a value with extra
                ' spaces misses every case and HAND keeps its previous value.
                Select Case UCase(rsTemp.Fields("HAND").Value)
                    Case "TYPE NS - SAME END", "RH SAME END", "SAME END"
                        ACD.HAND = 1
                    Case "TYPE NO - OPP.END", "LH SAME END"
                        ACD.HAND = 2
                    Case "TYPE NOD - 2 SUPPLIES, OPP.END", "RH OPPOSITE END", "OPPOSITE END"
                        ACD.HAND = 3
                    Case "LH OPPOSITE END"
                        ACD.HAND = 4
                End Select

                ACD.DXCircuiting = rsTemp.Fields("DXCircuiting").Value
                ' This inner Try stops a casing failure from ending the whole copy.
                Try

                    ' Only coil type "BC" looks at the casing column. The CoilType test is
                    ' case-sensitive, but the casing text is upper-cased first, so "Slip-In" gives
                    ' A and any other casing gives Z. Every other coil type gets "-".
                    If ACD.CoilType = "BC" Then
                        If Trim(rsTemp.Fields("CASING").Value).ToUpper.Contains("SLIP") Then
                            ACD.CASING = "A"
                        Else
                            ACD.CASING = "Z"
                        End If
                    Else
                        ACD.CASING = "-"
                    End If
                Catch ex As Exception
                    ' After the full exception text is shown, the copy carries on at ACFM and
                    ' CASING keeps its previous value.
                    MessageBox.Show(ex.ToString)
                End Try


                ACD.ACFM = rsTemp.Fields("ACFM").Value
                ACD.SCFM = rsTemp.Fields("SCFM").Value
                ACD.CalcSCFM = rsTemp.Fields("CalcSCFM").Value
                ACD.APD = rsTemp.Fields("APD").Value
                ACD.FaceVel = rsTemp.Fields("FaceVel").Value
                ACD.EDB = rsTemp.Fields("EDB").Value
                ACD.EWB = rsTemp.Fields("EWB").Value
                ACD.ALTD = rsTemp.Fields("ALTD").Value

                ' UseGPM decides which flow input is copied. When it is False, DT is the absolute
                ' gap between leaving and entering water temperature (EWT 45 and LWT 55 give 10)
                ' and TGPM is left alone. Otherwise TGPM is read and DT keeps its old value.
                Select Case rsTemp.Fields("UseGPM").Value
                    Case False
                        ' The difference comes straight from the record columns, not from ACD.EWT
                        ' and ACD.LWT, which are set further down. Reordering those later
                        ' assignments does not change DT.
                        ACD.DT = Math.Abs(rsTemp.Fields("LWT").Value - rsTemp.Fields("EWT").Value)
                    Case Else
                        ACD.TGPM = rsTemp.Fields("TGPM").Value

                End Select

                ' EWT is stored in both UseGPM cases, even though only the False case used it
                ' above.
                ACD.EWT = rsTemp.Fields("EWT").Value
                ACD.SUCT = rsTemp.Fields("SUCT").Value
                ACD.SuperHeat = rsTemp.Fields("SuperHeat").Value
                ACD.LIQT = rsTemp.Fields("LIQT").Value
                ACD.CONDT = rsTemp.Fields("CONDT").Value
                ACD.VAPT = rsTemp.Fields("VAPT").Value
                ACD.BubbleT = rsTemp.Fields("BubbleT").Value
                ACD.STMCondRate = rsTemp.Fields("STMCondRate").Value
                ACD.STMTemp = rsTemp.Fields("STMTemp").Value
                ACD.STMP = rsTemp.Fields("STMP").Value
                ACD.SER = rsTemp.Fields("SER").Value
                ACD.TTH = rsTemp.Fields("TTH").Value
                ACD.TSH = rsTemp.Fields("TSH").Value
                ACD.LDB = rsTemp.Fields("LDB").Value
                ACD.LWB = rsTemp.Fields("LWB").Value
                ACD.LWT = rsTemp.Fields("LWT").Value
                ACD.DP = rsTemp.Fields("DP").Value
                ACD.FluidVel = rsTemp.Fields("FluidVel").Value

                ' PASS may be null, and a null becomes 0 instead of failing the conversion.
                If IsDBNull(rsTemp.Fields("PASS").Value) = True Then
                    ACD.PASS = 0
                Else
                    ACD.PASS = rsTemp.Fields("PASS").Value
                End If

                ACD.CQTY = rsTemp.Fields("CQTY").Value
                ACD.CONN = rsTemp.Fields("CONN").Value
                ACD.CCON = rsTemp.Fields("CCON").Value
                ACD.CCQT = rsTemp.Fields("CCQT").Value

                ' Column names carry row then column, so DXCIRTable23 lands in DXCIRTable(2, 3).
                ' The grid is filled as 4 rows by 3 columns starting at index 1, and index 0 is
                ' not set here.
                ACD.DXCIRTable(1, 1) = rsTemp.Fields("DXCIRTable11").Value
                ACD.DXCIRTable(1, 2) = rsTemp.Fields("DXCIRTable12").Value
                ACD.DXCIRTable(1, 3) = rsTemp.Fields("DXCIRTable13").Value
                ACD.DXCIRTable(2, 1) = rsTemp.Fields("DXCIRTable21").Value
                ACD.DXCIRTable(2, 2) = rsTemp.Fields("DXCIRTable22").Value
                ACD.DXCIRTable(2, 3) = rsTemp.Fields("DXCIRTable23").Value
                ACD.DXCIRTable(3, 1) = rsTemp.Fields("DXCIRTable31").Value
                ACD.DXCIRTable(3, 2) = rsTemp.Fields("DXCIRTable32").Value
                ACD.DXCIRTable(3, 3) = rsTemp.Fields("DXCIRTable33").Value
                ACD.DXCIRTable(4, 1) = rsTemp.Fields("DXCIRTable41").Value
                ACD.DXCIRTable(4, 2) = rsTemp.Fields("DXCIRTable42").Value
                ACD.DXCIRTable(4, 3) = rsTemp.Fields("DXCIRTable43").Value
                ' DXCIR, TXV and HGB are filled at indexes 1 to 4, the same range as the table
                ' rows above. Index 0 is again left alone.
                ACD.DXCIR(1) = rsTemp.Fields("DXCIR1").Value
                ACD.DXCIR(2) = rsTemp.Fields("DXCIR2").Value
                ACD.DXCIR(3) = rsTemp.Fields("DXCIR3").Value
                ACD.DXCIR(4) = rsTemp.Fields("DXCIR4").Value
                ACD.TXV(1) = rsTemp.Fields("TXV1").Value
                ACD.TXV(2) = rsTemp.Fields("TXV2").Value
                ACD.TXV(3) = rsTemp.Fields("TXV3").Value
                ACD.TXV(4) = rsTemp.Fields("TXV4").Value
                ACD.HGB(1) = rsTemp.Fields("HGB1").Value
                ACD.HGB(2) = rsTemp.Fields("HGB2").Value
                ACD.HGB(3) = rsTemp.Fields("HGB3").Value
                ACD.HGB(4) = rsTemp.Fields("HGB4").Value
                ACD.Cir = rsTemp.Fields("Cir").Value
                ACD.CIRLoad = rsTemp.Fields("CIRLoad").Value
                ACD.Note(1) = rsTemp.Fields("Note1").Value
                ' DP is assigned above, so this step must stay after it.
                ACD.Note(2) = ExpandNote2(rsTemp.Fields("Note2").Value)
                ACD.Note(3) = rsTemp.Fields("Note3").Value
                ACD.Note(4) = rsTemp.Fields("Note4").Value
                ACD.Note(5) = rsTemp.Fields("Note5").Value
                ACD.Note(6) = rsTemp.Fields("Note6").Value
                ACD.Note(7) = rsTemp.Fields("Note7").Value

                ' These columns may be null. IIf evaluates both arguments, which is harmless here
                ' because reading a null field just yields DBNull. Text fields fall back to a
                ' single space and numbers to 0.
                ACD.Conn_Tube = IIf(IsDBNull(rsTemp.Fields("Conn_Tube").Value), " ", rsTemp.Fields("Conn_Tube").Value)
                ACD.DrainHeaderLength = IIf(IsDBNull(rsTemp.Fields("DrainHeaderLength").Value), 0, rsTemp.Fields("DrainHeaderLength").Value)
                ACD.FlowType = IIf(IsDBNull(rsTemp.Fields("FlowType").Value), 0, rsTemp.Fields("FlowType").Value)
                ACD.HotGasHeaderLength = IIf(IsDBNull(rsTemp.Fields("HotGasHeaderLength").Value), 0, rsTemp.Fields("HotGasHeaderLength").Value)
                ACD.LiquidHeaderLength = IIf(IsDBNull(rsTemp.Fields("LiquidHeaderLength").Value), 0, rsTemp.Fields("LiquidHeaderLength").Value)
                ACD.MaxRefPd = IIf(IsDBNull(rsTemp.Fields("MaxRefPd").Value), 0, rsTemp.Fields("MaxRefPd").Value)
                ACD.PCQual = IIf(IsDBNull(rsTemp.Fields("PCQual").Value), 0, rsTemp.Fields("PCQual").Value)
                ' SameEnd is the one nullable column whose default is True rather than 0 or a
                ' space.
                ACD.SameEnd = IIf(IsDBNull(rsTemp.Fields("SameEnd").Value), True, rsTemp.Fields("SameEnd").Value)
                ACD.ScCircuits = IIf(IsDBNull(rsTemp.Fields("ScCircuits").Value), 0, rsTemp.Fields("ScCircuits").Value)
                ACD.ScTubes = IIf(IsDBNull(rsTemp.Fields("ScTubes").Value), 0, rsTemp.Fields("ScTubes").Value)
                ACD.TargetCapacity = IIf(IsDBNull(rsTemp.Fields("TargetCapacity").Value), 0, rsTemp.Fields("TargetCapacity").Value)
                ACD.TargetLDB = IIf(IsDBNull(rsTemp.Fields("TargetLDB").Value), 0, rsTemp.Fields("TargetLDB").Value)
                ACD.TargetLoadPct = IIf(IsDBNull(rsTemp.Fields("TargetLoadPct").Value), 0, rsTemp.Fields("TargetLoadPct").Value)
                ACD.TargetLRT = IIf(IsDBNull(rsTemp.Fields("TargetLRT").Value), 0, rsTemp.Fields("TargetLRT").Value)
                ACD.ThreeWayBend = IIf(IsDBNull(rsTemp.Fields("ThreeWayBend").Value), 0, rsTemp.Fields("ThreeWayBend").Value)
                ACD.Tubes = IIf(IsDBNull(rsTemp.Fields("Tubes").Value), 0, rsTemp.Fields("Tubes").Value)
                ACD.rQdsQcds = IIf(IsDBNull(rsTemp.Fields("rQdsQcds").Value), 0, rsTemp.Fields("rQdsQcds").Value)
                ACD.GLIDEi = IIf(IsDBNull(rsTemp.Fields("GLIDEi").Value), 0, rsTemp.Fields("GLIDEi").Value)
                ACD.Ntsc = IIf(IsDBNull(rsTemp.Fields("Ntsc").Value), 0, rsTemp.Fields("Ntsc").Value)
                ACD.Qsub = IIf(IsDBNull(rsTemp.Fields("Qsub").Value), 0, rsTemp.Fields("Qsub").Value)
                ACD.Ncsc = IIf(IsDBNull(rsTemp.Fields("Ncsc").Value), 0, rsTemp.Fields("Ncsc").Value)
                ACD.DelPrsc = IIf(IsDBNull(rsTemp.Fields("DelPrsc").Value), 0, rsTemp.Fields("DelPrsc").Value)
                ACD.Trq10 = IIf(IsDBNull(rsTemp.Fields("Trq10").Value), 0, rsTemp.Fields("Trq10").Value)
                ACD.AmtSubcooling = IIf(IsDBNull(rsTemp.Fields("AmtSubcooling").Value), 0, rsTemp.Fields("AmtSubcooling").Value)
                ACD.Wr = IIf(IsDBNull(rsTemp.Fields("Wr").Value), 0, rsTemp.Fields("Wr").Value)
                ACD.Prq10 = IIf(IsDBNull(rsTemp.Fields("Prq10").Value), 0, rsTemp.Fields("Prq10").Value)
                ACD.DelPrCoil = IIf(IsDBNull(rsTemp.Fields("DelPrCoil").Value), 0, rsTemp.Fields("DelPrCoil").Value)
                ACD.Qcoil = IIf(IsDBNull(rsTemp.Fields("Qcoil").Value), 0, rsTemp.Fields("Qcoil").Value)
                ACD.OutConnLL = IIf(IsDBNull(rsTemp.Fields("OutConnLL").Value), " ", rsTemp.Fields("OutConnLL").Value)
                ACD.OutConnDL = IIf(IsDBNull(rsTemp.Fields("OutConnDL").Value), " ", rsTemp.Fields("OutConnDL").Value)
                ACD.OutConnHG = IIf(IsDBNull(rsTemp.Fields("OutConnHG").Value), " ", rsTemp.Fields("OutConnHG").Value)
                ACD.CoilRefCharge = IIf(IsDBNull(rsTemp.Fields("CoilRefCharge").Value), 0, rsTemp.Fields("CoilRefCharge").Value)
                ACD.TotalRefCharge = IIf(IsDBNull(rsTemp.Fields("TotalRefCharge").Value), 0, rsTemp.Fields("TotalRefCharge").Value)
                ACD.FloodRefCharge = IIf(IsDBNull(rsTemp.Fields("FloodRefCharge").Value), 0, rsTemp.Fields("FloodRefCharge").Value)

            Else

                ' Same columns as above, read from PrintBatchTb. Some are read in a different
                ' order, which only changes which fields are already updated if one of them fails.
                ACD.JobName = PrintBatchTb.Fields("JobName").Value
                ACD.JobOrderDate = PrintBatchTb.Fields("JobOrderDate").Value
                ACD.Manufacturer = PrintBatchTb.Fields("Manufacturer").Value
                ACD.MODEL = PrintBatchTb.Fields("MODEL").Value
                ACD.CoilType = PrintBatchTb.Fields("CoilType").Value
                ACD.ID = PrintBatchTb.Fields("ID").Value
                ACD.SERIAL = PrintBatchTb.Fields("SERIAL").Value
                ACD.DUTY = UCase(Left(PrintBatchTb.Fields("DUTY").Value, 4))
                ACD.QT = PrintBatchTb.Fields("QT").Value
                ACD.CH = PrintBatchTb.Fields("CH").Value
                ACD.CL = PrintBatchTb.Fields("CL").Value
                ACD.Row = PrintBatchTb.Fields("Row").Value
                ACD.TUBEDIA = PrintBatchTb.Fields("TUBEDIA").Value
                ACD.FPI = PrintBatchTb.Fields("FPI").Value
                ACD.FM = PrintBatchTb.Fields("FM").Value
                ACD.YF = PrintBatchTb.Fields("YF").Value
                ACD.FinType = PrintBatchTb.Fields("FinType").Value
                ACD.FinLouver = PrintBatchTb.Fields("FinLouver").Value
                ACD.FL = PrintBatchTb.Fields("FL").Value

                Select Case UCase(Trim(ACD.FL))
                    Case "WATER"
                        ACD.CG = 0
                    Case Else
                        ACD.CG = PrintBatchTb.Fields("CG").Value
                End Select

                ACD.FFI = PrintBatchTb.Fields("FFI").Value
                ACD.TM = PrintBatchTb.Fields("TM").Value
                ACD.TT = PrintBatchTb.Fields("TT").Value
                ACD.TubeConstruction = PrintBatchTb.Fields("TubeConstruction").Value
                ACD.TubeSpacing = PrintBatchTb.Fields("TubeSpacing").Value
                ACD.FinConfiguration = PrintBatchTb.Fields("FinConfiguration").Value
                ACD.TubeEnhancement = PrintBatchTb.Fields("TubeEnhancement").Value
                ACD.HANDText = PrintBatchTb.Fields("HAND").Value
                ACD.DXCircuiting = PrintBatchTb.Fields("DXCircuiting").Value
                ' Same casing rule as the normal branch, but without an inner Try. An error here
                ' goes to the outer Catch and skips everything after it.
                If ACD.CoilType = "BC" Then
                    If Trim(PrintBatchTb.Fields("CASING").Value).ToUpper.Contains("SLIP") Then
                        ACD.CASING = "A"
                    Else
                        ACD.CASING = "Z"
                    End If
                Else
                    ACD.CASING = "-"
                End If
                ACD.ACFM = PrintBatchTb.Fields("ACFM").Value
                ACD.SCFM = PrintBatchTb.Fields("SCFM").Value
                ACD.CalcSCFM = PrintBatchTb.Fields("CalcSCFM").Value
                ACD.ALTD = PrintBatchTb.Fields("ALTD").Value
                ACD.APD = PrintBatchTb.Fields("APD").Value
                ACD.FaceVel = PrintBatchTb.Fields("FaceVel").Value
                ACD.EDB = PrintBatchTb.Fields("EDB").Value
                ACD.EWB = PrintBatchTb.Fields("EWB").Value

                ' Here TGPM is always read and decides the DT case. A TGPM of 0 gives DT = |LWT -
                ' EWT| (EWT 140 and LWT 120 give 20). Any nonzero TGPM sets DT to 0 outright
                ' instead of keeping its old value as the normal branch does.
                ACD.TGPM = PrintBatchTb.Fields("TGPM").Value
                Select Case ACD.TGPM
                    Case 0
                        ACD.DT = Math.Abs(PrintBatchTb.Fields("LWT").Value - PrintBatchTb.Fields("EWT").Value)
                    Case Else
                        ACD.DT = 0
                End Select

                ACD.EWT = PrintBatchTb.Fields("EWT").Value
                ACD.SUCT = PrintBatchTb.Fields("SUCT").Value
                ACD.SuperHeat = PrintBatchTb.Fields("SuperHeat").Value
                ACD.LIQT = PrintBatchTb.Fields("LIQT").Value
                ACD.CONDT = PrintBatchTb.Fields("CONDT").Value
                ACD.VAPT = PrintBatchTb.Fields("VAPT").Value
                ACD.BubbleT = PrintBatchTb.Fields("BubbleT").Value
                ACD.STMCondRate = PrintBatchTb.Fields("STMCondRate").Value
                ACD.STMTemp = PrintBatchTb.Fields("STMTemp").Value
                ACD.STMP = PrintBatchTb.Fields("STMP").Value
                ACD.SER = PrintBatchTb.Fields("SER").Value
                ACD.TTH = PrintBatchTb.Fields("TTH").Value
                ACD.TSH = PrintBatchTb.Fields("TSH").Value
                ACD.LDB = PrintBatchTb.Fields("LDB").Value
                ACD.LWB = PrintBatchTb.Fields("LWB").Value
                ACD.LWT = PrintBatchTb.Fields("LWT").Value
                ACD.DP = PrintBatchTb.Fields("DP").Value
                ACD.FluidVel = PrintBatchTb.Fields("FluidVel").Value
                If IsDBNull(PrintBatchTb.Fields("PASS").Value) = True Then
                    ACD.PASS = 0
                Else
                    ACD.PASS = PrintBatchTb.Fields("PASS").Value
                End If
                ACD.CQTY = PrintBatchTb.Fields("CQTY").Value
                ACD.CONN = PrintBatchTb.Fields("CONN").Value
                ACD.CCON = PrintBatchTb.Fields("CCON").Value
                ACD.CCQT = PrintBatchTb.Fields("CCQT").Value
                ACD.DXCIRTable(1, 1) = PrintBatchTb.Fields("DXCIRTable11").Value
                ACD.DXCIRTable(1, 2) = PrintBatchTb.Fields("DXCIRTable12").Value
                ACD.DXCIRTable(1, 3) = PrintBatchTb.Fields("DXCIRTable13").Value
                ACD.DXCIRTable(2, 1) = PrintBatchTb.Fields("DXCIRTable21").Value
                ACD.DXCIRTable(2, 2) = PrintBatchTb.Fields("DXCIRTable22").Value
                ACD.DXCIRTable(2, 3) = PrintBatchTb.Fields("DXCIRTable23").Value
                ACD.DXCIRTable(3, 1) = PrintBatchTb.Fields("DXCIRTable31").Value
                ACD.DXCIRTable(3, 2) = PrintBatchTb.Fields("DXCIRTable32").Value
                ACD.DXCIRTable(3, 3) = PrintBatchTb.Fields("DXCIRTable33").Value
                ACD.DXCIRTable(4, 1) = PrintBatchTb.Fields("DXCIRTable41").Value
                ACD.DXCIRTable(4, 2) = PrintBatchTb.Fields("DXCIRTable42").Value
                ACD.DXCIRTable(4, 3) = PrintBatchTb.Fields("DXCIRTable43").Value
                ACD.DXCIR(1) = PrintBatchTb.Fields("DXCIR1").Value
                ACD.DXCIR(2) = PrintBatchTb.Fields("DXCIR2").Value
                ACD.DXCIR(3) = PrintBatchTb.Fields("DXCIR3").Value
                ACD.DXCIR(4) = PrintBatchTb.Fields("DXCIR4").Value
                ACD.TXV(1) = PrintBatchTb.Fields("TXV1").Value
                ACD.TXV(2) = PrintBatchTb.Fields("TXV2").Value
                ACD.TXV(3) = PrintBatchTb.Fields("TXV3").Value
                ACD.TXV(4) = PrintBatchTb.Fields("TXV4").Value
                ACD.HGB(1) = PrintBatchTb.Fields("HGB1").Value
                ACD.HGB(2) = PrintBatchTb.Fields("HGB2").Value
                ACD.HGB(3) = PrintBatchTb.Fields("HGB3").Value
                ACD.HGB(4) = PrintBatchTb.Fields("HGB4").Value
                ACD.Cir = PrintBatchTb.Fields("Cir").Value
                ACD.CIRLoad = PrintBatchTb.Fields("CIRLoad").Value
                ACD.Note(1) = PrintBatchTb.Fields("Note1").Value
                ACD.Note(2) = ExpandNote2(PrintBatchTb.Fields("Note2").Value)
                ACD.Note(3) = PrintBatchTb.Fields("Note3").Value
                ACD.Note(4) = PrintBatchTb.Fields("Note4").Value
                ACD.Note(5) = PrintBatchTb.Fields("Note5").Value
                ACD.Note(6) = PrintBatchTb.Fields("Note6").Value
                ACD.Note(7) = PrintBatchTb.Fields("Note7").Value

                ' Same null defaults as the normal branch: a space for text, 0 for numbers, True
                ' for SameEnd.
                ACD.Conn_Tube = IIf(IsDBNull(PrintBatchTb.Fields("Conn_Tube").Value), " ", PrintBatchTb.Fields("Conn_Tube").Value)
                ACD.DrainHeaderLength = IIf(IsDBNull(PrintBatchTb.Fields("DrainHeaderLength").Value), 0, PrintBatchTb.Fields("DrainHeaderLength").Value)
                ACD.FlowType = IIf(IsDBNull(PrintBatchTb.Fields("FlowType").Value), 0, PrintBatchTb.Fields("FlowType").Value)
                ACD.HotGasHeaderLength = IIf(IsDBNull(PrintBatchTb.Fields("HotGasHeaderLength").Value), 0, PrintBatchTb.Fields("HotGasHeaderLength").Value)
                ACD.LiquidHeaderLength = IIf(IsDBNull(PrintBatchTb.Fields("LiquidHeaderLength").Value), 0, PrintBatchTb.Fields("LiquidHeaderLength").Value)
                ACD.MaxRefPd = IIf(IsDBNull(PrintBatchTb.Fields("MaxRefPd").Value), 0, PrintBatchTb.Fields("MaxRefPd").Value)
                ACD.PCQual = IIf(IsDBNull(PrintBatchTb.Fields("PCQual").Value), 0, PrintBatchTb.Fields("PCQual").Value)
                ACD.SameEnd = IIf(IsDBNull(PrintBatchTb.Fields("SameEnd").Value), True, PrintBatchTb.Fields("SameEnd").Value)
                ACD.ScCircuits = IIf(IsDBNull(PrintBatchTb.Fields("ScCircuits").Value), 0, PrintBatchTb.Fields("ScCircuits").Value)
                ACD.ScTubes = IIf(IsDBNull(PrintBatchTb.Fields("ScTubes").Value), 0, PrintBatchTb.Fields("ScTubes").Value)
                ACD.TargetCapacity = IIf(IsDBNull(PrintBatchTb.Fields("TargetCapacity").Value), 0, PrintBatchTb.Fields("TargetCapacity").Value)
                ACD.TargetLDB = IIf(IsDBNull(PrintBatchTb.Fields("TargetLDB").Value), 0, PrintBatchTb.Fields("TargetLDB").Value)
                ACD.TargetLoadPct = IIf(IsDBNull(PrintBatchTb.Fields("TargetLoadPct").Value), 0, PrintBatchTb.Fields("TargetLoadPct").Value)
                ACD.TargetLRT = IIf(IsDBNull(PrintBatchTb.Fields("TargetLRT").Value), 0, PrintBatchTb.Fields("TargetLRT").Value)
                ACD.ThreeWayBend = IIf(IsDBNull(PrintBatchTb.Fields("ThreeWayBend").Value), 0, PrintBatchTb.Fields("ThreeWayBend").Value)
                ACD.Tubes = IIf(IsDBNull(PrintBatchTb.Fields("Tubes").Value), 0, PrintBatchTb.Fields("Tubes").Value)
                ACD.rQdsQcds = IIf(IsDBNull(PrintBatchTb.Fields("rQdsQcds").Value), 0, PrintBatchTb.Fields("rQdsQcds").Value)
                ACD.GLIDEi = IIf(IsDBNull(PrintBatchTb.Fields("GLIDEi").Value), 0, PrintBatchTb.Fields("GLIDEi").Value)
                ACD.Ntsc = IIf(IsDBNull(PrintBatchTb.Fields("Ntsc").Value), 0, PrintBatchTb.Fields("Ntsc").Value)
                ACD.Qsub = IIf(IsDBNull(PrintBatchTb.Fields("Qsub").Value), 0, PrintBatchTb.Fields("Qsub").Value)
                ACD.Ncsc = IIf(IsDBNull(PrintBatchTb.Fields("Ncsc").Value), 0, PrintBatchTb.Fields("Ncsc").Value)
                ACD.DelPrsc = IIf(IsDBNull(PrintBatchTb.Fields("DelPrsc").Value), 0, PrintBatchTb.Fields("DelPrsc").Value)
                ACD.Trq10 = IIf(IsDBNull(PrintBatchTb.Fields("Trq10").Value), 0, PrintBatchTb.Fields("Trq10").Value)
                ACD.AmtSubcooling = IIf(IsDBNull(PrintBatchTb.Fields("AmtSubcooling").Value), 0, PrintBatchTb.Fields("AmtSubcooling").Value)
                ACD.Wr = IIf(IsDBNull(PrintBatchTb.Fields("Wr").Value), 0, PrintBatchTb.Fields("Wr").Value)
                ACD.Prq10 = IIf(IsDBNull(PrintBatchTb.Fields("Prq10").Value), 0, PrintBatchTb.Fields("Prq10").Value)
                ACD.DelPrCoil = IIf(IsDBNull(PrintBatchTb.Fields("DelPrCoil").Value), 0, PrintBatchTb.Fields("DelPrCoil").Value)
                ACD.Qcoil = IIf(IsDBNull(PrintBatchTb.Fields("Qcoil").Value), 0, PrintBatchTb.Fields("Qcoil").Value)
                ACD.OutConnLL = IIf(IsDBNull(PrintBatchTb.Fields("OutConnLL").Value), " ", PrintBatchTb.Fields("OutConnLL").Value)
                ACD.OutConnDL = IIf(IsDBNull(PrintBatchTb.Fields("OutConnDL").Value), " ", PrintBatchTb.Fields("OutConnDL").Value)
                ACD.OutConnHG = IIf(IsDBNull(PrintBatchTb.Fields("OutConnHG").Value), " ", PrintBatchTb.Fields("OutConnHG").Value)
                ACD.CoilRefCharge = IIf(IsDBNull(PrintBatchTb.Fields("CoilRefCharge").Value), 0, PrintBatchTb.Fields("CoilRefCharge").Value)
                ACD.TotalRefCharge = IIf(IsDBNull(PrintBatchTb.Fields("TotalRefCharge").Value), 0, PrintBatchTb.Fields("TotalRefCharge").Value)
                ACD.FloodRefCharge = IIf(IsDBNull(PrintBatchTb.Fields("FloodRefCharge").Value), 0, PrintBatchTb.Fields("FloodRefCharge").Value)

            End If

        Catch ex As Exception
            ' OK shows the full exception text and Cancel dismisses it. The exception is not
            ' rethrown and the Sub returns nothing, so the caller cannot tell the copy stopped
            ' part way.
            Dim answer As DialogResult

            answer = MessageBox.Show("Error reading database.  Show Error?", "Read Error", MessageBoxButtons.OKCancel, MessageBoxIcon.Error)
            If answer = System.Windows.Forms.DialogResult.OK Then
                MessageBox.Show(ex.ToString, "Error Text", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Note2 may hold a short marker, and only the first matching test runs. The AHRI marker must
    ''' match exactly after trimming. The other three only need to appear somewhere in the text.
    ''' Replace swaps the marker for the full sentence and keeps any surrounding text. The pressure
    ''' drop message carries the current ACD.DP: DP 9.5 gives "Refrigerant Pressure Drop of 9.5 psi
    ''' is outside the range of 2-8 psi...". Any other text is returned as stored.
    ''' </summary>
    Private Function ExpandNote2(ByVal Stored As String) As String
        ' Every test trims the note again, so leading or trailing spaces never block a match.
        If Stored.Trim = "Certified in accordance with the AHRI Forced-Circulation" Then
            Return "Certified in accordance with the AHRI Forced-Circulation Air-Cooling and Air-Heating Coils Certification Program which is based on AHRI Standard 410 within the Range of Standard Rating Conditions listed in Table 1 of the Standard.  Certified units may be found in the AHRI Directory at www.ahridirectory.org."
        ElseIf Stored.Trim.Contains("Dehumidifying coils with f") Then
            ' Replace works on the trimmed note, so a matched note comes back without its outer
            ' spaces. Replace also swaps every occurrence of the marker, not only the first.
            Return Replace(Stored.Trim, "Dehumidifying coils with f", "Dehumidifying coils with fins taller than 60"" may experience moisture carryover.")
        ElseIf Stored.Trim.Contains("Refrigerant Pressure Drop") Then
            ' CStr formats DP with the current culture, so the decimal separator follows machine
            ' settings. For example, 9.5 may read "9,5" on a system that uses a comma.
            Return Replace(Stored.Trim, "Refrigerant Pressure Drop", "Refrigerant Pressure Drop of " & CStr(ACD.DP) & " psi is outside the range of 2-8 psi recommended for application.  Consult Factory to change selection to meet criteria.")
        ElseIf Stored.Trim.Contains("Coils marked for use with") Then
            ' This marker is tested last, so a note that also contains one of the earlier markers
            ' never gets this sentence.
            Return Replace(Stored.Trim, "Coils marked for use with", "Coils marked for use with A2L refrigerants are provided only as like for like replacement parts in equipment designed for use with A2L refrigerants. See coil IOM for additional details.")
        End If
        ' An unmatched note comes back exactly as passed, surrounding spaces included, unlike the
        ' matched cases above.
        Return Stored
    End Function

End Module
