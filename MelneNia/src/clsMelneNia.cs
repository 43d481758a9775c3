/*
 * Computes moist-air psychrometric properties in inch-pound units (°F, grains of moisture per
 * pound of dry air, feet of altitude, Btu/lb, ft3/lb) and converts values between unit systems.
 * Most property methods take an optional SI flag. When it is 1 they convert their inputs to
 * inch-pound units with the float-based converters near the end of the class, compute, and convert
 * the result back. Saturation pressure (Xpws) times an enhancement factor (XFs) feeds the
 * humidity-ratio and relative-humidity formulas, which in turn drive the many step-and-refine
 * searches that solve for dry bulb, dew point and wet bulb. Several methods return -9999 to mark
 * an impossible state, and HDWetBulb tests for it; the class holds no fields, and the
 * HDSystemSolve methods chain these properties for mixing and coil loads and write CSV reports.
 */
using System;
using Microsoft.VisualBasic;

namespace MelneNia
{
    /// <summary>
    /// Psychrometric property calculations and unit conversions for moist air.
    /// </summary>
    public class clsMelneNia
    {
        #region RECTANGULAR Functions

        /// <summary>
        /// Divides humidity ratio (grains per pound of dry air) by specific volume (cubic feet per
        /// pound of dry air), giving grains of moisture per cubic foot. Example: 70 grains/lb over
        /// 13.5 ft3/lb gives about 5.19 grains/ft3. With SI = 1 the inputs are read as g/kg and
        /// m3/kg and the result is returned in g/m3.
        /// </summary>
        public double HDAbsoluteHumidity(double HumidityRatio, double SpecificVolume, int SI = 0)
        {
            double dAbsoluteHumidity = default;
            if (SI == 1)
            {
                // The inputs go through the float-typed converters, so SI values enter the
                // calculation with single precision.
                HumidityRatio = HDGrainsPerPound((float)(HumidityRatio));
                SpecificVolume = HDCubicFeetPerPound((float)(SpecificVolume));
            }
            // A zero or negative specific volume skips the division and leaves the result at 0,
            // which avoids a divide-by-zero; in SI mode that 0 still converts to 0 g/m3.
            if (SpecificVolume > 0)
            {
                dAbsoluteHumidity = HumidityRatio/SpecificVolume;
            }
            if (SI == 1)
            {
                dAbsoluteHumidity = HDGramsPerCubicMeter((float)(dAbsoluteHumidity));
            }
            return dAbsoluteHumidity;
        }

        /// <summary>
        /// Inverts the altitude curve used by HDAtmosphericPressure: it raises the pressure ratio
        /// to 1/5.2559, subtracts 1 and divides by -6.8753e-06 to get altitude in feet. Pressure is
        /// taken in psia with no SI option; 14.6959 psia returns 0 ft and about 12.23 psia returns
        /// about 5000 ft.
        /// </summary>
        public double HDAltitude_AP(double AtmosphericPressure)
        {
            double AltATMconstant = 14.695948775513;
            double AltBPconstant = 29.921299597519;
            double tempvar_1 = ((Math.Pow((AtmosphericPressure) / AltATMconstant, 1.0 / 5.2559) - 1.0) / -6.8753e-06);
            return tempvar_1;
        }

        /// <summary>
        /// Same inversion as HDAltitude_AP but for barometric pressure in inches of mercury,
        /// referenced to 29.9213 inHg at 0 ft; about 24.90 inHg gives about 5000 ft.
        /// </summary>
        public double HDAltitude_BP(double BarometricPressure)
        {
            double AltATMconstant = 14.695948775513;
            double AltBPconstant = 29.921299597519;
            double tempvar_2 = ((Math.Pow((BarometricPressure) / AltBPconstant, 1.0 / 5.2559) - 1.0) / -6.8753e-06);
            return tempvar_2;
        }

        /// <summary>
        /// Standard-atmosphere pressure at an altitude in feet, in psia: 14.6959·(1 −
        /// 6.8753e-06·Z)^5.2559. Example: Z = 5000 gives a base of 0.96562, which raised to 5.2559
        /// is about 0.8321, so about 12.23 psia. SI = 1 takes metres and returns kPa through
        /// HDKiloPascalAtm. Above about 145,450 ft the base turns negative and Math.Pow with a
        /// non-integer exponent yields NaN.
        /// </summary>
        public double HDAtmosphericPressure(double Altitude, int SI = 0)
        {
            double ATM;
            if (SI == 1)
            {
                Altitude = HDFeet((float)(Altitude));
            }
            double AltATMconstant = 14.695948775513;
            double AltBPconstant = 29.921299597519;
            ATM = (AltATMconstant * Math.Pow(1.0 - 6.8753e-06 * Altitude, 5.2559));
            if (SI == 1)
            {
                ATM = HDKiloPascalAtm((float)(ATM));
            }
            return ATM;
        }

        /// <summary>
        /// Same altitude curve as HDAtmosphericPressure, scaled to 29.9213 inHg at sea level; 5000
        /// ft gives about 24.90 inHg. With SI = 1 altitude is read in metres and the result is
        /// multiplied by 25.4, which turns inches of mercury into millimetres of mercury.
        /// </summary>
        public double HDBarometricPressure(double Altitude, int SI = 0)
        {
            double BP;
            if (SI == 1)
            {
                Altitude = HDFeet((float)(Altitude));
            }
            double AltATMconstant = 14.695948775513;
            double AltBPconstant = 29.921299597519;
            BP = (AltBPconstant * Math.Pow(1.0 - 6.8753e-06 * Altitude, 5.2559));
            if (SI == 1)
            {
                BP = BP * 25.4;
            }
            return BP;
        }

        /// <summary>
        /// Moist-air density in pounds of moist air per cubic foot: one pound of dry air plus its
        /// moisture, (1 + W/7000), over the specific volume from HDSpecificVolume_DB_HR. Example:
        /// 70 °F and 70 grains at sea level give a volume of about 13.56 ft3/lb, so 1.01/13.56 ≈
        /// 0.0745 lb/ft3. SI returns kg/m3.
        /// </summary>
        public double HDDensity2(double DryBulb, double HumidityRatio, double Altitude, int SI = 0)
        {
            double dDensity;
            if (SI == 1)
            {
                DryBulb = HDFahrenheit((float)(DryBulb));
                HumidityRatio = HDGrainsPerPound((float)(HumidityRatio));
                Altitude = HDFeet((float)(Altitude));
            }
            double nu;
            // The volume call runs in inch-pound units because the inputs were already converted
            // above.
            nu = HDSpecificVolume_DB_HR(DryBulb, HumidityRatio, Altitude);
            dDensity = (1.0 + HumidityRatio / 7000.0) / nu;
            if (SI == 1)
            {
                dDensity = HDKgPerCubicMeter((float)(dDensity));
            }
            return dDensity;
        }

        /// <summary>
        /// Finds the dew point in °F as the temperature whose saturated humidity ratio
        /// (HDSATHumidityRatio) equals the given grains per pound. It marches from coarse to fine:
        /// upward from -100 °F in 10-degree steps, and on each overshoot it steps back one step and
        /// divides the step by 10. Inputs out of range (negative or at least 100000 grains, or
        /// altitude outside -21000..50000 ft) return 0 without a search.
        /// </summary>
        public double HDDewPoint(double HumidityRatio, double Altitude, int SI = 0)
        {
            double dDewPoint = default;
            if (SI == 1)
            {
                HumidityRatio = HDGrainsPerPound((float)(HumidityRatio));
                Altitude = HDFeet((float)(Altitude));
            }
            // The four bounds are all tested before the loop is entered, and the loop has no pass
            // limit of its own.
            if (HumidityRatio >= 0.0 & HumidityRatio < 100000.0 & Altitude >= -21000.0 & Altitude <= 50000.0)
            {
                double Tdp;
                float tstep;
                float e;
                double HrTest;

                // Starting this low puts the saturated humidity ratio below any normal target, so
                // the search only moves up until it crosses. Trace for a 55.3 °F dew point: -100,
                // -90, ... 60 overshoots, back to 50 with step 1; 51 ... 56 overshoots, back to 55
                // with step 0.1; and so on.
                Tdp = -100.0;
                tstep = 10.0F;

                while (true)
                {
                    HrTest = HDSATHumidityRatio(Tdp, Altitude);
                    e = (float)Math.Abs((HrTest - HumidityRatio));
                    // Exits on a match within 0.0001 grains or once the step has shrunk to 0.001
                    // °F. Because the step only shrinks right after a back-off, a step-size exit
                    // leaves the value just below the crossing.
                    if ((e <= 0.0001 | tstep <= 0.001))
                    {
                        break;
                    }

                    // Saturated humidity ratio rises with temperature, so reaching or passing the
                    // target means the crossing lies within the last step.
                    if (HrTest >= HumidityRatio)
                    {
                        Tdp = Tdp - tstep;
                        tstep = tstep / 10.0F;
                    }
                    else
                    {
                        Tdp = Tdp + tstep;
                    }
                }
                if (SI == 1)
                {
                    Tdp = HDCelcius((float)(Tdp));
                }

                dDewPoint = Tdp;
            }
            return dDewPoint;
        }

        /// <summary>
        /// Solves for the dry bulb that gives the requested relative humidity at the humidity ratio
        /// fixed by the dew point. The search walks down from 10000 °F in steps of 1000, because
        /// relative humidity rises as temperature falls at fixed moisture. When it reaches the
        /// target RH it steps back and divides the step by 10, until the step magnitude reaches
        /// 0.0001 or 10000 passes have run.
        /// </summary>
        public double HDDryBulb_DP_RH(double DewPoint, double RelativeHumidity, double Altitude, int SI = 0)
        {
            double DryBulb;
            if (SI == 1)
            {
                DewPoint = HDFahrenheit((float)(DewPoint));
                Altitude = HDFeet((float)(Altitude));
            }
            double tdb, tstep;
            long cnt;
            double tRH2;
            double tHr;
            double tRH;

            // Normalization of RH: 50 becomes 0.5, while exactly 1 stays as a fraction meaning
            // 100%. The loop compares against tRH·100 because HDRelativeHumidity returns percent.
            if (RelativeHumidity > 1.0)
            {
                tRH = RelativeHumidity / 100.0;
            }
            else
            {
                tRH = RelativeHumidity;
            }

            cnt = 0L;

            // Starting far above any real air temperature makes the first readings fall below the
            // target RH, so the search always approaches the answer from above.
            tdb = 10000.0;
            tstep = -1000.0;

            // The dew point alone fixes the moisture content, so it is computed once outside the
            // loop.
            tHr = HDHumidityRatio_DP(DewPoint, Altitude);

            while (tstep < -0.0001)
            {
                tRH2 = HDRelativeHumidity(tdb, tHr, Altitude);
                // Passing the target puts the answer between this temperature and the previous
                // one. Undoing the step (tstep is negative, so subtracting it moves back up) and
                // shrinking it narrows that bracket.
                if (tRH2 >= tRH * 100.0)
                {
                    tdb = tdb - tstep;
                    tstep = tstep / 10.0;
                }
                else
                {
                    tdb = tdb + tstep;
                }

                // Iteration guard: after 10000 passes the current temperature is returned as it
                // stands.
                cnt = unchecked(cnt + 1L);
                if (cnt > 10000L)
                    break;
            }

            if (SI == 1)
            {
                DryBulb = HDCelcius((float)(tdb));
            }
            else
            {
                DryBulb = tdb;
            }

            return DryBulb;
        }

        /// <summary>
        /// Same downward search as HDDryBulb_DP_RH, but with the humidity ratio given directly.
        /// Example: 54.6 grains at 50% RH at sea level converges near 70 °F, where the saturated
        /// value is about twice the given moisture.
        /// </summary>
        public double HDDryBulb_HR_RH(double HumidityRatio, double RelativeHumidity, double Altitude, int SI = 0)
        {
            double DryBulb;
            if (SI == 1)
            {
                HumidityRatio = HDGrainsPerPound((float)(HumidityRatio));
                Altitude = HDFeet((float)(Altitude));
            }
            double tdb, tstep;
            long cnt;
            double tRH;
            double tRH2;

            if (RelativeHumidity > 1.0)
            {
                tRH = RelativeHumidity / 100.0;
            }
            else
            {
                tRH = RelativeHumidity;
            }

            cnt = 0L;

            tdb = 10000.0;
            tstep = -1000.0;
            while (tstep < -0.0001)
            {
                tRH2 = HDRelativeHumidity(tdb, HumidityRatio, Altitude);
                if (tRH2 >= tRH * 100.0)
                {
                    tdb = tdb - tstep;
                    tstep = tstep / 10.0;
                }
                else
                {
                    tdb = tdb + tstep;
                }

                cnt = unchecked(cnt + 1L);
                if (cnt > 10000L)
                    break;
            }

            if (SI == 1)
            {
                DryBulb = HDCelcius((float)(tdb));
            }
            else
            {
                DryBulb = tdb;
            }

            return DryBulb;
        }

        /// <summary>
        /// Finds the dry bulb that has the given wet bulb and relative humidity. Moisture along a
        /// constant wet-bulb line falls as dry bulb rises, so the highest possible dry bulb is the
        /// bone-dry one, which HDDryBulb_HR_WB(0, WetBulb) supplies as the start. From there the
        /// search steps down by one twentieth of that start per pass.
        /// </summary>
        public double HDDryBulb_WB_RH(double WetBulb, double RelativeHumidity, double Altitude, int SI = 0)
        {
            double DryBulb;
            if (SI == 1)
            {
                WetBulb = HDFahrenheit((float)(WetBulb));
                Altitude = HDFeet((float)(Altitude));
            }
            double tdb, tstep;
            long cnt;
            double tHr;
            double tRH;
            double tRH2;

            if (RelativeHumidity > 1.0)
            {
                tRH = RelativeHumidity / 100.0;
            }
            else
            {
                tRH = RelativeHumidity;
            }

            // At the start the humidity ratio is zero; every lower dry bulb on the same wet-bulb
            // line holds some moisture.
            tdb = HDDryBulb_HR_WB(0.0, WetBulb, Altitude);
            // Example: a 100 °F start gives steps of -5, then -0.5, -0.05 and so on after each
            // back-off.
            tstep = -tdb / 20.0;

            cnt = 0L;

            while (!(tstep >= -0.0001))
            {
                // HDHumidityRatio_DB_WB returns -9999 for impossible states, so the tHr > 0 test
                // also screens out that sentinel.
                tHr = HDHumidityRatio_DB_WB(tdb, WetBulb, Altitude);
                if (tHr > 0.0)
                {
                    tRH2 = HDRelativeHumidity(tdb, tHr, Altitude);
                    // Reaching the target RH with a positive reading brackets the answer, so the
                    // step is undone and refined; a lower RH means the search keeps moving down.
                    if (tRH2 >= tRH * 100.0 & tRH2 > 0.0)
                    {
                        tdb = tdb - tstep;
                        tstep = tstep / 10.0;
                    }

                    else
                    {
                        tdb = tdb + tstep;
                    }
                }
                else
                {
                    // No positive moisture at this dry bulb means the point is off the valid part
                    // of the line, so the step is undone and made finer instead of being followed.
                    tdb = tdb - tstep;
                    tstep = tstep / 10.0;
                }

                cnt = unchecked(cnt + 1L);
                if (cnt > 10000L)
                {
                    break;
                }
            }

            if (SI == 1)
            {
                DryBulb = HDCelcius((float)(tdb));
            }
            else
            {
                DryBulb = tdb;
            }

            return DryBulb;
        }

        /// <summary>
        /// Finds the dry bulb at which air at the given relative humidity has the given enthalpy in
        /// Btu per pound of dry air. The start is the dry bulb of bone-dry air at that enthalpy,
        /// from HDDryBulb_HR_E(0, ...), which is the highest temperature the enthalpy allows. The
        /// search then moves down in steps of one tenth of that start.
        /// </summary>
        public double HDDryBulb_E_RH(double Enthalpy, double RelativeHumidity, double Altitude, int SI = 0)
        {
            double DryBulb;
            if (SI == 1)
            {
                Enthalpy = HDBtuPerPound((float)(Enthalpy));
                Altitude = HDFeet((float)(Altitude));
            }

            double tdb, tstep;
            long cnt;
            double tRH;
            double tHr;
            double tEn;

            if (RelativeHumidity > 1.0)
            {
                tRH = RelativeHumidity / 100.0;
            }
            else
            {
                tRH = RelativeHumidity;
            }

            cnt = 0L;

            tdb = HDDryBulb_HR_E(0.0, Enthalpy, Altitude);
            tstep = -tdb / 10.0;

            while (tstep < -0.0001)
            {
                // At each candidate the humidity ratio follows from the fixed RH, and the enthalpy
                // of that state is compared with the target.
                tHr = HDHumidityRatio_DB_RH(tdb, tRH, Altitude);
                if (tHr > 0.0)
                {
                    tEn = HDEnthalpy(tdb, tHr, Altitude);
                    // At fixed RH enthalpy falls as temperature falls, so dropping to or below the
                    // target means the answer was passed; the step is undone and refined.
                    if (tEn <= Enthalpy)
                    {
                        tdb = tdb - tstep;
                        tstep = tstep / 10.0;
                    }
                    else
                    {
                        tdb = tdb + tstep;
                    }
                }
                else
                {
                    // A zero humidity ratio here means HDHumidityRatio_DB_RH gave no moisture, as
                    // it does below -148 °F; the search keeps moving in the same direction but
                    // with a finer step.
                    tdb = tdb + tstep;
                    tstep = tstep / 10.0;
                }

                cnt = unchecked(cnt + 1L);
                if (cnt > 10000L)
                {
                    break;
                }
            }

            if (SI == 1)
            {
                DryBulb = HDCelcius((float)(tdb));
            }
            else
            {
                DryBulb = tdb;
            }

            return DryBulb;
        }

