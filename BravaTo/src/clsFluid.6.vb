' Loads the object's state from the serialized parameter text in mvarParameters, which holds
' alternating property names and values separated by "~". ParametersSetForClass walks that text
' one name/value pair at a time, matches each name against a fixed list of field names, and
' assigns the value to the field with the same name. Values arrive as text and are converted
' implicitly to each field's type on assignment. Running it more than once, or with a name
' repeated in the text, leaves each field holding the last value read for it.
Partial Public Class clsFluid

    ''' <summary>
    ''' Sets class object properties to values specified in parameters argument
    ''' Invoked after creating new class object and passing parameters from data file.
    ''' </summary>
    ''' <remarks>
    ''' Parameters are a concatenation of property names and values sepperated by ~ symbol
    ''' Class Method
    ''' Calls To:
    '''     <seealso cref="GetStrPart">GetStrPart</seealso>
    ''' </remarks>
    Private Sub ParametersSetForClass()
        ' Working copy of the parameter text. Each pass of the loop trims the consumed pair off
        ' its front, so mvarParameters itself is only read, never altered.
        Dim sParamArray As String
        Dim sCurrentParam As String
        Dim sCurrentValue As String
        Dim sPartsChar As String

        'Trap for errors
        Try

            ' Separator between every name and value, and between each value and the next name.
            sPartsChar = "~"
            ' An empty mvarParameters skips the loop entirely and leaves every field untouched.
            sParamArray = mvarParameters

            ' The loop ends once the remaining text is empty. Each pass shortens it by at least
            ' two characters, even when a name and value are both empty, so it cannot loop
            ' forever.
            Do While Len(sParamArray) > 0
                ' Only the first two parts of the remaining text are read: part 1 is taken as the
                ' field name and part 2 as its value.
                sCurrentParam = GetStrPart(sParamArray, 1, sPartsChar)
                sCurrentValue = GetStrPart(sParamArray, 2, sPartsChar)

                ' Names are compared as whole strings. A name with no matching Case has no Case
                ' Else, so it is ignored but still consumed by the trim below. Because later pairs
                ' overwrite earlier ones, the last occurrence of a duplicated name wins.
                Select Case sCurrentParam
                    '= Public Variables ============================

                    Case "bARIFin"
                        ' The Boolean fields take their value from the text by implicit
                        ' conversion, so the file must hold text that converts to a Boolean. Text
                        ' that cannot convert throws and ends parsing in the Catch block.
                        bARIFin = sCurrentValue
                    Case "bARISurface"
                        bARISurface = sCurrentValue
                    Case "bARITube"
                        bARITube = sCurrentValue
                    Case "bNeedCircuits"
                        bNeedCircuits = sCurrentValue
                    Case "mblnSameEndConn"
                        mblnSameEndConn = sCurrentValue
                    Case "mblnBothEndConn"
                        mblnBothEndConn = sCurrentValue
                    Case "mblnUseNIST" '//Nov2016
                        mblnUseNIST = sCurrentValue
                    Case "mblnUseOldARICalcs" '//Nov2016
                        mblnUseOldARICalcs = sCurrentValue
                    Case "mblnUsingGPM" '//Nov2016
                        mblnUsingGPM = sCurrentValue '//This should be false unless it is true in the file
                    ' The numeric fields are filled by implicit conversion from text. A value that
                    ' does not parse as a number throws, so any pairs after it are never applied,
                    ' while fields assigned before it keep their new values.
                    Case "mdblACFM"
                        mdblACFM = sCurrentValue
                    Case "mdblAllRowQMult"
                        mdblAllRowQMult = sCurrentValue
                    Case "mdblALTD"
                        mdblALTD = sCurrentValue
                    Case "mdblAPD"
                        mdblAPD = sCurrentValue
                    Case "mdblAtmosphericPressure" '//Used to be mdblBarometricPressure
                        mdblAtmosphericPressure = sCurrentValue
                    Case "mdblBarometricPressure" '//This is for old value - saved
                        mdblBarometricPressure = sCurrentValue
                    Case "mdblBaseFFInside"
                        mdblBaseFFInside = sCurrentValue
                    Case "mdblCFM"
                        mdblCFM = sCurrentValue
                    Case "mdblCFMsda"
                        mdblCFMsda = sCurrentValue
                    Case "mdblCRR"
                        mdblCRR = sCurrentValue
                    Case "mdblDegWt"
                        mdblDegWt = sCurrentValue
                    Case "mdblDit"
                        mdblDit = sCurrentValue
                    Case "mdblDot"
                        mdblDot = sCurrentValue
                    Case "mdblEDB"
                        mdblEDB = sCurrentValue
                    Case "mdblEFFfz"
                        mdblEFFfz = sCurrentValue
                    Case "mdblEFT"
                        mdblEFT = sCurrentValue
                    Case "mdblEWB"
                        mdblEWB = sCurrentValue
                    Case "mdblFA"
                        mdblFA = sCurrentValue
                    Case "mdblFad"
                        mdblFad = sCurrentValue
                    Case "mdblFFactMultiplier"
                        mdblFFactMultiplier = sCurrentValue
                    Case "mdblFFInside"
                        mdblFFInside = sCurrentValue
                    Case "mdblFFOutside"
                        mdblFFOutside = sCurrentValue
                    Case "mdblFinConductivity"
                        mdblFinConductivity = sCurrentValue
                    Case "mdblFinHeight"
                        mdblFinHeight = sCurrentValue
                    Case "mdblFinLength"
                        mdblFinLength = sCurrentValue
                    Case "mdblFinThickness"
                        mdblFinThickness = sCurrentValue
                    Case "mdblFluidPD"
                        mdblFluidPD = sCurrentValue
                    Case "mdblFluidVel"
                        mdblFluidVel = sCurrentValue
                    Case "mdblFluidVol"
                        mdblFluidVol = sCurrentValue
                    Case "mdblFVOp"
                        mdblFVOp = sCurrentValue
                    Case "mdblFVStd"
                        mdblFVStd = sCurrentValue
                    Case "mdblGPM"
                        mdblGPM = sCurrentValue
                    Case "mdblJfzMultiplier"
                        mdblJfzMultiplier = sCurrentValue
                    Case "mdblLDB"
                        mdblLDB = sCurrentValue
                    Case "mdblLFT"
                        mdblLFT = sCurrentValue
                    Case "mdblLWB"
                        mdblLWB = sCurrentValue
                    Case "mdblMaxFluidPD" '//used to be 280 in TKEVAP.BAS
                        mdblMaxFluidPD = sCurrentValue
                    Case "mdblMaxFluidPDOverride" '//used to be 280 in TKEVAP.BAS
                        mdblMaxFluidPDOverride = sCurrentValue
                    Case "mdblMaxFluidVelocity" '//used to be 7000 in TKEVAP.BAS
                        mdblMaxFluidVelocity = sCurrentValue
                    Case "mdblMoistAir"
                        mdblMoistAir = sCurrentValue
                    Case "mdblOneRowQMult"
                        mdblOneRowQMult = sCurrentValue
                    Case "mdblQcoil"
                        mdblQcoil = sCurrentValue
                    Case "mdblQScoil"
                        mdblQScoil = sCurrentValue
                    Case "mdblRBE"
                        mdblRBE = sCurrentValue
                    Case "mdblRe"
                        mdblRe = sCurrentValue
                    Case "mdblSCFM"
                        mdblSCFM = sCurrentValue
                    Case "mdblSf"
                        mdblSf = sCurrentValue
                    Case "mdblSpecConductivity"
                        mdblSpecConductivity = sCurrentValue
                    Case "mdblSpecDensity"
                        mdblSpecDensity = sCurrentValue
                    Case "mdblSpecFreezingPoint"
                        mdblSpecFreezingPoint = sCurrentValue
                    Case "mdblSpecSpecificHeat"
                        mdblSpecSpecificHeat = sCurrentValue
                    Case "mdblSpecViscosity"
                        mdblSpecViscosity = sCurrentValue
                    Case "mdblSr"
                        mdblSr = sCurrentValue
                    Case "mdblTargetCapacity"
                        mdblTargetCapacity = sCurrentValue
                    Case "mdblTargetLDB"
                        mdblTargetLDB = sCurrentValue
                    Case "mdblTargetLWB"
                        mdblTargetLWB = sCurrentValue
                    Case "mdblTargetLFT"
                        mdblTargetLFT = sCurrentValue
                    Case "mdblTargetGPM"
                        mdblTargetGPM = sCurrentValue
                    Case "mdblTCollar"
                        mdblTCollar = sCurrentValue
                    Case "mdblTubeConductivity"
                        mdblTubeConductivity = sCurrentValue
                    Case "mdblTubeThickness"
                        mdblTubeThickness = sCurrentValue
                    Case "mdblTwallfreeze"
                        mdblTwallfreeze = sCurrentValue
                    Case "mdblVfzConn"
                        mdblVfzConn = sCurrentValue
                    Case "mdblWfzt"
                        mdblWfzt = sCurrentValue
                    ' Fields starting with mint and mlng are given the same text conversion, into
                    ' whatever numeric type each field is declared with.
                    Case "mintCoilIndex"
                        mintCoilIndex = sCurrentValue
                    Case "mintReturnValue"
                        mintReturnValue = sCurrentValue
                    Case "mlngCircuits"
                        mlngCircuits = sCurrentValue
                    Case "mlngCoilType"
                        mlngCoilType = sCurrentValue
                    Case "mlngDropT"
                        mlngDropT = sCurrentValue
                    Case "mlngFlowType"
                        mlngFlowType = sCurrentValue
                    Case "mlngFluidType"
                        mlngFluidType = sCurrentValue
                    Case "mlngFPI"
                        mlngFPI = sCurrentValue
                    Case "mlngGlycolPercent"
                        mlngGlycolPercent = sCurrentValue
                    Case "mlngMaxRowsFed"
                        mlngMaxRowsFed = sCurrentValue
                    Case "mlngNt"
                        mlngNt = sCurrentValue
                    Case "mlngRows"
                        mlngRows = sCurrentValue
                    Case "mlngTubeOD"
                        mlngTubeOD = sCurrentValue
                    Case "mlngTubes"
                        mlngTubes = sCurrentValue
                    ' Fields starting with mstr are string assignments that take the value text
                    ' unchanged, including an empty value.
                    Case "mstrCFMT"
                        mstrCFMT = sCurrentValue
                    Case "mstrConnSize"
                        mstrConnSize = sCurrentValue
                    Case "mlngConnNumber"
                        mlngConnNumber = sCurrentValue
                    Case "mstrConnSizeSpec"
                        mstrConnSizeSpec = sCurrentValue
                    Case "mstrConnTube"
                        mstrConnTube = sCurrentValue
                    Case "mstrDataPathName"
                        mstrDataPathName = sCurrentValue
                    Case "mstrDataVersion"
                        mstrDataVersion = sCurrentValue
                    Case "mstrExecutionMode"
                        mstrExecutionMode = sCurrentValue
                    Case "mstrFIN_TYPE"
                        mstrFIN_TYPE = sCurrentValue
                    Case "mstrFinMatl"
                        mstrFinMatl = sCurrentValue
                    Case "mstrTag"
                        mstrTag = sCurrentValue
                    Case "mstrTubeMatl"
                        mstrTubeMatl = sCurrentValue
                    Case "mstrTubeSurface"
                        mstrTubeSurface = sCurrentValue
                    Case "msVersion"
                        msVersion = sCurrentValue
                End Select

                ' Drops the consumed pair by restarting just past name, separator, value and
                ' separator; the "+ 3" covers the two separators plus Mid$'s 1-based start. For
                ' example, "mlngRows~4~mstrTag~A1~" gives 8 + 1 + 3 = 12, leaving "mstrTag~A1~".
                ' The next pass gives 7 + 2 + 3 = 12 on an 11-character string, and Mid$ returns
                ' an empty string, which ends the loop. A missing trailing "~" also ends the loop
                ' cleanly, because starting past the end yields an empty string.
                sParamArray = Mid$(sParamArray, Len(sCurrentParam) + Len(sCurrentValue) + 3)
            Loop

        Catch excep As Exception
            ' Any failure, such as a conversion error, stops the loop at the offending pair. The
            ' message is then built from the Err object's description, number, source and last DLL
            ' error. Fields set before the failure keep their new values.
            MyDebugMsgBox(String.Format("ParametersSetForClass - clsFluid ():" & Err().Description & ", " & Err().Number & ", " & Err().Source & ", " & Err().LastDllError), MsgBoxStyle.OkOnly, Nothing)
        End Try

    End Sub

End Class
