namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Maps a description to an article number for parts lists and ordering.
    /// </summary>
    public interface IArticelNumber
    {
        string getArticelNumber(string Descripion);
    }
}
