using System;

namespace SellaVia.Windows.Contracts
{
    /// <summary>Carries the new state of a dockable pane.</summary>
    public class DockingMinMaxEventArg : EventArgs
    {
        public DockingMinMaxEventArg(DockingEvent docking)
        {
            Docking = docking;
        }

        /// <summary>The state the pane has just taken.</summary>
        public DockingEvent Docking { get; }
    }
}
