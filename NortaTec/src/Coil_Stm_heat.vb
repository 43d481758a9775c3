''' <summary>
''' Runs a steam heating coil calculation through a CoilEngine.STCoil object and copies its results
''' back into the shared ACD record and the main form. CalculateSteamCoil first raises the tube wall
''' to suit the steam pressure. It then lets CheckSteamConnections adjust the connection hand, and
''' AssignToSTClass loads ACD into the module-level clsST before Rating or Selection runs on it.
''' DLLRatingOutput fills the form from clsST and ends with CheckForHighTemperature, whose result in
''' bolHighTavg makes CalculateSteamCoil repeat the whole pass with a new STCoil. Message text,
''' titles and the clsST instance are module fields shared by the routines here, so clsST must be
''' set before AssignToSTClass or DLLRatingOutput runs.
''' </summary>
Module Coil_Stm_heat
    Dim intMsgRtn As Short
    Dim strMsgtxt As String
    Dim strMsgTitle As String
    Dim strError As String
    ''' <summary>
    ''' Created anew on each pass of CalculateSteamCoil and released at its end; AssignToSTClass and
    ''' DLLRatingOutput both work on this instance and need it set.
    ''' </summary>
    Dim clsST As CoilEngine.STCoil
    ''' <summary>
    ''' Set by DLLRatingOutput when the fins were switched from aluminum to copper; a True value
    ''' repeats the calculation loop, and it also reaches the engine's AHRI check as bolHighTemp.
    ''' </summary>
    Dim bolHighTavg As Boolean = False

    Public Sub CalculateSteamCoil()
        ' Usually one pass; a second pass runs only after the first switched the fin material, and
        ' that pass sees copper, so CheckForHighTemperature returns False and the loop ends.
        Do
            Try
                ' A fresh engine object per pass, so nothing from an aluminum-fin pass carries
                ' into the copper-fin pass.
                clsST = New CoilEngine.STCoil
                strMsgTitle = "Steam Pressure Notice"
                'adding this temporarily here until the file is broken up into the proper sections
                If ACD.CTYP = 9 Then
                    ' Type 9 coils have only the 50 psig rule; the thresholds sit just under the
                    ' target walls, so a wall already at 0.049 is left alone, while 60 psig with a
                    ' 0.035 wall becomes 0.049.
                    If ACD.STMP >= 50 And ACD.TT < 0.0489 Then
                        ACD.TT = 0.049
                        MainFrm.cbTubeWall.Text = "0.049"
                        strMsgtxt = "Steam Pressures greater than or equal to 50 psig on 1-1/8"" Steam Distributing coils, " & vbCr _
                                    & "require an 0.049"" tube wall.  Tube wall has been automatically changed."
                        intMsgRtn = MsgBox(strMsgtxt, vbExclamation, strMsgTitle)
                    End If
                Else
                    ' Up to 25 psig any wall is accepted; 40 psig with a 0.025 wall falls into the
                    ' next branch and is raised to 0.035.
                    If ACD.STMP <= 25 Then
                    ElseIf ACD.STMP < 50 And ACD.TT < 0.0349 Then
                        ACD.TT = 0.035
                        MainFrm.cbTubeWall.Text = "0.035"
                        strMsgtxt = "Steam Pressures greater than 25 but less than 50 psig on 5/8"" Standard Steam coils, " & vbCr _
                                    & "require an 0.035"" tube wall.  Tube wall has been automatically changed."
                        intMsgRtn = MsgBox(strMsgtxt, vbExclamation, strMsgTitle)
                    ElseIf ACD.STMP >= 50 And ACD.TT < 0.0489 Then
                        ACD.TT = 0.049
                        MainFrm.cbTubeWall.Text = "0.049"
                        strMsgtxt = "Steam Pressures greater than or equal to 50 psig on 5/8"" Standard Steam coils, " & vbCr _
                                    & "require an 0.049"" tube wall.  Tube wall has been automatically changed."
                        intMsgRtn = MsgBox(strMsgtxt, vbExclamation, strMsgTitle)
                    End If
                End If
                'end of additional code
                CheckSteamConnections()
                ' Runs after the tube wall and hand adjustments above, so the engine receives the
                ' corrected TubeWallThick and HandDescription.
                AssignToSTClass()

                ' Any CHO other than "R" takes the selection path, though AssignToSTClass passes
                ' the desired LDB and capacity only for "S".
                If ACD.CHO = "R" Then
                    clsST.Rating()
                Else
                    clsST.Selection()
                    strMsgtxt = clsST.SelectionNotice
                    ' A non-empty SelectionNotice means no coil was selected: defaults are reset
                    ' for the current mode, the engine is dropped and bolHighTavg is cleared so
                    ' the loop cannot repeat.
                    If Len(strMsgtxt) > 0 Then
                        ResetDefaults((MainFrm.cbMode.Text))
                        strMsgTitle = "SELECTION ERROR"
                        intMsgRtn = MsgBox(strMsgtxt, vbExclamation, strMsgTitle)
                        MainFrm.ARINotice.Text = ""
                        clsST = Nothing
                        bolHighTavg = False
                        Exit Sub
                    End If
                End If
                intGoodCircuits = 1
                ACD.Row = clsST.NumRows
                ACD.FPI = clsST.FPI
                ACD.APD = clsST.GetAirPD()
                ' Overwrites the raw value above with the pressure drop rounded to three decimals,
                ' e.g. 0.41267 gives CInt(412.67) = 413, then 0.413.
                ACD.APD = CInt(1000 * clsST.GetAirPD) / 1000.0
                ACD.FaceVel = clsST.GetFV()
                ACD.TTH = clsST.GetQT()
                ' Heating only, so sensible heat is set equal to total heat.
                ACD.TSH = ACD.TTH
                ACD.LDB = clsST.GetLDB()
                ACD.STMTemp = clsST.GetSteamTemp()
                ACD.STMCondRate = clsST.GetSteamCondRate()
                ' "-" is the engine's no-notice value; any other text is shown, and the steam
                ' pressure the engine used replaces ACD.STMP so the display reports that pressure.
                If clsST.SteamPressureNotice <> "-" Then
                    MainFrm.LabelCircuitInfo.Text = "Freeze warning for the selected circuit."
                    strMsgTitle = "FREEZE WARNING"
                    intMsgRtn = MsgBox(clsST.SteamPressureNotice, vbExclamation, strMsgTitle)
                    ACD.STMP = clsST.SteamPressure
                End If
                ' DLLRatingOutput reads many clsST getters and sets bolHighTavg, so it must run
                ' while clsST is still set and before the loop condition is tested.
                DLLRatingOutput()
                ACD.FinConfiguration = clsST.FinConfiguration
                ACD.TubeConstruction = clsST.TubeConstruction
                ACD.TubeSpacing = clsST.TubeSpacing
                clsST = Nothing
            Catch ex As Exception
                strMsgTitle = "Calculation Error"
                strError = "Calculation Error - your coil physical conditions or entering conditions will not allow a solution to be determined." & vbCr _
                           & "Please modify the coil configuration or entering conditions."
                MsgBox(strError, vbQuestion, strMsgTitle)
                ' Clearing bolHighTavg here stops the loop from retrying the same failing input,
                ' and intGoodCircuits = 0 marks the result as unusable.
                intGoodCircuits = 0
                bolHighTavg = False
            End Try
        Loop While bolHighTavg
    End Sub

    Public Sub DLLRatingOutput()
        Dim strSNote As String
        Dim strCNote As String
        Dim strNowNotice As String = ""

        MainFrm.cbMode.SelectedIndex = 0
        'use the rating input to display SCFM if required
        If ACD.CalcSCFM = True Then
            ' With CalcSCFM the engine's standard airflow is shown; otherwise the entered SCFM is
            ' copied into ACFM and the caption is cleared.
            ACD.SCFM = clsST.GetSCFM
            MainFrm.lbOutCFMCaption.Text = String.Format("{0:###,##0}", ACD.SCFM) & " SCFM"
        Else
            ACD.ACFM = ACD.SCFM
            MainFrm.lbOutCFMCaption.Text = ""
        End If
        MainFrm.cbRows.Text = String.Format("{0:0}", ACD.Row)
        MainFrm.cbFpi.Text = String.Format("{0:0}", ACD.FPI)
        ' {0:###,##0} gives whole numbers with group separators, e.g. 45321.7 shows as 45,322; the
        ' total and sensible boxes get the same value.
        MainFrm.txTotalBTU.Text = String.Format("{0:###,##0}", ACD.TSH)
        MainFrm.txSensBTU.Text = String.Format("{0:###,##0}", ACD.TSH)
        MainFrm.txLDB.Text = String.Format("{0:0.0}", ACD.LDB)
        MainFrm.txAPD.Text = String.Format("{0:0.0#}", ACD.APD)
        MainFrm.txFaceVel.Text = String.Format("{0:0.0}", ACD.FaceVel)
        ' The fluid velocity, entering water and leaving GPM boxes are reused for steam
        ' temperature, steam pressure and condensate rate.
        MainFrm.txFluidVel.Text = String.Format("{0:##0.0}", ACD.STMTemp)
        MainFrm.txEWT.Text = String.Format("{0:0.0}", ACD.STMP)
        MainFrm.txLeavingLWTGPM.Text = String.Format("{0:0.0}", ACD.STMCondRate)
        MainFrm.txModel.Text = clsST.ModelNumber

        ' Each Get call fills the properties read just after it, so these calls must stay ahead of
        ' those reads.
        clsST.GetConnectionQty()
        ACD.CQTY = clsST.SupplyConnectNum
        ACD.CCQT = clsST.ReturnConnectNum
        clsST.GetConnectionSize()
        ACD.CONN = clsST.SupplyConnectSize
        ACD.CCON = clsST.ReturnConnectSize

        ' Str puts a leading space before positive numbers, hence the LTrim; the note is then
        ' right-aligned to 10 characters, so quantity 1 with a size shown as 1/2 becomes "   (1)
        ' 1/2" before the inch mark is added.
        strSNote = "(" & LTrim(Str(ACD.CQTY)) & ") " & LTrim(Fraction(ACD.CONN))
        strSNote = Right(Space(10) & strSNote, 10)
        strCNote = "(" & LTrim(Str(ACD.CCQT)) & ") " & LTrim(Fraction(ACD.CCON))
        strCNote = Right(Space(10) & strCNote, 10)
        MainFrm.txSConn.Text = strSNote & """"
        MainFrm.txRConn.Text = strCNote & """"
        ' "-" marks no note; only the NotCertified case below replaces it.
        ACD.Note(1) = "-"
        strMsgtxt = ""

        MainFrm.ARINotice.Visible = True

        ' Set before GetARICert so the certification check knows whether this pass follows a fin
        ' change; on the second loop pass it is still True from the first.
        clsST.bolHighTemp = bolHighTavg
        ' Levels without a case leave Note(2) and the notice colour as they were set earlier.
        Select Case clsST.GetARICert()
            Case CoilEngine.AhriCertificationLevel.NotCertified
                strMsgtxt = strMsgtxt & clsST.GetARIErrorMessage()
                ACD.Note(1) = strMsgtxt
                ACD.Note(2) = clsST.GetARICertMessage()
                MainFrm.ARINotice.ForeColor = Color.Red
                If Coil_Global.bolShowARInotices Then
                    strMsgTitle = "OUTSIDE SCOPE OF AHRI"
                    intMsgRtn = MsgBox(strMsgtxt, vbExclamation, strMsgTitle)
                End If
            Case CoilEngine.AhriCertificationLevel.Not_with_one_or_more_Ahri_programs
                ACD.Note(2) = clsST.GetARICertMessage()
                MainFrm.ARINotice.ForeColor = Color.Red
            Case CoilEngine.AhriCertificationLevel.Not_with_ECP46
                ACD.Note(2) = clsST.GetARICertMessage()
                MainFrm.ARINotice.ForeColor = ColorTranslator.FromOle(32768)
        End Select

        MainFrm.ARINotice.Text = Trim(ACD.Note(2))

        ACD.Note(5) = "-"    'Entering Temp Notice
        ' Any duty other than Standard Steam also gets the advice against a modulating steam
        ' valve.
        If MainFrm.cbDuty.Text = "Standard Steam" Then
            ACD.Note(7) = "If EDB is less than or equal to 32" & Chr(176) & "F, " & CompanyName & " recommends 5 psig minimum."
        Else
            ACD.Note(7) = "If EDB is less than or equal to 32" & Chr(176) & "F, " & CompanyName & " recommends 5 psig minimum and NO modulating steam valve."
        End If

        ' Last step, so the loop test in CalculateSteamCoil sees the result of this pass.
        bolHighTavg = CheckForHighTemperature()
        MainFrm.Refresh()

    End Sub

    Private Function CheckForHighTemperature() As Boolean
        ' An average of entering and leaving air above 150 with aluminum fins switches both the
        ' form and ACD to copper; e.g. EDB 200 and LDB 120 average 160, so it returns True. With
        ' copper fins it returns False.
        If ((ACD.EDB + ACD.LDB) / 2 > 150) AndAlso ACD.FM = "AL" Then
            Dim msg As String = "Fin Material has been automatically adjusted from aluminum to copper because of the high operating temperature."
            MainFrm.cbFinMaterial.Text = "CU"
            ACD.FM = "CU"
            strMsgTitle = "High Temperature Warning"
            intMsgRtn = MsgBox(msg, vbExclamation, strMsgTitle)
            Return True
        End If
        Return False
    End Function

    Public Sub AssignToSTClass()
        Dim STClass As CoilEngine.STCoil
        ' STClass is only another reference to clsST, so setting it to Nothing at the end leaves
        ' clsST in place; clsST must already exist when this runs.
        STClass = clsST
        STClass.ProgramLimits = bolProgramLimits

        STClass.CoilType = strCoilType
        ' The target leaving temperature and capacity are passed only in selection mode.
        If ACD.CHO = "S" Then
            STClass.DesiredLDB = ACD.LDB
            STClass.DesiredQs = ACD.TSH
        End If

        STClass.CoilQty = ACD.QT
        STClass.FinH = ACD.CH
        STClass.FinL = ACD.CL
        STClass.NumRows = ACD.Row
        STClass.TubeDiam = Trim(ACD.TUBEDIA)
        STClass.FPI = ACD.FPI
        STClass.FinMaterial = ACD.FM
        STClass.FinThickness = ACD.YF
        STClass.TubeWallThick = ACD.TT
        STClass.HandDescription = UCase(ACD.HANDText)

        STClass.CalcSCFM = ACD.CalcSCFM
        ' The engine gets ACFM when it is to work out SCFM itself, and otherwise the entered SCFM.
        Select Case ACD.CalcSCFM
            Case True
                STClass.CFM = ACD.ACFM
            Case Else
                STClass.CFM = ACD.SCFM
        End Select

        ' Standard-atmosphere barometric pressure in inches of mercury from altitude in feet; ALTD
        ' 0 gives 29.921 and ALTD 5000 gives about 24.90.
        STClass.BP = 29.921 * Math.Pow(1 - (0.0000068753 * ACD.ALTD), 5.2559)
        STClass.EDB = ACD.EDB
        STClass.SteamPressure = ACD.STMP
        STClass.CircuitRatio = ACD.SER
        STClass.FinType = Trim(ACD.FinType)
        STClass.Manufacturer = Trim(ACD.Manufacturer)

        STClass = Nothing
    End Sub

    Public Sub CheckSteamConnections()
        ' Only type 5 is checked; type 9 has no rule here.
        Select Case ACD.CTYP
            Case 5
                ' Two rows or fewer go to opposite end as hand 3, while three rows go to hand 1,
                ' same end.
                If ACD.HAND < 3 And ACD.STMP > 50 And ACD.Row < 4 Then 'case HAND 1 or 2 change to connection on opposite end.
                    strMsgTitle = "WARNING"
                    strMsgtxt = "OPPOSITE END CONNECTIONS / Single pass coil construction is required on Standard Steam Coils " & vbCr _
                              & "where steam pressure is greater than 50 psig. The connection has been automatically changed."

                    MsgBox(strMsgtxt, vbOKOnly, strMsgTitle)

                    If ACD.Row <= 2 Then
                        ACD.HAND = 3
                        ACD.HANDText = "Opposite End"
                        MainFrm.cbHand.SelectedIndex = 1
                    Else
                        ACD.HAND = 1
                        ACD.HANDText = "SAME END"
                        MainFrm.cbHand.SelectedIndex = 0
                    End If

                    ' Builds a provisional model text from the new hand, e.g. 24 by 36, 2 rows, 10
                    ' FPI, AL gives "5SS - 1 - 24 x 36 x 2 - 10 AL"; DLLRatingOutput later
                    ' replaces it with the engine's model number if the calculation succeeds.
                    Dim PC As String = ""
                    Select Case ACD.CTYP
                        Case 5
                            If (ACD.HANDText.ToUpper.Contains("OPPOSITE")) Then
                                PC = "5SS - 1 - "
                            Else
                                PC = "5SS - 2 - "
                            End If
                        Case 9
                            Select Case ACD.HAND
                                Case 1
                                    PC = "9NS - "
                                Case 2
                                    PC = "9NO - "
                                Case 3
                                    PC = "9NOD - "
                            End Select
                    End Select
                    MainFrm.txModel.Text = PC & Trim(Str(ACD.CH)) & " x " & _
                                           Trim(Str(ACD.CL)) & " x " & Trim(Str(ACD.Row)) & " - " & _
                                           Trim(Str(ACD.FPI)) & " " & ACD.FM
                End If

                ' Four-row coils with hand 3 or above are moved to same end without a message;
                ' only the title is set.
                If ACD.HAND > 2 And ACD.Row = 4 Then 'case HAND 3 or 4 change to connection on same end.
                    strMsgTitle = "WARNING"
                    ACD.HAND = 1
                    ACD.HANDText = "SAME END"
                    MainFrm.cbHand.SelectedIndex = 0
                End If

            Case 9
        End Select
    End Sub

End Module
