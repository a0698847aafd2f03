using System.ComponentModel;
using SellaVia.Common;

namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Raises PropertyChanged so bound views follow when HiddenPlusOn switches.
    /// </summary>
    public interface IHiddenplusService : IService, INotifyPropertyChanged
    {
        bool HiddenPlusOn { get; }

        /// <summary>
        /// Toggles the mode; read the new state from HiddenPlusOn.
        /// </summary>
        void SetFreeOnOff();
    }
}
