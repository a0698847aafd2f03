/*
 * Connects the 3D view to the project model. On construction it registers itself with the
 * IViewController service and creates two coloured boxes for the control to add to its trackport.
 * When ModelPropertyChanged reports a change, Refresh reads the component and joint sizes in
 * millimetres from the current position, sizes and places both boxes on either side of the joint,
 * then rebuilds their meshes. A change of the whole model also zooms the viewport to fit.
 */
using _3DTools;
using BELNONIA.Project;
using SellaVia.Common;
using SellaVia.Measurement;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Runtime.InteropServices;
using System.Windows;
using System.Windows.Interop;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using System.Windows.Media.Media3D;

namespace BELNONIA.Graphic3D.ViewModels
{
    internal class View3DViewModel : IView
    {
        #region Fields
        /// <summary>
        /// leftBox shows Component1 and rightBox shows Component2. Both stay in VisualElements, so
        /// rebuilt meshes show without being added again.
        /// </summary>
        private VisualBox leftBox;
        private VisualBox rightBox;

        private IViewController viewController;
        private Trackport3D trackport3D;

        #endregion
        #region Properties
        /// <summary>
        /// Filled once in the constructor, in left then right order.
        /// </summary>
        public List<VisualElementBase> VisualElements { get; } = new List<VisualElementBase>();

        #endregion

        #region Constructors
        public View3DViewModel(Trackport3D trackport3D)
        {
            this.trackport3D = trackport3D;
            // A registered service of any other type makes this cast throw.
            viewController = (IViewController)ApplicationServices.GetInstance().GetService(typeof(IViewController));
            viewController.Attach(this);

            leftBox = new VisualBox();
            leftBox.GeometryModel.Material = new DiffuseMaterial(new SolidColorBrush(Colors.YellowGreen));
            VisualElements.Add(leftBox);

            rightBox = new VisualBox();
            rightBox.GeometryModel.Material = new DiffuseMaterial(new SolidColorBrush(Colors.SteelBlue));
            VisualElements.Add(rightBox);
        }

        #endregion
        #region Methodes

        [DllImport("gdi32.dll")]
        private static extern bool DeleteObject(IntPtr hObject);

        /// <summary>
        /// Wandelt eine GDI-Bitmap in eine BitmapSource um.
        /// </summary>
        /// <param name="source"></param>
        /// <returns></returns>
        public static BitmapSource loadBitmap(System.Drawing.Bitmap source)
        {
            // GetHbitmap creates a new GDI handle owned here. The finally block deletes it whether
            // or not the conversion succeeds.
            IntPtr ip = source.GetHbitmap();
            BitmapSource bs = null;
            try
            {
                // Int32Rect.Empty takes the whole bitmap, and no palette handle is passed.
                bs = System.Windows.Interop.Imaging.CreateBitmapSourceFromHBitmap(ip, IntPtr.Zero, Int32Rect.Empty,
                    BitmapSizeOptions.FromEmptyOptions());
            }
            finally
            {
                DeleteObject(ip);
            }
            return bs;
        }

        public void ModelPropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            // A new model also calls ZoomAll so the resized boxes fit the view. The return skips
            // the substring checks below.
            if (e.PropertyName == "IModel")
            {
                Refresh();
                trackport3D.ZoomAll();
                return;
            }
            // Wenn es sich um eine Positionsgeometrienderung handelt, aktualisierund die 3DansichtView3DControl
            if (e.PropertyName.Contains("Component") || e.PropertyName.Contains("UnitJoint"))
            {
                Refresh();
            }
        }

        private void Refresh()
        {
            // Assumes the model is a BELNONIAPosition; any other type gives null and the next line
            // throws.
            BELNONIAPosition belnoniaPosition = viewController.Model as BELNONIAPosition;
            // Joint width, then the vertical offset (Y) and the stagger along the length (X), all
            // in mm.
            double fugenbreite = belnoniaPosition.Geometry.UnitJoint.get_Width(Linear.mm);
            double difDistances = belnoniaPosition.Geometry.UnitJoint.get_JointDisalignmentY(Linear.mm);
            double difStaffel = belnoniaPosition.Geometry.UnitJoint.get_JointDisalignmentX(Linear.mm);

            leftBox.Width = belnoniaPosition.Geometry.Component1.get_Width(Linear.mm);
            leftBox.Height = belnoniaPosition.Geometry.Component1.get_Hight(Linear.mm);
            leftBox.Length = belnoniaPosition.Geometry.Component1[Linear.mm];

            rightBox.Width = belnoniaPosition.Geometry.Component2.get_Width(Linear.mm);
            rightBox.Height = belnoniaPosition.Geometry.Component2.get_Hight(Linear.mm);
            rightBox.Length = belnoniaPosition.Geometry.Component2[Linear.mm];

            // The boxes sit either side of X=0 with a gap of the joint width. For example, widths
            // 100 and 120 with joint 10 give centres at -55 and 65, so the inner faces are at -5
            // and 5.
            leftBox.Center.OffsetX = -(leftBox.Width + fugenbreite) / 2.0;
            // Both tops lie at Y=0 before the offset. With height 200 the centre is -100; with
            // difDistances 3 the left top moves to 3.
            leftBox.Center.OffsetY = -leftBox.Height / 2 + difDistances;
            // The right box is centred at Z=0. With lengths 1800 (left) and 2000 (right) and no
            // stagger, the left centre is -100, so both boxes start at Z=-1000; difStaffel shifts
            // the left box further.
            leftBox.Center.OffsetZ = -(rightBox.Length - leftBox.Length) / 2.0 - difStaffel;

            rightBox.Center.OffsetX = (rightBox.Width + fugenbreite) / 2.0;
            rightBox.Center.OffsetY = -rightBox.Height / 2;
            rightBox.Center.OffsetZ = 0;

            // Sizes reach the meshes only here, while the Center offsets take effect at once
            // through the transform.
            leftBox.Refresh();
            rightBox.Refresh();
        }

        #endregion
    }
}
