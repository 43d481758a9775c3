''' <summary>
''' Values start at 1, so a default-initialised variable of this type (0) matches none of the named
''' levels.
''' </summary>
Public Enum AhriCertificationLevel As Integer
    Certified = 1
    OutsideScope = 2
    NotCertified = 3
End Enum
