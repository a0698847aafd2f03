namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Reinforcement chosen for a component, with the influence depth it was based on.
    /// </summary>
    public interface IReinforcementData
    {
        IStirrupList stirrupList { get; }
        IBarList barList { get; }
        ICalculationStatus status { get; }
        /// <summary>
        /// Same quantity as IComponentResult.infl_depht, the effective flange thickness.
        /// </summary>
        double infl_depht { get; }
    }
}
