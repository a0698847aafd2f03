namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Material values of one concrete class, with the status of looking them up.
    /// </summary>
    public interface IConcreteData
    {
        ICalculationStatus ConcrDataStatus { get; }

        /// <summary>
        /// fck,cube ist der Wert für die Festigkeit eines Betons im Alter von 28 Tagen
        /// </summary>
        double F_ck_cube { get; }

        /// <summary>
        /// fck; fck,cyl ist der Wert für die Festigkeit eines Betons im Alter von 28 Tagen
        /// </summary>
        double F_ck_cyl { get; }

        /// <summary>
        /// E: ist der Wert für den E-Modul eines Betons
        /// </summary>
        double E_Modul { get; }

        string Concrete_Class { get; }

        /// <summary>
        /// Computed on request from the concrete class rather than stored.
        /// </summary>
        double fctk_0_05();

        double F_ctm();

        double F_cd();
    }
}
