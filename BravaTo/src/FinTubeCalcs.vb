' Loads three fixed-layout binary data files (fin-surface coefficients, fin/tube/header properties
' and operating limits) into module arrays, then uses them to size and rate finned tube coils.
' ReadFinSurfaces, ReadFinTubeHeaders and ReadLimits fill gFinSurfaces, gFinsTubesHeaders and
' gLimitRecords. Each passes the file's version record to SetVersionRecord so that files from
' different generations are flagged. SetFinSurface picks up to three matching surface records into
' HtAPDRecord0/1/2 for a tube diameter, fin letter, row count and face velocity. CalcHT, GetAPD,
' XL_minFPI, XL_maxFPI, CheckFPILimits and CheckRowLimit all read those globals, so a search must
' run before them. Calc_SurfArea produces the areas and the ratio B that Calc_FinEff turns into
' fin efficiency and thermal resistances.
Option Strict Off
Option Explicit On

Module FinTubeCalcs
	
	'
	<Serializable(), System.Runtime.InteropServices.ComVisible(False)> Public Structure FinTube_Record '****************************************************************
		''' <summary>
		''' One entry of the fin/tube/header file, read whole by FileGet, so field order and fixed
		''' string widths must match the file layout. SetConductivity and CheckARI match RecordType
		''' against a caller-given type. GetHeaderID uses only entries of type "H": there TubeOD is
		''' returned as the header ID, Thickness is compared with flow per connection, and Surface
		''' holds the connection size text.
		''' </summary>
		Dim TubeOD As Double
		Dim Thickness As Double
		Dim Conductivity As Double
		''' <summary>
		''' These fixed eight-character fields come back at full width from FileGet, which is why
		''' every lookup trims them before comparing.
		''' </summary>
		<VBFixedString(8)> Public RecordType As String
		<VBFixedString(8)> Public Material As String
		<VBFixedString(8)> Public Surface As String
		''' <summary>
		''' Bit mask of coil types this entry serves; lookups AND it with the caller's coil type,
		''' and CheckARI tests the same bits shifted up by multiplying by 256 as the certified
		''' flags.
		''' </summary>
		Public CoilTypes As Integer
	End Structure '**************************************************************************
	'
	
	'
	Public Structure HeatTr_APD_Record '****************************************************************
		''' <summary>
		''' One fin-surface record, read whole by FileGet so field order is the file layout. A
		''' record applies to one tube_dia and one fin letter, stored in fin_vin as a character code
		''' that SetFinSurface compares through Chr, and may be capped by max_num_rows and max_FV,
		''' where zero means no cap. The ht_* and apd_* groups each hold four CalcResistance
		''' coefficients plus a multiplier, in wet and dry form, fitted at the FPI given by ht_fpi
		''' or apd_fpi.
		''' </summary>
		Dim tube_dia As Double
		''' <summary>
		''' SetFinSurface reads sign here and in apd_fpi: a negative value in either sends the
		''' record to HtAPDRecord0 as the lower neighbour, zero in both means the record covers any
		''' FPI on its own, and a positive value is an interpolation point.
		''' </summary>
		Dim ht_fpi As Double
		Dim fin_vin As Double
		''' <summary>
		''' Any nonzero value makes SetFinSurface report the surface as certified through
		''' bIsSurfaceARI.
		''' </summary>
		Dim ARI_Certified As Double
		Dim max_num_rows As Double
		Dim max_FV As Double
		''' <summary>
		''' Divisor for fpi inside CalcResistance for heat transfer; CalcHT falls back to 6 when it
		''' is zero, while GetAPD always uses 6.
		''' </summary>
		Dim ht_base_fpi As Double
		Dim ht_wet_coef1 As Double
		Dim ht_wet_coef2 As Double
		Dim ht_wet_coef3 As Double
		Dim ht_wet_coef4 As Double
		Dim ht_wet_factor As Double
		Dim ht_wet_date As Double
		Dim ht_dry_coef1 As Double
		Dim ht_dry_coef2 As Double
		Dim ht_dry_coef3 As Double
		Dim ht_dry_coef4 As Double
		Dim ht_dry_factor As Double
		Dim ht_dry_date As Double
		Dim coil_pu As Double
		Dim coil_pct_fin_str As Double
		Dim coil_dot As Double
		Dim coil_rbe As Double
		Dim coil_rbl As Double
		Dim coil_sface As Double
		Dim coil_sr As Double
		''' <summary>
		''' FPI at which the apd coefficients were fitted; GetAPD interpolates between the low and
		''' high records' values, evaluates a negative value at 0, and treats zero as valid for any
		''' FPI.
		''' </summary>
		Dim apd_fpi As Double
		Dim apd_wet_coef1 As Double
		Dim apd_wet_coef2 As Double
		Dim apd_wet_coef3 As Double
		Dim apd_wet_coef4 As Double
		Dim apd_wet_factor As Double
		Dim apd_wet_date As Double
		Dim apd_dry_coef1 As Double
		Dim apd_dry_coef2 As Double
		Dim apd_dry_coef3 As Double
		Dim apd_dry_coef4 As Double
		Dim apd_dry_factor As Double
		Dim apd_dry_date As Double
		Dim yfin_base As Double
	End Structure '**************************************************************************
	'
	
	'
	Public Structure fileLimit_Record
		''' <summary>
		''' On-disk form of a limit entry: a 128-character variable name, its type and nine values,
		''' read by FileGet in this order. ReadLimits copies it into a Limit_Record, whose array
		''' form lets SetLimits hand all values to a global in one assignment.
		''' </summary>
		<VBFixedString(128)> Public Variable As String
		Dim LimitType As Long
		Dim LimitValue0 As Double
		Dim LimitValue1 As Double
		Dim LimitValue2 As Double
		Dim LimitValue3 As Double
		Dim LimitValue4 As Double
		Dim LimitValue5 As Double
		Dim LimitValue6 As Double
		Dim LimitValue7 As Double
		Dim LimitValue8 As Double
	End Structure
	
	'
	<Serializable(), System.Runtime.InteropServices.ComVisible(False)> Public Structure Limit_Record
		''' <summary>
		''' In-memory limit entry. ReadLimits sizes LimitValue to indices 0 to 9, one more than the
		''' file supplies, so index 9 stays zero unless bNoLimits fills it; the 0 To 9 loops in
		''' SetLimits and FixLimits depend on that size.
		''' </summary>
		<VBFixedString(128)> Public Variable As String
		Dim LimitType As Long
		Public LimitValue() As Double
	End Structure
	
	'
	Public Structure Version_record
		''' <summary>
		''' Optional header at the start of each data file. When Key trims to VERSION the records
		''' follow it; otherwise the readers rewind and treat the file as unversioned.
		''' SetVersionRecord compares all six fields across files.
		''' </summary>
		<VBFixedString(16)> Public Key As String
		<VBFixedString(16)> Public Version As String
		<VBFixedString(16)> Public Date_Stamp As String
		<VBFixedString(16)> Public Date_Generated As String
		<VBFixedString(16)> Public Owner As String
		<VBFixedString(16)> Public Format_Version As String
	End Structure
	
	''' <summary>
	''' The first version record stored by SetVersionRecord while its Key is still empty; records
	''' read later are compared against it.
	''' </summary>
	Public gVersionRecord As Version_record
	''' <summary>
	''' Slots 0 to 500 are filled by ReadFinSurfaces from index 0, and SetFinSurface searches only
	''' the first gNumFinSurfaces of them, in file order.
	''' </summary>
	Public gFinSurfaces(500) As HeatTr_APD_Record '** Store Data here for speed
	Public gFinsTubesHeaders(500) As FinTube_Record
	Public gLimitRecords(500) As Limit_Record
	
	''' <summary>
	''' Results of the last SetFinSurface search. Record1 is the first matching record whose FPIs
	''' are both non-negative. Record0 is the latest negative-FPI match seen before Record1, and
	''' Record2 is the next match after it. A slot the search did not fill holds an all-zero record,
	''' so later code tests tube_dia &gt; 0 for presence.
	''' </summary>
	Public HtAPDRecord0 As HeatTr_APD_Record
	Public HtAPDRecord1 As HeatTr_APD_Record
	Public HtAPDRecord2 As HeatTr_APD_Record
	''' <summary>
	''' Indices into gFinSurfaces of the three records; zero means either index 0 or not found, so
	''' presence must be checked through the record's tube_dia, not through these.
	''' </summary>
	Public HtAPDRecNum0 As Integer
	Public HtAPDRecNum1 As Integer
	Public HtAPDRecNum2 As Integer
	''' <summary>
	''' Folder of the last data read, stored with a trailing separator; ReadFinSurfaces and
	''' ReadFinTubeHeaders compare it to skip rereading, and all three readers overwrite it.
	''' </summary>
	Public gDataPathName As String
	''' <summary>
	''' The searches loop over these counts. The Read functions return their counts rather than
	''' storing them here, and while a count is zero its reader always rereads the file.
	''' </summary>
	Public gNumFinSurfaces As Integer
	Public gNumFinTubes As Integer
	Public gNumLimits As Integer
	
	''' <summary>
	''' Each name is joined to the folder built by the readers, which already ends in a directory
	''' separator.
	''' </summary>
	Public Const HTAPD_FILENAME As String = "HtApd.dat"
	Public Const FINTUBE_FILENAME As String = "FinTube.dat"
	Public Const LIMITS_FILENAME As String = "Limits.dat"
	Public Const DEFAULT_TUBE_SURFACE As String = "S"
	'
	Public Const LIMITTYPE_FATAL As Long = 0
	Public Const LIMITTYPE_WARNING As Long = 1
	Public Const LIMITTYPE_CONSTANT As Long = 2
	Public Const LIMITTYPE_STANDARD As Long = 3
	'


	'**********************  ****************************************************
	Sub Calc_SurfArea(ByVal N_r As Double, ByVal N_t As Double, ByVal D_t_i As Double, ByVal Y_t As Double, ByVal L_t As Double, ByVal N_fin As Double, ByVal L_fin As Double, ByVal Y_fin As Double, ByVal s_h_r As Double, ByVal s_h_face As Double, ByVal x_fin_pu As Double, ByVal pct_fin_str As Double, ByVal A_face As Double, ByRef A_s As Double, ByRef A_p As Double, ByRef A_o As Double, ByRef B As Double, ByRef D_t_o As Double, ByRef A_i As Double, ByRef L_d As Double)
		'************************************************************************
		'Calculates Surface areas consistent with the Excel program.
		'Note that this function returns areas for the whole segment, not just the section under heat transfer coils.
		'************************************************************************
		Dim D_fin_o As Double '//Fin OD
		' L_fin_r scales the fin length by N_r / s_h_face and multiplies the D_fin_o terms of A_s;
		' S_fin is the clear gap between adjacent fins.
		Dim L_fin_r As Double
		Dim S_fin As Double
		'************************************************************************
		'********Calculate tube properties
		D_t_o = 2 * Y_t + D_t_i
		' With no fins, fin area and fin depth L_d are zero; Calc_FinEff keys on L_d = 0 to set
		' eta_total to 1 and skip the Bessel terms, and S_fin 0 reduces A_p below to bare tube
		' area.
		If (N_fin = 0) Then
			D_fin_o = 0
			L_d = 0
			L_fin_r = 0
			S_fin = 0
			A_s = 0
		Else
			D_fin_o = 2 * Y_fin + D_t_o
			' Fin depth is rows times row spacing, stretched by pct_fin_str percent, less
			' x_fin_pu; e.g. 4 rows at 1.5 with 5 percent stretch and x_fin_pu 0.1 give 4*1.5*1.05
			' - 0.1 = 6.2.
			L_d = N_r * s_h_r * (1 + pct_fin_str / 100) - x_fin_pu
			L_fin_r = L_fin * N_r / s_h_face
			' Length per fin minus one fin thickness; e.g. 600 fins over L_t 60 with Y_fin 0.006
			' give 0.1 - 0.006 = 0.094.
			S_fin = L_t / N_fin - Y_fin
			' Fin area for all N_fin fins: a sheet term from L_fin*L_d, less a D_fin_o squared
			' term weighted by L_fin_r, plus a collar term over L_fin_r - N_t times S_fin. The
			' 45.84 divisor is shared with A_p and A_i, so changing it in one place puts the areas
			' out of step.
			A_s = N_fin * (L_fin * L_d / 72 - L_fin_r * System.Math.Pow(D_fin_o, 2) / 91.68 + D_fin_o * (L_fin_r - N_t) * S_fin / 45.84)
		End If
		
		'************Calculate tube surface area between fins
		A_p = (N_t * D_t_o * L_t - N_t * N_fin * Y_fin * (D_t_o - 2 * S_fin)) / 45.84
		
		'*********total surface area
		A_o = A_s + A_p
		' A_i uses the inside diameter with the same divisor as A_p, so B = A_o / A_i is a pure
		' area ratio that Calc_FinEff uses to scale the wall resistance; a zero D_t_i, N_t or L_t
		' gives Infinity or NaN in B rather than an exception.
		A_i = D_t_i * N_t * L_t / 45.84
		B = A_o / A_i
	End Sub
	''' <summary>
	''' Turns the geometry from Calc_SurfArea into resistances. phi_fin is the fin efficiency from
	''' BESSI and BESSK at two arguments, and eta_total weights it by fin versus primary area.
	''' R_fin, R_t and R_m split the resistance referred to the outside area. R_alpha is the
	''' incoming air-side resistance; R_adx returns it divided by eta_total plus the wall term.
	''' </summary>
	Sub Calc_FinEff(ByVal D_t_o As Double, ByVal D_t_i As Double, ByVal L_fin As Double, ByVal N_t As Double, ByVal Y_fin As Double, ByVal R_alpha As Double, ByVal k_fin As Double, ByVal A_o As Double, ByVal A_s As Double, ByVal k_t As Double, ByVal L_d As Double, ByVal A_p As Double, ByVal B As Double, ByRef R_adx As Double, ByRef phi_fin As Double, ByRef eta_total As Double, ByRef R_fin As Double, ByRef R_t As Double, ByRef R_m As Double)
		'************************************************************************
		'Calculates fin efficiency consistent with the Excel program
		'************************************************************************
		Dim R_alphax As Double '//Heat Transfer resistance wrt X
		Dim Pirnt As Double
		Dim ebydprime As Double
		Dim Cnl As Double
		Dim C12 As Double
		Dim ratio2 As Double
		Dim IoR_p As Double '//Bessel i0 at r_prime
		Dim I1R_p As Double '//Bessel i1 at r_prime
		Dim K0R_p As Double '//Bessel k0 at r_prime
		Dim K1R_p As Double '//Bessel k1 at r_prime
		Dim I1_e As Double '//Bessel i1 at e       ( for flanged fins )
		Dim K1_e As Double '//Bessel k1 at e       ( for flanged fins )
		Dim Ratio3 As Double
		Dim LHS_tmp As Double
		'************************************************************************
		'********calculate heat transfer resistances
		R_alphax = R_alpha
		
		'********ratio of tube surface area between the fins to total surface area of the tube & fin.
		If (L_d = 0) Then
			eta_total = 1
			R_fin = 0
		Else
			' Equivalent outer radius: the radius of a circle whose area equals each tube's share
			' of fin sheet, from pi*r^2 = L_fin*L_d/N_t. E.g. L_fin 24, L_d 6 and N_t 16 give
			' 144/(3.14159*16) = 2.865, so r is 1.693.
			Pirnt = System.Math.Pow(L_fin * L_d / (3.14159 * N_t), 0.5) '//modified to express r_prime in a more generalized form
			' Half of D_t_o + 2*Y_fin, the same expression Calc_SurfArea uses for D_fin_o, giving
			' the fin root radius; e.g. D_t_o 0.54 and Y_fin 0.006 give 0.276.
			ebydprime = (D_t_o + 2 * Y_fin) * 0.5
			Cnl = Pirnt - ebydprime
			' With the example above, Cnl is 1.693 - 0.276 = 1.417 and C12 is 1.693 / 0.276 =
			' 6.13.
			C12 = Pirnt / ebydprime
			' Because Cnl / (C12 - 1) simplifies to ebydprime, ratio2 is the root radius over
			' sqrt(R_alpha*6*k_fin*Y_fin), and LHS_tmp is the outer radius over the same term. If
			' the equivalent radius equals the root radius, both Cnl and C12 - 1 are zero and
			' everything derived here becomes NaN.
			ratio2 = Cnl / (System.Math.Pow(R_alphax * 6 * k_fin * Y_fin, 0.5) * (C12 - 1))
			
			LHS_tmp = C12 * ratio2
			
			IoR_p = BESSI(0, ratio2)
			I1R_p = BESSI(1, ratio2)
			K0R_p = BESSK(0, ratio2)
			K1R_p = BESSK(1, ratio2)
			
			I1_e = BESSI(1, LHS_tmp)
			K1_e = BESSK(1, LHS_tmp)
			
			' Ratio of order-1 values at the outer radius; dividing the annular-fin numerator and
			' denominator by BESSK(1, LHS_tmp) leaves this ratio weighting the inner-radius K
			' terms.
			Ratio3 = I1_e / K1_e
			
			' Annular fin efficiency with both the prefactor and the Bessel difference negated
			' (LHS_tmp exceeds ratio2), so their signs cancel and phi_fin comes out positive.
			phi_fin = 2 / (ratio2 * (1 - System.Math.Pow(LHS_tmp / ratio2, 2))) * (I1R_p - Ratio3 * K1R_p) / (IoR_p + Ratio3 * K0R_p)
			' Fin area counts at phi_fin and primary area at full value; e.g. phi_fin 0.8, A_s 90,
			' A_p 10 and A_o 100 give (72 + 10) / 100 = 0.82.
			eta_total = (phi_fin * A_s + A_p) / A_o
			' Extra resistance from imperfect fins; with eta_total 0.82 this is 0.18/0.82, about
			' 0.22 times R_alpha, and it is zero when eta_total is 1.
			R_fin = (1 - eta_total) * R_alpha / eta_total
		End If
		
		' Cylindrical wall conduction D_t_i*ln(D_t_o/D_t_i)/(24*k_t), multiplied by B so it is
		' referred to the outside area like R_alpha.
		R_t = B * D_t_i * System.Math.Log(D_t_o / D_t_i) / (24 * k_t)
		R_m = R_fin + R_t
		' With no fins eta_total is 1, so R_adx is R_alpha + R_t and R_m is R_t alone.
		R_adx = (R_alphax) / eta_total + R_t
		
	End Sub
	''' <summary>
	''' Searches gFinSurfaces in file order for records matching the tube diameter, the first letter
	''' of finSur, the row cap and the face-velocity cap, and leaves the bracketing records in
	''' HtAPDRecord0/1/2. Returns True when a Record1 was found. Results are cached in Static
	''' locals, so repeating the same four inputs skips the search and keeps the globals from the
	''' earlier call. It does write bIsSurfaceARI back to the caller.
	''' </summary>
	Function SetFinSurface(ByRef TubeOD As Integer, ByRef finSur As String, ByRef Rows As Integer, ByRef theFaceVelocity As Double, Optional ByRef bIsSurfaceARI As Boolean = False) As Boolean
		' This function will search through the HTAPD file until it finds the correct record match
		' Once found, the Globals set for fins will be changed
		' This Function does NOT modify passed variables
		
		Dim i As Integer
		Dim foundLower As Boolean
		Dim tmpHtAPDRec As HeatTr_APD_Record
		'
		Static lastOD_Renamed As Integer
		Static lastFinSur_Renamed As String
		Static lastRows_Renamed As Integer
		Static lastFaceVelocity_Renamed As Double
		Static lastISARI As Boolean
		Dim bfoundARIrecord As Boolean
		
		SetFinSurface = False
		foundLower = False
		bfoundARIrecord = False
		
		' A hit also needs gNumFinSurfaces nonzero, so clearing that count forces a fresh search.
		' On a hit the certified flag comes from lastISARI and HtAPDRecord0/1/2 are used as they
		' stand, so nothing may alter them between calls.
		If TubeOD > 0 And TubeOD = lastOD_Renamed And finSur = lastFinSur_Renamed And Rows = lastRows_Renamed And theFaceVelocity = lastFaceVelocity_Renamed And gNumFinSurfaces <> 0 Then
			bIsSurfaceARI = lastISARI
			foundLower = True
		Else
			' Slots and indices are reset to an all-zero record before searching, so a slot the
			' search never reaches reads tube_dia 0; GetAPD, CheckFPILimits and CheckRowLimit
			' treat that as absent.
			HtAPDRecord0 = tmpHtAPDRec
			HtAPDRecord1 = tmpHtAPDRec
			HtAPDRecord2 = tmpHtAPDRec
			HtAPDRecNum0 = 0
			HtAPDRecNum1 = 0
			HtAPDRecNum2 = 0
			For i = 0 To gNumFinSurfaces - 1
				With gFinSurfaces(i)
					' tube_dia is compared exactly with the integer TubeOD, and only finSur's
					' first character is compared, so an empty finSur never matches. A cap of zero
					' means uncapped; otherwise Rows and theFaceVelocity must not exceed it, e.g.
					' max_num_rows 4 accepts Rows 4 but not 6.
					If TubeOD = .tube_dia And Left(finSur, 1) = Chr(.fin_vin) AndAlso (Rows <= .max_num_rows Or .max_num_rows = 0) AndAlso (theFaceVelocity <= .max_FV Or .max_FV = 0) Then
						If foundLower = False Then
							' A match with both FPIs non-negative becomes the base Record1 and
							' sets the certified flag; a match with either FPI negative is kept in
							' Record0, a later one replacing an earlier one.
							If .ht_fpi >= 0 And .apd_fpi >= 0 Then
								HtAPDRecord1 = gFinSurfaces(i)
								HtAPDRecNum1 = i
								bfoundARIrecord = True
								If HtAPDRecord1.ARI_Certified <> 0 Then
									bIsSurfaceARI = True
								Else
									bIsSurfaceARI = False
								End If
								' Both FPIs zero means the base record covers all FPIs, so the
								' search stops with no Record2; otherwise the search continues to
								' find the upper record.
								If .ht_fpi = 0 And .apd_fpi = 0 Then
									foundLower = True
									Exit For
								Else
									foundLower = True
								End If
							Else
								HtAPDRecord0 = gFinSurfaces(i)
								HtAPDRecNum0 = i
								foundLower = False
							End If
						Else
							' Record2 is the very next match after Record1, whatever its FPI
							' values, so file order decides which record is the upper
							' interpolation point.
							HtAPDRecord2 = gFinSurfaces(i)
							HtAPDRecNum2 = i
							foundLower = True
							Exit For
						End If
					End If
				End With
			Next 
		End If 
		
		
		' True only when Record1 was found; a Record0 without a later Record1 still returns False.
		SetFinSurface = foundLower
		If SetFinSurface = True Then
			lastOD_Renamed = TubeOD
			lastFinSur_Renamed = finSur
			lastRows_Renamed = Rows
			lastFaceVelocity_Renamed = theFaceVelocity
			' lastISARI is refreshed only when this call found Record1; a cache hit leaves it
			' unchanged.
			If bfoundARIrecord Then lastISARI = bIsSurfaceARI
		Else
			' A failed search clears the cached diameter, so the next call searches again even
			' with the same inputs.
			lastOD_Renamed = 0
		End If
	End Function
	''' <summary>
	''' Loads every HeatTr_APD_Record from HTAPD_FILENAME into gFinSurfaces and returns how many
	''' were read. The folder is thePath, or GetThePath's result when thePath is empty. Returns 0
	''' when the file is absent or any error occurs. If gNumFinSurfaces is already nonzero and the
	''' folder equals gDataPathName, it returns that count without reading.
	''' </summary>
	Function ReadFinSurfaces(Optional ByRef thePath As String = "") As Integer
		'This function will read the Fin Data file "HTAPD.DAT" into a specific array and count how many records.
		' Returns the number of records read
		'
		Dim theDatafile As String
		Dim tmpHtAPDRec As HeatTr_APD_Record '** Temp storage
		Dim numRecs As Integer
		Dim datafile As Integer
		Dim theVersionRecord As Version_record
		
		ReadFinSurfaces = 0
		
		With theVersionRecord
			.Key = ""
			.Version = ""
			.Date_Stamp = ""
			.Date_Generated = ""
			.Owner = ""
			.Format_Version = ""
		End With
		With tmpHtAPDRec
			.tube_dia = 0
			.ht_fpi = 0
			.fin_vin = 0
			.max_num_rows = 0
			.max_FV = 0
			.ht_base_fpi = 0
			.ht_wet_coef1 = 0
			.ht_wet_coef2 = 0
			.ht_wet_coef3 = 0
			.ht_wet_coef4 = 0
			.ht_wet_factor = 0
			.ht_wet_date = 0
			.ht_dry_coef1 = 0
			.ht_dry_coef2 = 0
			.ht_dry_coef3 = 0
			.ht_dry_coef4 = 0
			.ht_dry_factor = 0
			.ht_dry_date = 0
			.coil_pu = 0
			.coil_pct_fin_str = 0
			.coil_dot = 0
			.coil_rbe = 0
			.coil_rbl = 0
			.coil_sface = 0
			.coil_sr = 0
			.apd_fpi = 0
			.apd_wet_coef1 = 0
			.apd_wet_coef2 = 0
			.apd_wet_coef3 = 0
			.apd_wet_coef4 = 0
			.apd_wet_factor = 0
			.apd_wet_date = 0
			.apd_dry_coef1 = 0
			.apd_dry_coef2 = 0
			.apd_dry_coef3 = 0
			.apd_dry_coef4 = 0
			.apd_dry_factor = 0
			.apd_dry_date = 0
			.yfin_base = 0
		End With
		
		Try 
			
			ReadFinSurfaces = 0
			' datafile stays 0 until FreeFile hands out a number, and the Catch closes the file
			' only when it is nonzero.
			datafile = FreeFile
			If thePath = "" Then
				theDatafile = GetThePath & IO.Path.DirectorySeparatorChar
			Else
				theDatafile = Trim(thePath)
				' Appending the separator makes a folder given with or without its trailing
				' separator produce the same string, both for the cache comparison and for joining
				' the file name.
				If Right(theDatafile, 1) <> IO.Path.DirectorySeparatorChar Then theDatafile = theDatafile & IO.Path.DirectorySeparatorChar
			End If
			' The skip depends on the shared gDataPathName, so reading another file from a
			' different folder in between forces a reread here.
			If gNumFinSurfaces <> 0 And theDatafile = gDataPathName Then
				Return gNumFinSurfaces
			End If
			' Set before the existence check, so a missing file still updates the folder the next
			' skip test compares against.
			gDataPathName = theDatafile
			' When Dir finds no file, the function returns 0 and leaves gFinSurfaces as it was.
			If Dir(theDatafile & HTAPD_FILENAME) <> "" Then '* Read in the data file
				FileOpen(datafile, theDatafile & HTAPD_FILENAME, OpenMode.Binary, OpenAccess.Read)
				FileGet(datafile, theVersionRecord)
				With theVersionRecord '** Versionize data file. If file not versioned, then reposition back to front of file
					' A header that does not trim to VERSION marks the file unversioned: the
					' version is recorded as None with format 0, and Seek back to position 1, the
					' first byte in VB file numbering, so those bytes are reread as the first
					' surface record.
					If Trim(UCase(.Key)) <> "VERSION" Then
						.Key = ""
						.Version = "None"
						.Date_Stamp = ""
						.Date_Generated = ""
						.Owner = ""
						.Format_Version = "0"
						Seek(datafile, 1)
					End If
				End With
				SetVersionRecord(theVersionRecord)
				numRecs = 0
				' Reads whole records until end of file; after the 501st record, which lands in
				' slot 500, it shows a message and stops.
				Do While Not EOF(datafile)
					FileGet(datafile, tmpHtAPDRec)
					gFinSurfaces(numRecs) = tmpHtAPDRec
					numRecs = numRecs + 1
					If numRecs > 500 Then
						MsgBox("You have too many Fin Surface Records defined! MAX_FIN_SURFACES=" & Str(500))
						Exit Do
					End If
				Loop 
				FileClose(datafile)
				' The count is returned, not stored; gNumFinSurfaces is what SetFinSurface loops
				' over.
				ReadFinSurfaces = numRecs
			End If '* Read in the data file
		Catch ex As Exception
			ReadFinSurfaces = 0
			If datafile <> 0 Then FileClose(datafile)
		End Try 
	End Function
	''' <summary>
	''' Same flow as ReadFinSurfaces for FINTUBE_FILENAME into gFinsTubesHeaders, with the skip test
	''' based on gNumFinTubes, returning the count read or 0 on error.
	''' </summary>
	Function ReadFinTubeHeaders(Optional ByRef thePath As String = "") As Integer
		'This function will read the Fin/Tube Data file "FinTube.dat" into a specific array and count how many records.
		' Returns the number of records read
		Dim theDatafile As String
		Dim tmpFinTubeRec As FinTube_Record
		Dim numRecs As Integer
		Dim datafile As Integer
		Dim theVersionRecord As Version_record
		
		ReadFinTubeHeaders = 0
		
		With theVersionRecord
			.Key = ""
			.Version = ""
			.Date_Stamp = ""
			.Date_Generated = ""
			.Owner = ""
			.Format_Version = ""
		End With
		With tmpFinTubeRec
			.TubeOD = 0
			.Thickness = 0
			.Conductivity = 0
			.RecordType = ""
			.Material = ""
			.Surface = ""
		End With
		
		Try 
			
			'*******************************************************************************************
			datafile = FreeFile
			If thePath = "" Then
				theDatafile = GetThePath & IO.Path.DirectorySeparatorChar
			Else
				theDatafile = Trim(thePath)
				If Right(theDatafile, 1) <> IO.Path.DirectorySeparatorChar Then theDatafile = theDatafile & IO.Path.DirectorySeparatorChar
			End If
			
			ReadFinTubeHeaders = 0
			If gNumFinTubes <> 0 And theDatafile = gDataPathName Then
				Return gNumFinTubes
			End If
			gDataPathName = theDatafile
			
			If Dir(theDatafile & FINTUBE_FILENAME) <> "" Then
				FileOpen(datafile, theDatafile & FINTUBE_FILENAME, OpenMode.Binary, OpenAccess.Read)
				FileGet(datafile, theVersionRecord)
				With theVersionRecord
					' Unlike the other readers, this test looks only at the first seven
					' characters. A Key that starts with VERSION but has other trailing text keeps
					' the file versioned and only shows a message asking for the data files to be
					' regenerated.
					If Left(UCase(.Key), 7) <> "VERSION" Then
						.Key = ""
						.Version = "None"
						.Date_Stamp = ""
						.Date_Generated = ""
						.Owner = ""
						.Format_Version = "0"
						Seek(datafile, 1)
					ElseIf Trim(UCase(.Key)) <> "VERSION" Then 
						MsgBox("Error in Version Record in " & Trim(theDatafile & FINTUBE_FILENAME) & ".  You must regenerate the Data files.")
					End If
				End With
				SetVersionRecord(theVersionRecord)
				numRecs = 0
				Do While Not EOF(datafile)
					FileGet(datafile, tmpFinTubeRec)
					gFinsTubesHeaders(numRecs) = tmpFinTubeRec
					numRecs = numRecs + 1
					If numRecs > 500 Then
						MsgBox("You have too many Fin/Tube Records defined! MAX_FINS_TUBES=" & Str(500))
						Exit Do
					End If
				Loop 
				FileClose(datafile)
				ReadFinTubeHeaders = numRecs
			End If '* Read in the data file
			
		Catch ex As Exception
			ReadFinTubeHeaders = 0
			If datafile <> 0 Then FileClose(datafile)
		End Try 
	End Function
	
    ''' <summary>
    ''' Reads LIMITS_FILENAME into gLimitRecords, converting each fileLimit_Record into the array
    ''' form, then calls SetLimits to publish the values. There is no skip test, so every call
    ''' rereads the file and reapplies the limits. A record named EOR ends the list early, and
    ''' bNoLimits is passed on to widen Min/Max limits. Returns the count, or 0 on error.
    ''' </summary>
    Function ReadLimits(Optional ByVal bNoLimits As Boolean = False, Optional ByRef thePath As String = "") As Integer
        Dim tmpLimit_Record As fileLimit_Record
        Dim numLimits As Integer
        Dim datafile As Integer
        Dim theVersionRecord As Version_record
        Dim theDatafile As String

        theVersionRecord = Nothing

        Try
            ReadLimits = 0
            tmpLimit_Record.Variable = ""
            Dim tmpLimitLength As Integer = Len(tmpLimit_Record)

            datafile = FreeFile
            If thePath = "" Then
                theDatafile = GetThePath & IO.Path.DirectorySeparatorChar
            Else
                theDatafile = Trim(thePath)
                If Right(theDatafile, 1) <> IO.Path.DirectorySeparatorChar Then theDatafile = theDatafile & IO.Path.DirectorySeparatorChar
            End If
            ' Updated on every call, which also changes the folder the other two readers compare
            ' against.
            gDataPathName = theDatafile
            If Dir(theDatafile & LIMITS_FILENAME) <> "" Then '* Read in the data file
                FileOpen(datafile, theDatafile & LIMITS_FILENAME, OpenMode.Binary, OpenAccess.Read)
                FileGet(datafile, theVersionRecord)
                With theVersionRecord '** Versionize data file. If file not versioned, then reposition back to front of file
                    If Trim(UCase(.Key)) <> "VERSION" Then
                        .Key = ""
                        .Version = "None"
                        .Date_Stamp = ""
                        .Date_Generated = ""
                        .Owner = ""
                        .Format_Version = "0"
                        Seek(datafile, 1)
                    End If
                End With
                SetVersionRecord(theVersionRecord)

                '* First parse the filelimit record
                numLimits = 0
                Do While Not EOF(datafile)
                    FileGet(datafile, tmpLimit_Record)
                    ' The slot's value array is allocated before the EOR test, so the slot at the
                    ' final count also receives a fresh ten-element array.
                    ReDim gLimitRecords(numLimits).LimitValue(9)
                    ' EOR is matched case-insensitively after trimming and is not counted.
                    If UCase(Trim(tmpLimit_Record.Variable)) = "EOR" Then Exit Do
                    With gLimitRecords(numLimits)
                        .Variable = tmpLimit_Record.Variable
                        .LimitType = tmpLimit_Record.LimitType
                        ' Only indices 0 to 8 come from the file; index 9 keeps the zero from the
                        ' ReDim.
                        .LimitValue(0) = tmpLimit_Record.LimitValue0
                        .LimitValue(1) = tmpLimit_Record.LimitValue1
                        .LimitValue(2) = tmpLimit_Record.LimitValue2
                        .LimitValue(3) = tmpLimit_Record.LimitValue3
                        .LimitValue(4) = tmpLimit_Record.LimitValue4
                        .LimitValue(5) = tmpLimit_Record.LimitValue5
                        .LimitValue(6) = tmpLimit_Record.LimitValue6
                        .LimitValue(7) = tmpLimit_Record.LimitValue7
                        .LimitValue(8) = tmpLimit_Record.LimitValue8
                    End With
                    numLimits = numLimits + 1
                    If numLimits > 500 Then
                        MsgBox("You have too many Limit Records defined! MAX_LIMIT_RECORDS=" & Str(500))
                        Exit Do
                    End If
                Loop
                ReadLimits = numLimits
                ' SetLimits catches its own exceptions, so FileClose below still runs after it.
                SetLimits(numLimits, bNoLimits)
                FileClose(datafile)
            End If '* Read in the data file
        Catch ex As Exception
            ReadLimits = 0
            If datafile <> 0 Then FileClose(datafile)
        End Try
    End Function

	'**********************************************************************************
    Private Sub SetLimits(ByVal numLimits As Integer, Optional ByVal bNoLimits As Boolean = False)
        '**********************************************************************************
        Dim i As Integer
        ' Sets defaults for the CONST_ arrays and the certified-fluid lists, then copies each
        ' limit record's value array into the global named by its Variable text. Finally it widens
        ' every Min/Max pair whose values are equal through FixLimits. Any exception ends the
        ' routine quietly, keeping whatever was assigned before it.
        Dim theValue As Double
        Dim j As Integer
        '
        Try
            '
            '**********************************************************************************
            For j = 0 To 9
                ' Defaults apply to all ten slots; a record with the matching name replaces the
                ' whole array. CONST_SteamJetHoleID is not reset here.
                CONST_MaxFPD(j) = 30
                CONST_BaseInternalFF(j) = 0
                CONST_DRYOneRowQMult(j) = 1
                CONST_DRYAllRowQMult(j) = 1
                CONST_SteamHTCPitched(j) = 2000
                CONST_SteamHTCUnpitched(j) = 2000
                ' A new list per slot drops fluids added by an earlier load.
                LMT_CertifiedFluids_AHRI_410(j) = New ArrayList
            Next
            For i = 0 To numLimits - 1
                With gLimitRecords(i)
                    ' Any name containing MIN, in any case, gets -9999 in all ten slots, and any
                    ' containing MAX gets 99999, with the MAX test winning when both appear.
                    ' CONST_MaxFPD therefore becomes 99999. Names with neither keep their file
                    ' values. The change is written into gLimitRecords itself.
                    If bNoLimits Then
                        theValue = 0
                        If InStr(UCase(.Variable).ToUpper, "MIN") Then theValue = -9999
                        If InStr(UCase(.Variable).ToUpper, "MAX") Then theValue = 99999
                        For j = 0 To 9
                            If theValue <> 0 Then .LimitValue(j) = theValue
                        Next
                    End If
                    ' Names are matched after Trim only, so case and inner spelling must match the
                    ' Case labels exactly.
                    Select Case Trim(.Variable)
                        Case "LMT_MinFV"
                            ' Arrays are reference types, so each global and
                            ' gLimitRecords(i).LimitValue become the same array; later writes by
                            ' FixLimits show through both.
                            LMT_MinFV = .LimitValue
                        Case "LMT_MaxFV"
                            LMT_MaxFV = .LimitValue

                        Case "LMT_MinFV_ARI"
                            LMT_MinFV_ARI = .LimitValue
                        Case "LMT_MaxFV_ARI"
                            LMT_MaxFV_ARI = .LimitValue

                        Case "LMT_MinFluidVel"
                            LMT_MinFluidVel = .LimitValue
                        Case "LMT_MaxFluidVel"
                            LMT_MaxFluidVel = .LimitValue

                        Case "LMT_MinFluidVelGlycol"
                            LMT_MinFluidVelGlycol = .LimitValue
                        Case "LMT_MaxFluidVelGlycol"
                            LMT_MaxFluidVelGlycol = .LimitValue

                        Case "LMT_MinFluidVel_ARI"
                            LMT_MinFluidVel_ARI = .LimitValue
                        Case "LMT_MaxFluidVel_ARI"
                            LMT_MaxFluidVel_ARI = .LimitValue

                        Case "LMT_MinFluidVelGlycol_ARI"
                            LMT_MinFluidVelGlycol_ARI = .LimitValue
                        Case "LMT_MaxFluidVelGlycol_ARI"
                            LMT_MaxFluidVelGlycol_ARI = .LimitValue

                        Case "LMT_MinEDB"
                            LMT_MinEDB = .LimitValue
                        Case "LMT_MaxEDB"
                            LMT_MaxEDB = .LimitValue

                        Case "LMT_MinEDBGlycol"
                            LMT_MinEDBGlycol = .LimitValue
                        Case "LMT_MaxEDBGlycol"
                            LMT_MaxEDBGlycol = .LimitValue

                        Case "LMT_MinEDB_ARI"
                            LMT_MinEDB_ARI = .LimitValue
                        Case "LMT_MaxEDB_ARI"
                            LMT_MaxEDB_ARI = .LimitValue

                        Case "LMT_MinEDBGlycol_ARI"
                            LMT_MinEDBGlycol_ARI = .LimitValue
                        Case "LMT_MaxEDBGlycol_ARI"
                            LMT_MaxEDBGlycol_ARI = .LimitValue

                        Case "LMT_MinEWB"
                            LMT_MinEWB = .LimitValue
                        Case "LMT_MaxEWB"
                            LMT_MaxEWB = .LimitValue

                        Case "LMT_MinEWBGlycol"
                            LMT_MinEWBGlycol = .LimitValue
                        Case "LMT_MaxEWBGlycol"
                            LMT_MaxEWBGlycol = .LimitValue

                        Case "LMT_MinEWB_ARI"
                            LMT_MinEWB_ARI = .LimitValue
                        Case "LMT_MaxEWB_ARI"
                            LMT_MaxEWB_ARI = .LimitValue

                        Case "LMT_MinEWBGlycol_ARI"
                            LMT_MinEWBGlycol_ARI = .LimitValue
                        Case "LMT_MaxEWBGlycol_ARI"
                            LMT_MaxEWBGlycol_ARI = .LimitValue

                        Case "LMT_MinEFT"
                            LMT_MinEFT = .LimitValue
                        Case "LMT_MaxEFT"
                            LMT_MaxEFT = .LimitValue

                        Case "LMT_MinEFTGlycol"
                            LMT_MinEFTGlycol = .LimitValue
                        Case "LMT_MaxEFTGlycol"
                            LMT_MaxEFTGlycol = .LimitValue

                        Case "LMT_MinEFT_ARI"
                            LMT_MinEFT_ARI = .LimitValue
                        Case "LMT_MaxEFT_ARI"
                            LMT_MaxEFT_ARI = .LimitValue

                        Case "LMT_MinEFTGlycol_ARI"
                            LMT_MinEFTGlycol_ARI = .LimitValue
                        Case "LMT_MaxEFTGlycol_ARI"
                            LMT_MaxEFTGlycol_ARI = .LimitValue

                        Case "LMT_MinSST"
                            LMT_MinSST = .LimitValue
                        Case "LMT_MaxSST"
                            LMT_MaxSST = .LimitValue

                        Case "LMT_MinSST_ARI"
                            LMT_MinSST_ARI = .LimitValue
                        Case "LMT_MaxSST_ARI"
                            LMT_MaxSST_ARI = .LimitValue

                        Case "LMT_MinFH"
                            LMT_MinFH = .LimitValue
                        Case "LMT_MaxFH"
                            LMT_MaxFH = .LimitValue

                        Case "LMT_MinFH_ARI"
                            LMT_MinFH_ARI = .LimitValue
                        Case "LMT_MaxFH_ARI"
                            LMT_MaxFH_ARI = .LimitValue

                        Case "LMT_MinFL"
                            LMT_MinFL = .LimitValue
                        Case "LMT_MaxFL"
                            LMT_MaxFL = .LimitValue

                        Case "LMT_MinFL_ARI"
                            LMT_MinFL_ARI = .LimitValue
                        Case "LMT_MaxFL_ARI"
                            LMT_MaxFL_ARI = .LimitValue

                        Case "LMT_MinFPI"
                            LMT_MinFPI = .LimitValue
                        Case "LMT_MaxFPI"
                            LMT_MaxFPI = .LimitValue

                        Case "LMT_MinFPI_ARI"
                            LMT_MinFPI_ARI = .LimitValue
                        Case "LMT_MaxFPI_ARI"
                            LMT_MaxFPI_ARI = .LimitValue

                        Case "LMT_MinRows"
                            LMT_MinRows = .LimitValue
                        Case "LMT_MaxRows"
                            LMT_MaxRows = .LimitValue

                        Case "LMT_MinRows_ARI"
                            LMT_MinRows_ARI = .LimitValue
                        Case "LMT_MaxRows_ARI"
                            LMT_MaxRows_ARI = .LimitValue

                        Case "LMT_MaxDroppedTubes"
                            LMT_MaxDroppedTubes = .LimitValue
                        Case "LMT_MaxDroppedTubes_Warn"
                            LMT_MaxDroppedTubes_Warn = .LimitValue

                        Case "LMT_MaxDroppedTubes_ARI"
                            LMT_MaxDroppedTubes_ARI = .LimitValue

                        Case "CONST_MaxFPD"
                            CONST_MaxFPD = .LimitValue
                        Case "CONST_BaseInternalFF"
                            CONST_BaseInternalFF = .LimitValue
                        Case "CONST_DRYOneRowQMult"
                            CONST_DRYOneRowQMult = .LimitValue
                        Case "CONST_DRYAllRowQMult"
                            CONST_DRYAllRowQMult = .LimitValue
                        Case "CONST_SteamJetHoleID"
                            CONST_SteamJetHoleID = .LimitValue
                        Case "CONST_SteamHTCPitched"
                            CONST_SteamHTCPitched = .LimitValue
                        Case "CONST_SteamHTCUnpitched"
                            CONST_SteamHTCUnpitched = .LimitValue

                        Case "LMT_MinFV_AHRI_410"
                            LMT_MinFV_AHRI_410 = .LimitValue
                        Case "LMT_MaxFV_AHRI_410"
                            LMT_MaxFV_AHRI_410 = .LimitValue

                        Case "LMT_MinFluidVel_AHRI_410"
                            LMT_MinFluidVel_AHRI_410 = .LimitValue
                        Case "LMT_MaxFluidVel_AHRI_410"
                            LMT_MaxFluidVel_AHRI_410 = .LimitValue

                        Case "LMT_MinFluidVelGlycol_AHRI_410"
                            LMT_MinFluidVelGlycol_AHRI_410 = .LimitValue
                        Case "LMT_MaxFluidVelGlycol_AHRI_410"
                            LMT_MaxFluidVelGlycol_AHRI_410 = .LimitValue

                        Case "LMT_MinEDB_AHRI_410"
                            LMT_MinEDB_AHRI_410 = .LimitValue
                        Case "LMT_MaxEDB_AHRI_410"
                            LMT_MaxEDB_AHRI_410 = .LimitValue

                        Case "LMT_MinEDBGlycol_AHRI_410"
                            LMT_MinEDBGlycol_AHRI_410 = .LimitValue
                        Case "LMT_MaxEDBGlycol_AHRI_410"
                            LMT_MaxEDBGlycol_AHRI_410 = .LimitValue

                        Case "LMT_MinEWB_AHRI_410"
                            LMT_MinEWB_AHRI_410 = .LimitValue
                        Case "LMT_MaxEWB_AHRI_410"
                            LMT_MaxEWB_AHRI_410 = .LimitValue

                        Case "LMT_MinEWBGlycol_AHRI_410"
                            LMT_MinEWBGlycol_AHRI_410 = .LimitValue
                        Case "LMT_MaxEWBGlycol_AHRI_410"
                            LMT_MaxEWBGlycol_AHRI_410 = .LimitValue


                        Case "LMT_MinEFT_AHRI_410"
                            LMT_MinEFT_AHRI_410 = .LimitValue
                        Case "LMT_MaxEFT_AHRI_410"
                            LMT_MaxEFT_AHRI_410 = .LimitValue


                        Case "LMT_MinEFTGlycol_AHRI_410"
                            LMT_MinEFTGlycol_AHRI_410 = .LimitValue
                        Case "LMT_MaxEFTGlycol_AHRI_410"
                            LMT_MaxEFTGlycol_AHRI_410 = .LimitValue

                        Case "LMT_MinFH_AHRI_410"
                            LMT_MinFH_AHRI_410 = .LimitValue
                        Case "LMT_MaxFH_AHRI_410"
                            LMT_MaxFH_AHRI_410 = .LimitValue

                        Case "LMT_MinFL_AHRI_410"
                            LMT_MinFL_AHRI_410 = .LimitValue
                        Case "LMT_MaxFL_AHRI_410"
                            LMT_MaxFL_AHRI_410 = .LimitValue

                        Case "LMT_MinFPI_AHRI_410"
                            LMT_MinFPI_AHRI_410 = .LimitValue
                        Case "LMT_MaxFPI_AHRI_410"
                            LMT_MaxFPI_AHRI_410 = .LimitValue

                        Case "LMT_MinRows_AHRI_410"
                            LMT_MinRows_AHRI_410 = .LimitValue
                        Case "LMT_MaxRows_AHRI_410"
                            LMT_MaxRows_AHRI_410 = .LimitValue

                        Case "LMT_MinSST_Coil_AHRI_410"
                            LMT_MinSST_Coil_AHRI_410 = .LimitValue
                        Case "LMT_MaxSST_Coil_AHRI_410"
                            LMT_MaxSST_Coil_AHRI_410 = .LimitValue

                        Case "LMT_MinSH_AHRI_410"
                            LMT_MinSH_AHRI_410 = .LimitValue
                        Case "LMT_MaxSH_AHRI_410"
                            LMT_MaxSH_AHRI_410 = .LimitValue

                        Case "LMT_MinSTM_P_AHRI_410"
                            LMT_MinSTM_P_AHRI_410 = .LimitValue
                        Case "LMT_MaxSTM_P_AHRI_410"
                            LMT_MaxSTM_P_AHRI_410 = .LimitValue

                        Case "LMT_MinSTM_SH_AHRI_410"
                            LMT_MinSTM_SH_AHRI_410 = .LimitValue
                        Case "LMT_MaxSTM_SH_AHRI_410"
                            LMT_MaxSTM_SH_AHRI_410 = .LimitValue

                        Case "LMT_MinFinSurfaceTemp_AHRI_410"
                            LMT_MinFinSurfaceTemp_AHRI_410 = .LimitValue

                        Case "LMT_MinFinSurfaceTempGlycol_AHRI_410"
                            LMT_MinFinSurfaceTempGlycol_AHRI_410 = .LimitValue

                        Case "LMT_Min_TubeWallTemp_AHRI_410"
                            LMT_Min_TubeWallTemp_AHRI_410 = .LimitValue
                        Case "LMT_Min_TubeWallTempGlycol_AHRI_410"
                            LMT_Min_TubeWallTempGlycol_AHRI_410 = .LimitValue
                        ' Each nonzero slot value is cut to an integer and added as text to that
                        ' slot's list, e.g. 3.7 becomes "3"; a zero value adds nothing.
                        Case "LMT_CertifiedFluids_AHRI_410"
                            For j = 0 To 9
                                If .LimitValue(j) Then
                                    AddToList(Trim(Str(Int(.LimitValue(j)))), LMT_CertifiedFluids_AHRI_410(j), False)
                                End If
                            Next
                        Case Else
                            ' An unknown name only shows a message; the remaining records are
                            ' still processed.
                            MsgBox("No Limit set up for variable [" & Trim(.Variable) & "].  Fix this!")
                    End Select
                End With
            Next
            '**********************************************************************************
            'Safety Code - Could be that Config/Limits files wacky..  Pickup diffs between Min and Max.
            FixLimits(LMT_MinFV, LMT_MaxFV)

            ' Runs after all records are read, so a pair whose Min and Max are equal in a slot,
            ' zeros included, is opened to -9999 and 99999. The CONST_ arrays and one-sided limits
            ' are not passed here.
            FixLimits(LMT_MinFV_ARI, LMT_MaxFV_ARI)

            FixLimits(LMT_MinFluidVel, LMT_MaxFluidVel)

            FixLimits(LMT_MinFluidVelGlycol, LMT_MaxFluidVelGlycol)

            FixLimits(LMT_MinFluidVel_ARI, LMT_MaxFluidVel_ARI)

            FixLimits(LMT_MinFluidVelGlycol_ARI, LMT_MaxFluidVelGlycol_ARI)

            FixLimits(LMT_MinEDB, LMT_MaxEDB)

            FixLimits(LMT_MinEDBGlycol, LMT_MaxEDBGlycol)

            FixLimits(LMT_MinEDB_ARI, LMT_MaxEDB_ARI)

            FixLimits(LMT_MinEDBGlycol_ARI, LMT_MaxEDBGlycol_ARI)

            FixLimits(LMT_MinEWB, LMT_MaxEWB)

            FixLimits(LMT_MinEWBGlycol, LMT_MaxEWBGlycol)

            FixLimits(LMT_MinEWB_ARI, LMT_MaxEWB_ARI)

            FixLimits(LMT_MinEWBGlycol_ARI, LMT_MaxEWBGlycol_ARI)

            FixLimits(LMT_MinEFT, LMT_MaxEFT)

            FixLimits(LMT_MinEFTGlycol, LMT_MaxEFTGlycol)

            FixLimits(LMT_MinEFT_ARI, LMT_MaxEFT_ARI)

            FixLimits(LMT_MinEFTGlycol_ARI, LMT_MaxEFTGlycol_ARI)

            FixLimits(LMT_MinSST, LMT_MaxSST)

            FixLimits(LMT_MinSST_ARI, LMT_MaxSST_ARI)

            FixLimits(LMT_MinFH, LMT_MaxFH)

            FixLimits(LMT_MinFH_ARI, LMT_MaxFH_ARI)

            FixLimits(LMT_MinFL, LMT_MaxFL)

            FixLimits(LMT_MinFL_ARI, LMT_MaxFL_ARI)

            FixLimits(LMT_MinFPI, LMT_MaxFPI)

            FixLimits(LMT_MinFPI_ARI, LMT_MaxFPI_ARI)

            FixLimits(LMT_MinRows, LMT_MaxRows)

            FixLimits(LMT_MinRows_ARI, LMT_MaxRows_ARI)

            FixLimits(LMT_MinFV_AHRI_410, LMT_MaxFV_AHRI_410)

            FixLimits(LMT_MinFluidVel_AHRI_410, LMT_MaxFluidVel_AHRI_410)

            FixLimits(LMT_MinFluidVelGlycol_AHRI_410, LMT_MaxFluidVelGlycol_AHRI_410)

            FixLimits(LMT_MinEDB_AHRI_410, LMT_MaxEDB_AHRI_410)

            FixLimits(LMT_MinEDBGlycol_AHRI_410, LMT_MaxEDBGlycol_AHRI_410)

            FixLimits(LMT_MinEWB_AHRI_410, LMT_MaxEWB_AHRI_410)

            FixLimits(LMT_MinEWBGlycol_AHRI_410, LMT_MaxEWBGlycol_AHRI_410)

            FixLimits(LMT_MinEFT_AHRI_410, LMT_MaxEFT_AHRI_410)

            FixLimits(LMT_MinEFTGlycol_AHRI_410, LMT_MaxEFTGlycol_AHRI_410)

            FixLimits(LMT_MinFH_AHRI_410, LMT_MaxFH_AHRI_410)


            FixLimits(LMT_MinFL_AHRI_410, LMT_MaxFL_AHRI_410)

            FixLimits(LMT_MinFPI_AHRI_410, LMT_MaxFPI_AHRI_410)

            FixLimits(LMT_MinRows_AHRI_410, LMT_MaxRows_AHRI_410)

            FixLimits(LMT_MinSST_Coil_AHRI_410, LMT_MaxSST_Coil_AHRI_410)

            FixLimits(LMT_MinSH_AHRI_410, LMT_MaxSH_AHRI_410)

            FixLimits(LMT_MinSTM_P_AHRI_410, LMT_MaxSTM_P_AHRI_410)

            FixLimits(LMT_MinSTM_SH_AHRI_410, LMT_MaxSTM_SH_AHRI_410)

            '**********************************************************************************

        Catch ex As Exception

        End Try
    
    End Sub

    ''' <summary>
    ''' Slot by slot over 0 to 9: where Min equals Max, e.g. both 0, the pair becomes -9999 and
    ''' 99999, that is no effective limit. Unequal pairs, reversed ones included, are left as they
    ''' are. Both arrays need at least ten elements.
    ''' </summary>
    Private Sub FixLimits(ByRef theMin As Double(), ByRef theMax As Double())
        Dim i As Integer
        For i = 0 To 9
            If theMin(i) = theMax(i) Then theMin(i) = -9999 : theMax(i) = 99999
        Next
    End Sub
    '
    Function XL_minFPI(ByVal mnFPI As Double) As Double
        ' Raises mnFPI to the lowest positive ht_fpi of Record1 and Record2; 99 is the marker for
        ' neither having one, in which case mnFPI is returned unchanged. E.g. mnFPI 6 with Record1
        ' 8 and Record2 12 gives 8.
        Dim tmpFPI As Double : tmpFPI = 99
        If HtAPDRecord1.ht_fpi > 0 Then tmpFPI = Math.Min(tmpFPI, HtAPDRecord1.ht_fpi)
        If HtAPDRecord2.ht_fpi > 0 Then tmpFPI = Math.Min(tmpFPI, HtAPDRecord2.ht_fpi)
        If tmpFPI <> 99 Then
            XL_minFPI = Math.Max(mnFPI, tmpFPI)
        Else
            XL_minFPI = mnFPI
        End If
    End Function
    ''' <summary>
    ''' Lowers mxFPI to the highest positive ht_fpi of Record1 and Record2; e.g. mxFPI 14 with 8 and
    ''' 12 gives 12, and with neither set mxFPI is returned unchanged.
    ''' </summary>
    Function XL_maxFPI(ByVal mxFPI As Double) As Double
        Dim tmpFPI As Double : tmpFPI = 0
        '
        If HtAPDRecord2.ht_fpi > 0 Then tmpFPI = Math.Max(tmpFPI, HtAPDRecord2.ht_fpi)
        If HtAPDRecord1.ht_fpi > 0 Then tmpFPI = Math.Max(tmpFPI, HtAPDRecord1.ht_fpi)
        If tmpFPI > 0 Then
            XL_maxFPI = Math.Min(mxFPI, tmpFPI)
        Else
            XL_maxFPI = mxFPI
        End If
    End Function

    ''' <summary>
    ''' Air pressure drop for the coil. apd1 uses GetAPD's default bUseDry True and so comes from
    ''' the dry coefficients. A positive DegWt blends toward apd2 from the wet coefficients.
    ''' </summary>
    Function CalcAPD(ByRef TubeOD As Integer, ByRef finSur As String, ByRef fpi As Integer, ByRef Rows As Integer, ByRef theFaceVelocity As Double, Optional ByVal DegWt As Double = 0) As Double
        Dim apd1 As Double
        Dim apd2 As Double
        Dim apd12 As Double
        '**********************************************************************************
        'DegWt - Wet APD's can be degraded by a ratio:  DegWt -0 (no weighting) - 1 (100% Dry)

        apd1 = GetAPD(TubeOD, finSur, fpi, Rows, theFaceVelocity)
        If DegWt > 0 Then '**** Include Dry coil if part dry, part wet
            apd2 = GetAPD(TubeOD, finSur, fpi, Rows, theFaceVelocity, False)
            ' (1 - (1 - DegWt) ^ 1) equals DegWt, so the result is apd1 + DegWt*(apd2 - apd1);
            ' e.g. apd1 0.40, apd2 0.60 and DegWt 0.25 give 0.45.
            apd12 = apd1 + (1 - (1 - DegWt) ^ 1) * (apd2 - apd1)
        Else
            apd12 = apd1
        End If
        CalcAPD = apd12
    End Function
    ''' <summary>
    ''' Uses SetFinSurface to pick records, then evaluates CalcResistance with the apd coefficients
    ''' at each record's apd_fpi, interpolates linearly in fpi and multiplies the per-row result by
    ''' Rows. The FPI base is always 6. Returns 0 when no surface matches.
    ''' </summary>
    Private Function GetAPD(ByRef TubeOD As Integer, ByRef finSur As String, ByRef fpi As Integer, ByRef Rows As Integer, ByRef theFaceVelocity As Double, Optional ByVal bUseDry As Boolean = True) As Double
        Dim coef1, coef2, coef3, coef4, fact As Double '* Dry coeffcients. Change to wet if necessary
        Dim seq1 As Integer
        Dim seq2 As Integer
        Dim theHigh As HeatTr_APD_Record
        Dim theLow As HeatTr_APD_Record
        Dim apdr1 As Double
        Dim apdr2 As Double
        '**********************************************************************************
        '**********************************************************************************

        If SetFinSurface(TubeOD, finSur, Rows, theFaceVelocity) Then
            ' Record0 becomes the low point only when it exists and the requested fpi is below
            ' Record1's apd_fpi; otherwise Record1 is low and Record2 high, the latter all zeros
            ' when none was found.
            If HtAPDRecord0.tube_dia <> 0 And fpi < HtAPDRecord1.apd_fpi Then  '** FPI from calculated vs. actual
                theLow = HtAPDRecord0
                theHigh = HtAPDRecord1
            Else
                theLow = HtAPDRecord1
                theHigh = HtAPDRecord2
            End If
            If bUseDry Then
                coef1 = theLow.apd_dry_coef1
                coef2 = theLow.apd_dry_coef2
                coef3 = theLow.apd_dry_coef3
                coef4 = theLow.apd_dry_coef4
                fact = theLow.apd_dry_factor
            Else
                coef1 = theLow.apd_wet_coef1
                coef2 = theLow.apd_wet_coef2
                coef3 = theLow.apd_wet_coef3
                coef4 = theLow.apd_wet_coef4
                fact = theLow.apd_wet_factor
            End If
            seq1 = theLow.apd_fpi
            ' A zero apd_fpi means the coefficients hold for any FPI, so they are evaluated at the
            ' requested fpi with no interpolation.
            If seq1 = 0 Then
                apdr1 = CalcResistance(theFaceVelocity, fpi, coef1, coef2, coef3, coef4, 6) * fact
            Else
                ' A negative apd_fpi, as Record0 carries, is evaluated at 0, where CalcResistance
                ' drops the fpi terms and gives c1*(V/100)^c3; interpolation then runs from 0.
                If seq1 < 0 Then seq1 = 0
                apdr1 = CalcResistance(theFaceVelocity, seq1, coef1, coef2, coef3, coef4, 6) * fact
                If bUseDry Then
                    coef1 = theHigh.apd_dry_coef1
                    coef2 = theHigh.apd_dry_coef2
                    coef3 = theHigh.apd_dry_coef3
                    coef4 = theHigh.apd_dry_coef4
                    fact = theHigh.apd_dry_factor
                Else
                    coef1 = theHigh.apd_wet_coef1
                    coef2 = theHigh.apd_wet_coef2
                    coef3 = theHigh.apd_wet_coef3
                    coef4 = theHigh.apd_wet_coef4
                    fact = theHigh.apd_wet_factor
                End If
                seq2 = theHigh.apd_fpi
                ' If the high record's apd_fpi is zero, including an absent Record2, its
                ' coefficients are evaluated at the requested fpi and replace the low value.
                ' Otherwise the two are interpolated, extrapolating outside the range: e.g. 0.10
                ' at 8 FPI and 0.16 at 12 FPI give 0.13 at 10 FPI.
                apdr2 = CalcResistance(theFaceVelocity, seq2, coef1, coef2, coef3, coef4, 6) * fact
                If seq2 = 0 Then
                    apdr1 = CalcResistance(theFaceVelocity, fpi, coef1, coef2, coef3, coef4, 6) * fact
                Else
                    '**      Take into account linear interpolation if necessary....
                    apdr1 = apdr1 + ((fpi - seq1) / (seq2 - seq1)) * (apdr2 - apdr1)
                End If
            End If
            ' Per-row value times rows; e.g. 0.13 with Rows 4 gives 0.52.
            GetAPD = apdr1 * Rows
        Else
            GetAPD = 0
        End If
    End Function
    ''' <summary>
    ''' Air-side heat transfer by the same record-and-interpolate scheme as GetAPD, but with the ht
    ''' coefficients and each record's own ht_base_fpi, and without a Record0 branch. MfgCalcHT is
    ''' consulted first. Any nonzero result below 1 is returned as its reciprocal.
    ''' </summary>
    Function CalcHT(ByRef TubeOD As Integer, ByRef finSur As String, ByRef fpi As Integer, ByRef Rows As Integer, ByRef theFaceVelocity As Double, Optional ByVal bUseDry As Boolean = True) As Double
        '**********************************************************************************
        Dim hTr1, hTr2 As Double
        Dim coef1, coef2, coef3, coef4, fact As Double '* Dry coeffcients. Change to wet if necessary
        Dim seq1, seq2 As Integer
        Dim theHigh, theLow As HeatTr_APD_Record
        Dim theFPIbase As Double
        Dim tmpFPI As Integer
        Dim tmpFinSur As String
        Dim tmpRows As Integer
        '**********************************************************************************
        CalcHT = 0
        ' Zero face velocity returns 0 before the override or any search.
        If theFaceVelocity = 0 Then Exit Function '** No HT with no face velocity

        '*********************  Check for manual override on APDs in engineering file *****************
        CalcHT = MfgCalcHT(TubeOD, finSur, fpi, Rows, theFaceVelocity, bUseDry)
        ' A nonzero override ends the function here and also bypasses the reciprocal step at the
        ' end.
        If CalcHT <> 0 Then
            Exit Function
        End If
        '***********************************************************************************************
        tmpFPI = fpi
        tmpFinSur = finSur
        tmpRows = Rows
        ' Defaults apply only to the search and evaluation; the search is keyed on the defaulted
        ' rows, so Rows 0 and Rows 3 share the SetFinSurface cache.
        If tmpFPI = 0 Then tmpFPI = 8 '** Defaults if FPI or rows not given
        If tmpRows = 0 Then tmpRows = 3

        If SetFinSurface(TubeOD, tmpFinSur, tmpRows, theFaceVelocity) Then
            theLow = HtAPDRecord1
            theHigh = HtAPDRecord2
            theFPIbase = theLow.ht_base_fpi
            ' A zero base falls back to 6, the same value GetAPD always uses.
            If theFPIbase = 0 Then theFPIbase = 6
            If bUseDry Then
                coef1 = theLow.ht_dry_coef1
                coef2 = theLow.ht_dry_coef2
                coef3 = theLow.ht_dry_coef3
                coef4 = theLow.ht_dry_coef4
                fact = theLow.ht_dry_factor
            Else
                coef1 = theLow.ht_wet_coef1
                coef2 = theLow.ht_wet_coef2
                coef3 = theLow.ht_wet_coef3
                coef4 = theLow.ht_wet_coef4
                fact = theLow.ht_wet_factor
            End If
            seq1 = theLow.ht_fpi
            If seq1 = 0 Then
                ' A zero ht_fpi means the low record covers all FPIs, so it is evaluated at the
                ' requested FPI with no interpolation.
                hTr1 = CalcResistance(theFaceVelocity, tmpFPI, coef1, coef2, coef3, coef4, theFPIbase) * fact
            Else
                If seq1 < 0 Then seq1 = 0
                hTr1 = CalcResistance(theFaceVelocity, seq1, coef1, coef2, coef3, coef4, theFPIbase) * fact
                If bUseDry Then
                    coef1 = theHigh.ht_dry_coef1
                    coef2 = theHigh.ht_dry_coef2
                    coef3 = theHigh.ht_dry_coef3
                    coef4 = theHigh.ht_dry_coef4
                    fact = theHigh.ht_dry_factor
                Else
                    coef1 = theHigh.ht_wet_coef1
                    coef2 = theHigh.ht_wet_coef2
                    coef3 = theHigh.ht_wet_coef3
                    coef4 = theHigh.ht_wet_coef4
                    fact = theHigh.ht_wet_factor
                End If
                seq2 = theHigh.ht_fpi
                ' The high record uses its own base FPI, which may differ from the low record's.
                theFPIbase = theHigh.ht_base_fpi
                If theFPIbase = 0 Then theFPIbase = 6
                hTr2 = CalcResistance(theFaceVelocity, seq2, coef1, coef2, coef3, coef4, theFPIbase) * fact
                ' Linear interpolation with no zero-seq2 branch as in GetAPD; e.g. 0.5 at 8 FPI
                ' and 0.7 at 12 FPI give 0.6 at 10 FPI.
                hTr1 = hTr1 + ((tmpFPI - seq1) / (seq2 - seq1)) * (hTr2 - hTr1)
            End If
            CalcHT = hTr1
        Else
            CalcHT = 0
        End If
        ' Any nonzero value below 1, negatives included, is replaced by its reciprocal, e.g. 0.25
        ' becomes 4; values of 1 or more pass through.
        If CalcHT < 1 And CalcHT <> 0 Then
            CalcHT = 1 / CalcHT
        End If
    End Function
    ''' <summary>
    ''' Power-law correlation c1*(fpi/fpi_base)^c2*(V/100)^(c3*(fpi/fpi_base)^c4). E.g. c1 2, c2
    ''' 0.5, c3 0.6, c4 0, fpi 12, base 6 and V 400 give 2*1.414*4^0.6, about 6.50. Double
    ''' arithmetic yields NaN or Infinity rather than an exception for bad inputs, so the Catch
    ''' seldom applies.
    ''' </summary>
    Function CalcResistance(ByRef theFaceVelocity As Double, ByRef fpi As Integer, ByRef c1 As Double, ByRef c2 As Double, ByRef c3 As Double, ByRef c4 As Double, Optional ByVal fpi_base As Double = 6) As Double
        '********************************************************************************** calculate the heat transfer or pressure drop
        '**********************************************************************************
        Try
            ' With fpi 0 both fpi factors drop out, leaving c1*(V/100)^c3; GetAPD and CalcHT pass
            ' 0 for negative FPIs.
            If fpi = 0 Then
                CalcResistance = c1 * ((theFaceVelocity / 100) ^ c3)
            Else
                CalcResistance = c1 * ((fpi / fpi_base) ^ c2) * ((theFaceVelocity / 100) ^ (c3 * ((fpi / fpi_base) ^ c4)))
            End If
        Catch ex As Exception
            CalcResistance = 0
        End Try
    End Function

	''' <summary>
	''' Returns the Conductivity of the first fin/tube entry that passes all filters. The entry must
	''' share a CoilTypes bit with lngCoilType and match the trimmed RecordType, TubeOD, Material
	''' and Thickness, with strMatl upper-cased. Returns 0 when nothing matches or when tube OD,
	''' material or thickness is missing.
	''' </summary>
	Function SetConductivity(ByVal lngCoilType As Integer, ByVal strType As String, ByVal lngTubeOD As Long, ByVal strMatl As String, ByVal dblThickness As Double, Optional ByVal strSurface As String = "") As Double
		'PURPOSE: Return the conductivity
		'
		
		Dim i As Integer
		Dim stSurface As String
		
		stSurface = strSurface
		
		SetConductivity = 0
		
		' Surface "C" is handled like no surface, so entries with any Surface can match.
		If stSurface = "C" Then stSurface = ""
		
		If Not (lngTubeOD = 0 Or strMatl = "" Or dblThickness = 0) Then
			For i = 0 To gNumFinTubes - 1
				With gFinsTubesHeaders(i)
					' Any shared bit counts; e.g. CoilTypes 5 matches lngCoilType 4 but not 2.
					If (.CoilTypes And lngCoilType) Then
						' strType is not trimmed or upper-cased and Thickness is compared exactly
						' as Double, so callers must pass values exactly as stored.
						If (Trim(.RecordType) = strType And lngTubeOD = .TubeOD And Trim(UCase(strMatl)) = Trim(.Material) And dblThickness = .Thickness) Then
							If (Trim(stSurface) = "" Or Trim(stSurface) = Trim(.Surface)) Then
								SetConductivity = .Conductivity
								Exit For
							End If
						End If
					End If
				End With
			Next 
		End If
	End Function
	
	''' <summary>
	''' Same filters as SetConductivity, except that strSurface is neither trimmed nor mapped from
	''' "C". Returns True when the first matching entry carries the certified bit, which is the
	''' coil-type bit times 256.
	''' </summary>
	Function CheckARI(ByVal lngCoilType As Long, ByVal strType As String, ByVal lngTubeOD As Long, ByVal strMatl As String, ByVal dblThickness As Double, Optional ByVal strSurface As String = "") As Boolean
		'PURPOSE: Return the ARI Certification Status
		'
		Dim i As Integer
		
		CheckARI = False
		
		If Not (lngTubeOD = 0 Or strMatl = "" Or dblThickness = 0) Then
			For i = 0 To gNumFinTubes - 1
				With gFinsTubesHeaders(i)
					If (.CoilTypes And lngCoilType) Then
						If (Trim(.RecordType) = strType And lngTubeOD = .TubeOD And Trim(UCase(strMatl)) = Trim(.Material) And dblThickness = .Thickness) Then
							' The first entry passing the filters decides, certified or not,
							' because the loop exits here either way.
							If (strSurface = "" Or strSurface = Trim(.Surface)) Then
								' E.g. lngCoilType 2 is certified with CoilTypes 514 (2 + 512) but
								' not with CoilTypes 2.
								If (.CoilTypes And (lngCoilType * 256)) <> 0 Then
									CheckARI = True
								End If
								Exit For
							End If
						End If
					End If
				End With
			Next 
		End If
	End Function
	
	'**********************************************************************************
	Function GetHeaderID(ByVal lngCoilType As Long, ByRef strMatl As String, ByRef strConnSize As String, Optional ByVal dblGPM As Double = 0, Optional ByRef numConnections As Long = 0) As Double
		'**********************************************************************************
		'PURPOSE: Get the Header ID based on specifed Material
		'
        Dim i As Long
        Dim lngCompress As Boolean   '** Compress adjacent connections based on connection size string with *  appended
        ' Searches H-type entries for the coil type and material in file order, returning an
        ' entry's TubeOD as the ID and writing its trimmed Surface back to strConnSize. A leading
        ' + is stripped for the search and restored on return. A trailing + selects compress mode
        ' and is not restored. NONE in any case returns 0, and any error returns whatever was set
        ' so far.
        Dim sngGPM As Double
        Dim tmpGPM As Double
        Dim tmpSize As String
        Dim hasGPM As Boolean           '** Assume no GPM if used for IP but no GPM entered yet
        Dim ipGPM As Boolean            '** Used if specifying ID based on GPM, but want use-2nd-smallest size
        Dim strReturn As String


        Try
            hasGPM = False
            GetHeaderID = 0
            sngGPM = 0
            tmpGPM = 0
            tmpSize = ""

            ' Keeps the caller's value so a requested count (0) can be told apart after
            ' numConnections is raised to at least 1 for the division below.
            Dim tmpnumConnections As Long = numConnections 'Save original int value as passed

            numConnections = Math.Max(1, numConnections) '* Don't allow less than 1 for division

            ipGPM = False
            ' The leading marker is recognised only when the string is longer than one character,
            ' so "+" alone is taken as the trailing marker and leaves an empty size.
            If strConnSize.Length > 1 Then
                If Left(strConnSize, 1) = "+" Then
                    ipGPM = True
                    strConnSize = Mid(strConnSize, 2)
                End If
            End If
            ' Compress mode makes a size match return the entry before the named size instead of
            ' the named one.
            If Right(strConnSize, 1) = "+" Then
                lngCompress = True
                strConnSize = Left(strConnSize, Len(strConnSize) - 1)
            End If

            strReturn = strConnSize '* Use this as the strConnSize may get changed, e.g. Compress.

            ''
            If strConnSize.ToUpper <> "NONE" Then
                For i = 0 To gNumFinTubes - 1
                    With gFinsTubesHeaders(i)
                        If (.CoilTypes And lngCoilType) Then
                            If (Trim(.RecordType) = "H" And Trim(.Material) = Trim(UCase(strMatl))) Then
                                ' Flow mode stops at the first entry whose Thickness is below the
                                ' flow per connection; e.g. 120 over 2 connections is 60, so
                                ' Thickness 50 qualifies and 80 does not.
                                If dblGPM > 0 Then
                                    If Math.Abs(dblGPM) / numConnections > .Thickness Then hasGPM = True
                                ElseIf Trim(UCase(strConnSize)) = Trim(.Surface) Then
                                    If lngCompress = False Then
                                        sngGPM = .TubeOD
                                        tmpSize = .Surface
                                    End If
                                    hasGPM = True
                                End If
                                ' A nonzero sngGPM means the remembered previous entry is
                                ' returned, except in plain size mode, where it was just set to
                                ' the current one. In flow mode the result is the entry before the
                                ' first qualifying one, and the current entry when none came
                                ' before.
                                If hasGPM Then
                                    If sngGPM Then
                                        GetHeaderID = sngGPM
                                        strConnSize = Trim(tmpSize)
                                    Else
                                        GetHeaderID = .TubeOD
                                        strConnSize = Trim(.Surface)
                                    End If
                                    ' The count is only written back when the caller passed 0.
                                    If tmpnumConnections = 0 Then
                                        If dblGPM > 0 Then
                                            ' In flow mode the count, already 1, becomes 2 when
                                            ' the current entry's size equals the returned size
                                            ' and it is not the last entry.
                                            If i < gNumFinTubes - 1 AndAlso gFinsTubesHeaders(i).Surface.Trim = strConnSize Then
                                                numConnections += 1
                                            End If
                                        Else
                                            ' Otherwise the count is the ceiling of |dblGPM| over
                                            ' the current entry's Thickness; e.g. -150 with
                                            ' Thickness 40 gives 4.
                                            numConnections = (Math.Ceiling(Math.Abs(dblGPM) / .Thickness))
                                        End If
                                    End If
                                    Exit For
                                End If
                                ' Remembers this entry as the previous one for the next matching
                                ' pass.
                                sngGPM = .TubeOD
                                tmpSize = .Surface
                            End If '* Right record type
                        End If '* Right coil type
                    End With
                Next
                ' Without a match the last remembered entry is returned, or 0 with an empty size
                ' when no H entry fits the coil type and material.
                If hasGPM = False Then
                    GetHeaderID = sngGPM
                    strConnSize = Trim(tmpSize)
                End If
            Else
                GetHeaderID = 0
            End If
            ' In compress mode, ending on the requested size means no earlier entry was found, so
            ' the ID becomes 0 while strConnSize keeps the size.
            If lngCompress And (strReturn = strConnSize) Then GetHeaderID = 0 '* If compress and failed to find connection, then None
            If ipGPM Then
                strConnSize = "+" & strConnSize
            End If


        Catch ex As Exception

        End Try
        Return GetHeaderID
    End Function
    ''' <summary>
    ''' Returns the lngIndex-th H entry (counted from 1) for the coil type bits and material, with
    ''' its untrimmed Surface in strConnSize; 0 and an empty size when the index is out of range.
    ''' </summary>
    Function GetHeaderID(ByVal lngCoilType As Long, ByRef strMatl As String, ByVal lngIndex As Long, ByRef strConnSize As String) As Double
        Dim i, tmpC As Long
        '
        GetHeaderID = 0 '** Initialize
        strConnSize = ""
        ' Errors land in the handler, which returns 0 and an empty size.
        On Error GoTo ERR_handler
        '** Coil Type is really Coil Number
        tmpC = 0
        For i = 0 To gNumFinTubes - 1
            With gFinsTubesHeaders(i)
                If (.CoilTypes And lngCoilType) Then
                    If (Trim(.RecordType) = "H" And Trim(.Material) = Trim(UCase(strMatl))) Then
                        tmpC = tmpC + 1
                        ' E.g. lngIndex 2 returns the second qualifying entry in file order; 0 or
                        ' negative never matches.
                        If lngIndex = tmpC Then
                            GetHeaderID = .TubeOD
                            strConnSize = .Surface
                            Exit Function
                        End If
                    End If
                End If
            End With
        Next
        Exit Function
        '
