/*
 * Base for 3D elements that keep their content in a Model3DGroup carrying a fixed chain: one
 * translation followed by three axis rotations. Subclasses add models to Model and implement
 * Refresh. Callers place the element by changing Center's offsets and turn it with Rotate; both
 * update the existing transform objects in place.
 */
using System.Windows.Media.Media3D;

namespace BELNONIA.Graphic3D
{
    public abstract class VisualElementBase : ModelVisual3D
    {
        #region Fields
        private Model3DGroup _model = new Model3DGroup();

        /// <summary>
        /// A Transform3DGroup applies its children in order, so the translation comes first and the
        /// rotations act on the already moved model. This is why Rotate(x, y, z) uses the Center
        /// offsets as its pivot.
        /// </summary>
        protected Transform3DGroup _transformGroup = new Transform3DGroup();
        protected TranslateTransform3D _centerTransform = new TranslateTransform3D();
        protected RotateTransform3D _rotationTransformX = new RotateTransform3D();
        protected RotateTransform3D _rotationTransformY = new RotateTransform3D();
        protected RotateTransform3D _rotationTransformZ = new RotateTransform3D();
        #endregion
        #region Constructors
        public VisualElementBase()
        {
            // Anordnung ist nach der z-y-x-Konvention, sieh auch:
            // https://msdn.microsoft.com/de-de/library/system.windows.media.media3d.rotatetransform3d(v=vs.110).aspx
            _transformGroup.Children.Add(_centerTransform);
            _transformGroup.Children.Add(_rotationTransformX);
            _transformGroup.Children.Add(_rotationTransformY);
            _transformGroup.Children.Add(_rotationTransformZ);
            _model.Transform = _transformGroup;

            // Only the model carries the transform group; the visual itself stays untransformed.
            Transform = Transform3D.Identity;
            Content = _model;
        }
        protected Model3DGroup Model
        {
            get
            {
                return _model;
            }
        }
        public TranslateTransform3D Center
        {
            get
            {
                return _centerTransform;
            }
        }
        #endregion
        #region Methodes
        public abstract void Refresh();
        /// <summary>
        /// The pivot is read from Center at call time, so moving Center later does not move the
        /// pivot. Angles are in degrees, as AxisAngleRotation3D uses.
        /// </summary>
        public virtual void Rotate(double x, double y, double z)
        {
            var position = new Vector3D(Center.OffsetX, Center.OffsetY, Center.OffsetZ);
            Rotate(position, x, y, z);
        }

        public void Rotate(Vector3D center, double x, double y, double z)
        {

            _rotationTransformX.CenterX = center.X;
            _rotationTransformX.CenterY = center.Y;
            _rotationTransformX.CenterZ = center.Z;

            _rotationTransformY.CenterX = center.X;
            _rotationTransformY.CenterY = center.Y;
            _rotationTransformY.CenterZ = center.Z;

            _rotationTransformZ.CenterX = center.X;
            _rotationTransformZ.CenterY = center.Y;
            _rotationTransformZ.CenterZ = center.Z;

            // Each call replaces all three rotations rather than adding to them, so Rotate(0, 0,
            // 0) returns the element to no rotation.
            _rotationTransformX.Rotation = new AxisAngleRotation3D(new Vector3D(1, 0, 0), x);
            _rotationTransformY.Rotation = new AxisAngleRotation3D(new Vector3D(0, 1, 0), y);
            _rotationTransformZ.Rotation = new AxisAngleRotation3D(new Vector3D(0, 0, 1), z);
        }

        /// <summary>
        /// By default the element claims no hit; subclasses may override this.
        /// </summary>
        protected internal virtual bool TestHit(RayMeshGeometry3DHitTestResult result)
        {
            return false;
        }

        /// <summary>
        /// Returns the cross product of p0→p1 and p0→p2 without normalising it. Its direction
        /// follows the winding order, and collinear points give a zero vector. For example,
        /// (0,0,0), (1,0,0), (0,1,0) gives (0,0,1).
        /// </summary>
        protected static Vector3D CalculateNormal(Point3D p0, Point3D p1, Point3D p2)
        {
            Vector3D v0 = new Vector3D(
                p1.X - p0.X, p1.Y - p0.Y, p1.Z - p0.Z);
            Vector3D v1 = new Vector3D(
                p2.X - p0.X, p2.Y - p0.Y, p2.Z - p0.Z);
            return Vector3D.CrossProduct(v0, v1);
        }
        #endregion

    }
}
