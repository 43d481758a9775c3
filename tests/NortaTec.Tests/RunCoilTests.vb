Imports System.Windows.Forms
Imports NortaTec
Imports NortaTec.Coil_Global

''' <summary>
''' Answers the program's dialogs while a form action runs on the UI thread: each modal form that
''' opens goes to onDialog, a message box is closed; returns the captions seen. Unlike
''' ModalAnswers.Answer it can be called again inside onDialog, for the message boxes a dialog's
''' own button opens (Mono does not tick a timer again while its Tick handler waits).
''' </summary>
Friend Module Dialogs
    Function Answering(action As Action, Optional onDialog As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim busy As Boolean = False
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   If busy Then Exit Sub
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If f.Modal AndAlso f.Visible Then
                                           busy = True
                                           seen.Add(f.Text)
                                           If f.GetType.Name.Contains("MessageBox") Then
                                               f.Close()
                                           ElseIf onDialog IsNot Nothing Then
                                               onDialog(f)
                                           End If
                                           busy = False
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>The user moves into a field and out again to the next one.</summary>
    Function Typing(box As Control, text As String, nextBox As Control) As List(Of String)
        Return Answering(Sub()
                             Main.ActiveControl = box
                             box.Text = text
                             Main.ActiveControl = nextBox
                         End Sub)
    End Function

    ''' <summary>A key pressed in a field; True when the field takes it.</summary>
    Function Takes(box As Control, key As Char) As Boolean
        Main.ActiveControl = box
        Dim e As New KeyPressEventArgs(key)
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {e})
        Return Not e.Handled
    End Function
End Module

''' <summary>
''' Each coil type rated as the form holds it, then selected for a duty: RUN shows the results,
''' the good circuits and the save and print buttons again.
''' </summary>
Public Class RunCoilJobs

    Friend Shared Function PressRun() As List(Of String)
        Return Answering(Sub() Main.btnRunCoil.PerformClick())
    End Function

    Friend Shared Function Number(box As Control) As Single
        Return Val(ConvertString(box.Text))
    End Function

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

    ''' <summary>Selection mode with the duty typed into the result boxes, then RUN.</summary>
    Private Shared Sub Select_(ParamArray duty As Object())
        Main.cbMode.SelectedIndex = 1
        Assert.False(Main.tsbSave.Enabled)
        For k As Integer = 0 To duty.Length - 1 Step 2
            CType(duty(k), Control).Text = CStr(duty(k + 1))
        Next k
        PressRun()
        Assert.Equal("RATING", Main.cbMode.Text)
        Assert.True(intGoodCircuits > 0)
    End Sub

    <Fact>
    Public Sub ChilledWaterCoil()
        StartFresh()
        Run(Sub()
                PressRun()
                AssertRated("5WC - ")
                Assert.InRange(Number(Main.txSensBTU), 1, Number(Main.txTotalBTU))
                Assert.True(Number(Main.txLDB) < Number(Main.txEDB) AndAlso Number(Main.txLWB) < Number(Main.txEWB))
                ' LWT was given, so the leaving box holds the flow.
                Assert.Equal("GPM", Main.lbLeavingLWTGPM.Text)
                Assert.True(Number(Main.txLeavingLWTGPM) > 0)

                Select_(Main.txTotalBTU, "100000", Main.txLDB, "58", Main.txLWB, "56", Main.txFluidPD, "23")
                Assert.True(Number(Main.txTotalBTU) >= 100000 AndAlso Number(Main.txLDB) <= 58)
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub HotWaterCoil()
        StartFresh()
        Run(Sub()
                Main.cboCoilType.SelectedIndex = 1
                PressRun()
                AssertRated("5WC - ")
                Assert.Equal(Number(Main.txTotalBTU), Number(Main.txSensBTU))
                Assert.True(Number(Main.txLDB) > Number(Main.txEDB))

                Select_(Main.txLDB, "90", Main.txFluidPD, "15")
                Assert.True(Number(Main.txLDB) >= 90)
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub DXCoil()
        StartFresh()
        Run(Sub()
                Main.cboCoilType.SelectedIndex = 2
                Assert.Contains("OUTSIDE SCOPE OF AHRI", PressRun())
                AssertRated("5DX - ")
                Assert.True(Number(Main.txLDB) < Number(Main.txEDB))
                ' Circuits and tons per circuit sit in the fluid boxes.
                Assert.Equal(ACD.Cir, Number(Main.txFluidVel))
                Assert.Equal(ACD.TTH / 12000 / ACD.QT / ACD.Cir, Number(Main.txLeavingLWTGPM), 2)

                Select_(Main.txTotalBTU, "100000", Main.txLDB, "58", Main.txLWB, "56")
                Assert.True(Number(Main.txTotalBTU) >= 100000)
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub SteamCoil()
        StartFresh()
        Run(Sub()
                Main.cboCoilType.SelectedIndex = 3
                PressRun()
                AssertRated("5SS - ")
                Assert.True(Number(Main.txLDB) > Number(Main.txEDB))
                ' Steam at 5 psig condenses near 227 F.
                Assert.InRange(Number(Main.txFluidVel), 225, 230)

                Select_(Main.txLDB, "90")
                Assert.True(Number(Main.txLDB) >= 90)

                ' Above 50 psig a standard steam coil of up to 2 rows is single pass, connected at
                ' the opposite end, with the 0.049 wall.
                Main.txEWT.Text = "60"
                Assert.Equal({"Steam Pressure Notice", "WARNING"}, PressRun())
                Assert.Equal({"Opposite End", "0.049"}, {Main.cbHand.Text, Main.cbTubeWall.Text})
                Assert.StartsWith("5SS - 1 - ", Main.txModel.Text)
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub BoosterCoil()
        StartFresh()
        Run(Sub()
                Main.cboCoilType.SelectedIndex = 4
                PressRun()
                AssertRated("Z - ")
                Assert.True(Number(Main.txLDB) > Number(Main.txEDB))

                Select_(Main.txLDB, "75", Main.txFluidPD, "5")
                Assert.True(Number(Main.txLDB) >= 75)
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub CondenserCoil()
        StartFresh()
        Run(Sub()
                Main.cboCoilType.SelectedIndex = 5
                Main.cbTubeDia.Text = "1/2"
                Main.txFinH.Text = "36"
                Main.cbRows.Text = "3"
                Main.txInputCFM.Text = "8,000"
                PressRun()
                AssertRated("4CX - ")
                ' The bubble point sits below the condensing temperature.
                Assert.InRange(Number(Main.txLeavingLWTGPM), 100, Number(Main.txSuctTemp))

                Select_(Main.txTotalBTU, "100000")
                Assert.True(Number(Main.txTotalBTU) >= 100000)
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub PickingACircuitRowRunsWithItAndOffersItsConnections()
        StartFresh()
        Run(Sub()
                PressRun()
                Dim grid As DataGridView = Main.dgvCircuitGrid
                Dim other As Integer = If(grid.SelectedRows(0).Index = 0, 1, 0)
                Dim ratio As Single = CSng(grid.Rows(other).Cells(0).Value)
                Answering(Sub() grid.CurrentCell = grid.Rows(other).Cells(0))
                Assert.Equal(ratio, ACD.SER)
                Assert.Equal(other, grid.SelectedRows(0).Index)
                Assert.Equal("5WC - " & CStr(ACD.Row / ratio) & " - ", Main.txModel.Text.Substring(0, 6 + Len(CStr(ACD.Row / ratio)) + 3))

                ' The connections this circuit's flow allows; a chosen one is run with.
                Dim choices = Main.cbConnections.Items.Cast(Of String).ToList()
                Assert.Equal("Automatic Size Calculation", choices(0))
                Dim choice As String = choices.Last()
                Main.cbConnections.SelectedItem = choice
                GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main.cbConnections, {EventArgs.Empty})
                PressRun()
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
                PressRun()
                Main.cbCircuting.Text = "Face Split (1 to 4)"
                Answering(Sub() Main.DXCircuiting.PerformClick(),
                          Sub(form)
                              Dim rows As DataGridViewRowCollection = CType(form.Controls("dgvCircuits"), DataGridView).Rows
                              rows(0).Cells(1).Value = 75 : rows(1).Cells(1).Value = 25 : rows(2).Cells(1).Value = 0 : rows(3).Cells(1).Value = 0
                              rows(0).Cells(5).Value = True
                              rows(1).Cells(6).Value = True
                              Answering(Sub() CType(form.Controls("btnOK"), Button).PerformClick())
                          End Sub)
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
