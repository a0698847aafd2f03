namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Input set for finding the sphere of influence of one dowel.
    /// </summary>
    public interface IDetSphereOfInfluence
    {
        string TrusthThorn { get; set; }
        double pl_Y_dir { get; set; }
        /// <summary>
        /// Mirrors iw_l, iw_r, id, h and the cover values of the component interfaces.
        /// </summary>
        double comp_iw_l { get; set; }
        double comp_iw_r { get; set; }
        double comp_id { get; set; }
        double comp_h { get; set; }
        double comp_cnom_f { get; set; }
        double comp_cnom_d { get; set; }
        string comp_conCl { get; set; }
        double UJ_width { get; set; }
    }
}
