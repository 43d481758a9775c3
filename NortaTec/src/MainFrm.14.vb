Option Strict Off
Option Explicit On

Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The cursor is restored and CoilsRan set back to True even when RunCoils finds no good
    ''' circuit and returns early.
    ''' </summary>
    Private Sub btnRunCoil_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnRunCoil.Click
        Cursor.Current = Cursors.AppStarting
        ' CoilsRan is False while RunCoils refills the circuit grid, so the grid does not re-run.
        CoilsRan = False
        RunCoils()
        CoilsRan = True
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' One handler serves the Enter event of five controls, so each of them calls
    ''' DisableDesiredControls on focus.
    ''' </summary>
    Private Sub cbCasing_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbCasing.Enter, cbCircuting.Enter, cbConnections.Enter, OptLWT.Enter, OptGPM.Enter
        DisableDesiredControls()
    End Sub

    ''' <summary>
    ''' A changed input: the last results no longer hold.
    ''' </summary>
    Private Sub cbCasing_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbCasing.SelectedIndexChanged, cbCircuting.SelectedIndexChanged, cbTubeSurface.SelectedIndexChanged, txElevation.TextChanged
        ' The extra parentheses pass cbMode.Text as a copy, so ResetDefaults cannot write back to
        ' the mode box even if its parameter is ByRef.
        If bolLoadflag Then ResetDefaults((cbMode.Text))
    End Sub

    Private Sub cbCasing_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cbCasing.KeyPress, cbCircuting.KeyPress, cbRows.KeyPress, cbTubeDia.KeyPress, cbTubeSurface.KeyPress
        ' Typing is blocked; these lists can only be picked from.
        eventArgs.KeyChar = Chr(0)
        eventArgs.Handled = True
    End Sub

    Private Sub cbCasing_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbCasing.Leave, cbCircuting.Leave, cbRows.Leave, cbTubeDia.Leave
        Dim list As ComboBox = eventSender
        ' Text is trimmed only for the check, so a typed " 2 " that matches item "2" stays as
        ' typed; anything unmatched reverts to item 0.
        If Not list.Items.Contains(Trim(list.Text)) Then list.Text = CStr(list.Items(0))
    End Sub

    ''' <summary>
    ''' A connection picked from the sizes LoadMinimizedConnectionData listed becomes the coil's
    ''' connection for the next run.
    ''' </summary>
    Private Sub cbConnections_SelectionChangeCommitted(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbConnections.SelectionChangeCommitted
        ' IndexOf gives -1 for text not in strConnText, and 0 is the blank entry, so k > 0
        ' excludes both. For 30 GPM, entry 3 is two connections of size 1.25, since 30 / 2 = 15
        ' fits the 20 GPM limit of that size.
        Dim k As Integer = strConnText.IndexOf(CStr(cbConnections.SelectedItem))
        If strCoilType <> "ST" AndAlso k > 0 Then
            ACD.DXCircuiting = strConnText(k)
            ACD.CONN = sngConnSize(k)
            ACD.CQTY = intTotalConnQty(k)
        End If
        ' Results are reset on every commit, including steam coils and picks that changed nothing
        ' in ACD.
        ResetDefaults((cbMode.Text))
    End Sub

    Private Sub cbRows_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbRows.Enter
        DisableDesiredControls()
        ' Val gives 0 for an empty or non-numeric rows box.
        iniRows = Val(cbRows.Text)
    End Sub

    Private Sub cbTubeDia_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbTubeDia.Enter
        DisableDesiredControls()
        iniTubeDia = Trim(cbTubeDia.Text)
    End Sub

    Private Sub cbTubeSurface_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbTubeSurface.Enter
        DisableDesiredControls()
        ' strTubeSurface takes the value shown on entry, not the one picked afterwards.
        strTubeSurface = Trim(cbTubeSurface.Text)
    End Sub

    ''' <summary>
    ''' The input box switches between actual and standard airflow; the last results no longer
    ''' hold.
    ''' </summary>
    Private Sub optACFM_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optACFM.CheckedChanged, optSCFM.CheckedChanged
        ' CheckedChanged fires on both buttons of a switch; only the newly checked one passes, so
        ' results reset once.
        If bolLoadflag AndAlso eventSender.Checked Then ResetDefaults((cbMode.Text))
    End Sub

    Private Sub txEDB_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txEDB.Enter
        DisableDesiredControls()
        iniEDB = Val(txEDB.Text)
    End Sub

    Private Sub txEDB_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txEDB.KeyPress, txInputCFM.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' NumbersOnly checks Me.ActiveControl, not eventSender. A key it zeroes is marked handled
        ' below.
        NumbersOnly(Me.ActiveControl, KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    Private Sub txEDB_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txEDB.Leave
        ResetDefaults((cbMode.Text))
        ' The rounded value goes back through Val and Str, which drops a trailing ".0": 75.04
        ' gives "75.0", then 75, then "75".
        txEDB.Text = Trim(Str(Val(String.Format("{0:#.0}", CheckEDB))))
        lblStatus.Text = "Ready"
    End Sub

    Private Sub txElevation_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txElevation.Enter
        DisableDesiredControls()
        lblStatus.Text = "Limits for Elevation: 0 to 15000 ft"
        iniElevation = Val(txElevation.Text)
    End Sub

    ''' <summary>
    ''' The airflow within program limits, then the face velocity it gives on this coil face (which
    ''' may adjust the airflow again).
    ''' </summary>
    Private Sub txInputCFM_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txInputCFM.Leave
        ' Results are reset before CheckCFM and CheckFV run, and the face velocity is checked
        ' after the airflow because it may change the airflow again. 12345.6 CFM shows as
        ' "12,346".
        ResetDefaults((cbMode.Text))
        txInputCFM.Text = String.Format("{0:###,##0}", CheckCFM)
        txFaceVel.Text = String.Format("{0:0}", CheckFV)
        lblStatus.Text = "Ready"
    End Sub

End Class
