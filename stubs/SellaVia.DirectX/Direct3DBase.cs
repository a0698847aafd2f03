// Stand-in for the vendor's SellaVia.DirectX.Direct3DBase, the shared Direct3D device holder, which
// needs Managed DirectX on Windows. It holds a stand-in device that draws nothing.

using System;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.DirectX.Direct3D;

namespace SellaVia.DirectX
{
    /// <summary>The one Direct3D device of the process, with its shared render settings.</summary>
    public sealed class Direct3DBase
    {
        private static readonly Direct3DBase instance = new Direct3DBase();
        private Color backgroundColor = Color.Black;
        private Control renderWindow;

        private Direct3DBase()
        {
        }

        public static Direct3DBase GetInstance()
        {
            return instance;
        }

        /// <summary>The device; null until InitDirect3D has run.</summary>
        public Device D3DDevice { get; private set; }

        /// <summary>Blend settings applied around each drawn object.</summary>
        public DXRenderState DXRenderState { get; } = new DXRenderState();

        /// <summary>Distance of the far clipping plane.</summary>
        public float ZFarPlane { get; set; } = 10000f;

        public event EventHandler BackroundColorChanged;

        /// <summary>Colour behind the scene; a change raises BackroundColorChanged.</summary>
        public Color BackgroundColor
        {
            get { return backgroundColor; }
            set
            {
                if (backgroundColor == value) return;
                backgroundColor = value;
                if (BackroundColorChanged != null) BackroundColorChanged(this, EventArgs.Empty);
            }
        }

        /// <summary>Creates the device on first use and draws into the given window from now on.</summary>
        public void InitDirect3D(Control renderWindow)
        {
            this.renderWindow = renderWindow;
            if (D3DDevice == null) D3DDevice = new Device(renderWindow);
        }

        /// <summary>Asks the window and its children to paint again.</summary>
        public void Refresh()
        {
            if (renderWindow != null) renderWindow.Invalidate(true);
        }
    }

    /// <summary>Alpha blending settings.</summary>
    public class DXRenderState
    {
        public bool AlphaBlendEnable { get; set; }
        public Blend SourceBlend { get; set; } = Blend.SourceAlpha;
        public Blend DestinationBlend { get; set; } = Blend.InvSourceAlpha;
    }
}
