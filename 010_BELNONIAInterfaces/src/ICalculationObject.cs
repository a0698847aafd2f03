using SellaVia.Measurement;

namespace BELNONIA.Interfaces
{
    /// <summary>
    /// One dowel calculation with the load acting on it and results for both components.
    /// </summary>
    public interface ICalculationObject
    {
        string th_name { get; set; }
        double th_pl_Y_dir { get; set; }
        double th_pl_X_dir { get; set; }
        Pointload V_existing { get; set; }
        /// <summary>
        /// Read-only, because the capacity is computed, not entered.
        /// </summary>
        Pointload Vrd_trag { get; }
        IComponentResult CompValues1 { get; set; }
        IComponentResult CompValues2 { get; set; }
        IResultValues detLoadCarryingCapacities { get; }
    }
}
