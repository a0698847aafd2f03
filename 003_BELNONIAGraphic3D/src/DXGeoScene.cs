//Microsoft Direct3D
using Microsoft.DirectX;

using SellaVia.DirectX;
using SellaVia.DirectX.Localization;
using SellaVia.Localization;

using System.Windows.Forms;
namespace BELNONIA.Graphic3D
{
    /// <summary>
    /// Scene that renders one mesh object with the camera held by the base class.
    /// </summary>
    public class DXGeoScene : SceneBase
    {
        #region Data-Member
        private IDXMeshObject mDXMeshObjects;
        #endregion

        #region Constructor & Destructor
        /// <summary>
        /// Konstruktor.
        /// </summary>
        private DXGeoScene(Control WinControl)
            : base(WinControl)
        {
            //Kamera-Standardeinstellung.
            D3DCamera.SetDefault(new Vector3(0.0f, 0.0f, 0.0f), 5000.0f);
        }

        /// <summary>
        /// Konstruktor.
        /// </summary>
        public DXGeoScene(IDXMeshObject DXobj, Control WinControl)
            : this(WinControl)
        {
            // The object may be null; RenderScene then draws nothing.
            this.mDXMeshObjects = DXobj;
        }
        #endregion

        #region Methods
        /// <summary>
        /// Rendert die Szene.
        /// </summary>
        protected override void RenderScene()
        {
            // A missing or hidden object is skipped, so nothing of it is drawn in that frame.
            if (mDXMeshObjects != null && mDXMeshObjects.Visible)
                mDXMeshObjects.Render(this.m_Camera);
        }
        #endregion
    }
}
