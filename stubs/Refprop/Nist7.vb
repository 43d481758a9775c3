' Stand-in for Nist7, the CoilEngine wrapper of NIST REFPROP 7 (refprop.dll, native Windows, not
' available here). It answers from the managed property core in RefProps.vb (Peng-Robinson EOS).
' Link both files into the project: <Compile Include="..\..\stubs\Refprop\Nist7.vb" />.
Option Strict On
Option Explicit On

''' <summary>Refrigerant properties by REFPROP-style calls: fluid ("R22", "R410A.MIX", "R32.FLD", ...),
''' input spec ("T" or "TQ" = temperature and quality, "PQ" = pressure and quality, "TP", "PH"),
''' units ("E" = °F, psia, Btu/lb, lb/ft³) and the two input values in the spec's order.</summary>
Public Class Nist7

    Public Function Pressure(fluid As String, spec As String, units As String, v1 As Double, v2 As Double) As Double
        Return State(fluid, spec, units, v1, v2).P
    End Function

    Public Function Temperature(fluid As String, spec As String, units As String, v1 As Double, v2 As Double) As Double
        Return State(fluid, spec, units, v1, v2).T
    End Function

    Public Function Enthalpy(fluid As String, spec As String, units As String, v1 As Double, v2 As Double) As Double
        Return State(fluid, spec, units, v1, v2).H
    End Function

    Public Function Density(fluid As String, spec As String, units As String, v1 As Double, v2 As Double) As Double
        Return State(fluid, spec, units, v1, v2).D
    End Function

    Private Function State(fluid As String, spec As String, units As String, v1 As Double, v2 As Double) As RefState
        If Not String.Equals(units, "E", System.StringComparison.OrdinalIgnoreCase) Then
            Throw New System.ArgumentException("Nist7 supports English units (""E"") only, not " & units)
        End If
        Select Case spec.ToUpperInvariant()
            Case "T", "TQ"
                Return RefProps.StateTQ(fluid, v1, v2)
            Case "PQ"
                Return RefProps.StatePQ(fluid, v1, v2)
            Case "TP"
                Return RefProps.StateTP(fluid, v1, v2)
            Case "PH"
                Return RefProps.StatePH(fluid, v1, v2)
            Case Else
                Throw New System.ArgumentException("Nist7 input spec not supported: " & spec)
        End Select
    End Function

End Class
