using System;
using System.Windows.Forms;

namespace SellaVia
{
    /// <summary>
    /// Small helpers for forms and enums.
    /// </summary>
    public static class HelpFunction
    {
        /// <summary>
        /// Docks the window (a Form or another Control) into the container so that it fills it:
        /// a form loses its frame and stops being top-level. The window is not shown; the caller
        /// shows or hides it.
        /// </summary>
        public static void DockWinInControl<TWin, TCon>(TWin win, TCon container) where TCon : Control
        {
            DockWinInControl((object)win, (Control)container);
        }

        /// <summary>
        /// As the generic form, for a window known only as an object.
        /// </summary>
        public static void DockWinInControl(object win, Control container)
        {
            var control = (Control)win;
            var form = control as Form;
            if (form != null)
            {
                // Only when it still is one: Mono hides a form on every TopLevel = false, which
                // would hide a shown pane that is docked again.
                if (form.TopLevel) form.TopLevel = false;
                form.FormBorderStyle = FormBorderStyle.None;
            }
            control.Dock = DockStyle.Fill;
            container.Controls.Add(control);
            control.BringToFront();
        }

        /// <summary>
        /// The enum member named by the text (e.g. "Maximized").
        /// </summary>
        public static T ParseEnum<T>(string text)
        {
            return (T)Enum.Parse(typeof(T), text);
        }
    }
}
