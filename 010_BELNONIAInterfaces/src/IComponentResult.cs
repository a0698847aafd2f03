namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Interface für das Ergebnis der Berechnung.
    /// Wirkungsequivalente Gurtdicke, hw links und rechts vom Einzelkraftpunkt, Abstand des
    /// Trägheitsmoments zum Rand.
    /// </summary>
    public interface IComponentResult
    {
        /// <summary>
        /// Reinforcement chosen for this component side, stored together with its results.
        /// </summary>
        IBarList barList { get; set; }
        IStirrupList stirrupList { get; set; }

        /// <summary>
        /// Capacity results for this component, one of the design-code specific result types.
        /// </summary>
        IResultValues resultvalues { get; set; }

        /// <summary>
        /// d_mx: ist die wirkungsequivalente Gurtdicke
        /// </summary>
        double infl_depht { get; set; }
        /// <summary>
        /// hw_left: ist die wirkungsequivalente Gurtdicke inkl. Randschubanteil auf der linken Seite des Einzellastpunktes.
        /// </summary>
        double iw_l { get; set; }
        /// <summary>
        /// hw_right: ist die wirkungsequivalente Gurtdicke inkl. Randschubanteil auf der rechten Seite des Einzellastpunktes.
        /// </summary>
        double iw_r { get; set; }
        /// <summary>
        /// C1: ist der Wert für den Abstand der des Trägheitsmoments zum Szeg
        /// </summary>
        double C1 { get; set; }
        /// <summary>
        /// Undocumented value kept next to infl_depht; its meaning must come from the implementing
        /// calculation.
        /// </summary>
        double d_m { get; set; }
    }
}
