Option Compare Text

''' <summary>
''' Air-side pressure drop, in. w.c. at standard air, of a plate-fin coil with staggered tubes.
''' Dry friction from the plain fin-and-tube correlation of Wang, Chi and Chang (Int. J. Heat Mass
''' Transfer 43, 2000, 2693-2700); the wet part of the coil carries a retained condensate film on the
''' fins, which thickens them and narrows the air passages. WetPortion (0 dry, 1 wet) blends the two.
''' </summary>
Public Class AirPD

    Private intFPI As Short
    Private intRows As Short
    Private strTubeDia As String
    Private sngFaceVelocity As Single
    Private sngWetPortion As Single

    Private Const FinThickness As Double = 0.006        ' in.
    Private Const CondensateFilm As Double = 0.004      ' in., retained on each fin face when wet
    Private Const StdAirDensity As Double = 1.2014      ' kg/m³ (0.075 lb/ft³)
    Private Const StdAirViscosity As Double = 0.0000182 ' Pa s at 70 °F
    Private Const PaPerInWC As Double = 249.0889

    Public WriteOnly Property FPI() As Short
        Set(ByVal Value As Short)
            intFPI = Value
        End Set
    End Property

    Public WriteOnly Property Rows() As Short
        Set(ByVal Value As Short)
            intRows = Value
        End Set
    End Property

    Public WriteOnly Property TubeDia() As String
        Set(ByVal Value As String)
            strTubeDia = Value
        End Set
    End Property

    ''' <summary>Face velocity of standard air, fpm.</summary>
    Public WriteOnly Property FaceVelocity() As Single
        Set(ByVal Value As Single)
            sngFaceVelocity = Value
        End Set
    End Property

    ''' <summary>Wet fraction of the fin surface, 0 (dry) to 1 (fully wet).</summary>
    Public WriteOnly Property WetPortion() As Single
        Set(ByVal Value As Single)
            sngWetPortion = Value
        End Set
    End Property

    ''' <summary>Air pressure drop, in. w.c.</summary>
    Public Function GetAirPD() As Double
        Dim dblWet As Double = Math.Max(0, Math.Min(1, sngWetPortion))
        Dim dblDry As Double = CorePD(FinThickness)
        If dblWet = 0 Then Return dblDry
        Return (1 - dblWet) * dblDry + dblWet * CorePD(FinThickness + 2 * CondensateFilm)
    End Function

    ''' <summary>Core friction pressure drop, in. w.c., for the given effective fin thickness (in.).</summary>
    Private Function CorePD(ByVal dblFinT As Double) As Double
        Dim dblOD, dblPt, dblPl As Double   ' in.: tube OD after expansion, transverse and row pitch
        Select Case strTubeDia
            Case "3/8"
                dblOD = 0.395 : dblPt = 1.0 : dblPl = 0.866
            Case "1/2"
                dblOD = 0.522 : dblPt = 1.25 : dblPl = 1.0825
            Case Else
                dblOD = 0.647 : dblPt = 1.5 : dblPl = 1.299
        End Select
        If intFPI <= 0 OrElse intRows <= 0 OrElse sngFaceVelocity <= 0 Then Return 0

        Dim dblFp As Double = 1.0 / intFPI                          ' fin pitch, in.
        Dim dblDc As Double = dblOD + 2 * dblFinT                   ' fin collar diameter, in.
        Dim dblDepth As Double = intRows * dblPl
        ' Minimum free flow over frontal area, and total outside area over minimum flow area, per
        ' cell of one tube pitch by one fin pitch.
        Dim dblSigma As Double = (dblPt - dblDc) * (dblFp - dblFinT) / (dblPt * dblFp)
        Dim dblAoOverAc As Double = (2 * (dblPt * dblDepth - intRows * Math.PI * dblDc ^ 2 / 4) +
            intRows * Math.PI * dblDc * (dblFp - dblFinT)) / ((dblPt - dblDc) * (dblFp - dblFinT))

        Dim dblGc As Double = StdAirDensity * sngFaceVelocity * 0.00508 / dblSigma    ' kg/(m² s)
        Dim dblRe As Double = dblGc * dblDc * 0.0254 / StdAirViscosity
        Dim dblLnRe As Double = Math.Log(dblRe)
        Dim dblF1 As Double = -0.764 + 0.739 * dblPt / dblPl + 0.177 * dblFp / dblDc - 0.00758 / intRows
        Dim dblF2 As Double = -15.689 + 64.021 / dblLnRe
        Dim dblF3 As Double = 1.696 - 15.695 / dblLnRe
        Dim dblF As Double = 0.0267 * dblRe ^ dblF1 * (dblPt / dblPl) ^ dblF2 * (dblFp / dblDc) ^ dblF3

        Return dblGc ^ 2 / (2 * StdAirDensity) * dblF * dblAoOverAc / PaPerInWC
    End Function

End Class
