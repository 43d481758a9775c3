' Runs the advanced condenser tab of the main form. It loads a condenser object by reflection from
' a DLL in the data folder and fills the form's option lists from that object's valid-option
' lists. It then copies the form's inputs onto the object, runs it, and writes the results to a
' rating, selection or reclaim output tab. Module state links the steps: bAdvOptionsLoaded blocks
' input transfer until the lists are filled, oCondenser and sCondenserFolder cache one object per
' folder, and the three bShow*Tab flags set by a run decide which output tab appears and which is
' selected. The expected order is AdvInitModule at startup, then AdvLoadControls once a record is
' chosen, then AdvExecuteCondenser for each run; AdvSaveData and AdvLoadDataToForm move values
' between the form and a DAO record. The nested CoilConstruction class parses option strings into
' duplicate-free lists and pairs refrigerant names with their numeric codes.
Option Explicit On

Module Coil_CXAdvanced

    ''' <summary>
    ''' One-letter mode codes written to the condenser's ExecutionMode. AdvExecutionModeFromString
    ''' only maps the words rating, selection and reclaim to codes, so the desuperheater and reheat
    ''' codes are never produced in this module.
    ''' </summary>
    Public Const MODE_RATE As String = "R"
    Public Const MODE_SELECTION As String = "S"
    Public Const MODE_RECLAIM As String = "C"
    Public Const MODE_DESUPERHEATER As String = "D"
    Public Const MODE_REHEAT As String = "H"

    ''' <summary>
    ''' Shown under the advanced results when bolShowARInotices is on and the condenser reports
    ''' IsAHRICertified as false; otherwise the notice text is set to empty.
    ''' </summary>
    Private Const ARINotCertified As String = "Coil is NOT certified by AHRI"

    ''' <summary>
    ''' Gate for AdvLoadInputsToCondenser, which returns False while this is False. AdvLoadControls
    ''' clears it until every list is filled, and AdvSetCircuitGrid clears it while the circuit list
    ''' is rebuilt, so a transfer started during either step does nothing.
    ''' </summary>
    Private bAdvOptionsLoaded As Boolean = False
    ''' <summary>
    ''' Set by AdvExecuteCondenser for the mode whose run succeeded, and read by AdvShowOutputTabs
    ''' and AdvSwitchToAdvancedTab. After a run at most one of the three flags is True, and all
    ''' three are False after a failed run.
    ''' </summary>
    Private bShowRatingTab As Boolean = False
    Private bShowSelectionTab As Boolean = False
    Private bShowReclaimTab As Boolean = False
    Private colorInputLabel As Color = Color.DarkCyan

    ''' <summary>
    ''' Lists parsed from the condenser's valid options, refilled by each AdvLoadControls call. Its
    ''' parallel refrigerant name and code arrays turn the fluid text into the number sent to the
    ''' condenser.
    ''' </summary>
    Public coilOptions As New CoilConstruction

    ' BravaTo's condenser (BravaTo.clsCondenser), late-bound, and the folder it was loaded from.
    Private oCondenser As Object
    ''' <summary>
    ''' The folder the cached condenser was loaded from. AdvCondenser compares it with the current
    ''' data folder to decide whether to load a new object.
    ''' </summary>
    Private sCondenserFolder As String


