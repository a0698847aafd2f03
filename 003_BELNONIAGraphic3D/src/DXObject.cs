/*
 * Base for drawable scene objects. It holds the shared Direct3D instance, a visibility flag, a
 * material, a bounding box and a list of child meshes. Drawing and rebuilding are left to
 * subclasses through Render and Refresh. The bounding box property has only a getter, so
 * subclasses set the box's Min and Max on the returned object.
 */
using System.Collections.Generic;
using System.ComponentModel;

using System.Windows.Forms;

//Microsoft Direct3D
using Microsoft.DirectX;
using Microsoft.DirectX.Direct3D;

using SellaVia.DirectX;
using SellaVia.Common;
using SellaVia.Common.Model;
using SellaVia.Measurement;
using SellaVia.Localization;
using BELNONIA.Project;

using SellaVia.Windows.Contracts;

namespace BELNONIA.Graphic3D
{
    public abstract class DXObject : IDXMeshObject, IComposite<IDXMeshObject>
    {

        #region Data-Member
        /// <summary>
        /// Child list exposed through List; nothing in this class adds to it.
        /// </summary>
        private List<IDXMeshObject> m_MeshList = new List<IDXMeshObject>();

        protected Direct3DBase m_oD3D = Direct3DBase.GetInstance();

        private bool m_visible = true;
        private DXMaterial m_MeshMaterial;
        private BoundingBox _BoundingBox = new BoundingBox();
        #endregion

        #region Methods
        public abstract void Render(Camera camera);
        /// <summary>
        /// Subclasses rebuild their geometry here; DXComponent recreates its box from current data.
        /// </summary>
        public abstract void Refresh();
        #endregion

        #region Constructors
        protected DXObject()
        {
        }
        #endregion

        #region BindingProperty
        public BoundingBox BoundingBox
        {
            get { return _BoundingBox; }
        }

/// <summary>
        /// Hauptmaterial des grafischen Objekts
        /// </summary>
        [Description("Hauptmaterial-Eigenschaft des grafischen Objektes")]
        public DXMaterial MeshMaterial
        {
            get { return m_MeshMaterial; }
            set { m_MeshMaterial = value; }
        }

/// <summary>
        /// Sichtbarkeit des grafischen Objekts
        /// </summary>
        [Description("Sichtbarkeit des grafischen Objekts")]
        public bool Visible
        {
            get
            {
                return m_visible;
            }
            set
            {
                // Redraws only when the flag actually changes.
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

    }
}
