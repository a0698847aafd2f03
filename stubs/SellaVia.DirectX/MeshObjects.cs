// Stand-in for the vendor's SellaVia.DirectX mesh types (DXMaterial, IDXMeshObject,
// IDXMeshObjectsService, BoundingBox, DXGeometry), which need Managed DirectX on Windows.

using Microsoft.DirectX;
using Microsoft.DirectX.Direct3D;

namespace SellaVia.DirectX
{
    /// <summary>A named material.</summary>
    public class DXMaterial
    {
        public DXMaterial(string name)
        {
            Name = name;
        }

        public string Name { get; private set; }

        public Material Material { get; set; }
    }

    /// <summary>An object drawn in a scene.</summary>
    public interface IDXMeshObject
    {
        void Render(Camera camera);

        bool Visible { get; set; }

        BoundingBox BoundingBox { get; }
    }

    /// <summary>Service that hands out the scene's root object.</summary>
    public interface IDXMeshObjectsService
    {
        IDXMeshObject GetDXMeshObject { get; }
    }

    /// <summary>Axis-aligned box around an object.</summary>
    public class BoundingBox
    {
        public Vector3 Min { get; set; }

        public Vector3 Max { get; set; }
    }

    /// <summary>Builds vertex buffers of simple bodies.</summary>
    public static class DXGeometry
    {
        /// <summary>A box of the sizes centred on the origin, as a triangle list with normals
        /// (6 faces, 12 triangles, 36 vertices); the stand-in buffer holds no data.</summary>
        public static VertexBuffer BoxNormal(Device device, float width, float height, float length)
        {
            return new VertexBuffer(typeof(CustomVertex.PositionNormalTextured), 36, device);
        }
    }
}
