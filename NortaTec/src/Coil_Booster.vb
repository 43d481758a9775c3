''' <summary>
''' Runs one coil calculation through a CoilEngine.BCCoil object and shows the results. CalculateBC
''' creates the object, has AssignToBCClass load it from ACD and MainFrm, and runs either Rating or
''' Selection. It then checks the notices the object reports, and on success calls DLLRatingOutput
''' to copy results back into ACD and onto MainFrm. That routine also picks the connection kit,
''' builds the model number and sets the AHRI label. The shared field clsBC is set to Nothing on
''' every exit from CalculateBC, so the two helpers only work while CalculateBC is running.
''' </summary>
Module Coil_Booster
    Dim intMsgRtn As Short 'message box result
    Dim strMsgTitle As String 'message box contents
    Dim strMsgText As String
    Dim strError As String
    ''' <summary>
    ''' Shared by all three subs: created at the start of CalculateBC and released on each of its
    ''' exit paths.
    ''' </summary>
    Private clsBC As CoilEngine.BCCoil

    Public Sub CalculateBC()
        Try

            'assign properties to the DLL Class
            clsBC = New CoilEngine.BCCoil
            ' Inputs must be loaded before Rating or Selection runs, because both read the
            ' properties this sets.
            AssignToBCClass()

            'check if rating conditions are present
            If ACD.CHO = "R" Then
                clsBC.Rating()
            Else
                'perform the selection
                clsBC.Selection()
                'check for major errors
                If Len(clsBC.SelectionNotice) > 0 Then
                    ' A selection notice aborts the run before any results are copied: the mode
                    ' defaults are reset, intGoodCircuits becomes 0 and the object is released.
                    ResetDefaults(MainFrm.cbMode.Text)
                    strMsgTitle = "SELECTION ERROR"
                    intMsgRtn = MsgBox(clsBC.SelectionNotice, vbQuestion, strMsgTitle)
                    intGoodCircuits = 0
                    clsBC = Nothing
                    Exit Sub
                End If
            End If

            intGoodCircuits = clsBC.GoodCircuits
            ' Clone gives Serp its own array, so DLLRatingOutput and later code can still index it
            ' after clsBC is set to Nothing.
            Serp = clsBC.CircuitingInfo.Clone
            ACD.SER = clsBC.CircuitRatio
            DesiredSER = clsBC.DesiredCircuitRatio
            'check for Freeze Warnings
            If clsBC.GlycolNotice <> "-" Then
                strMsgTitle = "FREEZE WARNING"
                MainFrm.LabelCircuitInfo.Text = "Freeze warning for the selected circuit."
                intMsgRtn = MsgBox(clsBC.GlycolNotice, MsgBoxStyle.Exclamation, strMsgTitle)
            End If
            ' This check comes after the freeze warning, so the user can see a freeze warning box
            ' and then this abort for the same run.
            If Len(clsBC.ValidCircuitNotice) > 0 Then
                ResetDefaults(MainFrm.cbMode.Text)
                strMsgTitle = "NO CIRCUITS AVAILABLE"
                intMsgRtn = MsgBox(clsBC.ValidCircuitNotice, vbQuestion, strMsgTitle)
                intGoodCircuits = 0
                clsBC = Nothing
                Exit Sub
            End If

            'Set note variables to clsBC values
            ACD.Note(5) = clsBC.FluidVelocityNotice
            ACD.Note(6) = clsBC.GlycolNotice
            If clsBC.FluidVelocityNotice <> "-" Then
                MainFrm.LabelCircuitInfo.Text = "Fluid velocity warning for the selected circuit."
            End If

            If clsBC.ConnectSizingMethodChanged Then
                MainFrm.cbConnections.Text = "Automatic Size Calculation"
            End If
            'set output values as per the DXCIRC parent form
            DLLRatingOutput()
            ACD.FinConfiguration = clsBC.FinConfiguration
            ACD.TubeConstruction = clsBC.TubeConstruction
            ACD.TubeSpacing = clsBC.TubeSpacing
            clsBC = Nothing
        Catch ex As Exception
            ' Any exception in this sub lands here, including a failed CShort or CInt conversion
            ' inside AssignToBCClass.
            strMsgTitle = "Calculation Error"
            strError = "Calculation Error - your coil physical conditions or entering conditions will not allow a solution to be determined." + Chr(13) + _
                       "Please modify the coil configuration or entering conditions."
            MsgBox(strError, vbQuestion, strMsgTitle)
            intGoodCircuits = 0
            clsBC = Nothing
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Copies the inputs onto clsBC; assumes CalculateBC has already created the object.
    ''' </summary>
    Private Sub AssignToBCClass()

        'assign inputs to the DLL Class
        With clsBC
            .ProgramLimits = bolProgramLimits
            ' In rating mode the desired LDB, capacity and pressure-drop targets are not passed at
            ' all.
            Select Case ACD.CHO
                Case "R"
                    .RatingMode = True
                Case Else
                    .RatingMode = False
                    .DesiredLDB = ACD.LDB
                    .DesiredQt = ACD.TTH
                    .DesiredQs = ACD.TSH
                    .DesiredMaxPD = ACD.DP
            End Select

            .CoilType = strCoilType  'CO for hot water coil
            .CoilQty = CShort(ACD.QT)
            .FinH = ACD.CH
            .FinL = ACD.CL
            .NumRows = CShort(ACD.Row)
            .TubeDiam = Trim(ACD.TUBEDIA)
            .FPI = CShort(ACD.FPI)
            .FinMaterial = ACD.FM
            .FinThickness = ACD.YF
            .GlycolType = ACD.FL
            .FluidFoulingFactor = ACD.FFI

            ' The fluid name is trimmed and upper-cased before the test, so " water " also counts
            ' as WATER. For water the percentage is forced to 0 whatever ACD.CG holds.
            Select Case Trim(UCase(ACD.FL))
                Case "WATER"
                    .GlycolPerc = 0
                Case Else
                    .GlycolPerc = CShort(ACD.CG)
            End Select

            .TubeWallThick = ACD.TT
            .CalcSCFM = ACD.CalcSCFM

            Select Case ACD.CalcSCFM
                Case True
                    ' CInt rounds half to even, so 2000.5 becomes 2000 and 2001.5 becomes 2002.
                    .CFM = CInt(ACD.ACFM)
                Case Else
                    .CFM = CInt(ACD.SCFM)
            End Select
            ' Barometric pressure in inches of mercury from altitude. At ALTD 0 this gives 29.921.
            ' At 5000 the base is 0.96562, which raised to 5.2559 gives about 0.832, so BP is
            ' about 24.90.
            .BP = 29.921 * (1 - 0.0000068753 * ACD.ALTD) ^ 5.2559
            .EDB = ACD.EDB
            .CalcGPM = MainFrm.OptLWT.Checked
            .GPM = ACD.TGPM
            .EWT = ACD.EWT
            .WaterDT = ACD.DT
            .DesiredCircuitRatio = DesiredSER
            .CircuitRatio = ACD.SER
            .TubeEnhancement = Trim(ACD.TubeEnhancement)
            .FinType = Trim(ACD.FinType)
            .Manufacturer = Trim(ACD.Manufacturer)
            .Hand = UCase(ACD.HANDText)
            .ConnectNum = ACD.CQTY
            .ConnectSize = ACD.CONN

            ' Only the exact text "AUTOMATIC SIZE CALCULATION" (ignoring case and outer spaces)
            ' selects Automatic; anything else, including empty, is Manual.
            Select Case Trim(UCase(ACD.DXCircuiting))
                Case "AUTOMATIC SIZE CALCULATION"
                    .ConnectSizingMethod = "Automatic"
                Case Else
                    .ConnectSizingMethod = "Manual"
            End Select
        End With

    End Sub

    ''' <summary>
    ''' Copies clsBC results into ACD and the MainFrm controls, then derives connection size, model
    ''' number and AHRI notes.
    ''' </summary>
    Private Sub DLLRatingOutput()
        'set DXCIRC Screen variables using properties from clsBC
        Dim CirKit, strModel, strConn1 As String
        Dim i As Short

        MainFrm.cbMode.SelectedIndex = 0

        If ACD.CalcSCFM Then
            ACD.SCFM = clsBC.GetSCFM
            MainFrm.lbOutCFMCaption.Text = String.Format("{0:###,##0}", ACD.SCFM) + " SCFM"
        Else
            ' When SCFM is not being calculated, ACFM simply mirrors SCFM.
            ACD.ACFM = ACD.SCFM
            MainFrm.lbOutCFMCaption.Text = ""
        End If

        ACD.Row = clsBC.NumRows
        MainFrm.cbRows.Text = String.Format("{0:0}", ACD.Row)
        ACD.FPI = clsBC.FPI
        MainFrm.cbFpi.Text = String.Format("{0:0}", ACD.FPI)

        ' When OptLWT is checked, LWT is derived and GPM comes from the engine; otherwise GPM is
        ' shown as entered and LWT comes from the engine.
        If MainFrm.OptLWT.Checked Then
            Select Case strCoilType
                    'check whether the coil is hot water heating or cooling
                Case "CW"
                    'for a cooling coil the Leaving Water temperature is greater than the entering value
                    ACD.LWT = (Trim(Str(Val(String.Format("{0:0.0}", (ACD.EWT + ACD.DT)))))) 'Cooling coil
                Case Else
                    ' For example, EWT 180 and DT 20 give "160".
                    ACD.LWT = (Trim(Str(Val(String.Format("{0:0.0}", (ACD.EWT - ACD.DT)))))) 'heating coil
            End Select
            MainFrm.txEnteringLWTGPM.Text = ACD.LWT
            ACD.TGPM = clsBC.GetGPM
            MainFrm.txLeavingLWTGPM.Text = String.Format("{0:0.0#}", ACD.TGPM)
            MainFrm.lbLeavingLWTGPM.Text = "GPM"
            MainFrm.lbEnteringLWTGPMUnits.Visible = True
            MainFrm.lbLeavingLWTGPMUnits.Visible = False
        Else
            MainFrm.lbLeavingLWTGPM.Text = "LWT"
            MainFrm.lbEnteringLWTGPMUnits.Visible = False
            MainFrm.lbLeavingLWTGPMUnits.Visible = True

            MainFrm.txEnteringLWTGPM.Text = String.Format("{0:0.0#}", ACD.TGPM)
            ACD.LWT = clsBC.GetLeavingLiquidTemp
            MainFrm.txLeavingLWTGPM.Text = String.Format("{0:0.0}", ACD.LWT)
        End If

        ACD.TTH = clsBC.GetQT
        MainFrm.txTotalBTU.Text = String.Format("{0:###,##0}", ACD.TTH)
        ACD.LDB = clsBC.GetLDB
        MainFrm.txLDB.Text = String.Format("{0:0.0}", ACD.LDB)
        ACD.TSH = clsBC.GetQT
        MainFrm.txSensBTU.Text = String.Format("{0:###,##0}", ACD.TSH)
        ACD.APD = clsBC.GetAirPD
        MainFrm.txAPD.Text = String.Format("{0:0.00}", ACD.APD)
        ACD.FaceVel = clsBC.GetFV
        MainFrm.txFaceVel.Text = String.Format("{0:0.0}", ACD.FaceVel)
        ACD.DP = clsBC.GetFluidPD
        MainFrm.txFluidPD.Text = String.Format("{0:0.0#}", ACD.DP)
        ACD.FluidVel = clsBC.GetLeavingLiquidVelocity
        MainFrm.txFluidVel.Text = String.Format("{0:0.0}", ACD.FluidVel)

        ' Face velocity must exceed 550 on a CW coil for the warning; any other case stores "-".
        If ACD.FaceVel > 550 And strCoilType = "CW" Then
            ACD.Note(3) = "To avoid water carry over, " & CompanyName & " recommends Cooling Coil FV < 550 fpm."
        Else
            ACD.Note(3) = "-"
        End If

        'Connection Size
        If DesiredSER > 0 Then

            For i = 1 To intGoodCircuits
                ' Both sides are rounded to four decimals through Format before comparing. For
                ' example, 0.33333 and 0.3333 both become .3333 and so match.
                If CDbl(String.Format("{0:#.0000}", Serp(i, 1))) = CDbl(String.Format("{0:#.0000}", DesiredSER)) Then
                    ACD.Cir = Serp(i, 3)
                End If
            Next i
        End If

        ' One circuit gives kit A at 0.5. Two circuits give kit B at 0.75, except CH 6 with one
        ' row, which gives kit G at 1. Any other count, including 0, gives kit G at 1. CQTY is 1
        ' in every case.
        Select Case ACD.Cir
            Case 1
                CirKit = "A"
                ACD.CQTY = 1
                ACD.CONN = 0.5
            Case 2

                If ACD.CH = 6 And ACD.Row = 1 Then
                    CirKit = "G"
                    ACD.CQTY = 1
                    ACD.CONN = 1
                Else
                    CirKit = "B"
                    ACD.CQTY = 1
                    ACD.CONN = 0.75
                End If
            Case Else
                CirKit = "G"
                ACD.CQTY = 1
                ACD.CONN = 1
        End Select

        clsBC.ConnectNum = ACD.CQTY
        clsBC.ConnectSize = ACD.CONN
        clsBC.Casing = ACD.CASING

        strConn1 = "(" + Trim(Str(ACD.CQTY)) + ") " + Trim(Fraction(ACD.CONN))
        ' Right-justifies the text in a 10-character field. A 7-character string gets three
        ' leading spaces; anything longer than 10 loses characters from its left end.
        strConn1 = Right(New String(" ", 10) & strConn1, 10)

        ' Chr(34) appends a double quote as the inch mark.
        MainFrm.txSConn.Text = strConn1 + Chr(34)
        MainFrm.txRConn.Text = strConn1 + Chr(34)

        'model number
        strModel = Trim(ACD.CASING) + " - "
        strModel = strModel + Trim(Str(ACD.FPI)) + " - "
        strModel = strModel + "A" + " - " + Trim(Str(ACD.Row)) + " - " + CirKit + " - "
        strModel = strModel + Trim(Str(ACD.CH)) + " - " + Trim(Str(ACD.CL))
        ' The model reads casing, FPI, the literal A, rows, kit, CH and CL, each joined by " - ".
        MainFrm.txModel.Text = strModel
        clsBC.ModelNumber = strModel

        ' Note(1) is reset here, so a notice from an earlier run does not carry over when the
        ' current level sets none.
        ACD.Note(1) = "-"
        strMsgText = ""
        MainFrm.ARINotice.Visible = True

        ' Invalid always stores the error text in Note(1). Ducted stores it only when the text is
        ' non-empty. Both turn the label red, and the popup appears only when bolShowARInotices is
        ' set. A level outside the three cases leaves Note(2) unchanged.
        Select Case clsBC.GetARICert
            Case CoilEngine.AhriCertificationLevel.Invalid
                strMsgText = strMsgText & clsBC.GetARIErrorMessage()
                ACD.Note(1) = strMsgText
                ACD.Note(2) = clsBC.GetARICertMessage
                MainFrm.ARINotice.ForeColor = Color.Red
                If bolShowARInotices Then
                    strMsgTitle = "OUTSIDE SCOPE OF AHRI"
                    intMsgRtn = MsgBox(strMsgText, vbExclamation, strMsgTitle)
                End If

            Case CoilEngine.AhriCertificationLevel.Ducted
                strMsgText = strMsgText & clsBC.GetARIErrorMessage()

                'added check to only display message if there is anything more than the not ARI statement.
                If strMsgText <> "" Then
                    ACD.Note(1) = strMsgText
                    If bolShowARInotices Then
                        strMsgTitle = "OUTSIDE SCOPE OF AHRI"
                        intMsgRtn = MsgBox(strMsgText, vbExclamation, strMsgTitle)
                    End If
                End If
                ACD.Note(2) = clsBC.GetARICertMessage
                MainFrm.ARINotice.ForeColor = Color.Red
            Case CoilEngine.AhriCertificationLevel.Certified
                ACD.Note(2) = clsBC.GetARICertMessage
                ' FromOle reads &H8000 as blue-green-red, which gives RGB(0,128,0), a dark green.
                MainFrm.ARINotice.ForeColor = ColorTranslator.FromOle(&H8000)
        End Select
        MainFrm.ARINotice.Text = Trim(ACD.Note(2))

        'restore the selection display
        MainFrm.dgvCircuitGrid.Visible = True
        ' The grid is made visible again and the form repainted so all the updated fields show at
        ' once.
        MainFrm.Refresh()
    End Sub


End Module
