Friend Module AirSide

    ''' <summary>
    ''' Heat given up by 80/67 F entering air leaving at LDB/LWB, Btu/h: 4.5 x scfm x the enthalpy
    ''' drop, enthalpies from MelneNia at sea level.
    ''' </summary>
    Friend Function AirSideHeat(ByVal SCFM As Double, ByVal LDB As Double, ByVal LWB As Double) As Double
        Dim Psy As New MelneNia.clsMelneNia
        Return 4.5 * SCFM * (Psy.HDEnthalpy(80, Psy.HDHumidityRatio_DB_WB(80, 67, 0), 0) - Psy.HDEnthalpy(LDB, Psy.HDHumidityRatio_DB_WB(LDB, LWB, 0), 0))
    End Function

End Module
