' Rates a fluid coil and checks the results against certification limits. Execute converts
' airflow, sets up the fin surface, and creates or reuses a NIST water or brine fluid object. It
' then checks the inputs. In mode "R" it calls RateFluid and copies the outputs into class fields;
' in mode "S" it passes control to DoSelection. VerifyARIOutputs reads those fields after rating,
' so they must be stored before it is called; it adds limit and certification messages through
' AddError and sets the two certification flags. Every nonzero result falls into the handler at
' the end of Execute, which moves codes into the 10000, 15000 or 20000 band before storing them in
' mintReturnValue.
Option Strict Off
Option Explicit On

Partial Public Class clsFluid
    'local variable(s) to hold property value(s)

    'local variable(s) to hold property value(s)

    'local variables to hold ARI certifiation status


    '************************************************
    '*************Execution Procedures***************
    '************************************************
    Public Function Execute() As Integer
        'Entry Point Into DLL
        Dim iRet As Integer
        Dim dblEDB As Double, dblEWB As Double
        Dim dblLDB As Double
        Dim dblQcoil As Double, dblQScoil As Double, dblDegWt As Double, dblLFT As Double
        Dim dblMoistAir As Double, dblFluidVel As Double, dblFluidPD As Double, dblFluidVol As Double
        Dim sConnSize As String = ""
        Dim lConnNumber As Long = 0
        Dim dblReynolds As Double
        Dim dblWfzt As Double
        Dim dblCRR As Double
        Dim dblEFFfz As Double
        Dim dblVfzConn As Double
        Dim dblTwallfreeze As Double
        Dim dblTCollar As Double
        Dim dblAPD As Double
        Dim iTempRet As Integer
        Dim bUseNistTemp As Boolean
        Dim sError As String

        ' Runtime errors jump to Err_Handler. Any nonzero result also falls through into it, so
        ' both paths share one code mapping and one fluid release.
        On Error GoTo Err_Handler
        'Collect Version Number
        msVersion = DLLVersion()
        'Initialize Flag to "No Error"
        mintReturnValue = 0

        'Convert All Input Variables to Standard Air
        CalcAirFlows(mdblCFM, mstrCFMT, mdblFA, mdblEDB, mdblALTD, mdblSCFM, mdblFVStd, mdblACFM, mdblFVOp)

        ClearOutCollections()

        ' If the fin surface cannot be set up, no fluid work is done, and code 7 is reported as
        ' 15007 by the handler.
        If SetFinSurfaceValues() Then

            ' Total tube count used by the dropped-tube checks is rows times fin height over tube
            ' spacing, e.g. 4 rows × 24 in / 1.5 in = 64, stored in a Long so any fraction is
            ' rounded.
            mlngNt = mlngRows * mdblFinHeight / mdblSf

            bUseNistTemp = False
            ' A fluid object that exists on entry is left in place after the call; one created
            ' during this call is set to Nothing before Execute returns.
            If mobjFluid Is Nothing Then
                bUseNistTemp = True
            End If

            If mlngFluidType = -1 Then
                ' TryCast keeps an existing object only if it is already a clsNISTFluid; any other
                ' object yields Nothing and a new one is made, so switching fluid type between
                ' calls replaces the object.
                mobjFluid = TryCast(mobjFluid, clsNISTFluid)
                If mobjFluid Is Nothing Then
                    mobjFluid = New clsNISTFluid
                End If

                mobjFluid.FilePath = mstrDataPathName
                mobjFluid.FluidNumber = mlngFluidType
                ' Fluid type -1 always loads the Water.fld file from the data path set just above.
                mobjFluid.FluidName = "Water.fld"
                If mobjFluid.ErrorNumber <> 0 Then
                    'Allow Trap
                End If
                mobjFluid.UseNist = mblnUseNIST
            Else
                ' Same reuse rule as the NIST branch: a previous NIST object is replaced by a new
                ' clsBrine.
                mobjFluid = TryCast(mobjFluid, clsBrine)
                If mobjFluid Is Nothing Then
                    mobjFluid = New clsBrine
                End If
                mobjFluid.FluidNumber = mlngFluidType
                mobjFluid.GlycolPercent = mlngGlycolPercent

                'Special Fluid - set the specified properties
                If mlngFluidType = 3 Then
                    ' The special fluid takes its conductivity, viscosity, density, specific heat
                    ' and freezing point directly from the specified values.
                    mobjFluid.LiquidConductivity = mdblSpecConductivity
                    mobjFluid.LiquidViscosity = mdblSpecViscosity
                    mobjFluid.LiquidDensity = mdblSpecDensity
                    mobjFluid.LiquidSpecificHeat = mdblSpecSpecificHeat
                    mobjFluid.FreezingPoint = mdblSpecFreezingPoint
                End If
            End If

            'Adjust "Viscosity Multiplier"
            If mdblJfzMultiplier <= 0 Then
                ' Zero or negative multipliers are treated as unset and replaced by the neutral
                ' factor 1; the friction multiplier below follows the same rule.
                mdblJfzMultiplier = 1
            End If

            ' The fluid object's freezing point replaces the stored special-fluid value only
            ' for the special fluid, so other fluids leave the stored value as it was. The
            ' freeze check in VerifyARIOutputs compares against the fluid object's value.
            If mlngFluidType = 3 Then
                mdblSpecFreezingPoint = mobjFluid.FreezingPoint
            End If

            ' Set before VerifyInputs so the fluid object is at the entering fluid temperature
            ' when its freezing point is read.
            mobjFluid.temperature = mdblEFT

            If mdblFFactMultiplier <= 0 Then
                mdblFFactMultiplier = 1
            End If

            ' A connection size made only of spaces counts as not specified and is passed on as an
            ' empty string.
            If Trim(mstrConnSizeSpec) <> "" Then
                'Specified Inlet and Outlet Sizes
                sConnSize = mstrConnSizeSpec
            Else
                sConnSize = ""
            End If

            ' If VerifyInputs fails, iRet becomes -1. Because that value is negative, the handler
            ' reports it as 10021 with message 21.
            If VerifyInputs(mobjFluid.FreezingPoint) Then
                Dim sCircuitingType As Integer
                Dim dblSr1, dblBaseFinFactor As Double
                Dim dblMaxFPD As Double
                Dim sTubeSurface As String

                ' The inside fin factor passed to RateFluid is the base value plus the added
                ' value.
                dblBaseFinFactor = mdblBaseFFInside + mdblFFInside

                'Use All Rows as Default
                If Rows = 1 Then
                    ' Single-row coils use their own capacity multiplier; every other row count
                    ' uses the all-rows multiplier.
                    dblSr1 = mdblOneRowQMult
                Else
                    dblSr1 = mdblAllRowQMult
                End If
                'Add Connections on Same End Value
                sCircuitingType = 0
                If mblnSameEndConn Then
                    sCircuitingType = 1
                End If
                If mblnBothEndConn Then
                    ' If both connection flags are set, the result is 2, because the both-ends
                    ' test runs last.
                    sCircuitingType = 2
                End If
                dblMaxFPD = mdblMaxFluidPD
                'Use max Fluid PD override if exists
                If mdblMaxFluidPDOverride > 0 Then
                    ' Any positive override replaces the stored maximum pressure drop; zero or a
                    ' negative value leaves it unchanged.
                    dblMaxFPD = mdblMaxFluidPDOverride
                End If
                sTubeSurface = mstrTubeSurface
                dblEDB = mdblEDB
                dblEWB = mdblEWB
                'Determine whether we are doing GPM OR LEAVING FLUID TEMP
                If mdblGPM <> 0 Then
                    ' A nonzero GPM fixes the flow, so the target leaving temperature is cleared.
                    ' A zero GPM switches to targeting mdblLFT instead.
                    mblnUsingGPM = True
                    mdblTargetLFT = 0    'Not Used since we have a passed gpm
                    mdblTargetGPM = mdblGPM   'Set to passed gpm
                Else
                    mblnUsingGPM = False
                    mdblTargetLFT = mdblLFT    'Shooting for this temp
                    mdblTargetGPM = 0
                End If

                ClearOutCollections()

                ' The mode is read from the field, but RateFluid receives it through the
                ' ExecutionMode property.
                Select Case mstrExecutionMode
                    Case "R"
                        lConnNumber = mlngConnNumber
                        ' The locals after mblnUseOldARICalcs are read back below as results, and
                        ' the last six arguments are class fields given straight to RateFluid.
                        iRet = RateFluid(ExecutionMode,
                                         mlngFlowType,
                                         mobjFluid,
                                         mlngTubeOD,
                                         mstrFIN_TYPE,
                                         mlngFPI,
                                         mlngRows,
                                         mdblFinHeight,
                                         mdblFinLength,
                                         mlngCircuits,
                                         mlngTubes,
                                         mlngDropT,
                                         sCircuitingType,
                                         dblBaseFinFactor,
                                         mdblFFOutside,
                                         mdblSr,
                                         mdblSf,
                                         mdblDot,
                                         mdblDit,
                                         mdblRBE,
                                         sTubeSurface,
                                         dblMaxFPD,
                                         mdblMaxFluidVelocity,
                                         mdblTubeConductivity,
                                         mdblFinThickness,
                                         mdblFinConductivity,
                                         mdblALTD,
                                         mdblSCFM,
                                         dblEDB,
                                         dblEWB,
                                         mdblEFT,
                                         mdblLFT,
                                         mdblGPM,
                                         dblSr1,
                                         mdblJfzMultiplier,
                                         mdblFFactMultiplier,
                                         mstrConnTube,
                                         mblnUseOldARICalcs,
                                         dblQcoil,
                                         dblQScoil,
                                         dblLDB,
                                         LWB,
                                         dblLFT,
                                         dblDegWt,
                                         dblMoistAir,
                                         dblFluidVel,
                                         dblFluidPD,
                                         dblFluidVol,
                                         sConnSize,
                                         lConnNumber,
                                         dblReynolds,
                                         dblWfzt,
                                         dblEFFfz,
                                         dblCRR,
                                         dblVfzConn,
                                         dblTwallfreeze,
                                         dblTCollar,
                                         dblAPD,
                                         mdblFluidPDTubesRB,
                                         mdblFluidPDHeadersConnections,
                                         mdblFluidSideThermalResistance,
                                         mdblTubeWallThermalResistance,
                                         mdblFinThermalResistance,
                                         mdblFinEfficiency)
                        ' Zero or negative means the rating produced results. A negative value is
                        ' made positive and treated as a code, e.g. -28 becomes 28, which
                        ' VerifyARIOutputs handles as the unstable case.
                        If iRet <= 0 Then
                            iRet = Math.Abs(iRet)
                            'Stick these values in here
                            mdblLDB = dblLDB    'Leaving Dry Bulb Temp of Air
                            mdblLWB = LWB    'Leaving Wet Bulb Temp of Air
                            mdblLFT = dblLFT    'Leaving Fluid Temp
                            mdblQcoil = dblQcoil
                            mdblQScoil = dblQScoil
                            mdblAPD = dblAPD
                            mdblDegWt = dblDegWt
                            mdblMoistAir = dblMoistAir
                            mdblFluidVel = dblFluidVel 'Fluid Velocity (fps)
                            mdblFluidPD = dblFluidPD  'Fluid Pressure Drop
                            mdblFluidVol = dblFluidVol  'Fluid Volume
                            mstrConnSize = sConnSize 'Connection Size
                            mlngConnNumber = lConnNumber 'Connection Number (from standard connection sizes)
                            mdblRe = dblReynolds    'Reynolds Number of Tube
                            mdblWfzt = dblWfzt
                            mdblEFFfz = dblEFFfz
                            mdblCRR = dblCRR    'Row Correction Factor
                            mdblVfzConn = dblVfzConn
                            mdblTwallfreeze = dblTwallfreeze    'Average Tube Wall Temp
                            mdblTCollar = dblTCollar

                            ' When the maximum velocity is 9999 the checks are skipped and the
                            ' code is kept, so -28 stays 28 and is reported as 15028. Otherwise
                            ' iRet becomes the check result: 0, or 15126 to 15128 from an early
                            ' exit, which the handler passes through unchanged.
                            If mdblMaxFluidVelocity <> 9999 Then
                                iRet = VerifyARIOutputs(iRet)
                            End If
                            ' Outputs are saved with flag 1 only for a clean result; the rating
                            ' path also saves with flag 0 after this branch.
                            If iRet = 0 Then
                                iTempRet = 1
                                SaveOutputs(iTempRet)
                            End If
                        Else
                            'Could be problems here but we have an "ERROR" condition
                            mdblFluidVel = dblFluidVel 'Fluid Velocity (fps)
                            ' Velocity and the other tube-side values are stored before
                            ' VerifyARIOutputs so its checks read this run's numbers; velocity is
                            ' zeroed again after the check.
                            mdblFluidPD = dblFluidPD  'Fluid Pressure Drop
                            mdblRe = dblReynolds    'Reynolds Number of Tube
                            mdblWfzt = dblWfzt
                            mdblEFFfz = dblEFFfz
                            mdblCRR = dblCRR    'Row Correction Factor
                            mdblVfzConn = dblVfzConn
                            mdblTwallfreeze = dblTwallfreeze    'Average Tube Wall Temp
                            mdblTCollar = dblTCollar

                            ' A copy of iRet is passed, so a failure code of 28 is logged as
                            ' the unstable note and still reported by Execute. The return value
                            ' is ignored. With bDoARIMesgs False the certification flags are
                            ' still updated, but the certification note and general notes are
                            ' not written.
                            VerifyARIOutputs((iRet), False)

                            ' Air and capacity results are cleared after the check, while pressure
                            ' drop, volume and connection number keep the values RateFluid
                            ' returned.
                            mdblLDB = 0
                            mdblLWB = 0
                            mdblLFT = 0
                            mdblQcoil = 0
                            mdblQScoil = 0
                            mdblAPD = 0
                            mdblDegWt = 0
                            mdblMoistAir = 0
                            mdblFluidVel = 0 'Fluid Velocity (fps)
                            mdblFluidPD = dblFluidPD  'Fluid Pressure Drop
                            mdblFluidVol = dblFluidVol  'Fluid Volume
                            mstrConnSize = "" 'Connection Size
                            mlngConnNumber = lConnNumber 'Connection Number (from standard connection sizes)
                        End If

                        ' This runs for both the success and failure branches of a rating run.
                        iTempRet = 0
                        SaveOutputs(iTempRet)
                    Case "S"
                        iRet = DoSelection()
                    Case Else
                        ' An unknown mode gives 26, which the handler reports as 15026 with
                        ' message 26.
                        iRet = 26 'Don't Recognize Execution Mode
                End Select

                'Release fluid object if it was created here
                If bUseNistTemp Then
                    ' Releases only the object created earlier in this call, as decided before the
                    ' fluid type was checked.
                    mobjFluid = Nothing
                End If
            Else
                ' Reported by the handler as 10021, because negative codes fall into the catch-all
                ' band.
                iRet = -1
            End If

            Execute = iRet
        Else
            iRet = 7 'Error - Invalid Fin Model
        End If

        Execute = iRet
        mintReturnValue = Execute
        ' Only a zero result exits here. Every other code, including 15126 to 15128, continues
        ' into the handler below.
        If Execute = 0 Then
            Exit Function
        End If

