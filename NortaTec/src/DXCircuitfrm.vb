''' <summary>
''' Circuit loading, face split, TXV and hot gas bypass of a DX coil ("SELECT CIRCUIT"): one row
''' per distributor feed with its share of the load, circuits, suction size and tons from the last
''' run. The load shares can be typed for a face split (1 to 4); OK keeps the TXV and HGB choices
''' and runs the coil again with the split.
''' </summary>
Friend Class DXCircuitfrm

    Private Sub DXCircuitfrm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblCircuiting.Text = Trim(MainFrm.cbCircuting.Text)
        dgvCircuits.Rows.Clear()
        For i As Integer = 1 To 4
            dgvCircuits.Rows.Add(i, ACD.DXCIR(i), sngCircuitTable(i, 1), Fraction(sngCircuitTable(i, 2)) & """", sngCircuitTable(i, 3), ACD.TXV(i), ACD.HGB(i))
        Next i
        colLoad.ReadOnly = (ACD.CONN <> 4)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        dgvCircuits.EndEdit()
        For i As Integer = 1 To 4
            With dgvCircuits.Rows(i - 1)
                ACD.DXCIR(i) = Val(.Cells(colLoad.Index).Value)
                ACD.TXV(i) = CBool(.Cells(colTXV.Index).Value)
                ACD.HGB(i) = CBool(.Cells(colHGB.Index).Value)
            End With
        Next i

        Cursor.Current = Cursors.AppStarting
        CoilsRan = False
        MainFrm.RunCoils()
        CoilsRan = True
        Cursor.Current = Cursors.Default
        Me.Close()
    End Sub

End Class
