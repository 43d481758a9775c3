''' <summary>
''' The CX Coil (advanced) through BravaTo's condenser, on the coil the database ships: 60 x 89 in.,
''' 2 rows of 3/8 in. tubes, 12 FPI, R-22 condensing at 120 F from 160 F gas in 10,000 scfm of
''' 95 F air.
''' </summary>
Public Class CondenserAdvJobs

    ''' <summary>
    ''' Output tabs appear in TabControl1 only while their results stand, so the tests read this
    ''' array to see which result a run left behind.
    ''' </summary>
    Private Shared Function Pages() As TabPage()
        Return Main.TabControl1.TabPages.Cast(Of TabPage).ToArray
    End Function

    <Fact>
    Public Sub RatingShowsTheCoilsPerformance()
        StartFresh()
        Run(Sub()
                ' Entry 6 of the coil type list is the advanced coil these tests drive.
                Main.cboCoilType.SelectedIndex = 6
                ' 120 tubes, same-end: circuits of an even number of tubes each.
                Assert.Contains("10", Main.adv_cbNumCircuits.Items.Cast(Of String))
                ' Assert.Contains checks "8" by whole entry, so an entry "18" would not satisfy
                ' it.
                Assert.DoesNotContain("8", Main.adv_cbNumCircuits.Items.Cast(Of String))
                Main.adv_cbNumCircuits.Text = "10"
                Main.btnAdvRun.PerformClick()

                Assert.Contains(Main.TabRating, Pages)
                Assert.True(Main.mnuPrint.Enabled)
                ' Val alone stops at a thousands comma (Val("150,000") is 150), so the text goes
                ' through ConvertString first.
                Dim q As Double = Val(ConvertString(Main.adv_txTotalBTU.Text))
                Assert.InRange(q, 100000, 200000)
                ' With precision 0 both values are rounded to whole Btu/h before they are
                ' compared, so the two fields must agree to the unit.
                Assert.Equal(q, Val(Main.adv_txQcoil.Text), 0)
                ' The air carries the heat away: 1.0935 Btu/h per scfm and degree.
                Assert.InRange((Val(Main.adv_txLDB.Text) - 95) * 1.0935 * 10000 / q, 0.99, 1.01)
                Assert.Equal("10", Main.adv_txNumCircuits.Text)
                Assert.InRange(Val(Main.adv_txLeavingLWTGPM.Text), 100, 120)
                Assert.NotEqual("", Main.adv_txOutConnHG.Text)

                ' Saved with the coil, the results go to the report.
                SaveData(rsTemp, Main)
                ' SaveData has just written the coil, so seeking the record back lets
                ' AssignToStructure load ACD from what was stored rather than from the form.
                rsTemp.Seek("=", 7)
                AssignToStructure(False)
                ' ACD holds Single values, so the form's numbers are narrowed with CSng as well
                ' before the three are compared.
                Assert.Equal({CSng(q), CSng(Val(Main.adv_txFaceVel.Text)), CSng(Val(Main.adv_txAPD.Text))}, {ACD.TTH, ACD.FaceVel, ACD.APD})
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub SelectionChoosesACoilForTheCapacity()
        StartFresh()
        Run(Sub()
                Main.cboCoilType.SelectedIndex = 6
                ' Setting the mode's text switches the run from rating a given coil to choosing
                ' one for the load typed below.
                Main.adv_cbMode.Text = "SELECTION"
                Main.adv_txTotalBTU.Text = "150,000"
                Main.btnAdvRun.PerformClick()

                Assert.Contains(Main.TabSelection, Pages)
                Assert.DoesNotContain(Main.TabRating, Pages)
                ' The chosen coil must reject at least the 150,000 asked for, and no more than
                ' 200,000.
                Assert.InRange(Val(ConvertString(Main.sel_txHeatRejection.Text)), 150000, 200000)
                Assert.InRange(Val(Main.sel_txRows.Text), 1, 6)
                Assert.True(Main.sel_lvHGConnections.Items.Count > 0)
                ' Beside it, the largest coil that falls short.
                Assert.InRange(Val(ConvertString(Main.sel_txHeatRejection2.Text)), 1, 150000)
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub ReclaimTakesItsShareOfTheSystemHeat()
        StartFresh()
        Run(Sub()
                Main.cboCoilType.SelectedIndex = 6
                Main.adv_cbMode.Text = "RECLAIM"
                Main.adv_txTotalBTU.Text = "60,000"
                Main.rec_txTHR.Text = "200,000"
                Main.btnAdvRun.PerformClick()

                Assert.Contains(Main.TabReclaim, Pages)
                Assert.InRange(Val(ConvertString(Main.rec_txHeatRejection.Text)), 60000, 70000)
                ' With precision 1 the value must round to 30.0, which is 60,000 of the 200,000
                ' system heat rejection.
                Assert.Equal(30, Val(Main.rec_txTargetCondLoad.Text), 1)
                ' The target THR is compared as text, so it must keep the thousands comma it was
                ' typed with.
                Assert.Equal("200,000", Main.rec_txTargetTHR.Text)
                ' Part of the gas leaves uncondensed.
                Assert.InRange(Val(Main.rec_txTargetQual.Text), 0.01, 0.99)
                Main.Close()
            End Sub)
    End Sub

    ''' <summary>
    ''' Tube wall and fin thickness pass through Val, so "0.0160" and "0.016" compare the same.
    ''' Comma fields pass through ConvertString, and check and option states become "True" or
    ''' "False", so a restored form can be compared string by string.
    ''' </summary>
    Private Shared Function Inputs() As String()
        Return {Main.adv_cbMode.Text, Main.adv_cbTubeDia.Text, CStr(Val(Main.adv_cbTubeWall.Text)), CStr(Main.adv_chkRifled.Checked),
                CStr(Val(Main.adv_cbFinThickness.Text)), Main.adv_cbFinType.Text, Main.adv_txFinH.Text, Main.adv_txFinL.Text,
                Main.adv_cbFluid.Text, Main.adv_txCondTemp.Text, Main.adv_txVaporTemp.Text, Main.adv_txEDB.Text,
                Main.adv_txElevation.Text, CStr(Main.adv_optACFM.Checked), ConvertString(Main.adv_txInputCFM.Text),
                ConvertString(Main.adv_txTotalBTU.Text), Main.adv_txHotGasHeaderLen.Text, CStr(Main.adv_cbFlowType.SelectedIndex),
                CStr(Main.adv_chkSameEnd.Checked), Main.adv_cbConnType.Text}
    End Function

    <Fact>
    Public Sub ACoilKeepsItsInputsWhenOpenedAgain()
        StartFresh()
        Run(Sub()
                Main.cboCoilType.SelectedIndex = 6
                Main.adv_cbNumCircuits.Text = "10"
                Main.btnAdvRun.PerformClick()
                ' Leaving the type saves the coil in TempCoils; choosing it again opens it.
                Main.cboCoilType.SelectedIndex = 0
                Main.cboCoilType.SelectedIndex = 6
                ' The mode typed before leaving comes back, and here it is still the default.
                Assert.Equal("RATING", Main.adv_cbMode.Text)
                Assert.Equal("10", Main.adv_cbNumCircuits.Text)

                Main.adv_cbMode.Text = "SELECTION"
                Main.adv_cbTubeDia.Text = "1/2" : Main.adv_cbTubeWall.Text = "0.0160" : Main.adv_chkRifled.Checked = True
                Main.adv_cbFinThickness.Text = "0.0077" : Main.adv_cbFinType.Text = "J"
                Main.adv_txFinH.Text = "30" : Main.adv_txFinL.Text = "72"
                Main.adv_cbFluid.Text = "R410A" : Main.adv_txCondTemp.Text = "115" : Main.adv_txVaporTemp.Text = "175"
                Main.adv_txEDB.Text = "90" : Main.adv_txElevation.Text = "1000"
                Main.adv_optACFM.Checked = True : Main.adv_txInputCFM.Text = "12,000"
                Main.adv_txTotalBTU.Text = "150,000"
                Main.adv_txHotGasHeaderLen.Text = "30"
                Main.adv_cbFlowType.SelectedIndex = 1 : Main.adv_chkSameEnd.Checked = False
                ' An emptied connection type must also come back empty rather than revert to a
                ' list entry.
                Main.adv_cbConnType.Text = ""
                ' The inputs are read before leaving the coil type, so the comparison below
                ' measures what the reopen restores.
                Dim typed As String() = Inputs()
                Main.cboCoilType.SelectedIndex = 0
                Main.cboCoilType.SelectedIndex = 6
                Assert.Equal(typed, Inputs())
                Main.Close()
            End Sub)
    End Sub

    ''' <summary>
    ''' An input the condenser refuses: its message shows under the inputs, with no output tab and
    ''' nothing to print.
    ''' </summary>
    <Theory>
    <InlineData("RATING", "adv_cbFluid", "R-999", "18122 - ")>
    <InlineData("RATING", "adv_txVaporTemp", "110", "18206 - ")>
    <InlineData("SELECTION", "adv_txLDB", "110", "18204 - Error - Both Target")>
    Public Sub RefusedInputsShowTheCondensersMessages(ByVal mode As String, ByVal control As String, ByVal value As String, ByVal message As String)
        StartFresh()
        Run(Sub()
                Main.cboCoilType.SelectedIndex = 6
                Main.adv_cbMode.Text = mode
                Main.adv_cbNumCircuits.Text = "10"
                Main.adv_txTotalBTU.Text = "150,000"
                ' The inline data names the control to receive the refused value; every other
                ' input keeps the coil's defaults.
                Field(control).Text = value
                Main.btnAdvRun.PerformClick()

                Assert.Contains(message, Main.txtNotes.Text)
                ' No output tab of any mode may remain, whichever mode was tried.
                Assert.Empty(Pages.Where(Function(p) p Is Main.TabRating OrElse p Is Main.TabSelection OrElse p Is Main.TabReclaim))
                Assert.False(Main.mnuPrint.Enabled)
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub WithoutProgramLimitsTheCoilRatesPastTheInputChecks()
        StartFresh()
        Run(Sub()
                Main.cboCoilType.SelectedIndex = 6
                Main.adv_cbNumCircuits.Text = "10"
                Main.adv_cbFpi.Text = "20"
                ' bolProgramLimits is shared by every test, so the Finally turns it back on even
                ' if the click throws.
                bolProgramLimits = False
                Try
                    Main.btnAdvRun.PerformClick()
                Finally
                    bolProgramLimits = True
                End Try
                Assert.Contains(Main.TabRating, Pages)
                ' With the limits off, 20 FPI is rated outright, and the capacity lands between
                ' 100,000 and 300,000.
                Assert.InRange(Val(ConvertString(Main.adv_txTotalBTU.Text)), 100000, 300000)

                ' With the limits on again the same coil is refused.
                Main.btnAdvRun.PerformClick()
                ' 18124 is the refusal that the same coil earns with the limits in force.
                Assert.Contains("18124 - ", Main.txtNotes.Text)
                Assert.DoesNotContain(Main.TabRating, Pages)
                Main.Close()
            End Sub)
    End Sub

    ''' <summary>
    ''' The Test menu's folder supplies BravaTo's condenser and its data, in place of the
    ''' program's own folder.
    ''' </summary>
    <Fact>
    Public Sub TheTestMenusFolderSuppliesTheCondenser()
        StartFresh()
        ' A GUID in "N" format keeps each run's folder distinct, so no library left by an earlier
        ' run is found there.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "nortatec-bravato-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        ' The list's first entry opens the folder dialog; the folder chosen there is entry 2.
        Answer(Sub() Main.ToolStripComboBoxPRINOVIODataFiles.SelectedIndex = 0,
               Sub(box As Form)
                   ' The form shown is the folder dialog's window; its private owner field leads
                   ' back to the FolderBrowserDialog, whose private OK button then accepts the
                   ' path set on it.
                   Dim dialog As FolderBrowserDialog = box.GetType.GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
                   dialog.SelectedPath = folder
                   CType(GetType(FolderBrowserDialog).GetField("okButton", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog), Button).PerformClick()
               End Sub)
        ' Both the list's position and the stored setting must now point at the chosen folder.
        Run(Sub() Assert.Equal({"2", folder}, {CStr(Main.ToolStripComboBoxPRINOVIODataFiles.SelectedIndex), Main.xmlSettings.Retrieve("CustomPRINOVIODataFolder")}))
        ' No library there: a message, and the coil waits for one.
        Answer(Sub() Main.cboCoilType.SelectedIndex = 6, Reply(PRINOVIODesc, DialogResult.OK))

        ' The library without its data files offers no tubes and rates nothing.
        For Each library As String In {"BravaTo.dll", "MelneNia.dll"}
            ' The libraries are copied from the test run's own folder, but without their data
            ' files.
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, library), Path.Combine(folder, library))
        Next
        Run(Sub()
                Main.cboCoilType.SelectedIndex = 0
                ' Leaving the coil type and choosing it again makes the form load the library from
                ' the folder now set.
                Main.cboCoilType.SelectedIndex = 6
                ' With no data files, the tube list stays empty.
                Assert.Empty(Main.adv_cbTubeDia.Items)
                Main.adv_cbNumCircuits.Text = "10"
                Main.btnAdvRun.PerformClick()
                ' The run stops at the missing fin surface data and reports error 18120.
                Assert.Contains("18120 - Cannot find Fin Surface", Main.txtNotes.Text)
                Assert.DoesNotContain(Main.TabRating, Pages)

                ' The program's own folder again.
                Main.ToolStripComboBoxPRINOVIODataFiles.SelectedIndex = 1
                ' The coil type is chosen again so the lists are read from the program's folder,
                ' which offers 3/8 in. tubes once more.
                Main.cboCoilType.SelectedIndex = 0
                Main.cboCoilType.SelectedIndex = 6
                Assert.Contains("3/8", Main.adv_cbTubeDia.Items.Cast(Of String))
                Main.btnAdvRun.PerformClick()
                ' The rating tab returns, so the coil rates again with the program's own data.
                Assert.Contains(Main.TabRating, Pages)
                Main.Close()
            End Sub)
    End Sub

End Class
