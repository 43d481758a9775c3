''' <summary>
''' Runs a DX coil calculation through one CoilEngine.DXCoilBuzz engine kept at module level, and
''' moves values between the shared ACD record, module-level globals and the main form. CalculateDX
''' first calls AssignToDXClass to load inputs into the engine. It then runs either a rating or a
''' selection and copies circuiting results back. Only after every check passes does it call
''' DLLRatingOutput, which publishes performance figures, the model string and the notes. Each
''' rejected path shows a message box, sets intGoodCircuits to 0 and returns early, so zero good
''' circuits marks a run with no usable result.
''' </summary>
Module Coil_DXCoil
    Dim clsDX As New CoilEngine.DXCoilBuzz
    Dim bolForcedCircuiting As Boolean
    ''' <summary>
    ''' The counters i and j are shared by every method in the module, so a loop using them must not
    ''' call another method that also loops with them.
    ''' </summary>
    Dim intMsgRtn, i, j As Short
    Dim strMsgtxt, strMsgTitle, strError As String

    Public Sub CalculateDX()
        Try

            Call AssignToDXClass()

            ' CHO "R" runs a rating and any other value runs a selection, although AssignToDXClass
            ' sets the desired outputs only when CHO is "S".
            If ACD.CHO = "R" Then
                clsDX.Rating()
            Else
                clsDX.Selection()
                ' A non-empty notice stops the run before any circuiting result is copied back,
                ' after form defaults are restored for the current mode.
                If Len(clsDX.SelectionNotice) > 0 Then
                    Call ResetDefaults((MainFrm.cbMode.Text))
                    strMsgTitle = "SELECTION ERROR"
                    intMsgRtn = MsgBox(clsDX.SelectionNotice, vbQuestion, strMsgTitle)
                    intGoodCircuits = 0
                    Exit Sub
                End If
            End If
            ' Checked after either mode. Unlike the notice paths, this one leaves the form
            ' defaults as they are.
            If clsDX.ConfigurationError Then
                strMsgTitle = "CONFIGURATION ERROR"
                intMsgRtn = MsgBox(clsDX.ConfigurationErrorDescription, vbQuestion, strMsgTitle)
                intGoodCircuits = 0
                Exit Sub
            End If

            bolForcedCircuiting = False
            ' A wet bulb of zero or less counts as not entered, so the engine's value is adopted
            ' and shown.
            If ACD.EWB <= 0 Then
                ACD.EWB = clsDX.EWB
                MainFrm.txEWB.Text = String.Format("{0:0}", ACD.EWB)
            End If
            ' These results are stored before the circuit notice check, so ACD holds them even
            ' when that check ends the run.
            ACD.Row = clsDX.NumRows
            intGoodCircuits = clsDX.GoodCircuits
            ACD.Cir = clsDX.NumberOfCircuits
            Serp = clsDX.CircuitingInfo
            ACD.SER = clsDX.CircuitRatio
            DesiredSER = clsDX.DesiredCircuitRatio

            If Len(clsDX.ValidCircuitNotice) > 0 Then
                Call ResetDefaults((MainFrm.cbMode.Text))
                strMsgTitle = "NO CIRCUITS AVAILABLE"
                intMsgRtn = MsgBox(clsDX.ValidCircuitNotice, vbQuestion, strMsgTitle)
                intGoodCircuits = 0
                Exit Sub
            End If
            bolForcedCircuiting = clsDX.ForcedCircuiting
            ' Compared before ACD.CONN is overwritten, so the warning appears only when the engine
            ' chose a different connection size from the one passed in; the run then continues.
            If ACD.CONN <> clsDX.ConnectSize Then
                MainFrm.LabelCircuitInfo.Text = "Circuit splits were changed automatically for the selected circuit."
                strMsgTitle = "CIRCUITING CHANGE"
                intMsgRtn = MsgBox("Circuit splits were changed automatically.", vbExclamation, strMsgTitle)
            End If
            ACD.CONN = clsDX.ConnectSize
            For i = 1 To 4
                ACD.DXCIR(i) = CSng(clsDX.DXCircuitPercent(i))
            Next i
            MainFrm.cbCircuting.Text = clsDX.CircuitingType
            ' Copies the engine's 4 by 3 circuit table into the global table used elsewhere.
            For i = 1 To 4
                For j = 1 To 3
                    sngCircuitTable(i, j) = clsDX.CircuitTable(i, j)
                Next j
            Next i

            ' With program limits on, a circuit ratio above 1 is refused when the circuiting type
            ' contains "intertwine", matched without regard to case.
            If bolProgramLimits Then
                If clsDX.CircuitRatio > 1 Then
                    If clsDX.CircuitingType.ToLower.Contains("intertwine") Then
                        MainFrm.LabelCircuitInfo.Text = "Consult factory due to the selected circuit input values."
                        strMsgTitle = "CIRCUITING WARNING"
                        intMsgRtn = MsgBox("Consult factory due to the intertwined option and serpentine needed for your input values.", vbQuestion, strMsgTitle)
                        intGoodCircuits = 0
                        Exit Sub
                    End If
                End If
            End If
            ' Besides failing the run, this clears DesiredSER, so the next AssignToDXClass passes
            ' 0 as the desired circuit ratio.
            If Len(clsDX.CircuitSplitError) > 0 Then
                Call ResetDefaults((MainFrm.cbMode.Text))
                strMsgTitle = "CIRCUITING ERROR"
                intMsgRtn = MsgBox(clsDX.CircuitSplitError, vbExclamation, strMsgTitle)
                intGoodCircuits = 0
                DesiredSER = 0
                Exit Sub
            End If

            clsDX.ProgramLimits = bolProgramLimits
            ' Fin configuration, tube construction and tube spacing are read back only after the
            ' output routine has run.
            Call DLLRatingOutput()
            ACD.FinConfiguration = clsDX.FinConfiguration
            ACD.TubeConstruction = clsDX.TubeConstruction
            ACD.TubeSpacing = clsDX.TubeSpacing
        Catch ex As Exception
            Dim errorDescription As String
            errorDescription = Err.Description
            strMsgTitle = "Calculation Error"
            strError = "Error" & errorDescription & "++++Calculation Error - your coil physical conditions or entering conditions will not allow a solution to be determined." _
                          & vbCr & "Please modify the coil configuration or entering conditions."
            MsgBox(strError, vbQuestion, strMsgTitle)
            intGoodCircuits = 0
        End Try
    End Sub
    Private Sub AssignToDXClass()
        '=======================================================
        '               PASSING THE DXCOIL DATA
        '   *   CoilEngine.DXCoilBuzz class assignment
        '=======================================================
        Dim bolManualCFM As Boolean = True
        With clsDX
            .ProgramLimits = bolProgramLimits
            .EnableDebug = False
            .ReturnAllGoodCircuits = False
            'IF SELECTION ASSIGN DESIRED OUTPUTS
            If ACD.CHO = "S" Then
                .DesiredLDB = ACD.LDB
                .DesiredLWB = ACD.LWB
                .DesiredQt = ACD.TTH
                .DesiredQs = ACD.TSH
            End If
            .CoilType = strCoilType
            .RefrigType = Trim(ACD.FL)
            .CoilQty = ACD.QT
            .FinH = ACD.CH
            .FinL = ACD.CL
            .NumRows = ACD.Row
            .TubeDiam = Trim(ACD.TUBEDIA)
            .FPI = ACD.FPI
            .FinMaterial = ACD.FM
            .FinThickness = ACD.YF
            .TubeWallThick = ACD.TT

            .CalcSCFM = ACD.CalcSCFM

            ' bolManualCFM is always True, so the first case matches when CalcSCFM is True and
            ' passes ACFM; otherwise SCFM is passed.
            Select Case ACD.CalcSCFM
                Case bolManualCFM
                    .CFM = ACD.ACFM
                Case Else
                    .CFM = ACD.SCFM
            End Select

            ' Standard-atmosphere pressure from altitude. At 0 it gives 29.921, and at 5000 the
            ' base is 0.96562, which raised to 5.2559 gives about 0.8321, or about 24.90 in total.
            .BP = CSng((29.921 * (1 - (0.0000068753 * ACD.ALTD)) ^ 5.2559))
            .EDB = ACD.EDB
            .EWB = ACD.EWB

            .SuperHeat = ACD.SuperHeat
            .SuctionTemp = ACD.SUCT
            .LiquidTemp = ACD.LIQT

            .CircuitRatio = ACD.SER
            .DesiredCircuitRatio = DesiredSER

            .TubeEnhancement = Trim(ACD.TubeEnhancement)
            .FinType = Trim(ACD.FinType)
            .Manufacturer = Trim(ACD.Manufacturer)

            .Company = CompanyName
            ' Hand is passed in upper case regardless of how the form text was entered.
            .Hand = UCase(ACD.HANDText)
            .ConnectSize = ACD.CONN
            .CircuitingType = ACD.DXCircuiting
            For i = 1 To 4
                .DXCircuitPercent(i) = ACD.DXCIR(i)
            Next i

            .WebApp = False

        End With

    End Sub
 
    Private Sub DLLRatingOutput()
        '=======================================================
        '               OUTPUT FROM AC COILDLL FOR DX
        '=======================================================
        MainFrm.cbRows.Text = CStr(ACD.Row)
        MainFrm.cbMode.SelectedIndex = 0

        '==== Apply Altitude Correction =======
        Select Case ACD.CalcSCFM
            ' When CalcSCFM is True, the engine's corrected SCFM is stored and shown in the
            ' caption; otherwise ACFM is set equal to SCFM and the caption is cleared.
            Case True
                ACD.SCFM = clsDX.GetSCFM
                MainFrm.lbOutCFMCaption.Text = String.Format("{0:###,##0}", ACD.SCFM) + " SCFM"
            Case Else
                ACD.ACFM = ACD.SCFM
                MainFrm.lbOutCFMCaption.Text = ""
        End Select

        MainFrm.cbRows.Text = String.Format("{0:0}", ACD.Row)
        ' A selection can change the fins per inch, so the value and its display are taken from
        ' the engine rather than from the input.
        ACD.FPI = clsDX.FPI
        MainFrm.cbFpi.Text = String.Format("{0:0}", ACD.FPI)
        ACD.TSH = clsDX.GetQs
        MainFrm.txSensBTU.Text = String.Format("{0:###,##0}", ACD.TSH)
        ACD.TTH = clsDX.GetQT
        MainFrm.txTotalBTU.Text = String.Format("{0:###,##0}", ACD.TTH)
        ACD.LDB = clsDX.GetLDB
        MainFrm.txLDB.Text = String.Format("{0:0.0}", ACD.LDB)
        ACD.LWB = clsDX.GetLWB
        MainFrm.txLWB.Text = String.Format("{0:0.0}", ACD.LWB)
        ACD.APD = clsDX.GetAirPD
        MainFrm.txAPD.Text = String.Format("{0:0.0#}", ACD.APD)
        ACD.FaceVel = clsDX.GetFV
        MainFrm.txFaceVel.Text = String.Format("{0:0.0}", ACD.FaceVel)
        ' In this DX output the circuit count is shown in the fluid velocity box.
        MainFrm.txFluidVel.Text = String.Format("{0:#0}", ACD.Cir)
        ' Passes are rows divided by the circuit ratio, rounded to a whole number by the format.
        ' For example, 6 rows with SER 4 gives 1.5, shown as 2. No circuit ratio gives no passes.
        ACD.PASS = If(ACD.SER > 0, CSng(String.Format("{0:#0}", ACD.Row / ACD.SER)), 0)
        ' Tons per circuit per coil, using 12000 BTU/h per ton. For example, a TTH of 240000 with
        ' QT 2 and Cir 10 gives 240000/12000 = 20, then 20/2 = 10, then 10/10 = 1.00.
        ACD.CIRLoad = ACD.TTH / 12000 / ACD.QT / ACD.Cir
        MainFrm.txLeavingLWTGPM.Text = String.Format("{0:0.00}", ACD.CIRLoad)
        ACD.DP = clsDX.GetFluidPD
        MainFrm.txFluidPD.Text = String.Format("{0:0.00}", ACD.DP)

        Dim strTemp As String
        ' Str puts a leading space before positive numbers, hence each Trim. For example, CTYP 5,
        ' PASS 2, CH 24, CL 48, Row 4, FPI 12 and FM "AL" give "5DX - 2 - 24 x 48 x 4 - 12 AL".
        strTemp = Trim(Str(ACD.CTYP)) + "DX - "
        strTemp = strTemp & Trim(Str(ACD.PASS)) & " - "
        strTemp = strTemp & Trim(Str(ACD.CH)) & " x " & Trim(Str(ACD.CL)) & " x "
        strTemp = strTemp & Trim(Str(ACD.Row)) & " - "
        strTemp = strTemp & Trim(Str(ACD.FPI)) & " " & ACD.FM
        MainFrm.txModel.Text = strTemp

        ' Notes 1, 5 and 6 are reset to "-" on each output. Note 5 is then replaced by the fixed
        ' pressure drop remark.
        ACD.Note(1) = "-"
        ACD.Note(5) = "-"
        ACD.Note(6) = "-"
        ' Note 3 holds the carry-over warning only when face velocity is above 550; exactly 550
        ' clears it.
        If ACD.FaceVel > 550.0 Then
            ACD.Note(3) = "To avoid water carry over, " & CompanyName & " recommends Cooling Coil FV < 550 fpm."
        Else
            ACD.Note(3) = "-"
        End If
        ACD.Note(5) = "RPD does NOT include distributor and distributor lines."
        strMsgtxt = ""
        MainFrm.ARINotice.Visible = True
        ' Both outside-AHRI levels store the error text in Note 1 and the certification text in
        ' Note 2, and turn the notice red. The message box appears only when bolShowARInotices is
        ' set.
        Select Case clsDX.GetARICert
            Case CoilEngine.AhriCertificationLevel.OutsideARIScope
                strMsgtxt = strMsgtxt & clsDX.GetARIErrorMessage
                ACD.Note(1) = strMsgtxt
                ACD.Note(2) = clsDX.GetARICertMessage
                MainFrm.ARINotice.ForeColor = Color.Red
                If bolShowARInotices Then
                    strMsgTitle = "OUTSIDE SCOPE OF AHRI"
                    intMsgRtn = MsgBox(strMsgtxt, vbExclamation, strMsgTitle)
                End If
            Case CoilEngine.AhriCertificationLevel.OutsideARICert
                strMsgtxt = strMsgtxt & clsDX.GetARIErrorMessage
                ACD.Note(1) = strMsgtxt
                If bolShowARInotices Then
                    strMsgTitle = "OUTSIDE SCOPE OF AHRI"
                    intMsgRtn = MsgBox(strMsgtxt, vbExclamation, strMsgTitle)
                End If
                ACD.Note(2) = clsDX.GetARICertMessage
                MainFrm.ARINotice.ForeColor = Color.Red
            Case CoilEngine.AhriCertificationLevel.DoesNotApply
                ACD.Note(2) = clsDX.GetARICertMessage
                MainFrm.ARINotice.ForeColor = ColorTranslator.FromOle(32768)
        End Select
        ' A certification level not listed above leaves Note 2 and the colour unchanged, so the
        ' label repeats the previous run's text.
        MainFrm.ARINotice.Text = Trim(ACD.Note(2))
        ' A refrigerant pressure drop notice is only shown to the user; it does not stop the
        ' output.
        If Len(clsDX.RefrigPDNotice) > 0 Then
            strMsgTitle = "Excessive Pressue Drop Notice"
            intMsgRtn = MsgBox(clsDX.RefrigPDNotice, vbExclamation, strMsgTitle)
        End If
        MainFrm.dgvCircuitGrid.Visible = True
        MainFrm.Refresh()
    End Sub

End Module
