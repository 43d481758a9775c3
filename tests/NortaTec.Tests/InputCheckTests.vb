Imports System.Windows.Forms
Imports NortaTec
Imports NortaTec.Coil_Global

''' <summary>
''' The checks the runs rest on: a field left out of range is corrected and reported, a changed
''' input clears the last results, and each field takes only the keys it allows.
''' </summary>
Public Class InputChecks

    <Fact>
    Public Sub OutOfRangeInputsAreCorrectedAndReported()
        StartFresh()
        Run(Sub()
                ' A chilled water coil takes 50 to 140 F entering air.
                Assert.Equal({"EDB WARNING"}, Typing(Main.txEDB, "150", Main.txElevation))
                Assert.Equal("140", Main.txEDB.Text)
                Assert.Empty(Typing(Main.txEDB, "78", Main.txElevation))
                Assert.Equal("78", Main.txEDB.Text)

                ' Airflow past the program's limit, then past 1600 fpm on the 24 x 48 face (8 sq ft).
                Assert.Equal({"CFM WARNING", "FACE VELOCITY WARNING"}, Typing(Main.txInputCFM, "2000000", Main.txEDB))
                Assert.Equal(8 * 1600 - 1, RunCoilJobs.Number(Main.txInputCFM))
                Assert.Empty(Typing(Main.txInputCFM, "4000", Main.txEDB))
                Assert.Equal({"4,000", "500"}, {Main.txInputCFM.Text, Main.txFaceVel.Text})

                ' Elevation is held to 0 to 15000 ft.
                Assert.Empty(Typing(Main.txElevation, "20000", Main.txEDB))
                Assert.Equal("15000", Main.txElevation.Text)
                Typing(Main.txElevation, "1000", Main.txEDB)

                ' A changed input takes the last run's results and their save away.
                RunCoilJobs.PressRun()
                Assert.True(Main.tsbSave.Enabled AndAlso Main.dgvCircuitGrid.Visible)
                Typing(Main.txEDB, "80", Main.txElevation)
                Assert.False(Main.tsbSave.Enabled OrElse Main.dgvCircuitGrid.Visible)
                Assert.Equal("0", Main.txTotalBTU.Text)

                ' In Selection the leaving wet bulb cannot go below the dew point the leaving dry
                ' bulb allows at this elevation.
                Main.cbMode.SelectedIndex = 1
                Main.txLDB.Text = "55"
                Assert.Equal({"LWB WARNING"}, Typing(Main.txLWB, "30", Main.txFluidPD))
                Assert.InRange(RunCoilJobs.Number(Main.txLWB), 36, 42)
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
                For Each box As Control In {Main.cbRows, Main.cbTubeDia, Main.cbCasing, Main.cbCircuting, Main.cbTubeSurface}
                    Assert.False(Takes(box, "4"c))
                Next

                ' Text that is not on a list goes back to the list's first entry.
                Typing(Main.cbRows, "7", Main.txEDB)
                Assert.Equal("2", Main.cbRows.Text)
                Typing(Main.cbTubeDia, "3/4", Main.txEDB)
                Assert.Equal("1/2", Main.cbTubeDia.Text)
                Main.Close()
            End Sub)
    End Sub

End Class