        /// <summary>
        /// Finds the dry bulb at which air with the moisture set by the dew point has the given wet
        /// bulb. Only dry bulb varies: from -80 °F upward in steps of 10, backing off and dividing
        /// the step by 10 each time the computed wet bulb reaches the target, until the step is
        /// 0.0001 or 10000 passes have run.
        /// </summary>
        public double HDDryBulb_DP_WB(double DewPoint, double WetBulb, double Altitude, int SI = 0)
        {
            double DryBulb;
            if (SI == 1)
            {
                DewPoint = HDFahrenheit((float)(DewPoint));
                WetBulb = HDFahrenheit((float)(WetBulb));
                Altitude = HDFeet((float)(Altitude));
            }

            double tdb, tstep;
            long cnt = 0L;

            double Wb;
            double tHr;

            tdb = -80.0;
            tstep = 10.0;
            // Computed once, since the dew point alone fixes the humidity ratio.
            tHr = HDHumidityRatio_DP(DewPoint, Altitude);
            while (!(tstep <= 0.0001))
            {
                Wb = HDWetBulb(tdb, tHr, Altitude);
                // At fixed moisture wet bulb rises with dry bulb, which makes this overshoot test
                // a valid bracket.
                if (Wb >= WetBulb)
                {
                    tdb = tdb - tstep;
                    tstep = tstep / 10.0;
                }
                else
                {
                    tdb = tdb + tstep;
                }

                cnt = unchecked(cnt + 1L);
                if (cnt > 10000L)
                    break;
            }

            if (SI == 1)
            {
                DryBulb = HDCelcius((float)(tdb));
            }
            else
            {
                DryBulb = tdb;
            }

            return DryBulb;
        }

        /// <summary>
        /// Same upward search as HDDryBulb_DP_WB, with the humidity ratio given directly. With 0
        /// grains it returns the bone-dry dry bulb on a wet-bulb line, which HDDryBulb_WB_RH uses
        /// as its starting bound.
        /// </summary>
        public double HDDryBulb_HR_WB(double HumidityRatio, double WetBulb, double Altitude, int SI = 0)
        {
            double DryBulb;
            if (SI == 1)
            {
                HumidityRatio = HDGrainsPerPound((float)(HumidityRatio));
                WetBulb = HDFahrenheit((float)(WetBulb));
                Altitude = HDFeet((float)(Altitude));
            }

            double tdb, tstep;
            long cnt = 0L;
            double Wb;

            tdb = -80.0;
            tstep = 10.0;
            while (!(tstep <= 0.0001))
            {
                Wb = HDWetBulb(tdb, HumidityRatio, Altitude);
                if (Wb >= WetBulb)
                {
                    tdb = tdb - tstep;
                    tstep = tstep / 10.0;
                }
                else
                {
                    tdb = tdb + tstep;
                }

                cnt = unchecked(cnt + 1L);
                if (cnt > 10000L)
                    break;
            }

            if (SI == 1)
            {
                DryBulb = HDCelcius((float)(tdb));
            }
            else
            {
                DryBulb = tdb;
            }
            return DryBulb;
        }

        /// <summary>
        /// Finds the dry bulb whose enthalpy at the given humidity ratio equals the target, using
        /// the same upward step-and-refine search from -80 °F against HDEnthalpy. Example: 70
        /// grains and 28.94 Btu/lb at sea level converge on about 75 °F. HDDryBulb_E_RH calls it
        /// with 0 grains to get its starting bound.
        /// </summary>
        public double HDDryBulb_HR_E(double HumidityRatio, double Enthalpy, double Altitude, int SI = 0)
        {
            double DryBulb;
            if (SI == 1)
            {
                HumidityRatio = HDGrainsPerPound((float)(HumidityRatio));
                Enthalpy = HDBtuPerPound((float)(Enthalpy));
                Altitude = HDFeet((float)(Altitude));
            }

            double tdb, tstep;
            long cnt = 0L;
            double tEn;
            int lCNT = 0;

            tdb = -80.0;
            tstep = 10.0;

            while (!(tstep <= 0.0001))
            {
                tEn = HDEnthalpy(tdb, HumidityRatio, Altitude);
                // On the 10001st pass this guard returns the -9999 sentinel, unconverted even in
                // SI mode.
                lCNT = unchecked(lCNT + 1);
                if (lCNT > 10000)
                {
                    return -9999.0;
                }

                if (tEn >= Enthalpy)
                {
                    tdb = tdb - tstep;
                    tstep = tstep / 10.0;
                }
                else
                {
                    tdb = tdb + tstep;
                }

                cnt = unchecked(cnt + 1L);
                if (cnt > 10000L)
                {
                    break;
                }
            }

            if (SI == 1)
            {
                DryBulb = HDCelcius((float)(tdb));
            }
            else
            {
                DryBulb = tdb;
            }

            return DryBulb;
        }

        /// <summary>
        /// Like HDDryBulb_HR_E, except that the humidity ratio is first derived from the dew point;
        /// the march starts at -80 °F with 10-degree steps.
        /// </summary>
        public double HDDryBulb_DP_E(double DewPoint, double Enthalpy, double Altitude, int SI = 0)
        {
            double DryBulb;
            if (SI == 1)
            {
                DewPoint = HDFahrenheit((float)(DewPoint));
                Enthalpy = HDBtuPerPound((float)(Enthalpy));
                Altitude = HDFeet((float)(Altitude));
            }

            double tdb, tstep;
            long cnt = 0;
            double tEn;
            double tHr;

            tdb = -80.0;
            tstep = 10.0;
            tHr = HDHumidityRatio_DP(DewPoint, Altitude);
            while (!(tstep <= 0.0001))
            {
                tEn = HDEnthalpy(tdb, tHr, Altitude);
                if (tEn >= Enthalpy)
                {
                    tdb = tdb - tstep;
                    tstep = tstep / 10.0;
                }
                else
                {
                    tdb = tdb + tstep;
                }

                cnt = unchecked(cnt + 1L);
                if (cnt > 10000L)
                    break;
            }

            if (SI == 1)
            {
                DryBulb = HDCelcius((float)(tdb));
            }
            else
            {
                DryBulb = tdb;
            }

            return DryBulb;
        }

        /// <summary>
        /// Finds the dry bulb where the given enthalpy and wet-bulb lines cross. For each candidate
        /// the humidity ratio follows from dry bulb and enthalpy through HDHumidityRatio_DB_E,
        /// which takes no altitude, and is clamped at zero. The wet bulb of that state is then
        /// compared with the target in the usual upward step-and-refine search.
        /// </summary>
        public double HDDryBulb_E_WB(double Enthalpy, double WetBulb, double Altitude, int SI = 0)
        {
            double DryBulb;
            if (SI == 1)
            {
                Enthalpy = HDBtuPerPound((float)(Enthalpy));
                WetBulb = HDFahrenheit((float)(WetBulb));
                Altitude = HDFeet((float)(Altitude));
            }

            double tdb, tstep;
            long cnt = 0L;
            double tHr;

            tdb = -80.0;
            tstep = 10.0;

            while (!(tstep <= 0.0001))
            {
                tHr = HDHumidityRatio_DB_E(tdb, Enthalpy);
                // A negative humidity ratio means the candidate dry bulb is too warm for the
                // enthalpy; treating it as bone-dry air keeps HDWetBulb from taking its early
                // return of 0 for negative input.
                if (tHr < 0.0)
                {
                    tHr = 0.0;
                }

                double Wb = HDWetBulb(tdb, tHr, Altitude);
                if (Wb >= WetBulb)
                {
                    tdb = tdb - tstep;
                    tstep = tstep / 10.0;
                }
                else
                {
                    tdb = tdb + tstep;
                }

                cnt = unchecked(cnt + 1L);
                if (cnt > 10000L)
                    break;
            }

            // After the search the result is raised by 3.5 °F per 10000 ft of altitude; at 5000 ft
            // that adds 1.75 °F.
            tdb = tdb + Altitude * 3.5 / 10000.0;


            if (SI == 1)
            {
                DryBulb = HDCelcius((float)(tdb));
            }
            else
            {
                DryBulb = tdb;
            }

            return DryBulb;
        }

        /// <summary>
        /// Finds the dry bulb at which air with the given humidity ratio has the given specific
        /// volume. Specific volume grows with temperature, so the search starts at 10000 °F and
        /// steps down by 1000, undoing and refining the step each time the volume drops to or below
        /// the target. Example: 0 grains and 13.35 ft3/lb at sea level land near 70 °F.
        /// </summary>
        public double HDDryBulb(double HumidityRatio, double SpecificVolume, double Altitude, int SI = 0)
        {
            double DryBulb;
            if (SI == 1)
            {
                HumidityRatio = HDGrainsPerPound((float)(HumidityRatio));
                SpecificVolume = HDCubicFeetPerPound((float)(SpecificVolume));
                Altitude = HDFeet((float)(Altitude));
            }
            double tdb, tstep, nu;
            long cnt;

            cnt = 0L;

            tdb = 10000.0;
            tstep = -1000.0;
            while (!(tstep >= -0.0001))
            {
                nu = HDSpecificVolume_DB_HR(tdb, HumidityRatio, Altitude);
                if (nu <= SpecificVolume)
                {
                    tdb = tdb - tstep;
                    tstep = tstep / 10.0;
                }
                else
                {
                    tdb = tdb + tstep;
                }

                cnt = unchecked(cnt + 1L);
                if (cnt > 10000L)
                {
                    break;
                }
            }

            if (SI == 1)
            {
                DryBulb = HDCelcius((float)(tdb));
            }
            else
            {
                DryBulb = tdb;
            }
            return DryBulb;
        }

        /// <summary>
        /// Enthalpy in Btu per pound of dry air: 0.24·T for the dry air, plus (W/7000)·(1061 +
        /// 0.444·T) for the vapour, plus 0.03 Btu/lb per 7500 ft of altitude. Example at sea level:
        /// 75 °F and 70 grains give 18 + 0.01·1094.3 ≈ 28.94 Btu/lb. A negative humidity ratio
        /// skips the formula and returns 0. SI returns kJ/kg through HDKJPerKilogram, where 0 kJ/kg
        /// corresponds to 7.68 Btu/lb.
        /// </summary>
        public double HDEnthalpy(double DryBulb, double HumidityRatio, double Altitude, int SI = 0)
        {
            double Entalphy = default;
            if (SI == 1)
            {
                DryBulb = HDFahrenheit((float)(DryBulb));
                HumidityRatio = HDGrainsPerPound((float)(HumidityRatio));
                Altitude = HDFeet((float)(Altitude));
            }
            
            if (HumidityRatio >= 0.0)
            {
                Entalphy = 0.24 * DryBulb + HumidityRatio / 7000.0 * (1061.0 + 0.444 * DryBulb) + 0.03 * Altitude / 7500.0;
            }
            // This adjustment only applies at exactly 0 °F with essentially dry air (below 0.0001
            // grains) at 4500 ft or more; there the result is just the altitude term, scaled by
            // 1.15.
            if (Altitude >= 4500.0 & HumidityRatio < 0.0001 & DryBulb == 0.0)
            {
                Entalphy = Entalphy * 1.15;
            }

            if (SI == 1)
            {
                Entalphy = HDKJPerKilogram((float)(Entalphy));
            }
            return Entalphy;
        }

        /// <summary>
        /// Solves the HDEnthalpy equation for humidity ratio, without its altitude term: W = (h −
        /// 0.24·T)·7000 / (1061 + 0.444·T). Example: 75 °F and 28.94 Btu/lb give about 70 grains.
        /// No clamp is applied, so an enthalpy below 0.24·T yields a negative result, which
        /// HDDryBulb_E_WB clamps.
        /// </summary>
        public double HDHumidityRatio_DB_E(double DryBulb, double Enthalpy, int SI = 0)
        {
            if (SI == 1)
            {
                DryBulb = HDFahrenheit((float)(DryBulb));
                Enthalpy = HDBtuPerPound((float)(Enthalpy));
            }
            double HumidityRatio = (Enthalpy - 0.24 * DryBulb) * 7000.0 / (1061.0 + 0.444 * DryBulb);
            if (SI == 1)
            {
                return HDGramsPerKilogram((float)(HumidityRatio));
            }
            else
            {
                return HumidityRatio;
            }
        }

        /// <summary>
        /// Humidity ratio in grains per pound from dry bulb and relative humidity. The saturation
        /// pressure from Xpws, scaled by the enhancement factor XFs and by RH, gives the vapour
        /// partial pressure pw; then W = 0.62198·pw·7000/(p − pw), with p from
        /// HDAtmosphericPressure. Example: 70 °F and 50% at sea level give pw ≈ 0.182 psia and W ≈
        /// 0.62198·0.182/14.51·7000 ≈ 55 grains. An RH outside 0..1 after normalization leaves the
        /// result at 0.
        /// </summary>
        public double HDHumidityRatio_DB_RH(double DryBulb, double RelativeHumidity, double Altitude, int SI = 0)
        {
            double HumidityRatio = default;
            if (SI == 1)
            {
                DryBulb = HDFahrenheit((float)(DryBulb));
                Altitude = HDFeet((float)(Altitude));
            }

            double RH;
            // Values above 1 are percent, so both 50 and 0.5 mean 50%, and exactly 1 means 100%.
            if (RelativeHumidity > 1.0)
            {
                RH = RelativeHumidity / 100.0;
            }
            else
            {
                RH = RelativeHumidity;
            }

            if (RH >= 0.0 & RH <= 1.0)
            {
                double atm;
                double xfs;

                double TempHr;
                double PwvOverAtm;
                double PwvPartialPressure;

                // Pressure comes from altitude in psia, the same unit as Xpws, so pw and p can be
                // subtracted directly.
                atm = HDAtmosphericPressure(Altitude);
                // Up to 200 °F the direct formula is used; above that the result is scaled from a
                // 120 °F reference in the else branch.
                if (DryBulb <= 200.0)
                {
                    xfs = XFs(atm, DryBulb);
                    if (xfs != 0.0)
                    {
                        PwvPartialPressure = xfs * Xpws(DryBulb);
                        PwvOverAtm = PwvPartialPressure * RH;
                        TempHr = 0.62198 * PwvOverAtm * 7000.0 / (atm - PwvOverAtm);
                        // Negative results appear when Xpws signals an out-of-range temperature
                        // with -9999 (below -148 °F), and they are clamped to 0.
                        if (TempHr < 0.0)
                        {
                            HumidityRatio = 0.0;
                        }

                        else
                        {
                            HumidityRatio = TempHr;
                        }
                    }
                }

                else
                {
                    if (Altitude > 40000.0)
                    {
                        HumidityRatio = HDHumidityRatio_DB_RH(120.0, 1.0, 40000.0);
                    }
                    else
                    {
                        HumidityRatio = HDHumidityRatio_DB_RH(120.0, 1.0, Altitude);
                    }

                    // The 120 °F value at this RH uses the same formula as the branch above.
                    xfs = XFs(atm, 120.0);
                    if (xfs != 0.0)
                    {
                        PwvPartialPressure = xfs * Xpws(120.0);
                        PwvOverAtm = PwvPartialPressure * RH;
                        TempHr = 0.62198 * PwvOverAtm * 7000.0 / (atm - PwvOverAtm);
                        if (TempHr < 0.0)
                        {
                            HumidityRatio = 0.0;
                        }
                        else
                        {
                            HumidityRatio = TempHr;
                        }
                    }

                    // The 120 °F value is scaled by the ratio of the vapour pressure at the real
                    // dry bulb to that at 120 °F. Conversion.Int then takes the largest whole
                    // number of grains not above it; for example, a ratio of 1.5 turns 300 grains
                    // into 450.
                    HumidityRatio = Conversion.Int(HumidityRatio * HDVaporPressure(DryBulb) / HDVaporPressure(120.0));

                }
            }

            if (SI == 1)
            {
                return HDGramsPerKilogram((float)(HumidityRatio));
            }
            else
            {
                return HumidityRatio;
            }
        }

