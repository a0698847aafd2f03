/*
 * Holds one mesh object given by the caller and hands it back through a read-only property, naming
 * itself as a service by its runtime class name.
 */
using System.Windows.Forms;
using SellaVia.DirectX;
using SellaVia.Common;
using Microsoft.DirectX;
using Microsoft.DirectX.Direct3D;

namespace BELNONIA.Graphic3D
{
    public class DXObjectsService : IDXMeshObjectsService, IService
    {
        IDXMeshObject _MeshObject = null;

        protected DXObjectsService()
        {
        }

        /// <summary>
        /// The protected constructor leaves the mesh null, so this is the one way for outside code
        /// to set it.
        /// </summary>
        public DXObjectsService(IDXMeshObject meshObject)
        {
            _MeshObject = meshObject; 
        }

        public IDXMeshObject GetDXMeshObject { get { return _MeshObject; } }

        #region IService Members
        /// <summary>
        /// Uses the runtime type, so a subclass reports its own class name.
        /// </summary>
        public string Name { get { return GetType().Name; } }
        #endregion
    }
}
