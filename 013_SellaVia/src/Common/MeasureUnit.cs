using System;
using System.Runtime.CompilerServices;
using SellaVia.Measurement;

namespace SellaVia.Common
{
    /// <summary>
    /// The service that holds the units the application shows values in.
    /// </summary>
    public interface IMeasureUnit : IService
    {
    }

    /// <summary>
    /// Gives the number format for a unit and reports when the units change.
    /// </summary>
    public interface IMeasureUnitService : IMeasureUnit
    {
        event EventHandler MeasureUnitChanged;

        /// <summary>The .NET number format (e.g. "0.###") for values in the unit.</summary>
        [IndexerName("Format")]
        string this[MeasurementUnit unit] { get; }
    }
}
