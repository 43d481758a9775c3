''' <summary>
''' The checks the runs rest on: a field left out of range is corrected and reported, a changed
''' input clears the last results, and each field takes only the keys it allows.
''' </summary>
Public Class InputChecks

    <Fact>
    Public Sub OutOfRangeInputsAreCorrectedAndReported()
        StartFresh()
        ' A chilled water coil takes 50 to 140 F entering air.
        Typing("txEDB", "150", "txElevation", "EDB WARNING")
        Run(Sub() Assert.Equal("140", Main.txEDB.Text))
        Typing("txEDB", "78", "txElevation")
        Run(Sub() Assert.Equal("78", Main.txEDB.Text))

        ' Quantity is held to 1 to 20 coils, however large the number typed.
        Typing("txQuantity", "40000", "txEDB")
        Run(Sub() Assert.Equal("20", Main.txQuantity.Text))
        Typing("txQuantity", "1", "txEDB")

        ' Airflow past the program's limit, then past 1600 fpm on the 24 x 48 face (8 sq ft).
        Typing("txInputCFM", "2000000", "txEDB", "CFM WARNING", "FACE VELOCITY WARNING")
        Run(Sub() Assert.Equal(8 * 1600 - 1, Number(Main.txInputCFM)))
        Run(Sub() Assert.Equal("12,799", Main.txInputCFM.Text))
        Typing("txInputCFM", "4000", "txEDB")
        Run(Sub() Assert.Equal({"4,000", "500"}, {Main.txInputCFM.Text, Main.txFaceVel.Text}))

        ' Elevation is held to 0 to 15000 ft.
        Typing("txElevation", "20000", "txEDB")
        Run(Sub() Assert.Equal("15000", Main.txElevation.Text))
        Typing("txElevation", "1000", "txEDB")

        ' A changed input takes the last run's results and their save away.
        PressRun()
        Run(Sub() Assert.True(Main.tsbSave.Enabled AndAlso Main.dgvCircuitGrid.Visible))
        Typing("txEDB", "80", "txElevation")
        Run(Sub()
                Assert.False(Main.tsbSave.Enabled OrElse Main.dgvCircuitGrid.Visible)
                Assert.Equal("0", Main.txTotalBTU.Text)
                Main.cbMode.SelectedIndex = 1
                Main.txLDB.Text = "55"
            End Sub)

        ' In Selection the leaving wet bulb cannot go below the saturation the leaving dry bulb
        ' allows at this elevation.
        Typing("txLWB", "30", "txFluidPD", "LWB WARNING")
        Run(Sub()
                Assert.InRange(Number(Main.txLWB), 36, 42)
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub EmptiedFieldsAreCorrectedAndRun()
        StartFresh()
        ' An emptied EWT goes to the lowest a water coil takes; the other fields keep theirs.
        Typing("txEWT", "", "txEDB", "EWT WARNING")
        Run(Sub() Assert.Equal({"32", "80", "67"}, {Main.txEWT.Text, Main.txEDB.Text, Main.txEWB.Text}))
        PressRun("OUTSIDE SCOPE OF AHRI")
        Run(Sub() Assert.True(Number(Main.txTotalBTU) > 0))

        ' An emptied EDB goes to 50 F, and the wet bulb is then held to it, not read against nothing.
        Typing("txEWT", "45", "txEDB")
        Typing("txEDB", "", "txEWB", "EDB WARNING", "EWB WARNING")
        Run(Sub() Assert.Equal({"50", "50"}, {Main.txEDB.Text, Main.txEWB.Text}))
        Typing("txEnteringLWTGPM", "48", "txEDB")
        PressRun("OUTSIDE SCOPE OF AHRI")
        Run(Sub()
                Assert.InRange(Number(Main.txLDB), 45, 50)
                Main.cbMode.SelectedIndex = 1
            End Sub)

        ' In Selection an emptied leaving wet bulb, or a lone point, reads 0.
        Typing("txLWB", "", "txFluidPD")
        Run(Sub() Assert.Equal("0", Main.txLWB.Text))
        Typing("txLWB", ".", "txFluidPD")
        Run(Sub()
                Assert.Equal("0", Main.txLWB.Text)
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub RunHoldsTheAirflowToTheFaceVelocityAShortFinGives()
        StartFresh()
        ' 24 x 6 in is 1 sq ft: 4000 cfm would be 4000 fpm, so RUN first takes the airflow to 1600.
        Typing("txFinL", "6", "txEDB")
        PressRun("FACE VELOCITY WARNING", "OUTSIDE SCOPE OF AHRI")
        Run(Sub()
                Assert.Equal(1599, Number(Main.txInputCFM))
                ' The water's 10 F rise carries the coil's heat: 500 x gpm x 10.
                Assert.InRange(Number(Main.txTotalBTU) / (5000 * Number(Main.txLeavingLWTGPM)), 0.98, 1.02)
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub KeysAndListEntriesAreFilteredAsEachFieldAllows()
        StartFresh()
        Run(Sub()
                For Each box As Control In {Main.txEDB, Main.txInputCFM}
                    Assert.True(Takes(box, "7"c) AndAlso Takes(box, "."c) AndAlso Takes(box, ChrW(8)))
                    Assert.False(Takes(box, "a"c))
                Next
                Assert.True(Takes(Main.cbFpi, "9"c))
                Assert.False(Takes(Main.cbFpi, "x"c))
                ' A second point is refused, unless it replaces the first.
                Main.txEDB.Text = "75.5"
                Main.txEDB.Select(0, 0)
                Assert.False(Takes(Main.txEDB, "."c))
                Main.txEDB.SelectAll()
                Assert.True(Takes(Main.txEDB, "."c))
                For Each box As Control In {Main.cbRows, Main.cbTubeDia, Main.cbCasing, Main.cbCircuting, Main.cbTubeSurface}
                    Assert.False(Takes(box, "4"c))
                Next
            End Sub)

        ' Text that is not on a list goes back to the list's first entry.
        Typing("cbRows", "7", "txEDB")
        Typing("cbTubeDia", "3/4", "txEDB")
        Run(Sub()
                Assert.Equal({"2", "1/2"}, {Main.cbRows.Text, Main.cbTubeDia.Text})
                Main.Close()
            End Sub)
    End Sub

End Class
