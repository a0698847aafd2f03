using System.Drawing;

namespace SellaVia.ViewGraphic
{
    /// <summary>
    /// A small axis cross in pixels, drawn into the box at origin with the size axisLength. Kind 3:
    /// first axis to the right and second axis upwards from the lower left corner (section views);
    /// any other kind: second axis to the right and first axis downwards from the upper left corner
    /// (plan views).
    /// </summary>
    public class CoordinateSystem
    {
        private readonly Point _origin, _axisLength;
        private readonly int _kind;
        private readonly string _labelA, _labelB;

        public CoordinateSystem(Point origin, Point axisLength, int kind, string labelA, string labelB)
        {
            _origin = origin;
            _axisLength = axisLength;
            _kind = kind;
            _labelA = labelA;
            _labelB = labelB;
        }

        public void Draw(Graphics g)
        {
            bool section = _kind == 3;
            var corner = new Point(_origin.X, section ? _origin.Y + _axisLength.Y : _origin.Y);
            var right = new Point(corner.X + _axisLength.X, corner.Y);
            var vertical = new Point(corner.X, section ? corner.Y - _axisLength.Y : corner.Y + _axisLength.Y);
            using (var pen = new Pen(Color.Black))
            using (var brush = new SolidBrush(Color.Black))
            using (var font = new Font("Arial", 8))
            {
                Axis(g, pen, brush, corner, right);
                Axis(g, pen, brush, corner, vertical);
                g.DrawString(section ? _labelA : _labelB, font, brush, right.X + 2, right.Y - font.Height / 2f);
                g.DrawString(section ? _labelB : _labelA, font, brush, vertical.X + 4, section ? vertical.Y : vertical.Y - font.Height);
            }
        }

        private static void Axis(Graphics g, Pen pen, Brush brush, Point from, Point to)
        {
            g.DrawLine(pen, from, to);
            float dx = System.Math.Sign(to.X - from.X), dy = System.Math.Sign(to.Y - from.Y);
            g.FillPolygon(brush, new[]
            {
                new PointF(to.X, to.Y),
                new PointF(to.X - 6 * dx - 3 * dy, to.Y - 6 * dy - 3 * dx),
                new PointF(to.X - 6 * dx + 3 * dy, to.Y - 6 * dy + 3 * dx)
            });
        }
    }
}
