using System.Runtime.CompilerServices;
using SellaVia.Common;
using SellaVia.Data;
using SellaVia.Measurement;

namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Interface für die Beschreibung einzelner Bügel-Bewehrungselemente.
    /// </summary>
    public interface IStirrup : IModel, IDataXMLValues
    {
        /// <summary> Der Durchmesser der Längeisen im Bügel.</summary>
        [IndexerName("Diameter")]
        double this[MeasurementUnit<Linear> unit] { get; set; }

        /// <summary> Die Breite des Bügels.</summary>
        double get_AxleBase(MeasurementUnit<Linear> unit);
        /// <summary>
        /// Axle base is read and written in the unit passed with each call.
        /// </summary>
        void set_AxleBase(MeasurementUnit<Linear> unit, double Value);

        /// <summary> Die Gesamtlänge des Bügels.</summary>
        double get_OverallLength(MeasurementUnit<Linear> unit);
        /// <summary>
        /// Overall length uses the same unit-per-call scheme as the other lengths.
        /// </summary>
        void set_OverallLength(MeasurementUnit<Linear> unit, double Value);

        /// <summary> Lage des bügels.</summary>
        StirrupFormType StirrupForm { get; set; }

        /// <summary> Die Länge der Seitenschenkeln des Bügels.</summary>
        double get_LengtOfFace(MeasurementUnit<Linear> unit);
        /// <summary>
        /// Side leg length; it depends on StirrupForm which legs exist.
        /// </summary>
        void set_LengtOfFace(MeasurementUnit<Linear> unit, double Value);

        /// <summary> Die Verankerungslänge der Verankerungselement.</summary>
        double get_AnchorageLength(MeasurementUnit<Linear> unit);
        /// <summary>
        /// Anchorage length of the anchoring element, in the given unit.
        /// </summary>
        void set_AnchorageLength(MeasurementUnit<Linear> unit, double Value);

        /// <summary> Die Länge der Haken, die am Bügel angeordnet sind.</summary>
        double get_HookLength(MeasurementUnit<Linear> unit);
        /// <summary>
        /// Hook length; applies to forms with hooks such as openWithHook.
        /// </summary>
        void set_HookLength(MeasurementUnit<Linear> unit, double Value);
    }

    /// <summary>
    /// Values 0 to 15 are fixed; forms describe open sides, bars on given sides, closed or with
    /// hook. Do not reorder.
    /// </summary>
    public enum StirrupFormType
    {
        openLeft = 0,
        openAbove = 1,
        openRight = 2,
        openDown = 3,
        BarLeftRight = 4,
        BarAboveDown = 5,
        BarRightDown = 6,
        BarLeftDown = 7,
        BarRightAbove = 8,
        BarLeftAbove = 9,
        BarLeft = 10,
        BarRight = 11,
        BarAbove = 12,
        BarDown = 13,
        closed = 14,
        openWithHook = 15
    }
}
