Option Explicit On

Partial Module Coil_IOValidation

    ''' <summary>
    ''' Private Single fields start at zero until assigned and are visible across every partial part
    ''' of this module.
    ''' </summary>
    Private minARIVal As Single
    Private maxARIVal As Single

    Private i As Short

End Module
