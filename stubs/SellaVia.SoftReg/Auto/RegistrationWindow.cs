// Stand-in for the vendor's WPF registration dialog SellaVia.SoftReg.Auto.RegistrationWindow,
// which cannot be had: a window around the RegistrationControl stand-in.

using System.Windows;

namespace SellaVia.SoftReg.Auto
{
    /// <summary>Dialog holding the registration panel; Start or Cancel closes it.</summary>
    public class RegistrationWindow : Window
    {
        public RegistrationWindow(IHDSoftReg softReg, bool showStart, bool b2, bool b3, bool b4, string s)
        {
            Title = "Registrierung";
            SizeToContent = SizeToContent.WidthAndHeight;
            MinWidth = 360;
            WindowStartupLocation = WindowStartupLocation.CenterScreen;
            var control = new RegistrationControl(softReg, showStart, b2, b3, b4, s);
            control.OkStart += (o, e) => Close();
            control.Canceling += (o, e) => Close();
            Content = control;
        }
    }
}
