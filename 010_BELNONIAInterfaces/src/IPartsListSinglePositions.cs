namespace BELNONIA.Interfaces
{
    /// <summary>
    /// One position of the parts list, with its count settable after creation.
    /// </summary>
    public interface IPartsListSinglePositions
    {
        string Position { get; }
        string Description { get; }
        string StockNo { get; }

        int NumberOfUnitJoints { get; }

        /// <summary>
        /// Settable so quantities can be changed without rebuilding the position.
        /// </summary>
        int ElementsCount { get; set; }
    }
}