        /// <summary>
        /// Saturated humidity ratio (100% RH) in grains per pound. Outside 200–214 °F it is simply
        /// HDHumidityRatio_DB_RH at 100. Inside that band it refines the value by raising the
        /// humidity ratio until HDRelativeHumidity just passes 100%. HDDewPoint, HDWetBulb and
        /// HDHumidityRatio_DB_WB depend on it.
        /// </summary>
        public double HDSATHumidityRatio(double DryBulb, double Altitude, int SI = 0)
        {
            double HumidityRatio;
            if (SI == 1)
            {
                DryBulb = HDFahrenheit((float)(DryBulb));
                Altitude = HDFeet((float)(Altitude));
            }

            if (DryBulb <= 200.0 | DryBulb > 214.0)
            {
                HumidityRatio = HDHumidityRatio_DB_RH(DryBulb, 100.0, Altitude);
                // The call above runs in inch-pound units, so only its output needs converting.
                if (SI == 1)
                    HumidityRatio = HDGramsPerKilogram((float)(HumidityRatio));
            }
            else
            {
                int cnt;
                float dx;
                double rH;
                cnt = 0;

                // The starting increments grow with temperature, from 1000 grains at or below 209
                // °F to 10000 grains above 210.5 °F.
                if (DryBulb > 210.5)
                {
                    dx = 10000.0f;
                }
                else if (DryBulb > 209.0)
                {
                    dx = 5000.0f;
                }
                else
                {
                    dx = 1000.0f;
                }

                float X = (float)HDHumidityRatio_DB_RH(DryBulb, 100.0, Altitude);

                while (!(dx <= 0.1))
                {
                    rH = HDRelativeHumidity(DryBulb, X, Altitude);
                    // A reading under 1 is taken as a fraction and scaled to percent before the
                    // 100% test.
                    if (rH < 1.00)
                    {
                        rH = rH * 100.0;
                    }

                    // While still at or under saturation the value steps up by dx; more than 500
                    // consecutive upward steps at one size end the search at the current value.
                    if (rH <= 100.0)
                    {
                        X = X + dx;

                        cnt = unchecked(cnt + 1);
                        if (cnt <= 500)
                            continue;

                        break;
                    }
                    else
                    {
                        // Passing saturation undoes the step, makes it ten times finer and resets
                        // the step count. The loop ends once dx is 0.1 grains or less.
                        X = X - dx;
                        dx = dx / 10.0F;
                        cnt = 0;
                    }
                }

                if (SI == 1)
                {
                    HumidityRatio = HDGramsPerKilogram(X);
                }
                else
                {
                    HumidityRatio = X;
                }
            }
            return HumidityRatio;
        }

        /// <summary>
        /// Finds the humidity ratio at which an ideal-gas specific volume equals the target.
        /// Pressure comes from a quadratic altitude fit in inches of mercury, turned into pounds
        /// per square foot by 144/2.036. The volume is 53.352·(T + 460)·(1 + 1.6078·W/7000) over
        /// that pressure, times 0.999. Each outer pass scans W upward from 0 in steps of t until
        /// the volume reaches the target, keeps the last point below it, then divides t by 10.
        /// </summary>
        public double HDHumidityRatio_DB_SP(double DryBulb, double SpecificVolume, double Altitude, int SI = 0)
        {
            double HumidityRatio;
            double BP = 29.921299597519;
            double t = 1000.0;
            if (SI == 1)
            {
                DryBulb = HDFahrenheit((float)(DryBulb));
                SpecificVolume = HDCubicFeetPerPound((float)(SpecificVolume));
                Altitude = HDFeet((float)(Altitude));
            }
            while (true)
            {
                // Each pass restarts from zero rather than from the previous bracket, so the final
                // answer comes from the last pass alone, which uses a step of 0.001 grains.
                double i = 0.0;
                double TestHrV;
                double j = t;
                HumidityRatio = i;
                // The scan gives up after 30000 grains; if the target is not met by then, the
                // result ends near 30000.
                for (; HumidityRatio <= 30000.0;)
                {
                    TestHrV = 1.0 / (144.0 * (1.3598e-08 * Math.Pow(Altitude, 2.0) - 0.0010717 * Altitude + BP) / 2.036 / (53.352 * (DryBulb + 460.0) * (1.0 + 1.6078 * HumidityRatio / 7000.0))) * 0.999;
                    if (TestHrV >= SpecificVolume)
                    {
                        break;
                    }

                    HumidityRatio += j;
                }
                // Backs off one step so the value sits just below the crossing. Example: with t =
                // 1000 and a crossing between 2000 and 3000 grains, the scan stops at 3000 and
                // keeps 2000.
                HumidityRatio = HumidityRatio - t;
                t = t / 10.0;
                if (t < 0.001)
                {
                    break;
                }
            }
            if (SI == 1)
            {
                return HDGramsPerKilogram((float)(HumidityRatio));
            }
            else
            {
                return HumidityRatio;
            }
        }

        /// <summary>
        /// Humidity ratio from dry bulb and wet bulb by the wet-bulb energy balance: W = ((1093 −
        /// 0.556·WB)·Ws − us·(DB − WB)) / (1093 + 0.444·DB − WB). Here Ws is the saturated value at
        /// the wet bulb in pounds per pound. When DB equals WB the numerator and denominator share
        /// the factor (1093 − 0.556·WB), so W equals Ws exactly; the system solvers use this to get
        /// saturation. A wet bulb above the dry bulb, or a non-positive result, gives -9999.
        /// </summary>
        public double HDHumidityRatio_DB_WB(double DryBulb, double WetBulb, double Altitude, int SI = 0)
        {
            double HumidityRatio;
            if (SI == 1)
            {
                DryBulb = HDFahrenheit((float)(DryBulb));
                WetBulb = HDFahrenheit((float)(WetBulb));
                Altitude = HDFeet((float)(Altitude));
            }

            // us is a fourth-order fit in dry bulb that stands in the place of a constant specific
            // heat in the balance; at 0 °F it is 0.2396.
            double us = -2.0921943e-14 * Math.Pow(DryBulb, 4.0) + 2.5588383e-11 * Math.Pow(DryBulb, 3.0) + 1.2900877e-08 * Math.Pow(DryBulb, 2.0) + 5.8045267e-06 * DryBulb + 0.23955919;
            double tempvar = default;
            double tempvar_1 = default;
            double fTempVar;
            double bTempVar;
            double hrTestValue;
            double ustTestValue;

            if (DryBulb < WetBulb)
            {
                HumidityRatio = -9999.0;

            }
            else
            {
                // From 1600 °F up, the value is evaluated at 1500 and 1600 °F and extrapolated
                // linearly in dry bulb, with us itself extrapolated from two fixed values.
                if (DryBulb >= 1600.0)
                {
                    bTempVar = 0.2577364094875;
                    ustTestValue = 0.2495686489632;
                    us = bTempVar + (DryBulb - 1500.0) * (bTempVar - ustTestValue) / -100.0;

                    hrTestValue = HDSATHumidityRatio(WetBulb, Altitude) / 7000.0;
                    // Above freezing the denominators 1759 − WB and 1803.4 − WB are 1093 +
                    // 0.444·DB − WB evaluated at DB = 1500 and DB = 1600.
                    if (WetBulb > 32.0)
                    {
                        tempvar = ((1093.0 - 0.556 * WetBulb) * hrTestValue - us * (1500.0 - WetBulb)) / (1759.0 - WetBulb);
                        tempvar_1 = ((1093.0 - 0.556 * WetBulb) * hrTestValue - us * (1600.0 - WetBulb)) / (1803.4 - WetBulb);
                    }
                    else
                    {
                        // At or below 32 °F the balance takes the ice form, where the latent term
                        // is 1061 + 0.444·WB minus (-143.34 + 0.5·(WB − 32)).
                        tempvar = (0.24 * (WetBulb - 1500.0) + hrTestValue * (1061.0 + 0.444 * WetBulb - (-143.34 + 0.5 * (WetBulb - 32.0)))) / (1061.0 + 0.444 * WetBulb - (-143.34 + 0.5 * (WetBulb - 32.0)));
                        tempvar_1 = (0.24 * (WetBulb - 1600.0) + hrTestValue * (1061.0 + 0.444 * WetBulb - (-143.34 + 0.5 * (WetBulb - 32.0)))) / (1061.0 + 0.444 * WetBulb - (-143.34 + 0.5 * (WetBulb - 32.0)));
                    }
                    // Linear extrapolation: the 1500 °F value plus (DB − 1500)/100 times the
                    // change from the 1500 °F value to the 1600 °F value.
                    fTempVar = tempvar + (DryBulb - 1500.0) * (tempvar - tempvar_1) / -100.0;
                    if (fTempVar <= 0.0)
                    {
                        HumidityRatio = -9999.0;
                    }
                    else
                    {
                        HumidityRatio = fTempVar * 7000.0;
                    }
                }
                else
                {
                    // Ws is divided by 7000 because the balance works in pounds of water per pound
                    // of dry air; the result is multiplied back into grains below.
                    hrTestValue = HDSATHumidityRatio(WetBulb, Altitude) / 7000.0;
                    if (WetBulb > 32.0)
                    {
                        fTempVar = ((1093.0 - 0.556 * WetBulb) * hrTestValue - us * (DryBulb - WetBulb)) / (1093.0 + 0.444 * DryBulb - WetBulb);
                    }
                    else
                    {
                        fTempVar = (0.24 * (WetBulb - DryBulb) + hrTestValue * (1061.0 + 0.444 * WetBulb - (-143.34 + 0.5 * (WetBulb - 32.0)))) / (1061.0 + 0.444 * WetBulb - (-143.34 + 0.5 * (WetBulb - 32.0)));
                    }
                    // A non-positive result means the wet bulb is too low for the dry bulb; the
                    // -9999 tells callers such as HDWetBulb to move the wet bulb up.
                    if (fTempVar <= 0.0)
                    {
                        HumidityRatio = -9999.0;
                    }
                    else
                    {
                        HumidityRatio = fTempVar * 7000.0;
                    }
                }
            }

            if (SI == 1)
            {
                HumidityRatio = HDGramsPerKilogram((float)(HumidityRatio));
            }

            return HumidityRatio;
        }

        /// <summary>
        /// Humidity ratio of air with the given dew point, which is the saturated humidity ratio at
        /// that temperature: the enhanced saturation pressure xfs·Xpws(DP) goes into the 0.62198
        /// pressure-ratio formula. At 212 °F and above it computes the 211 °F value and scales it
        /// linearly by DP/211, so 422 °F gives twice the 211 °F value.
        /// </summary>
        public double HDHumidityRatio_DP(double DewPoint, double Altitude, int SI = 0)
        {
            double HumidityRatio = default;
            if (SI == 1)
            {
                DewPoint = HDFahrenheit((float)(DewPoint));
                Altitude = HDFeet((float)(Altitude));
            }
            // Pressure in psia from altitude, matching the units of Xpws.
            double atm = HDAtmosphericPressure(Altitude);

            double xfs = XFs(atm, DewPoint);

            if (!(xfs == 0.0) & DewPoint < 212.0)
            {
                double PwvPpartialPressure = xfs * Xpws(DewPoint);
                double rH = PwvPpartialPressure * 100.0 / 100.0;
                HumidityRatio = 0.62198 * rH * 7000.0 / (atm - rH);
            }

            else if (xfs != 0.0)
            {
                double PwvPpartialPressure = xfs * Xpws(211.0);
                double rH = PwvPpartialPressure * 100.0 / 100.0;
                double tTrate = 0.62198 * rH * 7000.0 / (atm - rH);
                HumidityRatio = tTrate * DewPoint / 211.0;
            }
            if (SI == 1)
            {
                return HDGramsPerKilogram((float)(HumidityRatio));
            }
            else
            {
                return HumidityRatio;
            }
        }

        /// <summary>
        /// Converts parts per million by weight to parts per million by volume by dividing by the
        /// 0.62198 water-to-dry-air ratio used throughout the class, then truncates with
        /// Conversion.Int. Example: 10000 ppmW gives 16077 ppmV.
        /// </summary>
        public double HDppmV(double ppmW, int SI = 0)
        {
            double ppmV = Conversion.Int(ppmW / 0.62198);
            return ppmV;
        }

        /// <summary>
        /// Parts per million by weight from humidity ratio: grains divided by 7000 gives pounds of
        /// water per pound of dry air, which is multiplied by 1e6 and truncated. Example: 70 grains
        /// gives 10000 ppmW.
        /// </summary>
        public double HDppmW(double HumidityRatio, int SI = 0)
        {
            if (SI == 1)
            {
                HumidityRatio = HDGrainsPerPound((float)(HumidityRatio));
            }

            double ppmW = Conversion.Int(HumidityRatio / 7000.0 * 1000000.0);
            return ppmW;
        }

        /// <summary>
        /// Relative humidity in percent from dry bulb and humidity ratio. Up to 400 °F it uses a
        /// closed form: degree of saturation mu = W/Ws, then RH = mu / (1 − (1 − mu)·pws/p)·100,
        /// with pws the enhanced saturation pressure. Example: 70 °F and 54.6 grains at sea level
        /// give mu ≈ 0.495 and pws/p ≈ 0.025, so RH ≈ 50%. A negative humidity ratio returns 0, and
        /// the result is percent whether or not SI is set.
        /// </summary>
        public double HDRelativeHumidity(double DryBulb, double HumidityRatio, double Altitude, int SI = 0)
        {
            double RelativeHumidity = default;
            if (SI == 1)
            {
                DryBulb = HDFahrenheit((float)(DryBulb));
                HumidityRatio = HDGrainsPerPound((float)(HumidityRatio));
                Altitude = HDFeet((float)(Altitude));
            }

            double atm, XF, ThErrStep;
            int cnt;
            double TestY, TestYS;

            if (HumidityRatio >= 0.0)
            {
                atm = HDAtmosphericPressure(Altitude, 0);
                XF = XFs(atm, DryBulb);
                // The closed form needs a non-zero enhancement factor and a temperature inside the
                // range of Xpws.
                if (!(XF == 0.0) & DryBulb <= 400.0)
                {
                    double pwsapp;

                    pwsapp = XF * Xpws(DryBulb);
                    // Saturated humidity ratio in grains at this dry bulb and pressure, by the
                    // same formula as HDHumidityRatio_DB_RH at 100%.
                    TestYS = 0.62198 * pwsapp * 7000.0 / (atm - pwsapp);
                    double pvapp = pwsapp / atm;
                    TestY = HumidityRatio / TestYS;
                    RelativeHumidity = TestY / (1.0 - (1.0 - TestY) * pvapp) * 100.0;
                }
                else
                {
                    // Above 400 °F, where Xpws returns -9999, a trial RH is stepped up and passed
                    // to HDHumidityRatio_DB_RH until its result matches the target within 0.00001
                    // grains. Each overshoot undoes the step and divides it by 10, and at most
                    // 1000 passes run.
                    cnt = 0;
                    RelativeHumidity = 0.0;
                    ThErrStep = 1.0;
                    TestYS = 0.0;
                    while (!(Math.Abs(HumidityRatio - TestYS) <= 0.00001))
                    {
                        cnt = unchecked(cnt + 1);
                        if (cnt > 1000)
                        {
                            break;
                        }

                        RelativeHumidity = RelativeHumidity + ThErrStep;
                        TestYS = HDHumidityRatio_DB_RH(DryBulb, RelativeHumidity, Altitude);
                        if (TestYS >= HumidityRatio & ThErrStep <= 0.00001)
                        {
                            break;
                        }

                        if (TestYS > HumidityRatio)
                        {
                            RelativeHumidity = RelativeHumidity - ThErrStep;
                            ThErrStep = ThErrStep / 10.0;
                        }
                    }
                    // The trial value is scaled by 100 for the percent returned.
                    RelativeHumidity = RelativeHumidity * 100.0;
                }
            }
            return RelativeHumidity;
        }

        /// <summary>
        /// Specific volume in cubic feet per pound of dry air: 0.754·(T + 459.7)/P·(1 + W/4360),
        /// with P in inches of mercury from HDBarometricPressure. Example: 70 °F and 0 grains at
        /// sea level give 0.754·529.7/29.92 ≈ 13.35 ft3/lb, and 70 grains raises that by 1.6% to
        /// about 13.56. A negative humidity ratio, or a dry bulb at or below -460 °F, returns 0.
        /// </summary>
        public double HDSpecificVolume_DB_HR(double DryBulb, double HumidityRatio, double Altitude, int SI = 0)
        {
            double SpecificVolume = default;
            if (SI == 1)
            {
                DryBulb = HDFahrenheit((float)(DryBulb));
                HumidityRatio = HDGrainsPerPound((float)(HumidityRatio));
                Altitude = HDFeet((float)(Altitude));
            }
            double Pressure;
            Pressure = HDBarometricPressure(Altitude, 0);
            if (HumidityRatio >= 0.0 & DryBulb > -460.0)
            {
                SpecificVolume = 0.754 * (DryBulb + 459.7) / Pressure * (1.0 + HumidityRatio / 4360.0);
            }

            if (SI == 1)
            {
                SpecificVolume = HDCubicMetersPerKilogram((float)(SpecificVolume));
            }
            return SpecificVolume;
        }

        /// <summary>
        /// Specific volume per pound of dry air from moist-air density: 1/(ρ·(1 − W/7000)), divided
        /// by 0.999. Example: 0.075 lb/ft3 and 70 grains give 1/(0.075·0.99) ≈ 13.47, then ≈ 13.48
        /// ft3/lb. From 6900 grains up the moisture term is dropped, which keeps (1 − W/7000) away
        /// from zero; a zero or negative density returns 0.
        /// </summary>
        public double HDSpecificVolume_D_HR(double Density, double HumidityRatio, double Altitude, int SI = 0)
        {
            double SpecificVolume = default;
            if (SI == 1)
            {
                Density = HDPoundPerCubicFeet((float)(Density));
                HumidityRatio = HDGrainsPerPound((float)(HumidityRatio));
                Altitude = HDFeet((float)(Altitude));
            }
            if (Density > 0.0 & HumidityRatio < 6900.0)
            {
                SpecificVolume = 1.0 / (Density * (1.0 - HumidityRatio / 7000.0)) / 0.999;
            }
            else if (Density > 0.0)
            {
                SpecificVolume = 1.0 / Density / 0.999;
            }
            if (SI == 1)
            {
                SpecificVolume = HDCubicMetersPerKilogram((float)(SpecificVolume));
            }
            return SpecificVolume;
        }