ERR_handler:
        GetHeaderID = 0
        strConnSize = ""
    End Function
	
	''' <summary>
	''' Returns 1 for plain tubes. For rifled tubes a base multiplier is chosen by lngFactorType*10
	''' + lngRegion, e.g. factor 1 and region 2 give case 12 and 2.25. Combinations without a case
	''' keep multiplier 1, and so return 1.
	''' </summary>
	Function dblTubeMultiplier(ByVal bRifledTube As Boolean, ByVal lngFactorType As Long, ByVal lngRegion As Long, ByVal dlbITD As Double) As Double
		' *** Factor Type 1 = HTC - Heat Transfer Conductance; 2 = PD - Pressure Drop
		' *** Factor Type 11 = HTC - Region 1; 12 = HTC - Region 2; 13 = HTC - Condensing
		' *** Factor Type 21 = PD - Region 2; 22 = PD - Region 2; 23 = PD - Condensing
		Dim tmpDLBmult_Renamed As Double
		
		Dim tmpDLBfact_Renamed As Double
        
        ' Both start at 1, so a factor type other than 1 or 2 returns 1 even for rifled tubes.
        tmpDLBmult_Renamed = 1
        tmpDLBfact_Renamed = 1
		'*
		If bRifledTube Then
			
			' *** Rifled tube multipliers by factor type and region
			Select Case (lngFactorType * 10 + lngRegion)
				Case 11 ' *** Region 1 Heat Transfer Conductance
					tmpDLBmult_Renamed = 1.5
				Case 12 ' *** Region 2 Heat Transfer Conductance
					tmpDLBmult_Renamed = 2.25
				Case 13 ' *** Region 3 Condensing
					tmpDLBmult_Renamed = 3.5
				Case 14 ' ** Steam Superheat
					tmpDLBmult_Renamed = 1.5
				Case 15
					tmpDLBmult_Renamed = 1.8
				Case 21 ' *** Region 1 Pressure
					tmpDLBmult_Renamed = 3
				Case 22 ' *** Region 2 Pressure
					tmpDLBmult_Renamed = 2.2
				Case 23 ' *** Region 3 Condensing
					tmpDLBmult_Renamed = 2.1
				Case 24
					tmpDLBmult_Renamed = 1.8
				Case 25
					tmpDLBmult_Renamed = 1.75
			End Select
			
			' The part above 1 is scaled by (0.315/dlbITD) to the power 1.414 for type 1 or 2 for
			' type 2; e.g. 2.25 with dlbITD 0.63 gives 1.25*0.375 + 1, about 1.47, and with dlbITD
			' 0.315 the full 2.25.
			Select Case lngFactorType
				Case 1
					tmpDLBfact_Renamed = (tmpDLBmult_Renamed - 1) * ((0.315 / dlbITD) ^ 1.414) + 1
				Case 2
					tmpDLBfact_Renamed = (tmpDLBmult_Renamed - 1) * ((0.315 / dlbITD) ^ 2) + 1
			End Select
		End If
		dblTubeMultiplier = tmpDLBfact_Renamed
	End Function
	
	''' <summary>
	''' While gVersionRecord.Key is empty the record is stored. Later calls compare all six fields
	''' and show one message on any difference, without changing gVersionRecord. Unversioned files
	''' store an empty Key, so the next file is stored rather than compared.
	''' </summary>
	Sub SetVersionRecord(ByRef theVersionRecord As Version_record)
		'***********************************************************
		Dim PASS As Boolean
		'************************************************************
		
		If gVersionRecord.Key = "" Then
			gVersionRecord = theVersionRecord
		Else
			PASS = True
			With gVersionRecord
				If .Key <> theVersionRecord.Key Then PASS = False
				If .Version <> theVersionRecord.Version Then PASS = False
				If .Date_Stamp <> theVersionRecord.Date_Stamp Then PASS = False
				If .Date_Generated <> theVersionRecord.Date_Generated Then PASS = False
				If .Owner <> theVersionRecord.Owner Then PASS = False
				If .Format_Version <> theVersionRecord.Format_Version Then PASS = False
			End With
			' Padded fixed-width values are compared as read, so trailing spaces count as
			' differences.
			If PASS = False Then
				MsgBox("Version data inconsistent in the Data files.  Different versions used.")
			End If
		End If
	End Sub
	''' <summary>
	''' Acts only when the last SetFinSurface found a Record2. mxFPI becomes Record2's positive
	''' ht_fpi, mnFPI becomes Record1's positive ht_fpi, and a present Record0 overrides mnFPI with
	''' its own ht_fpi. Unlike XL_minFPI and XL_maxFPI, these replace the bounds instead of clamping
	''' them.
	''' </summary>
	Sub CheckFPILimits(ByRef mnFPI As Double, ByRef mxFPI As Double)
		'PURPOSE: To support the selection of an Top-Level Fin Surface from within the
		'         Fin Engine module.
		'
		'**********************************************************************************
		'* Check first to see if the HTC is used as a higher/lower FPI.
		'*		If so, but outside the limits provided by user entries, then the
		'*		FPI limits are changed to promote the use of this HTC.
		'

        With HtAPDRecord2
            If .tube_dia > 0 Then '* There IS a higher FPI surface
                If .ht_fpi > 0 Then
                    mxFPI = .ht_fpi
                End If
                If HtAPDRecord1.tube_dia > 0 And HtAPDRecord1.ht_fpi > 0 Then
                    mnFPI = HtAPDRecord1.ht_fpi
                End If
                ' Zero is accepted here, so a Record0 whose ht_fpi is 0 and apd_fpi negative sets
                ' mnFPI to 0, while a negative ht_fpi leaves mnFPI alone.
                If HtAPDRecord0.tube_dia > 0 And HtAPDRecord0.ht_fpi >= 0 Then
                    mnFPI = HtAPDRecord0.ht_fpi
                End If
            End If
        End With
    End Sub
	''' <summary>
	''' Starts at 99 and, only when Record2 exists, takes Record2's positive max_num_rows, then
	''' Record1's, then Record0's, each later one overriding; e.g. Record2 6 and Record1 4 with no
	''' Record0 give 4.
	''' </summary>
	Function CheckRowLimit() As Double
		'PURPOSE: To support the selection of an Top-Level Fin Surface from within the
		'         Fin Engine module.
		'
		'**********************************************************************************
		'* Check first to see if the HTC can be used as a higher FPI.
		With HtAPDRecord2
			CheckRowLimit = 99 '** Set as maximum if no row limit detected
            If .tube_dia > 0 Then '* There IS a higher FPI surface
                If .max_num_rows > 0 Then
                    CheckRowLimit = .max_num_rows
                End If
                If HtAPDRecord1.tube_dia > 0 And HtAPDRecord1.max_num_rows > 0 Then
                    CheckRowLimit = HtAPDRecord1.max_num_rows
                End If
                ' Zero is accepted for Record0, so a present Record0 with max_num_rows 0 makes the
                ' function return 0.
                If HtAPDRecord0.tube_dia > 0 And HtAPDRecord0.max_num_rows >= 0 Then
                    CheckRowLimit = HtAPDRecord0.max_num_rows
                End If
            End If
        End With
    End Function
End Module