#Region " Advanced UI Initialization "

    ''' <summary>
    ''' Called at startup with the company folder name and the base path. It removes the advanced
    ''' tab and its three output tabs, so they appear only when later code adds them back, and then
    ''' replaces four base data files with the company's own copies.
    ''' </summary>
    Public Sub AdvInitModule(ByVal sCompanyName As String, ByVal sBasePath As String)

        ' Hides the tabs on the form ...
        MainFrm.TabControl1.TabPages.Remove(MainFrm.TabReclaim)
        MainFrm.TabControl1.TabPages.Remove(MainFrm.TabSelection)
        MainFrm.TabControl1.TabPages.Remove(MainFrm.TabRating)
        MainFrm.TabControl1.TabPages.Remove(MainFrm.TabCXAdv)

        Dim sCompFile As String, sCurFile As String

        ' Copy down the company specific database files
        For Each sFileName As String In {"FinTube.dat", "HtApd.dat", "Limits.dat", "QuickRef.dat"}
            ' For each name, sBasePath\sCompanyName\FinTube.dat (for example) is the source and
            ' sBasePath\FinTube.dat is the target. Path.Combine inserts the separators.
            sCompFile = IO.Path.Combine(sBasePath, sCompanyName, sFileName)
            sCurFile = IO.Path.Combine(sBasePath, sFileName)

            ' The True argument allows overwriting. A file missing from the company folder leaves
            ' the base copy unchanged.
            If IO.File.Exists(sCompFile) Then IO.File.Copy(sCompFile, sCurFile, True)
        Next sFileName
    End Sub
#End Region

#Region " Load Data Files "

    ''' <summary>
    ''' Fills the advanced lists from a new condenser's Valid* lists (a new one offers the options
    ''' of every tube size), chooses the mode and circuits the record was saved with, shows the
    ''' controls of that mode and clears the results.
    ''' </summary>
    Public Sub AdvLoadControls(ByVal sMode As String, ByRef rs As DAO.Recordset)
        ' Cleared first so no input transfer runs against half-filled lists. It is set True only
        ' at the end, so an early Return leaves transfers disabled until a later call succeeds.
        bAdvOptionsLoaded = False
        ' Dropping the cached object makes AdvCondenser load a new one even when the folder is
        ' unchanged, so the Valid* lists come from a fresh object. If the load fails, the lists
        ' stay as they were.
        oCondenser = Nothing
        If AdvCondenser() Is Nothing Then Return

        ' Sizes, materials and thicknesses come from the option strings. Names and codes come as
        ' two arrays that are kept in order, so an index into Refrigerants finds the matching code
        ' in RefrigerantValues.
        coilOptions.LoadOptionsFromArray(oCondenser.ValidCoilOptions.ToArray)
        coilOptions.LoadRefrigerants(oCondenser.ValidRefrigerantNames.ToArray, oCondenser.ValidRefrigerants.ToArray)
        ' AdvFillList keeps each combo's current text, so a value placed earlier by
        ' AdvLoadDataToForm survives the refill even when it is not among the new items.
        AdvFillList(MainFrm.adv_cbTubeDia, coilOptions.TubeDiameters)
        AdvFillList(MainFrm.adv_cbTubeMatl, coilOptions.TubeMaterials)
        AdvFillList(MainFrm.adv_cbTubeWall, coilOptions.TubeWalls)
        AdvFillList(MainFrm.adv_cbFinMatl, coilOptions.FinMaterials)
        AdvFillList(MainFrm.adv_cbFinThickness, coilOptions.FinThicknesses)
        AdvFillList(MainFrm.adv_cbFluid, coilOptions.Refrigerants)
        AdvFillList(MainFrm.adv_cbConnType, oCondenser.ValidConnectionMaterials)

        ' A fin surface such as "3S (1 X 0.866)" is the tube size in eighths and the fin type.
        Dim finTypes As New List(Of String)
        ' Mid is 1-based, so Mid(sSurface, 2, 1) is the second character: "3S (1 X 0.866)" gives
        ' "S". Repeats are skipped and first-seen order is kept.
        For Each sSurface As String In oCondenser.ValidFinSurfaces
            If Not finTypes.Contains(Mid(sSurface, 2, 1)) Then finTypes.Add(Mid(sSurface, 2, 1))
        Next
        AdvFillList(MainFrm.adv_cbFinType, finTypes)

        ' DAO Seek works on a table-type recordset with its Index already set. It moves rs to the
        ' record matching SeekValue before Mode and Cir are read from it.
        rs.Seek("=", SeekValue)
        ' The stored mode replaces the passed one only when it is one of the three known words.
        ' For example, a stored "Selection" overrides a passed "Rating", while an empty stored
        ' value keeps "Rating".
        If AdvExecutionModeFromString(rs.Fields("Mode").Value.ToString) <> "" Then sMode = rs.Fields("Mode").Value.ToString
        ' The mode combo gets the word in upper case. AdvExecutionModeFromString and AdvTabTitle
        ' both ignore case, so "RATING" still maps to the code and to the title "Rating".
        MainFrm.adv_cbMode.Text = UCase(sMode)
        ' The circuits of the last run; AdvLoadDataToForm leaves the list alone.
        If rs.Fields("Cir").Value > 0 Then MainFrm.adv_cbNumCircuits.Text = CStr(rs.Fields("Cir").Value)
        ' AdvTabTitle takes the mode word, while AdvShowHideControls takes the one-letter code
        ' derived from it. An unknown word gives an empty code, which hides the rating-only
        ' controls.
        MainFrm.TabCXAdv.Text = AdvTabTitle(sMode)
        AdvShowHideControls(AdvExecutionModeFromString(sMode))
        AdvClearOutputs()
        bAdvOptionsLoaded = True
    End Sub

    ''' <summary>
    ''' The folder BravaTo.dll and its data files are read from: the folder chosen on the Test
    ''' menu (entry 2), otherwise the program's own.
    ''' </summary>
    Private Function AdvDataFolder() As String
        ' Index 2 of the Test menu combo uses the custom folder read from the XML settings. Any
        ' other index uses the application base directory.
        If MainFrm.ToolStripComboBoxPRINOVIODataFiles.SelectedIndex = 2 Then Return MainFrm.xmlSettings.Retrieve("CustomPRINOVIODataFolder")
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>
    ''' The condenser, loaded by path from the data folder as the PRINOVIO coils load BravaTo. A
    ''' change of folder loads a new one; Nothing, after a message, when the library cannot be
    ''' loaded.
    ''' </summary>
    Private Function AdvCondenser() As Object
        Dim sFolder As String = AdvDataFolder()
        ' A new object is created when none is cached or the folder has changed. Otherwise the
        ' same object is reused, so values it holds from the last run carry over to the next.
        If oCondenser Is Nothing OrElse sFolder <> sCondenserFolder Then
            Try
                ' Assembly.LoadFile needs an absolute path. A relative custom folder, or a missing
                ' DLL or type, throws and ends in the Catch below.
                Dim prinovioAssembly As System.Reflection.Assembly = System.Reflection.Assembly.LoadFile(IO.Path.Combine(sFolder, "BravaTo.dll"))
                ' oCondenser is declared As Object, so every member used on it in this module is
                ' resolved at run time. A name the library does not have fails only when that line
                ' runs.
                oCondenser = Activator.CreateInstance(prinovioAssembly.GetType("BravaTo.clsCondenser"))
                ' The condenser reads its data files from the same folder the DLL was loaded from.
                oCondenser.DataFilePath = sFolder
                ' The folder is recorded only after the object was created, so a failed load is
                ' tried again on the next call.
                sCondenserFolder = sFolder
            Catch ex As Exception
                oCondenser = Nothing
                ' The inputs wait for lists from a condenser that loads.
                bAdvOptionsLoaded = False
                MsgBox("Could not load BravaTo.dll from " & sFolder & "." & vbCrLf & ex.Message, vbExclamation, PRINOVIODesc)
            End Try
        End If
        ' Callers test for Nothing before using the result; the module field holds the same
        ' reference.
        Return oCondenser
    End Function

    ''' <summary>
    ''' Replaces a list's entries and keeps the text shown.
    ''' </summary>
    Private Sub AdvFillList(ByVal cbList As ComboBox, ByVal oItems As IEnumerable)
        ' The shown text is saved before Clear and put back afterwards, so the user's value stays
        ' even when the new items do not contain it.
        Dim sText As String = cbList.Text
        cbList.Items.Clear()
        For Each oItem As Object In oItems
            ' Items are added as objects; the combo shows each one's ToString.
            cbList.Items.Add(oItem)
        Next
        cbList.Text = sText
    End Sub

#End Region

#Region " Clear Advanced Screen "
    ''' <summary>
    ''' Clears only the seven summary result boxes on the advanced tab. The detailed rating boxes
    ''' and the selection and reclaim tabs keep their last values.
    ''' </summary>
    Public Sub AdvClearOutputs()
        MainFrm.adv_txTotalBTU.Text = ""
        MainFrm.adv_txLDB.Text = ""
        MainFrm.adv_txFaceVel.Text = ""
        MainFrm.adv_txAPD.Text = ""
        MainFrm.adv_txNumCircuits.Text = ""
        MainFrm.adv_txLeavingLWTGPM.Text = ""
        MainFrm.adv_txFluidPD.Text = ""
    End Sub

#End Region

#Region " Load From Form To Coil "
    ''' <summary>
    ''' Puts the advanced tab's inputs on the condenser for the mode chosen and shows that mode's
    ''' controls, the other air flow and, in rating, the circuits offered. The tube and fin
    ''' materials and thicknesses go on before the tube size, and the fin size, EDB and elevation
    ''' before the air flow, as the condenser works its values out from those held. False until
    ''' the lists are loaded, for an unknown mode, or with no condenser.
    ''' </summary>
    Public Function AdvLoadInputsToCondenser() As Boolean
        If Not bAdvOptionsLoaded Then Return False
        ' The combo's word is turned into a mode code. Any case works because the lookup
        ' upper-cases the text.
        Dim sMode As String = AdvExecutionModeFromString(MainFrm.adv_cbMode.Text)
        If sMode = "" OrElse AdvCondenser() Is Nothing Then Return False

        ' The controls for the mode are shown before the inputs are read, so the visible boxes
        ' match what this run uses.
        AdvShowHideControls(sMode)
        MainFrm.TabCXAdv.Text = AdvTabTitle(MainFrm.adv_cbMode.Text)

        Dim bRate As Boolean = (sMode = MODE_RATE)
        Dim bReclaim As Boolean = (sMode = MODE_RECLAIM)
        With MainFrm
            ' Reads the limits again, on or off as the Admin menu has them.
            oCondenser.ClearLimits(Not bolProgramLimits)
            oCondenser.ExecutionMode = sMode

            oCondenser.TubeMatl = .adv_cbTubeMatl.Text
            ' Val reads the leading number, ignores any text after it, and returns 0 for blank or
            ' non-numeric text. So Val("0.016 in") is 0.016, and an empty box sends 0 instead of
            ' raising an error.
            oCondenser.TubeThickness = Val(.adv_cbTubeWall.Text)
            oCondenser.RifledTube = .adv_chkRifled.Checked
            oCondenser.FinMatl = .adv_cbFinMatl.Text
            oCondenser.FinThickness = Val(.adv_cbFinThickness.Text)
            ' The tube size text is converted to eighths, so "5/8" gives 5. Text that is not
            ' recognised gives 3 (see AdvTubeDiameterInEighths).
            oCondenser.TubeOD = AdvTubeDiameterInEighths(Trim(.adv_cbTubeDia.Text))
            oCondenser.FIN_TYPE = Trim(.adv_cbFinType.Text)
            oCondenser.FinHeight = Val(.adv_txFinH.Text)
            oCondenser.FinLength = Val(.adv_txFinL.Text)
            oCondenser.FFInside = Val(.adv_txInsideTubeFF.Text)
            oCondenser.FFOutside = Val(.adv_txOutsideSurfaceFF.Text)
            oCondenser.Conn_Tube = .adv_cbConnType.Text
            oCondenser.SameEnd = .adv_chkSameEnd.Checked
            ' SelectedIndex is -1 when nothing is chosen, and that -1 is passed to the condenser
            ' unchanged.
            oCondenser.FlowType = .adv_cbFlowType.SelectedIndex

            ' The refrigerant's number from the list; a name not listed goes on as it is, and the
            ' condenser refuses it.
            Dim iRef As Integer = Array.IndexOf(coilOptions.Refrigerants, UCase(Replace(Trim(.adv_cbFluid.Text), "-", "")))
            If iRef >= 0 Then
                oCondenser.Ref = coilOptions.RefrigerantValues(iRef)
            Else
                oCondenser.RefFileName = Trim(.adv_cbFluid.Text)
                oCondenser.Ref = 0
            End If
            oCondenser.CondTemp = Val(.adv_txCondTemp.Text)
            oCondenser.VaporTemp = Val(.adv_txVaporTemp.Text)
            oCondenser.HotGasHeaderLength = Val(.adv_txHotGasHeaderLen.Text)
            oCondenser.DrainHeaderLength = Val(.adv_txDrainHeaderLen.Text)
            oCondenser.LiquidHeaderLength = Val(.adv_txLiquidHeaderLen.Text)

            oCondenser.EDB = Val(.adv_txEDB.Text)
            oCondenser.ALTD = Val(.adv_txElevation.Text)
            If .adv_optACFM.Checked Then
                ' The typed flow goes in on the chosen basis and the condenser's other basis is
                ' read straight back. The format {0:###,##0} adds thousands separators and rounds
                ' to whole units, so 12345.6 shows as "12,346".
                oCondenser.ACFM = Val(ConvertString(.adv_txInputCFM.Text))
                .adv_lblOutputCFM.Text = String.Format("{0:###,##0}", oCondenser.SCFM)
            Else
                oCondenser.SCFM = Val(ConvertString(.adv_txInputCFM.Text))
                .adv_lblOutputCFM.Text = String.Format("{0:###,##0}", oCondenser.ACFM)
            End If

            ' Rating takes the coil as given. Selection and reclaim choose rows, fins and
            ' circuits for a capacity or leaving air temperature.
            If bRate Then
                ' CInt rounds to the nearest integer and sends halves to the even neighbour, so
                ' "4.5" rows becomes 4 and "5.5" becomes 6.
                oCondenser.Rows = CInt(Val(.adv_cbRows.Text))
                oCondenser.FPI = CInt(Val(.adv_cbFpi.Text))
                oCondenser.Circuits = CInt(Val(.adv_cbNumCircuits.Text))
                ' Full circuits: the subcooler box counts tubes. User circuits: it counts circuits of
                ' the given tubes each, beside the condensing circuits' tubes.
                If .adv_optFullCircuits.Checked Then
                    ' In full-circuit mode no tubes-per-circuit count and no subcooler circuit
                    ' count are sent; only the subcooler tube total is.
                    oCondenser.Tubes = 0
                    oCondenser.ScCircuits = 0
                    oCondenser.ScTubes = Val(.adv_txSubCoolerTubes.Text)
                Else
                    oCondenser.Tubes = Val(.adv_txTubesPerCircuit.Text)
                    oCondenser.ScCircuits = CInt(Val(.adv_txSubCoolerTubes.Text))
                    oCondenser.ScTubes = Val(.adv_txSubCoolerTubesPerCirc.Text)
                End If
                ' The condenser object is reused between runs, so targets left over from an
                ' earlier selection or reclaim are set to zero here and do not steer a rating.
                oCondenser.TargetCapacity = 0
                oCondenser.TargetLDB = 0
                oCondenser.TargetLRT = 0
            Else
                ' Likewise, the geometry left from an earlier rating is set to zero so selection
                ' and reclaim pick rows, fins and circuits themselves.
                oCondenser.Rows = 0
                oCondenser.FPI = 0
                oCondenser.Circuits = 0
                oCondenser.Tubes = 0
                oCondenser.ScCircuits = 0
                oCondenser.ScTubes = 0
                oCondenser.TargetCapacity = Val(ConvertString(.adv_txTotalBTU.Text))
                oCondenser.TargetLDB = Val(.adv_txLDB.Text)
                ' In selection the shared leaving box is the leaving refrigerant target. Reclaim
                ' sends 0, and its box is disabled by AdvShowHideControls.
                oCondenser.TargetLRT = If(bReclaim, 0, Val(.adv_txLeavingLWTGPM.Text))
            End If

            ' Reclaim shares the system's heat of rejection (or refrigerant flow) by a
            ' condensing load within a largest refrigerant pressure drop.
            oCondenser.TargetLoadPct = If(bReclaim, Val(.rec_txCondLoad.Text), 0)
            oCondenser.THR = If(bReclaim, Val(ConvertString(.rec_txTHR.Text)), 0)
            oCondenser.Wr = If(bReclaim, Val(ConvertString(.rec_txFlowRate.Text)), 0)
            ' MaxRefPd is written only in reclaim. In the other modes the cached condenser keeps
            ' whatever value it already had.
            If bReclaim Then oCondenser.MaxRefPd = Val(.rec_txMaxRefPD.Text)
        End With

        ' Only rating shows the circuit grid. It is rebuilt after every input is on the condenser,
        ' because ValidCircuits is read from the object as it stands.
        If bRate Then AdvSetCircuitGrid() Else MainFrm.adv_dgvCircuitGrid.Visible = False
        Return True
    End Function

