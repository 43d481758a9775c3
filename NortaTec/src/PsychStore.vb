''' <summary>
''' One state point of the psychrometric chart, as frmPsychometric.SetStatePoints fills it.
''' </summary>
Public Class PsychStore
    Public PointLabel As String
    Public PointDryBulb As Single
    Public PointWaterVariableName As String
    Public PointWaterVariableValue As Single
    Public PointAirflow As Single
    Public PointAirflowUOM As Short
    Public PointStandardAir As Boolean
    Public PointProcessName As String
    Public PointStartPointNumber As Short
    Public PointSecondPointNumberMIXONLY As Short
End Class
