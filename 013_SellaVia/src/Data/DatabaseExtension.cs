namespace SellaVia.Data
{
    /// <summary>
    /// Database helpers of the data layer; callers only import it, none is used so far.
    /// </summary>
    public static class DatabaseExtension
    {
    }
}