#End Region

#Region " Execute Mode Changed "
    ''' <summary>
    ''' Full circuits shows the same-end box and a subcooler tube count. User circuits hides the
    ''' same-end box and shows the tubes-per-circuit and subcooler tubes-per-circuit inputs,
    ''' relabelling the subcooler box as a circuit count. AdvShowHideControls calls this only in
    ''' rating.
    ''' </summary>
    Public Sub AdvToggleFullCircuits()
        If MainFrm.adv_optFullCircuits.Checked = True Then
            MainFrm.adv_chkSameEnd.Visible = True

            MainFrm.adv_lbSubCoolerTubes.Text = "SubCooler Tubes"
            MainFrm.adv_lbSubCoolerTubesPerCirc.Visible = False
            MainFrm.adv_lbSubCoolerTubesPerCirc2.Visible = False
            MainFrm.adv_txSubCoolerTubesPerCirc.Visible = False
            MainFrm.adv_lbTubesPerCircuit.Visible = False
            MainFrm.adv_txTubesPerCircuit.Visible = False
        Else
            MainFrm.adv_chkSameEnd.Visible = False

            MainFrm.adv_lbSubCoolerTubes.Text = "SubCooler Circuits"
            MainFrm.adv_lbSubCoolerTubesPerCirc.Visible = True
            MainFrm.adv_lbSubCoolerTubesPerCirc2.Visible = True
            MainFrm.adv_txSubCoolerTubesPerCirc.Visible = True
            MainFrm.adv_lbTubesPerCircuit.Visible = True
            MainFrm.adv_txTubesPerCircuit.Visible = True
        End If

    End Sub

    Public Sub AdvExecuteCondenser()
        Dim iEnd As Integer, iStart As Integer, iStep As Integer, bXferOK As Boolean
        Dim sExecString As String
        Dim bLoadOK As Boolean = True

        ' When the transfer fails (lists not loaded, unknown mode, or no condenser), nothing runs
        ' and the outputs and tabs stay as they were.
        bXferOK = AdvLoadInputsToCondenser()
        If Not bXferOK Then Return

        ' The mode chosen runs; its messages show under the inputs, and its output tab only when
        ' it gives a coil.
        sExecString = AdvExecutionModeFromString(MainFrm.adv_cbMode.Text)
        ' The flags are reset before the run, so a failed run hides all three output tabs through
        ' AdvShowOutputTabs(False).
        bShowRatingTab = False
        bShowSelectionTab = False
        bShowReclaimTab = False
        ' Only rating clears the summary boxes. In selection and reclaim the BTU and leaving air
        ' boxes hold the targets just sent, so they are left alone.
        If sExecString = MODE_RATE Then AdvClearOutputs()
        ' Execute returning 0 counts as success and any other value as failure. The condenser's
        ' messages are shown either way.
        bLoadOK = (oCondenser.Execute() = 0)
        AdvShowErrors()
        If Not bLoadOK Then
            AdvShowOutputTabs(False)
            Return
        End If

        With MainFrm
            ' The Out* arrays are indexed by coil starting at 1, and coil 1 fills the summary
            ' boxes in every mode. RFormat with width 8 picks decimals by size (see RFormat).
            .adv_txFaceVel.Text = RFormat(oCondenser.FVOperating, 8)
            .adv_txAPD.Text = RFormat(oCondenser.OutAPD(1), 8)
            .adv_txNumCircuits.Text = CStr(oCondenser.OutNCirc(1))
            .adv_txFluidPD.Text = RFormat(oCondenser.OutDelPrCoil(1), 8)
            .ARINoticeAdvanced.Text = If(bolShowARInotices AndAlso Not oCondenser.IsAHRICertified, ARINotCertified, "")

            Select Case sExecString
                Case MODE_RATE
                    bShowRatingTab = True
                    .adv_txTotalBTU.Text = String.Format("{0:###,##0}", oCondenser.OutQcoil(1))
                    .adv_txLDB.Text = RFormat(oCondenser.OutLDB(1), 8)
                    ' In rating the leaving box shows Trq10, the same value that also goes to
                    ' adv_txTrq10 below.
                    .adv_txLeavingLWTGPM.Text = RFormat(oCondenser.OutTrq10(1), 8)
                    .adv_txTrq20.Text = RFormat(oCondenser.OutTrq20(1), 8)
                    .adv_txPrq20.Text = RFormat(oCondenser.OutPrq20(1), 8)
                    .adv_txQcds.Text = RFormat(oCondenser.OutQcds(1), 8)
                    .adv_txrQdsQcds.Text = RFormat(oCondenser.OutrQdsQcds(1), 8)
                    .adv_txGLIDEi.Text = RFormat(oCondenser.OutGLIDEi(1), 8)
                    .adv_txNtsc.Text = RFormat(oCondenser.Ntsc, 8)
                    .adv_txQsub.Text = RFormat(oCondenser.Qsub, 8)
                    .adv_txNcsc.Text = RFormat(oCondenser.Ncsc, 8)
                    .adv_txDelPrsc.Text = RFormat(oCondenser.OutDelPrsc(1), 8)
                    .adv_txTrq10.Text = RFormat(oCondenser.OutTrq10(1), 8)
                    .adv_txAmtSubcooling.Text = RFormat(oCondenser.OutAmtSubcooling(1), 8)
                    .adv_txDelPrCoil.Text = RFormat(oCondenser.OutDelPrCoil(1), 8)
                    .adv_txQcoil.Text = RFormat(oCondenser.OutQcoil(1), 8)
                    .adv_txOutConnLL.Text = oCondenser.OutConnLL(1)
                    .adv_txOutConnDL.Text = oCondenser.OutConnDL(1)
                    .adv_txOutConnHG.Text = oCondenser.OutConnHG(1)
                    .adv_txCoilRefCharge.Text = RFormat(oCondenser.OutCoilRefCharge(1), 8)
                    .adv_txTotalRefCharge.Text = RFormat(oCondenser.OutTotalRefCharge(1), 8)
                    .adv_txFloodRefCharge.Text = RFormat(oCondenser.OutFloodRefCharge(1), 8)
                    .lblFaceArea.Text = "Face Area " & RFormat(oCondenser.FA, 8) & " sq ft"
                    .lblSf.Text = "Tube Spacing " & RFormat(oCondenser.Sf, 8) & " in"
                    .lblDotDit.Text = "Tube OD / ID " & RFormat(oCondenser.Dot, 8) & " / " & RFormat(oCondenser.Dit, 8) & " in"
                    .lblNt.Text = "Tubes " & oCondenser.NumberTubes
                    ' The valid option list is refreshed only after a successful rating.
                    AdvLoadValidOptions()

                Case MODE_SELECTION, MODE_RECLAIM
                    ' Coil 1 is the coil chosen; coil 2, when there is one, the largest that fell
                    ' short of the load.
                    bShowSelectionTab = (sExecString = MODE_SELECTION)
                    bShowReclaimTab = (sExecString = MODE_RECLAIM)
                    iStart = 1
                    ' The loop is capped at two coils, since only two columns exist. For example,
                    ' OutCount 5 shows coils 1 and 2, while OutCount 0 skips the loop and sets
                    ' iEnd to 0, hiding both second panels.
                    iEnd = Math.Min(CInt(oCondenser.OutCount), 2)
                    iStep = 1
                    For iCoil As Integer = iStart To iEnd Step iStep
                        If bShowSelectionTab Then
                            ' The thirteen boxes must stay in the order AdvShowCoil writes them:
                            ' rows, FPI, circuits, SCFM, LDB, heat rejection, APD, RPD, LL, HG,
                            ' then coil, total and flood charge.
                            AdvShowCoil(iCoil, If(iCoil = 1, .sel_lvHGConnections, .sel_lvHGConnections2),
                                        If(iCoil = 1, {.sel_txRows, .sel_txFpi, .sel_txNumCircuits, .sel_txStandardCFM, .sel_txLDB, .sel_txHeatRejection, .sel_txAPD, .sel_txRPD, .sel_txConnLL, .sel_txConnHG, .sel_txCoilCharge, .sel_txTotalCharge, .sel_txFloodCharge},
                                                      {.sel_txRows2, .sel_txFpi2, .sel_txNumCircuits2, .sel_txStandardCFM2, .sel_txLDB2, .sel_txHeatRejection2, .sel_txAPD2, .sel_txRPD2, .sel_txConnLL2, .sel_txConnHG2, .sel_txCoilCharge2, .sel_txTotalCharge2, .sel_txFloodCharge2}))
                            Dim selBoxes As TextBox() = If(iCoil = 1, {.sel_txSatLiqTemp, .sel_txGlide, .sel_txLiqTempSc, .sel_txScTubes, .sel_txScCircuits, .sel_txActualSubcooling, .sel_txFlowRate},
                                                                      {.sel_txSatLiqTemp2, .sel_txGlide2, .sel_txLiqTempSc2, .sel_txScTubes2, .sel_txScCircuits2, .sel_txActualSubcooling2, .sel_txFlowRate2})
                            ' The seven selection-only boxes are indexed 0 to 6 in the same order
                            ' as the array built above: saturated liquid, glide, subcooled liquid,
                            ' subcooler tubes and circuits, subcooling amount and flow rate.
                            selBoxes(0).Text = RFormat(oCondenser.OutTrq20(iCoil), 8)
                            selBoxes(1).Text = RFormat(oCondenser.OutGLIDEi(iCoil), 8)
                            selBoxes(2).Text = RFormat(oCondenser.OutTrq10(iCoil), 8)
                            selBoxes(3).Text = RFormat(oCondenser.OutSCTubes(iCoil), 8)
                            selBoxes(4).Text = RFormat(oCondenser.OutSCCirc(iCoil), 8)
                            selBoxes(5).Text = RFormat(oCondenser.OutAmtSubcooling(iCoil), 8)
                            selBoxes(6).Text = RFormat(oCondenser.OutWr(iCoil), 8)
                        Else
                            AdvShowCoil(iCoil, If(iCoil = 1, .rec_lvHGConnections, .rec_lvHGConnections2),
                                        If(iCoil = 1, {.rec_txRows, .rec_txFpi, .rec_txNumCircuits, .rec_txStandardCFM, .rec_txLDB, .rec_txHeatRejection, .rec_txAPD, .rec_txRPD, .rec_txConnLL, .rec_txConnHG, .rec_txCoilCharge, .rec_txTotalCharge, .rec_txFloodCharge},
                                                      {.rec_txRows2, .rec_txFpi2, .rec_txNumCircuits2, .rec_txStandardCFM2, .rec_txLDB2, .rec_txHeatRejection2, .rec_txAPD2, .rec_txRPD2, .rec_txConnLL2, .rec_txConnHG2, .rec_txCoilCharge2, .rec_txTotalCharge2, .rec_txFloodCharge2}))
                            Dim recBoxes As TextBox() = If(iCoil = 1, {.rec_txRefTempLvg, .rec_txGlide, .rec_txTargetCondLoad, .rec_txTargetTHR, .rec_txTargetFlowRate, .rec_txTargetQual},
                                                                      {.rec_txRefTempLvg2, .rec_txGlide2, .rec_txTargetCondLoad2, .rec_txTargetTHR2, .rec_txTargetFlowRate2, .rec_txTargetQual2})
                            recBoxes(0).Text = RFormat(oCondenser.OutTrq10(iCoil), 8)
                            recBoxes(1).Text = RFormat(oCondenser.OutGLIDEi(iCoil), 8)
                            ' The load percentage, THR and PCQual are read back from the
                            ' condenser's own properties rather than per coil, so both reclaim
                            ' columns show the same three values.
                            recBoxes(2).Text = RFormat(oCondenser.TargetLoadPct, 8)
                            recBoxes(3).Text = String.Format("{0:###,##0}", oCondenser.THR)
                            recBoxes(4).Text = RFormat(oCondenser.OutWr(iCoil), 8)
                            recBoxes(5).Text = RFormat(oCondenser.PCQual, 8)
                        End If
                    Next iCoil
                    ' Both second panels are set in every mode; only the panel on the visible tab
                    ' is seen.
                    .sel_Panel2.Visible = (iEnd > 1)
                    .rec_Panel2.Visible = (iEnd > 1)
            End Select
        End With

        ' Adds the tab whose flag was set and removes the other two.
        AdvShowOutputTabs(True)
    End Sub

    ''' <summary>
    ''' One coil's column of the selection or reclaim tab: rows, FPI, circuits, standard CFM,
    ''' leaving air, heat rejection, air and refrigerant pressure drops, the liquid and hot gas
    ''' connections and the three charges, then the hot gas connections it could take.
    ''' </summary>
    Private Sub AdvShowCoil(ByVal iCoil As Integer, ByVal lvConnections As ListView, ByVal txBoxes As TextBox())
        ' Each box is filled from the condenser's per-coil output at iCoil. Counts use CStr, heat
        ' and airflow use thousands separators, and the rest use RFormat.
        txBoxes(0).Text = CStr(oCondenser.OutRows(iCoil))
        txBoxes(1).Text = CStr(oCondenser.OutFPI(iCoil))
        txBoxes(2).Text = CStr(oCondenser.OutNCirc(iCoil))
        txBoxes(3).Text = String.Format("{0:###,##0}", oCondenser.OutSCFM(iCoil))
        txBoxes(4).Text = RFormat(oCondenser.OutLDB(iCoil), 8)
        txBoxes(5).Text = String.Format("{0:###,##0}", oCondenser.OutQcoil(iCoil))
        txBoxes(6).Text = RFormat(oCondenser.OutAPD(iCoil), 8)
        txBoxes(7).Text = RFormat(oCondenser.OutDelPrCoil(iCoil), 8)
        txBoxes(8).Text = oCondenser.OutConnLL(iCoil)
        txBoxes(9).Text = oCondenser.OutConnHG(iCoil)
        txBoxes(10).Text = RFormat(oCondenser.OutCoilRefCharge(iCoil), 8)
        txBoxes(11).Text = RFormat(oCondenser.OutTotalRefCharge(iCoil), 8)
        txBoxes(12).Text = RFormat(oCondenser.OutFloodRefCharge(iCoil), 8)

        ' Size, velocity (fpm) and temperature drop of each hot gas connection; the list is keyed
        ' from 0.
        lvConnections.Items.Clear()
        ' OutConnHGListCount gives the number of hot gas connection choices for this coil, and k
        ' runs from 0 to that count less one. A count of 0 leaves the list empty.
        For k As Integer = 0 To oCondenser.OutConnHGListCount(iCoil) - 1
            lvConnections.Items.Add(New ListViewItem(New String() {oCondenser.OutConnHGList(iCoil, k), RFormat(oCondenser.OutConnHGFPM(iCoil, k), 8), RFormat(oCondenser.OutConnHGDelT(iCoil, k), 8)}))
        Next k
    End Sub
#End Region

#Region " Subs To Show and Hide Controls Based On Execution Mode "


    ''' <summary>
    ''' With True, each output tab whose flag is set is added if absent, and the link bar and print
    ''' are enabled; tabs whose flag is clear are removed. With True and no flag set, all three tabs
    ''' go while the link bar and print keep their earlier state. With False, everything is removed
    ''' and disabled.
    ''' </summary>
    Public Sub AdvShowOutputTabs(ByVal bShowTabs As Boolean)

        ' Make the tab visible or invisible.  Set save, print, and publish controls
        If bShowTabs Then
            ' Rating tab ...
            If bShowRatingTab Then
                ' Show the rating tab, its yellow link bar, and set the print menu
                If MainFrm.TabControl1.TabPages("TabRating") Is Nothing Then MainFrm.TabControl1.TabPages.Add(MainFrm.TabRating)
                MainFrm.adv_lnkStatus.Visible = True

                MainFrm.mnuPrint.Enabled = True
                MainFrm.tsbPrint.Enabled = True
            Else
                ' Hide the tab
                MainFrm.TabControl1.TabPages.Remove(MainFrm.TabRating)
            End If

            ' Selection tab ...
            If bShowSelectionTab Then
                ' Show the selection tab, its yellow link bar, and set the print menu
                If MainFrm.TabControl1.TabPages("TabSelection") Is Nothing Then MainFrm.TabControl1.TabPages.Add(MainFrm.TabSelection)
                MainFrm.adv_lnkStatus.Visible = True

                MainFrm.mnuPrint.Enabled = True
                MainFrm.tsbPrint.Enabled = True
            Else
                ' Hide the tab
                MainFrm.TabControl1.TabPages.Remove(MainFrm.TabSelection)
            End If

            ' Reclaim tab ...
            If bShowReclaimTab Then
                ' Show the reclaim tab, its yellow link bar, and set the print menu
                If MainFrm.TabControl1.TabPages("TabReclaim") Is Nothing Then MainFrm.TabControl1.TabPages.Add(MainFrm.TabReclaim)
                MainFrm.adv_lnkStatus.Visible = True

                MainFrm.mnuPrint.Enabled = True
                MainFrm.tsbPrint.Enabled = True
            Else
                ' Hide the tab
                MainFrm.TabControl1.TabPages.Remove(MainFrm.TabReclaim)
            End If

        Else
            ' Remove all tabs
            MainFrm.TabControl1.TabPages.Remove(MainFrm.TabRating)
            MainFrm.TabControl1.TabPages.Remove(MainFrm.TabSelection)
            MainFrm.TabControl1.TabPages.Remove(MainFrm.TabReclaim)

            ' Hide the yellow link bar
            MainFrm.adv_lnkStatus.Visible = False

            ' Disable the print menu
            MainFrm.mnuPrint.Enabled = False
            MainFrm.tsbPrint.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' The flags are checked in order rating, selection, reclaim, and a later True overrides an
    ''' earlier one. With no flag set, the current tab stays selected.
    ''' </summary>
    Public Sub AdvSwitchToAdvancedTab()
        If bShowRatingTab Then
            MainFrm.TabControl1.SelectedTab = MainFrm.TabRating
        End If
        If bShowSelectionTab Then
            MainFrm.TabControl1.SelectedTab = MainFrm.TabSelection
        End If

        If bShowReclaimTab Then
            MainFrm.TabControl1.SelectedTab = MainFrm.TabReclaim
        End If
    End Sub


    ''' <summary>
    ''' Takes a mode code. Rating shows the geometry and circuit inputs and makes the BTU and
    ''' leaving air boxes output-only. Selection hides the geometry and makes those boxes editable
    ''' targets. Reclaim does the same as selection and also shows its parameter group and max
    ''' pressure drop. An empty or unknown code matches no Case, hides the geometry, and leaves the
    ''' reclaim controls as they were.
    ''' </summary>
    Private Sub AdvShowHideControls(ByVal sMode As String)

        ' Show or hide the controls for the desired mode...
        Dim bShowLoadingControls As Boolean = False

        Select Case sMode
            Case Coil_CXAdvanced.MODE_RATE
                bShowLoadingControls = True
                MainFrm.rec_grpParameters.Visible = False
                ' In rating the leaving box is read-only output; in selection it is an editable
                ' target; in reclaim it is disabled.
                MainFrm.adv_txLeavingLWTGPM.ReadOnly = bShowLoadingControls
                MainFrm.adv_txLeavingLWTGPM.Enabled = Not bShowLoadingControls
                MainFrm.rec_lbMaxRefPD.Visible = False
                MainFrm.rec_txMaxRefPD.Visible = False

            Case Coil_CXAdvanced.MODE_SELECTION
                bShowLoadingControls = False
                MainFrm.rec_grpParameters.Visible = False
                MainFrm.adv_txLeavingLWTGPM.ReadOnly = bShowLoadingControls
                MainFrm.adv_txLeavingLWTGPM.Enabled = Not bShowLoadingControls
                MainFrm.rec_lbMaxRefPD.Visible = False
                MainFrm.rec_txMaxRefPD.Visible = False

            Case Coil_CXAdvanced.MODE_RECLAIM
                bShowLoadingControls = False
                MainFrm.rec_grpParameters.Visible = True
                MainFrm.adv_txLeavingLWTGPM.ReadOnly = True
                MainFrm.adv_txLeavingLWTGPM.Enabled = False   ' Disabled grayed
                MainFrm.rec_lbMaxRefPD.Visible = True
                MainFrm.rec_txMaxRefPD.Visible = True
        End Select
        ' Show or hide the screen controls

        MainFrm.adv_cbFlowType.Visible = bShowLoadingControls
        MainFrm.adv_cbRows.Visible = bShowLoadingControls
        MainFrm.adv_cbFpi.Visible = bShowLoadingControls
        MainFrm.adv_optFullCircuits.Visible = bShowLoadingControls
        MainFrm.adv_optUserCircuits.Visible = bShowLoadingControls
        MainFrm.adv_cbNumCircuits.Visible = bShowLoadingControls
        MainFrm.adv_txTubesPerCircuit.Visible = bShowLoadingControls
        MainFrm.adv_txSubCoolerTubes.Visible = bShowLoadingControls
        MainFrm.adv_txSubCoolerTubesPerCirc.Visible = bShowLoadingControls

        MainFrm.adv_lbFlowType.Visible = bShowLoadingControls
        MainFrm.adv_lbRows.Visible = bShowLoadingControls
        MainFrm.adv_lbFpi.Visible = bShowLoadingControls
        MainFrm.adv_lbNumCircuits.Visible = bShowLoadingControls
        MainFrm.adv_lbTubesPerCircuit.Visible = bShowLoadingControls
        MainFrm.adv_lbSubCoolerTubes.Visible = bShowLoadingControls
        MainFrm.adv_lbSubCoolerTubesPerCirc.Visible = bShowLoadingControls
        ' The second per-circuit label is always hidden here. In rating, AdvToggleFullCircuits
        ' below shows it again for user circuits.
        MainFrm.adv_lbSubCoolerTubesPerCirc2.Visible = False

        MainFrm.adv_txTotalBTU.ReadOnly = bShowLoadingControls
        MainFrm.adv_txTotalBTU.Enabled = Not bShowLoadingControls
        MainFrm.adv_txLDB.ReadOnly = bShowLoadingControls
        MainFrm.adv_txLDB.Enabled = Not bShowLoadingControls

        ' In rating the full/user circuit layout is applied again, which may hide per-circuit
        ' boxes made visible just above. Outside rating the same-end box stays visible.
        If bShowLoadingControls Then AdvToggleFullCircuits() Else MainFrm.adv_chkSameEnd.Visible = True

    End Sub
