using System.Collections.Generic;
using SellaVia.Common;

namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Collects errors, warnings and information from one calculation step.
    /// </summary>
    public interface ICalculationStatus
    {
        bool IsOK { get; }

        #region "Fehlerliste"
        List<CalcException> ErrorList { get; }

        List<CalcMessage> WarningsList { get; }

        List<CalcMessage> InformationList { get; }
        #endregion

        /// <summary>
        /// Looks up a warning by its numeric ID in the warning list.
        /// </summary>
        CalcMessage isWarningID(int ID);

        /// <summary>
        /// Same lookup as for warnings, applied to the information list.
        /// </summary>
        CalcMessage isInformationID(int ID);
    }
}
