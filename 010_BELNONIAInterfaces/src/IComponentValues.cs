using SellaVia.Measurement;

namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Input values of one component around the unit joint.
    /// </summary>
    public interface IComponentValues
    {
        /// <summary>
        /// cnom,d ist die Nennmaß der Betondeckung, die am linken Rand des UJ liegt.
        /// </summary>
        double cnom_d { get; }

        /// <summary>
        /// cnom,f ist die Nennmaß der Betondeckung, die am rechten Rand des UJ liegt.
        /// </summary>
        double cnom_f { get; }

        /// <summary>
        /// id: ist die vorhandene Bauteildicke im Bereich der Lasteinleitung.
        /// </summary>
        double id { get; }

        /// <summary>
        /// h: Höhe des Bauteils.
        /// </summary>
        double h { get; }
        string Concrete { get; }
        /// <summary>
        /// Depends on the acting load; see IComponentData for how NaN for C1 changes the measured
        /// height.
        /// </summary>
        double C1(Pointload V_ex);

        /// <summary>
        /// Selects the component kind, which controls the geometry used in the check.
        /// </summary>
        UnitKind UnitKind { get; }
    }

    /// <summary>
    /// Descriptions are resource keys, not display text; values are fixed for persistence.
    /// </summary>
    public enum UnitKind
    {
        [SellaVia.Description("SlabEnum")] Slab = 0,
        [SellaVia.Description("WallSideEnum")] WallSide = 1,
        [SellaVia.Description("WallFaceEnum")] WallFace = 2,
        [SellaVia.Description("JoistSideEnum")] JoistSide = 3,
        [SellaVia.Description("SupportEnum")] Support = 4,
        [SellaVia.Description("FreeEnum")] Free = 5
    }
}
