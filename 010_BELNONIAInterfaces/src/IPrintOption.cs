namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Printing option: address text for the printout.
    /// </summary>
    public interface IPrintOption
    {
        string Address { get; set; }
    }
}