        /// <summary>
        /// Vapour pressure at a dew point in inches of mercury: Xpws gives psia, which is divided
        /// by 0.491154 psi per inch. Example: 70 °F gives about 0.363 psia, so about 0.74 inHg.
        /// Above 400 °F a polynomial in the square, cube and fourth power of the temperature is
        /// used instead. SI takes °C and multiplies by 25.4, returning millimetres of mercury.
        /// </summary>
        public double HDVaporPressure(double DewPoint, int SI = 0)
        {
            double Pressure;
            if (SI == 1)
            {
                DewPoint = HDFahrenheit((float)(DewPoint));
            }
            if (DewPoint <= 400.0)
            {
                Pressure = Xpws(DewPoint) / 0.491154;
            }

            else
            {
                Pressure = 0.0007156710459 * Math.Pow(DewPoint, 2.0) + -7.50478977e-06 * Math.Pow(DewPoint, 3.0) + 3.392610272e-08 * Math.Pow(DewPoint, 4.0);
            }
            // The clamp catches the -9999 that Xpws returns below -148 °F, so such dew points give
            // 0.
            if (Pressure < 0.0)
            {
                Pressure = 0.0;
            }

            if (SI == 1)
            {
                Pressure = Pressure * 25.4;
            }
            return Pressure;
        }

        /// <summary>
        /// Finds the wet bulb whose HDHumidityRatio_DB_WB result matches the given humidity ratio
        /// at a fixed dry bulb. It starts at the dry bulb (the saturated case), or at half of it
        /// above 1600 °F, and steps down with a starting step of 0.1, 1, 10 or 100 °F chosen by dry
        /// bulb. A humidity ratio above saturation skips the search and leaves the result at 0
        /// before the SI step; a negative one returns 0 at once.
        /// </summary>
        public double HDWetBulb(double DryBulb, double HumidityRatio, double Altitude, int SI = 0)
        {
            double TempWb = default;
            double strtTdb;
            double usTemp;
            double dx;

            if (SI == 1)
            {
                DryBulb = HDFahrenheit((float)(DryBulb));
                HumidityRatio = HDGrainsPerPound((float)(HumidityRatio));
                Altitude = HDFeet((float)(Altitude));
            }

            if (HumidityRatio <= HDSATHumidityRatio(DryBulb, Altitude))
            {
                if (HumidityRatio < 0.0)
                {
                    return 0.0;
                }

                if (DryBulb <= 1600.0)
                {
                    TempWb = DryBulb;
                    // strtTdb carries the altitude into the HDHumidityRatio_DB_WB calls below.
                    strtTdb = Altitude;
                }

                else
                {
                    TempWb = DryBulb / 2.0;
                    strtTdb = Altitude;
                }

                // Example: a 75 °F dry bulb starts with 1 °F steps, so with 54.6 grains the search
                // runs 75, 74, 73 ... until the computed moisture drops below the target, then
                // backs up one step and continues at 0.1 °F.
                if (DryBulb >= 500.0)
                {
                    dx = 100.0;
                }
                else if (DryBulb >= 100.0)
                {
                    dx = 10.0;
                }
                else if (DryBulb >= 30.0)
                {
                    dx = 1.0;
                }
                else
                {
                    dx = 0.100;
                }

                usTemp = 999999999.0;

                while (!(dx < 0.00001))
                {
                    double testHumidityRatio = HDHumidityRatio_DB_WB(DryBulb, TempWb, strtTdb);

                    // The sentinel means there is no valid state at this wet bulb because it fell
                    // too low, so the last step is undone and refined.
                    if (testHumidityRatio == -9999.0)
                    {
                        TempWb = TempWb + dx;
                        dx = dx / 10.0;
                    }

                    else
                    {
                        double TestValue = Math.Abs(testHumidityRatio - HumidityRatio);
                        // Stops on a match within 0.0001 grains; the loop condition also ends it
                        // once dx falls below 0.00001.
                        if (TestValue <= 0.0001 | dx < 0.00001)
                        {
                            break;
                        }

                        // Too little moisture means the wet bulb is below the answer, so it steps
                        // back up and refines; too much means it keeps stepping down.
                        if (testHumidityRatio < HumidityRatio)
                        {
                            usTemp = TestValue;
                            TempWb = TempWb + dx;
                            dx = dx / 10.0;
                        }
                        else
                        {
                            TempWb = TempWb - dx;
                        }
                    }
                }
            }

            if (SI == 1)
            {
                TempWb = HDCelcius((float)(TempWb));
            }

            return TempWb;
        }

        /// <summary>
        /// Enhancement factor for water vapour in air: a multiplier of at least 1 applied to the
        /// saturation pressure from Xpws. It converts pressure to pascals and temperature to kelvin
        /// and builds temperature-dependent coefficients. It then solves a fixed-point equation in
        /// which the factor sets the fraction vm, vm feeds the long expression A7, and exp(A7)
        /// gives the next factor. Xpwsapp, HDHumidityRatio_DB_RH, HDHumidityRatio_DP,
        /// HDRelativeHumidity and XTdpapp all call it.
        /// </summary>
        public double XFs(double Atm, double t)
        {
            double xfsValue;
            double atm1 = 14.695948775513;
            double a, a0, A5, A7;
            double[] A = new double[11];
            double[] NM1 = new double[11];
            int i;
            double vb1, vb2, vg1, vg2, vr, vc, vg, vk;
            double v, vda, vdb, vdc, vdd, vo, vb, vaa, vm, vrt, xvv;
            double hb1, hb2, hg1, hg2, vp, va, vf, vl, vj, vh, vd, vi, vq, ve;

            // A5 is a quartic in t; when the working pressure is below 98% of it, the method
            // returns 1 without iterating.
            A5 = 1.9578E-08 * Math.Pow(t, 4.0) - 6.1977E-06 * Math.Pow(t, 3.0) + 0.0010557 * Math.Pow(t, 2.0) - 0.069597 * t + 1.5286;
            Atm = 14.803;
            if (Atm < 0.98 * A5)
            {
                return 1.0;
            }
            // a is the pressure in pascals, scaled from psia by 101325/14.696.
            a = Atm * 101325.0 / atm1;
            // v is the temperature in kelvin, floored at 173 K, which is about -148 °F, the lower
            // limit of Xpws.
            v = (t - 32.0) * 5.0 / 9.0 + 273.15;

            if (v < 173.0)
            {
                v = 173.0;
            }
            // vda is the saturation pressure at t, also converted to pascals.
            vda = Xpws(t) * 101325.0 / atm1;
            vb2 = 34.9568 - 6687.72 / v - 2.10141E+06 / v / v + 9.24746E+07 / Math.Pow(v, 3.0);
            vg2 = 1259.75 - 190905.0 / v + 63246700.0 / Math.Pow(v, 2.0);
            vo = 8314410.0;
            vb1 = 7E-09 - 1.47184E-09 * Math.Exp(1734.29 / v);
            vg1 = 1.04E-15 - 3.35297E-18 * Math.Exp(3645.09 / v);
            vdb = vo * v * vb1;
            vr = vo * vo * v * v * (vg1 + vb1 * vb1);
            vc = 32.366097 - 14113.8 / v - 1244535.0 / v / v - 2348789000.0 / Math.Pow(v, 4.0);
            vg = 482.737 + 105678.0 / v - 65639400.0 / v / v + 29444200000.0 / Math.Pow(v, 3.0) - 3193170000000.0 / Math.Pow(v, 4.0);
            vk = -1000000.0 * Math.Exp(-10.728876 + 3478.02 / v - 383383.0 / v / v + 33406000.0 / Math.Pow(v, 3.0));

            // A[0] = 0 marks that neither coefficient set applies, in which case vdc keeps the
            // linear value computed next.
            A[0] = 0.0;
            vdc = (8.875 + 0.0165 * v) / 100000000000.0;
            // There are two coefficient sets for a rational polynomial in v: one from 273.16 to
            // 373.16 K and one above 373.16 K.
            if (v >= 273.16 & v <= 373.16)
            {
                A[0] = 50.88496;
                A[1] = 0.6163813;
                A[2] = 0.001459187;
                A[3] = 0.00002008438;
                A[4] = -0.00000005847727;
                A[5] = 0.0000000004104110;
                A[6] = 0.01967348;
            }
            else if (v > 373.16)
            {
                A[0] = 50.884917;
                A[1] = 0.62590623;
                A[2] = 0.0013848668;
                A[3] = 0.000021603427;
                A[4] = -0.000000072087667;
                A[5] = 0.00000000046545054000000003;
                A[6] = 0.019859983;
            }
            // When a set was selected, vdc becomes (A0 + A1·v + ... + A5·v^5)/(1 + A6·v)/1e11.
            if (A[0] > 0)
            {
                vb = A[0];
                for (i = 1; i <= 5; i++)
                {
                    vb += A[i] * Math.Pow(v, i);
                }
                vdc = vb / (1.0 + A[6] * v) / 100000000000.0;
            }
            vaa = 0.0;
            // vaa stays 0 at or below 273.16 K; above that, two quadratic-root terms in 1000/v are
            // combined as a weighted harmonic mean with weights 0.22 and 0.78.
            if (v > 273.16)
            {
                hb1 = -0.0005943;
                hb2 = -0.147;
                hg1 = -0.0512;
                hg2 = -0.1076;
                vp = 0.8447;
                va = hb1;
                vf = hg1 * 1000 / v + hg2;
                vl = hb2 * Math.Pow(1000.0 / v, 2.0) + vp * 1000.0 / v - 1;
                vj = (-vf + Math.Sqrt(Math.Pow(vf, 2.0) - 4 * va * vl)) / 2 * va;
                vh = vj * Math.Log(10);
                vd = Math.Exp(vh);
                hb1 = -0.1021;
                hb2 = -0.1482;
                hg1 = -0.019;
                hg2 = -0.03741;
                vp = 0.851;
                va = hb1;
                vf = hg1 * 1000 / v + hg2;
                vl = hb2 * Math.Pow(1000.0 / v, 2.0) + vp * 1000.0 / v - 1;
                vi = (-vf + Math.Sqrt(Math.Pow(vf, 2.0) - 4 * va * vl)) / 2 * va;
                vq = vi * Math.Log(10);
                ve = Math.Exp(vq);
                vd = 1 / (0.22 / vd + 0.78 / ve);
                vaa = 0.0001 / vd / 101325;
            }
            // Below 273.16 K vdd is a quadratic in v; otherwise it is a linear term over a quintic
            // built from NM1. Either way it is then multiplied by 18015.28.
            if (v < 273.16)
            {
                vdd = 0.001070003 - 0.0000000249936 * v + 0.00000000037161100000000003 * v * v;
            }
            else
            {
                NM1[0] = -2403.360201;
                NM1[1] = -1.40758895;
                NM1[2] = 0.1068287657;
                NM1[3] = -0.0002914492351;
                NM1[4] = 0.000000373497936;
                NM1[5] = -0.00000000021203787;
                NM1[6] = -3.424442728;
                NM1[7] = 0.01619785;
                vdd = NM1[0];
                for (i = 1; i <= 5; i++)
                {
                    vdd += NM1[i] * Math.Pow(v, i);
                }
                vdd = (NM1[6] + NM1[7] * v) / vdd;
            }

            vdd *= 18015.28;
            vrt = vo * vo * v * v;
            // The iteration starts from a factor of 1 and has no pass limit; it ends only when the
            // change between passes drops below 1e-6.
            xfsValue = 1.0;
            while (true)
            {
                xvv = xfsValue;
                // vm is the fraction of the total pressure not taken by the enhanced vapour
                // pressure, and it changes each pass as the factor changes.
                vm = (a - xfsValue * vda) / a;
                A7 = ((1 + vdc * vda) * (a - vda) - 0.5 * vdc * (Math.Pow(a, 2.0) - Math.Pow(vda, 2.0))) * vdd * vo * v;
                A7 = A7 + Math.Log(1 - vaa * vm * a) * vrt;
                A7 = A7 + Math.Pow(vm, 2.0) * a * vb2 * vo * v;
                A7 = A7 - 2 * Math.Pow(vm, 2.0) * a * vc * vo * v;
                A7 = A7 - (a - vda - vm * vm * a) * vdb * vo * v;
                A7 = A7 + Math.Pow(vm, 3.0) * a * a * vg2;
                A7 = A7 + 3 * vm * vm * (1 - 2 * vm) * a * a * 0.5 * vg;
                A7 = A7 - 3 * vm * vm * (1 - vm) * a * a * vk;
                A7 = A7 - ((1 + 2 * vm) * Math.Pow(1 - vm, 2.0) * a * a - vda * vda) * 0.5 * vr;
                A7 = A7 - vm * vm * (1 - 3 * vm) * (1 - vm) * a * a * vb2 * vdb;
                A7 = A7 - 2 * Math.Pow(vm, 3.0) * (2 - 3 * vm) * a * a * vb2 * vc;
                A7 = A7 + 6 * vm * vm * Math.Pow(1 - vm, 2.0) * a * a * vdb * vc;
                A7 = A7 - 3 * Math.Pow(vm, 4.0) * a * a * 0.5 * vb2 * vb2;
                A7 = A7 - 2 * vm * vm * (1 - vm) * (1 - 3 * vm) * a * a * vc * vc;
                A7 = A7 - (vda * vda - (1 + 3 * vm) * Math.Pow(1 - vm, 3.0) * a * a) * 0.5 * vdb * vdb;
                // Dividing by (vo·v)² puts A7 in the form whose exponential is the factor itself.
                A7 = A7 / vo / vo / v / v;
                xfsValue = Math.Exp(A7);
                if (Math.Abs(xvv - xfsValue) < 0.000001)
                {
                    break;
                }
            }
            // Results below 1 are raised to 1, so the factor never lowers the saturation pressure.
            if (xfsValue > 1.0)
            {
                a0 = xfsValue;
            }
            else
            {
                a0 = 1.0;
            }
            xfsValue = a0;
            return xfsValue;
        }

        /// <summary>
        /// Finds the temperature whose enhanced saturation pressure equals pwsapp by fixed-point
        /// iteration. XTdp turns the current pressure guess into a temperature, the enhancement
        /// factor at that temperature divides pwsapp to give the next guess, and this repeats until
        /// the relative change is under 1e-6. The answer is the last temperature from XTdp.
        /// </summary>
        public double XTdpapp(double Atm, double pwsapp)
        {
            double Tdpapp;
            double dtSlope;
            double temp;
            double pwssa;
            double xfs;
            double smSlope;
            // The first guess treats pwsapp as if it were not enhanced.
            temp = pwsapp;
            double pvapp;
            pwssa = XTdp(temp);
            xfs = XFs(Atm, pwssa);
            temp = pwsapp / xfs;

            dtSlope = 1.0;
            while (!(dtSlope < 0.000001))
            {
                pwssa = XTdp(temp);
                xfs = XFs(Atm, pwssa);
                pvapp = pwsapp / xfs;
                smSlope = 1.0;

                // The change is measured relative to the guess, but against 1 when the guess is 1
                // or smaller, so very small pressures are judged on absolute change.
                if (temp > smSlope)
                {
                    smSlope = temp;
                }

                dtSlope = Math.Abs((temp - pvapp) / smSlope);
                temp = pvapp;
            }

            Tdpapp = pwssa;
            return Tdpapp;
        }

        /// <summary>
        /// Saturation pressure of water vapour in psia at a temperature in °F, as exp(c/T + d + e·T
        /// + f·T^2 + g·T^3 + h·T^4 + i·ln T), with T in Rankine (°F + 459.67). Below 32 °F the
        /// coefficient set is for ice and includes the T^4 term; from 32 °F up it is for liquid
        /// water, with h = 0. Example: 70 °F gives about 0.363 psia. Outside -148..400 °F it
        /// returns -9999, which callers clamp or test.
        /// </summary>
        public double Xpws(double temp)
        {
            double tempvar;
            double c, d, e, f, g, h, i;
            double maxTemp = 400.0;
            double exp;
            double tk;
            if (temp < -148.0 | temp > maxTemp)
            {
                tempvar = -9999.0;
            }

            else
            {
                tk = temp + 459.67;
                if (temp < 32.0)
                {
                    c = -10214.165;
                    d = -4.8932428;

                    e = -0.0053765794;
                    f = 1.9202377E-07;
                    g = 3.5575832E-10;
                    h = -9.0344688E-14;
                    i = 4.1635019;
                }

                else
                {
                    c = -10440.397;
                    d = -11.29465;
                    e = -0.027022355;
                    f = 1.289036E-05;
                    g = -2.4780681E-09;
                    h = 0.0;
                    i = 6.5459673;
                }
                exp = c / tk + d + e * tk + f * Math.Pow(tk, 2.0) + g * Math.Pow(tk, 3.0);
                exp = exp + h * Math.Pow(tk, 4.0) + i * Math.Log(tk);
                tempvar = Math.Exp(exp);
            }
            return tempvar;
        }

