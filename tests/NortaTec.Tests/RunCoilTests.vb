''' <summary>
''' What a user does on the coil form: RUN, a field typed and left, a key pressed. The message
''' boxes each raises are named by caption and answered OK (ModalAnswers).
''' </summary>
Friend Module CoilForm
    Sub PressRun(ParamArray captions As String())
        Answer(Sub() Main.btnRunCoil.PerformClick(), Replies(captions))
    End Sub

    Function Replies(captions As String()) As Action(Of Form)()
        Return captions.Select(Function(caption) Reply(caption, DialogResult.OK)).ToArray()
    End Function

    ''' <summary>The user moves into a field, types and moves on to the next one (and on to where
    ''' a check sends the focus back from the message loop).</summary>
    Sub Typing(box As String, text As String, nextBox As String, ParamArray captions As String())
        Answer(Sub()
                   Main.ActiveControl = Field(box)
                   Field(box).Text = text
                   Main.ActiveControl = Field(nextBox)
                   Application.DoEvents()
               End Sub, Replies(captions))
    End Sub

    ''' <summary>A control of the form by name (on the form thread).</summary>
    Function Field(name As String) As Control
        Return Main.Controls.Find(name, True)(0)
    End Function

    ''' <summary>A key pressed in a field (on the form thread); True when the field takes it.</summary>
    Function Takes(box As Control, key As Char) As Boolean
        Main.ActiveControl = box
        Dim e As New KeyPressEventArgs(key)
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {e})
        Return Not e.Handled
    End Function

    Function Number(box As Control) As Single
        Return Val(ConvertString(box.Text))
    End Function
End Module

