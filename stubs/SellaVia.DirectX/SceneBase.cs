// Stand-in for the vendor's SellaVia.DirectX.SceneBase, the base of a Direct3D scene in a window,
// which needs Managed DirectX on Windows. Update runs the scene's drawing calls on the stand-in
// device, which draws nothing.

using System.Windows.Forms;
using Microsoft.DirectX;

namespace SellaVia.DirectX
{
    /// <summary>A scene drawn into one window and seen through its camera.</summary>
    public abstract class SceneBase
    {
        protected Camera m_Camera = new Camera();

        protected SceneBase(Control winControl)
        {
        }

        public Camera D3DCamera
        {
            get { return m_Camera; }
        }

        /// <summary>Transform of the whole scene, usually the camera's world matrix.</summary>
        public Matrix WorldMatrix { get; set; } = Matrix.Identity;

        /// <summary>Issues the drawing calls of the scene's objects.</summary>
        protected abstract void RenderScene();

        /// <summary>Sets the default lighting; the stand-in device has no lights to set.</summary>
        public void SetDefaultLight()
        {
        }

        /// <summary>Draws the scene once the device exists.</summary>
        public void Update()
        {
            if (Direct3DBase.GetInstance().D3DDevice != null) RenderScene();
        }
    }
}
