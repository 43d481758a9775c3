using MelneNia;
using Xunit;

public class SmokeTests
{
    [Fact]
    public void HumidityRatioFromDryAndWetBulb()
    {
        var psy = new clsMelneNia();
        Assert.InRange(psy.HDHumidityRatio_DB_WB(80, 67, 0), 78.0, 79.2);
    }
}