        /// <summary>
        /// Inverse of Xpws: the temperature in °F whose saturation pressure is pws. The first guess
        /// comes from a quadratic in the log of the pressure in inches of mercury (pws·2.036). It
        /// is then refined by the secant method in Rankine until the correction is under 1e-5
        /// degrees, the pressures stop changing, or 1000 passes have run.
        /// </summary>
        public double XTdp(double pws)
        {
            double dryBulb;
            double i;
            double maxTemp;
            double TempVar1;
            double TempVar2;
            double TempVar3;
            double tt;
            double t;
            int cnt;
            double dt;
            double A, C, D, E;

            tt = 459.67;

            maxTemp = 392.0;
            TempVar3 = -148.0;
            TempVar1 = Xpws(TempVar3);
            // Below the pressure at -148 °F a closed form in pressure replaces the iteration; it
            // gives -459.67 °F at zero pressure.
            if (pws < TempVar1)
            {
                dryBulb = (TempVar3 + tt) / (TempVar1 - pws) * pws - tt;
            }
            else
            {
                TempVar2 = Xpws(maxTemp);
                // Pressures above the 392 °F value are capped at 392 °F.
                if (pws > TempVar2)
                {
                    dryBulb = maxTemp;
                }

                else
                {
                    i = Math.Log(pws * 2.036);

                    // The two fits for the guess meet at 0.08865 psia.
                    if (pws >= 0.08865)
                    {
                        A = 79.047 + 30.579 * i + 1.8893 * i * i;
                    }
                    else
                    {
                        A = 71.98 + 24.873 * i + 0.87 * i * i;
                    }
                    C = A + tt;
                    D = C;
                    TempVar1 = Xpws(D - tt);
                    // The first secant point is one degree below the guess.
                    dt = -1.0;
                    cnt = 0;
                    while (true)
                    {
                        cnt = unchecked(cnt + 1);
                        E = C + dt;
                        D = E;
                        TempVar2 = Xpws(D - tt);
                        if (TempVar2 - TempVar1 == 0.0)
                        {
                            t = E;
                            break;
                        }

                        // Secant step: the slope between the last two points projects the
                        // temperature change that would bring the pressure to pws.
                        dt = (E - C) / (TempVar2 - TempVar1) * (pws - TempVar2);
                        if (Math.Abs(dt) < 0.00001)
                        {
                            t = E;
                            break;
                        }

                        C = E;
                        TempVar1 = TempVar2;
                        if (cnt > 1000)
                        {
                            t = E;
                            break;
                        }
                    }

                    dryBulb = t - tt;
                }
            }
            return dryBulb;
        }

        /// <summary>
        /// Enhanced saturation pressure in psia, XFs times Xpws at the same temperature; XTdpapp
        /// performs the inverse.
        /// </summary>
        public double Xpwsapp(double Atm, double Tf)
        {
            double pwsapp;
            double xfs;
            xfs = XFs(Atm, Tf);
            pwsapp = xfs * Xpws(Tf);
            return pwsapp;
        }
        /// <summary>
        /// A General routine that converts Grains/Ft3 to G/M3
        /// </summary>
        public float HDGramsPerCubicMeter(float GrainsPerCubicFeet)
        {
            // Multiplies by 35.314 ft3 per m3 and divides by 7·2.20462 ≈ 15.43 grains per gram.
            // Example: 5 grains/ft3 gives about 11.44 g/m3.
            float gm;
            double ft3m3 = 35.31445483391204;
            double gg = 7.0;
            double kgpl = 2.20462;
            gm = (float)(GrainsPerCubicFeet * ft3m3 / gg / kgpl);
            return gm;
        }
        /// <summary>
        /// Inverse of HDGramsPerCubicMeter: g/m3 times 15.43 grains per gram over 35.314 ft3 per
        /// m3, so 11.44 g/m3 gives back about 5 grains/ft3.
        /// </summary>
        public float HDGrainsPerCubicFeet(float GramsPerCubicMeter)
        {
            float gf;
            double ft3m3 = 35.31445483391204;
            double gg = 7.0;
            double kgpl = 2.20462;
            gf = (float)(GramsPerCubicMeter * kgpl * gg / ft3m3);
            return gf;
        }
        /// <summary>
        /// Litres per second to cubic feet per minute: times 60 seconds, over 28.317 litres per
        /// cubic foot. Example: 471.9 L/s gives about 1000 cfm.
        /// </summary>
        public float HDcfm(float LiterPerSecond)
        {
            float cf;
            double lft3 = 28.31701649375917;
            cf = (float)(LiterPerSecond * 60.0F / lft3);
            return cf;
        }

