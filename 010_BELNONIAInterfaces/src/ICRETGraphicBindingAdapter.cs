using System.Windows.Forms;

namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Exposes the form that shows the graphics, for embedding or binding.
    /// </summary>
    public interface ICRETGraphicBindingAdapter
    {
        Form GraphicWindow { get; }
    }
}
