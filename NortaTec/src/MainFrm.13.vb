Option Strict Off
Option Explicit On

Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the coil on the form: holds the airflow to the face velocity limits (whichever box
    ''' changed it), saves it, loads ACD from its record and calls the engine routine of the coil type.
    ''' </summary>
    Public Sub RunCoils()
        If strCoilType <> "CA" Then CheckFV()
        SaveData(rsTemp, Me)
        rsTemp.Seek("=", SeekValue)
        AssignToStructure(False)
        ' In Selection the engines take the rows as the fewest and the FPI as the most to try, so
        ' "Auto" starts from the first rows and the last FPI the lists offer.
        If ACD.CHO = "S" Then
            If ACD.Row <= 0 Then ACD.Row = Val(cbRows.Items(Math.Min(1, cbRows.Items.Count - 1)))
            If ACD.FPI <= 0 Then ACD.FPI = Val(cbFpi.Items(cbFpi.Items.Count - 1))
        End If
        intGoodCircuits = 0
        Select Case strCoilType
            Case "CW", "HW" : CalculateWC()
            Case "DX" : CalculateDX()
            Case "ST" : CalculateSteamCoil()
            Case "BC" : CalculateBC()
            Case "CX" : CalculateCX()
            Case "CA" : AdvExecuteCondenser()
        End Select
        If intGoodCircuits <= 0 Then Exit Sub

        ' A result: the good circuits (a steam coil has none to pick) and what ResetDefaults took
        ' away.
        If strCoilType <> "ST" Then LoadCircuitGrid()
        mnuSave.Enabled = (UCase(cbMode.Text) = "RATING")
        tsbSave.Enabled = mnuSave.Enabled
        tsbPrint.Enabled = True
        mnuPrint.Enabled = True
        mnuPsychometricChart.Enabled = True
        cbConnections.Enabled = True
    End Sub

    ''' <summary>
    ''' One row per good circuit from Serp: the circuit ratio (cell 0, which a picked row runs
    ''' with), the circuit count, then the flow, velocity and pressure drop of a water coil or the
    ''' load and pressure drop of a refrigerant coil. The row of the circuit that ran is selected.
    ''' </summary>
    Private Sub LoadCircuitGrid()
        Dim isWater As Boolean = (strCoilType = "CW" Or strCoilType = "HW" Or strCoilType = "BC")
        Dim headers As String() = If(isWater, New String() {"Circuit Ratio", "Circuits", "GPM", "Velocity (fps)", "Fluid PD (ft)"},
                                     New String() {"Circuit Ratio", "Circuits", "Circuit Load (tons)", "Refrig. PD (psi)"})
        Dim columns As Integer() = If(isWater, New Integer() {1, 3, 4, 5, 6}, New Integer() {1, 3, 5, 6})

        Dim count As Integer = Math.Min(intGoodCircuits, Serp.GetUpperBound(0))

        ' A row picked in the grid runs the same circuits again from inside the grid's selection
        ' change: then the rows stay as they are and only their values are renewed.
        Dim same As Boolean = (dgvCircuitGrid.Rows.Count = count AndAlso dgvCircuitGrid.Columns.Count = headers.Length)
        For n As Integer = 1 To count
            same = same AndAlso CSng(dgvCircuitGrid.Rows(n - 1).Cells(0).Value) = Serp(n, 1)
        Next n
        If Not same Then
            dgvCircuitGrid.Rows.Clear()
            dgvCircuitGrid.Columns.Clear()
            For c As Integer = 0 To headers.Length - 1
                dgvCircuitGrid.Columns.Add("col" & c, headers(c))
                dgvCircuitGrid.Columns(c).DefaultCellStyle.Format = If(c = 1, "0", "0.0###")
            Next c
            dgvCircuitGrid.Rows.Add(count)
        End If
        For n As Integer = 1 To count
            For c As Integer = 0 To columns.Length - 1
                dgvCircuitGrid.Rows(n - 1).Cells(c).Value = Serp(n, columns(c))
            Next c
            If Not same AndAlso Serp(n, 1) = ACD.SER Then dgvCircuitGrid.Rows(n - 1).Selected = True
        Next n
        dgvCircuitGrid.Visible = True
    End Sub

    ''' <summary>
    ''' Connection choices for the water flow of the circuit picked in the grid: automatic sizing,
    ''' then one, two or three connections, each the smallest size that carries its share of the
    ''' flow. strConnText(k) goes with sngConnSize(k) and intTotalConnQty(k); entry 0 is never
    ''' offered.
    ''' </summary>
    Public Sub LoadMinimizedConnectionData(ByVal gpm As Single)
        Dim sizes As Single() = {1, 1.25, 1.5, 2, 2.5, 3}
        ' The most flow each size takes, as the engine sizes a connection by flow.
        Dim maxGPM As Single() = {11, 20, 35, 65, 115, 170}

        strConnText.Clear()
        strConnText.Add("")
        strConnText.Add("Automatic Size Calculation")
        sngConnSize(1) = 0 : intTotalConnQty(1) = 0
        For qty As Short = 1 To 3
            For s As Integer = 0 To sizes.Length - 1
                If gpm / qty <= maxGPM(s) Then
                    Dim k As Integer = strConnText.Count
                    sngConnSize(k) = sizes(s)
                    intTotalConnQty(k) = qty
                    strConnText.Add("(" & qty & ") " & Fraction(sizes(s)) & """")
                    Exit For
                End If
            Next s
        Next qty
    End Sub

    ''' <summary>
    ''' Copies a database file (import, export and backup of Manage Database).
    ''' </summary>
    Public Function CopyDatabase(ByVal sourceFile As String, ByVal destinationFile As String, ByVal overwrite As Boolean) As Boolean
        Try
            IO.File.Copy(sourceFile, destinationFile, overwrite)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
