using SellaVia.Common;

namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Service that owns the current parts list and can show or print it.
    /// </summary>
    public interface IPartsListManager : IService
    {
        IPartsListy PartsListy { get; }
        void Show();

        void Print();
    }
}
