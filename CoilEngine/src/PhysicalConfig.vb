Option Compare Text
Option Explicit On

Imports System.Math

''' <summary>
''' Derives tube counts, fin and tube areas, circuit layouts, connection size and fin and tube
''' resistances for one coil. Set the write-only inputs, call SetPhysicalProperties, then the Calc
''' and Get members, which read its results.
''' </summary>
Public Class PhysicalConfig

#Region "Constructor"
    Public Sub New()
    End Sub
#End Region

#Region "Variables"
    Dim bolProgramLimits As Boolean
    '** Inputs **
    Dim strFinM As String              'Fin material
    Dim strTD As String                'Tube Diameter
    Dim strManuf As String             'Manufacturer
    Dim strHand As String              'Manufacturer's handing
    Dim strCoilType As String          'Coil Type
    Dim sngTubeWallThk As Single       'Tube wall thickness
    Dim strTubeSurface As String       'Surface Type 
    Dim sngFH As Single                'Face height
    Dim sngFinT As Single              'Fin thickness
    Dim intNumberOfTubesInFace As Long 'Number of tubes in face
    Dim intGoodPhysicalCircuits As Long 'Number of Good Physical Circuits
    Dim intNumberOfTotalTubes As Short 'Total number of tube in face, all rows
    Dim intFPI As Short                'Fpi
    Dim intNumRows As Short            'Number of rows
    Dim intTubesLeft As Short          'Number of tubes left
    Dim sngMyGPM As Single             'GPM
    Dim MySerp(,) As Single           'Physical Circuit Array

    '** Outputs **
    Dim sngConnSize As Single            'Connection Size
    Dim intConnQty As Short              'Connection Qty
    Dim sngTubeOD As Single              'Tube OD
    Dim sngTubeID As Single              'Tube ID
    Dim sngTubeSpacing As Single         'Tube spacing
    Dim sngA0OverAfNr As Single          'A0/Af
    Dim sngTubeSpacingH As Single        'Tube horizontal spacing
    Dim sngNumberOfHoles As Single       'Hub side length
    Dim sngSurfaceRatio As Single        'Surface ratio
    Dim AreaSecondary As Single
    Dim AreaPrimary As Single
    Dim InternalArea As Single
    Dim sngKt As Single                  'Thermal conductivity of tube
    Dim sngKf As Single                  'Thermal conductivity of fin
    Dim sngKb As Single                  'Thermal/mechanical effectiveness of fin-tube bond
    ''' <summary>
    ''' Freezing points in degrees Fahrenheit, with 0% matching water's 32.
    ''' </summary>
    Public Const PropyleneFreezingPoint0Degrees As Single = 32         '0% Propylene
    Public Const PropyleneFreezingPoint10Degrees As Single = 26        '10% Propylene
    Public Const PropyleneFreezingPoint20Degrees As Single = 18        '20% Propylene
    Public Const PropyleneFreezingPoint30Degrees As Single = 7         '30% Propylene
    Public Const PropyleneFreezingPoint40Degrees As Single = -8        '40% Propylene
    Public Const PropyleneFreezingPoint50Degrees As Single = -29       '50% Propylene
    Public Const PropyleneFreezingPoint60Degrees As Single = -55       '60% Propylene
    Public Const EthyleneFreezingPoint0Degrees As Single = 32         '0% Ethylene
    Public Const EthyleneFreezingPoint10Degrees As Single = 23        '10% Ethylene
    Public Const EthyleneFreezingPoint20Degrees As Single = 14        '20% Ethylene
    Public Const EthyleneFreezingPoint30Degrees As Single = 2         '30% Ethylene
    Public Const EthyleneFreezingPoint40Degrees As Single = -13        '40% Ethylene
    Public Const EthyleneFreezingPoint50Degrees As Single = -36       '50% Ethylene
    Public Const EthyleneFreezingPoint60Degrees As Single = -70       '60% Ethylene

#End Region

