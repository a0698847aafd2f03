using System.Runtime.CompilerServices;
using SellaVia.Common;
using SellaVia.Data;
using SellaVia.Measurement;

namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Interface für die Beschreibung der Längseisen
    /// </summary>
    public interface IBar : IModel, IDataXMLValues
    {
        /// <summary> Der Durchmesser des Eisens.</summary>
        [IndexerName("Diameter")]
        double this[MeasurementUnit<Linear> unit] { get; set; }

        /// <summary> Der Abstand zum Be-/Anushgsechen.</summary>
        double get_StirrupCornerDistance(MeasurementUnit<Linear> unit);
        /// <summary>
        /// Getter and setter take the unit, so each call states which length unit the value is read
        /// or written in.
        /// </summary>
        void set_StirrupCornerDistance(MeasurementUnit<Linear> unit, double Value);

        /// <summary> Die Lage des Eisens im Bauteil, ob es oben liegt oder unten liegt.</summary>
        Situation SituationOfBar { get; set; }

        /// <summary>Die Länge des Eisens.</summary>
        double get_OverallLength(MeasurementUnit<Linear> unit);
        /// <summary>
        /// Length is read and written in the given unit, as with the diameter indexer.
        /// </summary>
        void set_OverallLength(MeasurementUnit<Linear> unit, double Value);
    }

    /// <summary>
    /// Values are fixed as 0 and 1, so renumbering changes stored or serialized bar positions.
    /// </summary>
    public enum Situation
    {
        up = 0,
        down = 1
    }
}
