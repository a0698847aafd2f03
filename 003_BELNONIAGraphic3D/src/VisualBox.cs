/*
 * A box-shaped element whose single GeometryModel3D sits in the base class's transformed group.
 * Callers set its material through GeometryModel. Width, Height and Length reach the mesh only
 * when Refresh builds a new BoxMesh.
 */
using Petzold.Media3D;
using System.Windows.Media.Media3D;

namespace BELNONIA.Graphic3D
{
    /// <summary>
    /// Eine farbige 3dbox;
    /// </summary>
    internal class VisualBox : VisualElementBase
    {
        #region Fields
        private GeometryModel3D geometryModel;
        #endregion
        #region Properties
        /// <summary>
        /// These defaults apply until the first Refresh; Length becomes the mesh Depth.
        /// </summary>
        public double Width { get; set; } = 20000;

        public double Height { get; set; } = 200;

        public double Length { get; set; } = 2000;
        #endregion

        #region Constructors
        public VisualBox()
        {
            geometryModel = new GeometryModel3D();
            Model.Children.Add(geometryModel);
        }

        public GeometryModel3D GeometryModel
        {
            get
            {
                return geometryModel;
            }
        }

        public override void Refresh()
        {
            GeometryModel.Geometry = null;
            BoxMesh bm = new BoxMesh()
            {
                Width = Width,
                Height = Height,
                Depth = Length
            };
            // A new mesh replaces the old one on each call rather than editing it.
            GeometryModel.Geometry = bm.Geometry;
        }
        #endregion
    }
}
