// Stand-in for Petzold.Media3D.BoxMesh from Charles Petzold's WPF 3-D library, which no package
// registry serves: the mesh of a box centred on the origin.

using System.Windows.Media.Media3D;

namespace Petzold.Media3D
{
    /// <summary>Mesh of a box of Width (X), Height (Y) and Depth (Z), centred on the origin.</summary>
    public class BoxMesh
    {
        // Per face: outward normal and two edge directions whose cross product is the normal, so
        // the triangles are counter-clockwise (front-facing) seen from outside.
        private static readonly Vector3D[,] Faces =
        {
            { new Vector3D(1, 0, 0), new Vector3D(0, 1, 0), new Vector3D(0, 0, 1) },
            { new Vector3D(-1, 0, 0), new Vector3D(0, 0, 1), new Vector3D(0, 1, 0) },
            { new Vector3D(0, 1, 0), new Vector3D(0, 0, 1), new Vector3D(1, 0, 0) },
            { new Vector3D(0, -1, 0), new Vector3D(1, 0, 0), new Vector3D(0, 0, 1) },
            { new Vector3D(0, 0, 1), new Vector3D(1, 0, 0), new Vector3D(0, 1, 0) },
            { new Vector3D(0, 0, -1), new Vector3D(0, 1, 0), new Vector3D(1, 0, 0) }
        };

        public double Width { get; set; } = 1;

        public double Height { get; set; } = 1;

        public double Depth { get; set; } = 1;

        /// <summary>A new mesh of the current sizes: 24 vertices with normals, 12 triangles.</summary>
        public MeshGeometry3D Geometry
        {
            get
            {
                var mesh = new MeshGeometry3D();
                int[] su = { -1, 1, 1, -1 }, sv = { -1, -1, 1, 1 };
                for (int f = 0; f < 6; f++)
                {
                    int first = mesh.Positions.Count;
                    for (int c = 0; c < 4; c++)
                    {
                        Vector3D p = Faces[f, 0] + su[c] * Faces[f, 1] + sv[c] * Faces[f, 2];
                        mesh.Positions.Add(new Point3D(p.X * Width / 2, p.Y * Height / 2, p.Z * Depth / 2));
                        mesh.Normals.Add(Faces[f, 0]);
                    }
                    foreach (int i in new[] { 0, 1, 2, 0, 2, 3 }) mesh.TriangleIndices.Add(first + i);
                }
                return mesh;
            }
        }
    }
}
