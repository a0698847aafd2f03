/*
 * Holds the two component boxes of the current project and draws them as one object. GetInstance
 * creates a shared instance on its first call and registers a DXObjectsService for it. The
 * constructor attaches the instance as a view to the application's view controller. It then builds
 * one DXComponent for each project component from the project's geometry. When the model reports
 * changed properties, ModelPropertyChanged refreshes the boxes, merges their bounding boxes into
 * this object's box, raises BoundingBoxChanged and asks Direct3D to redraw. Render draws each
 * visible box and wraps it in alpha blending when the shared render state asks for it.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

//Microsoft Direct3D
using Microsoft.DirectX;
using Microsoft.DirectX.Direct3D;

using BELNONIA.Project;
using SellaVia.DirectX;
using SellaVia.Common;
using SellaVia.Measurement;
using SellaVia.Common.Model;
namespace BELNONIA.Graphic3D
{
    public class DXGraphicObjects: IDXMeshObject, IComposite<IDXMeshObject>, IView
    {

        #region Boundingbox-Changed
        /// <summary>
        /// Ereignis nach dem Ändern der Begrenzungsrahmen.
        /// </summary>
        public event EventHandler BoundingBoxChanged;
        protected void OnBoundingBoxChanged()
        {
            if (BoundingBoxChanged != null)
                BoundingBoxChanged(this, EventArgs.Empty);
        }
        #endregion

        #region Data-Member
        /// <summary>
        /// Shared instance, created lazily in GetInstance.
        /// </summary>
        private static DXGraphicObjects m_oInstance;
        private List<IDXMeshObject> m_MeshList;
        private DXComponent Component1;
        private DXComponent Component2;
        private Direct3DBase m_oD3D = Direct3DBase.GetInstance();

        private bool m_visible = true;
        private BoundingBox _BoundingBox = new BoundingBox();
        private IViewController ViewController;
        #endregion

        #region Konstruktor
        /// <summary>
        /// Initialisiert eine neue Instanz der DXGraphicObjects-Klasse.
        /// </summary>
        public DXGraphicObjects()
        {
            m_MeshList = new List<IDXMeshObject>();

            // The view controller service is used at once, so it has to be registered before the
            // first instance is made. Its model is cast to BELNONIAPosition here and in
            // ModelPropertyChanged.
            ViewController = (IViewController)ApplicationServices.GetInstance().GetService(typeof(IViewController));
            ViewController.Attach(this);
            BELNONIAPosition project = (BELNONIAPosition)ViewController.Model;

            Component1 = new DXComponent(project.Geometry.Component1, project.Geometry.UnitJoint, 1);
            Component2 = new DXComponent(project.Geometry.Component2, project.Geometry.UnitJoint, 2);
            m_MeshList.Add(Component1);
            m_MeshList.Add(Component2);
        }
        #endregion

        #region Singleton
        /// <summary>
        /// Guards the null check and the creation, so concurrent callers get the same instance and
        /// the service is added once.
        /// </summary>
        private static System.Threading.Mutex locMutex = new System.Threading.Mutex();

        /// <summary>
        /// Ruft die Instanz dieser Klasse auf.
        /// </summary>
        public static DXGraphicObjects GetInstance()
        {
            locMutex.WaitOne();
            try
            {
                if (m_oInstance == null)
                {
                    m_oInstance = new DXGraphicObjects();
                    //Hinzufügen zum DXObjektDienst
                    ApplicationServices.GetInstance().AddService(new DXObjectsService(m_oInstance));
                }
            }
            finally
            {
                locMutex.ReleaseMutex();
            }

            return m_oInstance;
        }
        #endregion

        #region Render
        /// <summary>
        /// Render objects
        /// </summary>
        public void Render(Camera camera)
        {
            for (int i = 0; i < m_MeshList.Count; i++)
            {
                if (m_MeshList[i].Visible)
                {
                    // Blending is switched on and set up from the shared render state for each
                    // mesh, then switched off right after. This keeps the setting from carrying
                    // over to drawing outside this loop.
                    if (m_oD3D.DXRenderState.AlphaBlendEnable)
                    {
                        m_oD3D.D3DDevice.RenderState.AlphaBlendEnable = true;
                        m_oD3D.D3DDevice.RenderState.SourceBlend = m_oD3D.DXRenderState.SourceBlend;
                        m_oD3D.D3DDevice.RenderState.DestinationBlend = m_oD3D.DXRenderState.DestinationBlend;

                        m_MeshList[i].Render(camera);

                        m_oD3D.D3DDevice.RenderState.AlphaBlendEnable = false;

                    }
                    else
                    {
                        m_MeshList[i].Render(camera);
                    }
                }
            }
        }
        #endregion

        #region BindingProperty

        #region IMeshObject Member

        public BoundingBox BoundingBox
        {
            get { return _BoundingBox; }
        }

        /// <summary>
        /// Sichtbarkeit aller grafischen Objekte
        /// </summary>
        [Description("Sichtbarkeit aller grafischen Objekte")]
        public bool Visible
        {
            get
            {
                return m_visible;
            }
            set
            {
                // Redraws only on an actual change, not on every assignment.
                if (m_visible != value)
                {
                    m_visible = value;
                    m_oD3D.Refresh();
                }
            }
        }

        /// <summary>
        /// Bindungsliste
        /// </summary>
        public List<IDXMeshObject> List
        {
            get { return m_MeshList; }
        }
        #endregion
        #endregion

        #region IView Member

        public void ModelPropertyChanged(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            BELNONIAPosition project = (BELNONIAPosition)ViewController.Model;

            // One notice may name several properties joined by '|', such as
            // "Component.Width|UnitJoint.Length". Each name is handled, and a single redraw
            // follows the loop.
            string[] propertys = e.PropertyName.Split('|');
            bool changed = false;
            for (int i = 0; i <= propertys.Length - 1; i++)
            {
                switch (propertys[i])
                {
                    // The model's geometry may have been replaced, so both boxes are first rebound
                    // to the current components and joint and then rebuilt.
                    case "IModel":
                        Component1.SetData(project.Geometry.Component1, project.Geometry.UnitJoint);
                        Component2.SetData(project.Geometry.Component2, project.Geometry.UnitJoint);

                        Component1.Refresh();
                        Component2.Refresh();
                        changed = true;

                        break;
                    // Dimension and joint changes keep the same data objects, so both boxes are
                    // only rebuilt.
                    case "Component.ConstrUnitKind":
                    case "Component.Hight":
                    case "Component.Width":

                    case "UnitJoint.Length":
                    case "Component.len":

                    case "UnitJoint.JointDisalignmentX":
                    case "UnitJoint.JointDisalignmentY":
                        Component1.Refresh();
                        Component2.Refresh();
                        changed = true;
                        break;
                    default:
                        // An unknown name is ignored; later names in the same list are still
                        // handled.
                        break;
                }
            }

            // When no listed name was known, the bounding box and the view are left as they are.
            if (!changed)
                return;

            if (m_MeshList.Count > 0)
            {
                Vector3 max = m_MeshList[0].BoundingBox.Max;
                Vector3 min = m_MeshList[0].BoundingBox.Min;
                // Widens the box to cover every mesh: boxes spanning X -205..-5 and 5..205 give
                // -205..205.
                for (int i = 1; i < m_MeshList.Count; i++)
                {
                    min.X = Math.Min(m_MeshList[i].BoundingBox.Min.X, min.X);
                    min.Y = Math.Min(m_MeshList[i].BoundingBox.Min.Y, min.Y);
                    min.Z = Math.Min(m_MeshList[i].BoundingBox.Min.Z, min.Z);

                    max.X = Math.Max(m_MeshList[i].BoundingBox.Max.X, max.X);
                    max.Y = Math.Max(m_MeshList[i].BoundingBox.Max.Y, max.Y);
                    max.Z = Math.Max(m_MeshList[i].BoundingBox.Max.Z, max.Z);

                    _BoundingBox.Min = min;
                    _BoundingBox.Max = max;
                }
            }
            else
            {
                // With no meshes the box is set to the unit cube, from 0 to 1 on each axis.
                _BoundingBox.Min = new Vector3(0,0,0);
                _BoundingBox.Max = new Vector3(1,1,1);
            }

            // Listeners learn of the new box before the redraw is requested.
            OnBoundingBoxChanged();
            m_oD3D.Refresh();
        }

        #endregion
    }
}