#End Region

#Region " Load Valid Options "

    Private Sub AdvShowErrors()
        MainFrm.txtNotes.Text = ""
        MainFrm.txtNotes.Visible = False

        Dim sMsg As String = ""
        Dim iOut As Int32
        ' Every message of the condenser's last run, one a line.
        For iOut = 1 To oCondenser.OutErrors_Count
            sMsg &= oCondenser.OutErrors(iOut) & vbCrLf
        Next iOut
        MainFrm.txtNotes.Text = sMsg
        MainFrm.txtNotes.Visible = (sMsg <> "")
    End Sub

#End Region

#Region " Set Circuit Grid "

    Private Sub AdvSetCircuitGrid()
        'Set the Dataview properties
        MainFrm.adv_dgvCircuitGrid.Visible = False
        MainFrm.adv_dgvCircuitGrid.RowCount = 1
        MainFrm.adv_dgvCircuitGrid.ColumnCount = 3
        MainFrm.adv_dgvCircuitGrid.Columns(0).HeaderText = "Serpentine"
        MainFrm.adv_dgvCircuitGrid.Columns(1).HeaderText = "Passes"
        MainFrm.adv_dgvCircuitGrid.Columns(2).HeaderText = "Circuit"

        Dim iMinPasses As Short, iMaxPasses As Short
        Dim sComboEntry As String
        Dim j As Integer, iPass As Integer
        Dim dMinSerp As Double, dMaxSerp As Double, dLocSerp As Double, dFit As Double

        ' One row and one list entry per circuit count the condenser offers for this coil, with
        ' its serpentine (rows over tubes per circuit) and passes (tubes per circuit). The input
        ' handlers stay idle while the list is refilled.
        Dim oCircuits As ArrayList = oCondenser.ValidCircuits
        Dim iRows As Integer = CInt(Val(MainFrm.adv_cbRows.Text))
        sComboEntry = MainFrm.adv_cbNumCircuits.Text
        bAdvOptionsLoaded = False
        MainFrm.adv_cbNumCircuits.Items.Clear()
        ' The grid keeps at least one row even with no circuits; in that case it is hidden at the
        ' end.
        MainFrm.adv_dgvCircuitGrid.RowCount = Math.Max(oCircuits.Count, 1)
        For j = 0 To oCircuits.Count - 1
            MainFrm.adv_cbNumCircuits.Items.Add(Trim(oCircuits(j)))
            ' For example, fin height 60 with 3/8 tube gives spacing 1 and 60 tubes; with 4 rows
            ' and 12 circuits that is 20 tubes per circuit, serpentine 4/20 = 0.2, and passes
            ' CInt(4/0.2) = 20. Rows must be above zero, since 0 rows makes the serpentine NaN and
            ' CInt then raises an OverflowException.
            dLocSerp = CalculateSerpentine(Val(MainFrm.adv_txFinH.Text), AdvTubeSpacing(Trim(MainFrm.adv_cbTubeDia.Text)), iRows, CInt(oCircuits(j)))
            iPass = CInt(iRows / dLocSerp)
            ' Format "0.###" keeps at most three decimals without trailing zeros, so 0.2 shows as
            ' "0.2" and 0.1666… as "0.167".
            MainFrm.adv_dgvCircuitGrid.Rows(j).SetValues(Format(dLocSerp, "0.###"), iPass, Trim(oCircuits(j)))
        Next j
        ' The earlier circuit text is put back even when the new list does not offer it.
        MainFrm.adv_cbNumCircuits.Text = sComboEntry
        ' The gate is turned back on only after the list and grid are complete.
        bAdvOptionsLoaded = True
        MainFrm.adv_dgvCircuitGrid.Visible = (oCircuits.Count > 0)
    End Sub

