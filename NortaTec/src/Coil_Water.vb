Option Strict Off
Option Explicit On

Imports CoilEngine
Module Coil_Water
    Private intMsgRtn As Short
    Private strMsgTitle As String
    Private strMsgText As String
    Private strError As String

    Private clsWC As Object
    Private numCirc As Integer

    Public Sub CalculateWC()
        'Returns      : Void
        'Parameters   : Void
        'Description  : CoilType is HW or CW.Called when CoilType is HW or CW.

        'Variables    : clsWC - the class form CWHWCalculations
        '               intMsgRtn - Returned value from MsgBox.

        Dim tmpErr As String
        tmpErr = Err.Description
        ' Any runtime error from the engine or the form updates lands at L2 with one generic
        ' message. The error text is kept in tmpErr and shown after it.
        On Error GoTo L2

        ' Only CW and HW create an engine; any other type leaves clsWC as it was.
        Select Case Coil_Global.strCoilType
            Case "CW"
                clsWC = New CWCoil
            Case "HW"
                clsWC = New HWCoil
        End Select

        ' All inputs must be on the engine before Rating or Selection runs.
        AssignToCWHWClass()

        ' "R" is rating mode, matching RatingMode in AssignToCWHWClass; anything else runs
        ' selection against the desired values.
        If Coil_Global.ACD.CHO = "R" Then
            clsWC.Rating()
            If Len(clsWC.SelectionNotice) > 0 Then
                ResetDefaults(MainFrm.cbMode.Text)
                strMsgTitle = "SELECTION ERROR"
                intMsgRtn = MsgBox(clsWC.SelectionNotice, vbDefaultButton1 + vbQuestion, strMsgTitle)
                ' Zero good circuits marks that no usable result exists.
                intGoodCircuits = 0
                clsWC = Nothing
                Exit Sub
            End If
        Else
            clsWC.Selection()
            If Len(clsWC.SelectionNotice) > 0 Then
                ResetDefaults(MainFrm.cbMode.Text)
                strMsgTitle = "SELECTION ERROR"
                intMsgRtn = MsgBox(clsWC.SelectionNotice, vbDefaultButton1 + vbQuestion, strMsgTitle)
                intGoodCircuits = 0
                clsWC = Nothing
                Exit Sub
            End If
        End If


        If clsWC.ConfigurationError = True Then
            strMsgTitle = "CONFIGURATION ERROR"
            intMsgRtn = MsgBox(clsWC.ConfigurationErrorDescription, vbDefaultButton1 + vbQuestion, strMsgTitle)
            intGoodCircuits = 0
            clsWC = Nothing
            Exit Sub
        End If

        'Update some coil information
        If Coil_Global.strCoilType = "CW" And Coil_Global.ACD.EWB <= 0 Then
            ACD.EWB = clsWC.EWB
            MainFrm.txEWB.Text = String.Format("{0:0}", ACD.EWB)
        End If


        ' These are copied before the valid-circuit check, so they are updated even when no
        ' circuit is available.
        intGoodCircuits = clsWC.GoodCircuits
        intTubesLeft = clsWC.TubesLeft
        Serp = clsWC.CircuitingInfo.Clone()
        ACD.SER = clsWC.CircuitRatio
        DesiredSER = clsWC.DesiredCircuitRatio

        ' "-" is the no-notice marker, also used for notes 1, 3 and 7.
        If clsWC.GlycolNotice <> "-" Then
            strMsgTitle = "FREEZE WARNING"
            intMsgRtn = MsgBox(clsWC.GlycolNotice, vbDefaultButton1 + vbExclamation, strMsgTitle)
        End If

        'check for validcircuit
        If Len(clsWC.ValidCircuitNotice) > 0 Then
            ResetDefaults(MainFrm.cbMode.Text)
            strMsgTitle = "NO CIRCUITS AVAILABLE"
            intMsgRtn = MsgBox(clsWC.ValidCircuitNotice, vbDefaultButton1 + vbQuestion, strMsgTitle)
            intGoodCircuits = 0
            Exit Sub
        End If

        'populate Notes
        ACD.Note(5) = clsWC.FluidVelocityNotice
        ACD.Note(6) = clsWC.GlycolNotice
        ACD.Note(7) = "-"
        ' Multi-row coils below a 0.25 circuit ratio get the drainability note.
        If ACD.Row >= 2 And DesiredSER < 0.25 Then
            ACD.Note(7) = "Coil will not be gravity drainable for standard horizontal air flow position."
        End If

        'check to see if connection sizing method changed
        If clsWC.ConnectSizingMethodChanged = True Then
            MainFrm.cbConnections.Text = "Automatic Size Calculation"
        End If

        DLLRatingOutput()
        ACD.FinConfiguration = clsWC.FinConfiguration
        ACD.TubeConstruction = clsWC.TubeConstruction
        ACD.TubeSpacing = clsWC.TubeSpacing

        Exit Sub

