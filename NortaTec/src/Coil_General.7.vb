Partial Module Coil_General

    ''' <summary>
    ''' Drops the group separators and blanks a number was shown with ("12,346"), so Val reads the
    ''' whole number.
    ''' </summary>
    Public Function ConvertString(ByVal text As String) As String
        If text Is Nothing Then Return ""
        Return text.Replace(",", "").Replace(" ", "").Trim
    End Function

    ''' <summary>
    ''' The number out of an airflow caption such as "12,345 SCFM"; an empty caption gives "".
    ''' </summary>
    Public Function GetCFMOutputValue(ByVal caption As String) As String
        If caption Is Nothing Then Return ""
        Return ConvertString(caption.ToUpper.Replace("SCFM", "").Replace("ACFM", ""))
    End Function

    ''' <summary>
    ''' Inches as a fraction to the nearest sixteenth: 1.25 gives "1-1/4", 0.875 gives "7/8".
    ''' </summary>
    Public Function Fraction(ByVal inches As Single) As String
        Dim whole As Integer = Int(inches)
        Dim num As Integer = CInt(Math.Round((inches - whole) * 16))
        Dim den As Integer = 16
        If num = 16 Then whole += 1 : num = 0
        Do While num > 0 AndAlso num Mod 2 = 0
            num \= 2 : den \= 2
        Loop
        If num = 0 Then Return CStr(whole)
        If whole = 0 Then Return num & "/" & den
        Return whole & "-" & num & "/" & den
    End Function

    ''' <summary>
    ''' Report name of a coil type code.
    ''' </summary>
    Public Function GetCoilName(ByVal coilType As String) As String
        Select Case UCase(Trim(coilType))
            Case "CW" : Return "Chilled Water Coil"
            Case "HW" : Return "Hot Water Coil"
            Case "DX" : Return "Direct Expansion Coil"
            Case "ST" : Return "Steam Coil"
            Case "BC" : Return "Booster Coil"
            Case "CX", "CA" : Return "Condenser Coil"
            Case Else : Return Trim(coilType)
        End Select
    End Function

    ''' <summary>
    ''' Report name of a fluid as the form lists it: the glycols get their full names, others stay.
    ''' </summary>
    Public Function GetCommonFluidName(ByVal fluid As String) As String
        Select Case UCase(Trim(fluid))
            Case "ETHYLENE" : Return "Ethylene Glycol"
            Case "PROPYLENE" : Return "Propylene Glycol"
            Case Else : Return Trim(fluid)
        End Select
    End Function

    ''' <summary>
    ''' Report name of a tube or fin metal code.
    ''' </summary>
    Public Function GetCommonMetalName(ByVal metal As String) As String
        Select Case UCase(Trim(metal))
            Case "CU" : Return "Copper"
            Case "AL" : Return "Aluminum"
            Case Else : Return Trim(metal)
        End Select
    End Function

End Module
