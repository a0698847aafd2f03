namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Geometry of the unit joint plus component values for both sides of the joint.
    /// </summary>
    public interface IComponentData
    {
        /// <summary>
        /// Plain doubles without units, so callers must agree on the unit used.
        /// </summary>
        double UJ_width { get; }
        double UJ_length { get; }
        double UJ_dy { get; }
        double UJ_hight { get; }
        double UJ_dx { get; }

        /// <summary>
        /// Wenn C1 NaN ist, ist der erste UJ oben angeordnet und das Ergebnis bei der Abfrage von C1 liefert die Höhe bis zur Mitte des UJ. Ist C1 ungleich Null, dann wird das Ergebnis bis zum Rand des UJ berechnet.
        /// </summary>
        IComponentValues CompValues1 { get; }
        /// <summary>
        /// Wenn C1 NaN ist, ist der zweite UJ oben angeordnet und das Ergebnis bei der Abfrage von C1 liefert die Höhe bis zur Mitte des UJ. Ist C1 ungleich Null, dann wird das Ergebnis bis zum Rand des UJ berechnet.
        /// </summary>
        IComponentValues CompValues2 { get; }
        /// <summary>
        /// Status of reading the component data; check it before using the values above.
        /// </summary>
        ICalculationStatus status { get; }
    }
}