L2:
        tmpErr = Err.Description
        intGoodCircuits = 0
        ResetDefaults(MainFrm.cbMode.Text)
        strMsgTitle = "Calculation Error"
        strError = "Calculation Error - your coil physical conditions or entering conditions will not allow a solution to be determined." & vbCr & "Please modify the coil configuration or entering conditions." & vbCr & tmpErr
        MsgBox(strError, vbDefaultButton1 + vbQuestion, strMsgTitle)

End Sub

    Private Sub DLLRatingOutput()
        'Returns      : Void
        'Parameters   : Void
        'Description  : assign the variables to the correct types for WC and update the MainFrm forms for water coils
        'Notes        : This is part of CalculateWC() subroutine.

        MainFrm.cbMode.SelectedIndex = 0  'Changes Computation Mode drop down to Coil Physical
        'CFM
        If ACD.CalcSCFM Then
            ACD.SCFM = clsWC.GetSCFM
            MainFrm.lbOutCFMCaption.Text = ACD.SCFM.ToString("###,##0") & " SCFM"
        Else
            ACD.ACFM = ACD.SCFM
            MainFrm.lbOutCFMCaption.Text = ""
        End If

        'Rows
        ACD.Row = clsWC.NumRows
        MainFrm.cbRows.Text = ACD.Row.ToString("0")

        'FPI
        ACD.FPI = clsWC.FPI 'Added 12/19/07 from SalesTools.frm
        MainFrm.cbFpi.Text = ACD.FPI.ToString("0") 'Added 1/16/08

        ' When checked, GPM is computed (see CalcGPM). The entering box then shows LWT and the
        ' leaving box GPM, so labels and units swap.
        If MainFrm.OptLWT.Checked Then
            Select Case Coil_Global.strCoilType
                Case "CW"
                    ' Chilled water warms and hot water cools, so EWT 45 with DT 10 gives LWT 55
                    ' for CW and 35 for HW. The value is rounded to one decimal first.
                    ACD.LWT = Trim(Str(Val((ACD.EWT + ACD.DT).ToString("0.0"))))
                Case Else
                    ACD.LWT = Trim(Str(Val((ACD.EWT - ACD.DT).ToString("0.0"))))
            End Select
            MainFrm.txEnteringLWTGPM.Text = ACD.LWT
            ACD.TGPM = clsWC.GetGPM
            MainFrm.txLeavingLWTGPM.Text = ACD.TGPM.ToString("0.0#")
            MainFrm.lbLeavingLWTGPM.Text = "GPM"
            MainFrm.lbEnteringLWTGPMUnits.Visible = True
            MainFrm.lbLeavingLWTGPMUnits.Visible = False
        Else
            MainFrm.lbLeavingLWTGPM.Text = "LWT"
            MainFrm.lbEnteringLWTGPMUnits.Visible = False
            MainFrm.lbLeavingLWTGPMUnits.Visible = True
            MainFrm.txEnteringLWTGPM.Text = ACD.TGPM.ToString("0.0#")
            ACD.LWT = clsWC.GetLeavingLiquidTemp
            MainFrm.txLeavingLWTGPM.Text = ACD.LWT.ToString("0.0")
        End If

        Dim strType As String = ""

        'Load total heat
        ACD.TTH = clsWC.GetQT 'Updated 12/19/07 from SalesTools.frm
        MainFrm.txTotalBTU.Text = ACD.TTH.ToString("###,##0")

        'Load LDB 
        ACD.LDB = clsWC.GetLDB
        MainFrm.txLDB.Text = ACD.LDB.ToString("0.0")

        'Load LWB/Sens BTU
        Select Case Coil_Global.strCoilType
            Case "CW"
                ACD.TSH = clsWC.GetQs 'Updated 12/19/07 from SalesTools.frm
                MainFrm.txSensBTU.Text = ACD.TSH.ToString("###,##0")
                ACD.LWB = clsWC.GetLWB
                MainFrm.txLWB.Text = ACD.LWB.ToString("0.0")
            Case "HW"
                ' Hot water coils have no latent load, so sensible equals total.
                ACD.TSH = clsWC.GetQT 'Updated 12/19/07 from SalesTools.frm
                MainFrm.txSensBTU.Text = ACD.TSH.ToString("###,##0")
        End Select

        'Load APD
        ACD.APD = clsWC.GetAirPD
        MainFrm.txAPD.Text = ACD.APD.ToString("0.00")

        'Load Face Velocity 
        ACD.FaceVel = clsWC.GetFV
        MainFrm.txFaceVel.Text = ACD.FaceVel.ToString("0.0")

        'Load DP
        ACD.DP = clsWC.GetFluidPD
        MainFrm.txFluidPD.Text = ACD.DP.ToString("0.0#")

        'Load tube velocity
        ACD.FluidVel = clsWC.GetLeavingLiquidVelocity
        MainFrm.txFluidVel.Text = ACD.FluidVel.ToString("0.0#")

        'check to see if face velocity is above 550 - add warning to report notes if so
        If ACD.FaceVel > 550 And Coil_Global.strCoilType = "CW" Or Coil_Global.strCoilType = "DX" Then
            ACD.Note(3) = "To avoid water carry over, " & Coil_Global.CompanyName & " recommends Cooling Coil FV < 550 fpm."
        Else
            ACD.Note(3) = "-"
        End If

        'Load Connection Sizes of Supply and Return
        ACD.CONN = clsWC.ConnectSize 'Returns a US size - 1/2, 3/4, 1 1/4 etc.
        ACD.CQTY = clsWC.ConnectNum 'returns number of connections (1 to 4)
        ACD.ConnMaterialType = clsWC.ConnMaterialType

        Dim StrSuppCONN As String = "(" & Trim(Str(ACD.CQTY)) & ") " & Trim(Fraction(ACD.CONN))
        ' Right-justifies to 10 characters; anything longer keeps only its last 10. "(2) 1 1/4"
        ' gets one leading space.
        StrSuppCONN = Right(New String(" "c, 10) & (StrSuppCONN), 10)
        MainFrm.txSConn.Text = StrSuppCONN & Chr(34)
        MainFrm.txRConn.Text = StrSuppCONN & Chr(34)

        'round PASS to a whole number
        ACD.PASS = ((ACD.Row / ACD.SER).ToString("#0"))


        'Load Model Number for program
        Dim strType2 As String

        'fin type for model numbers for beta only
        If (CoilSelectionBuild = CompanyBuild.Test Or CoilSelectionBuild = CompanyBuild.DCC) And ACD.FinType = "Enhanced" Then strType2 = "AE" Else strType2 = ACD.FM

        ' Str puts a leading space before positive numbers, hence each Trim. For example: "5WC - 8
        ' - 24 x 48 x 4 - 10 AL".
        strType = Trim(Str(ACD.CTYP)) & "WC - "
        strType = strType & Trim(ACD.PASS.ToString("0")) & " - "
        strType = strType & Trim(Str(ACD.CH)) & " x " & Trim(Str(ACD.CL)) & " x "
        strType = strType & Trim(Str(ACD.Row)) & " - "
        strType = strType & Trim(Str(ACD.FPI)) & " " & strType2
        MainFrm.txModel.Text = strType

        'Load Ari notice with no enhanced fin message
        ACD.Note(1) = "-"
        strMsgText = ""
        ' Not certified always sets note 1 and turns the notice red. OAC3 sets note 1 only when an
        ' error message exists. Standard leaves note 1 as "-".
        Select Case clsWC.GetARICert
            Case CoilEngine.AhriCertificationLevel.AhriNotCertified
                strMsgText = strMsgText & clsWC.GetARIErrorMessage()
                ACD.Note(1) = strMsgText
                ACD.Note(2) = clsWC.GetARICertMessage()
                If Coil_Global.bolShowARInotices = True Then
                    strMsgTitle = "OUTSIDE SCOPE OF AHRI"
                    intMsgRtn = MsgBox(strMsgText, vbDefaultButton1 + vbExclamation, strMsgTitle)
                End If
                MainFrm.ARINotice.ForeColor = Drawing.Color.Red
            Case CoilEngine.AhriCertificationLevel.AhriCertifiedOAC3
                strMsgText = strMsgText & clsWC.GetARIErrorMessage()
                If strMsgText <> "" Then
                    ACD.Note(1) = strMsgText
                    If Coil_Global.bolShowARInotices = True Then
                        strMsgTitle = "OUTSIDE SCOPE OF AHRI"
                        intMsgRtn = MsgBox(strMsgText, vbDefaultButton1 + vbExclamation, strMsgTitle)
                    End If
                End If
                ACD.Note(2) = clsWC.GetARICertMessage()
                MainFrm.ARINotice.ForeColor = Drawing.Color.Red
            Case CoilEngine.AhriCertificationLevel.AhriCertifiedStandard
                ACD.Note(2) = clsWC.GetARICertMessage()
                ' OLE colour &H8000& is BGR-ordered, giving green.
                MainFrm.ARINotice.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
        End Select

        MainFrm.ARINotice.Text = Trim(ACD.Note(2))

        'update MainFrm to show data
        MainFrm.dgvCircuitGrid.Visible = True
        MainFrm.Refresh()
    End Sub

    Private Sub AssignToCWHWClass()
        'Returns      : Void
        'Parameters   : Void
        'Description  : Send variables to the CWHWCalculations and assign options for CW and HW
        'Notes        : Main coil selection if CW or HW.  Called within CalculateWC()
        'All the class variables are assigned here based on properties found within the coil selection program and the form itself.

        Dim bolCalcSCFM As Boolean = True

        'WC Calculation Class
        With clsWC
            .ProgramLimits = bolProgramLimits
            .EnableDebug = False
            Select Case ACD.CHO
                Case "R"
                    .RatingMode = True
                Case Else
                    .RatingMode = False

                    .DesiredLDB = ACD.LDB
                    ' Wet-bulb targets apply only to cooling.
                    If Coil_Global.strCoilType = "CW" Then
                        .DesiredLWB = ACD.LWB
                    End If
                    .DesiredQt = ACD.TTH
                    .DesiredQs = ACD.TSH
                    .DesiredMaxPD = ACD.DP
            End Select

            'updated to new CWHWCalculations version
            .CoilType = Coil_Global.strCoilType
            .CoilQty = ACD.QT
            .FinH = ACD.CH
            .FinL = ACD.CL
            .NumRows = ACD.Row
            .TubeDiam = Trim(ACD.TUBEDIA) 'Trim() removes white space
            .FPI = ACD.FPI
            .FinMaterial = ACD.FM
            .FinThickness = ACD.YF
            .GlycolType = ACD.FL

            .FluidFoulingFactor = ACD.FFI

            ' Plain water forces 0% glycol whatever ACD.CG holds; the match ignores case and
            ' spaces.
            Select Case Trim(UCase(ACD.FL))
                Case "WATER"
                    .GlycolPerc = 0
                Case Else
                    .GlycolPerc = (ACD.CG)
            End Select

            .TubeWallThick = ACD.TT

            'pass variables for CoilMon
            .CalcSCFM = ACD.CalcSCFM
            ' bolCalcSCFM is always True, so this sends ACFM when ACD.CalcSCFM is True and SCFM
            ' when it is False.
            Select Case bolCalcSCFM
                Case ACD.CalcSCFM
                    .CFM = ACD.ACFM
                Case Else
                    .CFM = ACD.SCFM
            End Select

            ' Barometric pressure in inHg from altitude in feet, using the standard-atmosphere
            ' formula. 0 ft gives 29.921; 5000 ft gives 29.921 * (1 - 0.0343765)^5.2559, about
            ' 24.89.
            .BP = 29.921 * ((1 - (0.0000068753 * (ACD.ALTD))) ^ 5.2559)
            .EDB = ACD.EDB
            ' Hot water coils send no entering wet bulb.
            If Coil_Global.strCoilType <> "HW" Then
                .EWB = ACD.EWB
            End If

            .CalcGPM = MainFrm.OptLWT.Checked

            .GPM = ACD.TGPM
            .EWT = ACD.EWT
            .WaterDT = ACD.DT


            .DesiredCircuitRatio = DesiredSER
            .CircuitRatio = ACD.SER

            .TubeEnhancement = Trim(ACD.TubeEnhancement)
            .FinType = Trim(ACD.FinType)
            .Manufacturer = Trim(ACD.Manufacturer)
            .Company = CompanyName
            .HAND = UCase(ACD.HANDText)
            .ConnectNum = ACD.CQTY
            .ConnectSize = ACD.CONN
            ' The sizing method comes from the DXCircuiting text, compared case-insensitively.
            Select Case Trim(UCase(ACD.DXCircuiting))
                Case "AUTOMATIC SIZE CALCULATION"
                    .ConnectSizingMethod = "Automatic"
                Case Else
                    .ConnectSizingMethod = "Manual"
            End Select
        End With
    End Sub

End Module
