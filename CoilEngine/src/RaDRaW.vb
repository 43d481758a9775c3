Option Compare Text

''' <summary>
''' Dry and wet air-side resistance from tube size, fins per inch, face velocity, rows and coil
''' type. ConfigurationError is set but never cleared, so it stays True for later calls on the same
''' instance.
''' </summary>
Public Class RaDRaW

#Region "Constructor"
    Public Sub New()
    End Sub
#End Region

#Region "Variables"
    '** Input Variable
    Dim strFinType As String
    Dim strTD As String
    Dim strCoilType As String
    Dim intFPI As Short
    Dim intRows As Short
    Dim sngFV As Single
    '** Output Variable
    Dim bolConfigurationError As Boolean
    Dim strConfigurationErrorDescription As String
#End Region

#Region "Functions"
    Public Function RaD() As Double
    '** RaD - Dry Air-side Resistance (hft F) per BTU
        Dim dblTemp As Double

        '** Calculate Dry Air-side Resistance
        Select Case strTD
            Case "1/2"
                ' Example: 1/2 tube, 6 FPI and face velocity 100 give 0.2. Faster air lowers it.
                dblTemp = 0.2 * (intFPI / 6) ^ -0.15 * (sngFV / 100) ^ -0.56
            Case "5/8"
                dblTemp = 0.195 * (intFPI / 8) ^ -0.1 * (sngFV / 100) ^ (-0.605 * (intFPI / 8) ^ 0.052)
        End Select
    
        ' HW and BC coils with two rows or fewer replace the base value with their own correlation
        ' rather than scaling it.
        If intRows <= 2 Then  '** Adjust for # of Rows
            Select Case strCoilType
                Case "HW", "BC"
                    Select Case strTD
                        Case "1/2"
                            dblTemp = 0.208 * (intFPI / 6) ^ -0.15 * (sngFV / 100) ^ -0.52
                        Case "5/8"
                            dblTemp = 0.205 * (intFPI / 8) ^ -0.1 * (sngFV / 100) ^ (-0.555 * (intFPI / 8) ^ 0.052)
                    End Select
            End Select
        End If

        ' Only an unmatched tube diameter leaves 0 here.
        If dblTemp = 0 Then
            bolConfigurationError = True
            strConfigurationErrorDescription = "RaD = 0, Tube Diameter = " + strTD + ", Fin Type = " + strFinType + " is not valid."
        End If

        Return dblTemp
    End Function

    Public Function RaW() As Double
    '** RaW - Wet Air-side Resistance 
        Dim dblTemp As Double

        If strTD = "1/2" Then
            ' FPI bands are 8 or less, 9 to 10, 11 to 12, and above 12.
            If (intFPI <= 8) Then 'GH9
                ' Exp(Log(100/FV)*k) is (100/FV)^k, so face velocity must be positive. At 100 the
                ' result is the leading coefficient.
                dblTemp = 0.17443 * Math.Exp(Math.Log(100 / sngFV) * 0.56388) 'EC113 {ratio of temp fv to 100} to an exponent
            ElseIf (intFPI <= 10) Then 'GH9
                dblTemp = 0.18029 * Math.Exp(Math.Log(100 / sngFV) * 0.57534) 'EC113 {ratio of temp fv to 100} to an exponent
            ElseIf (intFPI <= 12) Then 'GH9
                dblTemp = 0.18619 * Math.Exp(Math.Log(100 / sngFV) * 0.58642) 'EC113 {ratio of temp fv to 100} to an exponent
            Else
                dblTemp = 0.19212 * Math.Exp(Math.Log(100 / sngFV) * 0.59714) 'EC113 {ratio of temp fv to 100} to an exponent
            End If
        ElseIf strTD = "5/8" Then
            If (intFPI <= 8) Then 'GH9
                dblTemp = 0.16956 * Math.Exp(Math.Log(100 / sngFV) * 0.60741) 'EC113 {ratio of temp fv to 100} to an exponent
            ElseIf (intFPI <= 10) Then 'GH9
                dblTemp = 0.16933 * Math.Exp(Math.Log(100 / sngFV) * 0.61669) 'EC113 {ratio of temp fv to 100} to an exponent
            ElseIf (intFPI <= 12) Then 'GH9
                dblTemp = 0.16484 * Math.Exp(Math.Log(100 / sngFV) * 0.60289) 'EC113 {ratio of temp fv to 100} to an exponent
            Else
                dblTemp = 0.16438 * Math.Exp(Math.Log(100 / sngFV) * 0.622) 'EC113 {ratio of temp fv to 100} to an exponent
            End If
        End If

        ' Every branch is cut by 5%: 1/2 tube, 8 FPI and velocity 100 give 0.17443*0.95 = 0.1657.
        dblTemp = dblTemp * 0.95 'EC-PMT-79
        If dblTemp = 0 Then
            bolConfigurationError = True
            strConfigurationErrorDescription = "RaW = 0, Tube Diameter = " + strTD + ", Fin Type = " + strFinType + " is not valid."
        End If

        Return dblTemp

    End Function
#End Region

#Region "Properties"
    Public WriteOnly Property FaceVelocity() As Single
        Set(ByVal value As Single)
            sngFV = value
        End Set
    End Property
    Public WriteOnly Property FPI() As Short
        Set(ByVal value As Short)
            intFPI = value
        End Set
    End Property
    Public WriteOnly Property Rows() As Short
        Set(ByVal value As Short)
            intRows = value
        End Set
    End Property
    Public WriteOnly Property TubeDia() As String
        Set(ByVal value As String)
            strTD = value
        End Set
    End Property
    Public WriteOnly Property CoilType() As String
        Set(ByVal value As String)
            strCoilType = value
        End Set
    End Property
    Public WriteOnly Property FinType() As String
        Set(ByVal value As String)
            strFinType = value
        End Set
    End Property
    Public ReadOnly Property ConfigurationError() As Boolean
        Get
            Return bolConfigurationError
        End Get
    End Property
    Public ReadOnly Property ConfigurationErrorDescription() As String
        Get
            Return strConfigurationErrorDescription
        End Get
    End Property
#End Region

End Class
