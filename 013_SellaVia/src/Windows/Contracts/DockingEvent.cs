namespace SellaVia.Windows.Contracts
{
    /// <summary>
    /// State a dockable pane reports through IDockingMinMax.DockChanging. The panes only ever raise
    /// Minimized or Maximized; each host names the two states in its own words. So the names are
    /// aliases of two values: the "fill" group (the pane takes the whole host area) equals
    /// Maximized, the "restore" group (the pane goes back to its own place) equals Minimized.
    /// </summary>
    public enum DockingEvent
    {
        /// <summary>The pane sits in its own place.</summary>
        Minimized = 0,
        /// <summary>The pane fills the host area.</summary>
        Maximized = 1,

        UnDocked = Minimized,
        Docked = Maximized,
        Undock = Minimized,
        Dock = Maximized,
        Collapsed = Minimized,
        Closing = Maximized,
        dck_ToControlFullScreen = Minimized,
        dck_ToControlUnFullScreen = Maximized,
        LayoutNormal = Minimized,
        LayoutMaximized = Maximized
    }
}
