using System;
using System.Collections.Generic;

namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Cloneable so a whole set of calculations can be copied before being changed.
    /// </summary>
    public interface ICalculationList : ICloneable
    {
        /// <summary>
        /// A method rather than a property, so implementations may build a new list on each call.
        /// </summary>
        List<ICalculationObject> CalcList();
    }
}