#End Region

#Region " Load Valid Options From Fin Database "

    ''' <summary>
    ''' The fin, tube and header records of the data files for the coil's tube size.
    ''' </summary>
    Private Sub AdvLoadValidOptions()
        ' Replaces the list with the condenser's raw option strings, one entry each.
        MainFrm.lstValidOptions.Items.Clear()
        MainFrm.lstValidOptions.Items.AddRange(oCondenser.ValidCoilOptions.ToArray)
    End Sub
#End Region

#Region " Save Input Data "

    ''' <summary>
    ''' Copies the inputs and the last results into the current record. DAO needs Edit or AddNew to
    ''' have been called on rs first. The record is committed here only when the recordset's Name
    ''' contains "TempCoils"; for the other names the fields are set and no Update is made.
    ''' </summary>
    Public Sub AdvSaveData(ByRef rs As DAO.Recordset)
        rs.Fields("Mode").Value = UCase(MainFrm.adv_cbMode.Text)               ' 01
        rs.Fields("QT").Value = 1.0                     ' 02
        rs.Fields("CH").Value = CDbl(Val(MainFrm.adv_txFinH.Text))             ' 03
        rs.Fields("CL").Value = CDbl(Val(MainFrm.adv_txFinL.Text))             ' 04
        rs.Fields("Row").Value = CDbl(Val(MainFrm.adv_cbRows.Text))            ' 05
        rs.Fields("FPI").Value = CDbl(Val(MainFrm.adv_cbFpi.Text))             ' 06
        rs.Fields("FM").Value = MainFrm.adv_cbFinMatl.Text                     ' 08

        ' True means the user typed actual CFM and standard CFM was computed. AdvLoadDataToForm
        ' reads this back to choose the option button and which field goes in the input box.
        rs.Fields("CalcSCFM").Value = MainFrm.adv_optACFM.Checked              ' 50

        rs.Fields("EDB").Value = CDbl(Val(MainFrm.adv_txEDB.Text))             ' 12
        rs.Fields("ALTD").Value = CDbl(Val(MainFrm.adv_txElevation.Text))      ' 13

        ' The typed value goes to its own field and the computed label value to the other, so both
        ' ACFM and SCFM are always written.
        If MainFrm.adv_optACFM.Checked Then
            rs.Fields("ACFM").Value = CDbl(Val(ConvertString(MainFrm.adv_txInputCFM.Text)))   ' 14
            rs.Fields("SCFM").Value = CDbl(Val(ConvertString(MainFrm.adv_lblOutputCFM.Text))) ' 51
        Else
            rs.Fields("ACFM").Value = CDbl(Val(ConvertString(MainFrm.adv_lblOutputCFM.Text))) ' 14
            rs.Fields("SCFM").Value = CDbl(Val(ConvertString(MainFrm.adv_txInputCFM.Text))) ' 51
        End If

        ' TTH and TargetCapacity both come from the BTU box. In rating that box holds the result;
        ' in selection and reclaim it holds the target.
        rs.Fields("TTH").Value = CDbl(Val(ConvertString(MainFrm.adv_txTotalBTU.Text)))     ' 16
        rs.Fields("LDB").Value = CDbl(Val(MainFrm.adv_txLDB.Text))             ' 43
        rs.Fields("FaceVel").Value = CDbl(Val(MainFrm.adv_txFaceVel.Text))         ' 30
        rs.Fields("APD").Value = CDbl(Val(MainFrm.adv_txAPD.Text))             ' 17

        rs.Fields("TUBEDIA").Value = MainFrm.adv_cbTubeDia.Text           '20
        rs.Fields("TT").Value = CDbl(Val(MainFrm.adv_cbTubeWall.Text))         ' 21
        rs.Fields("TM").Value = MainFrm.adv_cbTubeMatl.Text             ' 22
        rs.Fields("YF").Value = CDbl(Val(MainFrm.adv_cbFinThickness.Text))     ' 23

        rs.Fields("FinType").Value = Trim(MainFrm.adv_cbFinType.Text)                                              ' 24
        ' Stored as a word; AdvLoadDataToForm ticks the box only when the trimmed, lower-cased
        ' value is "rifled".
        rs.Fields("TubeEnhancement").Value = IIf(MainFrm.adv_chkRifled.Checked, "Rifled", "Smooth")     ' 25

        ' Each pass writes three of the twelve circuit table fields, so every save sets all twelve
        ' to 0.
        For i As Integer = 1 To 4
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

        rs.Fields("DP").Value = CDbl(Val(MainFrm.adv_txFluidPD.Text))          ' 34
        ' Cir takes the circuit count of the last run. AdvLoadControls puts it back into the
        ' circuit combo when it is above 0.
        rs.Fields("Cir").Value = CDbl(Val(MainFrm.adv_txNumCircuits.Text))     ' 35

        rs.Fields("FL").Value = MainFrm.adv_cbFluid.Text          ' 38
        rs.Fields("CONDT").Value = CDbl(Val(MainFrm.adv_txCondTemp.Text))      ' 39
        rs.Fields("VAPT").Value = CDbl(Val(MainFrm.adv_txVaporTemp.Text))      ' 40
        ' BubbleT and TargetLRT both take the shared leaving box.
        rs.Fields("BubbleT").Value = CDbl(Val(MainFrm.adv_txLeavingLWTGPM.Text))      ' 48

        ' The connection type is stored as the combo text, which may be empty. On load it is put
        ' back as the combo text.
        rs.Fields("Conn_Tube").Value = MainFrm.adv_cbConnType.Text                           ' 41 (String) 
        rs.Fields("DrainHeaderLength").Value = CDbl(Val(MainFrm.adv_txDrainHeaderLen.Text))   ' 42
        rs.Fields("FlowType").Value = MainFrm.adv_cbFlowType.SelectedIndex                            ' 43
        rs.Fields("HotGasHeaderLength").Value = CDbl(Val(MainFrm.adv_txHotGasHeaderLen.Text)) ' 45
        rs.Fields("LiquidHeaderLength").Value = CDbl(Val(MainFrm.adv_txLiquidHeaderLen.Text)) ' 46
        rs.Fields("MaxRefPd").Value = CDbl(Val(MainFrm.rec_txMaxRefPD.Text))   ' 52
        rs.Fields("PCQual").Value = CDbl(Val(MainFrm.rec_txTargetQual.Text))   ' 53
        rs.Fields("SameEnd").Value = MainFrm.adv_chkSameEnd.Checked     '54  (String)
        ' The subcooler circuit and tube counts come from coil 1 of the selection tab.
        rs.Fields("ScCircuits").Value = CInt(Val(MainFrm.sel_txScCircuits.Text))  ' 55
        rs.Fields("ScTubes").Value = CDbl(Val(MainFrm.sel_txScTubes.Text))     ' 56 (String)
        rs.Fields("TargetCapacity").Value = CDbl(Val(ConvertString(MainFrm.adv_txTotalBTU.Text)))               ' 57
        rs.Fields("TargetLDB").Value = CDbl(Val(MainFrm.adv_txLDB.Text))       ' 58
        rs.Fields("TargetLoadPct").Value = CDbl(Val(MainFrm.rec_txCondLoad.Text)) ' 59
        rs.Fields("TargetLRT").Value = CDbl(Val(MainFrm.adv_txLeavingLWTGPM.Text)) ' 60
        rs.Fields("Tubes").Value = CDbl(Val(MainFrm.adv_txTubesPerCircuit.Text))  ' 47

        rs.Fields("rQdsQcds").Value = CDbl(Val(MainFrm.adv_txrQdsQcds.Text))   ' 61
        rs.Fields("GLIDEi").Value = CDbl(Val(MainFrm.adv_txGLIDEi.Text))       ' 62
        rs.Fields("Ntsc").Value = CDbl(Val(MainFrm.adv_txNtsc.Text))           ' 63
        rs.Fields("Qsub").Value = CDbl(Val(MainFrm.adv_txQsub.Text))           ' 64
        rs.Fields("Ncsc").Value = CDbl(Val(MainFrm.adv_txNcsc.Text))           ' 65
        rs.Fields("DelPrsc").Value = CDbl(Val(MainFrm.adv_txDelPrsc.Text))     ' 66
        rs.Fields("Trq10").Value = CDbl(Val(MainFrm.adv_txTrq10.Text))         ' 67
        rs.Fields("AmtSubcooling").Value = CDbl(Val(MainFrm.adv_txAmtSubcooling.Text))
        rs.Fields("Wr").Value = CDbl(Val(MainFrm.adv_txFaceVel.Text))              ' 68
        rs.Fields("Prq10").Value = CDbl(Val(MainFrm.adv_txFluidPD.Text))       ' 69
        rs.Fields("DelPrCoil").Value = CDbl(Val(MainFrm.adv_txDelPrCoil.Text)) ' 70
        rs.Fields("Qcoil").Value = CDbl(Val(MainFrm.adv_txQcoil.Text))         ' 71

        rs.Fields("OutConnLL").Value = MainFrm.adv_txOutConnLL.Text                         '75 (Double) 
        rs.Fields("OutConnDL").Value = MainFrm.adv_txOutConnDL.Text                         '76 (Double)
        rs.Fields("OutConnHG").Value = MainFrm.adv_txOutConnHG.Text                         '77 (Double)
        rs.Fields("CoilRefCharge").Value = CDbl(Val(MainFrm.adv_txCoilRefCharge.Text))                      '78 (String)
        rs.Fields("TotalRefCharge").Value = CDbl(Val(MainFrm.adv_txTotalRefCharge.Text))                    '79 (String)
        rs.Fields("FloodRefCharge").Value = CDbl(Val(MainFrm.adv_txFloodRefCharge.Text))                    '78 (String)

        ' Set empty text fields to a blank
        If rs.Fields("FinType").Value = "" Then rs.Fields("FinType").Value = " "                   ' 24
        If rs.Fields("TubeEnhancement").Value = "" Then rs.Fields("TubeEnhancement").Value = " "   ' 25

        ' Save record
        If InStr(rs.Name, "TempCoils") > 0 Then
            ' Save record
            rs.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
        ElseIf InStr(rs.Name, "CoilJobs") > 0 Then

        ElseIf InStr(rs.Name, "PrintBatch") > 0 Then

        ElseIf InStr(rs.Name, "DataSheet") > 0 Then

        End If
    End Sub

    ''' <summary>
    ''' Loads the record's inputs into the advanced tab, plus the targets for its stored mode. The
    ''' mode combo and circuit combo are not set here; AdvLoadControls sets them.
    ''' </summary>
    Public Sub AdvLoadDataToForm(ByRef rs As DAO.Recordset)
        Dim sMode As String
        sMode = AdvExecutionModeFromString(rs.Fields("MODE").Value.ToString)

        ' The height is rounded to two decimals, parsed back with Val, and given Str's leading
        ' space, which Trim removes. So 60.456 becomes "60.46". A zero formats as empty, Val gives
        ' 0, and the default below applies.
        MainFrm.adv_txFinH.Text = Trim(Str(Val(String.Format("{0:#.##}", rs.Fields("CH").Value)))) ' 03
        ' Zero or negative heights become 60, and the same rule gives 89 for the length below.
        If Val(MainFrm.adv_txFinH.Text) <= 0 Then MainFrm.adv_txFinH.Text = "60"

        MainFrm.adv_txFinL.Text = Trim(Str(Val(String.Format("{0:#.##}", rs.Fields("CL").Value)))) ' 04
        If Val(MainFrm.adv_txFinL.Text) <= 0 Then MainFrm.adv_txFinL.Text = "89"

        ' Trim converts the numeric field value to text for the combo.
        MainFrm.adv_cbRows.Text = Trim(rs.Fields("Row").Value)                                     ' 05
        MainFrm.adv_cbFinMatl.Text = Trim(rs.Fields("FM").Value)                                   ' 09

        If CBool(rs.Fields("CalcSCFM").Value) Then
            MainFrm.adv_optACFM.Checked = True
            MainFrm.adv_txInputCFM.Text = String.Format("{0:###,##0}", rs.Fields("ACFM").Value)
            MainFrm.adv_lblOutputCFM.Text = String.Format("{0:###,##0}", rs.Fields("SCFM").Value)
        Else
            MainFrm.adv_optSCFM.Checked = True
            MainFrm.adv_txInputCFM.Text = String.Format("{0:###,##0}", rs.Fields("SCFM").Value)
            MainFrm.adv_lblOutputCFM.Text = String.Format("{0:###,##0}", rs.Fields("ACFM").Value)
        End If

        ' {0:0} rounds the elevation to a whole number.
        MainFrm.adv_txElevation.Text = String.Format("{0:0}", rs.Fields("ALTD").Value)             ' 13
        ' The EDB round trip drops a trailing zero: 95.04 gives "95.0", Val gives 95, and the box
        ' shows "95".
        MainFrm.adv_txEDB.Text = Trim(Str(Val(String.Format("{0:#.0}", rs.Fields("EDB").Value))))  ' 12

        MainFrm.adv_chkRifled.Checked = Trim(rs.Fields("TubeEnhancement").Value.ToString).ToLower = "rifled"   ' 25
        MainFrm.adv_cbFinType.Text = Trim(rs.Fields("FinType").Value.ToString)    ' 24

        MainFrm.adv_cbTubeDia.Text = Trim(rs.Fields("TUBEDIA").Value)     ' 20
        MainFrm.adv_cbFpi.Text = Trim(rs.Fields("FPI").Value)     ' 06
        MainFrm.adv_cbTubeWall.Text = rs.Fields("TT").Value.ToString           ' 21
        MainFrm.adv_cbFinThickness.Text = rs.Fields("YF").Value.ToString        ' 23

        MainFrm.adv_cbFluid.Text = Trim(rs.Fields("FL").Value)                 ' 38
        MainFrm.adv_txVaporTemp.Text = Trim(Str(Val(String.Format("{0:#.0}", rs.Fields("VAPT").Value))))  ' 40
        MainFrm.adv_txCondTemp.Text = Trim(Str(Val(String.Format("{0:#.0}", rs.Fields("CONDT").Value))))  ' 39

        MainFrm.adv_cbConnType.Text = Trim(rs.Fields("Conn_Tube").Value.ToString)                     ' 41 (String) 
        MainFrm.adv_txDrainHeaderLen.Text = Trim(rs.Fields("DrainHeaderLength").Value.ToString)                          ' 42
        ' The stored index goes straight into SelectedIndex. -1 clears the choice, and a value
        ' outside the items raises ArgumentOutOfRangeException.
        MainFrm.adv_cbFlowType.SelectedIndex = rs.Fields("FlowType").Value                           ' 43 
        MainFrm.adv_txHotGasHeaderLen.Text = Trim(rs.Fields("HotGasHeaderLength").Value.ToString)         ' 45
        MainFrm.adv_txLiquidHeaderLen.Text = Trim(rs.Fields("LiquidHeaderLength").Value.ToString)         ' 46

        MainFrm.adv_chkSameEnd.Checked = rs.Fields("SameEnd").Value
        ' Rating clears the BTU and leaving air boxes so stored results are not taken as targets.
        ' Selection restores the subcooler counts and targets, and reclaim restores its parameters
        ' and targets. Any other mode sets none of these.
        Select Case sMode
            Case Coil_CXAdvanced.MODE_RATE
                MainFrm.adv_txTotalBTU.Text = ""
                MainFrm.adv_txLDB.Text = ""

            Case Coil_CXAdvanced.MODE_SELECTION
                MainFrm.sel_txScCircuits.Text = Trim(rs.Fields("ScCircuits").Value.ToString)                ' 55
                MainFrm.sel_txScTubes.Text = Trim(rs.Fields("ScTubes").Value.ToString)                ' 56 (String)
                MainFrm.adv_txTotalBTU.Text = Trim(rs.Fields("TargetCapacity").Value.ToString)                ' 57
                MainFrm.adv_txLDB.Text = Trim(rs.Fields("TargetLDB").Value.ToString)              ' 43

            Case Coil_CXAdvanced.MODE_RECLAIM
                MainFrm.rec_txMaxRefPD.Text = Trim(rs.Fields("MaxRefPd").Value.ToString)                    ' 8 (String) 
                MainFrm.rec_txTargetQual.Text = Trim(rs.Fields("PCQual").Value.ToString)                    ' 4 (String) 
                MainFrm.rec_txCondLoad.Text = Trim(rs.Fields("TargetLoadPct").Value.ToString)            ' 59
                MainFrm.adv_txTotalBTU.Text = Trim(rs.Fields("TargetCapacity").Value.ToString)                ' 16
                MainFrm.adv_txLDB.Text = Trim(rs.Fields("TargetLDB").Value.ToString)              ' 43

        End Select

    End Sub

