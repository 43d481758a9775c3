' Turns US engineering quantities into metric display strings, and parses tube diameter and tube
' spacing text. ConvertUSToMetric picks a factor and number format by unit key, and
' ConvertTubeSpacingToMetric passes it each inch value it parses. Spacing output depends on the
' module field strCoilType, which must be set before that call.
Partial Module Coil_General
    Public Function ConvertUSToMetric(ByVal sUnits As String, ByVal value As Double) As String
        Dim strMetricUnits As String = value

        ' Keys match case-insensitively, and a trailing 1 changes the decimals: 2 gives "50.80 mm"
        ' for INCH and "50.800 mm" for INCH1. Unknown keys return the bare number with no unit.
        Select Case sUnits.ToUpper

            Case "INCH"
                strMetricUnits = (value * 25.4).ToString("F2") & " mm"
            Case "INCH1"
                strMetricUnits = (value * 25.4).ToString("F3") & " mm"
            Case "CFM"
                strMetricUnits = (value * 0.00047194745).ToString("F2") & " m^3/s"
            Case "FT1"
                strMetricUnits = (value * 0.3048).ToString("F1") & " m"
            Case "FT"
                strMetricUnits = (value * 0.3048).ToString("N0") & " m"
            Case "F1"
                strMetricUnits = ((value - 32) * 5 / 9).ToString("F1") & " °C"
            Case "F"
                ' Rounds, then prints with the default format, so 212 gives "100 °C" while F1
                ' gives "100.0 °C".
                strMetricUnits = Math.Round((value - 32) * 5 / 9, 1).ToString & " °C"
            Case "F-SH"
                ' No 32 offset, so this converts a temperature difference: 18 gives "10.0 °C".
                strMetricUnits = (value * 5 / 9).ToString("F1") & " °C"
            Case "SQ.FT"
                strMetricUnits = String.Format("{0:0.0#} sq.m", value * 0.092903)
            Case "GPM"
                strMetricUnits = (value * 0.0631).ToString("F1") & " L/s"
            Case "BTU/HR"
                strMetricUnits = (value * 0.00029307107).ToString("N0") & " kW"
            Case "FPM"
                strMetricUnits = (value * 0.00508).ToString("F1") & " m/s"
            Case "IN.WG"
                strMetricUnits = (value * 248.84).ToString("N2") & " pa"
            Case "FPS"
                strMetricUnits = (value * 0.3048).ToString("F1") & " m/s"
            Case "FT H2O"
                strMetricUnits = (value * 2.986).ToString("F1") & " kPa"
            Case "TON"
                ' The input is rounded to two places before scaling, and no unit is appended.
                strMetricUnits = (Math.Round(value, 2) * 3.517).ToString("F2")
            Case "PSIG1"
                strMetricUnits = (value * 6.895).ToString("F2") & " kPa"
            Case "PSIG"
                strMetricUnits = (value * 6.895).ToString & " kPa"
            Case "LBS/HR"
                strMetricUnits = (value * 0.453592).ToString("N0") & " kg/h"
            Case "LBS"
                strMetricUnits = (value * 0.453592).ToString("N2")
            Case "FT2·H·°F/BTU"
                strMetricUnits = (value * 0.17611).ToString("F5") & " (m^2·°C)/W"
            Case "INCHES/FIN"
                ' The value is inverted before scaling: 0.1 gives "254.0 mm/fin".
                strMetricUnits = (1 / value * 25.4).ToString("F1") & " mm/fin"
            Case Else
                strMetricUnits = value.ToString
        End Select

        Return strMetricUnits

    End Function

    Public Function ConvertTubeDiaToDouble(ByVal strTubeDia As String) As Double
        ' Exact, case-sensitive match; any other text returns 0.5, the same as "1/2".
        Select Case strTubeDia
            Case "1/2"
                Return 0.5
            Case "3/8"
                Return 0.375
            Case "5/8"
                Return 0.625
            Case "1-1/8"
                Return 1.125
            Case Else
                Return 0.5
        End Select
    End Function

    Public Function ConvertTubeSpacingToMetric(ByVal strTubeSpacing As String) As String

        Dim strReturnTubeSpacing As String = ""
        Dim arTubeSpacing() As String
        ' Each part must end in a two-character suffix, which is cut off before parsing:
        ' "1.5inx1.25in" gives "38.10 mm x 31.75 mm".
        arTubeSpacing = strTubeSpacing.Split("x")

        If (String.IsNullOrEmpty(strTubeSpacing) OrElse arTubeSpacing.Length <> 2) Then Return ""

        Try
            ' For ST coils, the second part is copied as trimmed text instead of converted.
            If strCoilType = "ST" Then
                strReturnTubeSpacing = ConvertUSToMetric("INCH", Double.Parse(arTubeSpacing(0).Trim.Substring(0, arTubeSpacing(0).Length - 2))) + " x " + arTubeSpacing(1).Trim
            Else
                strReturnTubeSpacing = ConvertUSToMetric("INCH", Double.Parse(arTubeSpacing(0).Trim.Substring(0, arTubeSpacing(0).Length - 2))) + " x " + ConvertUSToMetric("INCH", Double.Parse(arTubeSpacing(1).Trim.Substring(0, arTubeSpacing(1).Length - 2)))

            End If
            ConvertTubeSpacingToMetric = strReturnTubeSpacing

        Catch ex As Exception
            ConvertTubeSpacingToMetric = ""
        End Try


    End Function
End Module
