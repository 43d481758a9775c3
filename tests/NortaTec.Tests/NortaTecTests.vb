''' <summary>
''' Runs every form action on one thread: the forms and My.Forms' default instances belong to the
''' thread that made them.
''' </summary>
Friend Module Ui
    ''' <summary>
    ''' Queue of form actions that the single worker thread takes one at a time, in the order Run
    ''' adds them.
    ''' </summary>
    Private ReadOnly work As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private worker As Threading.Thread

    Sub Run(action As Action)
        If worker Is Nothing Then
            ' Created on the first Run and then reused, so every later action runs on the thread
            ' that created the forms.
            worker = New Threading.Thread(Sub()
                                              For Each a In work.GetConsumingEnumerable()
                                                  a()
                                              Next
                                          End Sub)
            ' A background thread, so the test process can exit while the thread still blocks on
            ' GetConsumingEnumerable.
            worker.IsBackground = True
            ' Windows Forms needs a single-threaded apartment, and it must be set before Start.
            worker.SetApartmentState(Threading.ApartmentState.STA)
            worker.Start()
        End If
        ' Set on the worker thread and read here only after done is signalled.
        Dim failure As Exception = Nothing
        Using done As New Threading.ManualResetEventSlim
            work.Add(Sub()
                         Try
                             action()
                             ' Lets the messages the action posted run before the caller goes on
                             ' to check the results.
                             Application.DoEvents()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         ' Signalled after the Catch, so the caller wakes whether the action
                         ' succeeded or threw.
                         done.Set()
                     End Sub)
            ' An action that opens a modal dialog never returns until the dialog closes, so the
            ' wait ends in this timeout.
            If Not done.Wait(TimeSpan.FromSeconds(120)) Then Throw New TimeoutException("The form waits on a dialog.")
        End Using
        ' failure.ToString carries the worker thread's stack trace into the message, which a
        ' rethrow here would otherwise replace.
        If failure IsNot Nothing Then Throw New Exception(failure.ToString, failure)
    End Sub

    ''' <summary>
    ''' The program as a user starts it, on a machine where it never ran: an empty user data
    ''' folder. Returns the folder the program keeps its settings and database in.
    ''' </summary>
    Function StartFresh(Optional home As String = Nothing) As String
        ' Closing the shown default instance disposes it, so the next access through My.Forms
        ' builds a new MainFrm.
        Run(Sub()
                If Global.NortaTec.My.MyProject.Forms.MainFrm.Visible Then Global.NortaTec.My.MyProject.Forms.MainFrm.Close()
            End Sub)
        ' A new folder for each call, so every test starts with no settings and no database.
        If home Is Nothing Then home = Path.Combine(Path.GetTempPath(), "nortatec-" & Guid.NewGuid.ToString("N"))
        ' Set before Show, so the new form's load finds its per-user data folder under home.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        Run(Sub() Global.NortaTec.My.MyProject.Forms.MainFrm.Show())
        ' The folder under home where the form's load writes NortaTec.mdb and Settings.xml, as the
        ' first test checks.
        Return Path.Combine(home, "Calsatra Coil Solutions", "CoilSelection", "Data")
    End Function

    ''' <summary>
    ''' Read anew on each use, so after a restart it gives the new form; use it only inside Run.
    ''' </summary>
    ReadOnly Property Main As MainFrm
        Get
            Return Global.NortaTec.My.MyProject.Forms.MainFrm
        End Get
    End Property
End Module

Public Class StartUpJobs

    <Fact>
    Public Sub StartsOnACleanMachineWithItsDatabaseSettingsAndTheCWCoil()
        Dim data As String = StartFresh()
        Run(Sub()
                Assert.True(File.Exists(Path.Combine(data, "NortaTec.mdb")))
                Assert.True(File.Exists(Path.Combine(data, "Settings.xml")))
                Assert.Equal("Calsatra Coil Solutions", CompanyName)
                Assert.True(bolProgramLimits AndAlso bolShowARInotices)
                ' One entry for each of the seven codes CW, HW, DX, ST, BC, CX and CA.
                Assert.Equal(7, Main.cboCoilType.Items.Count)
                Assert.Equal("CW Coil", Main.cboCoilType.Text)
                Assert.Equal("CW", strCoilType)
                Assert.Equal("Version 3.2.15", Main.Versionlbl.Text)
                ' The CW coil's defaults, as the database ships them.
                rsTemp.Seek("=", 1)
                ' Str puts a leading blank before a positive number, and Trim removes it to match
                ' the box text.
                Assert.Equal(Trim(Str(rsTemp.Fields("EDB").Value)), Main.txEDB.Text)
                Assert.Equal(Trim(Str(rsTemp.Fields("EWT").Value)), Main.txEWT.Text)
                Assert.Equal("Water", Main.cbFluid.Text)
                Assert.Equal("Cooling", Main.cbDuty.Text)
                Assert.True(Main.txEWB.Visible AndAlso Not Main.txSuctTemp.Visible)
                Assert.Equal("RATING", Main.cbMode.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub EachCoilTypeAndModeLoadsItsListsAndSavedInputs()
        StartFresh()
        Dim codes As String() = {"CW", "HW", "DX", "ST", "BC", "CX", "CA"}
        Run(Sub()
                ' A different entering dry bulb on each coil, saved when the next type is chosen.
                For index As Integer = 0 To 6
                    ' Changing the type saves the inputs of the type left and loads those of the
                    ' new one.
                    Main.cboCoilType.SelectedIndex = index
                    Assert.Equal(codes(index), strCoilType)
                    If codes(index) = "CA" Then
                        Assert.True(Main.TabControl1.Visible AndAlso Main.TabControl1.TabPages.Contains(Main.TabCXAdv))
                        ' The CA type is edited on the advanced tab, in its own EDB box; 60 +
                        ' index gives the values 60 to 66.
                        Main.adv_txEDB.Text = CStr(60 + index)
                    Else
                        Assert.False(Main.TabControl1.Visible)
                        Main.txEDB.Text = CStr(60 + index)
                        For Each mode As String In {"SELECTION", "RATING"}
                            ' Mode index 1 is SELECTION and index 0 is RATING.
                            Main.cbMode.SelectedIndex = If(mode = "SELECTION", 1, 0)
                            Assert.Equal(mode = "SELECTION", Main.txLDB.Enabled)
                            Assert.Equal(mode = "RATING", Main.tsbSave.Enabled)
                        Next
                    End If
                Next
                ' Going from 6 to 0 saves CA's 66; the next loop's first selection of 0 is then no
                ' change, so CW shows the 60 just loaded.
                Main.cboCoilType.SelectedIndex = 0
                For index As Integer = 0 To 6
                    Main.cboCoilType.SelectedIndex = index
                    Select Case codes(index)
                        Case "CA"
                            Assert.Equal(CStr(60 + index), Main.adv_txEDB.Text)
                        Case Else
                            Assert.Equal(CStr(60 + index), Main.txEDB.Text)
                    End Select
                    Select Case codes(index)
                        Case "CW", "HW", "BC"
                            Assert.Contains("Propylene", Main.cbFluid.Items.Cast(Of String))
                            Assert.Equal(codes(index) = "BC", Main.cbCasing.Visible)
                        Case "DX", "CX"
                            Assert.Contains("R-410A", Main.cbFluid.Items.Cast(Of String))
                            Assert.True(Main.txSuctTemp.Visible)
                        Case "ST"
                            Assert.Contains("Steam Distributing", Main.cbDuty.Items.Cast(Of String))
                            Assert.Equal("psig", Main.lbEWTUnits.Text)
                    End Select
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub ClosingSavesTheCoilAndTheNextStartShowsIt()
        Dim data As String = StartFresh()
        ' Kept because StartFresh returns the data folder, and the restart needs home itself.
        Dim home As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Dim form As MainFrm = Nothing
        Run(Sub()
                form = Main
                Main.txEDB.Text = "77"
                Main.Close()
                Assert.True(form.IsDisposed)
                ' Closing the form also releases the shared recordset.
                Assert.Null(rsTemp)
            End Sub)
        ' The same home, so the second start reads what the close saved.
        StartFresh(home)
        Run(Sub()
                Assert.NotSame(form, Main)
                Assert.Equal("77", Main.txEDB.Text)
                Main.Close()
            End Sub)
    End Sub

End Class

Public Class CoilRecordRules

    <Fact>
    Public Sub SaveDataAndAssignToStructureCarryACoilsInputsThroughTempCoils()
        StartFresh()
        Run(Sub()
                Main.txQuantity.Text = "3"
                Main.txFinH.Text = "33"
                Main.txFinL.Text = "72"
                Main.cbRows.Text = "4"
                Main.optACFM.Checked = True
                ' The thousands separator is accepted, and the value is read as 12500.
                Main.txInputCFM.Text = "12,500"
                Main.txEWT.Text = "44"
                ' Writes the form's inputs into the current row of TempCoils; Seek then moves to
                ' row 1 before AssignToStructure reads it.
                SaveData(rsTemp, Main)
                rsTemp.Seek("=", 1)
                AssignToStructure(False)
                ' Each value is compared as a Single: quantity, fin height, fin length, rows,
                ' airflow and EWT.
                Assert.Equal({3.0F, 33.0F, 72.0F, 4.0F, 12500.0F, 44.0F}, {ACD.QT, ACD.CH, ACD.CL, ACD.Row, ACD.ACFM, ACD.EWT})
                Assert.True(ACD.CalcSCFM)
                Assert.Equal("CW", ACD.CoilType)
                Assert.Equal("R", ACD.CHO)
                Assert.Equal("COOL", ACD.DUTY)

                ' A DX coil keeps its refrigerant temperatures; steam its pressure in the EWT box.
                Main.cboCoilType.SelectedIndex = 2
                Main.txSuctTemp.Text = "42"
                Main.txSHVapTemp.Text = "9"
                SaveData(rsTemp, Main)
                ' Rows are numbered type index + 1, so DX at index 2 is row 3.
                rsTemp.Seek("=", 3)
                AssignToStructure(False)
                Assert.Equal({42.0F, 9.0F}, {ACD.SUCT, ACD.SuperHeat})
                Assert.Equal("DX", ACD.CoilType)

                Main.cboCoilType.SelectedIndex = 3
                Main.txEWT.Text = "15"
                SaveData(rsTemp, Main)
                ' For steam the EWT box holds the pressure, which is read back as STMP.
                rsTemp.Seek("=", 4)
                AssignToStructure(False)
                Assert.Equal(15.0F, ACD.STMP)
                Assert.Equal("Steam", ACD.FL)
                Assert.Equal("HEAT", ACD.DUTY)
                Main.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub SelectCoilTypeSeeksEachCoilTypesRow()
        StartFresh()
        Run(Sub()
                ' Counting down from 6 makes every selection a change away from the default index
                ' 0.
                For index As Integer = 6 To 0 Step -1
                    Main.cboCoilType.SelectedIndex = index
                    ' Index 6 gives SeekValue 7, and index 0 gives 1.
                    Assert.Equal(index + 1, CInt(SeekValue))
                    ' The form shows that row (leaving the job name moves the recordset on).
                    rsTemp.Seek("=", SeekValue)
                    Assert.Equal(strCoilType, rsTemp.Fields("CoilType").Value)
                    Dim edb As TextBox = If(strCoilType = "CA", Main.adv_txEDB, Main.txEDB)
                    ' Compared as numbers, so the form's text formatting of the value does not
                    ' matter.
                    Assert.Equal(CDbl(rsTemp.Fields("EDB").Value), Val(edb.Text))
                Next
                Main.Close()
            End Sub)
    End Sub

End Class