''' <summary>
''' Each coil type rated as the form holds it, then selected for a duty: RUN shows the results,
''' the good circuits and the save and print buttons again.
''' </summary>
Public Class RunCoilJobs

    ''' <summary>The rating on the form: model, good circuits with the run's one selected, save and print.</summary>
    Private Shared Sub AssertRated(modelStart As String)
        Assert.StartsWith(modelStart, Main.txModel.Text)
        Assert.Equal("RATING", Main.cbMode.Text)
        Assert.True(Number(Main.txTotalBTU) > 0)
        Assert.True(Main.tsbSave.Enabled AndAlso Main.tsbPrint.Enabled)
        If strCoilType <> "ST" Then
            Assert.True(Main.dgvCircuitGrid.Visible)
            Assert.Equal(intGoodCircuits, Main.dgvCircuitGrid.Rows.Count)
            Assert.Equal(ACD.SER, CSng(Main.dgvCircuitGrid.SelectedRows(0).Cells(0).Value))
        End If
    End Sub

    ''' <summary>Selection mode with the duty typed into the result boxes.</summary>
    Private Shared Sub Duty(ParamArray boxAndValue As String())
        Run(Sub()
                Main.cbMode.SelectedIndex = 1
                Assert.False(Main.tsbSave.Enabled)
                For k As Integer = 0 To boxAndValue.Length - 1 Step 2
                    Field(boxAndValue(k)).Text = boxAndValue(k + 1)
                Next k
            End Sub)
    End Sub

    ''' <summary>A selection ends as the rating of the coil it chose.</summary>
    Private Shared Sub AssertSelected(check As Func(Of Boolean))
        Run(Sub()
                Assert.Equal("RATING", Main.cbMode.Text)
                Assert.True(intGoodCircuits > 0)
                Assert.True(check())
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub ChilledWaterCoil()
        StartFresh()
        PressRun()
        Run(Sub()
                AssertRated("5WC - ")
                Assert.InRange(Number(Main.txSensBTU), 1, Number(Main.txTotalBTU))
                Assert.True(Number(Main.txLDB) < Number(Main.txEDB) AndAlso Number(Main.txLWB) < Number(Main.txEWB))
                ' LWT was given, so the leaving box holds the flow.
                Assert.Equal("GPM", Main.lbLeavingLWTGPM.Text)
                Assert.True(Number(Main.txLeavingLWTGPM) > 0)
            End Sub)
        Duty("txTotalBTU", "100000", "txLDB", "58", "txLWB", "56", "txFluidPD", "23")
        PressRun()
        AssertSelected(Function() Number(Main.txTotalBTU) >= 100000 AndAlso Number(Main.txLDB) <= 58)
    End Sub

    <Fact>
    Public Sub HotWaterCoil()
        StartFresh()
        Run(Sub() Main.cboCoilType.SelectedIndex = 1)
        PressRun()
        Run(Sub()
                AssertRated("5WC - ")
                Assert.Equal(Number(Main.txTotalBTU), Number(Main.txSensBTU))
                Assert.True(Number(Main.txLDB) > Number(Main.txEDB))
            End Sub)
        Duty("txLDB", "90", "txFluidPD", "15")
        PressRun()
        AssertSelected(Function() Number(Main.txLDB) >= 90)
    End Sub

    <Fact>
    Public Sub DXCoil()
        StartFresh()
        Run(Sub() Main.cboCoilType.SelectedIndex = 2)
        PressRun("OUTSIDE SCOPE OF AHRI")
        Run(Sub()
                AssertRated("5DX - ")
                Assert.True(Number(Main.txLDB) < Number(Main.txEDB))
                ' Circuits and tons per circuit sit in the fluid boxes.
                Assert.Equal(ACD.Cir, Number(Main.txFluidVel))
                Assert.Equal(ACD.TTH / 12000 / ACD.QT / ACD.Cir, Number(Main.txLeavingLWTGPM), 2)
                Assert.Equal("tons", Main.lbLeavingLWTGPMUnits.Text)
            End Sub)
        Duty("txTotalBTU", "100000", "txLDB", "58", "txLWB", "56")
        PressRun("OUTSIDE SCOPE OF AHRI")
        AssertSelected(Function() Number(Main.txTotalBTU) >= 100000)
    End Sub

    <Fact>
    Public Sub EachListedRefrigerantRates()
        StartFresh()
        For Each coil As Integer In {2, 5}
            Dim fluids As List(Of String) = Nothing
            Run(Sub()
                    Main.cboCoilType.SelectedIndex = coil
                    fluids = Main.cbFluid.Items.Cast(Of String).ToList()
                End Sub)
            For Each fluid As String In fluids
                Run(Sub() Main.cbFluid.Text = fluid)
                PressRun(If(coil = 2, {"OUTSIDE SCOPE OF AHRI"}, {}))
                Run(Sub() Assert.True(Number(Main.txTotalBTU) > 0, fluid))
            Next
        Next
        Run(Sub() Main.Close())
    End Sub

    <Fact>
    Public Sub AHotWaterSelectionHidesTheTotalForItselfOnly()
        StartFresh()
        Run(Sub() Main.cboCoilType.SelectedIndex = 1)
        Duty("txLDB", "90", "txFluidPD", "15")
        Run(Sub() Assert.False(Main.txTotalBTU.Visible))
        PressRun()
        Run(Sub() Main.cboCoilType.SelectedIndex = 0)
        PressRun()
        Run(Sub()
                Assert.True(Main.txTotalBTU.Visible AndAlso Number(Main.txTotalBTU) > 0)
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub SteamCoil()
        StartFresh()
        Run(Sub() Main.cboCoilType.SelectedIndex = 3)
        PressRun()
        Run(Sub()
                AssertRated("5SS - ")
                Assert.True(Number(Main.txLDB) > Number(Main.txEDB))
                ' Steam at 5 psig condenses near 227 F.
                Assert.InRange(Number(Main.txFluidVel), 225, 230)
            End Sub)

        ' Above 50 psig a standard steam coil of up to 2 rows is single pass, connected at the
        ' opposite end, with the 0.049 wall.
        Run(Sub() Main.txEWT.Text = "60")
        PressRun("Steam Pressure Notice", "WARNING")
        Run(Sub()
                Assert.Equal({"Opposite End", "0.049"}, {Main.cbHand.Text, Main.cbTubeWall.Text})
                Assert.StartsWith("5SS - 1 - ", Main.txModel.Text)
            End Sub)

        Duty("txLDB", "90")
        PressRun()
        AssertSelected(Function() Number(Main.txLDB) >= 90)
    End Sub

    <Fact>
    Public Sub BoosterCoil()
        StartFresh()
        Run(Sub() Main.cboCoilType.SelectedIndex = 4)
        PressRun("OUTSIDE SCOPE OF AHRI")
        Run(Sub()
                AssertRated("Z - ")
                Assert.True(Number(Main.txLDB) > Number(Main.txEDB))
            End Sub)
        Duty("txLDB", "75", "txFluidPD", "5")
        PressRun("OUTSIDE SCOPE OF AHRI")
        AssertSelected(Function() Number(Main.txLDB) >= 75)
    End Sub

    <Fact>
    Public Sub CondenserCoil()
        StartFresh()
        Run(Sub() Main.cboCoilType.SelectedIndex = 5)
        PressRun()
        Run(Sub()
                AssertRated("5CX - ")
                ' All the heat goes to the air as sensible heat: 1.08 x scfm x its rise.
                Assert.Equal(Main.txTotalBTU.Text, Main.txSensBTU.Text)
                Assert.InRange(Number(Main.txTotalBTU) / (1.08 * Number(Main.txInputCFM) * (Number(Main.txLDB) - Number(Main.txEDB))), 0.98, 1.02)
                ' The bubble point sits below the condensing temperature.
                Assert.InRange(Number(Main.txLeavingLWTGPM), 100, Number(Main.txSuctTemp))
            End Sub)
        Duty("txTotalBTU", "100000")
        PressRun()
        AssertSelected(Function() Number(Main.txTotalBTU) >= 100000)
    End Sub

    <Fact>
    Public Sub PickingACircuitRowRunsWithItAndOffersItsConnections()
        StartFresh()
        PressRun()
        Dim grid As DataGridView = Nothing
        Dim other As Integer, ratio As Single
        Run(Sub()
                grid = Main.dgvCircuitGrid
                other = If(grid.SelectedRows(0).Index = 0, 1, 0)
                ratio = CSng(grid.Rows(other).Cells(0).Value)
            End Sub)
        ' Mono's grid raises two selection changes for the click; each runs the coil.
        Answer(Sub() grid.CurrentCell = grid.Rows(other).Cells(0), Reply("OUTSIDE SCOPE OF AHRI", DialogResult.OK), Reply("OUTSIDE SCOPE OF AHRI", DialogResult.OK))
        Dim choice As String = Nothing
        Run(Sub()
                Assert.Equal(ratio, ACD.SER)
                Assert.Equal(other, grid.SelectedRows(0).Index)
                Assert.StartsWith("5WC - " & CStr(ACD.Row / ratio) & " - ", Main.txModel.Text)

                ' The connections this circuit's flow allows; a chosen one is run with.
                Dim choices = Main.cbConnections.Items.Cast(Of String).ToList()
                Assert.Equal("Automatic Size Calculation", choices(0))
                choice = choices.Last()
                Assert.StartsWith("(3) ", choice)
                Main.cbConnections.SelectedItem = choice
                GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main.cbConnections, {EventArgs.Empty})
            End Sub)
        PressRun("OUTSIDE SCOPE OF AHRI")
        Run(Sub()
                Assert.Equal(choice, Trim(Main.txSConn.Text))
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub TheDXCircuitFormChangesTheSplit()
        StartFresh()
        Run(Sub()
                Main.cboCoilType.SelectedIndex = 2
                Main.txFinH.Text = "48"
                Main.txFinL.Text = "96"
                Main.txInputCFM.Text = "16,000"
            End Sub)
        PressRun("OUTSIDE SCOPE OF AHRI")
        Run(Sub() Main.cbCircuting.Text = "Face Split (1 to 4)")
        Answer(Sub() Main.DXCircuiting.PerformClick(),
               Reply("OUTSIDE SCOPE OF AHRI", DialogResult.OK),
               Sub(form As Form)
                   Dim rows As DataGridViewRowCollection = CType(form, DXCircuitfrm).dgvCircuits.Rows
                   rows(0).Cells(1).Value = 75 : rows(1).Cells(1).Value = 25 : rows(2).Cells(1).Value = 0 : rows(3).Cells(1).Value = 0
                   rows(0).Cells(5).Value = True
                   rows(1).Cells(6).Value = True
                   CType(form, DXCircuitfrm).btnOK.PerformClick()
               End Sub,
               Reply("OUTSIDE SCOPE OF AHRI", DialogResult.OK))
        Run(Sub()
                ' The run puts 12 of the 16 circuits on the first feed and 4 on the second.
                Assert.Equal("Face Split (1 to 4)", Main.cbCircuting.Text)
                Assert.Equal({16.0F, 12.0F, 4.0F, 0.0F}, {ACD.Cir, sngCircuitTable(1, 1), sngCircuitTable(2, 1), sngCircuitTable(3, 1)})
                Assert.Equal({75.0F, 25.0F}, {ACD.DXCIR(1), ACD.DXCIR(2)})
                rsTemp.Seek("=", 3)
                Assert.Equal({True, False, False, True}, {CBool(rsTemp.Fields("TXV1").Value), CBool(rsTemp.Fields("TXV2").Value), CBool(rsTemp.Fields("HGB1").Value), CBool(rsTemp.Fields("HGB2").Value)})
                Main.Close()
            End Sub)
    End Sub

End Class
