using SellaVia.Common;

namespace BELNONIA.Interfaces.Service
{
    /// <summary>
    /// Gives the design code registered under a given name.
    /// </summary>
    public interface IBelnoniaDesignCodeService : IDesignCodeService
    {
        IDesignCode this[string designCode] { get; }
    }
}
