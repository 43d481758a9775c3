' Splits a DX coil's total refrigerant charge across up to four circuits, prints coil reports for
' one selection or a batch, and builds per-circuit text lines. SetDXRefCharge reads ACD.DXCIR
' percentages, ACD.Cir, ACD.QT and ACD.CONN and writes ACD.DXRefCharge(1..4). The two print
' routines fill a ReportDataSet with one data row and one header row per coil, collect the coil
' notes into ACD_Note1, and add a company logo and, for certified notes, an AHRI logo.
' GoPrintBatch must call AssignToStructure before reading ACD for each record, because every value
' it prints, including the report file name, comes from ACD. GetCircuitFormat and GetSuctionFormat
' turn row i of ACD.DXCIRTable into text and return empty strings for circuits that are not in
' use.
Imports System.Data
Imports System.Data.DataTableExtensions
Imports System.Linq
Imports System.Windows.Forms
Imports JalleLor
Imports System.IO
Imports CoilEngine

Partial Module Coil_General
    ''' <summary>
    ''' Any circuiting string not listed below only gets the zeroing of unused slots, so the other
    ''' DXRefCharge values keep whatever they held before the call.
    ''' </summary>
    Public Sub SetDXRefCharge()
        Dim lRefCharge As Single
        Dim I, j, k As Integer
        Dim c2 As Integer
        Dim d As Object

        'Set amount of reference charge to zero for circuits not used.
        c2 = (From x As Single In ACD.DXCIR.Skip(1).Take(4) Where x > 0).Count
        ' Skip(1) drops slot 0, so c2 counts the positive percentages among DXCIR(1..4). For
        ' example {_, 40, 30, 30, 0} gives c2 = 3, and only slot 4 is cleared. When c2 = 4 the
        ' loop runs from 5 to 4 and does nothing.
        j = c2 + 1
        For k = j To 4
            ACD.DXRefCharge(k) = 0.0#
        Next

        Select Case UCase(ACD.DXCircuiting)
            Case "NO CIRCUIT SPLITS"
                ACD.DXRefCharge(1) = ACD.TotalRefCharge
                ACD.DXRefCharge(2) = 0.0#
                ACD.DXRefCharge(3) = 0.0#
                ACD.DXRefCharge(4) = 0.0#
            Case "INTERTWINE SPLIT (50/50)"
                ' Side A gets the extra circuit on an odd count. For Cir = 7, Fix gives 3, and 3 <
                ' 4 raises d to 4, so side A gets 4 circuits and side B gets 3. For Cir = 8, d
                ' stays 4.
                d = Fix(ACD.Cir / 2)
                ' This is the charge for a single circuit, so each side's charge is its circuit
                ' count times this value.
                lRefCharge = CSng(ACD.TotalRefCharge / ACD.QT / ACD.Cir)
                'cir/2 is side A, cir-(cir/2) is side B
                If (d < (ACD.Cir - d)) Then d = d + 1

                ACD.DXRefCharge(1) = d * lRefCharge 'side A

                ' DXRefCharge(2) is set only for a two-connection coil. Otherwise it keeps the
                ' zero from the loop above, or an earlier value if c2 reached 2.
                If ACD.CONN = 2 Then
                    d = ACD.Cir - d
                    ACD.DXRefCharge(2) = d * lRefCharge
                End If 'conn is 2

                ACD.DXRefCharge(3) = 0
                ACD.DXRefCharge(4) = 0

            Case "INTERTWINE SPLIT (33/33/33)"
                ' Each circuit's charge is its DXCIR percentage of the total. For example, 34% of
                ' 12.0 gives 4.08. Only slots 1 to c2 are read, so the positive percentages are
                ' expected in the leading slots.
                For I = 1 To c2
                    ACD.DXRefCharge(I) = ACD.DXCIR(I) * ACD.TotalRefCharge / 100.0#
                Next 'I
                ACD.DXRefCharge(4) = 0
            Case "INTERTWINE/FACE SPLIT (25/25/25/25)"
                'Intertwine/face split (25/25/25/25):  This is a 4 circuit coil.
                Dim cd As Integer = ACD.Cir \ 4
                Dim cc As Integer = ACD.Cir Mod 4
                Dim ref() As Integer = {0, cd, cd, cd, cd}
                lRefCharge = CSng(ACD.TotalRefCharge / ACD.QT / ACD.Cir)
                Select Case cc
                    Case 1
                        ref(1) += 1
                    Case 2
                        ref(1) += 1
                        ref(3) += 1
                    Case 3
                        ref(1) += 1
                        ref(2) += 1
                        ref(3) += 1
                End Select
                For I = 1 To 4
                    ACD.DXRefCharge(I) = ref(I) * lRefCharge
                Next 'I
            ' Uses the same percentage rule as the 33/33/33 case. Slot 4 is not cleared here, so
            ' it relies on the zeroing loop at the top when fewer than four circuits are in use.
            Case "FACE SPLIT (1 TO 4)"
                For I = 1 To c2
                    ACD.DXRefCharge(I) = ACD.DXCIR(I) * ACD.TotalRefCharge / 100.0#
                Next 'I
        End Select
    End Sub
    ''' <summary>
    ''' Adds a writable, non-unique, non-incrementing string column. An empty caption falls back to
    ''' the column name.
    ''' </summary>
    Private Sub AddColumn(ByRef tbl As DataTable, ByVal colname As String, ByVal caption As String)
        Dim col As New DataColumn
        With col
            .DataType = Type.GetType("System.String")
            .ColumnName = colname
            .AutoIncrement = False
            If caption.Length > 0 Then
                .Caption = caption
            Else
                .Caption = .ColumnName
            End If
            .ReadOnly = False
            .Unique = False
        End With
        tbl.Columns.Add(col)
    End Sub

    ''' <summary>
    ''' Print Single or duplicates
    ''' </summary>
    ''' <param name="printerName"></param>
    ''' <param name="Copies"></param>
    ''' <remarks></remarks>
    Private Sub GoPrintSingle(ByVal printerName As String, Optional ByVal Copies As Integer = 1)
        Dim ds As New ReportDataSet
        ' The report layout is chosen by coil type, as <cstINIPath>\Reports\<CoilType>.rpt, so
        ' every coil type needs a matching file.
        Dim rpt As New Dortatro.Printing.Report(Path.Combine(cstINIPath, "Reports", ACD.CoilType + ".rpt"))

        Dim MyRow As ReportDataSet.DataRow = ds.Data.NewDataRow()
        ' Every column of the Data table is filled. Names starting with "ACD_" are looked up on
        ' ACD, and all others go through GetOtherDataByName.
        For Each column As DataColumn In ds.Data.Columns
            If column.ColumnName.StartsWith("ACD_") Then
                MyRow(column.ColumnName) = ACD.GetDataByName(column.ColumnName)
            Else
                MyRow(column.ColumnName) = GetOtherDataByName(column.ColumnName)
            End If
        Next

        'NOTES HERE
        Dim i As Integer = 1

        ' ST coils start ACD_Note1 with a mounting note. For a 5/8 tube whose hand text contains
        ' neither "Same" nor "Opposite", note1 is never assigned and the column gets Nothing.
        If strCoilType = "ST" Then
            Dim note1 As String
            If ACD.TUBEDIA = "5/8" Then
                If ACD.HANDText.Contains("Same") Then
                    note1 = "This coil should always be mounted level to ensure that NO condensate is trapped causing water hammer." & vbLf & vbLf
                ElseIf ACD.HANDText.Contains("Opposite") Then
                    note1 = "This coil should be mounted with the tubes pitched toward the return end to ensure proper condensate removal." & vbLf & vbLf
                End If
            Else
                note1 = "This coil should be mounted with the tubes pitched toward the return end to ensure proper condensate removal." & vbLf & vbLf
            End If

            MyRow.ACD_Note1 = note1
            i = i + 1
        End If

        ' In VB a string compared with Nothing also matches "", so this query drops empty notes as
        ' well as "-" placeholders.
        Dim notes = From note As String In ACD.Note
                    Where (note <> "-" And note <> Nothing)
                    Select note
        Dim TAHRI As Boolean = False
        For Each note As String In notes
            ' In SI mode only these exact English-unit phrases are swapped for fixed metric
            ' wording. Any note that does not match one of them exactly is printed unchanged.
            If bolReportInSIUnits Then
                Dim nn As String
                nn = Replace(note, "If EDB is less than or equal to 32°F", "If EDB is less than or equal to 0°C")
                nn = Replace(nn, CompanyName & " recommends 5 psig", CompanyName & " recommends 34.5 kPa")
                nn = Replace(nn, "recommends Cooling Coil FV < 550 fpm", "recommends Cooling Coil FV < 2.794 m/s")
                nn = Replace(nn, "below recommended minimum of 2.5 fps", "below recommended minimum of 0.8 m/s")
                nn = Replace(nn, "Dehumidifying coils with fins taller than 60"" may experience moisture carryover.", "Dehumidifying coils with fins taller than 1524 mm may experience moisture carryover.")
                ' The pressure drop is converted at 6.895 kPa per psi; for example, DP = 10
                ' becomes "68.95 kPa". The match only works if the note formats DP the same way
                ' CStr does.
                nn = Replace(nn, CStr(ACD.DP) & " psi is outside the range of 2-8 psi recommended for application.", (ACD.DP * 6.895).ToString("F2") & " kPa is outside the range of 13.79-55.16 kPa recommended for application.")

                ' All notes are joined into the single ACD_Note1 field, each followed by a blank
                ' line, after any mounting note.
                MyRow("ACD_Note1") &= nn & vbLf & vbLf
            Else
                MyRow("ACD_Note1") &= note & vbLf & vbLf
            End If
            ' The test runs on the original note rather than the converted text, so certification
            ' is detected in either unit mode.
            If note.Contains("Certified in accordance with the AHRI Forced-Circulation Air-Cooling and Air-Heating Coils Certification Program") Then TAHRI = True
            i = i + 1
        Next

        ds.Data.AddDataRow(MyRow)

        Dim hdr As ReportDataSet.HeaderRow = ds.Header.NewHeaderRow
        Dim ms As New IO.MemoryStream
        Dim img As Bitmap
        ' The header logo depends on the build. Any build other than the two named ones gets
        ' Test.png.
        Select Case CoilSelectionBuild
            Case CompanyBuild.Dortatro
                img = New Bitmap(Path.Combine(cstINIPath, "Reports", "Logo", "Dortatro.png"))
            Case CompanyBuild.DalnoVia
                img = New Bitmap(Path.Combine(cstINIPath, "Reports", "Logo", "DalnoVia.png"))
            Case Else
                img = New Bitmap(Path.Combine(cstINIPath, "Reports", "Logo", "Test.png"))
        End Select
        ' The bitmap is re-encoded as PNG bytes in memory, so the header row holds image data
        ' rather than a file path.
        img.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
        img.Dispose()
        hdr.BRAROTIA_LOGO = ms.GetBuffer
        ms.Close()

        ' The AHRI mark is added only when one of the notes is the certification sentence.
        ' Otherwise the logo field is set to Nothing.
        If TAHRI Then
            Dim msahri As New IO.MemoryStream
            Dim imgahri As New Bitmap(Path.Combine(cstINIPath, "Reports", "Logo", "410MarkAHRI.png"))
            imgahri.Save(msahri, System.Drawing.Imaging.ImageFormat.Png)
            imgahri.Dispose()
            hdr.BRAROTIA_AHRILogo = msahri.GetBuffer
            msahri.Close()
        Else
            hdr.BRAROTIA_AHRILogo = Nothing
        End If

        hdr.BRAROTIA_VER = GetOtherDataByName("BRAROTIA_VER")
        hdr.BRAROTIA_Address = GetOtherDataByName("BRAROTIA_ADDRESS")
        hdr.BRAROTIA_MODE = GetOtherDataByName("BRAROTIA_MODE")

        ds.Header.AddHeaderRow(hdr)

        rpt.DataSet = ds
        rpt.Printer = printerName
        ' Prints the bound report Copies times on the named printer.
        rpt.Print(Copies)

    End Sub

    ''' <summary>
    ''' Batch Print
    ''' </summary>
    ''' <param name="printerName"></param>
    ''' <param name="Copies"></param>
    ''' <remarks></remarks>
    Private Sub GoPrintBatch(ByVal printerName As String, Optional ByVal Copies As Integer = 1)
        ' rptMain stays Nothing until the first record. That record becomes the main report, and
        ' each later record is attached to it as a sub-report.
        Dim rptMain As Dortatro.Printing.Report = Nothing
        Dim rpt As Dortatro.Printing.Report

        Dim index As Integer = 1

        Try
            ' Walks PrintBatchTb from its first record to EOF, building one dataset per record.
            Coil_Global.PrintBatchTb.MoveFirst()
            While Not Coil_Global.PrintBatchTb.EOF
                Dim ds As New ReportDataSet

                ' Loads the current batch record into ACD. This must come first, because
                ' ACD.CoilType picks the report file and every field below is read from ACD.
                Call AssignToStructure(True)

                If rptMain Is Nothing Then
                    rptMain = New Dortatro.Printing.Report(Path.Combine(cstINIPath, "Reports", ACD.CoilType + ".rpt"))
                    ' Each report, main or sub, gets its own ReportDataSet, so the records do not
                    ' share rows.
                    rptMain.DataSet = ds
                Else
                    rpt = New Dortatro.Printing.Report(Path.Combine(cstINIPath, "Reports", ACD.CoilType + ".rpt"))
                    rptMain.AddSubReport(rpt, True, False, False)
                    rpt.DataSet = ds
                End If

                ' Fills the row exactly as GoPrintSingle does, but from the record just loaded
                ' into ACD.
                Dim MyRow As ReportDataSet.DataRow = ds.Data.NewDataRow()
                For Each column As DataColumn In ds.Data.Columns
                    If column.ColumnName.StartsWith("ACD_") Then
                        MyRow(column.ColumnName) = ACD.GetDataByName(column.ColumnName)
                    Else
                        MyRow(column.ColumnName) = GetOtherDataByName(column.ColumnName)
                    End If
                Next

                'NOTES HERE
                Dim i As Integer = 1

                ' Adds the same ST mounting note as GoPrintSingle, with the same gap when the hand
                ' text matches neither word.
                If strCoilType = "ST" Then
                    Dim note1 As String
                    If ACD.TUBEDIA = "5/8" Then
                        If ACD.HANDText.Contains("Same") Then
                            note1 = "This coil should always be mounted level to ensure that NO condensate is trapped causing water hammer." & vbLf & vbLf
                        ElseIf ACD.HANDText.Contains("Opposite") Then
                            note1 = "This coil should be mounted with the tubes pitched toward the return end to ensure proper condensate removal." & vbLf & vbLf
                        End If
                    Else
                        note1 = "This coil should be mounted with the tubes pitched toward the return end to ensure proper condensate removal." & vbLf & vbLf
                    End If
                    MyRow.ACD_Note1 = note1
                    i = i + 1
                End If

                Dim notes = From note As String In ACD.Note
                    Where (note <> "-" And note <> Nothing)
                    Select note

                ' TAHRI is reset for each record, so each coil's AHRI logo depends only on its own
                ' notes.
                Dim TAHRI As Boolean = False
                For Each note As String In notes
                    If bolReportInSIUnits Then
                        Dim nn As String
                        nn = Replace(note, "If EDB is less than or equal to 32°F", "If EDB is less than or equal to 0°C")
                        nn = Replace(nn, CompanyName & " recommends 5 psig", CompanyName & " recommends 34.5 kPa")
                        nn = Replace(nn, "recommends Cooling Coil FV < 550 fpm", "recommends Cooling Coil FV < 2.794 m/s")
                        nn = Replace(nn, "below recommended minimum of 2.5 fps", "below recommended minimum of 0.8 m/s")
                        nn = Replace(nn, "Dehumidifying coils with fins taller than 60"" may experience moisture carryover.", "Dehumidifying coils with fins taller than 1524 mm may experience moisture carryover.")
                        nn = Replace(nn, CStr(ACD.DP) & " psi is outside the range of 2-8 psi recommended for application.", (ACD.DP * 6.895).ToString("F2") & " kPa is outside the range of 13.79-55.16 kPa recommended for application.")
                        ' Uses the same SI phrase substitutions as GoPrintSingle, and each note is
                        ' appended to ACD_Note1.
                        MyRow("ACD_Note1") &= nn & vbLf & vbLf
                    Else
                        MyRow("ACD_Note1") &= note & vbLf & vbLf
                    End If
                    If note.Contains("Certified in accordance with the AHRI Forced-Circulation Air-Cooling and Air-Heating Coils Certification Program") Then TAHRI = True
                    i = i + 1
                Next

                ds.Data.AddDataRow(MyRow)

                Dim hdr As ReportDataSet.HeaderRow = ds.Header.NewHeaderRow
                Dim ms As New IO.MemoryStream
                Dim img As Bitmap
                Select Case CoilSelectionBuild
                    Case CompanyBuild.Dortatro
                        img = New Bitmap(Path.Combine(cstINIPath, "Reports", "Logo", "Dortatro.png"))
                    Case CompanyBuild.DalnoVia
                        img = New Bitmap(Path.Combine(cstINIPath, "Reports", "Logo", "DalnoVia.png"))
                    Case Else
                        img = New Bitmap(Path.Combine(cstINIPath, "Reports", "Logo", "Test.png"))
                End Select
                img.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                img.Dispose()
                hdr.BRAROTIA_LOGO = ms.GetBuffer
                ms.Close()

                ' Adds the AHRI mark only to reports whose notes contain the certification
                ' sentence.
                If TAHRI Then
                    Dim msahri As New IO.MemoryStream
                    Dim imgahri As New Bitmap(Path.Combine(cstINIPath, "Reports", "Logo", "410MarkAHRI.png"))
                    imgahri.Save(msahri, System.Drawing.Imaging.ImageFormat.Png)
                    imgahri.Dispose()
                    hdr.BRAROTIA_AHRILogo = msahri.GetBuffer
                    msahri.Close()
                Else
                    hdr.BRAROTIA_AHRILogo = Nothing
                End If

                hdr.BRAROTIA_VER = GetOtherDataByName("BRAROTIA_VER")
                hdr.BRAROTIA_Address = GetOtherDataByName("BRAROTIA_ADDRESS")
                hdr.BRAROTIA_MODE = GetOtherDataByName("BRAROTIA_MODE")

                ds.Header.AddHeaderRow(hdr)

                ' Advances the cursor. Without this the While loop would never reach EOF.
                Coil_Global.PrintBatchTb.MoveNext()
                index += 1
            End While
            Coil_Global.PrintBatchTb.Close()

            ' Sub-reports print with the main report in one job. With no records, rptMain is still
            ' Nothing here, so this line throws and the Catch handles it.
            rptMain.Printer = printerName
            rptMain.Print(Copies)
        Catch ex As Exception
            ' Any exception from reading, loading files or printing ends the batch. The user is
            ' asked before the full exception text is shown, and nothing is rethrown.
            If MessageBox.Show("Batch Print Error.  Show error message?", "Print Error", MessageBoxButtons.OKCancel, MessageBoxIcon.Error) = Windows.Forms.DialogResult.OK Then
                MessageBox.Show(ex.ToString, "Error Message", MessageBoxButtons.OK)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the display line for circuit i from DXCIRTable row i, where column 1 is the feed
    ''' count, column 2 the size, and column 3 is formatted as tons.
    ''' </summary>
    Private Function GetCircuitFormat(ByRef i As Short, ByRef bolUseBatchDB As Boolean) As String
        Dim strCircuitFormat, strCircuit, strTons, strFeeds, strCircuitRefCharge As String
        If Trim(UCase(ACD.CoilType)) = "DX" Then
            ' The DX layout is circuit label, tons, percentage, then feed count. For example, tons
            ' 2.5, DXCIR 34 and feeds 6 give "2.50 tons" and "34% ", followed by "(6) Feeds".
            strCircuit = "Circuit " & Trim(Str(i)) & ":  "
            strTons = String.Format("{0:###.00} tons     ", (ACD.DXCIRTable(i, 3)))
            strFeeds = String.Format("{0:##}", (ACD.DXCIRTable(i, 1)))
            strCircuitRefCharge = String.Format("{0:#0}% ", (ACD.DXCIR(i)))
            strCircuitFormat = strCircuit & vbTab & strTons & strCircuitRefCharge & vbTab & "(" & strFeeds & ") Feeds  "
            If ACD.DXCIRTable(i, 3) <= 0.0# Then strCircuitFormat = ""
        Else
            ' The non-DX layout shows THR tons, the percentage and two connections of the column-2
            ' size turned into a fraction.
            strCircuit = "Circuit " & Trim(Str(i)) & ":   THR ="
            strTons = String.Format("{0:###.00} tons     ", (ACD.DXCIRTable(i, 3)))
            Dim strConnections As String = "(2) " & RTrim(Fraction(ACD.DXCIRTable(i, 2)))
            strCircuitRefCharge = String.Format("{0:#0}%", (ACD.DXCIR(i)))
            strCircuitFormat = strCircuit & vbTab & strTons & vbTab & strCircuitRefCharge & vbTab & vbTab & "Connections:  " & strConnections & " in."
            If ACD.DXCIRTable(i, 3) <= 0.0# Then strCircuitFormat = ""
        End If

        ' A circuit with a zero or negative percentage or tonnage returns an empty string, so
        ' unused circuits drop out of the printout.
        If ACD.DXCIR(i) <= 0.0# Then strCircuitFormat = ""
        ' Above 55 °F suction, circuit 1 is replaced by a consult-factory message and the others
        ' are not overridden here.
        If ACD.SUCT > 55 And i = 1 Then strCircuitFormat = "Circuiting Information Above 55" + Chr(176) + "F Suction Not Available.  Please Consult Factory."
        Return strCircuitFormat
    End Function

    ''' <summary>
    ''' Builds the suction size text for circuit i and marks HGB [X] when that circuit's HGB flag is
    ''' True.
    ''' </summary>
    Private Function GetSuctionFormat(ByRef i As Short, ByRef bolUseBatchDB As Boolean) As String
        Dim strFractionSize, strCircuitSuctionFormat, strHGB As String
        strHGB = "  HGB [ ] "
        ' The HGB flags come from rsTemp for a single selection and from the current PrintBatchTb
        ' record in batch mode. An i outside 1 to 4 leaves the box unchecked.
        If bolUseBatchDB = False Then
            strFractionSize = RTrim(Fraction(ACD.DXCIRTable(i, 2))) & """"
            Select Case i
                Case 1
                    If rsTemp.Fields("HGB1").Value = True Then strHGB = "  HGB [X] "
                Case 2
                    If rsTemp.Fields("HGB2").Value = True Then strHGB = "  HGB [X] "
                Case 3
                    If rsTemp.Fields("HGB3").Value = True Then strHGB = "  HGB [X] "
                Case 4
                    If rsTemp.Fields("HGB4").Value = True Then strHGB = "  HGB [X] "
            End Select
            strCircuitSuctionFormat = strFractionSize & " suction" & vbTab & strHGB
        Else
            strFractionSize = RTrim(Fraction(ACD.DXCIRTable(i, 2))) & """"
            Select Case i
                Case 1
                    If PrintBatchTb.Fields("HGB1").Value = True Then strHGB = "  HGB [X] "
                Case 2
                    If PrintBatchTb.Fields("HGB2").Value = True Then strHGB = "  HGB [X] "
                Case 3
                    If PrintBatchTb.Fields("HGB3").Value = True Then strHGB = "  HGB [X] "
                Case 4
                    If PrintBatchTb.Fields("HGB4").Value = True Then strHGB = "  HGB [X] "
            End Select
            strCircuitSuctionFormat = strFractionSize & " suction" & vbTab & strHGB
        End If

        ' A zero or negative size blanks the line. For circuit 1 above 55 °F suction it returns
        ' two spaces instead of an empty string.
        If ACD.DXCIRTable(i, 2) <= 0.0# Or Len(ACD.DXCIRTable(i, 2)) <= 0 Then
            If ACD.SUCT > 55 And i = 1 Then
                strCircuitSuctionFormat = "  "
            Else
                strCircuitSuctionFormat = ""
            End If
        End If

        Return strCircuitSuctionFormat
    End Function
End Module