#End Region

#Region " CommonTubeSize "

    ''' <summary>
    ''' Reduces 2/8, 4/8 and 6/8 to lowest terms and returns any other text unchanged, so AddOption
    ''' stores "4/8" and "1/2" as a single entry "1/2".
    ''' </summary>
    Public Function AdvCommonTubeSize(ByVal sTubeSize As String) As String
        Select Case sTubeSize
            Case "2/8"
                Return "1/4"
            Case "4/8"
                Return "1/2"
            Case "6/8"
                Return "3/4"
            Case Else
                Return sTubeSize
        End Select
    End Function

#End Region

#Region " Tube Diameter String "

    ''' <summary>
    ''' Turns 1 to 7 eighths into the text AdvTubeDiameterInEighths accepts, such as 3 into "3/8"
    ''' and 4 into "1/2". Any other number gives an empty text.
    ''' </summary>
    Public Function AdvTubeDiameterString(ByVal inEighths As Int32) As String
        Dim sTubeSize As String

        sTubeSize = ""

        Select Case inEighths
            Case 1, 3, 5, 7  ' 1/8, 3/8, 5/8, 7/8
                sTubeSize = String.Format("{0}/8", inEighths)
            Case 2 ' 1/4
                sTubeSize = "1/4"
            Case 4 ' 1/2
                sTubeSize = "1/2"
            Case 6 ' 3/4
                sTubeSize = "3/4"
        End Select

        Return sTubeSize

    End Function

