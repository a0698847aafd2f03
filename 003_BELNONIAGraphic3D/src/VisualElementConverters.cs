using System;
using System.Globalization;
using System.Windows.Data;
using System.Windows.Media.Media3D;

namespace BELNONIA.Graphic3D
{
    /// <summary>
    /// Names the selected element (the content of the selected visual) in the status line of
    /// View3DControl.
    /// </summary>
    public class VisualElementTitleConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            return value == null ? string.Empty : value.GetType().Name;
        }

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            throw new NotSupportedException();
        }
    }

    /// <summary>
    /// Reads one value of the selected element's bounds: its centre (parameter X, Y, Z) or its
    /// extent — length along Z (L), width along X (W), height along Y (H), as VisualBox builds it.
    /// </summary>
    public class VisualElementConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            var model = value as Model3D;
            if (model == null || model.Bounds.IsEmpty) return string.Empty;
            Rect3D b = model.Bounds;
            double result;
            switch (System.Convert.ToString(parameter, CultureInfo.InvariantCulture))
            {
                case "X": result = b.X + b.SizeX / 2; break;
                case "Y": result = b.Y + b.SizeY / 2; break;
                case "Z": result = b.Z + b.SizeZ / 2; break;
                case "L": result = b.SizeZ; break;
                case "W": result = b.SizeX; break;
                case "H": result = b.SizeY; break;
                default: return string.Empty;
            }
            return result.ToString("0.##", culture);
        }

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            throw new NotSupportedException();
        }
    }
}
