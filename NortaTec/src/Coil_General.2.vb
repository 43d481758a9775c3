' Turns a report placeholder name into the text to put in its place, reading the shared coil data
' in ACD, the bolReportInSIUnits flag, the build setting and the UserInfo table. A single Select
' Case picks one branch per name, and each branch formats one value or title, in metric or US
' units depending on the flag. Names that match no case, and branches that assign nothing, give an
' empty string. Titles and their values follow the same condition, such as CalcSCFM or a Water
' fluid, so a hidden column loses both its heading and its data.
Option Explicit On
Imports System.Reflection
Imports Microsoft.VisualBasic

Partial Module Coil_General
#Region "Other Data"
    ''' <summary>
    ''' get the value based on the passed in bookmark name
    ''' </summary>
    ''' <remarks>Add additional "Other Data" functionality here. </remarks>
    Private Function GetOtherDataByName(ByVal bookmarkName As String) As String
        ' Starting empty means BRAROTIA_LOGO, which sets nothing, and any branch whose condition
        ' fails both return "".
        Dim value As String = ""
        ' UCase makes the lookup case-insensitive, so "brarotia_ver" and "BRAROTIA_VER" pick the
        ' same branch.
        Select Case UCase(bookmarkName)
            Case "BRAROTIA_VER"  'standard (all calc. programs use the name BRAROTIA_VER)
                ' Gives major.minor.build from the running assembly's version, for example 4.2.17,
                ' with no revision part.
                value = Trim(My.Application.Info.Version.Major) & "." & Trim(My.Application.Info.Version.Minor) & "." & Trim(My.Application.Info.Version.Build)

            Case "BRAROTIA_USER" 'standard (all calc. programs use the name BRAROTIA_USER)

                Dim adRS As DAO.Recordset
                ' Reads UserName from whatever record the new recordset is positioned on, and
                ' closes the recordset right after so no DAO handle is left open.
                adRS = Coildb.OpenRecordset("UserInfo")
                value = Trim(adRS.Fields("UserName").Value)
                adRS.Close()
                adRS = Nothing

            Case "BRAROTIA_COILNAME" 'standard (all calc. programs use the name BRAROTIA_COILNAME)

                value = GetCoilName(ACD.CoilType)

            Case "BRAROTIA_FACEAREA" 'standard (all calc. programs use the name BRAROTIA_FACEAREA)

                ' Face area in square feet is QT times CH times CL divided by 144 square inches
                ' per square foot. For example QT=2, CH=24, CL=36 gives 1728/144 = 12, shown as
                ' "12.0 sq.ft". IIf evaluates both arguments, so ConvertUSToMetric runs even when
                ' the US text is chosen.
                value = IIf(bolReportInSIUnits, ConvertUSToMetric("SQ.FT", (ACD.QT * (ACD.CH * ACD.CL)) / 144), String.Format("{0:0.0#} sq.ft", (ACD.QT * (ACD.CH * ACD.CL)) / 144))

            Case "BRAROTIA_FLUIDTITLE" 'standard (all calc. programs use the name BRAROTIA_FLUIDTITLE)

                value = If(ACD.FL = "Water", "Fluid Type", "Fluid Type / %")

            Case "BRAROTIA_FACEVELOCITY" 'standard (all calc. programs use the name BRAROTIA_FACEVELOCITY)

                value = If(ACD.CalcSCFM, "Actual Face Vel.", "Face Velocity")

            Case "BRAROTIA_COMPANY" 'standard (all calc. programs use the name BRAROTIA_COMPANY)

                value = CompanyName

            Case "BRAROTIA_COILSPLITMSG"

                ' Trim and UCase are applied here only, so " dx " counts as DX. The other branches
                ' compare CoilType exactly as it is stored.
                Dim coilType As String = Trim(UCase(ACD.CoilType))
                If coilType = "DX" Or coilType = "CX" Or coilType = "CA" Then
                    value = String.Format("INDIVIDUAL COIL CIRCUITING: {0} ", ACD.DXCircuiting)
                Else
                    value = ""
                End If

            Case "BRAROTIA_LOGO"

            Case "BRAROTIA_ADDRESS"

                ' The footer text depends on the build. Every build other than DalnoVia gets the
                ' web address.
                Select Case CoilSelectionBuild
                    Case CompanyBuild.DalnoVia
                        value = "100 Sample Street | Sampletown, ST 00000 | 1.800.555.0100"
                    Case Else
                        value = "www.vendor.example"
                End Select

            Case "BRAROTIA_MODE"

                ' Any mode code other than S or C, including a blank one, is reported as Rating.
                Select Case ACD.CHO

                    Case "R"
                        value = "Rating"
                    Case "S"
                        value = "Selection"
                    Case "C"
                        value = "Reclaim"
                    Case Else
                        value = "Rating"
                End Select

            Case "BRAROTIA_FL_NAME"

                ' A steam coil is "Standard Steam" only when TUBEDIA is exactly "5/8". Any other
                ' tube string means a distributing coil.
                If ACD.CoilType = "ST" Then
                    If ACD.TUBEDIA = "5/8" Then
                        value = "Standard Steam"
                    Else
                        value = "Steam Distributing"
                    End If
                Else
                    value = GetCommonFluidName(ACD.FL)
                End If

            Case "BRAROTIA_TM_NAME"

                value = GetCommonMetalName(ACD.TM)

            Case "BRAROTIA_FM_NAME"

                value = GetCommonMetalName(ACD.FM)

            Case "BRAROTIA_ACFM"

                If ACD.CalcSCFM Then
                    ' N0 rounds and adds group separators, so 12345.6 shows as "12,346". When
                    ' CalcSCFM is off, both the value and its title stay blank.
                    value = IIf(bolReportInSIUnits, ConvertUSToMetric("CFM", ACD.ACFM), ACD.ACFM.ToString("N0"))
                Else
                    value = ""
                End If

            Case "BRAROTIA_ACFM_TITLE"

                value = If(ACD.CalcSCFM, "ACFM - Total", "")

            Case "BRAROTIA_FFI"

                value = If(ACD.FL = "Water", ACD.FFI.ToString, "")

            Case "BRAROTIA_FFI_TITLE"

                value = If(ACD.FL = "Water", "FFI", "")

            Case "BRAROTIA_SCFM_CORRECTION"

                ' Chr(176) is the degree sign. Corrected airflow takes precedence over the
                ' unit-dependent standard-air note.
                value = If(ACD.CalcSCFM, "Corrected for Elev. & EDB", IIf(bolReportInSIUnits, "Std. air @ 21" & Chr(176) & "C", "Std. air @ 70" & Chr(176) & "F"))


            Case "BRAROTIA_HAND_TITLE"

                ' The title starts as "Conn. Location" when HAND is 1. For steam coils it is then
                ' cleared unless the tube is 5/8 and HANDText does not contain "Opposite", a
                ' case-sensitive check.
                value = If(ACD.HAND = 1, "Conn. Location", "")
                If ACD.CoilType = "ST" Then
                    If ACD.TUBEDIA <> "5/8" Then
                        value = ""
                    ElseIf ACD.HANDText.Contains("Opposite") Then
                        value = ""
                    End If

                End If

            Case "BRAROTIA_CIRCUIT_TYPE"

                value = ACD.DXCircuiting

            Case "BRAROTIA_CIRCAP"

                value = IIf(bolReportInSIUnits, "KW", "Tons")

            Case "BRAROTIA_ROWS_FPI_TITLE"

                value = IIf(bolReportInSIUnits, "Rows / Fin Pitch", "Rows / FPI")

            Case "BRAROTIA_GPM_TITLE"

                value = IIf(bolReportInSIUnits, "Fluid Flow Rate", "GPM - Total")

            ' Rows 1 to 4 of DXCIRTable hold one circuit each. Column 1 feeds the FEEDS
            ' placeholders, column 2 the SUCTION ones and column 3 the TONS ones. A zero entry
            ' marks an unused circuit and shows as blank.
            Case "BRAROTIA_FEEDS1"

                value = IIf(ACD.DXCIRTable(1, 1) <> 0, ACD.DXCIRTable(1, 1).ToString, "")

            Case "BRAROTIA_FEEDS2"

                value = IIf(ACD.DXCIRTable(2, 1) <> 0, ACD.DXCIRTable(2, 1).ToString, "")

            Case "BRAROTIA_FEEDS3"

                value = IIf(ACD.DXCIRTable(3, 1) <> 0, ACD.DXCIRTable(3, 1).ToString, "")

            Case "BRAROTIA_FEEDS4"

                value = IIf(ACD.DXCIRTable(4, 1) <> 0, ACD.DXCIRTable(4, 1).ToString, "")

            Case "BRAROTIA_TONS1"

                ' In US units tons are shown with two decimals, so 3.456 becomes "3.46".
                value = IIf(ACD.DXCIRTable(1, 3) <> 0, IIf(bolReportInSIUnits, ConvertUSToMetric("TON", ACD.DXCIRTable(1, 3)), ACD.DXCIRTable(1, 3).ToString("F2")), "")

            Case "BRAROTIA_TONS2"

                value = IIf(ACD.DXCIRTable(2, 3) <> 0, IIf(bolReportInSIUnits, ConvertUSToMetric("TON", ACD.DXCIRTable(2, 3)), ACD.DXCIRTable(2, 3).ToString("F2")), "")

            Case "BRAROTIA_TONS3"

                value = IIf(ACD.DXCIRTable(3, 3) <> 0, IIf(bolReportInSIUnits, ConvertUSToMetric("TON", ACD.DXCIRTable(3, 3)), ACD.DXCIRTable(3, 3).ToString("F2")), "")

            Case "BRAROTIA_TONS4"

                value = IIf(ACD.DXCIRTable(4, 3) <> 0, IIf(bolReportInSIUnits, ConvertUSToMetric("TON", ACD.DXCIRTable(4, 3)), ACD.DXCIRTable(4, 3).ToString("F2")), "")

            Case "BRAROTIA_SUCTION1"

                ' The metric text has its last three characters cut off. Because IIf evaluates
                ' every argument, that conversion and Substring also run in US mode, so the
                ' converted text must be at least three characters long. In US units, 0.875 shows
                ' as 0.875 followed by an inch mark.
                value = IIf(ACD.DXCIRTable(1, 2) <> 0, IIf(bolReportInSIUnits, ConvertUSToMetric("INCH1", ACD.DXCIRTable(1, 2)).Substring(0, ConvertUSToMetric("INCH1", ACD.DXCIRTable(1, 2)).Length - 3), ACD.DXCIRTable(1, 2).ToString("F3") & """"), "")

            Case "BRAROTIA_SUCTION2"

                value = IIf(ACD.DXCIRTable(2, 2) <> 0, IIf(bolReportInSIUnits, ConvertUSToMetric("INCH1", ACD.DXCIRTable(2, 2)).Substring(0, ConvertUSToMetric("INCH1", ACD.DXCIRTable(2, 2)).Length - 3), ACD.DXCIRTable(2, 2).ToString("F3") & """"), "")

            Case "BRAROTIA_SUCTION3"

                value = IIf(ACD.DXCIRTable(3, 2) <> 0, IIf(bolReportInSIUnits, ConvertUSToMetric("INCH1", ACD.DXCIRTable(3, 2)).Substring(0, ConvertUSToMetric("INCH1", ACD.DXCIRTable(3, 2)).Length - 3), ACD.DXCIRTable(3, 2).ToString("F3") & """"), "")

            Case "BRAROTIA_SUCTION4"

                value = IIf(ACD.DXCIRTable(4, 2) <> 0, IIf(bolReportInSIUnits, ConvertUSToMetric("INCH1", ACD.DXCIRTable(4, 2)).Substring(0, ConvertUSToMetric("INCH1", ACD.DXCIRTable(4, 2)).Length - 3), ACD.DXCIRTable(4, 2).ToString("F3") & """"), "")


            Case "BRAROTIA_PERC1"
                ' The percentages come from DXCIR, not from DXCIRTable, so a circuit can show a
                ' percentage even when its feeds are blank. One decimal is shown, so 33.33 becomes
                ' "33.3".
                value = IIf(ACD.DXCIR(1) <> 0, ACD.DXCIR(1).ToString("F1"), "")

            Case "BRAROTIA_PERC2"
                value = IIf(ACD.DXCIR(2) <> 0, ACD.DXCIR(2).ToString("F1"), "")

            Case "BRAROTIA_PERC3"
                value = IIf(ACD.DXCIR(3) <> 0, ACD.DXCIR(3).ToString("F1"), "")

            Case "BRAROTIA_PERC4"
                value = IIf(ACD.DXCIR(4) <> 0, ACD.DXCIR(4).ToString("F1"), "")

            Case "BRAROTIA_HGB1"

                ' Hot gas bypass is reported only for circuits with feeds, as "Yes" or "n/a".
                ' Unused circuits stay blank so the row lines up with FEEDS.
                value = IIf(ACD.DXCIRTable(1, 1) <> 0, IIf(ACD.HGB(1), "Yes", "n/a"), "")

            Case "BRAROTIA_HGB2"

                value = IIf(ACD.DXCIRTable(2, 1) <> 0, IIf(ACD.HGB(2), "Yes", "n/a"), "")

            Case "BRAROTIA_HGB3"

                value = IIf(ACD.DXCIRTable(3, 1) <> 0, IIf(ACD.HGB(3), "Yes", "n/a"), "")

            Case "BRAROTIA_HGB4"

                value = IIf(ACD.DXCIRTable(4, 1) <> 0, IIf(ACD.HGB(4), "Yes", "n/a"), "")

            Case "BRAROTIA_REFCHARGE1"

                ' SetDXRefCharge runs only for BRAROTIA_REFCHARGE1, so the charges shown for circuits 2
                ' to 4 are whatever that call left. Placeholder 1 must be filled before them. When
                ' the array is Nothing the value stays empty.
                If ACD.DXRefCharge IsNot Nothing Then
                    SetDXRefCharge()
                    value = IIf(ACD.DXRefCharge(1) <> 0, IIf(bolReportInSIUnits, ConvertUSToMetric("LBS", ACD.DXRefCharge(1)), ACD.DXRefCharge(1).ToString("F2")), "")
                End If

            Case "BRAROTIA_REFCHARGE2"

                If ACD.DXRefCharge IsNot Nothing Then
                    ' Only Nothing is checked, so DXRefCharge must have at least five elements
                    ' (index 4) or this index throws.
                    value = IIf(ACD.DXRefCharge(2) <> 0, IIf(bolReportInSIUnits, ConvertUSToMetric("LBS", ACD.DXRefCharge(2)), ACD.DXRefCharge(2).ToString("F2")), "")
                End If

            Case "BRAROTIA_REFCHARGE3"

                If ACD.DXRefCharge IsNot Nothing Then
                    value = IIf(ACD.DXRefCharge(3) <> 0, IIf(bolReportInSIUnits, ConvertUSToMetric("LBS", ACD.DXRefCharge(3)), ACD.DXRefCharge(3).ToString("F2")), "")
                End If
            Case "BRAROTIA_REFCHARGE4"

                If ACD.DXRefCharge IsNot Nothing Then
                    value = IIf(ACD.DXRefCharge(4) <> 0, IIf(bolReportInSIUnits, ConvertUSToMetric("LBS", ACD.DXRefCharge(4)), ACD.DXRefCharge(4).ToString("F2")), "")
                End If
            Case "BRAROTIA_REFCHARGE_TITLE"

                value = IIf(bolReportInSIUnits, "Refrigerant Charge (kg) *", "Refrigerant Charge (lbs) *")

            Case "BRAROTIA_SUCTION_TITLE"

                value = IIf(bolReportInSIUnits, "Suction O.D.(mm)", "Suction O.D.")


            Case "MSG_CERT"  'Certification Message

                ' The certification texts are fixed strings and do not depend on any coil data.
                value = "This Is the Certification Message"

            Case "MSG_NOCERT"

                value = "Certification Not met"

            Case "TESTER"

                value = "Test Person" 'For programing/testing

            Case Else
                value = "" 'default when the mechanicals are not selected
        End Select

        Return value

    End Function
#End Region

End Module
