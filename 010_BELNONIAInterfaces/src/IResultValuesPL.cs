using SellaVia.Measurement;

namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Result values for the PL check; Resul_F_Rd is the governing capacity.
    /// </summary>
    public interface IResultValuesPL : IResultValues
    {
        Pointload Resul_F_Rd { get; }
        Pointload V_Rd_c { get; }
        Pointload F_Rd_s { get; }
        Pointload F_Rd_c { get; }
        Pointload F_Rd_2 { get; }
        Pointload F_Rd_1 { get; }
        Linear comp_d_m { get; }
        Linear comp_minHeight { get; }
        Linear b_max { get; }
        Linear bw { get; }
        Linear bw_left { get; }
        Linear bw_right { get; }
        /// <summary>
        /// Minimum edge distance; compare with Is_aDminUndercut and Factor_a_D_min.
        /// </summary>
        Linear a_d_min { get; }
        double Factor_a_D_min { get; }
        double roh_l { get; }

        /// <summary>
        /// Warnings and errors of this check, separate from the component status.
        /// </summary>
        ICalculationStatus status { get; }

        /// <summary>
        /// True wenn strukturell in a_d_min eingegriffen wird
        /// </summary>
        bool Is_aDminUndercut { get; }
    }
}
