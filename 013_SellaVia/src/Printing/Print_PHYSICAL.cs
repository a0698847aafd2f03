using System;
using System.Drawing;
using System.Drawing.Printing;

namespace SellaVia
{
    /// <summary>
    /// The physical page of a printout: the margins in mm and the paper they lie on.
    /// </summary>
    public class Print_PHYSICAL
    {
        /// <summary>One hundredth of an inch, the unit of System.Drawing.Printing, in mm.</summary>
        private const float MmPerHundredthInch = 0.254f;

        private readonly Margins _margins = new Margins(25, 10, 10, 20);
        private SizeF _paper = new SizeF(210f, 297f);
        private bool _landscape;

        /// <summary>
        /// The margins in mm, kept for the portrait page (Left is the binding edge); change them in
        /// place, then call <see cref="SetMarginBounds"/>.
        /// </summary>
        public Margins Margins
        {
            get { return _margins; }
        }

        /// <summary>
        /// The printable frame on the page in mm: the page as printed (turned when landscape) less
        /// the margins, which turn with it. A4 portrait until a printer tells otherwise.
        /// </summary>
        internal RectangleF MarginBounds
        {
            get
            {
                Margins m = PageMargins;
                SizeF page = _landscape ? new SizeF(_paper.Height, _paper.Width) : _paper;
                return new RectangleF(m.Left, m.Top, page.Width - m.Left - m.Right, page.Height - m.Top - m.Bottom);
            }
        }

        /// <summary>
        /// Applies the margins to the document's default page settings in hundredths of an inch,
        /// and takes the paper size and orientation from the document when a printer is installed.
        /// </summary>
        public void SetMarginBounds(PrintDocument doc)
        {
            PageSettings settings = doc.DefaultPageSettings;
            if (doc.PrinterSettings.IsValid)
            {
                _landscape = settings.Landscape;
                _paper = new SizeF(settings.PaperSize.Width * MmPerHundredthInch, settings.PaperSize.Height * MmPerHundredthInch);
            }
            Margins m = PageMargins;
            settings.Margins = new Margins(ToHundredths(m.Left), ToHundredths(m.Right), ToHundredths(m.Top), ToHundredths(m.Bottom));
        }

        /// <summary>
        /// The margins in mm relative to the page as printed: on a landscape page the stored Top is
        /// left, Bottom right, Right top and Left bottom.
        /// </summary>
        private Margins PageMargins
        {
            get
            {
                Margins m = _margins;
                return _landscape ? new Margins(m.Top, m.Bottom, m.Right, m.Left) : new Margins(m.Left, m.Right, m.Top, m.Bottom);
            }
        }

        private static int ToHundredths(int mm)
        {
            return (int)System.Math.Round(mm / MmPerHundredthInch);
        }
    }
}
