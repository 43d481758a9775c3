''' <summary>
''' The Admin and Test menus (hidden unless shown) change what the next RUN checks or takes.
''' Disable Refprop and the PRINOVIO debug log are read by no run of this program (only 002's
''' PRINOVIO engines take such options), so they have no test; the PRINOVIO folder's is with CA's.
''' </summary>
Public Class AdminAndTestMenuJobs

    Private Const OutsideAhri As String = "OUTSIDE SCOPE OF AHRI"

    <Fact>
    Public Sub DisableAhriWarningsSilencesTheNextRunsAhriMessage()
        StartFresh()
        ' The default DX coil lies outside AHRI 410's scope.
        Run(Sub() Main.cboCoilType.SelectedIndex = 2)
        PressRun(OutsideAhri)
        Answer(Sub() Main.DisableAHRIToolStripMenuItem.PerformClick())
        PressRun()
        Run(Sub() Assert.Equal("Coil is NOT certified by AHRI", Main.ARINotice.Text))
        Answer(Sub() Main.DisableAHRIToolStripMenuItem.PerformClick())
        PressRun(OutsideAhri)
        Run(Sub() Main.Close())
    End Sub

    <Fact>
    Public Sub DisableProgramLimitsLetsTheNextRunOfferMoreCircuits()
        StartFresh()
        Run(Sub() Main.cboCoilType.SelectedIndex = 2)
        PressRun(OutsideAhri)
        Run(Sub() Assert.Equal(1, Main.dgvCircuitGrid.Rows.Count))
        Answer(Sub() Main.DisableProgramLimitsToolStripMenuItem.PerformClick())
        PressRun(OutsideAhri)
        ' Without the limits on refrigerant pressure drop and circuit load, more circuitings pass.
        Run(Sub()
                Assert.Equal(5, Main.dgvCircuitGrid.Rows.Count)
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub DisableConnectionLimitsLeavesTheNextRunToPickItsCircuit()
        StartFresh()
        PressRun()
        Dim own As Single
        Run(Sub()
                own = ACD.SER
                ' As picking the grid's first circuiting does: 2, which AHRI 410 does not cover.
                DesiredSER = Main.dgvCircuitGrid.Rows(0).Cells(0).Value
            End Sub)
        PressRun(OutsideAhri)
        Run(Sub() Assert.Equal(2.0F, ACD.SER))
        Answer(Sub() Main.mnuDisableConnLimits.PerformClick())
        Run(Sub() Assert.Equal({0.0F, 0.0F}, {ACD.SER, CSng(DesiredSER)}))
        PressRun()
        Run(Sub()
                Assert.NotEqual(2.0F, own)
                Assert.Equal(own, ACD.SER)
                Main.Close()
            End Sub)
    End Sub

    ''' <summary>
    ''' A fin dimension typed beyond its limit is cut back with a warning; after the menu item the
    ''' same entry stands, and the next run takes it.
    ''' </summary>
    Private Shared Sub BeyondTheLimit(box As String, nextBox As String, entry As String, limit As String, warning As String,
                                      item As Func(Of MainFrm, ToolStripMenuItem), ranWith As Func(Of Single))
        Typing(box, entry, nextBox, warning)
        Run(Sub() Assert.Equal(limit, Field(box).Text))
        Answer(Sub() item(Main).PerformClick())
        Typing(box, entry, nextBox)
        PressRun(OutsideAhri)
        Run(Sub()
                Assert.Equal(CSng(entry), ranWith())
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub IncreaseFinHeightLetsTheNextRunTakeATallerCoil()
        StartFresh()
        ' A 5/8 in. tube coil is at most 72 in. high.
        BeyondTheLimit("txFinH", "txFinL", "90", "72", "FH WARNING", Function(m) m.IncreaseFinHeightToolStripMenuItem, Function() ACD.CH)
    End Sub

    <Fact>
    Public Sub IncreaseFinLengthLetsTheNextRunTakeALongerCoil()
        StartFresh()
        ' A 1/2 in. tube water coil is at most 216 in. long.
        Run(Sub() Main.cbTubeDia.Text = "1/2")
        BeyondTheLimit("txFinL", "txFinH", "230", "216", "FL WARNING", Function(m) m.IncreaseFinLengthToolStripMenuItem, Function() ACD.CL)
    End Sub

End Class
