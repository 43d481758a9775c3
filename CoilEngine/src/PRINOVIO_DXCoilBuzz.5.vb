' Rates a DX coil and picks the circuiting to report, with optional timestamped debug logging to a
' text file on the Desktop. Rating either searches entering wet bulb downward from 75 for a run
' where every good circuit is all sensible, or rates once at the given wet bulb. It then chooses a
' row of sngSerp, either the highest total capacity or the row matching sngDesiredCircuitRatio. It
' copies that row into the selection fields and calls DXCircuitSplits. The logging methods share
' debugFileStream: CreateDebugLog opens it, WriteToDebugLog appends to it only while it is open,
' and CloseDebugLog releases it.
Imports CoilEngine.HelperFunctionsAndSubs
Imports System.Reflection
Imports System.IO
Imports System.Text

Partial Public Class PRINOVIO_DXCoilBuzz

    ' ********************************************************************************************
    '   PRINOVIO_DXCoilBuzz Class contains procedures, properties, and methods for the DX Coil clsDXCoil
    ' ********************************************************************************************

    Public Sub WriteToDebugLog(debugText As String, Optional doAddExtraLine As Boolean = False)
        ' Logging is a no-op until CreateDebugLog has opened the stream, so callers may log
        ' unconditionally.
        If debugFileStream IsNot Nothing Then
            ' GetBytes never emits the byte-order mark even though the encoding is built with it
            ' enabled, so each entry is plain UTF-8 text prefixed with a local time down to
            ' ten-thousandths of a second.
            Dim info As Byte() = New UTF8Encoding(True).GetBytes(DateTime.Now.ToString("[HH:mm:ss:ffff] ") & debugText & Environment.NewLine)
            debugFileStream.Write(info, 0, info.Length)

            If doAddExtraLine Then
                Dim info2 As Byte() = New UTF8Encoding(True).GetBytes(Environment.NewLine)
                debugFileStream.Write(info2, 0, info2.Length)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any log already open is closed first, so only one stream is ever held in debugFileStream.
    ''' </summary>
    Public Sub CreateDebugLog()
        If debugFileStream IsNot Nothing Then
            debugFileStream.Close()
            debugFileStream = Nothing
        End If

        ' The UTC tick count is appended so two logs started within the same second still get
        ' different names.
        Dim logFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "/PRINOVIO_DX Coil Engine Log - " & DateTime.Now.ToString("[yyyy-MM-dd HH-mm-ss]") & " - " & DateTime.UtcNow.Ticks.ToString() & ".txt"
        Dim desktopFile As FileInfo = New FileInfo(logFilePath)
        ' Creating the directory first makes sure the path exists; FileInfo.Create then creates or
        ' truncates the file and returns the write stream.
        desktopFile.Directory.Create()
        debugFileStream = desktopFile.Create()
    End Sub

    Public Sub CloseDebugLog(Optional doOpen As Boolean = False)
        If debugFileStream IsNot Nothing Then
            ' The path has to be read before Close, because the field is cleared straight
            ' afterwards.
            Dim logFilePath As String = debugFileStream.Name
            debugFileStream.Close()
            debugFileStream = Nothing

            ' Where no program opens text files the log just stays on the Desktop.
            If doOpen Then
                Try
                    ' Passing a bare file path lets the shell's file association open the log; a
                    ' Win32Exception from that is swallowed so closing never fails.
                    System.Diagnostics.Process.Start(logFilePath)
                Catch ex As System.ComponentModel.Win32Exception
                End Try
            End If
        End If
    End Sub

    Public Sub Rating(Optional ByVal prinovioDataPath As String = "", Optional ByVal isDataPathRelative As Boolean = False, Optional ByVal isDebug As Boolean = False, Optional ByVal doExcludeRefprop As Boolean = False)
        ' A log is only created when none is open, so a stream left open by an earlier call keeps
        ' receiving entries.
        If isDebug And debugFileStream Is Nothing Then
            CreateDebugLog()
        End If

        WriteToDebugLog("PRINOVIO_DXCOILBUZZ:Rating() - Debug Logging started")

        Dim executingAssembly As System.Reflection.Assembly
        executingAssembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim assemblyVersion As Version = (executingAssembly.GetName()).Version
        WriteToDebugLog("PRINOVIO_DXCOILBUZZ:Rating() - CoilEngine.dll version " & assemblyVersion.Major & "." & assemblyVersion.Minor & "." & assemblyVersion.Build & "." & assemblyVersion.Revision)

        Dim bolUsesAllBanks() As Boolean
        Dim i As Int16, bestCircuit As Int16
        Dim sngMaxEffectiveness As Single
        Dim bolOptimum As Boolean

        strSelectionNotice = ""

        ' A non-positive EWB switches to search mode: each pass reruns the full rating at the
        ' current EWB and lowers it by one degree until a pass passes the all-sensible test.
        If sngEWB <= 0 Then
            sngEWB = 75.0
            Dim doFindBestCircuit As Boolean
            Do
                WriteToDebugLog("PRINOVIO_DXCOILBUZZ:Rating() - Assign coil properties to CoilEngine [EWB = 75].")
                ' The coil properties have to be assigned again on every pass, because sngEWB has
                ' changed since the last rating.
                AssignToPhyClass()

                WriteToDebugLog("PRINOVIO_DXCOILBUZZ:Rating() - Start PRINOVIO Coil rating calculation.")
                CalculateTKSDXCoilRating(prinovioDataPath, isDataPathRelative, doExcludeRefprop)

                clsPhysConfig.SetPhysicalProperties()
                clsPhysConfig.CalcPhysicalCircuits()
                intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
                '
                ' Check to see if valid circuits were passed to this procedure.
                '
                If Not validCircuitCount > 0 Then
                    strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                    '
                    ' Return with bad selection error.
                    '
                    bolSelectionError = True
                    Exit Sub
                    '
                ElseIf bolConfigurationError Then
                    Exit Sub
                    '
                Else
                    'Determine if there is 100% bank utilization
                    ReDim bolUsesAllBanks(intGoodCircuits)
                    If intGoodCircuits > 0 Then
                        For i = 0 To intGoodCircuits - 1
                            ' Row columns used here: 1 is the circuit ratio, 3 the circuit count,
                            ' 5 the total and 8 the sensible capacity per bank, and 6 the tubeside
                            ' pressure drop.
                            sngCircuitRatio = sngSerp(i, 1)
                            intNumberOfCircuits = CShort(sngSerp(i, 3))
                            bolChangedFlag = True
                            dblOutFluidPD = sngSerp(bestCircuit, 6)
                            ' Qt in Watts --> We must convert to Btu/hr by multiplying by 3.41214
                            sngCalcTotalQt = (sngSerp(i, 5)) * intNumberOfBanks
                            'Qs in Watts
                            sngCalcTotalQs = (sngSerp(i, 8)) * intNumberOfBanks
                            'Compare their integers as they may be off by Watt or two
                            If Int(sngCalcTotalQt) = Int(sngCalcTotalQs) Then
                                ' Truncating both sides absorbs rounding: with Qt 1234.9 and Qs
                                ' 1234.2 both give 1234 and match, while 1235.0 against 1234.9
                                ' does not.
                                bolUsesAllBanks(i) = True
                            Else
                                'Not All Sensible level
                            End If
                        Next i
                        ' Assume success, then clear the flag if any good circuit failed the
                        ' sensible test.
                        doFindBestCircuit = True
                        'Determine if ALL circuits use 100% available banks.
                        For i = 0 To intGoodCircuits - 1
                            'If any circuit does NOT then set the flag to false
                            If Not bolUsesAllBanks(i) Then
                                doFindBestCircuit = False
                            End If
                        Next
                        'If All were found to be sensible circuits then we are done else decrease EWB by 1 and redo the rating/loop
                        If doFindBestCircuit Then
                            ' found the best circuit, so exit the rating process
                            Exit Do
                        Else
                            ' The decrement happens only on failure; on success Exit Do leaves
                            ' sngEWB at the wet bulb that passed.
                            sngEWB = sngEWB - 1.0!
                        End If
                    Else
                        ' A pass with no good circuits also steps the wet bulb down and tries
                        ' again.
                        sngEWB = sngEWB - 1.0!
                    End If
                End If
            Loop Until sngEWB <= 45
            'Unable to find ALL Sensible circuits with a full bank utilization
            If Not doFindBestCircuit Then
                ' If no pass succeeded the search ends here: the test runs after the decrement, so
                ' the last wet bulb rated is 46, giving thirty passes from 75.
                intGoodCircuits = 0
                strValidCircuitNotice = "No ALL Sensible Circuits were found for this coil."
                Exit Sub
            End If
        Else
            ' With a positive EWB the coil is rated once at that wet bulb, without the
            ' all-sensible test.
            WriteToDebugLog("PRINOVIO_DXCOILBUZZ:Rating() - Assign coil properties to CoilEngine [EWB = " & sngEWB & "].")
            AssignToPhyClass()

            WriteToDebugLog("PRINOVIO_DXCOILBUZZ:Rating() - Start PRINOVIO Coil rating calculation.")
            CalculateTKSDXCoilRating(prinovioDataPath, isDataPathRelative, doExcludeRefprop)

            clsPhysConfig.SetPhysicalProperties()
            clsPhysConfig.CalcPhysicalCircuits()

            intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits
            '
            ' Check to see if valid circuits were passed to this procedure.
            '
            If Not validCircuitCount > 0 Then
                strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                '
                ' Return with bad selection error.
                '
                bolSelectionError = True
                Exit Sub
                '
            ElseIf bolConfigurationError Then
                Exit Sub
                '
            Else
                strValidCircuitNotice = ""
                ' The validCircuitCount check above can pass while intGoodCircuits is still zero,
                ' so an empty result is reported separately here.
                If intGoodCircuits <= 0 Then
                    strValidCircuitNotice = "No valid circuits were found for this coil, probably due to too low or high refrigerant pressure drop."
                    Exit Sub
                End If
            End If
        End If

        WriteToDebugLog("PRINOVIO_DXCOILBUZZ:Rating() - Process any PRINOVIO data results.")

        ' A desired ratio of zero means none was chosen, so the row with the largest per-bank
        ' total capacity wins. The strict comparison keeps the first of equal rows, and
        ' bestCircuit stays 0 if no row exceeds zero.
        If intGoodCircuits > 0 And sngDesiredCircuitRatio = 0 Then
            sngMaxEffectiveness = 0
            For i = 0 To intGoodCircuits - 1
                If (sngSerp(i, 5)) > sngMaxEffectiveness Then
                    bestCircuit = i
                    sngMaxEffectiveness = (sngSerp(i, 5))
                End If
            Next i
            sngCircuitRatio = sngSerp(bestCircuit, 1)
            ' Storing the chosen ratio as desired makes a later call to Rating take the matching
            ' branch below.
            sngDesiredCircuitRatio = sngCircuitRatio
            intNumberOfCircuits = CShort(sngSerp(bestCircuit, 3))
            sngTubesidePD = sngSerp(bestCircuit, 6)
            dblOutFluidPD = sngSerp(bestCircuit, 6)
            bolChangedFlag = True
            ' Qt in Watts --> We must convert to Btu/hr by multiplying by 3.41214
            sngCalcTotalQt = (sngSerp(bestCircuit, 5)) * intNumberOfBanks
            'Qs in Watts
            sngCalcTotalQs = (sngSerp(bestCircuit, 8)) * intNumberOfBanks

            DXCircuitSplits()
            ' If the best row cannot be split, rows are retried from intGoodCircuits - 2 down to 0
            ' until one splits without error. With a single good circuit the loop does not run.
            If Len(strCircuitSplitError) > 0 Then
                For i = intGoodCircuits - 2 To 0 Step -1
                    sngCircuitRatio = sngSerp(i, 1)
                    sngDesiredCircuitRatio = sngCircuitRatio
                    intNumberOfCircuits = CShort(sngSerp(i, 3))
                    sngTubesidePD = sngSerp(i, 6)
                    dblOutFluidPD = sngSerp(i, 6)
                    bolChangedFlag = True
                    ' bestCircuit only parks the circuit count here; writing it back leaves
                    ' intNumberOfCircuits unchanged.
                    bestCircuit = intNumberOfCircuits
                    ' Qt in Watts --> We must convert to Btu/hr by multiplying by 3.41214
                    sngCalcTotalQt = (sngSerp(i, 5)) * intNumberOfBanks
                    'Qs in Watts
                    sngCalcTotalQs = (sngSerp(i, 8)) * intNumberOfBanks
                    intNumberOfCircuits = bestCircuit
                    DXCircuitSplits()
                    If Len(strCircuitSplitError) = 0 Then
                        Exit For
                    End If
                Next i
            End If
            ' DXCircuitSplits runs once more with whichever row was loaded last: the first that
            ' split cleanly, or row 0 if none did.
            bolChangedFlag = True
            bestCircuit = intNumberOfCircuits
            intNumberOfCircuits = bestCircuit
            DXCircuitSplits()
        ElseIf intGoodCircuits > 0 And sngDesiredCircuitRatio > 0 Then
            ' A given ratio must match a row's column 1 exactly, as a Single equality.
            bolOptimum = False
            For i = 0 To intGoodCircuits - 1
                If sngSerp(i, 1) = sngDesiredCircuitRatio Then
                    bolOptimum = True
                    sngCircuitRatio = sngSerp(i, 1)
                    intNumberOfCircuits = CShort(sngSerp(i, 3))
                    sngTubesidePD = sngSerp(i, 6)
                    dblOutFluidPD = sngSerp(i, 6)
                    ' Qt in Watts --> We must convert to Btu/hr by multiplying by 3.41214
                    sngCalcTotalQt = (sngSerp(i, 5)) * intNumberOfBanks
                    'Qs in Watts
                    sngCalcTotalQs = (sngSerp(i, 8)) * intNumberOfBanks
                    Exit For
                End If
            Next

            If Not bolOptimum Then
                ' With no exact match, the last good row is used and its ratio replaces the
                ' requested one.
                sngCircuitRatio = sngSerp(intGoodCircuits - 1, 1)
                sngDesiredCircuitRatio = sngCircuitRatio
                intNumberOfCircuits = CShort(sngSerp(intGoodCircuits - 1, 3))
                sngTubesidePD = sngSerp(intGoodCircuits - 1, 6)
                dblOutFluidPD = sngSerp(intGoodCircuits - 1, 6)
                ' Qt in Watts --> We must convert to Btu/hr by multiplying by 3.41214
                sngCalcTotalQt = (sngSerp(intGoodCircuits - 1, 5)) * intNumberOfBanks
                'Qs in Watts
                sngCalcTotalQs = (sngSerp(intGoodCircuits - 1, 8)) * intNumberOfBanks
            End If

            bolChangedFlag = True
            bestCircuit = intNumberOfCircuits
            intNumberOfCircuits = bestCircuit
            DXCircuitSplits()

            ' The log is closed and opened for viewing only on this path. Every earlier exit
            ' leaves the stream open.
            CloseDebugLog(True)
        End If
    End Sub

End Class
