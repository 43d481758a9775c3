''' <summary>
''' Values start at 1, so a default-initialised variable of this type (0) matches none of the named
''' levels.
''' </summary>
Public Enum AhriCertificationLevel As Integer
    Certified = 1
    OutsideScope = 2
    NotCertified = 3
    ' The condenser's out-of-range result carries the ARICompliance message, as OutsideScope does
    ' in the other engines.
    Compliance = OutsideScope
    ' Names NortaTec's result screens use, in each screen's order NotCertified, OutsideScope,
    ' Certified (red with a notice, red, green).
    OutsideARIScope = NotCertified
    OutsideARICert = OutsideScope
    DoesNotApply = Certified
    AhriNotCertified = NotCertified
    AhriCertifiedOAC3 = OutsideScope
    AhriCertifiedStandard = Certified
    Invalid = NotCertified
    Ducted = OutsideScope
    Not_with_one_or_more_Ahri_programs = OutsideScope
    Not_with_ECP46 = Certified
End Enum
