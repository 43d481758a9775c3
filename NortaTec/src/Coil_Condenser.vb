' Runs a condenser coil calculation through a CoilEngine.CXCoilBuzz object and shows the results.
' CalculateCX creates a fresh engine, has AssignToCXClass copy every input from ACD into it, then
' runs either Rating or Selection. After that it checks the engine's error and notice properties,
' pulls circuiting data back into ACD, and ends with DLLRatingOutput, which writes the performance
' figures to ACD and MainFrm. The engine object and the loop counters live at module level and are
' shared by all three subs.
Option Strict Off
Option Explicit On

Imports NortaTec.Coil_General
Imports CoilEngine.CoilCommon

Module Coil_Condenser

    ''' <summary>
    ''' DLLRatingOutput reads this field directly, so it depends on CalculateCX having filled it.
    ''' Both the configuration-error path and the no-circuit path set it to Nothing.
    ''' </summary>
    Private clsCX As New CoilEngine.CXCoilBuzz

    Dim intMsgRtn As Short
    ''' <summary>
    ''' Shared by the loops in CalculateCX and AssignToCXClass. AssignToCXClass finishes its loop
    ''' before CalculateCX starts its own, so the two uses never overlap.
    ''' </summary>
    Dim i As Short
    Dim j As Short
    Dim strMsgtxt As String
    Dim strMsgTitle As String
    Dim strError As String

    Public Sub CalculateCX()

        Try

            ' A new instance on every call means nothing from a previous rating or selection
            ' carries into this run.
            clsCX = New CoilEngine.CXCoilBuzz
            AssignToCXClass()

            ' "R" runs a rating. Any other value runs a selection, but AssignToCXClass supplies
            ' the desired targets only when the value is "S".
            If ACD.CHO = "R" Then
                clsCX.Rating()
            Else
                'perform selection
                clsCX.Selection()

                If Len(clsCX.SelectionNotice) > 0 Then
                    ResetDefaults(MainFrm.cbMode.Text)
                    strMsgTitle = "SELECTION ERROR"
                    intMsgRtn = MsgBox(clsCX.SelectionNotice, vbQuestion, strMsgTitle)
                    ' Every failure path sets the good-circuit count to zero, including the Catch
                    ' block.
                    intGoodCircuits = 0
                    Exit Sub
                End If

            End If

            'check for a configuration error
            If clsCX.ConfigurationError = True Then
                strMsgTitle = "CONFIGURATION ERROR"
                intMsgRtn = MsgBox(clsCX.ConfigurationErrorDescription, vbQuestion, strMsgTitle)
                intGoodCircuits = 0
                clsCX = Nothing
                Exit Sub
            End If

            ' Both rating and selection copy rows, circuits and ratios back from the engine, so
            ' afterwards ACD holds what the engine settled on.
            ACD.Row = clsCX.NumRows

            intGoodCircuits = clsCX.GoodCircuits

            ACD.Cir = clsCX.NumberOfCircuits

            Serp = clsCX.CircuitingInfo

            ACD.SER = clsCX.CircuitRatio
            ' Saved here so the next call can pass it back in through AssignToCXClass.
            DesiredSER = clsCX.DesiredCircuitRatio

            'check for a condensing notice
            If Len(clsCX.ValidCircuitNotice) > 0 Then
                ResetDefaults(MainFrm.cbMode.Text)
                strMsgTitle = "NO CIRCUITS AVAILABLE"
                intMsgRtn = MsgBox(clsCX.ValidCircuitNotice, vbQuestion, strMsgTitle)
                intGoodCircuits = 0
                clsCX = Nothing
                Exit Sub
            End If

            ' This must run before DLLRatingOutput, which reads GetARICertMessage.
            clsCX.GetARICert()

            'check for a refrigerant PD notice
            If Len(clsCX.RefrigPDNotice) > 0 Then
                ' These three warnings do not stop the calculation. When more than one fires, each
                ' overwrites the label, so the last notice shown is the one that stays.
                MainFrm.LabelCircuitInfo.Text = "Excessive pressure drop warning for the selected circuit."
                strMsgTitle = "Excessive Pressue Drop Notice"
                intMsgRtn = MsgBox(clsCX.RefrigPDNotice, vbExclamation, strMsgTitle)
            End If

            'check for a condensing temp notice
            If Len(clsCX.CondTempNotice) > 0 Then
                MainFrm.LabelCircuitInfo.Text = "Condensing temperature warning for the selected circuit."
                strMsgTitle = "Condensing Temperature Notice"
                intMsgRtn = MsgBox(clsCX.CondTempNotice, vbExclamation, strMsgTitle)
            End If

            'check for a vapor temp notice
            If Len(clsCX.VaporTempNotice) > 0 Then
                MainFrm.LabelCircuitInfo.Text = "Vapor temperature warning for the selected circuit."
                strMsgTitle = "Vapor Temperature Notice"
                intMsgRtn = MsgBox(clsCX.VaporTempNotice, vbExclamation, strMsgTitle)
            End If

            'grab the circuit table from DLL
            'get all outputs
            clsCX.CXCircuitSplits()
            'get the vapor connection length
            ACD.CONN = clsCX.ConnectSize
            'get the new circuit percentaes
            For i = 1 To 4
                ' Circuit percentages are indexed 1 to 4 here and in AssignToCXClass.
                ACD.DXCIR(i) = clsCX.CXCircuitPercent(i)
            Next i
            'force circuiting to match the DLL
            MainFrm.cbCircuting.Text = clsCX.CircuitingType
            For i = 1 To 4
                For j = 1 To 3
                    sngCircuitTable(i, j) = clsCX.CircuitTable(i, j) 'circuit table holds the actual tube counts
                Next j
            Next i

            'get all outputs 

            clsCX.ProgramLimits = bolProgramLimits
            ' ProgramLimits is set again just before the outputs are read.
            DLLRatingOutput()

            ' Fin and tube details are read after the output sub runs, so ACD picks up the
            ' engine's final values.
            ACD.FinConfiguration = clsCX.FinConfiguration
            ACD.TubeConstruction = clsCX.TubeConstruction
            ACD.TubeSpacing = clsCX.TubeSpacing

        Catch ex As Exception
            ' Any exception from the engine calls or the form updates ends up here. The user sees
            ' one generic message, and clsCX is left as it was.
            strMsgTitle = "Calculation Error"
            strError = "Calculation Error - your coil physical conditions or entering conditions will not allow a solution to be determined." & Chr(13) & "Please modify the coil configuration or entering conditions."
            MsgBox(strError, vbQuestion, strMsgTitle)
            intGoodCircuits = 0

        End Try

    End Sub

    Private Sub AssignToCXClass()

        'This sub branches to obtain coil performance or selection values

        With clsCX

            'force conversion ***for debugging***
            .ProgramLimits = bolProgramLimits
            .EnableDebug = False 'debugging flag (when using the Messagebox)
            .ReturnAllGoodCircuits = False

            'assign actual entering conditions (EDB, ALTD) and desired selection conditions
            If ACD.CHO = "S" Then
                ' The targets are set only for a selection. A rating works from the physical coil
                ' alone.
                .DesiredLDB = ACD.LDB
                .DesiredQt = ACD.TTH
                .DesiredMaxPD = ACD.DP
            End If

            'assign the remaining class variables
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
            ' A True flag sends ACFM as the airflow. DLLRatingOutput then reads SCFM back from the
            ' engine.
            Select Case ACD.CalcSCFM
                Case True
                    .CFM = ACD.ACFM
                Case False
                    .CFM = ACD.SCFM
            End Select
            ' Standard-atmosphere barometric pressure in inches of mercury from the altitude. An
            ' altitude of 0 gives 29.921, and 5000 gives about 24.90.
            .BP = 29.921 * ((1 - (0.0000068753 * ACD.ALTD)) ^ (5.2559))
            .EDB = ACD.EDB
            .VaporTemp = ACD.VAPT
            .CondTemp = ACD.CONDT
            .CircuitRatio = ACD.SER
            .DesiredCircuitRatio = DesiredSER

            .TubeEnhancement = Trim(ACD.TubeEnhancement)

            .FinType = Trim(ACD.FinType)
            .Manufacturer = Trim(ACD.Manufacturer)

            .Hand = UCase(ACD.HANDText)

            .ConnectNum = ACD.CQTY
            .ConnectSize = ACD.CONN

            .CircuitingType = ACD.DXCircuiting

            For i = 1 To 4
                .CXCircuitPercent(i) = ACD.DXCIR(i)
            Next i

        End With

    End Sub

    Public Sub DLLRatingOutput()

        ' The mode combo is reset to its first entry every time results are shown.
        MainFrm.cbMode.SelectedIndex = 0

        If ACD.CalcSCFM = True Then
            ACD.SCFM = clsCX.GetSCFM
            MainFrm.lbOutCFMCaption.Text = String.Format("{0:###,##0}", ACD.SCFM) & " SCFM"
        Else
            ' On this path ACFM takes the SCFM value, and the caption is cleared.
            ACD.ACFM = ACD.SCFM 'the ratingSub will make the ACFM value positive
            MainFrm.lbOutCFMCaption.Text = ""
        End If

        MainFrm.cbRows.Text = String.Format("{0:0}", ACD.Row)

        ACD.FPI = clsCX.FPI
        MainFrm.cbFpi.Text = String.Format("{0:0}", clsCX.FPI)

        ACD.TTH = clsCX.GetQT
        ' Sensible heat is set equal to total, so both boxes show the same figure.
        ACD.TSH = ACD.TTH
        MainFrm.txTotalBTU.Text = String.Format("{0:###,##0}", ACD.TTH)
        MainFrm.txSensBTU.Text = String.Format("{0:###,##0}", ACD.TSH)

        ACD.LDB = clsCX.GetLDB
        MainFrm.txLDB.Text = String.Format("{0:0.0}", ACD.LDB)

        ACD.APD = clsCX.GetAirPD
        MainFrm.txAPD.Text = String.Format("{0:0.0#}", ACD.APD)

        ACD.FaceVel = clsCX.GetFV
        MainFrm.txFaceVel.Text = String.Format("{0:0.0}", ACD.FaceVel)

        ACD.DP = clsCX.GetFluidPD
        MainFrm.txFluidPD.Text = String.Format("{0:0.00}", ACD.DP)

        ACD.BubbleT = clsCX.BubbleTemp
        MainFrm.txLeavingLWTGPM.Text = String.Format("{0:0.0}", ACD.BubbleT)

        ' Passes are rows divided by circuit ratio, rounded to a whole number; for example, 4 rows
        ' at ratio 2 give "2". No circuit ratio gives no passes.
        ACD.PASS = If(ACD.SER > 0, CSng(String.Format("{0:#0}", ACD.Row / ACD.SER)), 0)

        ACD.Cir = clsCX.GetNumCircuits
        MainFrm.txFluidVel.Text = String.Format("{0:#0}", CSng(ACD.Cir))

        Dim strDXModelName As String
        ' Str pads positive numbers with a leading space, so each value is trimmed. For example,
        ' CTYP 5, PASS 2, CH 24, CL 48, Row 4, FPI 10 and FM "AL" give "5CX - 2 - 24 X 48 X 4 - 10
        ' AL".
        strDXModelName = Trim(Str(ACD.CTYP)) & "CX - "
        strDXModelName = strDXModelName & Trim(Str(ACD.PASS)) & " - "
        strDXModelName = strDXModelName & Trim(Str(ACD.CH)) & " X " & Trim(Str(ACD.CL)) & " X "
        strDXModelName = strDXModelName & Trim(Str(ACD.Row)) & " - "
        strDXModelName = strDXModelName & Trim(Str(ACD.FPI)) & " " & ACD.FM
        MainFrm.txModel.Text = strDXModelName

        ' &HFF is an OLE color with the red byte lowest, so the notice text turns red.
        MainFrm.ARINotice.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        MainFrm.ARINotice.Visible = True
        ' Note(2) keeps the certification message so it stays available after the label is
        ' updated.
        ACD.Note(2) = clsCX.GetARICertMessage
        MainFrm.ARINotice.Text = Trim(ACD.Note(2))

    End Sub

End Module
