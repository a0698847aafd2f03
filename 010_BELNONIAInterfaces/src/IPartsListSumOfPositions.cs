namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Summed line of the parts list, one per article.
    /// </summary>
    public interface IPartsListSumOfPositions
    {
        int No { get; }
        string Description { get; }
        string StockNo { get; }

        int QuantitySum { get; }
    }
}
