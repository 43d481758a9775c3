Partial Public Class PRINOVIO_CWCoil

#Region " Class Level Variable Declarations - PRINOVIO_CWCoil "

    '  Default Rating Entering dry/wet bulb and entering water temp 
    '  Default Rating Water GPM.   
    ' Circuit Ratio
    'Desired Circuit Ratio

    '  Refprop Coil selection array.

    ' Status Bar strings

#End Region


    ''' <summary>
    ''' Writes given debug text to log, ending with a new line.
    ''' To see any changes while the debug log is still open, 
    ''' you should CloseDebugLog(), then CreateDebugLog() before 
    ''' or after each WriteToDebugLog() call.
    ''' </summary>
    ''' <param name="debugText">Text to write (with a new line automatically appended).</param>
    Sub WriteToDebugLog(debugText As String, Optional doAddExtraLine As Boolean = False)
        If debugFileStream IsNot Nothing Then
            ' The timestamp prefix is formatted to ten-thousandths of a second. GetBytes adds no
            ' byte-order mark, so each entry is written as plain encoded text.
            Dim bytes As Byte() = (New System.Text.UTF8Encoding(True)).GetBytes(DateTime.Now.ToString("[HH:mm:ss:ffff] ") & debugText & Environment.NewLine)
            debugFileStream.Write(bytes, 0, bytes.Length)

            If doAddExtraLine Then
                Dim bytesNew As Byte() = (New System.Text.UTF8Encoding(True)).GetBytes(Environment.NewLine)
                debugFileStream.Write(bytesNew, 0, bytesNew.Length)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates a new debug logging file, closing any previously open debug logging file.
    ''' To see any changes while the debug log is still open, 
    ''' you should CloseDebugLog(), then CreateDebugLog() before 
    ''' or after each WriteToDebugLog() call.
    ''' </summary>
    Sub CreateDebugLog()
        If debugFileStream IsNot Nothing Then
            debugFileStream.Close()
            debugFileStream = Nothing
        End If
        ' The tick count makes the name unique, so two logs created in the same second do not
        ' overwrite each other.
        Dim debugFileinfo As New IO.FileInfo(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "/PRINOVIO_CW Coil Engine Log - " & DateTime.Now.ToString("[yyyy-MM-dd HH-mm-ss]") & " - " & DateTime.UtcNow.Ticks.ToString() & ".txt")
        ' The returned stream holds the file open until CloseDebugLog.
        debugFileinfo.Directory.Create()
        debugFileStream = debugFileinfo.Create()
    End Sub

    ''' <summary>
    ''' Closes any open debug logging file and (optionally) opens file in the system default text editor 
    ''' if the file exists.
    ''' </summary>
    ''' <param name="doOpen">Whether to open the closed debug file in the system default text editor.</param>
    Sub CloseDebugLog(Optional doOpen As Boolean = False)
        If debugFileStream IsNot Nothing Then
            Dim foreFileName As String = debugFileStream.Name
            debugFileStream.Close()
            debugFileStream = Nothing
            If doOpen Then
                ' The name is captured before Close, and the file is opened through its shell file
                ' association. Where no program opens text files the log just stays on the Desktop.
                Try
                    Process.Start(foreFileName)
                Catch ex As System.ComponentModel.Win32Exception
                End Try
            End If
        End If
    End Sub

    Public Sub Rating(Optional prinovioDataPath As String = "", Optional isDataPathRelative As Boolean = False, Optional isDebug As Boolean = False, Optional doExcludeRefprop As Boolean = False)
        ' An already open log is kept, so a caller can open one before calling and keep writing to
        ' it.
        If isDebug AndAlso debugFileStream Is Nothing Then
            CreateDebugLog()
        End If
        ' This and every later write does nothing when no log is open.
        WriteToDebugLog("PRINOVIO_CWCOIL:Rating() - Debug Logging started")

        Dim assyVer As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
        WriteToDebugLog("PRINOVIO_CWCOIL:Rating() - CoilEngine.dll version " & assyVer.Major & "." & assyVer.Minor & "." & assyVer.Build & "." & assyVer.Revision)

        Dim bolACOK(), bolQsMatch, bolQtMatch As Boolean
        Dim X, Y As Short

        '  Start at EWB = 75 and then look for maximum EWB that still yields
        '  all sensible circuits.
        If sngEWB <= 0 Then
            sngEWB = 75

            Do
                WriteToDebugLog("PRINOVIO_CWCOIL:Rating() - Assign coil properties to CoilEngine [EWB = 75].")
                AssignToPhyClass()

                WriteToDebugLog("PRINOVIO_CWCOIL:Rating() - Start PRINOVIO Coil rating calculation.")
                CalculatePRINOVIOWaterCoilRating(prinovioDataPath, isDataPathRelative, doExcludeRefprop)

                'Calculates the physical properties of the coil
                'Refigures the # of circuits using physical number of tubes in each row
                clsPhysConfig.SetPhysicalProperties()

                'Process any notice of using specific ethylene or propylene glycol solution 
                strGlycolNotice = CheckGlycolPercent()

                'Calculates the maximum physical circuits from the physical properties of the cooling coil
                clsPhysConfig.CalcPhysicalCircuits()
                intGoodPhysicalCircuits = clsPhysConfig.GoodPhysicalCircuits

                'Check if any circuits were found  
                If validCircuitCount <= 0 Then
                    strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                    bolSelectionError = True
                    Return
                End If

                'Get out if a configuration error exists. 
                If bolConfigurationError = True Then Exit Sub

                ' Sized to intGoodCircuits + 1; the loops below index the flags from 0 to
                ' intGoodCircuits - 1, as sngSerp rows are read.
                ReDim bolACOK(intGoodCircuits)

                ' With no good circuits the search stops with bolQsMatch still False, so the check
                ' after the loop reports that no all-sensible circuits were found.
                If intGoodCircuits > 0 Then
                    ' iterate through the valid circuits
                    For X = 0 To intGoodCircuits - 1
                        ' Setup for DLL method for calculating Qs, Qt, Pd etc. uses these variables.
                        sngCircuitRatio = sngSerp(X, 1)
                        ' Assigning a Single to a Short rounds to the nearest whole number, and
                        ' halves go to the even number: 7.5 becomes 8 and 6.5 becomes 6.
                        intNumberOfCircuits = sngSerp(X, 3)
                        bolChangedFlag = True
                        GetQT()
                        'find if these circuits have correct Qs = Qt
                        If Int(sngCalcTotalQt) = Int(sngCalcTotalQs) Then
                            bolACOK(X) = True
                        End If
                    Next
                    ' Determine all Sensible Circuits have been achieved.
                    bolQsMatch = True ' Assume the best
                    For X = 0 To intGoodCircuits - 1
                        If Not bolACOK(X) Then bolQsMatch = False
                    Next
                    If bolQsMatch Then
                        ' Return this EWB as maximum EWB that still yields All Sensible Circuits
                        Exit Do
                    Else
                        ' Reduce EWB by 1 and iterate back through the loop
                        sngEWB -= 1
                    End If
                Else
                    Exit Do
                End If
            Loop Until sngEWB <= 45 ' Lowest viable entering water temperature might be lower, but 45 is probably reasonable to prevent this loop, just in case, which appears to be problematic (slow)

            If Not bolQsMatch Then
                intGoodCircuits = 0
                strValidCircuitNotice = "No ALL Sensible Circuits were found for this coil."
                Return
            End If

        Else
            WriteToDebugLog("PRINOVIO_CWCOIL:Rating() - Assign coil properties to CoilEngine [EWB = " & sngEWB & "].")
            AssignToPhyClass()

            WriteToDebugLog("PRINOVIO_CWCOIL:Rating() - Start PRINOVIO Coil rating calculation.")
            CalculatePRINOVIOWaterCoilRating(prinovioDataPath, isDataPathRelative, doExcludeRefprop)

            'Calculates the physical properties of the coil
            'Refigures the # of circuits using physical number of tubes in each row
            clsPhysConfig.SetPhysicalProperties()

            'Process any notice of using specific ethylene or propylene glycol solution 
            strGlycolNotice = CheckGlycolPercent()

            'Calculates the maximum physical circuits from the physical properties of the cooling coil
            clsPhysConfig.CalcPhysicalCircuits()

            'Check if any circuits were found  
            If validCircuitCount <= 0 Then
                strSelectionNotice = "There are no coil selections for your duty requirements based on the coil construction constraints or entering conditions given.  Please check your input data for errors and if this condition persists, make note of the input data and consult the factory."
                bolSelectionError = True
                Return
            End If

            'Get out if a configuration error exists. 
            If bolConfigurationError = True Then Exit Sub

            strValidCircuitNotice = ""
            ' In fixed-temperature mode, an empty circuit set is reported as a velocity or
            ' pressure-drop problem, and rating stops here.
            If intGoodCircuits <= 0 Then
                strValidCircuitNotice = "No valid circuits were found for this coil, probably due to too low or high water velocity, or too much pressure drop. Adjust your GPM or LFT accordingly."
                Return
            End If
        End If
        '-------------------------------------------------
        '	Process any PRINOVIO data results
        '-------------------------------------------------
        WriteToDebugLog("PRINOVIO_CWCOIL:Rating() - Process any PRINOVIO data results.")

        If intGoodCircuits > 0 And sngDesiredCircuitRatio = 0 Then
            ' if no user desired circuit ratio then present first circuit that has velocity above minimum
            For Y = 0 To intGoodCircuits - 1
                'Locate first circuit that is above 2.5 fps in field
                bolQtMatch = False
                ' Table columns as used here: 1 is circuit ratio, 3 is circuit count, 4 is flow
                ' per bank, 5 is water velocity, 6 is tube-side pressure drop and 7 is tubes left.
                ' Rows are read from 0 to intGoodCircuits - 1.
                If sngSerp(Y, 5) >= cstMinFldVel Then
                    bolQtMatch = True
                    sngCircuitRatio = sngSerp(Y, 1)
                    intNumberOfCircuits = sngSerp(Y, 3)
                    intTubesLeft = sngSerp(Y, 7)
                    ' The table holds flow per bank, so the total is scaled up. For example, 12.5
                    ' gpm per bank with 2 banks gives 25 gpm.
                    sngGPM = sngSerp(Y, 4) * intNumberOfBanks
                    sngTubesidePD = sngSerp(Y, 6)
                    ' The chosen ratio is written back as the desired ratio, so a later Rating
                    ' call takes the desired-ratio branch and looks for this same ratio.
                    sngDesiredCircuitRatio = sngCircuitRatio
                    sngGlycolVelocity = sngSerp(Y, 5)
                    If Math.Round(sngGlycolVelocity, 1) >= cstMinFldVel Then
                        strFluidVelocityNotice = "-"
                    Else
                        strFluidVelocityNotice = "Chilled water velocity is below recommended minimum of " & Trim(Str(cstMinFldVel)) & " fps. Low liquid velocity can lead to fouling and air entrapment."
                    End If
                    Exit For
                End If
            Next
            ' If no row reaches the minimum velocity, the last row is used and the low-velocity
            ' notice is always set.
            If Not bolQtMatch Then
                ' No available solutions
                sngCircuitRatio = sngSerp(intGoodCircuits - 1, 1)
                intNumberOfCircuits = sngSerp(intGoodCircuits - 1, 3)
                intTubesLeft = sngSerp(intGoodCircuits - 1, 7)
                sngGPM = sngSerp(intGoodCircuits - 1, 4) * intNumberOfBanks
                sngTubesidePD = sngSerp(intGoodCircuits - 1, 6)
                sngDesiredCircuitRatio = sngCircuitRatio
                sngGlycolVelocity = sngSerp(intGoodCircuits - 1, 5)
                strFluidVelocityNotice = "Chilled water velocity is below recommended minimum of " & Trim(Str(cstMinFldVel)) & " fps. Low liquid velocity can lead to fouling and air entrapment."
            End If
        ElseIf intGoodCircuits > 0 And sngDesiredCircuitRatio > 0 Then
            ' if user desired a specific circuit ratio then present that selection if velocity is above minimum
            bolQtMatch = False
            For X = 0 To intGoodCircuits - 1
                ' This is an exact Single comparison. The desired ratio only matches if it holds
                ' the same value as a table entry, for example one written back by an earlier
                ' call.
                If sngSerp(X, 1) = sngDesiredCircuitRatio Then
                    bolQtMatch = True
                    sngCircuitRatio = sngSerp(X, 1)
                    intNumberOfCircuits = sngSerp(X, 3)
                    intTubesLeft = sngSerp(X, 7)
                    sngGPM = sngSerp(X, 4) * intNumberOfBanks
                    sngTubesidePD = sngSerp(X, 6)
                    sngGlycolVelocity = sngSerp(X, 5)
                    ' Velocity is rounded to one decimal first, so 2.46 fps rounds to 2.5 and gets
                    ' no notice.
                    If Math.Round(sngGlycolVelocity, 1) >= cstMinFldVel Then
                        strFluidVelocityNotice = "-"
                    Else
                        strFluidVelocityNotice = "Chilled water velocity is below recommended minimum of " & Trim(Str(cstMinFldVel)) & " fps. Low liquid velocity can lead to fouling and air entrapment."
                    End If
                    Exit For
                End If
            Next
            If Not bolQtMatch Then
                ' No solution for user's desired circuit ration that is matching and above minimum velocity
                For Y = 0 To intGoodCircuits - 1
                    'Locate first circuit that is above minimum field velocity
                    If sngSerp(Y, 5) >= cstMinFldVel Then
                        bolQtMatch = True
                        sngCircuitRatio = sngSerp(Y, 1)
                        intNumberOfCircuits = sngSerp(Y, 3)
                        intTubesLeft = sngSerp(Y, 7)
                        sngGPM = sngSerp(Y, 4) * intNumberOfBanks
                        sngTubesidePD = sngSerp(Y, 6)
                        sngDesiredCircuitRatio = sngCircuitRatio
                        sngGlycolVelocity = sngSerp(Y, 5)
                        ' This row already passed the velocity test, so no notice is needed.
                        strFluidVelocityNotice = "-"
                        Exit For
                    End If
                Next
            End If
            If Not bolQtMatch Then
                ' still No solution for user's desired circuit ration that is matching and above minimum velocity, so give warning of velocity.
                sngCircuitRatio = sngSerp(intGoodCircuits - 1, 1)
                intNumberOfCircuits = sngSerp(intGoodCircuits - 1, 3)
                intTubesLeft = sngSerp(intGoodCircuits - 1, 7)
                sngGPM = sngSerp(intGoodCircuits - 1, 4) * intNumberOfBanks
                sngTubesidePD = sngSerp(intGoodCircuits - 1, 6)
                sngDesiredCircuitRatio = sngCircuitRatio
                sngGlycolVelocity = sngSerp(intGoodCircuits - 1, 5)
                strFluidVelocityNotice = "Chilled water velocity of " & sngGlycolVelocity.ToString("N3") & "  is below recommended minimum of " & Trim(Str(cstMinFldVel)) & " fps"
            End If
        End If

        ' Per-bank flow is passed on for connection sizing. For example, 40 gpm over 2 banks gives
        ' 20.
        Dim gpm100 As Single = (sngGPM / intNumberOfBanks)
        DetermineConnections(gpm100)

        SetSCFM()
        CalculateConstantStuff()
        ' Any log still open is closed and opened in the default editor here. The early Return
        ' paths above leave it open.
        CloseDebugLog(True)
    End Sub

End Class
