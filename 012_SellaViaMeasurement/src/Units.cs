namespace SellaVia.Measurement
{
    /// <summary>
    /// Imported by name (Imports SellaVia.Measurement.Units); no member is used.
    /// </summary>
    public static class Units
    {
    }

    /// <summary>
    /// Imported by name (Imports SellaVia.Measurement.EnumCollection); no member is used.
    /// </summary>
    public static class EnumCollection
    {
    }
}
