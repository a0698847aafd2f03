namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Geometry and material values of one dowel type, read-only after loading.
    /// </summary>
    public interface IThornData
    {
        string Th_name { get; }

        /// <summary>
        /// h: Dicke der Textplatte
        /// </summary>
        double Th_h_platte { get; }

        /// <summary>
        /// ds: Dorndurchmesser oder bei Funktion als Druckkraftsübertrager der Anker
        /// </summary>
        double Th_d_dorn { get; }

        /// <summary>
        /// Ld: Dornlänge bzw bei Funktion als Druckkraftsübertrager der Anker
        /// </summary>
        double Th_l_dorn { get; }

        /// <summary>
        /// hef: Ankereingriff in Beton
        /// </summary>
        double Th_hef { get; }

        /// <summary>
        /// fyk: ist die Streckgrenze beim Dorn bzw. bei Funktion als Druckkraftsübertrager die Streckgrenze beim Anker
        /// </summary>
        double Th_pl_Y_dir { get; }

        /// <summary>
        /// b_plate: Textplatte Breite
        /// </summary>
        double Th_b_platte { get; }

        /// <summary>
        /// d_body: Klemmkörper am Ende des dornes
        /// </summary>
        double Th_d_body { get; }

        /// <summary>
        /// d_sleeve: Klemmenkörper Durchschnitte
        /// </summary>
        double Th_d_huelse { get; }

        /// <summary>
        /// H_all: gesamte höhe der Textplatte einschließlich die Klemmkörper
        /// </summary>
        double Th_H_all { get; }

        /// <summary>
        /// t: die Dicke der Klemmkörper
        /// </summary>
        double Th_t { get; }

        /// <summary>
        /// t1: es ist der Wert des Freiraums zwischen Klemmkörpern
        /// </summary>
        double Th_t_l { get; }

        /// <summary>
        /// As: die Querschnittsfläche des Dornes
        /// </summary>
        double Th_A_s { get; }

        /// <summary>
        /// b: der Abstand zwischen dem vorderen Klemmkörper und dem Ende der Platte
        /// </summary>
        double Th_b_L { get; }

        /// <summary>
        /// c: ist die Mindestbetondeckung für die Textplatte und dem Dorn
        /// </summary>
        double Th_L_c { get; }
        /// <summary>
        /// Status of loading the dowel data; values are only meaningful when IsOK is true.
        /// </summary>
        ICalculationStatus status { get; }
    }
}
