Option Strict Off
Option Explicit On

Module Condenser
    ''' <summary>
    ''' Rates an air-cooled refrigerant condenser coil: hot gas enters at Trv40, desuperheats and
    ''' condenses at Tcond in Ncirc circuits, and the liquid is subcooled in ScCircuits circuits of
    ''' ScTubes tubes. Returns 0 or an error code (see the callers in clsCondenser.3 and .6).
    ''' </summary>
    Public Function RateCondenser(ByRef ExecutionMode As String, ByVal PhysFlowType As Integer, ByVal TubeOD As Integer,
                     ByVal finSur As String, ByVal fpi As Integer, ByVal Rows As Integer, ByVal FH As Double, ByVal FL As Double,
                     ByVal Ncirc As Integer, ByRef NTubes As Double, ByRef DropTubes As Double,
                     ByVal bRifledTube As Boolean, ByVal bSameEnd As Boolean, ByVal IFF As Double, ByVal OFF As Double,
                     ByVal Sr As Double, ByVal Sf As Double, ByVal Dot As Double, ByVal Dit As Double, ByVal RBE As Double,
                     ByVal RBL As Double, ByVal Kt As Double, ByVal Yf As Double, ByVal Kf As Double,
                     ByVal CFM As Double, ByVal Ta1 As Double, ByRef theFluid As clsNISTFluid,
                     ByVal Trv40 As Double, ByVal Tcond As Double, ByRef MaxRefPd As Double,
                     ByRef ScCircuits As Integer, ByRef ScTubes As Double, ByVal ConnTube As String,
                     ByVal HGHdrLength As Double, ByVal DLHdrLength As Double, ByVal LLHdrLength As Double,
                     ByRef QualOut As Double, ByRef ThreeWayBend As Integer,
                     ByRef Wr As Double, ByRef Qcoil As Double, ByRef LDB As Double, ByRef APD As Double,
                     ByRef DelPrcds As Double, ByRef Qcds As Double, ByRef rQdsQcds As Double,
                     ByRef Trq20 As Double, ByRef Prq20 As Double, ByRef GLIDEi As Double,
                     ByRef Ntsc As Double, ByRef Qsub As Double, ByRef Ncsc As Double, ByRef DelPrsc As Double,
                     ByRef Trq10 As Double, ByRef Prq10 As Double, ByRef Hrq10 As Double, ByRef DelPrCoil As Double,
                     ByRef CoilRefCharge As Double, ByRef TotalRefCharge As Double, ByRef FloodRefCharge As Double,
                     ByRef Vtrv30 As Double, ByRef Vtq20 As Double, ByRef Vtrsc15 As Double,
                     ByRef Mflux As Double, ByRef MScFlux As Double, ByRef CoilVolume As Double, ByRef FRcond As Double,
                     ByRef colHGList As Collection, ByRef colLLList As Collection, ByRef colDLList As Collection,
                     ByRef colHGFPM As Collection, ByRef colLLFPM As Collection, ByRef colDLFPM As Collection,
                     ByRef colHGDelT As Collection, ByRef colLLDelT As Collection, ByRef colDLDelT As Collection,
                     ByRef colHGDelP As Collection, ByRef colLLDelP As Collection, ByRef colDLDelP As Collection) As Integer

        ' Body follows.
        Return 12
    End Function

End Module
