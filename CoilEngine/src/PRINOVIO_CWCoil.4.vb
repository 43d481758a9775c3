' Copies this coil's design and operating fields onto a late-bound PRINOVIO coil engine object so
' that the engine can rate or select a chilled-water coil. SetupPRINOVIO is the only routine here.
' It sets the data file path, then the air and fluid conditions for the chosen mode, then the
' fluid, tube, fin and connection settings. Flow and capacity values are divided by
' intNumberOfBanks, so the engine works on one bank. Each value is read back from the engine
' object for the debug log.
Option Compare Text
Option Explicit On

Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class PRINOVIO_CWCoil

    ''' <summary>
    ''' Initializes PRINOVIO CW coil from the component coil. For use with new PRINOVIO coil engine
    ''' </summary>
    ''' <param name="isRatingMode">Is rating? Otherwise selecting.</param>
    ''' <param name="doExcludeRefprop">Does exclude REFPROP? Otherwise uses REFPROP where available.</param>
    Public Sub SetupPRINOVIO(ByRef coilPRINOVIO As Object,
                        isRatingMode As Boolean,
                        Optional prinovioDataPath As String = "",
                        Optional isDataPathRelative As Boolean = False,
                        Optional doExcludeRefprop As Boolean = False)

        '''  ----------------------------------------------------------
        '''  PRINOVIO Coil Engine CW SETUP
        '''  ----------------------------------------------------------

        '''' VARIABLES ----------------------------------------------------------------------------------------------

        If String.IsNullOrEmpty(prinovioDataPath) = False AndAlso Not isDataPathRelative Then
            ' coilPRINOVIO is late bound, so each property name is resolved only at run time, and a
            ' misspelled name fails when the line runs.
            coilPRINOVIO.DataFilePath = prinovioDataPath
        Else
            ' This branch runs when prinovioDataPath is empty or relative, so the path is taken from the
            ' application base directory.
            coilPRINOVIO.DataFilePath = AppDomain.CurrentDomain.BaseDirectory & prinovioDataPath
        End If
        ' The value is read back from the object, so the log shows what the engine holds, not the
        ' raw input.
        WriteToDebugLog("DataFilePath = " & coilPRINOVIO.DataFilePath, False)

        ' The bank count is not passed to the engine. It is used below to split flow, air and
        ' capacity into per-bank values.
        WriteToDebugLog("Quantity = " & intNumberOfBanks, False)

        coilPRINOVIO.FPI = FPI
        WriteToDebugLog("FPI = " & coilPRINOVIO.FPI, False)

        coilPRINOVIO.Rows = NumRows
        WriteToDebugLog("Rows = " & coilPRINOVIO.Rows, False)

        coilPRINOVIO.EDB = sngEDB
        WriteToDebugLog("EDB = " & coilPRINOVIO.EDB, False)

        coilPRINOVIO.EWB = sngEWB
        WriteToDebugLog("EWB = " & coilPRINOVIO.EWB, False)

        coilPRINOVIO.EFT = sngEWT
        WriteToDebugLog("EFT = " & coilPRINOVIO.EFT, False)

        coilPRINOVIO.ALTD = intElevation 'ALTD is altitude in feet (ALT is not) based on PRINOVIO documentation 11.22.16
        WriteToDebugLog("ALTD = " & coilPRINOVIO.ALTD, False)

        ' FlowType defaults to 1. Only rating mode with one or two rows changes it to 0. Selection
        ' mode leaves it at 1.
        coilPRINOVIO.FlowType = 1 'This should stay at 1

        WriteToDebugLog("Input CFM = " & sngCFMProvided, False)
        ' Rating mode fixes the geometry and asks the engine for performance. Tubes is set to 0
        ' and air flow is given per bank.
        If isRatingMode = True Then 'Change this from == 1 to isRatingMode. Same thing.
            coilPRINOVIO.ExecutionMode = "R"
            WriteToDebugLog("ExecutionMode = " & coilPRINOVIO.ExecutionMode, False)
            coilPRINOVIO.Tubes = 0
            WriteToDebugLog("Tubes = " & coilPRINOVIO.Tubes, False)
            If NumRows > 0 AndAlso NumRows < 3 Then
                coilPRINOVIO.FlowType = 0
            End If
            ' Either the fluid flow or the leaving fluid temperature is fixed, and the other is
            ' sent as 0. For example, 400 GPM over 2 banks sends GPM 200 and LFT 0. With no GPM,
            ' GPM is 0 and LFT is sngDesiredLWT.
            If sngGPM > 0 Then
                coilPRINOVIO.GPM = sngGPM / intNumberOfBanks
                WriteToDebugLog("GPM = " & coilPRINOVIO.GPM, False)
                coilPRINOVIO.LFT = 0
                WriteToDebugLog("LFT = " & coilPRINOVIO.LFT, False)
            Else
                coilPRINOVIO.GPM = 0
                WriteToDebugLog("GPM = " & coilPRINOVIO.GPM, False)
                coilPRINOVIO.LFT = sngDesiredLWT
                WriteToDebugLog("LFT = " & coilPRINOVIO.LFT, False)
            End If
            ' The air flow is split per bank. For example, 12000 CFM over 2 banks gives 6000 CFM.
            coilPRINOVIO.CFM = sngCFMProvided / intNumberOfBanks
            WriteToDebugLog("Adjusted CFM = " & coilPRINOVIO.CFM, False)
        Else
            ' Selection mode gives the engine a per-bank target capacity and the leaving air
            ' targets. The GPM and LFT rule is the same as in rating mode.
            coilPRINOVIO.ExecutionMode = "S"
            WriteToDebugLog("ExecutionMode = " & coilPRINOVIO.ExecutionMode, False)
            coilPRINOVIO.TargetCapacity = sngDesiredQs / intNumberOfBanks
            WriteToDebugLog("TargetCapacity = " & coilPRINOVIO.TargetCapacity, False)
            coilPRINOVIO.TargetLDB = sngDesiredLDB
            WriteToDebugLog("TargetLDB = " & coilPRINOVIO.TargetLDB, False)
            coilPRINOVIO.TargetLWB = sngDesiredLWB
            WriteToDebugLog("TargetLWB = " & coilPRINOVIO.TargetLWB, False)
            If sngGPM > 0 Then
                coilPRINOVIO.GPM = sngGPM / intNumberOfBanks
                WriteToDebugLog("GPM = " & coilPRINOVIO.GPM, False)
                coilPRINOVIO.LFT = 0
                WriteToDebugLog("LFT = " & coilPRINOVIO.LFT, False)
            Else
                coilPRINOVIO.GPM = 0
                WriteToDebugLog("GPM = " & coilPRINOVIO.GPM, False)
                coilPRINOVIO.LFT = sngDesiredLWT
                WriteToDebugLog("LFT = " & coilPRINOVIO.LFT, False)
            End If
            coilPRINOVIO.CFM = sngCFMProvided / intNumberOfBanks
            WriteToDebugLog("Adjusted CFM = " & coilPRINOVIO.CFM, False)
        End If

        WriteToDebugLog("FlowType = " & coilPRINOVIO.FlowType, False)

        ' For a numeric field, Nothing equals zero, so a zero maximum pressure drop falls back to
        ' 60.
        If sngDesiredMaxPD = Nothing Then
            coilPRINOVIO.MaxFluidPD = 60
        Else
            coilPRINOVIO.MaxFluidPD = sngDesiredMaxPD
        End If
        WriteToDebugLog("MaxFluidPD = " & coilPRINOVIO.MaxFluidPD, False)

        coilPRINOVIO.MaxFluidVelocity = 10
        WriteToDebugLog("MaxFluidVelocity = " & coilPRINOVIO.MaxFluidVelocity, False)

        coilPRINOVIO.FFOutside = 0
        WriteToDebugLog("FFOutside = " & coilPRINOVIO.FFOutside, False)

        ' Option Compare Text makes these string cases case-insensitive, so "water" matches
        ' "Water". Only water uses the ffi fouling factor. The glycols use 0. When REFPROP is
        ' excluded, water is sent as fluid type -1. Any other glycol name leaves FluidType and
        ' FFInside as the object already held them.
        Select Case strGlycolType
            Case "Water"
                If doExcludeRefprop = True Then
                    coilPRINOVIO.FluidType = -1
                Else
                    coilPRINOVIO.FluidType = 0 '0 = Water, 1 = Ethylene, 2 = Propylene
                End If
                coilPRINOVIO.FFInside = ffi
            Case "Ethylene"
                coilPRINOVIO.FluidType = 1
                coilPRINOVIO.FFInside = 0.0
            Case "Propylene"
                coilPRINOVIO.FluidType = 2
                coilPRINOVIO.FFInside = 0.0
        End Select
        WriteToDebugLog("FluidType = " & coilPRINOVIO.FluidType, False)
        WriteToDebugLog("FFInside = " & coilPRINOVIO.FFInside, False)

        coilPRINOVIO.PctGlycol = intGlycolPercentage
        WriteToDebugLog("PctGlycol = " & coilPRINOVIO.PctGlycol, False)

        coilPRINOVIO.GlycolJfzMultiplier = 1
        WriteToDebugLog("GlycolJfzMultiplier = " & coilPRINOVIO.GlycolJfzMultiplier, False)

        coilPRINOVIO.GlycolFFactMultiplier = 1
        WriteToDebugLog("GlycolFFactMultiplier = " & coilPRINOVIO.GlycolFFactMultiplier, False)

        coilPRINOVIO.LiquidConductivity = 0 'Fixed 12.9.16
        WriteToDebugLog("LiquidConductivity = " & coilPRINOVIO.LiquidConductivity, False)

        coilPRINOVIO.LiquidViscosity = 0 'Fixed 12.9.16
        WriteToDebugLog("LiquidViscosity = " & coilPRINOVIO.LiquidViscosity, False)

        coilPRINOVIO.LiquidDensity = 0 'Fixed 12.9.16
        WriteToDebugLog("LiquidDensity = " & coilPRINOVIO.LiquidDensity, False)

        coilPRINOVIO.LiquidSpecificHeat = 0 'Fixed 12.9.16
        WriteToDebugLog("LiquidSpecificHeat = " & coilPRINOVIO.LiquidSpecificHeat, False)

        coilPRINOVIO.LiquidFreezingPoint = 0 'Fixed 12.9.16
        WriteToDebugLog("LiquidFreezingPoint = " & coilPRINOVIO.LiquidFreezingPoint, False)

        coilPRINOVIO.UseOldARIMethod = False 'Leave this false
        WriteToDebugLog("UseOldARIMethod = " & coilPRINOVIO.UseOldARIMethod, False)

        ' When bolCalcSCFM is set, CFMT is "A". Otherwise it is "S".
        If bolCalcSCFM Then 'Use new standard air method
            coilPRINOVIO.CFMT = "A"
        Else 'Use old
            coilPRINOVIO.CFMT = "S"
        End If
        WriteToDebugLog("CFMT = " & coilPRINOVIO.CFMT, False)

        ' Tube diameter sets TubeOD to 5 for 5/8, 4 for 1/2, and 3 for anything else. FIN_TYPE is
        ' set only for 5/8 and for 1/2 with a recognised fin type. Otherwise it keeps the object's
        ' earlier value.
        Select Case strTubeDia
            Case "5/8"
                coilPRINOVIO.TubeOD = 5
                coilPRINOVIO.FIN_TYPE = "W"
            Case "1/2"
                coilPRINOVIO.TubeOD = 4
                Select Case strFinType.ToUpper
                    Case "STANDARD"
                        coilPRINOVIO.FIN_TYPE = "S"
                    Case "ENHANCED"
                        ' An enhanced fin needs at least 4 rows. With fewer rows, both the engine
                        ' and this class's FinType fall back to standard. The choice the user sees
                        ' then matches what was rated.
                        If intRows >= 4 Then
                            coilPRINOVIO.FIN_TYPE = "B"
                        Else
                            FinType = "STANDARD" : coilPRINOVIO.FIN_TYPE = "S"
                        End If
                End Select
            Case Else
                coilPRINOVIO.TubeOD = 3
        End Select
        WriteToDebugLog("TubeOD = " & coilPRINOVIO.TubeOD, False)
        WriteToDebugLog("FIN_TYPE = " & coilPRINOVIO.FIN_TYPE, False)

        coilPRINOVIO.FinHeight = sngFinHeight
        WriteToDebugLog("FinHeight = " & coilPRINOVIO.FinHeight, False)

        coilPRINOVIO.FinLength = sngFinLength
        WriteToDebugLog("FinLength = " & coilPRINOVIO.FinLength, False)

        coilPRINOVIO.Conn_Tube = "L"
        WriteToDebugLog("Conn_Tube = " & coilPRINOVIO.Conn_Tube, False)

        ' String.Contains is an ordinal, case-sensitive .NET call that Option Compare Text does
        ' not affect. Only an uppercase "SAME" in strHand sets SameEnd.
        If strHand.Contains("SAME") Then
            coilPRINOVIO.SameEnd = True
        Else
            coilPRINOVIO.SameEnd = False
        End If
        WriteToDebugLog("SameEnd = " & coilPRINOVIO.SameEnd, False)

        ' The value is widened to Double and rounded to 5 places. This removes floating-point
        ' noise, so 0.0126 is sent as 0.0126 and not as a long fraction.
        coilPRINOVIO.TubeThickness = Math.Round(Convert.ToDouble(sngTubeWallThickness), 5) 'intTubeType = 4 OR intTubeType = 3 = 0.0126 OR intTubeType = 2 = 0.012, per PRINOVIO documentation 11.22.16
        WriteToDebugLog("TubeThickness = " & coilPRINOVIO.TubeThickness, False)

        'New setting 5/14/2014 to just support copper "CU"
        coilPRINOVIO.TubeMatl = "CU"
        WriteToDebugLog("TubeMatl = " & coilPRINOVIO.TubeMatl, False)

        'New for 2014 - Fin Thickness
        Select Case sngFinThickness.ToString("0.0000")
            Case "0.0060"
                coilPRINOVIO.FinThickness = 0.0057
            Case "0.0080"
                coilPRINOVIO.FinThickness = 0.0077
            Case Else '0.098
                coilPRINOVIO.FinThickness = 0.0097
        End Select
        WriteToDebugLog("FinThickness = " & coilPRINOVIO.FinThickness, False)

        coilPRINOVIO.FinMatl = strFinMaterial
        WriteToDebugLog("FinMatl = " & coilPRINOVIO.FinMatl, False)

        coilPRINOVIO.TubeSurface = "S"
        WriteToDebugLog("TubeSurface = " & coilPRINOVIO.TubeSurface, False)

        ' This is the default connection count. The automatic sizing below replaces it.
        coilPRINOVIO.ConnectionNumber = intGivenNumConnections
        WriteToDebugLog("ConnectionNumber = " & coilPRINOVIO.ConnectionNumber, False)

        ' In automatic sizing, the per-bank GPM decides the size, not the total. For example, 400
        ' GPM over 2 banks gives 200 per bank, which is inside 170 to 340. The result is two 3 1/8
        ' connections. When no GPM is given or it is out of range, OutGPM is tested instead. If
        ' that also fails, an empty size and a count of 0 are sent.
        If strConnectSizingMethod = "Automatic" Then
            'Added check for 3-1/8" connection to toggle from 3 connections of 2" to 2 connections of 3-1/8"
            'Dualcircuit after v.8.7.14.57 (#41 / 13689) will pass -1 to engine for "AUTO" GPM settings 2.4.22
            If sngGPM > 0 AndAlso coilPRINOVIO.GPM >= 170 AndAlso coilPRINOVIO.GPM <= 340 Then
                coilPRINOVIO.ConnectionSize = "3 1/8"
                coilPRINOVIO.ConnectionNumber = 2
            ElseIf OutGPM > 0 AndAlso OutGPM >= 170 AndAlso OutGPM <= 340 Then
                coilPRINOVIO.ConnectionSize = "3 1/8"
                coilPRINOVIO.ConnectionNumber = 2
            Else
                coilPRINOVIO.ConnectionSize = ""
                coilPRINOVIO.ConnectionNumber = 0
            End If
        Else
            ' A manual nominal size maps to a connection size label. For example, 1.25 becomes "1
            ' 3/8". An unlisted size sends an empty label, and the count stays at
            ' intGivenNumConnections.
            Select Case sngGivenConnectSize
                Case 1
                    coilPRINOVIO.ConnectionSize = "1 1/8"
                Case 1.25
                    coilPRINOVIO.ConnectionSize = "1 3/8"
                Case 1.5
                    coilPRINOVIO.ConnectionSize = "1 5/8"
                Case 2
                    coilPRINOVIO.ConnectionSize = "2 1/8"
                Case 2.5
                    coilPRINOVIO.ConnectionSize = "2 5/8"
                Case 3
                    coilPRINOVIO.ConnectionSize = "3 1/8"
                Case 4
                    coilPRINOVIO.ConnectionSize = "4 1/8"
                Case Else
                    coilPRINOVIO.ConnectionSize = ""

            End Select
        End If
        WriteToDebugLog("ConnectionSize = " & coilPRINOVIO.ConnectionSize, False)
        WriteToDebugLog("ConnectionNumber = " & coilPRINOVIO.ConnectionNumber, False)

        WriteToDebugLog("SetupPRINOVIO() - Finished setting PRINOVIO properties.", False)

    End Sub
End Class
