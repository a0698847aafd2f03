using SellaVia.Measurement;

namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Summary over several dowels with minimum and maximum load degree, distances and capacity.
    /// </summary>
    public interface IDataComposition
    {
        int th_number { get; }
        string th_min { get; }
        string th_max { get; }
        double Load_degree_max { get; }
        double load_degree_min { get; }
        Linear Edge_left { get; }
        Linear Edge_right { get; }
        Linear dist_min { get; }
        Linear dist_max { get; }
        /// <summary>
        /// Relative cost figure used to compare compositions.
        /// </summary>
        double cost_index { get; }
        Pointload Vrd_trag_max { get; }
        Pointload V_ex_max { get; }
        ICalculationStatus DataCompsitionStatus { get; }
    }
}