Err_Handler:

        sError = ""

        ' A runtime error takes priority over the stored code: error number n is reported as 20000
        ' + n with the runtime's own description.
        If Err.Number > 0 Then
            Execute = 20000 + Err.Number
            AddError(Execute, Err.Description)
        ElseIf Execute >= 0 And Execute < 100 Then
            ' Codes 0 to 99 index mstrErrors for their text and move to the 15000 band, e.g. 26
            ' becomes 15026.
            sError = mstrErrors(Execute)
            Execute = 15000 + Execute
            AddError(Execute, sError)
        ElseIf Execute < 15000 Then
            'Only One Error Code - Library Calculations do not reveal WHY Problem Occurred
            Execute = 21
            ' Negative codes and codes 100 to 14999 all collapse to message 21 and are reported as
            ' 10021.
            sError = mstrErrors(Execute)
            Execute = 10000 + Execute
            AddError(Execute, sError)
        ElseIf Execute > 20000 Then
            ' A code above 20000 with no runtime error gets its text from the runtime error
            ' number. Codes from 15000 to 20000 pass unchanged and add no message.
            sError = "Internal Error - " & GetVBErrorDescription(Execute - 20000)
            AddError(Execute, sError)
        End If

        'Release fluid object if it was created here
        If bUseNistTemp Then
            mobjFluid = Nothing
        End If

        'Save Return Value
        mintReturnValue = Execute

    End Function


    ''' <summary>
    ''' Checks the rating results held in class fields against limits for heating or cooling and for
    ''' the fluid kind. Velocity and pressure-drop problems return at once, and a freeze risk also
    ''' ends the check early. Otherwise every AHRI limit is tested, and each failure adds a message
    ''' and clears certification. The ByRef iRet lets it clear the unstable code 28 in the caller.
    ''' It returns 0 unless an early velocity or pressure-drop exit sets 15126, 15127 or 15128.
    ''' </summary>
    Private Function VerifyARIOutputs(ByRef iRet As Integer, Optional ByRef bDoARIMesgs As Boolean = True) As Integer
        'Need to confirm output limits
        Dim iSavedRet As Integer
        Dim lMesgCtr As Integer
        Dim bHeatingCoil As Boolean
        Dim bCoolingCoil As Boolean
        Dim bIsGlycol As Boolean
        Dim bCheck As Boolean
        Dim sComment As String
        Dim sCondition As String
        Dim sFluid As String
        Dim lARITable As Integer

        Dim dblEDB_Min As Double, dblEDB_Max As Double
        Dim dblEWB_Min As Double, dblEWB_Max As Double
        Dim dblEFT_Min As Double, dblEFT_Max As Double
        Dim dblFV_Min As Double, dblFV_Max As Double
        Dim dblFaceV_Min As Double, dblFaceV_Max As Double
        Dim dblFPI_Min As Double, dblFPI_Max As Double
        Dim dblRows_Min As Double, dblRows_Max As Double
        Dim dblDroppedTubes_Warn As Double, dblDroppedTubes_Max As Double
        Dim dblFH_Min As Double, dblFH_Max As Double
        Dim dblFL_Min As Double, dblFL_Max As Double

        Dim bOutOfRange As Boolean

        ' The coil counts as heating when the entering fluid is warmer than the entering dry bulb,
        ' e.g. 180F fluid and 70F air; equal temperatures count as cooling. The table index rounds
        ' to 4 for heating (log2 of 8 plus 1) and 3 for cooling (log2 of 4 plus 1).
        If mdblEFT > mdblEDB Then
            bHeatingCoil = True
            sCondition = "heating"
            'Used for data arrays
            lARITable = Math.Log(8, 2) + 1
        Else
            bHeatingCoil = False
            sCondition = "cooling"
            'Used for data arrays
            lARITable = Math.Log(4, 2) + 1
        End If
        bCoolingCoil = Not bHeatingCoil

        bIsGlycol = False    'Default
        dblFV_Min = LMT_MinFluidVel(lARITable)
        dblFV_Max = LMT_MaxFluidVel(lARITable)
        ' The stored maximum pressure drop is overwritten with the table value and keeps that
        ' value after this call.
        mdblMaxFluidPD = CONST_MaxFPD(lARITable)

        sFluid = "Water"
        ' Fluid types 1 and 2 count as glycol only with a nonzero percent. At 0% they, like every
        ' type other than 3, are labelled Water.
        If mlngFluidType = 3 Then
            sFluid = "Special Fluid"
        ElseIf (mlngFluidType = 1 Or mlngFluidType = 2) And mlngGlycolPercent <> 0 Then
            bIsGlycol = True
        End If

        If bIsGlycol Then
            sFluid = "Glycol"
            dblFV_Min = LMT_MinFluidVelGlycol(lARITable)
            dblFV_Max = LMT_MaxFluidVelGlycol(lARITable)
        End If

        lMesgCtr = 15100
        ' Both flags are cleared before any check and set again only at the end of the full limit
        ' pass.
        mbIsAHRICertified = False
        mbIsAHRI410Certified = False
        ' The note is logged under -9999 rather than a numbered code. The caller's iRet is reset
        ' to 0 through ByRef, so the rating is still treated as usable.
        If iRet = 28 Then
            'Unstable Situation
            iSavedRet = -9999
            sComment = "Unstable tubeside operating parameters – consider revising circuiting and/or flow rates."
            AddError(iSavedRet, sComment)
            iRet = 0
        End If

        'Velocity Checks****************************************
        If dblFV_Min > 100 Then

            If mdblRe > 0 And mdblRe < dblFV_Min Then
                lMesgCtr = 15126
                ' Low Reynolds number and low velocity both return 15126. This exit writes no
                ' certification note and leaves the certification flags False.
                sComment = " {0} velocity - Reynolds Number ({1}) is less than {2}."
                AddError(lMesgCtr, sComment, sFluid, RFormat(mdblRe, 1, 0), dblFV_Min)
                VerifyARIOutputs = lMesgCtr
                GoTo Err_Exit
            End If
        Else
            If mdblFluidVel < dblFV_Min Then
                lMesgCtr = 15126
                sComment = " {0} velocity {1} is less than {2} fps [{3} mps]."
                AddError(lMesgCtr, sComment, sFluid, RFormat(mdblFluidVel, 1, 2), Str(dblFV_Min), Str(FTtoM(dblFV_Min, 2)))
                VerifyARIOutputs = lMesgCtr
                GoTo Err_Exit
            End If
        End If

        ' These exits return 15127 or 15128, which skips the flag-1 save in Execute and is
        ' reported there unchanged.
        If mdblFluidVel > dblFV_Max Then
            lMesgCtr = 15127
            sComment = " {0} velocity {1} exceeds {2} fps [{3} mps]."
            AddError(lMesgCtr, sComment, sFluid, RFormat(mdblFluidVel, 1, 2), Str(dblFV_Max), Str(FTtoM(dblFV_Max, 2)))
            VerifyARIOutputs = lMesgCtr
            GoTo Err_Exit
        ElseIf mdblFluidPD > MaxFluidPD Then
            lMesgCtr = 15128
            sComment = " {0} pressure drop ({1}) exceeds maximum ({2}), consider using more circuits and/or larger headers."
            AddError(lMesgCtr, sComment, sFluid, RFormat(mdblFluidPD, 1, 2), RFormat(MaxFluidPD, 1, 2))
            VerifyARIOutputs = lMesgCtr
            GoTo Err_Exit
        ElseIf mdblTwallfreeze <= mobjFluid.FreezingPoint Then
            ' Unlike the two checks above, this one sets no return value, so the function
            ' returns 0 and the caller still saves outputs. Like every early exit, it leaves
            ' mbIsAHRICertified and mbIsAHRI410Certified False.
            lMesgCtr = 15129
            sComment = " Possible {0} Freezing Condition - Approx. tube wall temp of {1}F [{2}C] is below the freezing point of {3}F [{4}C]."
            AddError(lMesgCtr, sComment, sFluid, Str(Int(mdblTwallfreeze)), Str(FtoC(mdblTwallfreeze, 0)), RFormat(mobjFluid.FreezingPoint, 1, 2), Str(FtoC(mobjFluid.FreezingPoint, 2)))
            GoTo Err_Exit
        End If

        'Get Limits from Array
        dblEDB_Min = LMT_MinEDB_ARI(lARITable)
        dblEDB_Max = LMT_MaxEDB_ARI(lARITable)
        dblEWB_Min = LMT_MinEWB_ARI(lARITable)
        dblEWB_Max = LMT_MaxEWB_ARI(lARITable)
        dblEFT_Min = LMT_MinEFT_ARI(lARITable)
        dblEFT_Max = LMT_MaxEFT_ARI(lARITable)
        dblFaceV_Min = LMT_MinFV_ARI(lARITable)
        dblFaceV_Max = LMT_MaxFV_ARI(lARITable)
        dblFPI_Min = LMT_MinFPI_ARI(lARITable)
        dblFPI_Max = LMT_MaxFPI_ARI(lARITable)
        dblRows_Min = LMT_MinRows_ARI(lARITable)
        dblRows_Max = LMT_MaxRows_ARI(lARITable)
        dblDroppedTubes_Warn = LMT_MaxDroppedTubes_Warn(lARITable)
        dblDroppedTubes_Max = LMT_MaxDroppedTubes_ARI(lARITable)
        dblFH_Min = LMT_MinFH_ARI(lARITable)
        dblFH_Max = LMT_MaxFH_ARI(lARITable)
        dblFL_Min = LMT_MinFL_ARI(lARITable)
        dblFL_Max = LMT_MaxFL_ARI(lARITable)
        dblFV_Min = LMT_MinFluidVel_ARI(lARITable)
        dblFV_Max = LMT_MaxFluidVel_ARI(lARITable)

        'Test for Min FPI Relative to Series Restriction
        CheckFPILimits(dblFPI_Min, dblFPI_Max)

        'Change for glycol
        If bIsGlycol Then
            dblEDB_Min = LMT_MinEDBGlycol_ARI(lARITable)
            dblEDB_Max = LMT_MaxEDBGlycol_ARI(lARITable)
            dblEWB_Min = LMT_MinEWBGlycol_ARI(lARITable)
            dblEWB_Max = LMT_MaxEWBGlycol_ARI(lARITable)
            dblEFT_Min = LMT_MinEFTGlycol_ARI(lARITable)
            dblEFT_Max = LMT_MaxEFTGlycol_ARI(lARITable)
            dblFV_Min = LMT_MinFluidVelGlycol_ARI(lARITable)
            dblFV_Max = LMT_MaxFluidVelGlycol_ARI(lARITable)
        End If

        ' bOutOfRange starts True and stays True only if no limit fails; any violation sets it
        ' False. Every message in this pass uses code -9999.
        bOutOfRange = True
        lMesgCtr = -9999

        'Test for Dropped Tubes
        If mlngTubes <> 0 Then
            If mlngDropT > mlngNt * dblDroppedTubes_Warn / 100 Then
                sComment = "Warning - Dropped Tubes ({0}) exceeds {1}% of Total Tubes ({2})."
                AddError(lMesgCtr, sComment, Trim(Str(mlngDropT)), Trim(Str(dblDroppedTubes_Warn)), Trim(Str(mlngNt)))
            End If

            If mlngDropT > mlngNt * dblDroppedTubes_Max / 100 Then
                sComment = "AHRI Limit - Dropped Tubes ({0}) exceeds {1}% of Total Tubes ({2})."
                AddError(lMesgCtr, sComment, Trim(Str(mlngDropT)), Trim(Str(dblDroppedTubes_Max)), Trim(Str(mlngNt)))
                bOutOfRange = False
            End If
        End If

        If dblFV_Min > 100 Then
            ' Same Reynolds rule as the early check, but using the certification limit; here a
            ' failure only clears certification.
            If mdblRe > 0 And mdblRe < dblFV_Min Then
                sComment = "AHRI Limit - {0} velocity - Reynolds Number ({1}) is less than {2}."
                AddError(lMesgCtr, sComment, sFluid, RFormat(mdblRe, 1, 0), Str(dblFV_Min))
                bOutOfRange = False
            End If
        Else
            If mdblFluidVel < dblFV_Min Then
                sComment = "AHRI Limit - {0} velocity {1} is less than {2} fps [{3} mps]."
                AddError(lMesgCtr, sComment, sFluid, RFormat(mdblFluidVel, 1, 2), Str(dblFV_Min), Str(FTtoM(dblFV_Min, 2)))
                bOutOfRange = False
            End If
        End If

        If mdblFluidVel > dblFV_Max Then
            sComment = "AHRI Limit - {0} velocity {1} exceeds {2} fps [{3} mps]."
            AddError(lMesgCtr, sComment, sFluid, RFormat(mdblFluidVel, 1, 2), Str(dblFV_Max), Str(FTtoM(dblFV_Max, 2)))
            bOutOfRange = False
        End If

        If mlngFPI < dblFPI_Min Or mlngFPI > dblFPI_Max Then
            sComment = "AHRI Limit -  Fins per inch ({0} FPI) is outside of the range of  {1} thru {2}."
            AddError(lMesgCtr, sComment, RFormat(mlngFPI, 1, 0), Str(dblFPI_Min), Str(dblFPI_Max))
            bOutOfRange = False
        End If

        If mdblFinHeight < dblFH_Min Or mdblFinHeight > dblFH_Max Then
            sComment = "AHRI Limit -  Fin Height ({0} in. [{1} mm]) is outside of the range of {2} in. thru {3} in. [{4} mm thru {5} mm]."
            AddError(lMesgCtr, sComment, RFormat(mdblFinHeight, 1, 0), Str(INtoMM(mdblFinHeight, 2)), Str(dblFH_Min), Str(dblFH_Max), Str(INtoMM(dblFH_Min, 2)), Str(INtoMM(dblFH_Max, 2)))
            bOutOfRange = False
        End If

        If mdblFinLength < dblFL_Min Or mdblFinLength > dblFL_Max Then
            sComment = "AHRI Limit -  Finned Length ({0} in. [{1} mm]) is outside of the range of {2} in. thru {3} in. [{4} mm thru {5} mm]."
            AddError(lMesgCtr, sComment, RFormat(mdblFinLength, 1, 0), Str(INtoMM(mdblFinLength, 2)), Str(dblFL_Min), Str(dblFL_Max), Str(INtoMM(dblFL_Min, 2)), Str(INtoMM(dblFL_Max, 2)))
            bOutOfRange = False
        End If

        If mlngRows < dblRows_Min Or mlngRows > dblRows_Max Then
            sComment = "AHRI Limit -  Number of Rows Specified ({0}) is outside of the range of  {1} thru {2}."
            AddError(lMesgCtr, sComment, RFormat(mlngRows, 1, 0), Str(dblRows_Min), Str(dblRows_Max))
            bOutOfRange = False
        End If

        If mdblFVStd < dblFaceV_Min Or mdblFVStd > dblFaceV_Max Then
            sComment = "AHRI Limit - Air face velocity ({0} fpm [{1} mps]) is outside the range of {2} thru {3} fpm [{4} mps thru {5} mps]."
            AddError(lMesgCtr, sComment, RFormat(mdblFVStd, 1, 0), Str(FPMtoMPS(mdblFVStd, 2)), Str(dblFaceV_Min), Str(dblFaceV_Max), Str(FPMtoMPS(dblFaceV_Min, 2)), Str(FPMtoMPS(dblFaceV_Max, 2)))
            bOutOfRange = False
        End If

        ' The wet-bulb range applies only to cooling coils; heating coils skip it.
        If bCoolingCoil AndAlso (mdblEWB < dblEWB_Min Or mdblEWB > dblEWB_Max) Then
            sComment = "AHRI Limit - Entering Wet Bulb is outside the range of {0}F thru {1}F [{2}C thru {3}C] for {4} with {5} applications."
            AddError(lMesgCtr, sComment, Str(dblEWB_Min), Str(dblEWB_Max), Str(FtoC(dblEWB_Min, 0)), Str(FtoC(dblEWB_Max, 0)), sCondition, sFluid)
            bOutOfRange = False
        End If

        If mdblEDB < dblEDB_Min Or mdblEDB > dblEDB_Max Then
            sComment = "AHRI Limit - Entering Dry Bulb is outside the range of {0}F thru {1}F [{2}C thru {3}C] for {4} with {5} applications."
            AddError(lMesgCtr, sComment, Str(dblEDB_Min), Str(dblEDB_Max), Str(FtoC(dblEDB_Min, 0)), Str(FtoC(dblEDB_Max, 0)), sCondition, sFluid)
            bOutOfRange = False
        End If

        If mdblEFT < dblEFT_Min Or mdblEFT > dblEFT_Max Then
            sComment = "AHRI Limit - Entering {0} temperature is outside the range of {1}F thru {2}F [{3}C thru {4}C]."
            AddError(lMesgCtr, sComment, sFluid, Str(Int(dblEFT_Min)), Str(dblEFT_Max), Str(FtoC(dblEFT_Min, 0)), Str(FtoC(dblEFT_Max, 0)))
            bOutOfRange = False
        End If

        ' Only types 0 and -1 can be certified, so a type 1 or 2 coil with 0% glycol still fails
        ' here.
        If mlngFluidType <> 0 And mlngFluidType <> -1 Then
            sComment = "AHRI Limit – Glycol and Special Fluid coils are not AHRI Certified."
            AddError(lMesgCtr, sComment)
            bOutOfRange = False
        End If

        'Look at FROSTING ISSUES
        If mdblTCollar <= 35 Then
            'Temp is Low
            sComment = " Surface Temperature of {0}F [{1}C] is below {2}F [{3}C].  Frosting may occur during operation resulting in increased air pressure drop and reduced capacity over time.  Consult factory for defrost and coil construction requirements."
            ' The frost note is for information only: it appears at a collar temperature of 35F or
            ' below and leaves certification unchanged.
            AddError(lMesgCtr, sComment, RFormat(mdblTCollar, 1, 2), Str(FtoC(mdblTCollar, 2)), RFormat(35, 1, 2), Str(FtoC(35, 2)))
        End If

        ' The 410 result is worked out separately from the range result built above.
        bCheck = CheckAHRI410Certified(Me)

        ' Certification also requires the surface, fin and tube flags to be True.
        bOutOfRange = bOutOfRange And bARISurface And bARIFin And bARITube

        'Only get a value for mbIsAHRI410Certified IF THIS ROUTINE is EXECUTED
        sComment = GetAHRICertificationNote(bOutOfRange, bCheck)
        mbIsAHRI410Certified = bCheck
        mbIsAHRICertified = bOutOfRange

        ' The note and both flags are computed even when messages are off; only the writing of
        ' messages depends on bDoARIMesgs.
        If bDoARIMesgs Then
            AddError(lMesgCtr, sComment)

            ' bOutOfRange already includes the three flags, so this block runs whenever
            ' certification failed and adds a line for each of the three that is False.
            If Not (bOutOfRange And bARIFin And bARITube And bARISurface) Then

                If Not bARISurface Then
                    sComment = "Use of the Specified Fin Surface is NOT AHRI Certified."
                    AddError(lMesgCtr, sComment)
                End If

                If Not bARIFin Then
                    sComment = "Use of the Specified Fin Material is NOT AHRI Certified."
                    AddError(lMesgCtr, sComment)
                End If

                If Not bARITube Then
                    sComment = "Use of the Specified Tube Material is NOT AHRI Certified."
                    AddError(lMesgCtr, sComment)
                End If
            End If

            ' These two notes are added on every full pass with messages on, whatever the fluid
            ' type.
            sComment = "All ratings assume a standard coil orientation with horizontal tubes and a vertical coil face with horizontal airflow."
            AddError(lMesgCtr, sComment)

            sComment = "User assumes responsibility for material compatibility and for reasonable operating conditions/parameters for the special fluid."
            AddError(lMesgCtr, sComment)
        End If

' Reaching this point without an early velocity or pressure-drop exit returns 0.
Err_Exit:

    End Function

End Class
