using System.Windows.Forms;

namespace SellaVia.Windows.Contracts
{
    /// <summary>
    /// A pane (a Form) that docks into a host control and can switch between its own place and
    /// filling the host. The host listens to DockChanging and moves the pane.
    /// </summary>
    public interface IDockingMinMax
    {
        /// <summary>
        /// Handler of DockChanging, nested as a VB interface event declares it (C# callers name it
        /// IDockingMinMax.DockChangingEventHandler).
        /// </summary>
        delegate void DockChangingEventHandler(object sender, DockingMinMaxEventArg e);

        /// <summary>Raised whenever the pane changes its state.</summary>
        event DockChangingEventHandler DockChanging;

        /// <summary>The first control the pane was docked into: its own place.</summary>
        Control DockControl { get; }

        /// <summary>Docks the pane into con; the first call also records con as DockControl.</summary>
        void DockInControl(Control con);

        /// <summary>Whether the pane shows its min/max toggle.</summary>
        bool Dockabled { get; set; }
    }
}
