using System.Collections.Generic;

namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Parts list held both per position and summed per stock number.
    /// </summary>
    public interface IPartsListy
    {
        List<IPartsListSinglePositions> PartsListSinglePositionsList { get; }
        List<IPartsListSumOfPositions> PartsListSumOfPositionsList { get; }
    }
}