#Region "Subs"
    ''' <summary>
    ''' Must run before CalcPhysicalCircuits, CalcBoosterPhysicalCircuits, GetRm and GetRmd, which
    ''' read the counts and areas set here. Only "1/2" and "5/8" set diameter-dependent values; any
    ''' other diameter leaves those fields as they were, zero on a new instance.
    ''' </summary>
    Public Sub SetPhysicalProperties()
        sngKt = 226
        Select Case strFinM
            '** Thermal conductivity of fin material
            Case "AL"
                ' Option Compare Text makes this match "al" as well. Every other fin material gets
                ' the tube value 226.
                sngKf = 128.3
            Case Else
                sngKf = 226
        End Select

    'Thermal/mechanical effectiveness of fin-tube bond
    Select Case strTD
        Case "1/2"
            sngKb = 15 'BTU/hr*ft*F
        Case "5/8"
            sngKb = 15 'BTU/hr*ft*F
    End Select
    '***** Fin Spacing and Face Area
    'number of tubes in face,length of the evaporator in each circuit and number
    'of circuits
    SetNumberOfTubesInFace()
    '** Fin and Tube Areas **
    'set physical tube characteristics and compute fin and tube areas 
    SetFinAndTubeAreas()
    End Sub

    Private Sub SetFinAndTubeAreas()
        'Set tube physical properties and compute fin and tube areas.
        '* Input Variables Required:
        '*   strTD          = Tube diameter (character)
        '*   intFPI         = Number of fins per inch
        '*   sngFinT        = fin thickness (in.)
        '*   sngTubeWallThk = tube wall thickness (in.)
        '* Output Variables:
        '*   sngTubeOD        = tube outer diameter (in.)
        '*   sngTubeID        = tube wall inner diameter (in.)
        '*   sngTubeSpacingH  = Horizontal tube spacing to c-c (in.)
        '*   sngNumberOfHoles = Hub length - number of bends
        '*   sngSurfaceRatio  = Surface ratio A0/Ai for tubes
        Dim x As Double
        '** Set tube properties **
        Select Case strTD
            Case "1/2"
                sngTubeOD = 0.522 'unified fin coil and HT codes
                sngTubeSpacingH = 1.0825
                sngNumberOfHoles = 9.6 'number of bends per hub length
            Case "5/8"
                sngTubeOD = 0.647
                sngTubeSpacingH = 1.299
                sngNumberOfHoles = 8
        End Select
        ' Example: OD 0.522 with a 0.016 wall gives ID 0.490. A wall of half the OD or more makes
        ' ID zero or negative, and the Log(OD/ID) terms in GetRm and GetRmd are then not finite.
        sngTubeID = sngTubeOD - 2 * sngTubeWallThk

        '** Compute fin and tube areas **
        AreaSecondary = intFPI * 12 * (12 * sngTubeSpacingH / 72 - sngNumberOfHoles * (sngTubeOD + 2 * sngFinT) ^ 2 / 91.68)

        '* Change 10/99
        x = (1 - sngFinT * intFPI) / intFPI

        ' x above is the clear gap between fins, 1/FPI minus fin thickness: 8 FPI with 0.006 fins
        ' gives 0.119. An FPI of zero makes x a division by zero.
        AreaPrimary = (sngNumberOfHoles * 12 * sngTubeOD - sngNumberOfHoles * 12 * intFPI * sngFinT * (sngTubeOD - 2 * x)) / 45.84
        InternalArea = sngTubeID * sngNumberOfHoles * 12 / 45.84
        ' Total outside area is fin area plus tube area.
        sngA0OverAfNr = AreaSecondary + AreaPrimary
        ' Outside over inside area. A zero ID makes InternalArea zero and divides by zero here.
        sngSurfaceRatio = sngA0OverAfNr / InternalArea

    End Sub

    Private Sub SetNumberOfTubesInFace()
        ' @note This is why we get (9) in H7 of WD
        Select Case strTD
            Case "1/2"
                sngTubeSpacing = 1.25
            Case "5/8"
                sngTubeSpacing = 1.5
        End Select


        ' Only the two listed diameters set a spacing, so any other leaves this a division by
        ' zero. Int truncates: face height 24 at 1.25 spacing gives 19.2, so 19 tubes.
        intNumberOfTubesInFace = Int(sngFH / sngTubeSpacing) 'GH23
        If intNumRows = 1 Then
            ' A single row is forced to an even count, so 19 becomes 18.
            intNumberOfTubesInFace = Int(intNumberOfTubesInFace / 2) * 2  'GH23
        End If
        ' Narrowed to Short, so totals above 32767 overflow.
        intNumberOfTotalTubes = intNumberOfTubesInFace * intNumRows  'GH24
    End Sub

    Function GetRmd(ByRef dblMyRad As Double)
        Dim T, T1, Tw, Ti, tw1, Ho, Wr, c1, c2, c2l, c2p, rc, c3, c4, num, Rm_denom, d1, d2, rm2 As Double
        Dim intTerm As Short = 0

        '*****Rem Use method described in TransacXon Part D, GW-325,Tavg must be converted to Rm

        rc = Sqrt(12 * sngTubeSpacingH / (3.1416 * sngNumberOfHoles))


        ' rc is the radius of a circle whose area is 12*sngTubeSpacingH/sngNumberOfHoles, about
        ' 0.656 for the 1/2 tube. T1 is half of tube OD plus two fin thicknesses.
        T1 = (sngTubeOD + 2 * sngFinT) / 2
        '** Conversion of units **
        Tw = rc / 12 'wd
        Ti = T1 / 12

        tw1 = sngFinT / 12
        ' A zero dblMyRad divides by zero. dblMyRad is ByRef but is never written.
        Ho = 1 / dblMyRad
        'calculate the channel coefficients
        c1 = (Tw - Ti) * Sqrt(2 * Ho / (sngKf * tw1))
        'circular channel
        Wr = Tw / Ti
        ' Wr = 1, outer radius equal to root radius, makes the Wr - 1 divisors in the loop zero.
        c2l = 1 + c1 * c1 * (Wr + 3) / (12 * (Wr + 1))

        'Exact coefficient, linear region
        c2p = 1 + 0.5 * c1 ^ 2

        c2 = c2l / c2p
        c3 = 1
        c4 = 0
        num = 0.5 * c1 ^ 2
        ' Series loop. num, c4 and c3 hold the last three d1 terms, and c2 is the ratio of the two
        ' partial sums. It stops once c2 moves by 0.0001 or less between terms, with no iteration
        ' cap.
        Do
            intTerm += 1
            T = c2
            d1 = (num * (intTerm + 1) ^ 2 + c4 * Wr * c1 * c1 / (Wr - 1) - c3 * c1 * c1) / (Wr * (intTerm + 2) * (intTerm + 1) / (Wr - 1))
            d2 = 2 / (Wr + 1) * (Wr / (intTerm + 3) - (Wr - 1) / (intTerm + 4))
            c2l = c2l + d1 * d2
            c2p = c2p + d1
            c2 = c2l / c2p
            c3 = c4
            c4 = num
            num = d1
        Loop Until Math.Abs(T - c2) <= 0.0001
        ' Turns fin efficiency into overall surface efficiency: (c2*AreaSecondary + AreaPrimary)
        ' over the total area, since sngA0OverAfNr is their sum.
        c2 = (c2 * AreaSecondary + AreaPrimary) / sngA0OverAfNr
        ' Fin resistance is (1 - eta)/eta times dblMyRad. Eta 0.8 with dblMyRad 0.5 gives 0.125.
        rm2 = (1 - c2) / c2 * dblMyRad 'wd
        '* Rm reflecting critical tube radius effect
        Rm_denom = sngSurfaceRatio * sngTubeID * Log(sngTubeOD / sngTubeID) / (24 * sngKt)

        ' The result is typed Object because no return type is declared.
        GetRmd = rm2 + Rm_denom


    End Function

    ''' <summary>
    ''' Fa scales the fin parameter T and also divides the fin term, so a zero Fa divides by zero.
    ''' </summary>
    Function GetRm(ByRef Fa As Double) As Double
        '** Compute specific heat resistance for dry coils

        Dim Rc, Rp, Rw, Wp, T, C, Rm_denom, d, c2, Num, Den, InPerFt As Double

        '*****Rem Use method described in TransacXon Part D, GW-325,Tavg must be converted to Rm
        InPerFt = 12
        ' Same equivalent outer radius as rc in GetRmd.
        Rc = Sqrt(sngTubeSpacingH * InPerFt / (3.1416 * sngNumberOfHoles)) 'D8 
        Rp = (sngTubeOD + 2 * sngFinT) / 2        'D9

        ' Rc must exceed Rp, because equal radii make the divisor in C zero. Rw is the radial fin
        ' length at this point.
        Rw = Rc - Rp         'D12
        T = Rw * Sqrt(Fa / (6 * sngKf * sngFinT))       'FS202
        C = T / (Rc / Rp - 1)         'G14 / (F14 / D14 - 1)
        Wp = C * (Rc / Rp)    'E14
        ' Rw is reused here. From this line it holds I1(Wp)/k1(Wp), not the radial fin length.
        Rw = I1(Wp) / k1(Wp)        'H14
        ' Wp/C equals Rc/Rp, so the bracket is 1 minus the radius ratio squared.
        d = 2 / (C * (1 - Wp / C * (Wp / C)))   'C14
        ' K0 and k1 return 0 for arguments of zero or less.
        T = (I1(C) - Rw * k1(C)) / (I0(C) + Rw * K0(C))      'FS201
        c2 = d * T      'FS23
        ' Num is overall surface efficiency, as in GetRmd.
        Num = (c2 * AreaSecondary + AreaPrimary) / sngA0OverAfNr
        Den = (1 - Num) / Num / Fa  'F37
        '* Rm reflecting critical tube radius effect
        Rm_denom = sngSurfaceRatio * sngTubeID / 24 / sngKt * Log(sngTubeOD / sngTubeID)

        GetRm = Den + Rm_denom

    End Function

    Sub GetConnectionBasedOnGPM()
        'This is the old topdown.bas new getconnection or something like that.

        intConnQty = 1
        ' The first matching Case wins, so a flow exactly on a boundary takes the smaller size: 20
        ' gives 1.25 and 35 gives 1.5. Zero or negative flow gives 1, and above 170 gives two 3
        ' connections.
        Select Case sngMyGPM
            Case Is <= 11
                sngConnSize = 1
            Case 11 To 20
                sngConnSize = 1.25
            Case 20 To 35
                sngConnSize = 1.5
            Case 35 To 65
                sngConnSize = 2
            Case 65 To 115
                sngConnSize = 2.5
            Case 115 To 170
                sngConnSize = 3
            Case Else
                sngConnSize = 3
                intConnQty = 2

        End Select
    End Sub

    ''' <summary>
    ''' Lists up to three fixed layouts in MySerp rows 1 to 3; row 0 and column 0 are unused.
    ''' Columns are: 1 rows per tubes wide to four places, 2 tubes wide, 3 circuit count, 4 to 6
    ''' zero, 7 tubes left over. Needs intNumberOfTotalTubes from SetPhysicalProperties.
    ''' </summary>
    Sub CalcBoosterPhysicalCircuits()
        MySerp = New Single(3, 7) {} 'this is the array holder ie A1 then Assign values to x later
        Dim intRows As Short, intTubesWide As Short, intNos As Short    'this is our FV array

        intRows = intNumRows
        intGoodPhysicalCircuits = 0
        intTubesWide = CType(intNumberOfTotalTubes, Short) 'gh24

        intNos = 1
        intTubesLeft = CType(intNumberOfTotalTubes - intNos * intTubesWide, Short)
        intGoodPhysicalCircuits += 1
        ' Converting the scaled ratio to Integer rounds to nearest, half to even, and dividing by
        ' 10000 keeps four places. 3 rows over 7 tubes gives 0.4286.
        MySerp(intGoodPhysicalCircuits, 1) = CType(CType(intRows / intTubesWide * 10000, Integer) / 10000, Single) 'round off
        MySerp(intGoodPhysicalCircuits, 2) = intTubesWide
        MySerp(intGoodPhysicalCircuits, 3) = intNos
        MySerp(intGoodPhysicalCircuits, 4) = 0
        MySerp(intGoodPhysicalCircuits, 5) = 0
        MySerp(intGoodPhysicalCircuits, 6) = 0
        MySerp(intGoodPhysicalCircuits, 7) = intTubesLeft

        If intRows > 1 Then
            ' CType rounds half to even, so 37 tubes give 18 wide and 1 left.
            intTubesWide = CType(intNumberOfTotalTubes / 2, Short)
            intNos = 2
            intTubesLeft = CType(intNumberOfTotalTubes - intNos * intTubesWide, Short)

            intGoodPhysicalCircuits += 1
            MySerp(intGoodPhysicalCircuits, 1) = CType(CType(intRows / intTubesWide * 10000, Integer) / 10000, Single)
            MySerp(intGoodPhysicalCircuits, 2) = intTubesWide
            MySerp(intGoodPhysicalCircuits, 3) = intNos
            MySerp(intGoodPhysicalCircuits, 4) = 0
            MySerp(intGoodPhysicalCircuits, 5) = 0
            MySerp(intGoodPhysicalCircuits, 6) = 0
            MySerp(intGoodPhysicalCircuits, 7) = intTubesLeft


        End If

        ' Adds a layout two tubes per row wide only when face height exceeds 6, or equals 6 with
        ' one row. CType rounds the circuit count to nearest, where CalcPhysicalCircuits truncates
        ' with Int.
        If sngFH > 6 Or (sngFH = 6 And intRows = 1) Then

            intTubesWide = CType(intRows * 2, Short)
            intNos = CType(intNumberOfTotalTubes / intTubesWide, Short)
            intTubesLeft = CType(intNumberOfTotalTubes - intNos * intTubesWide, Short)

            intGoodPhysicalCircuits += 1
            MySerp(intGoodPhysicalCircuits, 1) = CType(CType(intRows / intTubesWide * 10000, Integer) / 10000, Single)
            MySerp(intGoodPhysicalCircuits, 2) = intTubesWide
            MySerp(intGoodPhysicalCircuits, 3) = intNos
            MySerp(intGoodPhysicalCircuits, 4) = 0
            MySerp(intGoodPhysicalCircuits, 5) = 0
            MySerp(intGoodPhysicalCircuits, 6) = 0
            MySerp(intGoodPhysicalCircuits, 7) = intTubesLeft

        End If
    End Sub

    ''' <summary>
    ''' Fills MySerp from index 1 with candidate layouts, using the same columns as
    ''' CalcBoosterPhysicalCircuits; the array holds 20 rows. Widths step by 2 from a start chosen
    ''' by row count and hand, so each search keeps the parity of its start.
    ''' </summary>
    Sub CalcPhysicalCircuits()
        '** Variables
        ' intNumRows - Number of Rows
        ' intGoodPhysicalCircuits - Number of intGoodPhysicalCircuits
        ' intNumberOfTotalTubes - Total number of tubes in the face
        ' intTubesLeft - Number of tubes left
        ' strCoilType - Coil Type
        Dim intFV As Short, intTubesWide As Short, intNos As Short, intDONE As Short
        Dim TRUE1 As Boolean = True

        '***** CHECK FOR LOCATION OF POSSIBLE CONFIGURATIONS
        'need to calculate max # of tubes wide once intected into convert
        MySerp = New Single(20, 7) {} 'this is the array holder ie A1 then Assign values to x later

        'look right to left in MOST VB control objects (But arrays start at 0 looking from left)
        intFV = intNumRows
        intGoodPhysicalCircuits = 0

        ' InStr returns the match position, so any hand containing SAME takes this branch. Zero
        ' means not found.
        If InStr(strHand, "SAME") Then '*** HAND IS S X-AS 'MIRROR??
            intTubesWide = 0

            If intFV = 1 Then
                intTubesWide = 2
            End If
            'Added here because we can divide by 2 below in the enclosing branch. gets rounding error and misses a 3 circuit.
            If intFV = 2 Then intTubesWide = 2
            If intFV = 3 Then intTubesWide = 2
            If intFV = 5 Then intTubesWide = 4
            If bolProgramLimits = TRUE1 Then
                If intFV = 6 Then intTubesWide = 4
            Else
                If intFV = 6 Then intTubesWide = 2
            End If
            If intFV = 7 Then intTubesWide = 4
            If intFV = 9 Then intTubesWide = 6
            If intFV = 10 Then intTubesWide = 6
            If intFV = 11 Then intTubesWide = 6
            If intFV = 14 Then intTubesWide = 8
            ' Other row counts start at half, and CType rounds half to even: 8 rows start at 4, 13
            ' rows at 6.
            If intTubesWide = 0 Then intTubesWide = CType(intFV / 2, Short)

            Do While intTubesWide <= intNumberOfTotalTubes
                ' Int truncates, so intTubesLeft is the remainder. 37 tubes at 6 wide give 6
                ' circuits and 1 left.
                intNos = CType(Int(intNumberOfTotalTubes / intTubesWide), Short)
                If intNos = 0 Then Exit Do
                intTubesLeft = CType(intNumberOfTotalTubes - (intNos * intTubesWide), Short)

                'Deflate last single cricuit in the cw, hw, dx or cx cases
                If (strCoilType = "DX" Or strCoilType = "CX") And intNos = 1 Then
                    intTubesLeft = 0
                    intTubesWide = intNumberOfTotalTubes
                End If

                intDONE = 0


                ' Accepted cases: an exact fit in two circuits or fewer; more than two circuits
                ' with a nonzero remainder within 2 of a full width, where CW and HW count the
                ' remainder as one more circuit; more than two circuits with 4 or fewer left; or
                ' one CW or HW circuit with 1 left. Anything else sets intDONE to 2 and is
                ' skipped.
                If intNos <= 2 And intTubesLeft = 0 Then
                ElseIf intNos > 2 And (intTubesWide - intTubesLeft) <= 2 And intTubesLeft <> 0 Then
                    If strCoilType = "CW" Then intNos = CType(intNos + 1, Short) 'converted to a cw if only 1
                    If strCoilType = "HW" Then intNos = CType(intNos + 1, Short)
                ElseIf intNos > 2 And intTubesLeft <= 4 Then
                ElseIf intNos = 1 And (strCoilType = "CW" Or strCoilType = "HW") And intTubesLeft = 1 Then

                    If intFV = 1 Or intFV = 3 Or intFV = 5 Then     '* if fv is single row 
                        '** Ok 
                    End If

                Else
                    intDONE = 2

                End If

                ' DX and CX accept only exact fits, and DX also needs at least two circuits.
                If (strCoilType = "DX" Or strCoilType = "CX") And intTubesLeft <> 0 Then intDONE = 2

                If strCoilType = "DX" And intNos < 2 Then intDONE = 2 'updated from 1 to 2 20090322
                If intDONE < 2 Then

                    ' Only layouts with rows over tubes wide of 2 or less are stored. 6 rows at 2
                    ' wide gives 3 and is dropped.
                    Dim Row As Single = CType(CType(intFV / intTubesWide * 10000, Integer) / 10000, Single)
                    '** Only Use Configurations with 2 Rows or Less
                    If Row <= 2 Then
                        intGoodPhysicalCircuits += 1
                        'have parallel array (with set dimensions)
                        MySerp(intGoodPhysicalCircuits, 1) = Row
                        MySerp(intGoodPhysicalCircuits, 2) = intTubesWide
                        MySerp(intGoodPhysicalCircuits, 3) = intNos
                        MySerp(intGoodPhysicalCircuits, 4) = 0
                        MySerp(intGoodPhysicalCircuits, 5) = 0
                        MySerp(intGoodPhysicalCircuits, 6) = 0
                        MySerp(intGoodPhysicalCircuits, 7) = intTubesLeft
                    End If
                End If
                    '** End of Searching for Correct Configurations
                    '** Quit Loop If the Physical Circuits Top out
                    If intDONE = 4 Then
                        Exit Do
                    End If

                    '** Increment Loop
                    intTubesWide = CType(intTubesWide + 2, Short)

                    '** Check for End of Loop
                    If Not bolProgramLimits Then
                        ' Program limits cap width at 60 and the list at 30. Without them the caps
                        ' are 120 and 60.
                        If intTubesWide > 120 Or intGoodPhysicalCircuits = 60 Then
                            Exit Do
                        End If
                    Else
                        If intTubesWide > 60 Or intGoodPhysicalCircuits = 30 Then
                            Exit Do
                        End If
                    End If
            Loop

        Else
            '*** IF HAND IS NOT SAME (MIRROR??) BUT RIGHT/LEFT

            '** Set Tubes wide according to FV (starting value)

            intTubesWide = 0


            If intFV = 1 Then
                intTubesWide = 1
                ' Even-count test, so a single row ends up with an odd count of tubes in face.
                ' Only intNumberOfTubesInFace changes here. intNumberOfTotalTubes, which drives
                ' the loop, keeps its earlier value.
                If intNumberOfTubesInFace / 2 = Int(intNumberOfTubesInFace / 2) Then
                    intNumberOfTubesInFace -= 1
                End If
            End If 'GH23 defined earlier
            
            'Again added here. Can get rounding err and miss a circuitn.9 /2 = 4.5 but rounds up to 5 and misses circuit
            If intFV = 3 Then intTubesWide = 3
            If intFV = 4 Then intTubesWide = 3
            If intFV = 5 Then intTubesWide = 3
            If intFV = 7 Then intTubesWide = 5
            If intFV = 8 Then intTubesWide = 5
            If intFV = 9 Then intTubesWide = 5
            If intFV = 11 Then intTubesWide = 7
            If intFV = 12 Then intTubesWide = 7

            ' Unlisted row counts start at half: 2 rows start at 1, 6 rows at 3.
            If intTubesWide = 0 Then intTubesWide = CType(intFV / 2, Short)

            Do While intTubesWide <= intNumberOfTotalTubes
                intNos = CType(Int(intNumberOfTotalTubes / intTubesWide), Short)
                If intNos = 0 Then Exit Do
                intTubesLeft = CType(intNumberOfTotalTubes - (intNos * intTubesWide), Short)
                ' False stored in a Short is 0, the same start value the SAME branch uses.
                intDONE = False

                If (intNos <= 2 And intTubesLeft = 0) Then
                ElseIf intNos > 2 And (intTubesWide - intTubesLeft) <= 2 And intTubesLeft <> 0 Then
                    If strCoilType = "CW" Then intNos = CType(intNos + 1, Short) 'converted to a cw if only 1
                    If strCoilType = "HW" Then intNos = CType(intNos + 1, Short)
                ElseIf intNos > 2 And intTubesLeft <= 4 Then
                Else
                    intDONE = 2
                End If

                ' Only CX is held to an exact fit in this branch.
                If strCoilType = "CX" And intTubesLeft <> 0 Then intDONE = 2

                If intDONE < 2 Then  'dx, cx  with odd tubesleft dont go to else just discard

                    Dim Row As Single = CType(CType(intFV / intTubesWide * 10000, Integer) / 10000, Single)

                    If Row <= 2 Then
                        intGoodPhysicalCircuits += 1
                        MySerp(intGoodPhysicalCircuits, 1) = Row
                        MySerp(intGoodPhysicalCircuits, 2) = intTubesWide
                        MySerp(intGoodPhysicalCircuits, 3) = intNos
                        MySerp(intGoodPhysicalCircuits, 4) = 0
                        MySerp(intGoodPhysicalCircuits, 5) = 0
                        MySerp(intGoodPhysicalCircuits, 6) = 0
                        MySerp(intGoodPhysicalCircuits, 7) = intTubesLeft
                    End If
                End If

                '** Increment Loop
                intTubesWide = CType(intTubesWide + 2, Short)

                '** Check for End of Loop
                ' intGoodPhysicalCircuits changes based on program limits.
                If Not bolProgramLimits Then
                    If intTubesWide > 120 Or intGoodPhysicalCircuits = 60 Then
                        Exit Do
                    End If
                Else
                    If intTubesWide > 60 Or intGoodPhysicalCircuits = 30 Then
                        Exit Do
                    End If
                End If
            Loop

        End If
    End Sub

    ''' <summary>
    ''' Polynomial approximation of the modified Bessel function I0, split at |x| = 3.75. The large
    ''' branch is the polynomial times e^x over sqrt(x). An x below -3.75 matches neither branch and
    ''' returns 0.
    ''' </summary>
    Private Function I0(ByRef x As Double) As Double
        Dim PW0 As Coef
        Dim U As Double, N As Short

        PW0.Initialize()
        If Math.Abs(x) <= 3.75 Then
            PW0.c(0) = 1
            PW0.c(1) = 3.5156229
            PW0.c(2) = 3.0899424
            PW0.c(3) = 1.2067492
            PW0.c(4) = 0.2659732
            PW0.c(5) = 0.0360768
            PW0.c(6) = 0.0045813
            N = 6
            U = (x / 3.75) ^ 2
            I0 = PolyN(N, U, PW0)
        ElseIf x > 3.75 Then
            PW0.c(0) = 0.39894228
            PW0.c(1) = 0.01328592
            PW0.c(2) = 0.00225319
            PW0.c(3) = -0.00157565
            PW0.c(4) = 0.00916281
            PW0.c(5) = -0.02057706
            PW0.c(6) = 0.02635537
            PW0.c(7) = -0.01647633
            PW0.c(8) = 0.00392377
            N = 8
            U = 3.75 / x
            I0 = PolyN(N, U, PW0) / (Sqrt(x) * Exp(-x))
        End If
    End Function

    ''' <summary>
    ''' Valid only for x &gt; 0; zero or negative x returns 0. The small branch folds the
    ''' -ln(x/2)*I0(x) term into the constant coefficient.
    ''' </summary>
    Private Function K0(ByRef x As Double) As Double
        Dim PW0 As Coef
        Dim U As Double, N As Short

        PW0.Initialize()
        If x <= 2 And x > 0 Then
            PW0.c(0) = -Log(x / 2) * I0(x) - 0.57721566
            PW0.c(1) = 0.4227842
            PW0.c(2) = 0.23069756
            PW0.c(3) = 0.0348859
            PW0.c(4) = 0.00262698
            PW0.c(5) = 0.0001075
            PW0.c(6) = 0.0000074
            N = 6
            U = (x / 2) ^ 2
            K0 = PolyN(N, U, PW0)
        ElseIf x > 2 Then
            PW0.c(0) = 1.25331414
            PW0.c(1) = -0.07832358
            PW0.c(2) = 0.02189568
            PW0.c(3) = -0.01062446
            PW0.c(4) = 0.00587872
            PW0.c(5) = -0.0025154
            PW0.c(6) = 0.00053208
            N = 6
            U = 2 / x
            K0 = PolyN(N, U, PW0) / (Sqrt(x) * Exp(x))
        End If

    End Function

    ''' <summary>
    ''' Odd in x, because the small branch multiplies the series by x. An x below -3.75 returns 0.
    ''' </summary>
    Private Function I1(ByRef x As Double) As Double
        Dim PW0 As Coef, N As Short
        Dim U As Double

        PW0.Initialize()
        If Math.Abs(x) <= 3.75 Then
            PW0.c(0) = 0.5
            PW0.c(1) = 0.87890594
            PW0.c(2) = 0.51498869
            PW0.c(3) = 0.15084934
            PW0.c(4) = 0.02658733
            PW0.c(5) = 0.00301532
            PW0.c(6) = 0.00032411
            N = 6
            U = (x / 3.75) ^ 2
            I1 = PolyN(N, U, PW0) * x
        ElseIf x > 3.75 Then
            PW0.c(0) = 0.39894228
            PW0.c(1) = -0.03988024
            PW0.c(2) = -0.00362018
            PW0.c(3) = 0.00163801
            PW0.c(4) = -0.01031555
            PW0.c(5) = 0.02282967
            PW0.c(6) = -0.02895312
            PW0.c(7) = 0.01787654
            PW0.c(8) = -0.00420059
            N = 8
            U = 3.75 / x
            I1 = PolyN(N, U, PW0) / Sqrt(x) * Exp(x)
        End If
    End Function

    ''' <summary>
    ''' Needs x &gt; 0, otherwise returns 0. The small branch divides the series by x.
    ''' </summary>
    Private Function k1(ByRef x As Double) As Double
        Dim PW0 As Coef, N As Short
        Dim U As Double

        PW0.Initialize()
        If x <= 2 And x > 0 Then
            PW0.c(0) = x * Log(x / 2) * I1(x) + 1
            PW0.c(1) = 0.15443144
            PW0.c(2) = -0.67278579
            PW0.c(3) = -0.18156897
            PW0.c(4) = -0.01919402
            PW0.c(5) = -0.00110404
            PW0.c(6) = -0.00004686
            N = 6
            U = (x / 2) ^ 2
            k1 = PolyN(N, U, PW0) / x
        ElseIf x > 2 Then
            PW0.c(0) = 1.25331414
            PW0.c(1) = 0.23498619
            PW0.c(2) = -0.0365562
            PW0.c(3) = 0.01504268
            PW0.c(4) = -0.00780353
            PW0.c(5) = 0.00325614
            PW0.c(6) = -0.00068245
            N = 6
            U = 2 / x
            k1 = PolyN(N, U, PW0) / (Sqrt(x) * Exp(x))
        End If
    End Function

    ''' <summary>
    ''' Evaluates c(0) + c(1)*Arg1 + ... + c(N)*Arg1^N by accumulating powers. N must not exceed 10,
    ''' the last index of Coef.
    ''' </summary>
    Private Function PolyN(ByRef N As Short, ByRef Arg1 As Double, ByRef c As Coef) As Double
        Dim i As Short, U As Double
        U = Arg1
        PolyN = c.c(0)
        For i = 1 To N
            PolyN += c.c(i) * U
            U *= Arg1
        Next
    End Function
#End Region

#Region "Properties"
    Public WriteOnly Property ProgramLimits() As Boolean
        Set(ByVal value As Boolean)
            bolProgramLimits = value
        End Set
    End Property
    Public WriteOnly Property CoilType() As String
        Set(ByVal Value As String)
            strCoilType = Value
        End Set
    End Property
    Public WriteOnly Property TubeSurface() As String
        Set(ByVal Value As String)
            strTubeSurface = Value
        End Set
    End Property
    Public WriteOnly Property FinMaterial() As String
        Set(ByVal Value As String)
            strFinM = Value
        End Set
    End Property
    Public WriteOnly Property FinThickness() As Single
        Set(ByVal Value As Single)
            sngFinT = Value
        End Set
    End Property
    Public WriteOnly Property FPI() As Short
        Set(ByVal Value As Short)
            intFPI = Value
        End Set
    End Property
    Public WriteOnly Property TubeDiam() As String
        Set(ByVal Value As String)
            strTD = Value
        End Set
    End Property
    Public WriteOnly Property GPM() As Single
        Set(ByVal Value As Single)
            sngMyGPM = Value
        End Set
    End Property
    Public WriteOnly Property TubeWallThick() As Single
        Set(ByVal Value As Single)
            sngTubeWallThk = Value
        End Set
    End Property
    Public WriteOnly Property Manufacturer() As String
        Set(ByVal Value As String)
            strManuf = UCase(Value)
        End Set
    End Property
    Public WriteOnly Property Hand() As String
        Set(ByVal Value As String)
            strHand = UCase(Value)
        End Set
    End Property
    Public WriteOnly Property NumRows() As Short
        Set(ByVal Value As Short)
            intNumRows = Value
        End Set
    End Property
    Public WriteOnly Property FH() As Single
        Set(ByVal Value As Single)
            sngFH = Value
        End Set
    End Property
    Public ReadOnly Property NumberOfTubesInFace() As Short
        Get
            Return intNumberOfTubesInFace
        End Get
    End Property
    Public ReadOnly Property TubeSpacing() As Single
        Get
            Return sngTubeSpacing
        End Get
    End Property
    Public ReadOnly Property SurfaceRatio() As Single
        Get
            Return sngSurfaceRatio
        End Get
    End Property
    Public ReadOnly Property A0OverAfNr() As Single
        Get
            Return sngA0OverAfNr
        End Get
    End Property
    Public ReadOnly Property TubeID() As Single
        Get
            Return sngTubeID
        End Get
    End Property
    Public ReadOnly Property Kb() As Single
        Get
            Return sngKb
        End Get
    End Property
    Public ReadOnly Property GoodPhysicalCircuits() As Short
        Get
            Return intGoodPhysicalCircuits
        End Get
    End Property
    Public ReadOnly Property ConnSize() As Single
        Get
            Return sngConnSize
        End Get
    End Property
    Public ReadOnly Property ConnQty() As Short
        Get
            Return intConnQty
        End Get
    End Property
    ''' <summary>
    ''' i runs from 1 to GoodPhysicalCircuits and j from 1 to 7. Before either Calc routine runs,
    ''' MySerp is Nothing and this throws.
    ''' </summary>
    Public Function GetMySerp(ByRef i As Short, ByRef j As Short) As Single
        Return MySerp(i, j)
    End Function
#End Region

#Region "Structures"
    ''' <summary>
    ''' Initialize must be called first, because a new structure's array is Nothing. It sizes c to
    ''' indices 0 to 10.
    ''' </summary>
    Private Structure Coef
        Public c As Double()
        Sub Initialize()
            ReDim c(0 To 10)
        End Sub
    End Structure
#End Region

End Class
