' Loads the condenser's settings from one text string in which field names and values alternate,
' separated by tildes. The loop reads the first name and value, assigns the matching field, then
' cuts that pair off the front of the string and repeats until nothing is left. Numbers and flags
' are converted from text as they are assigned, so one bad value stops the whole load. Fields set
' before that point keep their new values, and the rest keep whatever they held before.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Public Class clsCondenser

    ''' <summary>
    ''' Reads mvarParameters, which must already hold the pairs in the form name~value~name~value~,
    ''' and writes each recognised value into the field of the same name. Unknown names are skipped
    ''' without error. If a name appears twice, the later value overwrites the earlier one.
    ''' </summary>
    Private Sub ParametersSetForClass()
        'Routine assigns values to private variables from a string of name value pairs.

        Dim lstr As String
        ' Name of the current pair; it selects the Case branch, and its length is used to step
        ' past the pair.
        Dim lstrName As String
        ' Raw text of the current value; it is converted to the target field's type only inside
        ' its Case branch.
        Dim lstrValue As String
        Dim lstrSeparator As String

        ' Any conversion failure jumps to the Catch block and abandons the remaining pairs. There
        ' is no rollback, so earlier assignments stand.
        Try

            ' The separator sits between a name and its value and after each value. Because the
            ' loop steps forward by measured lengths, no name or value may contain a tilde, or the
            ' following pairs would be read from the wrong offsets.
            lstrSeparator = "~"

            'Loop through the string of name value pairs, getting one pair
            'with each loop, until the string is empty
            lstr = mvarParameters
            ' The loop always ends, because each pass removes at least three characters (a name, a
            ' value and their two separators).
            Do While Len(lstr) > 0

                'Get the name
                lstrName = GetStrPart(lstr, 1, lstrSeparator)

                'Get the value
                lstrValue = GetStrPart(lstr, 2, lstrSeparator)

                ' A name that matches no Case falls through with no action, so misspelled or
                ' unused keys are ignored silently rather than reported.
                Select Case lstrName

                    Case "bNeedCircuits"
                        ' CBool accepts the text True or False, or a number, where any nonzero
                        ' value gives True. Empty or other text throws and ends the load.
                        bNeedCircuits = CBool(lstrValue)

                    Case "bNeedScCircuits"
                        bNeedScCircuits = CBool(lstrValue)

                    Case "mblnRifledTube"
                        mblnRifledTube = CBool(lstrValue)

                    Case "mblnSameEndConn"
                        mblnSameEndConn = CBool(lstrValue)

                    Case "mblnUseNIST"
                        mblnUseNIST = CBool(lstrValue)

                    Case "mbNoLimits"
                        mbNoLimits = CBool(lstrValue)

                    Case "mdblACFM"
                        ' CDbl parses using the current culture's number format, so a decimal
                        ' separator that does not match that culture makes this throw or misread
                        ' the value. An empty value also throws.
                        mdblACFM = CDbl(lstrValue)

                    Case "mdblALTD"
                        mdblALTD = CDbl(lstrValue)

                    Case "mdblAmtSubcooling"
                        mdblAmtSubcooling = CDbl(lstrValue)

                    Case "mdblAPD"
                        mdblAPD = CDbl(lstrValue)

                    Case "mdblAtmosphericPressure"
                        mdblAtmosphericPressure = CDbl(lstrValue)

                    Case "mdblBarometricPressure"
                        mdblBarometricPressure = CDbl(lstrValue)

                    Case "mdblCFM"
                        mdblCFM = CDbl(lstrValue)

                    Case "mdblCoilRefCharge"
                        mdblCoilRefCharge = CDbl(lstrValue)

                    Case "mdblCondTemp"
                        mdblCondTemp = CDbl(lstrValue)

                    Case "mdblDelPrcds"
                        mdblDelPrcds = CDbl(lstrValue)

                    Case "mdblDelPrCoil"
                        mdblDelPrCoil = CDbl(lstrValue)

                    Case "mdblDelPrsc"
                        mdblDelPrsc = CDbl(lstrValue)

                    Case "mdblDit"
                        mdblDit = CDbl(lstrValue)

                    Case "mdblDot"
                        mdblDot = CDbl(lstrValue)

                    Case "mdblDrainHeaderLength"
                        mdblDrainHeaderLength = CDbl(lstrValue)

                    Case "mdblDropTubes"
                        mdblDropTubes = CDbl(lstrValue)

                    Case "mdblEDB"
                        mdblEDB = CDbl(lstrValue)

                    Case "mdblFA"
                        mdblFA = CDbl(lstrValue)

                    Case "mdblFad"
                        mdblFad = CDbl(lstrValue)

                    Case "mdblFFInside"
                        mdblFFInside = CDbl(lstrValue)

                    Case "mdblFFOutside"
                        mdblFFOutside = CDbl(lstrValue)

                    Case "mdblFinConductivity"
                        mdblFinConductivity = CDbl(lstrValue)

                    Case "mdblFinHeight"
                        mdblFinHeight = CDbl(lstrValue)

                    Case "mdblFinLength"
                        mdblFinLength = CDbl(lstrValue)

                    Case "mdblFinThickness"
                        mdblFinThickness = CDbl(lstrValue)

                    Case "mdblFloodedTubes"
                        mdblFloodedTubes = CDbl(lstrValue)

                    Case "mdblCoilVolume"
                        mdblCoilVolume = CDbl(lstrValue)

                    Case "mdblFloodRefCharge"
                        mdblFloodRefCharge = CDbl(lstrValue)

                    Case "mdblFVOp"
                        mdblFVOp = CDbl(lstrValue)

                    Case "mdblFVStd"
                        mdblFVStd = CDbl(lstrValue)

                    Case "mdblGLIDEi"
                        mdblGLIDEi = CDbl(lstrValue)

                    Case "mdblHotGasHeaderLength"
                        mdblHotGasHeaderLength = CDbl(lstrValue)

                    Case "mdblHrq10"
                        mdblHrq10 = CDbl(lstrValue)

                    Case "mdblLDB"
                        mdblLDB = CDbl(lstrValue)

                    Case "mdblLiquidHeaderLength"
                        mdblLiquidHeaderLength = CDbl(lstrValue)

                    Case "mdblMaxRefPd"
                        mdblMaxRefPd = CDbl(lstrValue)

                    Case "mdblMflux"
                        mdblMflux = CDbl(lstrValue)

                    Case "mdblMScFlux"
                        mdblMScFlux = CDbl(lstrValue)

                    Case "mdblNcsc"
                        mdblNcsc = CDbl(lstrValue)

                    Case "mdblNominalRefCharge"
                        mdblNominalRefCharge = CDbl(lstrValue)

                    Case "mdblNtsc"
                        mdblNtsc = CDbl(lstrValue)

                    Case "mdblPCQual"
                        mdblPCQual = CDbl(lstrValue)

                    Case "mdblPrq10"
                        mdblPrq10 = CDbl(lstrValue)

                    Case "mdblPrq20"
                        mdblPrq20 = CDbl(lstrValue)

                    Case "mdblQcds"
                        mdblQcds = CDbl(lstrValue)

                    Case "mdblQcoil"
                        mdblQcoil = CDbl(lstrValue)

                    Case "mdblQsub"
                        mdblQsub = CDbl(lstrValue)

                    Case "mdblRBE"
                        mdblRBE = CDbl(lstrValue)

                    Case "mdblRBL"
                        mdblRBL = CDbl(lstrValue)

                    Case "mdblrQdsQcds"
                        mdblrQdsQcds = CDbl(lstrValue)

                    Case "mdblRTLDS"
                        mdblRTLDS = CDbl(lstrValue)

                    Case "mdblSCFM"
                        mdblSCFM = CDbl(lstrValue)

                    Case "mdblScTubes"
                        mdblScTubes = CDbl(lstrValue)

                    Case "mdblSf"
                        mdblSf = CDbl(lstrValue)

                    Case "mdblSr"
                        mdblSr = CDbl(lstrValue)

                    Case "mdblTargetCapacity"
                        mdblTargetCapacity = CDbl(lstrValue)

                    Case "mdblTargetLDB"
                        mdblTargetLDB = CDbl(lstrValue)

                    Case "mdblTargetLoadPct"
                        mdblTargetLoadPct = CDbl(lstrValue)

                    Case "mdblTargetLRT"
                        mdblTargetLRT = CDbl(lstrValue)

                    Case "mdblTHR"
                        mdblTHR = CDbl(lstrValue)

                    Case "mdblTotalRefCharge"
                        mdblTotalRefCharge = CDbl(lstrValue)

                    Case "mdblTrq10"
                        mdblTrq10 = CDbl(lstrValue)

                    Case "mdblTrq20"
                        mdblTrq20 = CDbl(lstrValue)

                    Case "mdblTubeConductivity"
                        mdblTubeConductivity = CDbl(lstrValue)

                    Case "mdblTubes"
                        mdblTubes = CDbl(lstrValue)

                    Case "mdblTubeThickness"
                        mdblTubeThickness = CDbl(lstrValue)

                    Case "mdblVaporTemp"
                        mdblVaporTemp = CDbl(lstrValue)

                    Case "mdblVf"
                        mdblVf = CDbl(lstrValue)

                    Case "mdblVtq20"
                        mdblVtq20 = CDbl(lstrValue)

                    Case "mdblVtrsc15"
                        mdblVtrsc15 = CDbl(lstrValue)

                    Case "mdblVtrv30"
                        mdblVtrv30 = CDbl(lstrValue)

                    Case "mdblWr"
                        mdblWr = CDbl(lstrValue)

                    Case "mintCoilIndex"
                        ' CInt rounds to the nearest whole number and sends halves to the even
                        ' neighbour. For example, "2.5" gives 2 and "3.5" gives 4. Values outside
                        ' the Int32 range throw.
                        mintCoilIndex = CInt(lstrValue)

                    Case "mlngCircuits"
                        mlngCircuits = CInt(lstrValue)

                    Case "mlngCoilType"
                        mlngCoilType = CInt(lstrValue)

                    Case "mlngFlowType"
                        mlngFlowType = CInt(lstrValue)

                    Case "mlngFPI"
                        mlngFPI = CInt(lstrValue)

                    Case "mlngNtc"
                        mlngNtc = CInt(lstrValue)

                    Case "mlngNumberTubes"
                        mlngNumberTubes = CInt(lstrValue)

                    Case "mlngRef"
                        ' The incoming key mlngRef is stored in mintRef, so the sender must use
                        ' the key spelled here, not the field's own name.
                        mintRef = CInt(lstrValue)

                    Case "mlngRows"
                        mlngRows = CInt(lstrValue)

                    Case "mlngScCircuits"
                        mlngScCircuits = CInt(lstrValue)

                    Case "mlngThreeWayBend"
                        mlngThreeWayBend = CInt(lstrValue)

                    Case "mlngTubeOD"
                        mlngTubeOD = CInt(lstrValue)

                    Case "mstrCFMT"
                        ' Text fields take the value exactly as it stands. An empty value is
                        ' accepted and stored as an empty string, unlike the numeric and Boolean
                        ' fields, where an empty value throws.
                        mstrCFMT = lstrValue

                    Case "mstrConnTube"
                        mstrConnTube = lstrValue

                    Case "mstrDataPathName"
                        mstrDataPathName = lstrValue

                    Case "mstrDataVersion"
                        mstrDataVersion = lstrValue

                    Case "mstrDLConnSize"
                        mstrDLConnSize = lstrValue

                    Case "mstrExecutionMode"
                        mstrExecutionMode = lstrValue

                    Case "mstrFIN_TYPE"
                        mstrFIN_TYPE = lstrValue

                    Case "mstrFinMatl"
                        mstrFinMatl = lstrValue

                    Case "mstrHGConnSize"
                        mstrHGConnSize = lstrValue

                    Case "mstrLLConnSize"
                        mstrLLConnSize = lstrValue

                    Case "mstrRefFileName"
                        mstrRefFileName = lstrValue

                    Case "mstrTubeMatl"
                        mstrTubeMatl = lstrValue

                    Case "mstrTubeSurface"
                        mstrTubeSurface = lstrValue

                    Case "mstrTag"
                        mstrTag = lstrValue

                    Case "msVersion"
                        msVersion = lstrValue

                End Select

                ' Drops the pair just handled. Mid is 1-based, so starting at name length plus
                ' value length plus 3 skips the name, the value and both tildes. For example, with
                ' "mdblCFM~1200~mlngRows~4~", 7 + 4 + 3 = 14, and the remainder is "mlngRows~4~".
                ' If the final pair has no trailing tilde, the start position passes the end, Mid
                ' returns an empty string, and the loop stops.
                lstr = Mid(lstr, Len(lstrName) + Len(lstrValue) + 3)

            Loop

        Catch ex As Exception
            ' Reports the failure through the Err object, which holds the caught exception's
            ' details inside this Catch. Execution then leaves the routine quietly, so the caller
            ' gets no signal that the load was only partly done.
            MyDebugMsgBox(String.Format("ParametersSetForClass - clsCondenser ():" & Err.Description & ", " & CStr(Err.Number) & ", " & Err.Source & ", " & CStr(Err.LastDllError)), MsgBoxStyle.OkOnly, Nothing)

        End Try

    End Sub


End Class
