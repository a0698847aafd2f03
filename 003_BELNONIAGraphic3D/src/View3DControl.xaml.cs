using BELNONIA.Graphic3D.ViewModels;
using System.Windows;
using System.Windows.Controls;

namespace BELNONIA.Graphic3D
{

    /// <summary>
    /// Logikinteraktion für View3DControl.xaml
    /// </summary>
    public partial class View3DControl : UserControl
    {
        #region Constructors
        /// <summary>
        /// Wires the trackball viewport to a view model whose boxes are added once the control is
        /// loaded.
        /// </summary>
        public View3DControl()
        {
            InitializeComponent();

            trackport.CoordinateSystem.Visible = false;
            trackport.SetViewPosition(_3DTools.Trackball.View.Front);

            var viewModel = new View3DViewModel(trackport);

            DataContext = viewModel;

            // Boxes are added on the first Loaded, after the template has created the viewport;
            // the handler then leaves, so a later load (a tab switched back) adds them no second time.
            RoutedEventHandler addBoxes = null;
            addBoxes = (s, e) =>
                {
                    Loaded -= addBoxes;
                    foreach (var visualElement in viewModel.VisualElements)
                    {
                        trackport.Add(visualElement.Content);
                    }
                };
            Loaded += addBoxes;
        }
        #endregion
    }
}
