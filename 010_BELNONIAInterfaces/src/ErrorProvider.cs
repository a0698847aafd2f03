using System.Collections.Generic;
using SellaVia.Common;

namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Service that exposes the current calculation errors.
    /// </summary>
    public interface IErrorProvider : IService
    {
        List<CalcException> ErrorList { get; }
    }

    /// <summary>
    /// Numeric ID with a message text for one guard check.
    /// </summary>
    public interface IGuardInfo
    {
        int ID { get; }
        string Message { get; }
    }
}
