' Collects psychrometric state points for a coil and shows them on a chart dialog. The
' process-type combo chooses between two cases: a two-point cooling case built from ACD values,
' and a four-point mixing case built partly from the outside-air and return-air text boxes. The
' combo also shows or hides Frame1. Display rebuilds colPointData through SetStatePoints and hands
' it, with ACD.ALTD, to frmPsychometricChart. The two CFM boxes are kept summing to ACD.SCFM: Load
' splits SCFM between them, and leaving either box recomputes the other.
Imports System.Math
Friend Class frmPsychometric
    Inherits System.Windows.Forms.Form
    Dim State As New PsychStore
    ''' <summary>
    ''' PsychStore points are held in the order they are added, and the start and second point
    ''' numbers below refer to these positions.
    ''' </summary>
    Dim colPointData As New Collection 'PsychStore
    Private Sub cboProcessType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cboProcessType.SelectedIndexChanged
        ' Upper-casing makes the match case-insensitive; any other text leaves Frame1 as it was.
        Select Case UCase(cboProcessType.Text)
            Case "COOLING ONLY"
                Frame1.Visible = False
            Case "COOLING WITH MIXING"
                Frame1.Visible = True
        End Select
    End Sub

    Private Sub cmdDisplay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDisplay.Click
        ' Each Display charts the points as they stand now.
        colPointData = New Collection
        SetStatePoints()
        ' Using disposes the chart form once its modal dialog closes.
        Using chart As New frmPsychometricChart(colPointData, ACD.ALTD)
            chart.ShowDialog(Me)
        End Using
    End Sub

    Private Sub cmdReturn_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdReturn.Click
        Me.Close()
    End Sub

    Private Sub frmPsychometric_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Enter (13) is turned into a Tab so focus moves to the next control.
        If KeyAscii = 13 Then
            SendKeys.SendWait("{TAB}")
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        ' KeyAscii is not changed above, so Handled is set only when the incoming character was
        ' already 0.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub frmPsychometric_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.CompanyName & " Coils - State Points"
        ' The second box takes the remainder so the two always sum to SCFM; for example, SCFM 1001
        ' gives 500 and 501.
        _txtPointCFM_0.Text = Int(ACD.SCFM / 2)
        _txtPointCFM_1.Text = Int(ACD.SCFM - Int(ACD.SCFM / 2))
    End Sub

    ''' <summary>
    ''' If the combo text matches neither case, nothing is added and the chart receives an empty
    ''' collection.
    ''' </summary>
    Private Sub SetStatePoints()
        Select Case UCase(cboProcessType.Text)
            Case "COOLING ONLY"
                'Enthalpy Point Label E = Entering R = Return L = Leaving C = Cooling

                'Begin logic collecting data for cooling C Data

                State = New PsychStore

                With State
                    .PointLabel = "ENT"
                    .PointDryBulb = ACD.EDB
                    .PointWaterVariableName = "WB"
                    .PointWaterVariableValue = ACD.EWB
                    .PointAirflow = ACD.SCFM
                    .PointAirflowUOM = 0
                    .PointStandardAir = True
                    .PointProcessName = "Add State Point"
                    .PointStartPointNumber = 0 'Ignore This
                    .PointSecondPointNumberMIXONLY = 0 'Ignore This
                    colPointData.Add(State)
                End With

                State = New PsychStore
                With State
                    .PointLabel = "LVG"
                    .PointDryBulb = ACD.LDB
                    .PointWaterVariableName = "WB"
                    .PointWaterVariableValue = ACD.LWB
                    .PointAirflow = ACD.SCFM
                    .PointAirflowUOM = 0
                    .PointStandardAir = True
                    .PointProcessName = "Cooling Coil"
                    .PointStartPointNumber = 0 'Ignore This
                    .PointSecondPointNumberMIXONLY = 0 'Ignore This
                    colPointData.Add(State)
                End With

            Case "COOLING WITH MIXING"
                'Enthalpy Point Label O = Outside R = Return M = Mixed L = Leaving C = Cooling

                State = New PsychStore
                With State
                    .PointLabel = "O/A"
                    ' CType from text throws on an empty or non-numeric box, since nothing here
                    ' validates the input.
                    .PointDryBulb = CType(_txtPointDryBulb_0.Text, Single)
                    .PointWaterVariableName = "WB"
                    .PointWaterVariableValue = CType(_txtPointWetBulb_0.Text, Single)
                    .PointAirflow = CType(_txtPointCFM_0.Text, Single)
                    .PointAirflowUOM = 0
                    .PointStandardAir = True
                    .PointProcessName = "Add State Point"
                    .PointStartPointNumber = 0 'Ignore This
                    .PointSecondPointNumberMIXONLY = 0 'Ignore This
                    colPointData.Add(State)
                End With

                State = New PsychStore
                With State
                    .PointLabel = "R/A"
                    .PointDryBulb = CType(_txtPointDryBulb_1.Text, Single)
                    .PointWaterVariableName = "WB"
                    .PointWaterVariableValue = CType(_txtPointWetBulb_1.Text, Single)
                    .PointAirflow = CType(_txtPointCFM_1.Text, Single)
                    .PointAirflowUOM = 0
                    .PointStandardAir = True
                    .PointProcessName = "Add State Point"
                    .PointStartPointNumber = 0 'Ignore This
                    .PointSecondPointNumberMIXONLY = 0 'Ignore This
                    colPointData.Add(State)
                End With

                State = New PsychStore
                With State
                    .PointLabel = "MIX"
                    ' The MIX point carries no values of its own; with start number 0 and second
                    ' number 1 it names O/A and R/A, which sit at zero-based positions 0 and 1.
                    .PointDryBulb = 0
                    .PointWaterVariableName = "WB"
                    .PointWaterVariableValue = 0
                    .PointAirflow = 0
                    .PointAirflowUOM = 0
                    .PointStandardAir = True
                    .PointProcessName = "Air Mixing"
                    .PointStartPointNumber = 0 'Ignore This
                    .PointSecondPointNumberMIXONLY = 1 '- Define, 1 because my datum from previous array is at element 1)
                    colPointData.Add(State)
                End With

                State = New PsychStore
                With State
                    .PointLabel = "LVG"
                    .PointDryBulb = ACD.LDB
                    .PointWaterVariableName = "WB"
                    .PointWaterVariableValue = ACD.LWB
                    .PointAirflow = 0
                    .PointAirflowUOM = 0
                    .PointStandardAir = True
                    .PointProcessName = "Cooling Coil"
                    ' MIX was added third, so it sits at zero-based position 2, and reordering the
                    ' Add calls above would shift these references.
                    .PointStartPointNumber = 2 '- Define Starting Point, 2 because my datum from previous array is at element 2)
                    .PointSecondPointNumberMIXONLY = 0 '- Ignore This
                    colPointData.Add(State)
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Leaving either CFM box rebalances the pair through PointCFM, passing which box was edited.
    ''' </summary>
    Private Sub _txtPointCFM_0_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txtPointCFM_0.Leave
        PointCFM(0)
    End Sub

    Private Sub _txtPointCFM_1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txtPointCFM_1.Leave
        PointCFM(1)
    End Sub

    ''' <summary>
    ''' The edited box's value is truncated to a whole number, and the other box is set to SCFM
    ''' minus that value.
    ''' </summary>
    Private Sub PointCFM(ByVal index As Integer)
        Dim TmpCFM2 As Integer
        Dim TmpCFM1 As Integer

        Select Case index
            Case 0
                ' CDbl throws on empty or non-numeric text.
                TmpCFM1 = Int(CDbl(_txtPointCFM_0.Text))
            Case Else
                TmpCFM1 = Int(CDbl(_txtPointCFM_1.Text))
        End Select

        ' For example, SCFM 2000 and an entry of 1200 give 800. An entry above SCFM gives a
        ' negative remainder.
        TmpCFM2 = ACD.SCFM - TmpCFM1

        If index = 0 Then
            ' Str puts a leading space before non-negative numbers, so the boxes show values such
            ' as " 1200".
            _txtPointCFM_0.Text = String.Format("{0:0}", Str(TmpCFM1))
            _txtPointCFM_1.Text = String.Format("{0:0}", Str(TmpCFM2))
        Else
            _txtPointCFM_1.Text = String.Format("{0:0}", Str(TmpCFM1))
            _txtPointCFM_0.Text = String.Format("{0:0}", Str(TmpCFM2))
        End If
    End Sub
    Private Sub SetSelLength(ByRef TempControl As System.Windows.Forms.Control)
        If Not TypeOf TempControl Is TextBox Then Exit Sub
    End Sub
    Private Sub Frame2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub
End Class