#End Region

#Region " AdvExecutionModeFromString "
    ''' <summary>
    ''' Ignores case. Any word other than the three, including an empty text, gives an empty code,
    ''' which callers treat as an unknown mode.
    ''' </summary>
    Public Function AdvExecutionModeFromString(ByVal sExecutionString As String) As String
        Dim sExecutionMode As String

        sExecutionMode = ""
        Select Case sExecutionString.ToUpper
            Case "RATING"
                sExecutionMode = Coil_CXAdvanced.MODE_RATE
            Case "SELECTION"
                sExecutionMode = Coil_CXAdvanced.MODE_SELECTION
            Case "RECLAIM"
                sExecutionMode = Coil_CXAdvanced.MODE_RECLAIM
        End Select

        Return sExecutionMode
    End Function

#End Region

#Region " Tube Diameter In Eighths "
    ''' <summary>
    ''' Matches the text exactly, without trimming, so callers trim first. Anything unlisted,
    ''' including an empty text, gives 3.
    ''' </summary>
    Public Function AdvTubeDiameterInEighths(ByVal sTubeSize As String) As Int32
        Select Case sTubeSize
            Case "1/8" : Return 1
            Case "2/8", "1/4" : Return 2
            Case "3/8" : Return 3
            Case "4/8", "1/2" : Return 4
            Case "5/8" : Return 5
            Case "6/8", "3/4" : Return 6
            Case "7/8" : Return 7
        End Select

        Return 3
    End Function
#End Region

