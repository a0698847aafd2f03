// Stand-in for the third-party WPF 3-D viewport _3DTools.Trackport3D (assembly 3DTools.Trackball),
// which no package registry serves: a viewport that shows the added models, fits the camera to
// them and selects the model clicked. It has no trackball turning and draws no axes.

using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Markup;
using System.Windows.Media;
using System.Windows.Media.Media3D;

namespace _3DTools
{
    /// <summary>Preset views of the viewport.</summary>
    public static class Trackball
    {
        public enum View { Front }
    }

    /// <summary>The viewport's axes cross.</summary>
    public class CoordinateSystem
    {
        /// <summary>Whether the axes are shown; the stand-in draws none either way.</summary>
        public bool Visible { get; set; } = true;
    }

    /// <summary>Viewport with a perspective camera. Visuals given in XAML (lights) go into
    /// Children; Add shows a model as its own element, which a left click selects.</summary>
    [ContentProperty("Children")]
    public class Trackport3D : UserControl
    {
        public static readonly DependencyProperty SelectedElementProperty =
            DependencyProperty.Register("SelectedElement", typeof(ModelVisual3D), typeof(Trackport3D));

        private readonly Viewport3D viewport = new Viewport3D();
        private readonly PerspectiveCamera camera = new PerspectiveCamera(new Point3D(0, 0, 10), new Vector3D(0, 0, -1), new Vector3D(0, 1, 0), 45);
        private readonly List<ModelVisual3D> elements = new List<ModelVisual3D>();

        public Trackport3D()
        {
            viewport.Camera = camera;
            Content = viewport;
            viewport.MouseLeftButtonDown += Viewport_MouseLeftButtonDown;
        }

        public Visual3DCollection Children
        {
            get { return viewport.Children; }
        }

        public CoordinateSystem CoordinateSystem { get; } = new CoordinateSystem();

        /// <summary>The element last clicked; null after a click on empty space.</summary>
        public ModelVisual3D SelectedElement
        {
            get { return (ModelVisual3D)GetValue(SelectedElementProperty); }
            set { SetValue(SelectedElementProperty, value); }
        }

        /// <summary>Shows the model as a selectable element.</summary>
        public void Add(Model3D model)
        {
            var element = new ModelVisual3D { Content = model };
            elements.Add(element);
            viewport.Children.Add(element);
        }

        /// <summary>Looks from the preset side and fits the camera to the models.</summary>
        public void SetViewPosition(Trackball.View view)
        {
            camera.LookDirection = new Vector3D(0, 0, -1);
            camera.UpDirection = new Vector3D(0, 1, 0);
            ZoomAll();
        }

        /// <summary>Moves the camera back along its look direction until every model fits in the
        /// field of view; with no models it stays.</summary>
        public void ZoomAll()
        {
            Rect3D bounds = Rect3D.Empty;
            foreach (ModelVisual3D element in elements)
                if (element.Content != null) bounds.Union(element.Content.Bounds);
            if (bounds.IsEmpty) return;

            var center = new Point3D(bounds.X + bounds.SizeX / 2, bounds.Y + bounds.SizeY / 2, bounds.Z + bounds.SizeZ / 2);
            double radius = new Vector3D(bounds.SizeX, bounds.SizeY, bounds.SizeZ).Length / 2;
            double distance = radius / Math.Sin(camera.FieldOfView / 2 * Math.PI / 180);
            Vector3D look = camera.LookDirection;
            look.Normalize();
            camera.Position = center - look * distance;
        }

        private void Viewport_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            var hit = VisualTreeHelper.HitTest(viewport, e.GetPosition(viewport)) as RayHitTestResult;
            var element = hit == null ? null : hit.VisualHit as ModelVisual3D;
            SelectedElement = element != null && elements.Contains(element) ? element : null;
        }
    }
}