        /// <summary>
        /// Cubic feet per minute to litres per second: 0.028317 m3 per ft3, times 1000 litres per
        /// m3, over 60 seconds, so 1000 cfm gives about 471.9 L/s.
        /// </summary>
        public float HDLiterPerSecond(float CFM)
        {
            float ls;
            double m3ft3 = 0.02831701649375917;
            ls = (float)(CFM * m3ft3 * 1000.0 / 60.0);
            return ls;
        }
        /// <summary>
        /// Pounds per hour to kilograms per hour at 2.20462 lb per kg; 1000 lb/h gives about 453.6
        /// kg/h.
        /// </summary>
        public float HDKilogramPerHour(float PoundPerHour)
        {
            float kg_l;
            double kgpl = 2.20462;
            kg_l = (float)(PoundPerHour / kgpl);
            return kg_l;
        }
        /// <summary>
        /// Kilograms to pounds per hour, the inverse of HDKilogramPerHour.
        /// </summary>
        public float HDPoundPerHour(float KilogramPerHour)
        {
            float pl_k;
            double kgpl = 2.20462;
            pl_k = (float)(KilogramPerHour * kgpl);
            return pl_k;
        }
        /// <summary>
        /// Per-minute counterpart of HDKilogramPerHour; the same 2.20462 factor applies because
        /// only the mass unit changes.
        /// </summary>
        public float HDKilogramPerMin(float PoundPerMin)
        {
            float kg_l;
            double kgpl = 2.20462;
            kg_l = (float)(PoundPerMin / kgpl);
            return kg_l;
        }
        /// <summary>
        /// Per-minute counterpart of HDPoundPerHour.
        /// </summary>
        public float HDPoundPerMin(float KilogramPerMin)
        {
            float pl_k;
            double kgpl = 2.20462;
            pl_k = (float)(KilogramPerMin * kgpl);
            return pl_k;
        }
        /// <summary>
        /// Feet to metres at exactly 0.3048 m per foot, with a single-precision result.
        /// </summary>
        public float HDMeter(float Feet)
        {
            float m_f;
            m_f = (float)(Feet * 0.3048);
            return m_f;
        }
        /// <summary>
        /// Metres to feet; each SI altitude input in the class passes through here, so 1524 m
        /// becomes 5000 ft.
        /// </summary>
        public float HDFeet(float Meter)
        {
            float f_m;
            f_m = (float)(Meter / 0.3048);
            return f_m;
        }
        /// <summary>
        /// psia to kPa, taking 14.696 psia as 101.325 kPa; 12.23 psia gives about 84.3 kPa.
        /// </summary>
        public float HDKiloPascalAtm(float PoundPerSquareInch)
        {
            float kp_p;
            double AltPSIAconstant = 14.695948775513;
            double AltKPAconstant = 101.325;
            kp_p = (float)(PoundPerSquareInch * AltKPAconstant / AltPSIAconstant);
            return kp_p;
        }
        /// <summary>
        /// kPa to psia, the inverse of HDKiloPascalAtm.
        /// </summary>
        public float HDPoundPerSquareInch(float KiloPascal)
        {
            float p_k;
            double AltPSIAconstant = 14.695948775513;
            double AltKPAconstant = 101.325;
            p_k = (float)(KiloPascal * AltPSIAconstant / AltKPAconstant);
            return p_k;
        }
        /// <summary>
        /// Inches of mercury to kPa, taking 29.921 inHg as 101.325 kPa; 24.90 inHg gives about 84.3
        /// kPa.
        /// </summary>
        public float HDKiloPascalBar(float InchesOfMercury)
        {
            float kp;
            double AltBPconstant = 29.921;
            double AltKPAconstant = 101.325;
            kp = (float)(InchesOfMercury * AltKPAconstant / AltBPconstant);
            return kp;
        }
        /// <summary>
        /// kPa to inches of mercury, the inverse of HDKiloPascalBar.
        /// </summary>
        public float HDInchesOfMercury(float KiloPascal)
        {
            float Hg;
            double AltBPconstant = 29.921;
            double AltKPAconstant = 101.325;
            Hg = (float)(KiloPascal * AltBPconstant / AltKPAconstant);
            return Hg;
        }
        /// <summary>
        /// lb/ft3 to kg/m3: times 35.314 ft3 per m3, over 2.20462 lb per kg. Example: 0.075 lb/ft3
        /// gives about 1.201 kg/m3.
        /// </summary>
        public float HDKgPerCubicMeter(float PoundPerCubicFeet)
        {
            float kg_m;
            double ft3m3 = 35.31445483391204;
            double kgpl = 2.20462;
            kg_m = (float)(PoundPerCubicFeet * ft3m3 / kgpl);
            return kg_m;
        }
        /// <summary>
        /// kg/m3 to lb/ft3, the inverse of HDKgPerCubicMeter; HDSpecificVolume_D_HR uses it for SI
        /// density input.
        /// </summary>
        public float HDPoundPerCubicFeet(float KgPerCubicMeter)
        {
            float pl_f;
            double ft3m3 = 35.31445483391204;
            double kgpl = 2.20462;
            pl_f = (float)(KgPerCubicMeter * kgpl / ft3m3);
            return pl_f;
        }
        /// <summary>
        /// Divides Btu per hour by 3.413, so 3413 Btu/h returns 1000.
        /// </summary>
        public float HDWatts(float BtuPerHour)
        {
            float W;
            double BTUkW = 3.413;
            W = (float)(BtuPerHour / BTUkW);
            return W;
        }
        /// <summary>
        /// Multiplies by 3.413, the inverse of HDWatts.
        /// </summary>
        public float HDBtuPerHour(float Watts)
        {
            float BTU;
            double BTUkW = 3.413;
            BTU = (float)(Watts * BTUkW);
            return BTU;
        }
        /// <summary>
        /// kW to tons of refrigeration: 3413 Btu/h per kW over 12000 Btu/h per ton. Example: 3.516
        /// kW gives about 1.0 ton.
        /// </summary>
        public float HDTons(float kW)
        {
            float tons;
            tons = kW * 3413.0F / 12000.0F;
            return tons;
        }
        /// <summary>
        /// Tons to kW, the inverse of HDTons; 1 ton gives about 3.516 kW.
        /// </summary>
        public float HDkW(float Tons)
        {
            float kW;
            kW = Tons * 12000.0F / 3413.0F;
            return kW;
        }
        /// <summary>
        /// Subtracts 7.712, multiplies by 2.326 and divides by 1000; an input of 17.712 gives
        /// 0.02326.
        /// </summary>
        public float HDhPerWsi(float BtuPerPoundPERlbWPerlbA)
        {
            float KJ_K;
            KJ_K = (float)((BtuPerPoundPERlbWPerlbA - 7.712) * 2.326 / 1000.0);
            return KJ_K;
        }
        /// <summary>
        /// kJ/kg to Btu/lb at 2.326 kJ/kg per Btu/lb, adding 7.68 so that 0 kJ/kg corresponds to
        /// 7.68 Btu/lb. Every SI enthalpy input goes through it; 49.5 kJ/kg gives about 28.96
        /// Btu/lb.
        /// </summary>
        public float HDBtuPerPound(float KJPerKilogram)
        {
            float Btu_KJ;
            Btu_KJ = (float)(KJPerKilogram / 2.326 + 7.68);
            return Btu_KJ;
        }
        /// <summary>
        /// Inverse of HDBtuPerPound, used for SI enthalpy output: 28.94 Btu/lb gives (28.94 −
        /// 7.68)·2.326 ≈ 49.45 kJ/kg.
        /// </summary>
        public float HDKJPerKilogram(float BtuPerPound)
        {
            float KJ_Btu;
            KJ_Btu = (float)((BtuPerPound - 7.68) * 2.326);
            return KJ_Btu;
        }
        /// <summary>
        /// g/kg to grains per pound: 7000 grains per pound over 1000 g per kg gives the factor 7,
        /// so 10 g/kg is 70 grains.
        /// </summary>
        public float HDGrainsPerPound(float GramsPerKilogram)
        {
            float grainsPerPound;
            grainsPerPound = GramsPerKilogram * 7.0F;
            return grainsPerPound;
        }
        /// <summary>
        /// Grains per pound to g/kg by dividing by 7; every SI humidity-ratio output goes through
        /// it.
        /// </summary>
        public float HDGramsPerKilogram(float GrainsPerPound)
        {
            float gramsPerKilogram;
            gramsPerKilogram = GrainsPerPound / 7.0F;
            return gramsPerKilogram;
        }
        /// <summary>
        /// m3/kg to ft3 per pound: divides by 2.20462 lb per kg and by 0.028317 m3 per ft3.
        /// Example: 0.8305 m3/kg gives about 13.30 ft3/lb.
        /// </summary>
        public float HDCubicFeetPerPound(float CubicMetersPerKilogram)
        {
            float F_M;
            double ft3M3;
            double kgLB;
            ft3M3 = 0.02831701649375917;
            kgLB = 2.20462;
            F_M = (float)(CubicMetersPerKilogram / kgLB / ft3M3);
            return F_M;
        }
        /// <summary>
        /// ft3 per pound to m3/kg, the inverse of HDCubicFeetPerPound.
        /// </summary>
        public float HDCubicMetersPerKilogram(float CubicFeetPerPound)
        {
            float M_F;
            double ft3M3;
            double kgLB;
            ft3M3 = 0.02831701649375917;
            kgLB = 2.20462;
            M_F = (float)(CubicFeetPerPound * ft3M3 * kgLB);
            return M_F;
        }
        /// <summary>
        /// Celsius to Fahrenheit in single precision; every SI temperature input passes through it.
        /// </summary>
        public float HDFahrenheit(float Celcius)
        {
            float fah;
            fah = Celcius * 9.0f / 5.0f + 32.0f;
            return fah;
        }
        /// <summary>
        /// Fahrenheit to Celsius; SI temperature results leave through it, and 75 °F gives about
        /// 23.9 °C.
        /// </summary>
        public float HDCelcius(float Fahrenheit)
        {
            float cel;
            cel = (Fahrenheit - 32.0f) * 5.0f / 9.0f;
            return cel;
        }
        /// <summary>
        /// Gallons to litres per hour at 3.785 litres per gallon.
        /// </summary>
        public float HDLitersPerHour(float GallonsPerHour)
        {
            float V_G;
            double l_g = 3.785;
            V_G = (float)(GallonsPerHour * l_g);
            return V_G;
        }
        /// <summary>
        /// Litres to gallons per hour, the inverse of HDLitersPerHour.
        /// </summary>
        public float HDGallonsPerHour(float LitersPerHour)
        {
            float G_V;
            double l_g = 3.785;
            G_V = (float)(LitersPerHour / l_g);
            return G_V;
        }
        /// <summary>
        /// Determines total, sensible and latent heat when an air stream
        /// changes in state from entering conditions by mixing with
        /// a dehumidified air stream, or a reheat coil, to produce
        /// Leaving conditions.  Leaving Condition must lie to the right
        /// of entering condition.  If the entering condition is at a saturated condition.
        /// the resulting leaving condition may not be at the coincident saturation point.
        /// </summary>
        /// <param name="Altitude">an Altitude in feet</param>
        /// <param name="Airflow">An airflow in a unit as specified by airfow basis</param>
        /// <param name="EAT_DryBulb">The entering dry bulb temperature in deg F</param>
        /// <param name="EAT_WetBulb">The entering wet bulb temperature in deg F</param>
        /// <param name="LAT_DryBulb">The leaving dry bulb temperature in deg F</param>
        /// <param name="LAT_WetBulb">The leaving wet bulb temperature in deg F</param>
        /// <param name="MassFlowBasis">
        /// [e]ntering dry bulb is assumed to be representative of the process air stream
        /// [l]eaving dry bulb is assumed to be representative of the process air stream
        /// [s]tandard air. processes air at 0.075 lb/cu.ft are assumed to be representative of the process air stream
        /// </param>
        public double HDProcessSolve1(long Altitude, long Airflow, double EAT_DryBulb, double EAT_WetBulb, double LAT_DryBulb, double LAT_WetBulb, string MassFlowBasis, ref long TotalHeat, ref long SensibleHeat, ref long LatentHeat)
        {
            // The return value stays 0 on every path; the loads come back through the three ref
            // arguments. With airflow in cfm, cfm × lb/ft3 × 60 gives lb/h, so the loads come out
            // in Btu per hour.
            double result = default;

            double EAT_HR;
            double LAT_HR;
            double DryAirDensity;
            double LAT_Density;
            long lDaMassFlow;
            double EAT_TotalEnth;
            double ST_Enth;
            double eSE;
            double iSE;

            // Humidity ratios in grains come from the dry and wet bulbs, and every later property
            // uses them with the given altitude.
            LAT_HR = HDHumidityRatio_DB_WB(LAT_DryBulb, LAT_WetBulb, Altitude);

            EAT_HR = HDHumidityRatio_DB_WB(EAT_DryBulb, EAT_WetBulb, Altitude);
            DryAirDensity = HDDensity2(EAT_DryBulb, EAT_HR, Altitude);
            LAT_Density = HDDensity2(LAT_DryBulb, LAT_HR, Altitude);
            EAT_TotalEnth = HDEnthalpy(EAT_DryBulb, EAT_HR, Altitude);
            ST_Enth = HDEnthalpy(LAT_DryBulb, LAT_HR, Altitude);

            // Only the first letter of MassFlowBasis counts, upper-cased, so "entering", "E" and
            // "e" all select the entering density. Any other letter returns 0 and leaves the ref
            // arguments unchanged.
            if (Strings.UCase(Strings.Left(MassFlowBasis, 1)) == "E")
            {
                // Mass flow in pounds per hour is airflow times density times 60. Because of
                // checked, a result too large for a long throws OverflowException instead of
                // wrapping. Example: 1000 cfm at 0.075 lb/ft3 gives 4500 lb/h.
                lDaMassFlow = checked((long)Math.Round(Airflow * DryAirDensity * 60));
            }

            else if (Strings.UCase(Strings.Left(MassFlowBasis, 1)) == "L")
            {
                lDaMassFlow = checked((long)Math.Round(Airflow * LAT_Density * 60));
            }

            else if (Strings.UCase(Strings.Left(MassFlowBasis, 1)) == "S")
            {
                // The standard basis uses a fixed 0.075 lb/ft3 whatever the state.
                lDaMassFlow = checked((long)Math.Round(Airflow * 0.075 * 60));
            }

            else
            {
                return result;
            }

            // The total load is mass flow times the change in enthalpy; 4500 lb/h and a 2 Btu/lb
            // rise give 9000.
            TotalHeat = checked((long)Math.Round(lDaMassFlow * (ST_Enth - EAT_TotalEnth)));
            // The sensible part is measured between the two dry bulbs at one moisture level: the
            // leaving humidity ratio when moisture falls or stays the same, otherwise the entering
            // one.
            if (LAT_HR <= EAT_HR)
            {
                eSE = HDEnthalpy(EAT_DryBulb, LAT_HR, Altitude);
                SensibleHeat = checked((long)Math.Round(lDaMassFlow * (ST_Enth - eSE)));
            }

            else
            {
                iSE = HDEnthalpy(LAT_DryBulb, EAT_HR, Altitude);
                SensibleHeat = checked((long)Math.Round(lDaMassFlow * (iSE - EAT_TotalEnth)));
            }

            // The latent load is what remains, so the three outputs always add up exactly.
            LatentHeat = checked(TotalHeat - SensibleHeat);

            return result;
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining | System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)]
        public double HDSystemSolve1(long Altitude, long OA_Airflow, double OA_DryBulb, double OA_WetBulb, long SA_Airflow, double RA_DryBulb, double RA_WetBulb, long ZONE_TotalCooling, long ZONE_SensibleCooling)
        {
            // Returns 0. Its outputs go only to HDSystemSolve1.csv, which is created in the
            // current working directory and overwritten on each call, as alternating label and
            // value lines with a unit after a comma. Flow inputs are cfm, so airmass values are in
            // pounds per hour and loads in Btu per hour.
            double result = default;

            double OA_HumidityRatio;
            double OA_SpecificVolume;
            double OA_Density;
            double OA_Airmass;
            double OA_RelativeHumidity;
            double OA_Enthalpy;
            double OA_DewPoint;
            double OA_PwPartialPressure;
            long RA_Airflow;
            double RA_Airmass;
            long MIX_Airflow;
            double MIX_Airmass;
            double RA_HumidityRatio;
            double RA_SpecificVolume;
            double RA_Density;
            double RA_Enthalpy;
            double RA_RelativeHumidity;
            double RA_DewPoint;
            double RA_PwPartialPressure;
            double MIX_HumidityRatio;
            double MIX_DryBulb;
            double MIX_WetBulb;
            double MIX_SpecificVolume;
            double MIX_Density;
            double MIX_Enthalpy;
            double MIX_RelativeHumidity;
            double MIX_DewPoint;
            double MIX_PwPartialPressure;
            double ExitSA_DryBulb;
            double ExitSA_WetBulb;
            double ExitSA_HumidityRatio;
            double ExitSA_SpecificVolume;
            double ExitSA_Density;
            double ExitSA_Enthalpy;
            double ExitSA_RelativeHumidity;
            double ExitSA_DewPoint;
            double ExitSA_PwPartialPressure;
            double ExitSA_HumidityRatioPrev;
            double ExitSA_Dew_Enthalpy;
            double ExitSA_Sat_Enthalpy;
            double ExitSA_DewPoint_Enthalpy = 0.0;
            double SA_Airmass;
            double SENS_Cooling = 0.0;
            double SHR_Process;
            double SHR_Optimized;
            double OPT_SensibleCooling;
            float tHrATSat;
            double TOT_Cooling = 0.0;
            double tHEnthalpy;
            double tdp;
            float tstep;
            float DevSHR_Optimized;
            float DevCoolingCapacity_Optimized;
            double DLt;
            double DxCoil_Temp;
            double DxCoil_Step;
            double DxCoil_HumidityRatio = 0.0;

            // Outdoor-air state from dry and wet bulb; its airmass is cfm times moist-air density
            // times 60.
            OA_HumidityRatio = HDHumidityRatio_DB_WB(OA_DryBulb, OA_WetBulb, Altitude);

            OA_SpecificVolume = HDSpecificVolume_DB_HR(OA_DryBulb, OA_HumidityRatio, Altitude);
            OA_Density = HDDensity2(OA_DryBulb, OA_HumidityRatio, Altitude);
            OA_Airmass = OA_Airflow * OA_Density * 60;
            OA_RelativeHumidity = HDRelativeHumidity(OA_DryBulb, OA_HumidityRatio, Altitude);
            OA_Enthalpy = HDEnthalpy(OA_DryBulb, OA_HumidityRatio, Altitude);
            OA_DewPoint = HDDewPoint(OA_HumidityRatio, Altitude);
            OA_PwPartialPressure = HDVaporPressure(OA_DewPoint);
            // The writer opens here and stays open until the end of the method. Conversion.Str
            // writes positive numbers with a leading space, which Strings.Trim removes.
            var _fp = new System.IO.StreamWriter("HDSystemSolve1.csv", false); _fp.WriteLine("OA Specific Volume"); _fp.WriteLine(Strings.Trim(Conversion.Str(OA_SpecificVolume)) + ",cu.ft./lb"); _fp.WriteLine("OA Humidity Ratio"); _fp.WriteLine(Strings.Trim(Conversion.Str(OA_HumidityRatio)) + ",grains/lb"); _fp.WriteLine("OA Density"); _fp.WriteLine(Strings.Trim(Strings.Format(OA_Density, "0.00000")) + ",lb/cu.ft."); _fp.WriteLine("OA Relative Humidity"); _fp.WriteLine(Strings.Trim(Conversion.Str(OA_RelativeHumidity)) + ",%"); _fp.WriteLine("OA Enthalpy"); _fp.WriteLine(Strings.Trim(Conversion.Str(OA_Enthalpy)) + ",btu/lb"); _fp.WriteLine("OA Dew Point"); _fp.WriteLine(Strings.Trim(Conversion.Str(OA_DewPoint)) + ",deg F."); _fp.WriteLine("OA Vapor Pressure"); _fp.WriteLine(Strings.Trim(Conversion.Str(OA_PwPartialPressure)) + ",in. HG");

            // Return airflow is supply minus outdoor airflow, so an outdoor flow larger than the
            // supply gives a negative return mass.
            RA_Airflow = SA_Airflow - OA_Airflow;
            RA_HumidityRatio = HDHumidityRatio_DB_WB(RA_DryBulb, RA_WetBulb, Altitude);
            RA_SpecificVolume = HDSpecificVolume_DB_HR(RA_DryBulb, RA_HumidityRatio, Altitude);
            RA_Density = HDDensity2(RA_DryBulb, RA_HumidityRatio, Altitude);
            RA_Enthalpy = HDEnthalpy(RA_DryBulb, RA_HumidityRatio, Altitude);
            RA_Airmass = RA_Airflow * RA_Density * 60;
            RA_RelativeHumidity = HDRelativeHumidity(RA_DryBulb, RA_HumidityRatio, Altitude);
            RA_DewPoint = HDDewPoint(RA_HumidityRatio, Altitude);
            RA_PwPartialPressure = HDVaporPressure(RA_DewPoint);
            _fp.WriteLine("RA Airflow"); _fp.WriteLine(Strings.Trim(Conversion.Str(RA_Airflow)) + ",cfm"); _fp.WriteLine("RA Humidty Ratio"); _fp.WriteLine(Strings.Trim(Conversion.Str(RA_HumidityRatio)) + ",grains/lb"); _fp.WriteLine("RA Specific Volume"); _fp.WriteLine(Strings.Trim(Conversion.Str(RA_SpecificVolume)) + ",cu.ft./lb"); _fp.WriteLine("RA Density"); _fp.WriteLine(Strings.Trim(Strings.Format(RA_Density, "0.00000")) + ",lb/cu.ft."); _fp.WriteLine("RA Enthalpy"); _fp.WriteLine(Strings.Trim(Conversion.Str(RA_Enthalpy)) + ",btu/lb"); _fp.WriteLine("RA Relative Humidity"); _fp.WriteLine(Strings.Trim(Conversion.Str(RA_RelativeHumidity)) + ",%"); _fp.WriteLine("RA Dew Point"); _fp.WriteLine(Strings.Trim(Conversion.Str(RA_DewPoint)) + ",deg F."); _fp.WriteLine("RA Vapor Pressure"); _fp.WriteLine(Strings.Trim(Conversion.Str(RA_PwPartialPressure)) + ",in. HG");
            MIX_Airflow = SA_Airflow;
            MIX_Airmass = OA_Airmass + RA_Airmass;
            // Mixed humidity ratio and dry bulb are mass-weighted averages. Example: 1000 lb/h at
            // 100 °F mixed with 3000 lb/h at 75 °F gives 81.25 °F.
            MIX_HumidityRatio = (OA_Airmass * OA_HumidityRatio + RA_Airmass * RA_HumidityRatio) / (OA_Airmass + RA_Airmass);
            MIX_DryBulb = (OA_Airmass * OA_DryBulb + RA_Airmass * RA_DryBulb) / (OA_Airmass + RA_Airmass);
            // The wet bulb, volume, density, enthalpy, RH and dew point of the mixture all follow
            // from that dry bulb and humidity ratio.
            MIX_WetBulb = HDWetBulb(MIX_DryBulb, MIX_HumidityRatio, Altitude);
            MIX_SpecificVolume = HDSpecificVolume_DB_HR(MIX_DryBulb, MIX_HumidityRatio, Altitude);
            MIX_Density = HDDensity2(MIX_DryBulb, MIX_HumidityRatio, Altitude);
            MIX_Enthalpy = HDEnthalpy(MIX_DryBulb, MIX_HumidityRatio, Altitude);
            MIX_RelativeHumidity = HDRelativeHumidity(MIX_DryBulb, MIX_HumidityRatio, Altitude);
            MIX_DewPoint = HDDewPoint(MIX_HumidityRatio, Altitude);
            MIX_PwPartialPressure = HDVaporPressure(MIX_DewPoint);
            // DLt is the zone latent load, total minus sensible.
            DLt = ZONE_TotalCooling - ZONE_SensibleCooling;
            tstep = 1.0F;
            DevCoolingCapacity_Optimized = 0.0F;
            // Finds the dry-bulb change DevCoolingCapacity_Optimized (negative for cooling) whose
            // sensible enthalpy difference, taken at the saturated humidity ratio of the shifted
            // temperature and multiplied by mixed airmass, matches the zone sensible load. It
            // steps down by 1 °F; on passing the load it undoes the step and divides it by 10,
            // until the step is 0.001.
            while (!(tstep <= 0.001))
            {
                tHEnthalpy = HDEnthalpy(RA_DryBulb, HDHumidityRatio_DB_WB(RA_DryBulb + DevCoolingCapacity_Optimized, RA_DryBulb + DevCoolingCapacity_Optimized, Altitude), Altitude);
                tHrATSat = (float)HDEnthalpy((RA_DryBulb + DevCoolingCapacity_Optimized), HDHumidityRatio_DB_WB(RA_DryBulb + DevCoolingCapacity_Optimized, RA_DryBulb + DevCoolingCapacity_Optimized, Altitude), Altitude);
                // A negative enthalpy at the shifted temperature also counts as passing the
                // target, which stops the search from running into very cold states.
                if (MIX_Airmass * (tHEnthalpy - tHrATSat) > ZONE_SensibleCooling | tHrATSat < 0.0F)
                {
                    DevCoolingCapacity_Optimized += tstep;
                    tstep /= 10.0F;
                }
                else
                {
                    DevCoolingCapacity_Optimized = DevCoolingCapacity_Optimized - tstep;
                }
            }
            // The supply dry bulb is the return dry bulb plus the change found, less a further
            // 0.11 °F.
            ExitSA_DryBulb = RA_DryBulb + DevCoolingCapacity_Optimized - 0.11;
            tstep = 1.0F;
            DevSHR_Optimized = 0.0F;
            // The same search for moisture: DevSHR_Optimized is the humidity-ratio change in
            // grains whose enthalpy change at the return dry bulb, times mixed airmass, reaches
            // the zone latent load. Steps start at 1 grain, and the loop ends once the step
            // reaches 0.01 grain.
            while (!(tstep <= 0.01))
            {
                tHEnthalpy = HDEnthalpy(RA_DryBulb, RA_HumidityRatio, Altitude);
                tHrATSat = (float)HDEnthalpy(RA_DryBulb, RA_HumidityRatio + DevSHR_Optimized, Altitude);
                if (MIX_Airmass * (tHEnthalpy - tHrATSat) >= DLt | tHrATSat < 0.0F)
                {
                    DevSHR_Optimized = DevSHR_Optimized + tstep;
                    tstep /= 10.0F;
                }
                else
                {
                    DevSHR_Optimized = DevSHR_Optimized - tstep;
                    // The change may not remove more moisture than the return air holds; at that
                    // floor the humidity ratio is pinned to zero and the step is refined.
                    if (RA_HumidityRatio + DevSHR_Optimized < 0.0)
                    {
                        DevSHR_Optimized = (float)(-RA_HumidityRatio);
                        tstep /= 10.0F;
                    }
                }
            }
            // The supply humidity ratio is the return value plus the change found, less 0.05
            // grain.
            ExitSA_HumidityRatio = RA_HumidityRatio + DevSHR_Optimized - 0.05;
            tdp = HDDewPoint(ExitSA_HumidityRatio, Altitude);
            double TOT_Cooling_OPTIMIZED;
            double SENS_Cooling_OPTIMIZED;
            // A supply dry bulb below the dew point of the supply moisture would be
            // supersaturated. In that case the moisture is pulled down to saturation at that dry
            // bulb and a saturated coil temperature is searched for instead.
            if (ExitSA_DryBulb < tdp)
            {
                ExitSA_HumidityRatioPrev = ExitSA_HumidityRatio;
                // HDHumidityRatio_DB_WB with equal dry and wet bulbs returns the saturated
                // humidity ratio; 0.001 grain is taken off it.
                ExitSA_HumidityRatio = HDHumidityRatio_DB_WB(ExitSA_DryBulb, ExitSA_DryBulb, Altitude) - 0.001;
                ExitSA_Dew_Enthalpy = HDEnthalpy(tdp, ExitSA_HumidityRatioPrev, Altitude);
                ExitSA_Sat_Enthalpy = HDEnthalpy(tdp, ExitSA_HumidityRatio, Altitude);
                // The enthalpy of the moisture removed at the dew point, times airmass, is
                // truncated down by Conversion.Int and floored at 0; it goes to the CSV on the
                // DE-SUPERSAT Latent line.
                SENS_Cooling = Conversion.Int(MIX_Airmass * (ExitSA_Dew_Enthalpy - ExitSA_Sat_Enthalpy));
                if (SENS_Cooling < 0.0)
                {
                    SENS_Cooling = 0.0;
                }
                DxCoil_Step = 1.0;
                DxCoil_Temp = tdp;
                // Searches the saturated coil temperature downward from the dew point in 1 °F
                // steps, refining by tenths until the step is 0.001. The target is the point where
                // mixed airmass times the drop from return enthalpy to saturated enthalpy reaches
                // the zone total load.
                while (!(DxCoil_Step <= 0.001))
                {
                    DxCoil_HumidityRatio = HDHumidityRatio_DB_WB(DxCoil_Temp, DxCoil_Temp, Altitude);
                    ExitSA_DewPoint_Enthalpy = HDEnthalpy(DxCoil_Temp, DxCoil_HumidityRatio, Altitude);
                    TOT_Cooling = MIX_Airmass * (RA_Enthalpy - ExitSA_DewPoint_Enthalpy);
                    if (TOT_Cooling >= ZONE_TotalCooling)
                    {
                        DxCoil_Temp += DxCoil_Step;
                        DxCoil_Step /= 10.0;
                    }

                    else
                    {
                        DxCoil_Temp = DxCoil_Temp - DxCoil_Step;
                    }
                }

                // The sensible share is the enthalpy change from the return dry bulb to the coil
                // temperature at the coil's saturated moisture, times airmass and 0.99; the
                // resulting ratio is then capped at the zone's sensible-to-total ratio.
                OPT_SensibleCooling = MIX_Airmass * (HDEnthalpy(RA_DryBulb, DxCoil_HumidityRatio, Altitude) - ExitSA_DewPoint_Enthalpy) * 0.99;
                SHR_Optimized = OPT_SensibleCooling / TOT_Cooling;
                // The integer loads are cast to double so the ratio is not truncated; a zero total
                // load gives an infinite or NaN ratio rather than an exception.
                if (SHR_Optimized > (double)ZONE_SensibleCooling / (double)ZONE_TotalCooling)
                {
                    OPT_SensibleCooling = ZONE_SensibleCooling;
                    SHR_Optimized = (double)ZONE_SensibleCooling / (double)ZONE_TotalCooling;
                }
            }
            else
            {
                // Without supersaturation the zone values themselves are used.
                OPT_SensibleCooling = ZONE_SensibleCooling;
                SHR_Optimized = (double)ZONE_SensibleCooling / (double)ZONE_TotalCooling;
            }

            ExitSA_Enthalpy = HDEnthalpy(ExitSA_DryBulb, ExitSA_HumidityRatio, Altitude);
            // SENS_Cooling_OPTIMIZED is the enthalpy change at the mixed dry bulb from mixed
            // moisture to supply moisture, and TOT_Cooling_OPTIMIZED the change from there to the
            // supply state. The CSV writes their sum as COIL Total Energy and the second alone as
            // COIL Sensible Energy.
            SENS_Cooling_OPTIMIZED = MIX_Airmass * (MIX_Enthalpy - HDEnthalpy(MIX_DryBulb, ExitSA_HumidityRatio, Altitude));
            TOT_Cooling_OPTIMIZED = MIX_Airmass * (HDEnthalpy(MIX_DryBulb, ExitSA_HumidityRatio, Altitude) - ExitSA_Enthalpy);
            // The supply-state properties for the report follow from the final supply dry bulb and
            // humidity ratio.
            ExitSA_WetBulb = HDWetBulb(ExitSA_DryBulb, ExitSA_HumidityRatio, Altitude);
            ExitSA_SpecificVolume = HDSpecificVolume_DB_HR(ExitSA_DryBulb, ExitSA_HumidityRatio, Altitude);
            ExitSA_Density = HDDensity2(ExitSA_DryBulb, ExitSA_HumidityRatio, Altitude);
            SA_Airmass = SA_Airflow * ExitSA_Density * 60;
            ExitSA_Enthalpy = HDEnthalpy(ExitSA_DryBulb, ExitSA_HumidityRatio, Altitude);
            ExitSA_RelativeHumidity = HDRelativeHumidity(ExitSA_DryBulb, ExitSA_HumidityRatio, Altitude);
            ExitSA_DewPoint = HDDewPoint(ExitSA_HumidityRatio, Altitude);
            ExitSA_PwPartialPressure = HDVaporPressure(ExitSA_DewPoint);
            _fp.WriteLine("SA Humidty Ratio"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_HumidityRatio)) + ",grains/lb"); _fp.WriteLine("SA DryBulb"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_DryBulb)) + ",deg F."); _fp.WriteLine("SA WetBulb"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_WetBulb)) + ",deg F."); _fp.WriteLine("SA Specific Volume"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_SpecificVolume)) + ",cu.ft./lb"); _fp.WriteLine("SA Density"); _fp.WriteLine(Strings.Trim(Strings.Format(ExitSA_Density, "0.00000")) + ",lb/cu.ft."); _fp.WriteLine("SA Relative Humidity"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_RelativeHumidity)) + ",%"); _fp.WriteLine("SA Enthalpy"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_Enthalpy)) + ",btu/lb"); _fp.WriteLine("SA Dew Point"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_DewPoint)) + ",deg F."); _fp.WriteLine("SA Vapor Pressure"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_PwPartialPressure)) + ",in. HG");
            _fp.WriteLine("MIX Airflow"); _fp.WriteLine(Strings.Trim(Conversion.Str(MIX_Airflow)) + ",cfm"); _fp.WriteLine("MIX Humidty Ratio"); _fp.WriteLine(Strings.Trim(Conversion.Str(MIX_HumidityRatio)) + ",grains/lb"); _fp.WriteLine("MIX DryBulb"); _fp.WriteLine(Strings.Trim(Conversion.Str(MIX_DryBulb)) + ",deg F."); _fp.WriteLine("MIX WetBulb"); _fp.WriteLine(Strings.Trim(Conversion.Str(MIX_WetBulb)) + ",deg F."); _fp.WriteLine("MIX Specific Volume"); _fp.WriteLine(Strings.Trim(Conversion.Str(MIX_SpecificVolume)) + ",cu.ft./lb"); _fp.WriteLine("MIX Density"); _fp.WriteLine(Strings.Trim(Strings.Format(MIX_Density, "0.00000")) + ",lb/cu.ft."); _fp.WriteLine("MIX Enthalpy"); _fp.WriteLine(Strings.Trim(Conversion.Str(MIX_Enthalpy)) + ",btu/lb"); _fp.WriteLine("MIX Relative Humidity"); _fp.WriteLine(Strings.Trim(Conversion.Str(MIX_RelativeHumidity)) + ",%"); _fp.WriteLine("MIX Dew Point"); _fp.WriteLine(Strings.Trim(Conversion.Str(MIX_DewPoint)) + ",deg F."); _fp.WriteLine("MIX Vapor Pressure"); _fp.WriteLine(Strings.Trim(Conversion.Str(MIX_PwPartialPressure)) + ",in. HG");
            _fp.WriteLine("COIL Total Energy"); _fp.WriteLine(Strings.Trim(Conversion.Str(SENS_Cooling_OPTIMIZED + TOT_Cooling_OPTIMIZED)) + ",btu/hr"); _fp.WriteLine("COIL Sensible Energy"); _fp.WriteLine(Strings.Trim(Conversion.Str(TOT_Cooling_OPTIMIZED)) + ",btu/hr"); _fp.WriteLine("DE-SUPERSAT Latent"); _fp.WriteLine(Strings.Trim(Conversion.Str(SENS_Cooling)) + ",btu/hr");

            // The specified ratio is written next to the optimized one so the two can be compared
            // in the report.
            SHR_Process = (double)ZONE_SensibleCooling / (double)ZONE_TotalCooling;
            _fp.WriteLine("SPECIFIED SHR");
            _fp.WriteLine(Strings.Trim(Conversion.Str(SHR_Process)));
            _fp.WriteLine("OPTIMIZED SHR");
            _fp.WriteLine(Strings.Trim(Conversion.Str(SHR_Optimized)));
            _fp.WriteLine("OPTIMIZED Sensible");
            _fp.WriteLine(Strings.Trim(Conversion.Str(OPT_SensibleCooling)) + ",btu/hr");
            // Closing flushes the buffered lines to the file.
            _fp.Close();

            return result;
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining | System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)]
        public double HDSystemSolve2(long Altitude, long OA_Airflow, double OA_DryBulb, double OA_WetBulb, long SA_Airflow, double SA_DryBulb, double SA_WetBulb)
        {
            // Returns 0 and writes HDSystemSolve2.csv in the current directory, overwriting it.
            // The file holds outdoor-air properties, supply-air properties, then the coil loads
            // for bringing the outdoor airmass from the outdoor state to the given supply state.
            double result = default;

            double OA_HumidityRatio;
            double OA_SpecificVolume;
            double OA_Density;
            double OA_Airmass;
            double OA_RelativeHumidity;
            double OA_Enthalpy;
            double OA_DewPoint;
            double OA_PwPartialPressure;
            double ExitSA_HumidityRatio;
            double ExitSA_SpecificVolume;
            double ExitSA_Density;
            double ExitSA_RelativeHumidity;
            double SA_Airmass;
            double DevInSAPw;
            long SENS_Cooling;
            long SENS_Energy;
            double LAT_DryBulb;
            double tHEnthalpy;
            double tdp;

            OA_HumidityRatio = HDHumidityRatio_DB_WB(OA_DryBulb, OA_WetBulb, Altitude);

            OA_SpecificVolume = HDSpecificVolume_DB_HR(OA_DryBulb, OA_HumidityRatio, Altitude);
            OA_Density = HDDensity2(OA_DryBulb, OA_HumidityRatio, Altitude);
            // Outdoor airmass in pounds per hour from cfm, density and 60 minutes.
            OA_Airmass = OA_Airflow * OA_Density * 60;
            OA_RelativeHumidity = HDRelativeHumidity(OA_DryBulb, OA_HumidityRatio, Altitude);
            OA_Enthalpy = HDEnthalpy(OA_DryBulb, OA_HumidityRatio, Altitude);
            OA_DewPoint = HDDewPoint(OA_HumidityRatio, Altitude);
            OA_PwPartialPressure = HDVaporPressure(OA_DewPoint);
            var _fp = new System.IO.StreamWriter("HDSystemSolve2.csv", false); _fp.WriteLine("OA Specific Volume"); _fp.WriteLine(Strings.Trim(Conversion.Str(OA_SpecificVolume)) + ",cu.ft./lb"); _fp.WriteLine("OA Humidity Ratio"); _fp.WriteLine(Strings.Trim(Conversion.Str(OA_HumidityRatio)) + ",grains/lb"); _fp.WriteLine("OA Density"); _fp.WriteLine(Strings.Trim(Strings.Format(OA_Density, "0.00000")) + ",lb/cu.ft."); _fp.WriteLine("OA Relative Humidity"); _fp.WriteLine(Strings.Trim(Conversion.Str(OA_RelativeHumidity)) + ",%"); _fp.WriteLine("OA Enthalpy"); _fp.WriteLine(Strings.Trim(Conversion.Str(OA_Enthalpy)) + ",btu/lb"); _fp.WriteLine("OA Dew Point"); _fp.WriteLine(Strings.Trim(Conversion.Str(OA_DewPoint)) + ",deg F."); _fp.WriteLine("OA Vapor Pressure"); _fp.WriteLine(Strings.Trim(Conversion.Str(OA_PwPartialPressure)) + ",in. HG");

            // The supply state comes directly from the given supply dry and wet bulbs, and
            // tHEnthalpy holds its enthalpy.
            ExitSA_HumidityRatio = HDHumidityRatio_DB_WB(SA_DryBulb, SA_WetBulb, Altitude);
            ExitSA_SpecificVolume = HDSpecificVolume_DB_HR(SA_DryBulb, ExitSA_HumidityRatio, Altitude);
            ExitSA_Density = HDDensity2(SA_DryBulb, ExitSA_HumidityRatio, Altitude);
            tHEnthalpy = HDEnthalpy(SA_DryBulb, ExitSA_HumidityRatio, Altitude);
            SA_Airmass = SA_Airflow * ExitSA_Density * 60;
            ExitSA_RelativeHumidity = HDRelativeHumidity(SA_DryBulb, ExitSA_HumidityRatio, Altitude);
            tdp = HDDewPoint(ExitSA_HumidityRatio, Altitude);
            DevInSAPw = HDVaporPressure(tdp);
            _fp.WriteLine("SA Humidty Ratio"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_HumidityRatio)) + ",grains/lb"); _fp.WriteLine("SA Specific Volume"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_SpecificVolume)) + ",cu.ft./lb"); _fp.WriteLine("SA Density"); _fp.WriteLine(Strings.Trim(Strings.Format(ExitSA_Density, "0.00000")) + ",lb/cu.ft."); _fp.WriteLine("SA Relative Humidity"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_RelativeHumidity)) + ",%"); _fp.WriteLine("SA Enthalpy"); _fp.WriteLine(Strings.Trim(Conversion.Str(tHEnthalpy)) + ",btu/lb"); _fp.WriteLine("SA Dew Point"); _fp.WriteLine(Strings.Trim(Conversion.Str(tdp)) + ",deg F."); _fp.WriteLine("SA Vapor Pressure"); _fp.WriteLine(Strings.Trim(Conversion.Str(DevInSAPw)) + ",in. HG");

            // Total coil load is outdoor minus supply enthalpy times outdoor airmass, rounded;
            // checked throws OverflowException if it does not fit in a long.
            SENS_Cooling = checked((long)Math.Round((OA_Enthalpy - tHEnthalpy) * OA_Airmass));
            _fp.WriteLine("COIL Total Energy");
            _fp.WriteLine(Strings.Trim(Conversion.Str(SENS_Cooling)) + ",btu/hr");
            // LAT_DryBulb receives the enthalpy at the outdoor dry bulb and supply moisture,
            // narrowed to float. The sensible load is its difference from the supply enthalpy
            // times outdoor airmass.
            LAT_DryBulb = (float)HDEnthalpy(OA_DryBulb, ExitSA_HumidityRatio, Altitude);
            SENS_Energy = checked((long)Math.Round((LAT_DryBulb - tHEnthalpy) * OA_Airmass));
            _fp.WriteLine("COIL Sensible Energy");
            _fp.WriteLine(Strings.Trim(Conversion.Str(SENS_Energy)) + ",btu/hr");
            _fp.Close();

            return result;
        }

        [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining | System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)]
        public double HDSystemSolve3(long Altitude, long MIX_Airflow, double MIX_DryBulb, double MIX_WetBulb, long SensibleHeat)
        {
            // Returns 0 and writes HDSystemSolve3.csv, holding the mixed-air state and the leaving
            // state after SensibleHeat (Btu per hour, negative for cooling) is applied at constant
            // moisture.
            double result = default;

            double ExitSA_HumidityRatio;
            double MIX_SpecificVolume;
            double MIX_Density;
            double MIX_Airmass;
            double MIX_RelativeHumidity;
            double MIX_Enthalpy;
            double MIX_DewPoint;
            double MIX_PwPartialPressure;
            double ExitSA_WetBulb;
            double ExitSA_SpecificVolume;
            double ExitSA_Density;
            double ExitSA_RelativeHumidity;
            double ExitSA_DewPoint;
            double ExitSA_PwPartialPressure;
            float ExitSA_Enthalpy;
            double ExitSA_TargetEnthalpy;
            float DevEnthalpyDiff;
            float tdp;

            // ExitSA_HumidityRatio is taken from the mixed dry and wet bulb and is kept for the
            // leaving state, since a sensible process does not change moisture.
            ExitSA_HumidityRatio = HDHumidityRatio_DB_WB(MIX_DryBulb, MIX_WetBulb, Altitude);
            MIX_SpecificVolume = HDSpecificVolume_DB_HR(MIX_DryBulb, ExitSA_HumidityRatio, Altitude);
            MIX_Density = HDDensity2(MIX_DryBulb, ExitSA_HumidityRatio, Altitude);
            MIX_Enthalpy = HDEnthalpy(MIX_DryBulb, ExitSA_HumidityRatio, Altitude);
            MIX_RelativeHumidity = HDRelativeHumidity(MIX_DryBulb, ExitSA_HumidityRatio, Altitude);
            MIX_DewPoint = HDDewPoint(ExitSA_HumidityRatio, Altitude);
            MIX_PwPartialPressure = HDVaporPressure(MIX_DewPoint);
            MIX_Airmass = MIX_Airflow * MIX_Density * 60;
            var _fp = new System.IO.StreamWriter("HDSystemSolve3.csv", false); _fp.WriteLine("MIX Humidty Ratio"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_HumidityRatio)) + ",grains/lb"); _fp.WriteLine("MIX Specific Volume"); _fp.WriteLine(Strings.Trim(Conversion.Str(MIX_SpecificVolume)) + ",cu.ft./lb"); _fp.WriteLine("MIX Density"); _fp.WriteLine(Strings.Trim(Strings.Format(MIX_Density, "0.00000")) + ",lb/cu.ft."); _fp.WriteLine("MIX Relative Humidity"); _fp.WriteLine(Strings.Trim(Conversion.Str(MIX_RelativeHumidity)) + ",%"); _fp.WriteLine("MIX Enthalpy"); _fp.WriteLine(Strings.Trim(Conversion.Str(MIX_Enthalpy)) + ",btu/lb"); _fp.WriteLine("MIX Dew Point"); _fp.WriteLine(Strings.Trim(Conversion.Str(MIX_DewPoint)) + ",deg F."); _fp.WriteLine("MIX Vapor Pressure"); _fp.WriteLine(Strings.Trim(Conversion.Str(MIX_PwPartialPressure)) + ",in. HG");
            // Target leaving enthalpy is mixed enthalpy plus load over airmass. Example: 9000
            // Btu/h on 4500 lb/h adds 2 Btu/lb; at 70 grains enthalpy rises about 0.2444 Btu/lb
            // per °F, so the leaving dry bulb is about 8.2 °F warmer.
            ExitSA_TargetEnthalpy = MIX_Enthalpy + SensibleHeat / MIX_Airmass;
            // The sign of the first step follows the direction of the change: +10 °F for heating,
            // -10 °F for cooling or zero load.
            if (ExitSA_TargetEnthalpy > MIX_Enthalpy)
            {
                DevEnthalpyDiff = 10.0F;
            }
            else
            {
                DevEnthalpyDiff = -10.0F;
            }

            // tdp holds the trial leaving dry bulb here, as a float, starting from the mixed dry
            // bulb.
            tdp = (float)MIX_DryBulb;
            while (!(Math.Abs(DevEnthalpyDiff) <= 0.001))
            {
                ExitSA_Enthalpy = (float)HDEnthalpy(tdp, ExitSA_HumidityRatio, Altitude);
                // For heating it steps up until enthalpy reaches the target, then undoes the step
                // and refines. Cooling mirrors this, stepping down until enthalpy falls to the
                // target. Either way the loop ends once the step magnitude is 0.001 °F.
                if (DevEnthalpyDiff > 0.0F)
                {
                    if (ExitSA_Enthalpy >= ExitSA_TargetEnthalpy)
                    {
                        tdp -= DevEnthalpyDiff;
                        DevEnthalpyDiff /= 10.0F;
                    }
                    else
                    {
                        tdp += DevEnthalpyDiff;
                    }
                }

                else if (ExitSA_Enthalpy <= ExitSA_TargetEnthalpy)
                {
                    tdp -= DevEnthalpyDiff;
                    DevEnthalpyDiff /= 10.0F;
                }

                else
                {
                    tdp += DevEnthalpyDiff;
                }
            }
            ExitSA_WetBulb = HDWetBulb(tdp, ExitSA_HumidityRatio, Altitude);
            ExitSA_SpecificVolume = HDSpecificVolume_DB_HR(tdp, ExitSA_HumidityRatio, Altitude);
            ExitSA_Density = HDDensity2(tdp, ExitSA_HumidityRatio, Altitude);
            ExitSA_RelativeHumidity = HDRelativeHumidity(tdp, ExitSA_HumidityRatio, Altitude);
            ExitSA_DewPoint = HDDewPoint(ExitSA_HumidityRatio, Altitude);
            ExitSA_PwPartialPressure = HDVaporPressure(ExitSA_DewPoint);
            // The Leaving Enthalpy line reports the target value, not one recomputed from the
            // final dry bulb.
            _fp.WriteLine("Leaving Dry Bulb Temp"); _fp.WriteLine(Strings.Trim(Conversion.Str(tdp)) + ",deg F"); _fp.WriteLine("Leaving Wet Bulb Temp"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_WetBulb)) + ",deg F"); _fp.WriteLine("Leaving Humidty Ratio"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_HumidityRatio)) + ",grains/lb"); _fp.WriteLine("Leaving Specific Volume"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_SpecificVolume)) + ",cu.ft./lb"); _fp.WriteLine("Leaving Density"); _fp.WriteLine(Strings.Trim(Strings.Format(ExitSA_Density, "0.00000")) + ",lb/cu.ft."); _fp.WriteLine("Leaving Rel. Humidity"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_RelativeHumidity)) + ",%"); _fp.WriteLine("Leaving Enthalpy"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_TargetEnthalpy)) + ",btu/lb"); _fp.WriteLine("Leaving Dew Point"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_DewPoint)) + ",deg F."); _fp.WriteLine("Leaving Vapor Pressure"); _fp.WriteLine(Strings.Trim(Conversion.Str(ExitSA_PwPartialPressure)) + ",in. HG");
            _fp.Close();

            return result;
        }
        /// <summary>
        /// Calculates the Specific Heat of Moist Air given DryBulb in F, relative humidity (0-1) and Altitude in FT
        /// </summary>
        /// <param name="DryBulb_F">DryBulb is Db in Farenheit</param>
        /// <param name="RelativeHumidity">RelativeHumidity is RH percent(0-1)</param>
        /// <param name="Altitude_FT">Altitude is altitude in feet</param>
        /// <returns>Scaler Tablevalue</returns>
        public double HDSpecificHeat(double DryBulb_F, double RelativeHumidity, double Altitude_FT)
        {
            // Specific heat of moist air by interpolation. Six fits in RH give values at 10, 100
            // and 190 °F for 0 ft (E, H, G) and for 10000 ft (F, J, Alt14). Dry bulb is
            // interpolated linearly between the two bracketing temperatures, then altitude
            // linearly between 0 and 10000 ft, and inputs outside those ranges are extrapolated
            // along the same lines. Example: 55 °F and 50% at 0 ft give E ≈ 0.24044 and H ≈
            // 0.25013, so about 0.2453.
            double SpecificHwA;
            double PrevDB;
            double B0;
            double B1;
            double B2;
            double B3;
            double B4;
            double E;
            double F;
            double G;
            double H;
            double J;
            double Alt14;

            B0 = 0.2395999061;
            B1 = 6.117099402E-06;
            B2 = 1.703265963E-08;
            B3 = 6.449309672E-12;
            B4 = -6.460192354E-15;

            // RH above 1 is read as percent, so 50 and 0.5 both mean 50%.
            if (RelativeHumidity > 1.0)
            {
                RelativeHumidity = RelativeHumidity / 100.0;
            }

            PrevDB = B0 + B1 * DryBulb_F + B2 * Math.Pow(DryBulb_F, 2.0) + B3 * Math.Pow(DryBulb_F, 3.0) + B4 * Math.Pow(DryBulb_F, 4.0);
            E = 0.2401507434 + 0.0005876081429 * RelativeHumidity;
            H = 0.2402377086 + 0.01977942143 * RelativeHumidity;
            F = 0.2399948125 + 0.0008475894821 * RelativeHumidity + 0.000005666517859 * Math.Pow(RelativeHumidity, 2.0);
            J = 0.2403758186 + 0.02604246743 * RelativeHumidity + 0.003592292857 * Math.Pow(RelativeHumidity, 2.0);
            G = 0.2449741824 + 0.16553891 * RelativeHumidity + 0.3601475836 * Math.Pow(RelativeHumidity, 3.0);
            Alt14 = 0.2533465263 + 0.1286095987 * RelativeHumidity + 1.4117407205 * Math.Pow(RelativeHumidity, 3.0);

            if (DryBulb_F <= 100.0)
            {
                E = E + (DryBulb_F - 10.0) * (H - E) / 90.0;
                F = F + (DryBulb_F - 10.0) * (J - F) / 90.0;
                SpecificHwA = E + (F - E) * Altitude_FT / 10000.0;
            }
            else
            {
                E = H + (DryBulb_F - 100.0) * (G - H) / 90.0;
                F = J + (DryBulb_F - 100.0) * (Alt14 - J) / 90.0;
                SpecificHwA = E + (F - E) * Altitude_FT / 10000.0;
            }

            return SpecificHwA;
        }
        /// <summary>
        /// Returns the Viscosity for local air temps in F, elevations in FT, and Relative Humidity as a percent 0-1
        /// </summary>
        /// <param name="DryBulb_F">The local air temperature</param>
        /// <param name="RelativeHumidity">Relative humidity as a percent 0-1</param>
        /// <param name="Altitude_FT">Altitude in Feet, for Atm pressure calculation</param>
        /// <returns>scaler viscosity</returns>
        public double HDViscosity(double DryBulb_F, double RelativeHumidity, double Altitude_FT)
        {
            // Same bilinear scheme as HDSpecificHeat, with RH fits for viscosity. RH040, RH090 and
            // RH001 are the values at 10, 100 and 190 °F for 0 ft, and RH045, RH096 and RH146
            // those for 10000 ft. RH040 and RH045 are each overwritten with the
            // temperature-interpolated value before the altitude step.
            double local_Viscosity;
            if (RelativeHumidity > 1.0)
            {
                RelativeHumidity = RelativeHumidity / 100.0;
            }
            //% BilinearTable
            double RH040 = 1.109189913e-05 + -0.00000001892194464 * RelativeHumidity + -0.000000000024598214270000003 * Math.Pow(RelativeHumidity, 2.0);
            double RH090 = 0.00001277851739 + -0.0000006631593714 * RelativeHumidity;


            double RH001 = 0.00001434432958 + -0.000007288568066 * RelativeHumidity + -0.000001756813 * Math.Pow(RelativeHumidity, 2.0);
            double RH045 = 1.109073324e-05 + -0.00000002752934286 * RelativeHumidity;


            double RH096 = 0.00001277503022 + -0.0000009393227179 * RelativeHumidity + -0.0000000412481250 * Math.Pow(RelativeHumidity, 2.0);
            double RH146 = 0.00001441090249 + -0.00001173811577 * RelativeHumidity + -0.000001783399813 * Math.Pow(RelativeHumidity, 2.0);

            if (DryBulb_F <= 100.0)
            {
                RH040 = RH040 + (DryBulb_F - 10.0) * (RH090 - RH040) / 90.0;
                RH045 = RH045 + (DryBulb_F - 10.0) * (RH096 - RH045) / 90.0;
                local_Viscosity = RH040 + (RH045 - RH040) * Altitude_FT / 10000.0;
            }
            else
            {
                RH040 = RH090 + (DryBulb_F - 100.0) * (RH001 - RH090) / 90.0;
                RH045 = RH096 + (DryBulb_F - 100.0) * (RH146 - RH096) / 90.0;
                local_Viscosity = RH040 + (RH045 - RH040) * Altitude_FT / 10000.0;
            }

            return local_Viscosity;
        }
        /// <summary>
        /// returns the kinematic viscosity based on the local viscosity model
        /// </summary>
        /// <param name="DryBulb_F">Dry Bulb temperature in F</param>
        /// <param name="RelativeHumidity">Relative Humidity percent 0-1</param>
        /// <param name="Altitude_FT">Altitude in Feet</param>
        public double HDKinematicViscosity(double DryBulb_F, double RelativeHumidity, double Altitude_FT)
        {
            // Viscosity by the same interpolation as HDViscosity, divided by an ideal-gas density
            // built like the one in HDHumidityRatio_DB_SP: the quadratic altitude pressure fit in
            // inHg, times 144/2.036, over 53.352·(T + 460)·(1 + 1.6078·W/7000).
            double kinematicViscosity;
            if (RelativeHumidity > 1.0)
            {
                RelativeHumidity = RelativeHumidity / 100.0;
            }
            double RH040 = 1.109189913e-05 + -0.00000001892194464 * RelativeHumidity + -0.000000000024598214270000003 * Math.Pow(RelativeHumidity, 2.0);
            double RH090 = 0.00001277851739 + -0.0000006631593714 * RelativeHumidity;


            double RH001 = 0.00001434432958 + -0.000007288568066 * RelativeHumidity + -0.000001756813 * Math.Pow(RelativeHumidity, 2.0);
            double RH045 = 1.109073324e-05 + -0.00000002752934286 * RelativeHumidity;


            double RH096 = 0.00001277503022 + -0.0000009393227179 * RelativeHumidity + -0.0000000412481250 * Math.Pow(RelativeHumidity, 2.0);
            double RH146 = 0.00001441090249 + -0.00001173811577 * RelativeHumidity + -0.000001783399813 * Math.Pow(RelativeHumidity, 2.0);


            double local_Vis;
            double tdp;
            double DensityOM;
            double BP = 29.921299597519;
            if (DryBulb_F <= 100.0)
            {
                RH040 = RH040 + (DryBulb_F - 10.0) * (RH090 - RH040) / 90.0;
                RH045 = RH045 + (DryBulb_F - 10.0) * (RH096 - RH045) / 90.0;
                local_Vis = RH040 + (RH045 - RH040) * Altitude_FT / 10000.0;
            }

            else
            {
                RH040 = RH090 + (DryBulb_F - 100.0) * (RH001 - RH090) / 90.0;
                RH045 = RH096 + (DryBulb_F - 100.0) * (RH146 - RH096) / 90.0;
                local_Vis = RH040 + (RH045 - RH040) * Altitude_FT / 10000.0;
            }
            // The variable tdp receives a humidity ratio in grains, from dry bulb and RH, for the
            // density term.
            tdp = HDHumidityRatio_DB_RH(DryBulb_F, RelativeHumidity, Altitude_FT);
            DensityOM = 144.0 * (1.3598e-08 * Math.Pow(Altitude_FT, 2.0) - 0.0010717 * Altitude_FT + BP) / 2.036 / (53.352 * (DryBulb_F + 460.0) * (1.0 + 1.6078 * tdp / 7000.0));
            kinematicViscosity = local_Vis / DensityOM;
            return kinematicViscosity;
        }
        /// <summary>
        /// Returns the thermal conductivity of moist air.
        /// </summary>
        /// <param name="DryBulb_F">Dry Bulb temperature in F</param>
        /// <param name="RelativeHumidity">Relative Humidity percent 0-1</param>
        /// <param name="Altitude_FT">Altitude in Feet</param>
        public double HDThermalConductivity(double DryBulb_F, double RelativeHumidity, double Altitude_FT)
        {
            // Same bilinear interpolation in dry bulb (10, 100, 190 °F) and altitude (0 and 10000
            // ft) as HDViscosity, with RH040, RH099 and RH002 for 0 ft and RH045, RH097 and RH151
            // for 10000 ft.
            double HumidairThermalConductivity;
            if (RelativeHumidity > 1.0)
            {
                RelativeHumidity = RelativeHumidity / 100.0;
            }
            double RH040 = 0.01339731299 + -0.0000086936142860 * RelativeHumidity;
            double RH099 = 0.01568842953 + -0.000312432 * RelativeHumidity;
            double RH002 = 0.0178423905 + -0.003558781665 * RelativeHumidity + 0.0003124635440 * Math.Pow(RelativeHumidity, 3.0);

            double RH045 = 0.01338696187 + -0.0000126850000 * RelativeHumidity;
            double RH097 = 0.01567786991 + -0.0004349215857 * RelativeHumidity + -0.00002912678571 * Math.Pow(RelativeHumidity, 2.0);
            double RH151 = 0.017836426 + -0.005228259808 * RelativeHumidity + 0.001134062673 * Math.Pow(RelativeHumidity, 3.0);

            if (DryBulb_F <= 100.0)
            {
                RH040 = RH040 + (DryBulb_F - 10.0) * (RH099 - RH040) / 90.0;
                RH045 = RH045 + (DryBulb_F - 10.0) * (RH097 - RH045) / 90.0;
                HumidairThermalConductivity = RH040 + (RH045 - RH040) * Altitude_FT / 10000.0;
            }

            else
            {
                RH040 = RH099 + (DryBulb_F - 100.0) * (RH002 - RH099) / 90.0;
                RH045 = RH097 + (DryBulb_F - 100.0) * (RH151 - RH097) / 90.0;
                HumidairThermalConductivity = RH040 + (RH045 - RH040) * Altitude_FT / 10000.0;
            }

            return HumidairThermalConductivity;
        }
        /// <summary>
        /// returns the prandtl number based on local specific heat, viscosity and thermal conductivity
        /// </summary>
        /// <param name="DryBulb_F">Dry Bulb temp in F</param>
        /// <param name="RelativeHumidity">Relative humidity in % (0 - 1)</param>
        /// <param name="Altitude_FT">Altitude in FT</param>
        public double HDPrandtlNumber(double DryBulb_F, double RelativeHumidity, double Altitude_FT)
        {
            // Combines the three interpolated properties for the same state as specific heat times
            // viscosity times 3600, over conductivity. RH is normalized here and again inside each
            // callee; a fraction passes those checks unchanged, so repeating them has no effect.
            double localPrandtlNumber;
            if (RelativeHumidity > 1.0)
            {
                RelativeHumidity = RelativeHumidity / 100.0;
            }

            double localSpecificHeat = HDSpecificHeat(DryBulb_F, RelativeHumidity, Altitude_FT);
            double localViscosity = HDViscosity(DryBulb_F, RelativeHumidity, Altitude_FT);
            double localThermalConductitivity = HDThermalConductivity(DryBulb_F, RelativeHumidity, Altitude_FT);
            double myPrandtlNumber = localSpecificHeat * localViscosity * 3600.0 / localThermalConductitivity;
            localPrandtlNumber = myPrandtlNumber;
            return localPrandtlNumber;
        }
        /// <summary>
        /// Returns the temperature at the intersection of the 100% RH line
        /// and a given enthalpy.
        /// </summary>
        public double HDTsat(double Enthalpy, double Altitude)
        {
            // Finds the saturation temperature whose saturated enthalpy equals the given Btu/lb by
            // searching humidity ratio rather than temperature. Each trial humidity ratio tGuess
            // (grains) gives its dew point, which is the saturated dry bulb, and the enthalpy of
            // that saturated state is compared with the target. The first step and end tolerance
            // scale with the enthalpy: 10 and 0.01 grains from 50 Btu/lb up, 1 and 0.001 above 0,
            // and 0.1 and 0.0001 otherwise.
            double tSaturation;
            float tGuess = 0.0F;
            float ErrorMargine;
            float tol;
            float sTEMP = 0.0F;
            float tqe;
            if (Enthalpy >= 50)
            {
                ErrorMargine = 10.0F;
                tol = 0.01F;
            }
            else if (Enthalpy > 0)
            {
                ErrorMargine = 1.0F;
                tol = 0.001F;
            }
            else
            {
                ErrorMargine = 0.1F;
                tol = 0.0001F;
            }


            while (!(ErrorMargine < tol))
            {
                sTEMP = (float)HDDewPoint(tGuess, Altitude);
                tqe = (float)HDEnthalpy(sTEMP, tGuess, Altitude);
                // On overshoot the guess steps back only if it is larger than the step, so it
                // never goes negative; near zero the step just shrinks in place. Otherwise the
                // guess moves up.
                if (tqe >= Enthalpy && tGuess > ErrorMargine)
                {
                    tGuess = tGuess - ErrorMargine;
                    ErrorMargine = ErrorMargine / (float)10.0;
                }
                else if (tqe >= Enthalpy & tGuess < ErrorMargine)
                {
                    ErrorMargine = ErrorMargine / (float)10.0;
                }
                else
                {
                    tGuess = tGuess + ErrorMargine;
                }
            }
            // The answer is the dew point of the last trial, not the trial humidity ratio itself.
            tSaturation = sTEMP;
            return tSaturation;
        }
        /// <summary>
        /// Calculates psychrometric properties with a unique dll value structure
        /// </summary>
        /// <param name="model">Contains properties used for psychrometric opperations</param>
        /// <remarks>Currently limited to Dry Bulb and wet bulb calculations only</remarks>
        public object ClassHR_DBWB(Model model)
        {
            // Reads the dry bulb, the WetBult property and the altitude from the model and returns
            // the inch-pound humidity ratio from HDHumidityRatio_DB_WB, boxed as object; an
            // impossible pair comes back as -9999 unchanged.
            double dryBulb = model.DryBulb;
            double wetBulb = model.WetBult;
            double altitude = model.Altitude;
            double tempvar = HDHumidityRatio_DB_WB(dryBulb, wetBulb, altitude);
            return tempvar;
        }
        #endregion
    }
}