#Region " AdvTubeSpacing for typical U's "
    ''' <summary>
    ''' Spacing used by CalculateSerpentine: 1 for 1/4 and 3/8, 1.25 for 1/2, and 1.5 for everything
    ''' else, which includes 1/8, 5/8, 3/4 and unknown text.
    ''' </summary>
    Public Function AdvTubeSpacing(ByVal sTubeSize As String) As Double
        Dim dOut As Double

        dOut = 0
        Select Case sTubeSize
            Case "1/4", "2/8", "3/8" : dOut = 1
            Case "1/2", "4/8" : dOut = 1.25
            Case Else : dOut = 1.5
        End Select

        Return dOut
    End Function

    ''' <summary>
    ''' The same table keyed by eighths, giving the same result for each size: 2 and 3 give 1, 4
    ''' gives 1.25, and any other value gives 1.5.
    ''' </summary>
    Public Function AdvTubeSpacing(ByVal iTubeEighths As Int32) As Double
        Dim dOut As Double

        dOut = 0
        Select Case iTubeEighths
            Case 2, 3 : dOut = 1
            Case 4 : dOut = 1.25
            Case Else : dOut = 1.5
        End Select

        Return dOut
    End Function
#End Region

    ''' <summary>
    ''' With deci omitted, the decimals follow the size of the value: 3 by default, 2 above 10, 1
    ''' above 100, and 0 above 1000, with the bounds exclusive so exactly 10 keeps 3. For example,
    ''' RFormat(123.456, 8) builds {0:########.0} and gives "123.5".
    ''' </summary>
    Public Function RFormat(ByRef theValue As Object,
                            Optional ByRef theWidth As Int16 = 1,
                            Optional ByRef deci As Int16 = -1) As String

        Dim sngVal As Single, sFmt As String, sOut As String

        ' Used in report to format a value
        If deci < 0 Then
            sngVal = CSng(Val(theValue))
            deci = 3
            ' deci is ByRef, so an automatic choice is written back to a variable the caller
            ' passed; the calls in this module pass constants or omit it.
            If Math.Abs(sngVal) > 10 Then deci = 2
            If Math.Abs(sngVal) > 100 Then deci = 1
            If Math.Abs(sngVal) > 1000 Then deci = 0
        End If

        If deci > 0 Then
            ' The # placeholders do not pad, so the width only chooses between the patterned and
            ' plain output. With no mandatory integer digit, 0.5 gives ".500".
            sFmt = "{0:" & New String("#", theWidth) & "." & New String("#", deci - 1) & "0}"
        Else
            sFmt = "{0:" & New String("#", theWidth) & "}"
        End If

        If theWidth > 1 Then
            sOut = String.Format(sFmt, Val(theValue))
        Else
            ' A width of 1 skips the pattern and prints Val's full result.
            sOut = String.Format("{0}", Val(theValue))
        End If

        ' A zero with no decimals formats as empty, and this turns it into "0".
        If Trim(sOut) = "" Then sOut = CStr(0)

        Return sOut
    End Function

    ''' <summary>
    ''' Returns the three mode words in title case whatever their input case. Anything else comes
    ''' back unchanged, so a code such as "R" stays "R".
    ''' </summary>
    Public Function AdvTabTitle(ByVal sMode As String) As String
        Select Case sMode.ToLower
            Case "rating"
                Return "Rating"
            Case "selection"
                Return "Selection"
            Case "reclaim"
                Return "Reclaim"
            Case Else
                Return sMode
        End Select
    End Function

    ''' <summary>
    ''' Returns rows divided by tubes per circuit, where the rows cancel, leaving circuits times
    ''' spacing over fin height. For example, 12 × 1 / 60 = 0.2.
    ''' </summary>
    Public Function CalculateSerpentine(FinH As Double, TubeSpacing As Double, NumRows As Integer, NumCircuits As Integer) As Double
        Dim NumTubes As Double
        Dim TubesPerCircuit As Double

        NumTubes = FinH / TubeSpacing
        TubesPerCircuit = NumTubes * NumRows / NumCircuits
        Return NumRows / TubesPerCircuit
    End Function

#Region " Coil Construction Class "

    ''' <summary>
    ''' Holds duplicate-free lists in first-seen order, filled from option strings plus two parallel
    ''' refrigerant lists; the read-only properties return them as arrays.
    ''' </summary>
    Public Class CoilConstruction
        Private TubeODList As New List(Of String)
        Private TubeMaterialList As New List(Of String)
        Private TubeThicknessList As New List(Of String)
        Private FinMaterialList As New List(Of String)
        Private FinThicknessList As New List(Of String)

        Private RefrigerantList As New List(Of String)
        Private iRefrigerantList As New List(Of Int32)

        Public Sub New()
        End Sub

        Public Sub Clear()
            TubeODList.Clear()
            TubeMaterialList.Clear()
            TubeThicknessList.Clear()
            FinMaterialList.Clear()
            FinThicknessList.Clear()

            RefrigerantList.Clear()
            iRefrigerantList.Clear()
        End Sub

        ''' <summary>
        ''' Clears the five construction lists and passes each item, converted with CStr, through
        ''' AddOption. The refrigerant lists are left as they are.
        ''' </summary>
        Public Sub LoadOptionsFromArray(ByVal optionArray() As Object)
            TubeODList.Clear()
            TubeMaterialList.Clear()
            TubeThicknessList.Clear()
            FinMaterialList.Clear()
            FinThicknessList.Clear()

            Dim sOption As String
            For Each obj In optionArray
                sOption = CStr(obj)
                coilOptions.AddOption(sOption)
            Next
        End Sub

        Public Sub AddOption(ByVal sOption As String)
            Dim sParts() As String
            ' Replace runs once, so fields must be separated by at most three spaces. A run of
            ' four leaves two, and Split then yields an empty part that shifts every later
            ' position.
            sParts = sOption.Trim.Replace("  ", " ").Split(" ")

            Dim iPos As Integer = 0
            Dim sTubeSize As String = ""
            Dim sOptionType As String = ""

            ' For example, "Tube 3/8 Copper 0.016" adds the size 3/8, Copper as a tube material
            ' and 0.016 as a tube wall. "Fin 4/8 Aluminum 0.006" adds the size 1/2 (after
            ' AdvCommonTubeSize), a fin material and a fin thickness.
            For Each sPart In sParts
                ' The test runs at the start of the second part, after the type has been read, so
                ' a Header option adds nothing, not even its size.
                If sOptionType.Contains("Header") Then Return   ' Skipping this option
                Select Case iPos
                    Case 0  ' Options
                        sOptionType = sPart
                    Case 1  ' Size
                        sTubeSize = AdvCommonTubeSize(sPart)
                        If TubeODList.IndexOf(sTubeSize) < 0 Then TubeODList.Add(sTubeSize)
                    Case 2  ' Material (i.e. copper)
                        ' "Tube" is tested first, so a type containing both words counts as a tube
                        ' option. A type with neither word only adds its size.
                        If sOptionType.Contains("Tube") Then
                            If TubeMaterialList.IndexOf(sPart) < 0 Then TubeMaterialList.Add(sPart)
                        ElseIf sOptionType.Contains("Fin") Then
                            If FinMaterialList.IndexOf(sPart) < 0 Then FinMaterialList.Add(sPart)
                        End If
                    Case 3  ' Wall thickness or fin thickness
                        If sOptionType.Contains("Tube") Then
                            If TubeThicknessList.IndexOf(sPart) < 0 Then TubeThicknessList.Add(sPart)
                        ElseIf sOptionType.Contains("Fin") Then
                            If FinThicknessList.IndexOf(sPart) < 0 Then FinThicknessList.Add(sPart)
                        End If
                    ' The fifth part and any after it are ignored.
                    Case 4  ' Material

                End Select
                iPos += 1
            Next
        End Sub

        ''' <summary>
        ''' Names lose ".FLD", ".MIX" and ".fld" wherever they appear, so "R134A.FLD" becomes
        ''' "R134A". The codes are converted with CInt and kept by position; the two arrays are not
        ''' checked for equal length.
        ''' </summary>
        Public Sub LoadRefrigerants(ByVal refArray() As Object, ByVal irefArray() As Object)
            RefrigerantList.Clear()
            iRefrigerantList.Clear()

            Dim sRef As String
            For Each obj In refArray
                sRef = CStr(obj)
                ' Trim the fld and mix ending
                RefrigerantList.Add(sRef.Replace(".FLD", "").Replace(".MIX", "").Replace(".fld", ""))
            Next

            Dim iRef As Int32
            For Each obj In irefArray
                iRef = CInt(obj)
                iRefrigerantList.Add(iRef)
            Next
        End Sub


        ''' <summary>
        ''' ToArray returns a new copy, so changing the returned array does not change the class's
        ''' lists.
        ''' </summary>
        Public ReadOnly Property TubeDiameters As String()
            Get
                Return TubeODList.ToArray
            End Get
        End Property

        Public ReadOnly Property TubeMaterials As String()
            Get
                Return TubeMaterialList.ToArray
            End Get
        End Property

        Public ReadOnly Property TubeWalls As String()
            Get
                Return TubeThicknessList.ToArray
            End Get
        End Property

        Public ReadOnly Property FinMaterials As String()
            Get
                Return FinMaterialList.ToArray
            End Get
        End Property

        Public ReadOnly Property FinThicknesses As String()
            Get
                Return FinThicknessList.ToArray
            End Get
        End Property

        Public ReadOnly Property Refrigerants As String()
            Get
                Return RefrigerantList.ToArray
            End Get
        End Property

        Public ReadOnly Property RefrigerantValues As Int32()
            Get
                Return iRefrigerantList.ToArray
            End Get
        End Property

        ''' <summary>
        ''' Returns the name at the first position holding the code, or an empty text when the code
        ''' is not listed.
        ''' </summary>
        Public Function RefrigerantString(ByVal iRef As Int32) As String
            Dim sRef As String, iPos As Int32

            sRef = ""
            iPos = iRefrigerantList.IndexOf(iRef)
            If iPos >= 0 Then sRef = RefrigerantList(iPos)
            Return sRef
        End Function

    End Class
#End Region


End Module
