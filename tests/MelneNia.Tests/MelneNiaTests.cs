/*
 * xUnit tests that pin the psychrometric library clsMelneNia to one reference air state and check
 * its derived properties, inverse dry-bulb solvers, altitude and pressure conversions, unit
 * conversions, SI mode, transport properties and out-of-range sentinels. StateTests calls single
 * functions and compares rounded results. SolverTests checks the process energy split and the
 * system solvers, which write CSV files to the current directory; ReadCsv parses those files back
 * into label and value pairs. xUnit builds a new test-class instance for each test, so each test
 * gets its own clsMelneNia.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using MelneNia;
using Xunit;

// Reference state: 80 F dry bulb, 67 F wet bulb at sea level (W 78.58 gr/lb, h 31.51 Btu/lb, dew point 60.34 F).
public class StateTests
{
    readonly clsMelneNia psy = new clsMelneNia();

    [Fact]
    public void StateFromDryAndWetBulb()
    {
        // The humidity ratio computed here feeds every later call in this test, and the last
        // argument is altitude in feet.
        double w = psy.HDHumidityRatio_DB_WB(80, 67, 0);
        // With an int third argument, Assert.Equal rounds both values to that many decimals before
        // comparing, so 78.58 passes as 78.6.
        Assert.Equal(78.6, w, 1);
        Assert.Equal(31.5, psy.HDEnthalpy(80, w, 0), 1);
        Assert.Equal(60.3, psy.HDDewPoint(w, 0), 1);
        Assert.Equal(67.0, psy.HDWetBulb(80, w, 0), 2);
        Assert.Equal(51.1, psy.HDRelativeHumidity(80, w, 0), 1);
        Assert.Equal(13.85, psy.HDSpecificVolume_DB_HR(80, w, 0), 2);
        Assert.Equal(0.0730, psy.HDDensity2(80, w, 0), 4);
        Assert.Equal(0.528, psy.HDVaporPressure(60.34), 3);
        Assert.Equal(156.4, psy.HDSATHumidityRatio(80, 0), 1);
        // Same air at 5000 ft holds more water for the same wet bulb.
        Assert.Equal(99.2, psy.HDHumidityRatio_DB_WB(80, 67, 5000), 1);
    }

    [Fact]
    public void HumidityRatioFromDewPointRelativeHumidityAndEnthalpy()
    {
        Assert.Equal(78.6, psy.HDHumidityRatio_DP(60.34, 0), 1);
        // Relative humidity is accepted both as a percent (51.14) and as a fraction (0.5114), and
        // both give the same humidity ratio.
        Assert.Equal(78.6, psy.HDHumidityRatio_DB_RH(80, 51.14, 0), 1);
        Assert.Equal(78.6, psy.HDHumidityRatio_DB_RH(80, 0.5114, 0), 1);
        Assert.Equal(78.6, psy.HDHumidityRatio_DB_E(80, 31.51), 1);
        // The volume 13.85 is itself rounded, so the result is pinned at 79.97 rather than the
        // reference 78.58.
        Assert.Equal(79.97, psy.HDHumidityRatio_DB_SP(80, 13.85, 0), 2);
        // 70 grains is 70/7000 = 0.01 lb per lb of dry air, which is exactly 10000 parts per
        // million by mass.
        Assert.Equal(10000, psy.HDppmW(70));
        Assert.Equal(16077, psy.HDppmV(10000));
        // 70 grains per lb divided by 13.5 cu.ft per lb gives 5.185 grains per cu.ft.
        Assert.Equal(5.185, psy.HDAbsoluteHumidity(70, 13.5), 3);
        Assert.Equal(13.87, psy.HDSpecificVolume_D_HR(0.0730, 78.58, 0), 2);
        // Above 200 F the value is scaled from 120 F and cut to whole grains.
        Assert.Equal(4717, psy.HDHumidityRatio_DB_RH(250, 50, 0));
    }

    [Fact]
    public void DryBulbSolversReturnToTheReferenceState()
    {
        double w = psy.HDHumidityRatio_DB_WB(80, 67, 0);
        // A precision of 0 rounds to whole degrees, so each solver only needs to land within half
        // a degree of 80.
        Assert.Equal(80, psy.HDDryBulb_DP_RH(60.34, 51.14, 0), 0);
        Assert.Equal(80, psy.HDDryBulb_HR_RH(w, 51.14, 0), 0);
        Assert.Equal(80, psy.HDDryBulb_WB_RH(67, 51.14, 0), 0);
        Assert.Equal(80, psy.HDDryBulb_E_RH(31.51, 51.14, 0), 0);
        Assert.Equal(80, psy.HDDryBulb_DP_WB(60.34, 67, 0), 1);
        Assert.Equal(80, psy.HDDryBulb_HR_WB(w, 67, 0), 2);
        Assert.Equal(80, psy.HDDryBulb_HR_E(w, 31.51, 0), 2);
        Assert.Equal(80, psy.HDDryBulb_DP_E(60.34, 31.51, 0), 1);
        Assert.Equal(80, psy.HDDryBulb_E_WB(31.51, 67, 0), 0);
        Assert.Equal(80, psy.HDDryBulb(w, 13.845, 0), 0);
        // Saturation temperature on the 31.51 Btu/lb line is the wet bulb.
        Assert.Equal(67, psy.HDTsat(31.51, 0), 0);
    }

    [Fact]
    public void AltitudeAndPressureBothWays()
    {
        Assert.Equal(14.696, psy.HDAtmosphericPressure(0), 3);
        Assert.Equal(29.921, psy.HDBarometricPressure(0), 3);
        Assert.Equal(12.228, psy.HDAtmosphericPressure(5000), 3);
        // Feeding the pressure from the 5000 ft case back in must recover the altitude.
        Assert.Equal(5000, psy.HDAltitude_AP(12.2278213), 2);
        Assert.Equal(5000, psy.HDAltitude_BP(psy.HDBarometricPressure(5000)), 6);
        Assert.Equal(0, psy.HDAltitude_AP(14.695948775513), 6);
    }

    /// <summary>
    /// Each row converts x with the first method, checks it against expected within a relative
    /// tolerance of 1e-4, then converts back with the second method and checks that the original
    /// returns; for example, 212 becomes 100 and goes back to 212 within 0.0212.
    /// </summary>
    [Theory]
    [InlineData("HDCelcius", "HDFahrenheit", 212f, 100f)]
    [InlineData("HDMeter", "HDFeet", 1000f, 304.8f)]
    [InlineData("HDKiloPascalAtm", "HDPoundPerSquareInch", 14.695949f, 101.325f)]
    [InlineData("HDKiloPascalBar", "HDInchesOfMercury", 29.921f, 101.325f)]
    [InlineData("HDLiterPerSecond", "HDcfm", 1000f, 471.9503f)]
    [InlineData("HDKilogramPerHour", "HDPoundPerHour", 2204.62f, 1000f)]
    [InlineData("HDKilogramPerMin", "HDPoundPerMin", 2204.62f, 1000f)]
    [InlineData("HDKgPerCubicMeter", "HDPoundPerCubicFeet", 0.075f, 1.20139f)]
    [InlineData("HDWatts", "HDBtuPerHour", 3413f, 1000f)]
    [InlineData("HDkW", "HDTons", 1f, 3.51597f)]
    [InlineData("HDKJPerKilogram", "HDBtuPerPound", 31.51f, 55.42858f)]
    [InlineData("HDGramsPerKilogram", "HDGrainsPerPound", 70f, 10f)]
    [InlineData("HDCubicMetersPerKilogram", "HDCubicFeetPerPound", 13.35f, 0.833417f)]
    [InlineData("HDGramsPerCubicMeter", "HDGrainsPerCubicFeet", 1f, 2.288349f)]
    [InlineData("HDLitersPerHour", "HDGallonsPerHour", 10f, 37.85f)]
    public void UnitConversionAndItsInverse(string to, string back, float x, float expected)
    {
        float y = Convert(to, x);
        Assert.Equal(expected, y, 1e-4 * expected);
        Assert.Equal(x, Convert(back, y), 1e-4 * x);
    }

    /// <summary>
    /// The boxed result is unboxed with a cast to float, which succeeds only if the method returns
    /// float; GetMethod throws AmbiguousMatchException if the name is overloaded.
    /// </summary>
    float Convert(string name, float x) => (float)typeof(clsMelneNia).GetMethod(name).Invoke(psy, new object[] { x });

    [Fact]
    public void SIModeConvertsInputsAndResults()
    {
        // A trailing 1 selects SI units; 26.6667 C and 19.4444 C are 80 F and 67 F, so W is 78.58
        // / 7 = 11.226 g/kg.
        double w = psy.HDHumidityRatio_DB_WB(26.6667, 19.4444, 0, 1);
        Assert.Equal(11.226, w, 2);
        Assert.Equal(101.325, psy.HDAtmosphericPressure(0, 1), 3);
        // In SI mode barometric pressure is asserted as 760 at sea level.
        Assert.Equal(760.0, psy.HDBarometricPressure(0, 1), 2);
        Assert.Equal(55.43, psy.HDEnthalpy(26.6667, w, 0, 1), 2);
        Assert.Equal(15.74, psy.HDDewPoint(w, 0, 1), 2);
        Assert.Equal(19.44, psy.HDWetBulb(26.6667, w, 0, 1), 2);
        Assert.Equal(0.8643, psy.HDSpecificVolume_DB_HR(26.6667, w, 0, 1), 4);
        Assert.Equal(22.34, psy.HDSATHumidityRatio(26.6667, 0, 1), 2);
        Assert.Equal(11.22, psy.HDHumidityRatio_DP(15.7444, 0, 1), 2);
        Assert.Equal(26.67, psy.HDDryBulb_HR_WB(w, 19.4444, 0, 1), 2);
    }

    [Fact]
    public void MoistAirSpecificHeatViscosityAndConductivity()
    {
        Assert.Equal(0.2469, psy.HDSpecificHeat(70, 0.5, 0), 4);
        // The percent and fraction forms of relative humidity must give exactly equal results.
        Assert.Equal(psy.HDSpecificHeat(70, 0.5, 0), psy.HDSpecificHeat(70, 50, 0));
        // At 5000 ft the expected value is the midpoint of 0.2469 and 0.2497.
        Assert.Equal((0.2469 + 0.2497) / 2, psy.HDSpecificHeat(70, 0.5, 5000), 4);
        Assert.Equal(0.3183, psy.HDSpecificHeat(150, 0.5, 0), 4);
        Assert.Equal(1.1992e-5, psy.HDViscosity(70, 0.5, 0), 9);
        Assert.Equal(1.6225e-4, psy.HDKinematicViscosity(70, 0.5, 0), 8);
        Assert.Equal(0.01482, psy.HDThermalConductivity(70, 0.5, 0), 5);
        Assert.Equal(0.719, psy.HDPrandtlNumber(70, 50, 0), 3);
    }

    [Fact]
    public void OutOfRangeInputsGiveTheirSentinels()
    {
        Assert.Equal(0, psy.HDAbsoluteHumidity(70, 0));
        Assert.Equal(0, psy.HDAbsoluteHumidity(70, -1));
        // A wet bulb above the dry bulb (75 > 70) gives -9999, while most other functions below
        // return 0 for bad input.
        Assert.Equal(-9999, psy.HDHumidityRatio_DB_WB(70, 75, 0));
        Assert.Equal(-9999, psy.HDHumidityRatio_DB_WB(1700, 150, 0));
        Assert.Equal(0, psy.HDWetBulb(80, 500, 0));
        Assert.Equal(0, psy.HDWetBulb(80, -5, 0));
        Assert.Equal(0, psy.HDDewPoint(-1, 0));
        Assert.Equal(0, psy.HDDewPoint(78, 60000));
        Assert.Equal(0, psy.HDRelativeHumidity(80, -5, 0));
        Assert.Equal(0, psy.HDEnthalpy(80, -5, 0));
        Assert.Equal(0, psy.HDSpecificVolume_DB_HR(-500, 50, 0));
        Assert.Equal(0, psy.HDSpecificVolume_D_HR(0, 50, 0));
        Assert.Equal(0, psy.HDHumidityRatio_DB_RH(80, 150, 0));
        Assert.Equal(0, psy.HDVaporPressure(-200));
        Assert.Equal(-9999, psy.Xpws(500));
        // Dry air at exactly 0 F and 4500 ft or more gets the 1.15 factor on the altitude term.
        Assert.Equal(0.023, psy.HDEnthalpy(0, 0, 5000), 6);
    }
}

public class SolverTests
{
    readonly clsMelneNia psy = new clsMelneNia();

    [Fact]
    public void ProcessSolveSplitsCoolingIntoSensibleAndLatent()
    {
        long total = 0, sensible = 0, latent = 0;
        // Entering 80/67 and leaving 55/54 at 1000 cfm give negative totals for cooling; latent is
        // total minus sensible, here -39011 - (-26714) = -12297.
        psy.HDProcessSolve1(0, 1000, 80, 67, 55, 54, "Entering", ref total, ref sensible, ref latent);
        Assert.Equal(-39011, total);
        Assert.Equal(-26714, sensible);
        Assert.Equal(total - sensible, latent);
        // Standard air is 0.075 lb/cu.ft: heating 1000 cfm back along the same path.
        psy.HDProcessSolve1(0, 1000, 55, 54, 80, 67, "s", ref total, ref sensible, ref latent);
        // Reversing the path with basis "s" gives magnitudes about 3 percent larger, with 40062 -
        // 27433 = 12629 latent.
        Assert.Equal(40062, total);
        Assert.Equal(27433, sensible);
        Assert.Equal(12629, latent);
    }

    [Fact]
    public void ProcessSolveWithUnknownBasisLeavesTheResults()
    {
        // The results are preset to -1 so the test can show that an unknown basis writes none of
        // them.
        long total = -1, sensible = -1, latent = -1;
        Assert.Equal(0, psy.HDProcessSolve1(0, 1000, 80, 67, 55, 54, "x", ref total, ref sensible, ref latent));
        Assert.Equal(new long[] { -1, -1, -1 }, new[] { total, sensible, latent });
    }

    [Fact]
    public void SystemSolversWriteTheirCsvFiles()
    {
        // The solvers write their CSV files by relative name, so the test works in a fresh
        // temporary directory.
        string dir = Path.Combine(Path.GetTempPath(), "melnenia-" + Guid.NewGuid().ToString("N"));
        string old = Directory.GetCurrentDirectory();
        Directory.CreateDirectory(dir);
        Directory.SetCurrentDirectory(dir);
        try
        {
            // 2000 cfm total less 400 cfm outside air leaves 1600 cfm return air, and the
            // optimized SHR is 45000 / 60000 = 0.75.
            psy.HDSystemSolve1(0, 400, 95, 78, 2000, 75, 62.5, 60000, 45000);
            var s1 = ReadCsv("HDSystemSolve1.csv");
            Assert.Equal(1600, s1["RA Airflow"]);
            Assert.Equal(78.87, s1["MIX DryBulb"], 2);
            Assert.Equal(53.90, s1["SA DryBulb"], 2);
            Assert.Equal(82633, s1["COIL Total Energy"], 0);
            Assert.Equal(0.75, s1["OPTIMIZED SHR"]);
            Assert.Equal(45000, s1["OPTIMIZED Sensible"]);

            psy.HDSystemSolve2(0, 1000, 95, 78, 1000, 55, 54);
            var s2 = ReadCsv("HDSystemSolve2.csv");
            Assert.Equal(79846, s2["COIL Total Energy"]);
            Assert.Equal(41452, s2["COIL Sensible Energy"]);

            psy.HDSystemSolve3(0, 2000, 55, 54, 20000);
            var s3 = ReadCsv("HDSystemSolve3.csv");
            Assert.Equal(63.91, s3["Leaving Dry Bulb Temp"], 2);
            // Heating with no moisture added keeps the humidity ratio; the keys keep the file's
            // own spelling "Humidty".
            Assert.Equal(s3["MIX Humidty Ratio"], s3["Leaving Humidty Ratio"]);
        }
        finally
        {
            // The old directory is restored before the temporary one is deleted, so the deletion
            // does not target the process's current directory.
            Directory.SetCurrentDirectory(old);
            Directory.Delete(dir, true);
        }
    }

    // Each label line is followed by "value,unit".
    static Dictionary<string, double> ReadCsv(string file)
    {
        // Lines alternate between label and value, and a repeated label keeps its last value.
        var lines = File.ReadAllLines(file);
        var values = new Dictionary<string, double>();
        // A trailing label with no value line is skipped; only the text before the first comma is
        // parsed, using the invariant culture so that the decimal point does not depend on the
        // machine's locale.
        for (int i = 0; i + 1 < lines.Length; i += 2)
            values[lines[i]] = double.Parse(lines[i + 1].Split(',')[0], CultureInfo.InvariantCulture);
        return values;
    }
}
