namespace MelneNia
{
    /// <summary>
    /// Air state handed to clsMelneNia.ClassHR_DBWB: dry bulb and wet bulb (°F) and altitude (ft).
    /// </summary>
    public class Model
    {
        public double DryBulb { get; set; }
        public double WetBult { get; set; }
        public double Altitude { get; set; }
    }
}
