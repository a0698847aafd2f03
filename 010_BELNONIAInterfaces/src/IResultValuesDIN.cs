using SellaVia.Measurement;

namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Result values for the DIN check; Vrd_trag is the governing capacity.
    /// </summary>
    public interface IResultValuesDIN : IResultValues
    {
        Pointload Vrd_trag { get; }
        Pointload Vrd_s { get; }
        Pointload Vrd_ct { get; }
        Pointload Vrd_c { get; }
        Pointload Vrd_c0 { get; }
        Pointload Vrd_1 { get; }
        Pointload Vrd_2 { get; }
        /// <summary>
        /// Capacity from stirrups; the identifier contains a non-ASCII letter.
        /// </summary>
        Pointload Vrd_s_bügel { get; }
        Linear comp_d_m { get; }
        Linear b_max { get; }
    }
}
