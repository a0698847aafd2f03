/*
 * Container that treats the four arrow keys as input keys, so they reach its key events instead of
 * moving focus. All other keys keep the default handling.
 */
using System.Windows.Forms;

namespace BELNONIA.Graphic3D
{
    /// <summary>
    /// Schlüssel-ToolStripContainer.
    /// </summary>
    class KeysToolStripContainer : ToolStripContainer
    {
        /// <summary>
        /// Gibt die Anweisung des Schlüssellisteners.
        /// </summary>
        protected override bool IsInputKey(Keys keyData)
        {
            switch (keyData)
            {
                case Keys.Left:
                case Keys.Up:
                case Keys.Right:
                case Keys.Down:
                    return true;
                default:
                    return base.IsInputKey(keyData);
            }
        }
    }
}
