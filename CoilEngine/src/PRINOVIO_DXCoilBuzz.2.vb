Option Compare Text

Imports CoilEngine.HairCoilDesign

Partial Public Class PRINOVIO_DXCoilBuzz

   'Variables related to the interaction between GetTotalExternalArea and GetLDB
   '-- Class Objects that need initializing before use


   ''' <summary>
   ''' Returns the external area needed to reject sngAssumedQt, split into a dry section near the
   ''' air inlet and a wet section after it. Every rejected capacity leaves the function without
   ''' assigning a result, so it returns 0 with bolCapTooHigh or bolTooMuchRPD set. Callers must
   ''' read those flags, because 0 is not a real area. bolCapTooHigh is cleared on entry, but
   ''' bolTooMuchRPD is not.
   ''' </summary>
   Private Function GetTotalExternalArea(ByRef sngAssumedQt As Single) As Double

      '-------------------------------------------------------------------
      'Calculate area of face of coil exposed to air stream.
      '-------------------------------------------------------------------


      Dim c_bolFullyWet As Boolean = True


      'Variables
      Dim dblTubesideThermalRes As Double
      Dim dblCoilCharacteristic As Double     'Y in ACCA design manual
      Dim dblApproxCoilChar As Double
      Dim dblBoundaryAirEnth As Double
      Dim dblAreaTotal As Double             'Total external area (Ao + Ai).
      Dim sngMeanSurfaceTempW As Single          'Mean Surface temp of web fins.
      Dim sngWetMSurfaceTempW As Single
      Dim dblDeltaHM As Double                'Difference in enthalpy from boundary to leaving air an sat air enth at coil mean surface temp
      Dim dblCoilChar As Double

      'Variables used in Fully Dry Case
      Dim dblQtDry As Double                  'Heat transfer in portion of coil which is dry.
      Dim dblDBTempBoundary As Double
      Dim dblBoundaryRefrigTemp As Double
      Dim dblLMTDdry As Double
      Dim dblQtWet As Double                  'Heat transfer in portion of coil which is "possibly" wet.(Qt-Qdry)

      Dim sngWetSurfaceTemp1 As Single           'during design.
      Dim sngWetSurfaceTemp2 As Single
      Dim dblEnthalpySat1 As Double           ' at wet surface temp
      Dim dblEnthalpySat2 As Double           ' at leaving air surface temp
      Dim dblSatEnthAtEntRefrigTemp As Object
      Dim dblMOverCp As Double
      Dim dblCalcLDB As Double
      Dim dblEntPress As Double
      Dim dblLiqEnth As Double

      Dim strRefName As String = ""

      ' A fresh property object is made on each call and set to Nothing on every exit path below;
      ' any new exit must release it the same way.
      clsNistRefProp = New Nist7

      bolCapTooHigh = False

      Dim bolCapacityTooHigh As Boolean = False

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea")

      'To use the rest of this subroutine, I need the suction pressure(sat at suction temp),
      'Refrigerant sat enth at ent coil temp, liquid line refrigerant enthalpy
      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - sngAssumedQt", String.Format("{0:0}", sngAssumedQt))

      ' Refrigerant flow per circuit = capacity / refrigerating effect / circuits. For example,
      ' 36000 / (110 - 40) / 4 = 128.6. Suction enthalpy must exceed liquid enthalpy, and there
      ' must be at least one circuit.
      dblRefrate = sngAssumedQt / (dblSuctionEnthalpy - dblLiquidEnthalpy) / intNumberOfCircuits

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblRefrate, intNumberOfCircuits", String.Format("{0:0.0}", dblRefrate), String.Format("{0:0}", intNumberOfCircuits))

      ' All of these must be set before EvapRefrigPD, since FluidPDrop is a field shared with
      ' other members.
      FluidPDrop.Refrate = dblRefrate
      FluidPDrop.SpecificVolume = sngSpecificVolume
      FluidPDrop.TubeDia = strTubeDia
      FluidPDrop.InsideDia = clsPhysConfig.TubeID
      FluidPDrop.TubeEnhancement = strTubeEnhancement
      FluidPDrop.FinnedLength = sngFinLength         'ft
      FluidPDrop.Kb = clsPhysConfig.Kb
      FluidPDrop.NumTubesInFace = clsPhysConfig.NumberOfTubesInFace
      FluidPDrop.Rows = intRows
      FluidPDrop.NumberOfCircuits = intNumberOfCircuits

      sngTubesidePD = FluidPDrop.EvapRefrigPD(strRefrigType)

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - sngTubesidePD", String.Format("{0:0.00}", sngTubesidePD))
      ' A pressure drop above 65 rejects this capacity before any air-side work is done.
      If sngTubesidePD > 65 Then
         bolTooMuchRPD = True
         clsNistRefProp = Nothing
         Exit Function
      End If

      ' Option Compare Text makes these matches case-insensitive. A new refrigerant needs its own
      ' case here to reach the property calls.
      Select Case strRefrigType
         Case Is = "R-12"
            strRefName = "R12"
         Case Is = "R-22"
            strRefName = "R22"
         Case Is = "R-134A"
            strRefName = "R134A"
         Case Is = "R-407C"
            strRefName = "R407C.MIX"
         Case Is = "R-410A"
            strRefName = "R410A.MIX"
         Case Is = "R-32"
            strRefName = "R32.FLD"
         Case Is = "R-454B"
            strRefName = "R454B.MIX"
         Case Is = "R-513A"
            strRefName = "R513A.MIX"
         Case Is = "R-1234yf"
            strRefName = "R1234YF.FLD"
         Case Is = "R-1234ze"
            strRefName = "R1234ZEE.FLD"
      End Select

      'This uses a fixed pressure drop from DOC tube into manifold and into first row of tubes.
      dblSatPressEntering = dblSatPressLvg + sngTubesidePD + FluidPDrop.GetHeaderPD()

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblSatPressEntering", String.Format("{0:0.0}", dblSatPressEntering))

      ' Entering pressure is built back from the outlet: leaving pressure plus tube drop plus
      ' header drop. For example, 118 + 5.0 + 2.0 = 125.
      dblEntPress = dblSatPressEntering
      dblLiqEnth = dblLiquidEnthalpy
      ' Pressure and liquid-line enthalpy give the entering temperature, since expansion keeps
      ' enthalpy constant.
      sngEnteringRefTemp = clsNistRefProp.Temperature(strRefName, "PH", "E", dblEntPress, dblLiqEnth)

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - sngEnteringRefTemp", String.Format("{0:0.0}", sngEnteringRefTemp))

      '######################################################################
      'Note - If liq ent enth is sufficiently low, ent refrig temp could be lower than suction
      '#######################################################################


      '----------------------------------------------------------------
      'This check eliminates unrealistic Qt.
      '=================================================================
      'Charge curve is based on refrig effect. For 70F temp increase
      'RE due to increased LDB bumps refrigerant flow and pressure drop high.
      'This is important for the HA system simulation.
      '----------------------------------------------------------------

      dblLeavingAirEnth = dblEnteringAirEnth - sngAssumedQt / sngAirMassFlow

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblLeavingAirEnth", String.Format("{0:0.00}", dblLeavingAirEnth))

      ' Both tests are true when the entering dew point lies below the coldest refrigerant
      ' temperature, whichever end that is. The surface then never reaches the dew point, and the
      ' whole coil is treated as dry. Equal temperatures fall through to the wet and partial path.
      If sngEnteringRefTemp > sngSatSuctionTemp And sngEnteringAirDewPointTemp < sngSatSuctionTemp Then
         bolCapacityTooHigh = True
      End If

      If sngEnteringRefTemp < sngSatSuctionTemp And sngEnteringAirDewPointTemp < sngEnteringRefTemp Then
         bolCapacityTooHigh = True
      End If

      If bolCapacityTooHigh Then
         bolFullyDry = True
         bolFullyWet = False

         dblQtWet = 0
         dblQtDry = sngAssumedQt

         If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblQtDry", String.Format("{0:0}", dblQtDry))
         ' Sensible-only leaving dry-bulb. For example, 80 - 20000 / (0.244 x 4000) = 59.5.
         dblCalcLDB = sngEDB - dblQtDry / (SpecHeat(sngBP, sngEDB, sngEWB) * sngAirMassFlow)
         If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblCalcLDB", String.Format("{0:0.0}", dblCalcLDB))

         ' The log-mean needs both end differences positive; otherwise no finite area exists, and
         ' the capacity is rejected.
         If sngSatSuctionTemp >= dblCalcLDB Or sngEnteringRefTemp >= dblCalcLDB Then
            bolCapTooHigh = True
            clsNistRefProp = Nothing
            Exit Function
         End If

         ' Counterflow log-mean: the entering air faces suction-temperature refrigerant, and the
         ' leaving air faces the entering refrigerant. For example, EDB 80 and suction 45 give 35;
         ' LDB 60 and entering 48 give 12; LMTD = 23 / ln(35 / 12) = 21.5.
         dblLMTDdry = (sngEDB - sngSatSuctionTemp - (dblCalcLDB - sngEnteringRefTemp)) / Math.Log((sngEDB - sngSatSuctionTemp) / (dblCalcLDB - sngEnteringRefTemp))
         If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblLMTDdry", String.Format("{0:0.0}", dblLMTDdry))


         dblTubesideThermalRes = Me.GetTubesideThermalRes()

         ' Area = heat x (tube + dry air + dry metal resistance) / LMTD. For example, 20000 x
         ' 0.008 / 21.5 = 7.44.
         dblDryCoilArea = dblQtDry * (dblTubesideThermalRes + dblRaD + dblRmD) / dblLMTDdry
         If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblDryCoilArea", String.Format("{0:0.00}", dblDryCoilArea))
         GetTotalExternalArea = dblDryCoilArea
         clsNistRefProp = Nothing
         Exit Function
      End If

      ' DB equal to WB gives saturated air, so this is the lowest air enthalpy the entering
      ' refrigerant can produce.
      dblSatEnthAtEntRefrigTemp = Enthalpy(sngBP, sngEnteringRefTemp, sngEnteringRefTemp)

      'these ifs cause situations where refrigEntTemp can be repeatedly increased by 1 degree and Qt compared to hvac coil design

      If dblSatEnthAtEntRefrigTemp >= dblLeavingAirEnth - 0.05 Then
         If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblSatEnthAtEntRefrigTemp - EXIT SUB", String.Format("{0:0.00}", dblSatEnthAtEntRefrigTemp))
         bolCapTooHigh = True
         clsNistRefProp = Nothing
         Exit Function
      End If

      ' With no temperature difference at the air inlet, no area can carry the load.
      If sngEnteringRefTemp >= sngEDB Then
         bolCapTooHigh = True
         bolTooMuchRPD = True
         clsNistRefProp = Nothing
         Exit Function
         'added 2/3/12
      End If

      dblTubesideThermalRes = Me.GetTubesideThermalRes()

      dblApproxCoilChar = (dblTubesideThermalRes + dblRmD) / (SpecHeat(sngBP, sngEDB, sngEWB) * dblRaW)
      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblApproxCoilChar", String.Format("{0:0.000}", dblApproxCoilChar))

      ' The coil characteristic this capacity requires: refrigerant temperature rise over air
      ' enthalpy drop. For example, (48 - 45) / (30 - 22) = 0.375.
      dblCoilCharacteristic = (sngEnteringRefTemp - sngSatSuctionTemp) / (dblEnteringAirEnth - dblLeavingAirEnth)
      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblY", String.Format("{0:0.000}", dblCoilCharacteristic))

      ' The required characteristic exceeds what the coil can reach, so this capacity is rejected.
      If dblCoilCharacteristic > dblApproxCoilChar Then
         bolCapTooHigh = True
         clsNistRefProp = Nothing
         Exit Function
         'If dblCoilCharacteristic is less than dblApproxCoilChar, then it is likely the assumed Qt is too high.
      End If

      ' Equality would make the boundary formula divide by zero.
      If dblApproxCoilChar = dblCoilCharacteristic Then
         dblCoilCharacteristic = dblApproxCoilChar - 0.02
         bolCapTooHigh = True
         clsNistRefProp = Nothing
         Exit Function
      End If

      ' Air enthalpy where the surface reaches the entering dew point, found where the
      ' refrigerant-temperature line meets the surface line. The checks above leave
      ' dblApproxCoilChar strictly greater than dblCoilCharacteristic, so the denominator is
      ' positive.
      dblBoundaryAirEnth = (sngEnteringAirDewPointTemp - sngSatSuctionTemp - dblCoilCharacteristic * dblEnteringAirEnth + dblApproxCoilChar * dblSatEnthAtDewPoint) / (dblApproxCoilChar - dblCoilCharacteristic)
      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - sngEnteringAirDewPointTemp", String.Format("{0:0.00}", sngEnteringAirDewPointTemp))
      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblSatEnthAtDewPoint", String.Format("{0:0.00}", dblSatEnthAtDewPoint))
      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblBoundaryAirEnth", String.Format("{0:0.00}", dblBoundaryAirEnth))
      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblEnteringAirEnth", String.Format("{0:0.00}", dblEnteringAirEnth))

      ' CheckIfFullyDry clears bolFullyDry before testing, so the next check can only add to its
      ' result.
      Call CheckIfFullyDry()

      If dblBoundaryAirEnth <= dblLeavingAirEnth Then 'this seems to be the case for problem coils--Qt/area is too high.
         bolFullyDry = True
      End If

      ' A boundary above the inlet enthalpy means the surface is already below the dew point where
      ' the air enters, so the whole coil is wet.
      If dblBoundaryAirEnth > dblEnteringAirEnth Then 'if bolfullydry is true, should dblboundaryairenth = dblententhalpy, dblleavingairenth? 2/1/10
         dblBoundaryAirEnth = dblEnteringAirEnth
         bolFullyWet = True
      Else
         bolFullyWet = False
      End If

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - bolFullyWet", bolFullyWet)

      dblBoundaryRefrigTemp = sngSatSuctionTemp + dblCoilCharacteristic * (dblEnteringAirEnth - dblBoundaryAirEnth)

      If bolFullyWet Then
         sngMeanSurfaceTempW = 0.5 * (sngSatSuctionTemp + sngEnteringRefTemp)
      Else
         sngMeanSurfaceTempW = 0.5 * (sngSatSuctionTemp + dblBoundaryRefrigTemp)
      End If

      If bolFullyWet Then
         ' dblAreaTotal holds a mean air enthalpy here, not an area, until it is reassigned near
         ' the end.
         dblAreaTotal = 0.5 * (dblEnteringAirEnth + dblLeavingAirEnth)
      Else
         dblAreaTotal = 0.5 * (dblBoundaryAirEnth + dblLeavingAirEnth) '4-8-15 divided by 2 was not there before (although no values were being passed in correctly)
      End If

      'The Mean Surface Temperature for web fins
      sngWetMSurfaceTempW = GetSurfaceTemp(dblApproxCoilChar, sngMeanSurfaceTempW, dblAreaTotal)

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - sngMeanSurfaceTempW", String.Format("{0:0.0}", sngWetMSurfaceTempW))

      '##################################################################################################
      'Calculate the difference in enthalapy per difference in temp at sat at mean surface temp of web
      '##################################################################################################

      dblMOverCp = (Enthalpy(sngBP, sngWetMSurfaceTempW + 1, sngWetMSurfaceTempW + 1) - Enthalpy(sngBP, sngWetMSurfaceTempW, sngWetMSurfaceTempW)) / SpecHeat(sngBP, sngWetMSurfaceTempW, sngWetMSurfaceTempW)

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblMOverCp", String.Format("{0:0.0000}", dblMOverCp))

      '-----------------------
      'Calculate Surface Area
      '-----------------------

      dblDeltaHM = dblMOverCp / dblRaW
      ' dblDeltaHM holds the saturation slope over RaW here. It is overwritten with the log-mean
      ' enthalpy difference further down.
      dblRmW = clsPhysConfig.GetRm(dblDeltaHM)

      dblCoilChar = (dblTubesideThermalRes + dblRmW) / (SpecHeat(sngBP, sngEDB, sngEWB) * dblRaW)

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblCoilChar", String.Format("{0:0.000}", dblCoilChar))

      dblBoundaryAirEnth = (sngEnteringAirDewPointTemp - sngSatSuctionTemp - dblCoilCharacteristic * dblEnteringAirEnth + dblApproxCoilChar * dblSatEnthAtDewPoint) / (dblApproxCoilChar - dblCoilCharacteristic)
      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblBoundaryAirEnth", String.Format("{0:0.00}", dblBoundaryAirEnth))
      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblEnteringAirEnth", String.Format("{0:0.00}", dblEnteringAirEnth))

      ' A boundary below the inlet enthalpy leaves a dry section between the inlet and the
      ' boundary.
      If dblBoundaryAirEnth < dblEnteringAirEnth Then
         'If Boundary is less than Entering, only dry area of coil will be considered
         '###################################################################################################################
         'Calculate the dry portion of the coil.
         '###################################################################################################################
         bolFullyWet = 0 'indicates that some portion of the coil is "dry"
         Call CheckIfFullyDry()
         If dblBoundaryAirEnth <= dblLeavingAirEnth Then 'this indicates that, even without rounding the fin tube length, the assumed Qt and calc dimensions make a fully dry coil
            bolFullyDry = 1
         End If

         If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblBoundaryAirEnth, dblLeavingAirEnth, bolFullyDry", String.Format("{0:0.00}", dblBoundaryAirEnth), String.Format("{0:0.00}", dblLeavingAirEnth), bolFullyDry)

         If bolFullyDry = False Then
            '-------------------------------------------------------------
            'Dry section is only a portion of the entire coil.
            '-------------------------------------------------------------
            dblQtDry = sngAirMassFlow * (dblEnteringAirEnth - dblBoundaryAirEnth)

            'Calculate LDB entering dry section of coil.
            If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblQtDry", String.Format("{0:0}", dblQtDry))

            dblDBTempBoundary = sngEDB - dblQtDry / (SpecHeat(sngBP, sngEDB, sngEWB) * sngAirMassFlow)
            'Calculate refrigerant temp. boundary between dry and wet sections of coil.
            If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblDBTempBoundary", String.Format("{0:0.0}", dblDBTempBoundary))

            ' The refrigerant must stay colder than the air at the boundary, or the dry section
            ' has no driving difference.
            If sngEnteringRefTemp >= dblDBTempBoundary Then
               bolCapTooHigh = 1
               clsNistRefProp = Nothing
               Exit Function
            End If

            dblBoundaryRefrigTemp = sngSatSuctionTemp + dblCoilCharacteristic * (dblEnteringAirEnth - dblBoundaryAirEnth)

            If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblRefrigTempBoundary", String.Format("{0:0.0}", dblBoundaryRefrigTemp))

            If dblBoundaryRefrigTemp >= dblDBTempBoundary Then
               bolCapTooHigh = 1
               clsNistRefProp = Nothing
               Exit Function
            End If
            'If the refrigerant temp is higher than the air temp boundary, then capacity is way too high.

            dblLMTDdry = (sngEDB - sngSatSuctionTemp - (dblDBTempBoundary - dblBoundaryRefrigTemp)) / Math.Log((sngEDB - sngSatSuctionTemp) / (dblDBTempBoundary - dblBoundaryRefrigTemp))
            'Calculate log-mean temp. diff. in dry section of coil.
            If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblLMTDdry", String.Format("{0:0.0}", dblLMTDdry))
         Else
            '-------------------------------------------------------------
            'Dry section is the entire coil.
            '-------------------------------------------------------------
            bolFullyWet = 0
            dblQtWet = 0
            ' dblLeavingAirEnth was derived from sngAssumedQt, so this equals the assumed
            ' capacity: m x (he - (he - Q / m)) = Q.
            dblQtDry = sngAirMassFlow * (dblEnteringAirEnth - dblLeavingAirEnth)

            If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblQtDry", String.Format("{0:0}", dblQtDry))

            dblCalcLDB = sngEDB - dblQtDry / (SpecHeat(sngBP, sngEDB, sngEWB) * sngAirMassFlow)

            If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblCalcLDB", String.Format("{0:0.0}", dblCalcLDB))

            If sngSatSuctionTemp >= dblCalcLDB Or sngEnteringRefTemp >= dblCalcLDB Then
               bolCapTooHigh = 1
               clsNistRefProp = Nothing
               Exit Function
            End If

            dblLMTDdry = (sngEDB - sngSatSuctionTemp - (dblCalcLDB - sngEnteringRefTemp)) / Math.Log((sngEDB - sngSatSuctionTemp) / (dblCalcLDB - sngEnteringRefTemp))

            If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblLMTDdry", String.Format("{0:0.0}", dblLMTDdry))
         End If

         'Is this what made the Qt/area bigger than it should be? especially if bolnonpublic = True????

         '#############################################################################################################
         'Calculate the dry section area of the coil.
         '#############################################################################################################

         dblDryCoilArea = dblQtDry * (dblTubesideThermalRes + dblRaD + dblRmD) / dblLMTDdry

         If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblDryCoilArea", String.Format("{0:0.00}", dblDryCoilArea))
         If bolFullyDry = True Then
            GetTotalExternalArea = dblDryCoilArea
            clsNistRefProp = Nothing
            Exit Function
         End If

      Else
         'With too low coil temp, X could result in a negative area and cause unrealistic coil sizes.
         'dblCharacteristicDiff equal to 0 indicates that the
         bolFullyWet = 1
         bolFullyDry = 0
         dblDryCoilArea = 0
         dblQtDry = 0
      End If

      If bolFullyWet = c_bolFullyWet Then dblQtWet = sngAssumedQt Else dblQtWet = sngAssumedQt - dblQtDry

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblQtWet", String.Format("{0:0}", dblQtWet))

      ' No heat is left for a wet section, so the dry area alone is returned.
      If dblQtWet <= 0 Then
         dblQtWet = 0
         bolFullyDry = 1
         GetTotalExternalArea = dblDryCoilArea
         clsNistRefProp = Nothing
         Exit Function
      End If

      '#################################################################################
      'Calculate the wet portion of the coil.
      '#################################################################################
      'Calculate surface temp in wet area of coil.

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - bolFullyWet", bolFullyWet)
      If bolFullyWet = c_bolFullyWet Then
         ' In a partly wet coil, the surface at the boundary sits at the dew point by definition,
         ' so only the fully wet case needs a solve.
         sngWetSurfaceTemp1 = GetSurfaceTemp(dblCoilChar, sngSatSuctionTemp, dblEnteringAirEnth)
      Else
         sngWetSurfaceTemp1 = sngEnteringAirDewPointTemp
      End If

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - sngWetSurfaceTemp1", String.Format("{0:0.0}", sngWetSurfaceTemp1))

      ' Surface temperature at the air outlet, paired with the entering refrigerant in
      ' counterflow. finSurfaceTemp keeps it for later use.
      sngWetSurfaceTemp2 = GetSurfaceTemp(dblCoilChar, sngEnteringRefTemp, dblLeavingAirEnth) 'this only works for F-T HEX
      finSurfaceTemp = sngWetSurfaceTemp2 'This is available to other subs for Ah calc.

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - sngWetSurfaceTemp2", String.Format("{0:0.0}", sngWetSurfaceTemp2))

      '#############################################################################################################################
      'Should one or the other of the surface temps be above bolPartiallyWetDry of the sat enth at the LAD?,
      'what is the mean surface temp. used in dblMOverCp calc?
      '#############################################################################################################################

      ' Is dblEnthalpySat1 and dblEnthalpy sat 2 right?
      If bolFullyWet = c_bolFullyWet Then
         dblEnthalpySat1 = Enthalpy(sngBP, sngWetSurfaceTemp1, sngWetSurfaceTemp1)
      Else
         dblEnthalpySat1 = dblSatEnthAtDewPoint
      End If

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblEnthalpySat1", String.Format("{0:0.00}", dblEnthalpySat1))

      dblEnthalpySat2 = Enthalpy(sngBP, sngWetSurfaceTemp2, sngWetSurfaceTemp2)

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblEnthalpySat2", String.Format("{0:0.00}", dblEnthalpySat2))

      ' Leaving air below the outlet surface enthalpy would make the log-mean undefined.
      If dblLeavingAirEnth < dblEnthalpySat2 Then
         bolCapTooHigh = 1
         clsNistRefProp = Nothing
         Exit Function
      End If

      If bolFullyWet Then
         ' Log-mean enthalpy difference. For example, (30 - 20) = 10 and (22 - 18) = 4 give 6 / ln
         ' 2.5 = 6.55.
         dblDeltaHM = (dblEnteringAirEnth - dblEnthalpySat1 - (dblLeavingAirEnth - dblEnthalpySat2)) / Math.Log((dblEnteringAirEnth - dblEnthalpySat1) / (dblLeavingAirEnth - dblEnthalpySat2))
      Else
         dblDeltaHM = (dblBoundaryAirEnth - dblEnthalpySat1 - (dblLeavingAirEnth - dblEnthalpySat2)) / Math.Log((dblBoundaryAirEnth - dblEnthalpySat1) / (dblLeavingAirEnth - dblEnthalpySat2))
      End If

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblDeltahm", String.Format("{0:0.00}", dblDeltaHM))

      '-------------------------------------------------------------------
      'Calculate area of face of coil exposed to air stream.
      '-------------------------------------------------------------------

      dblWetCoilArea = SpecHeat(sngBP, sngEDB, sngEWB) * dblRaW * dblQtWet / dblDeltaHM

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblWetCoilArea", String.Format("{0:0.00}", dblWetCoilArea))

      'Calculate weighted average area if both dry and wet exists.
      If bolFullyWet = 0 Then
         ' Wet fraction of the total area. For example, dry 3 plus wet 9 gives 0.75.
         dblAreaTotal = dblDryCoilArea + dblWetCoilArea
         sngWetPortion = dblWetCoilArea / dblAreaTotal
      Else
         dblAreaTotal = dblWetCoilArea
         sngWetPortion = 1
      End If

      GetTotalExternalArea = dblAreaTotal

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - sngWetPortion", String.Format("{0:0.00}", sngWetPortion))
      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "GetTotalExternalArea - dblTotalCalcArea", String.Format("{0:0.00}", dblAreaTotal))

      clsNistRefProp = Nothing

   End Function

   ''' <summary>
   ''' Sets bolFullyDry only when the effective surface temperature from the bypass factor stays at
   ''' or above the entering dew point. With zero area the bypass factor is 0, and the effective
   ''' enthalpy equals the leaving enthalpy.
   ''' </summary>
   Private Sub CheckIfFullyDry()

      '---------------------------------------------------------------
      'Pass back bolFully DryTF = False if fully dry condition doesn't
      'exist. Set value of True if this condition does exist.
      '---------------------------------------------------------------

      Dim dblNTUF As Double
      Dim dblCalcLDB1 As Double
      Dim dblEffectiveSurfaceTemp As Double

      bolFullyDry = 0

      Const c_dblMagicConstant As Double = 14.58

      If sngTotalExternalArea <> 0 Then
         dblNTUF = sngTotalExternalArea * 60 / (c_dblMagicConstant * dblRaD * sngAirMassFlow)
         dblCalcLDB1 = Math.Exp(-dblNTUF)
      Else
         dblCalcLDB1 = 0.0#
      End If

      ' For example, a bypass factor of 0.301 with enthalpies 30 and 22 gives 30 - 8 / 0.699 =
      ' 18.55. Negative results are clamped to 0 just below.
      Dim dblEnthalpyLDB = dblEnteringAirEnth - (dblEnteringAirEnth - dblLeavingAirEnth) / (1.0# - dblCalcLDB1)

      If dblEnthalpyLDB <= 0 Then
         dblEnthalpyLDB = 0.0#
      End If

      dblEffectiveSurfaceTemp = EnthToLWB(sngBP, dblEnthalpyLDB)

      If bolEnableDebug = True Then Microsoft.VisualBasic.FileSystem.WriteLine(intDebugFileNum, "CheckIfFullyDry - EffectiveSurfaceTemp, sngEnteringAirDewPointTemp", String.Format("{0:0.000}", dblEffectiveSurfaceTemp), String.Format("{0:0.000}", sngEnteringAirDewPointTemp))

      'If the air stream is cooled below its dew point temp by the coil the coil will get wet.
      If dblEffectiveSurfaceTemp >= sngEnteringAirDewPointTemp Then bolFullyDry = 1

   End Sub

   ''' <summary>
   ''' Finds the saturated temperature whose saturated-air enthalpy equals hGoal, starting from
   ''' InverseEnth's estimate.
   ''' </summary>
   Private Function EnthToLWB(ByRef PSia As Single, ByRef hGoal As Double) As Double

      'Purpose = calculates the wet bulb temp at the air enth

      '" Supply a dummy starting vaue equal to the inverse calculation of
      '" the enthalpy with a zero dew point temp.

      Dim sngTest As Single = InverseEnth(hGoal) 'gives db corresponding to enth at given pressure and saturation

      Interate(sngTest, PSia, hGoal, 0.0#, "WB without DB")

      Return sngTest

   End Function
   Private Function InverseEnth(ByRef Enthalpy As Double) As Double

      Return (39.069629 * Math.Log(Enthalpy) - 67.735163)

   End Function
   Private Function GetWB(ByRef PSia As Single, ByRef H As Double, ByRef DB As Single) As Double

      'Purpose: updates value if wet bulb temperature based on latest DB, H or rh value
      'Function: Iterate down to find a wet bulb value that will give the correct Length value
      'Calls: EnhBX, iterate, inverse enth

      GetWB = DB

      '---- Iterate down to find a wet bulb value that will give the correct Humidity value
      Interate(GetWB, PSia, H, DB, "WB with DB")

   End Function
   ''' <summary>
   ''' Solves for x in place (ByRef), using a forward-difference slope and a Newton step halved
   ''' until the error shrinks; after 11 halvings the last try is accepted. Convergence means a
   ''' relative step below 1e-6. Returns 1 after 200 passes, otherwise 0.
   ''' </summary>
   Private Function Interate(ByRef x As Single, ByRef myPSia As Single, ByRef myEnthalpy As Double, ByRef myDB As Single, ByRef strMode As String) As Short

      Const c_intMAX_ITERATE As Short = 200
      Const c_sngError As Double = 0.000001

      Dim intIterate As Short = 0

      Dim sngNextXAdjTol As Single
      Dim dblSlope As Double
      Dim dblTestError As Double
      Dim dblLastError As Double
      Dim intFailSafe As Short
      Dim dblTestXError As Double

      'This routine iterates down to find a wet bulb value that will give the correct Enthalpy or Humidity value.

      Do
         intIterate = intIterate + 1

         'Find current error. Is it positive or negative?
         Select Case strMode
            Case Is = "WB with DB"
               'If you're finding WB using non-dimensional value, this is what to do...
               '" Call the pyschrometrics DLL
               dblLastError = myEnthalpy - Enthalpy(myPSia, myDB, x) 'x is WB being iterated on
            Case Is = "WB without DB"
               dblLastError = myEnthalpy - Enthalpy(myPSia, x, x)
         End Select

         'Increment X value by a small tolerance to calculate the slope
         '"Bail out if slope gets to small.
         sngNextXAdjTol = Convert.ToSingle(x + Max(0.000001, x * 0.000001))

         '-- Calculate the humidity using the "New" temperature.

         Select Case strMode
            Case Is = "WB with DB"
               dblTestError = myEnthalpy - Enthalpy(myPSia, myDB, sngNextXAdjTol)
            Case Is = "WB without DB"
               dblTestError = myEnthalpy - Enthalpy(myPSia, sngNextXAdjTol, sngNextXAdjTol)
         End Select

         '-- Calculate the slope
         '" This represents an error from the wet bulb temp

         dblSlope = (dblTestError - dblLastError) / (sngNextXAdjTol - x)

         '" Choose a first-guess change in T using the previously
         '" measured enth error and the previously measured slope.
         '" Choose a value that is probably slightly larger than the
         '" desired change in enth, so the search will "bracket" the
         '" correct answer.
         dblTestXError = 2.0# * dblLastError / dblSlope

         intFailSafe = 0
         Do
            intFailSafe = intFailSafe + 1

            dblTestXError = dblTestXError / 2

            sngNextXAdjTol = Convert.ToSingle(x - dblTestXError)

            '" Now that you have a probable good temp. guess, iterate down to find a dew point temp. that will give the correct wet bulb temperature. ;-)

            '-- Calculate the humidity using the "New" temperature.

            Select Case strMode
               Case Is = "WB with DB"
                  dblTestError = myEnthalpy - Enthalpy(myPSia, myDB, sngNextXAdjTol)
               Case Is = "WB without DB"
                  dblTestError = myEnthalpy - Enthalpy(myPSia, sngNextXAdjTol, sngNextXAdjTol)
            End Select

            'if this enth test value gets closer to the target enth than the nxt previous one, dbltesterror (an enth) will be smaller than dbllasterror
         Loop Until Math.Abs(dblTestError) < Math.Abs(dblLastError) Or intFailSafe > 10

         dblTestXError = Math.Abs(dblTestXError / sngNextXAdjTol)

         x = sngNextXAdjTol

      Loop Until dblTestXError < c_sngError Or intIterate > c_intMAX_ITERATE

      If intIterate > c_intMAX_ITERATE Then
         Interate = 1
      Else
         Interate = 0
      End If

   End Function

   ''' <summary>
   ''' Drives GetTotalExternalArea until its area equals sngTotalExternalArea, using a numeric-slope
   ''' Newton step with step halving. The last area evaluation in each pass is always at the value
   ''' then stored in x, so the fields left behind match the returned capacity. A rejected capacity
   ''' returns area 0, so it counts as an error equal to the whole target area. Returns 1 after 200
   ''' passes and 0 on convergence.
   ''' </summary>
   Private Function InterateCapacity(ByRef x As Single) As Short

      Const c_intMAX_ITERATE As Short = 200
      Const c_sngError As Double = 0.000001

      Dim intIterate As Short = 0

      Dim sngNextXAdjTol As Single
      Dim dblSlope As Double
      Dim dblTestError As Double
      Dim dblLastError As Double
      Dim intFailSafe As Short
      Dim dblTestXError As Double

      'This routine iterates on the capacity until the calculated area matches the total external area.

      Do
         intIterate = intIterate + 1

         'Find current error. Is it positive or negative?
         dblLastError = sngTotalExternalArea - GetTotalExternalArea(x)

         'Increment X value by a small tolerance to calculate the slope
         '"Bail out if slope gets to small.
         sngNextXAdjTol = Convert.ToSingle(x + Max(0.000001, x * 0.000001))

         '-- Calculate the area using the "New" capacity.
         dblTestError = sngTotalExternalArea - GetTotalExternalArea(sngNextXAdjTol)

         '-- Calculate the slope

         dblSlope = (dblTestError - dblLastError) / (sngNextXAdjTol - x)

         '" Choose a first-guess change using the previously
         '" measured error and the previously measured slope.
         '" Choose a value that is probably slightly larger than the
         '" desired change, so the search will "bracket" the
         '" correct answer.
         dblTestXError = 2.0# * dblLastError / dblSlope

         intFailSafe = 0
         Do
            intFailSafe = intFailSafe + 1

            dblTestXError = dblTestXError / 2

            sngNextXAdjTol = Convert.ToSingle(x - dblTestXError)

            '-- Calculate the area using the "New" capacity.

            dblTestError = sngTotalExternalArea - GetTotalExternalArea(sngNextXAdjTol)

            'if this test value gets closer to the target than the previous one, dbltesterror will be smaller than dbllasterror
         Loop Until Math.Abs(dblTestError) < Math.Abs(dblLastError) Or intFailSafe > 10

         dblTestXError = Math.Abs(dblTestXError / sngNextXAdjTol)

         x = sngNextXAdjTol

      Loop Until dblTestXError < c_sngError Or intIterate > c_intMAX_ITERATE

      If intIterate > c_intMAX_ITERATE Then
         InterateCapacity = 1
      Else
         InterateCapacity = 0
      End If

   End Function

   Private Function Max(ByRef x As Double, ByRef Y As Double) As Double

      If x > Y Then Max = x Else Max = Y

   End Function

   ''' <summary>
   ''' Leaving dry-bulb of the dry section via the bypass factor. For example, 50 + (80 - 50) x 0.3
   ''' = 59. The local dblLeavingAirEnth hides the field, so the field is not changed.
   ''' </summary>
   Private Function GetLDB1() As Double

      Dim dblNTUF As Double      'Fin NTU (nat log)
      Dim dblCalcLDB1 As Double  'LDB created from T11 equation
      Dim dblLeavingAirEnth As Double 'enth of air leaving the dry section of the coil
      Dim dblEDBLvg As Double    'Iteration resulting DB temp at the outlet of the Dry coil

      dblNTUF = sngTotalExternalArea / (SpecHeat(sngBP, sngEDB, sngEWB) * dblRaD * sngAirMassFlow)
      dblCalcLDB1 = Math.Exp(-dblNTUF)
      dblLeavingAirEnth = dblEnteringAirEnth - sngCalcQt / sngAirMassFlow

      Dim dblEnthalpyLDB = dblEnteringAirEnth - (dblEnteringAirEnth - dblLeavingAirEnth) / (1 - dblCalcLDB1)

      'Calculate Leav Dry section Dew point temp
      Dim dblTdpaLDB = EnthToLWB(sngBP, dblEnthalpyLDB)
      'Calculate mean suface temp of web fins
      dblEDBLvg = dblTdpaLDB + (sngEDB - dblTdpaLDB) * dblCalcLDB1

      GetLDB1 = dblEDBLvg

   End Function

   ''' <summary>
   ''' Searches upward in steps of 10, then 1, then walks down by 1 until the area drops below
   ''' sngTotalExternalArea. qtValue is changed in place as well as returned. For example, from
   ''' 1000: 1010 ... 1050 reaches the target, then 1049, 1048 ... stop at the first value below it.
   ''' </summary>
   Private Function TryPlanB(ByRef qtValue As Single) As Double
      'Resets qtValue to a different value that won't result in bolCAPTOOHIGH = True
      '**There is NO ERROR TRAPPING FOR THIS ROUTINE**
      'Adds 10 until the area reaches the design area or bolCapTooHigh or bolTooMuchRPD = True
      'if either flag is set, steps back 10 and adds 1 until the same condition
      'then subtracts 1 until the area is below the design area


      '_--** There should be NO edge case problem with going from CapacityHigh = True
      'to False IF this is running as coded for the first design cycle
      'Why would tests be done on a Qt value lower than a ridiculously high one?
      'Plus the routine stops when the area value becomes higher or lower than
      'the design area--and the design area for the first pass is ALWAYS the same
      '-***

      Dim intCount As Short = 0
      Dim myArea As Double

      'Why not ALWAYS make the first assumption of Qt unrealistically HIGH???
      'What is the purpose of the while loop?

      Do
         qtValue = qtValue + 10
         intCount = intCount + 1
         bolTooMuchRPD = False
         myArea = GetTotalExternalArea(qtValue)
      Loop Until myArea >= sngTotalExternalArea Or bolCapTooHigh = True Or bolTooMuchRPD = True

      If bolCapTooHigh = True Or bolTooMuchRPD = True Then
         qtValue = qtValue - 10
         intCount = 0
         'I don't get this..... -- Why subtract ten?
         'Something has to free up

         Do
            qtValue = qtValue + 1
            intCount = intCount + 1
            bolTooMuchRPD = False
            myArea = GetTotalExternalArea(qtValue)
         Loop Until myArea >= sngTotalExternalArea Or bolCapTooHigh = True Or bolTooMuchRPD = True

         If bolCapTooHigh = True Or bolTooMuchRPD = True Then
            qtValue = qtValue - 1
            bolTooMuchRPD = False
            myArea = GetTotalExternalArea(qtValue)
         End If
      End If

      'Pull the area back to Planned Area (sngTotalExternalArea)

      Do Until myArea < sngTotalExternalArea
         intCount = intCount + 1
         qtValue = qtValue - 1
         myArea = GetTotalExternalArea(qtValue)
      Loop

      Return qtValue

   End Function

End Class
