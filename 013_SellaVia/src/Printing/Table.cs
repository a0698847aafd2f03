using System.Drawing;

namespace SellaVia
{
    /// <summary>
    /// A printed grid in mm. The first row and the first <see cref="FixedCols"/> columns are fixed
    /// and filled with <see cref="ColorFixed"/>.
    /// </summary>
    public class Table
    {
        private float[] _colWidth = new float[0];
        private float[] _rowHeight = new float[0];
        private float _left;
        private float _top;
        private float _height;

        /// <summary>The font of the cells.</summary>
        public Font Font { get; set; } = new Font("Arial", 8);

        /// <summary>The width of the grid lines in mm.</summary>
        public float LineWidth { get; set; } = 0.25f;

        /// <summary>The number of fixed (filled) columns on the left.</summary>
        public int FixedCols { get; set; }

        /// <summary>The fill of the fixed cells.</summary>
        public Color ColorFixed { get; set; } = Color.LightGray;

        /// <summary>The alignment of the cell texts (Near by default, centred vertically).</summary>
        public StringFormat StrFormat { get; } = new StringFormat { LineAlignment = StringAlignment.Center };

        /// <summary>The widths of the columns in mm; write a width through its index.</summary>
        public float[] ColWidth
        {
            get { return _colWidth; }
        }

        /// <summary>The heights of the rows in mm; write a height through its index.</summary>
        public float[] RowHeight
        {
            get { return _rowHeight; }
        }

        /// <summary>The top of the table in mm, as given to Init.</summary>
        public float Top
        {
            get { return _top; }
        }

        /// <summary>The height of the table in mm, as given to Init.</summary>
        public float Height
        {
            get { return _height; }
        }

        /// <summary>Places the table at x, y (mm), w wide and h high, with equal columns and rows.</summary>
        public void Init(float x, float y, float w, float h, int cols, int rows)
        {
            _left = x;
            _top = y;
            _height = h;
            _colWidth = new float[cols];
            _rowHeight = new float[rows];
            for (int i = 0; i < cols; i++) _colWidth[i] = w / cols;
            for (int i = 0; i < rows; i++) _rowHeight[i] = h / rows;
        }

        /// <summary>Fills the fixed cells and draws the grid.</summary>
        public void Draw(Graphics g)
        {
            PageFrame.Millimeter(g);
            float width = Sum(_colWidth, _colWidth.Length);
            float height = Sum(_rowHeight, _rowHeight.Length);
            using (var fill = new SolidBrush(ColorFixed))
            {
                if (_rowHeight.Length > 0) g.FillRectangle(fill, _left, _top, width, _rowHeight[0]);
                if (FixedCols > 0) g.FillRectangle(fill, _left, _top, Sum(_colWidth, FixedCols), height);
            }
            using (var pen = new Pen(Color.Black, LineWidth))
            {
                for (int r = 0; r <= _rowHeight.Length; r++)
                {
                    float y = _top + Sum(_rowHeight, r);
                    g.DrawLine(pen, _left, y, _left + width, y);
                }
                for (int c = 0; c <= _colWidth.Length; c++)
                {
                    float x = _left + Sum(_colWidth, c);
                    g.DrawLine(pen, x, _top, x, _top + height);
                }
            }
        }

        /// <summary>Writes text into a cell, aligned by StrFormat.</summary>
        public void TextMatrix(Graphics g, int row, int col, string text)
        {
            PageFrame.DrawText(g, text, Font, Brushes.Black, Cell(row, col), StrFormat);
        }

        /// <summary>Writes text into a cell in the given style.</summary>
        public void fTextMatrix(Graphics g, int row, int col, string text, FontStyle style)
        {
            using (var font = new Font(Font, style))
            {
                PageFrame.DrawText(g, text, font, Brushes.Black, Cell(row, col), StrFormat);
            }
        }

        /// <summary>The cell's area less 1 mm on the left and right.</summary>
        private RectangleF Cell(int row, int col)
        {
            return new RectangleF(_left + Sum(_colWidth, col) + 1f, _top + Sum(_rowHeight, row), _colWidth[col] - 2f, _rowHeight[row]);
        }

        private static float Sum(float[] values, int count)
        {
            float sum = 0f;
            for (int i = 0; i < count; i++) sum += values[i];
            return sum;
        }
    }
}
