Option Compare Text
Option Strict Off
Option Explicit On



Partial Public Class PRINOVIO_HWCoil

    ''' <summary>
    ''' Copies this coil's inputs onto a late-bound engine object before it is executed, logging
    ''' each value as it is set. With Option Strict Off, property names resolve only at run time, so
    ''' a misspelled name fails only when this runs.
    ''' </summary>
    Public Sub SetupPRINOVIO(ByRef coilPRINOVIO As Object, ByVal isRatingMode As Boolean, _
                        Optional ByVal prinovioDataPath As String = "", Optional ByVal isDataPathRelative As Boolean = False, _
                        Optional ByVal doExcludeRefprop As Boolean = False)

        'this sets all the properties in the bravaTo class prior to calling the execute command
        Dim g As String
        If Not String.IsNullOrEmpty(prinovioDataPath) AndAlso Not isDataPathRelative Then
            coilPRINOVIO.DataFilePath = prinovioDataPath
        Else
            ' With no path given, or a relative one, the path is taken from the application's base directory.
            coilPRINOVIO.DataFilePath = System.AppDomain.CurrentDomain.BaseDirectory & prinovioDataPath     'This assumed the folder was a sibling of the .exe
        End If

        WriteToDebugLog("DataFilePath = " & coilPRINOVIO.DataFilePath, False)
        WriteToDebugLog("Quantity = " & intNumberOfBanks, False)
        coilPRINOVIO.Rows = NumRows                                  'intRows
        WriteToDebugLog("Rows = " & coilPRINOVIO.Rows, False)
        coilPRINOVIO.FPI = FPI                                       'sngFPI
        WriteToDebugLog("FPI = " & coilPRINOVIO.FPI, False)
        coilPRINOVIO.EDB = sngEDB                                     'sngEDB
        WriteToDebugLog("EDB = " & coilPRINOVIO.EDB, False)
        coilPRINOVIO.EWB = sngEWB                                    'sngEWB
        WriteToDebugLog("EWB = " & coilPRINOVIO.EWB, False)
        coilPRINOVIO.EFT = sngEWT
        WriteToDebugLog("EFT = " & coilPRINOVIO.EFT, False)
        coilPRINOVIO.ALTD = intElevation                             'intElevation
        WriteToDebugLog("ALTD = " & coilPRINOVIO.ALTD, False)
        WriteToDebugLog("Input CFM = " & sngCFMProvided, False)
        ' FlowType starts at 1. Only rating mode with 1 or 2 rows changes it to 0, which is why it
        ' is logged after the mode branch.
        coilPRINOVIO.FlowType = 1

        If isRatingMode Then
            coilPRINOVIO.ExecutionMode = "R"
            WriteToDebugLog("ExecutionMode = " & coilPRINOVIO.ExecutionMode, False)
            If NumRows > 0 AndAlso NumRows < 3 Then
                'Use what we have already.  Technically, PRINOVIO shouldn't be brought in for rating mode, but could be used this way.
                coilPRINOVIO.FlowType = 0
            End If
            If sngGPM > 0 Then                                      'utility flow rate for HW coil
                ' Flow and airflow are sent per bank, so intNumberOfBanks must be at least 1. For
                ' example, 120 GPM over 2 banks sends 60.
                coilPRINOVIO.GPM = sngGPM / intNumberOfBanks
                WriteToDebugLog("GPM = " & coilPRINOVIO.GPM, False)      'In the case of a rating, this will be the GPM that PRINOVIO calculates
                ' Flow and leaving temperature are alternatives. A given flow goes with LFT 0 so
                ' the engine reports the leaving temperature. GPM 0 lets the engine choose the
                ' flow needed to reach LFT.
                coilPRINOVIO.LFT = 0       'we will get LFT from the automated script.
                WriteToDebugLog("LFT = " & coilPRINOVIO.LFT, False)
            Else
                'we will not have an input value for water flow.
                coilPRINOVIO.GPM = 0        'This is the "Automatic" option
                WriteToDebugLog("GPM = " & coilPRINOVIO.GPM, False)
                coilPRINOVIO.LFT = sngDesiredLWT
                WriteToDebugLog("LFT = " & coilPRINOVIO.LFT, False)
            End If
            ' Airflow per bank, for example 8000 CFM over 2 banks sends 4000.
            coilPRINOVIO.CFM = (sngCFMProvided / intNumberOfBanks)       'Set airflow before any sizing calcs
            WriteToDebugLog("Adjusted CFM = " & coilPRINOVIO.CFM, False)
        Else
            coilPRINOVIO.ExecutionMode = "S"
            WriteToDebugLog("ExecutionMode = " & coilPRINOVIO.ExecutionMode, False)
            coilPRINOVIO.TargetCapacity = sngDesiredQs
            WriteToDebugLog("TargetCapacity = " & coilPRINOVIO.TargetCapacity, False)
            coilPRINOVIO.TargetLDB = sngDesiredLDB                       'This should be needed as an input in capacity sizing modes!
            WriteToDebugLog("TargetLDB = " & coilPRINOVIO.TargetLDB, False)
            coilPRINOVIO.TargetLWB = sngDesiredLDB                       'This should be needed as an input in capacity sizing modes!
            WriteToDebugLog("TargetLWB = " & coilPRINOVIO.TargetLWB, False)
            If sngGPM > 0 Then        'This is the "Selected" option
                coilPRINOVIO.GPM = sngGPM / intNumberOfBanks
                WriteToDebugLog("GPM = " & coilPRINOVIO.GPM, False)
                coilPRINOVIO.LFT = 0       'we will get LFT from the automated script.
                WriteToDebugLog("LFT = " & coilPRINOVIO.LFT, False)
            Else
                'we will not have an input value for water flow.
                coilPRINOVIO.GPM = 0        'This is the "Automatic" option
                WriteToDebugLog("GPM = " & coilPRINOVIO.GPM, False)
                coilPRINOVIO.LFT = sngDesiredLWT
                WriteToDebugLog("LFT = " & coilPRINOVIO.LFT, False)
            End If
            coilPRINOVIO.CFM = (sngCFMProvided / intNumberOfBanks) 'Set airflow before any sizing calcs
            WriteToDebugLog("Adjusted CFM = " & coilPRINOVIO.CFM, False)
        End If

        WriteToDebugLog("FlowType = " & coilPRINOVIO.FlowType, False)
        ' A zero pressure-drop entry means no limit was given, so 60 is sent.
        If sngDesiredMaxPD = 0 Then
            coilPRINOVIO.MaxFluidPD = 60
        Else
            coilPRINOVIO.MaxFluidPD = sngDesiredMaxPD
        End If
        WriteToDebugLog("MaxFluidPD = " & coilPRINOVIO.MaxFluidPD, False)

        coilPRINOVIO.MaxFluidVelocity = 10 'MaxFLD
        WriteToDebugLog("MaxFluidVelocity = " & coilPRINOVIO.MaxFluidVelocity, False)

        coilPRINOVIO.FFOutside = 0    'FFa    'This should be the fouling factor of the fresh water outside.  It defaults to 0 and is not used at all in this app.  Set to zero or leave it as the default?
        WriteToDebugLog("FFOutside = " & coilPRINOVIO.FFOutside, False)
        g = strGlycolType
        Select Case g
            Case "Water"
                ' doExcludeRefprop only changes plain water, sending fluid code -1 instead of 0. A
                ' glycol name not listed leaves FluidType and FFInside as they already were on the
                ' object.
                If doExcludeRefprop Then
                    coilPRINOVIO.FluidType = -1
                Else
                    coilPRINOVIO.FluidType = 0
                End If
                ' Only water uses the inside fouling factor ffi; both glycols send zero.
                coilPRINOVIO.FFInside = ffi
            Case "Ethylene"
                coilPRINOVIO.FluidType = 1
                coilPRINOVIO.FFInside = 0.0 'ffi
            Case "Propylene"
                coilPRINOVIO.FluidType = 2
                coilPRINOVIO.FFInside = 0.0 'ffi
        End Select
        WriteToDebugLog("FluidType = " & coilPRINOVIO.FluidType, False)
        WriteToDebugLog("FFInside = " & coilPRINOVIO.FFInside, False)
        coilPRINOVIO.PctGlycol = intGlycolPercentage 'Glycol
        WriteToDebugLog("PctGlycol = " & coilPRINOVIO.PctGlycol, False)

        'The coil can receive these values if it is sized in TEXT:INDP mode and if we float dirt factor, but we don't do either of them in this app.
        coilPRINOVIO.GlycolJfzMultiplier = 1
        WriteToDebugLog("GlycolJfzMultiplier = " & coilPRINOVIO.GlycolJfzMultiplier, False)
        coilPRINOVIO.GlycolFFactMultiplier = 1
        WriteToDebugLog("GlycolFFactMultiplier = " & coilPRINOVIO.GlycolFFactMultiplier, False)

        'NOTE: None of the PRINOVIO* Propylene Glycol properties will be set either, as we never use fluids directly similar to glycols for us in this app
        coilPRINOVIO.LiquidConductivity = 0          'PRINOVIOGlycolTCond
        WriteToDebugLog("LiquidConductivity = " & coilPRINOVIO.LiquidConductivity, False)
        coilPRINOVIO.LiquidViscosity = 0             'PRINOVIOGlycolVisc
        WriteToDebugLog("LiquidViscosity = " & coilPRINOVIO.LiquidViscosity, False)
        coilPRINOVIO.LiquidDensity = 0               'PRINOVIOGlycolRho
        WriteToDebugLog("LiquidDensity = " & coilPRINOVIO.LiquidDensity, False)
        coilPRINOVIO.LiquidSpecificHeat = 0          'PRINOVIOGlycolCp
        WriteToDebugLog("LiquidSpecificHeat = " & coilPRINOVIO.LiquidSpecificHeat, False)
        coilPRINOVIO.LiquidFreezingPoint = 0         'PRINOVIOGlycolFrzPt
        WriteToDebugLog("LiquidFreezingPoint = " & coilPRINOVIO.LiquidFreezingPoint, False)

        coilPRINOVIO.UseOldARIMethod = False         'bolUseOldARIMethod
        WriteToDebugLog("UseOldARIMethod = " & coilPRINOVIO.UseOldARIMethod, False)

        If bolCalcSCFM Then
            coilPRINOVIO.CFMT = "A"
        Else
            coilPRINOVIO.CFMT = "S"
        End If
        WriteToDebugLog("CFMT = " & coilPRINOVIO.CFMT, False)
        ' Tube diameter maps to engine codes: 5/8 sends 5 with fin I, and 1/2 sends 4 with fin J
        ' or B. Any other diameter sends 3 and leaves FIN_TYPE unchanged.
        Select Case strTubeDia
            Case "5/8"
                coilPRINOVIO.TubeOD = 5
                coilPRINOVIO.FIN_TYPE = "I"
            Case "1/2"
                coilPRINOVIO.TubeOD = 4
                Select Case strFinType.ToUpper
                    Case "STANDARD"
                        coilPRINOVIO.FIN_TYPE = "J"
                    Case "ENHANCED"
                        ' Enhanced fins are sent only for four or more rows. With fewer rows,
                        ' FinType is set to STANDARD and fin J is used instead.
                        If intRows >= 4 Then
                            coilPRINOVIO.FIN_TYPE = "B"
                        Else
                            FinType = "STANDARD"
                            coilPRINOVIO.FIN_TYPE = "J"
                        End If
                End Select
            Case Else : coilPRINOVIO.TubeOD = 3
        End Select
        WriteToDebugLog("TubeOD = " & coilPRINOVIO.TubeOD, False)
        WriteToDebugLog("FIN_TYPE = " & coilPRINOVIO.FIN_TYPE, False)
        coilPRINOVIO.FinHeight = sngFinHeight
        WriteToDebugLog("FinHeight = " & coilPRINOVIO.FinHeight, False)
        coilPRINOVIO.FinLength = sngFinLength
        WriteToDebugLog("FinLength = " & coilPRINOVIO.FinLength, False)
        coilPRINOVIO.Conn_Tube = "L"
        WriteToDebugLog("Conn_Tube = " & coilPRINOVIO.Conn_Tube, False)
        ' String.Contains is case-sensitive even under Option Compare Text, so only an upper-case
        ' "SAME" sets SameEnd.
        If strHand.Contains("SAME") Then
            coilPRINOVIO.SameEnd = True
        Else
            coilPRINOVIO.SameEnd = False
        End If
        WriteToDebugLog("SameEnd = " & coilPRINOVIO.SameEnd, False)
        ' Rounding to five decimals drops the extra digits the single-to-double conversion can
        ' add.
        coilPRINOVIO.TubeThickness = Math.Round(CDbl(sngTubeWallThickness), 5)
        WriteToDebugLog("TubeThickness = " & coilPRINOVIO.TubeThickness, False)
        coilPRINOVIO.TubeMatl = "CU"
        WriteToDebugLog("TubeMatl = " & coilPRINOVIO.TubeMatl, False)

        ' Fin thickness is matched as four-decimal text, so a single-precision 0.006 still hits
        ' "0.0060". The engine then gets a slightly smaller value: 0.006 sends 0.0057, 0.008 sends
        ' 0.0077, and any other thickness sends 0.0097.
        Select Case sngFinThickness.ToString("0.0000")
            Case "0.0060" : coilPRINOVIO.FinThickness = 0.0057
            Case "0.0080" : coilPRINOVIO.FinThickness = 0.0077
            Case Else : coilPRINOVIO.FinThickness = 0.0097              'default
        End Select

        WriteToDebugLog("FinThickness = " & coilPRINOVIO.FinThickness, False)

        coilPRINOVIO.FinMatl = strFinMaterial
        WriteToDebugLog("FinMatl = " & coilPRINOVIO.FinMatl, False)
        coilPRINOVIO.TubeSurface = "S"
        WriteToDebugLog("TubeSurface = " & coilPRINOVIO.TubeSurface, False)
        coilPRINOVIO.ConnectionNumber = intGivenNumConnections
        WriteToDebugLog("ConnectionNumber = " & coilPRINOVIO.ConnectionNumber, False)

        ' Automatic sizing picks a 3 1/8 connection with two connections when the per-bank flow is
        ' from 170 to 340 GPM inclusive. That flow is the given flow, or OutGPM when no flow was
        ' given. Otherwise it sends an empty size and zero connections, replacing the count set
        ' just above.
        If strConnectSizingMethod = "Automatic" Then
            'Use the 3 1/8" for water when GPM is between 170 and 340
            If sngGPM > 0 AndAlso coilPRINOVIO.GPM >= 170 AndAlso coilPRINOVIO.GPM <= 340 Then
                coilPRINOVIO.ConnectionSize = "3 1/8"
                coilPRINOVIO.ConnectionNumber = 2 'Setting this to two as it will make the delta P results closer to the catalog values.
            ElseIf OutGPM > 0 AndAlso OutGPM >= 170 AndAlso OutGPM <= 340 Then
                'This coil did not receive a water flow value, but can still use a 3 1/8" connection size (#2)
                coilPRINOVIO.ConnectionSize = "3 1/8"
                coilPRINOVIO.ConnectionNumber = 2
            Else
                coilPRINOVIO.ConnectionSize = ""
                coilPRINOVIO.ConnectionNumber = 0
            End If
        Else
            ' A given nominal size maps to the size 1/8 larger, for example 2 sends "2 1/8". Sizes
            ' not listed send an empty size.
            Select Case sngGivenConnectSize
                Case 1 : coilPRINOVIO.ConnectionSize = "1 1/8"
                Case 1.25 : coilPRINOVIO.ConnectionSize = "1 3/8"
                Case 1.5 : coilPRINOVIO.ConnectionSize = "1 5/8"
                Case 2 : coilPRINOVIO.ConnectionSize = "2 1/8"
                Case 2.5 : coilPRINOVIO.ConnectionSize = "2 5/8"
                Case 3 : coilPRINOVIO.ConnectionSize = "3 1/8"
                Case 4 : coilPRINOVIO.ConnectionSize = "4 1/8"
                Case Else : coilPRINOVIO.ConnectionSize = ""
            End Select
        End If

        ' ConnectionNumber is logged again because automatic sizing may have changed it since it
        ' was first set.
        WriteToDebugLog("ConnectionSize = " & coilPRINOVIO.ConnectionSize, False)
        WriteToDebugLog("ConnectionNumber = " & coilPRINOVIO.ConnectionNumber, False)
        WriteToDebugLog("SetupPRINOVIO() - Finished setting PRINOVIO properties.", False)
    End Sub

End Class
