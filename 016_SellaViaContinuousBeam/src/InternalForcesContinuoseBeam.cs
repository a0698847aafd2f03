/*
 * Computes bending moment and deflection at a point inside one span by superposition: the support
 * moments at both ends, the uniform load G on a simply supported span, and each listed load's own
 * Mx or w for that span. All input is read through IContinuousBeam, so the support moments must
 * already have been computed. exM and exW find the largest absolute value in a span by grid search
 * refined around the best point, and GetAbsMax_w applies exW to every span.
 */
using System;

namespace SellaVia.ContinuousBeam
    {
    internal class InternalForcesContinuoseBeam

        {
        /// <summary>
        /// Read on every call, so results follow any later change to the beam.
        /// </summary>
        private readonly IContinuousBeam _continuousBeam;

        public InternalForcesContinuoseBeam(IContinuousBeam continuousBeam)
            {
            _continuousBeam = continuousBeam;            
            }

        /// <summary>
        /// cx is the relative position x / L; values up to 1.00001 are allowed for rounding,
        /// negative x throws, and the support moments are blended linearly, e.g. m0 = -10, m1 =
        /// -20, cx = 0.25 gives -12.5.
        /// </summary>
        public decimal M(int index, double x)
            {
            decimal cx = ((decimal)x) / _continuousBeam.GetL(index);

            if(cx < 0 || cx > 1.00001M)
                throw new Exception("x - out of range");
            decimal a = 1 - cx;
            decimal m0 = _continuousBeam.M[index];
            decimal m1 = _continuousBeam.M[index + 1];
            decimal m = m0 * a + m1 * cx;
            // Eigengewicht
            if(_continuousBeam.G != 0)
                {
                // Since a + cx = 1, the bracket reduces to 3·a·cx·G, so the term equals G·x·(L -
                // x)/2; at midspan with G = 2, L = 4 it gives 0.75·2·16/6 = 4 = G·L²/8.
                m += ((a - (decimal)(Math.Pow((double)a, 3))) * _continuousBeam.G + (cx - (decimal)(Math.Pow((double)cx, 3))) * _continuousBeam.G) * (decimal)Math.Pow((double)_continuousBeam.GetL(index), 2) / 6;
                }
            // evtl. Lasten im Feld
            for(int i = 0; i < _continuousBeam.Loads.Count; i++)
                {
                // Only loads on this span contribute, each given the span length and the absolute
                // x.
                if(_continuousBeam.Loads[i].Field == index)
                    {
                    // Zusammensetzung der Auflagermomente
                    m += _continuousBeam.Loads[i].Mx(_continuousBeam.GetL(index), x);

                    }
                }

            return m;
            }
        /// <summary>
        /// Samples the span on a grid of at least 10 steps (step about 0.1), then narrows the
        /// window to one step either side of the best point and repeats until the window is at most
        /// 0.0001; e.g. L = 5 gives 50 steps of 0.1, then a 0.2 window with 10 steps of 0.02. Only
        /// a strictly larger absolute value replaces the current one, so ties keep the earlier x.
        /// </summary>
        public decimal exM(int index, out double x)
            {
            x=0;
            decimal extrem = M(index, x);
            decimal L = _continuousBeam.GetL(index);
            decimal start = 0;
            decimal end = L;
            do
                {
                int number = Math.Max(10, (int)((end - start) / 0.1M));
                decimal schritt = (end - start) / number;
                for(int i = 0; i <= number; i++)
                    {
                    decimal ext = M(index, (double)(start + (decimal)i * schritt));
                    if(Math.Abs(ext) > Math.Abs(extrem))
                        {
                        extrem = ext;
                        x = (double)(start + (decimal)i * schritt);
                        }
                    }
                // The window is clipped to [0, L] so M never receives a position outside the span.
                start = (decimal)Math.Max(0, x - (double)schritt);
                end = (decimal)Math.Min((double)L, x + (double)schritt);
                }

            while(end - start > 0.0001M);
            return extrem;
            }
        /// <summary>
        /// The support-moment term uses the same cubic weights as the G moment term but on m0 and
        /// m1, and the G term is G·L⁴·cx(1 - 2cx² + cx³)/24, which at midspan gives 5/384·G·L⁴.
        /// </summary>
        public decimal w(int index, double x)
            {
            decimal cx = ((decimal)x) / _continuousBeam.GetL(index);

            if(cx < 0 || cx > 1.00001M)
                throw new Exception("x - out of range");
            decimal a = 1 - cx;
            decimal m0 = _continuousBeam.M[index];
            decimal m1 = _continuousBeam.M[index + 1];
            decimal tmp = ((a - (decimal)(Math.Pow((double)a, 3))) * m0 + (cx - (decimal)(Math.Pow((double)cx, 3))) * m1) * (decimal)Math.Pow((double)_continuousBeam.GetL(index), 2) / 6;
            // Eigengewicht
            if(_continuousBeam.G != 0)
                {
                tmp += ((1 + (cx * a)) / 24 * cx * a * _continuousBeam.G * (decimal)Math.Pow((double)_continuousBeam.GetL(index), 4));
                }
            // evtl. Lasten im Feld
            for(int i = 0; i < _continuousBeam.Loads.Count; i++)
                {
                if(_continuousBeam.Loads[i].Field == index)
                    {
                    // Zusammensetzung des Durchbiegung
                    tmp += _continuousBeam.Loads[i].w(_continuousBeam.GetL(index), x);

                    }
                }

            // Everything is summed before the single division by EModul·Iy; a zero product makes
            // the decimal division throw.
            return tmp / (_continuousBeam.EModul * _continuousBeam.Iy);
            }
        /// <summary>
        /// Same refinement search as exM, applied to the deflection w.
        /// </summary>
        public decimal exW(int index, out double x)
            {
            x=0;
            decimal extrem = w(index, x);
            decimal L = _continuousBeam.GetL(index);
            decimal start = 0;
            decimal end = L;
            do
                {
                int number = Math.Max(10, (int)((end - start) / 0.1M));
                decimal schritt = (end - start) / number;
                for(int i = 0; i <= number; i++)
                    {
                    decimal ext = w(index, (double)(start + (decimal)i * schritt));
                    if(Math.Abs(ext) > Math.Abs(extrem))
                        {
                        extrem = ext;
                        x = (double)(start + (decimal)i * schritt);
                        }
                    }
                start = (decimal)Math.Max(0, x - (double)schritt);
                end = (decimal)Math.Min((double)L, x + (double)schritt);
                }

            while(end - start > 0.0001M);
            return extrem;
            }
        /// <summary>
        /// The first span is always taken, and a later span only if its absolute extreme is
        /// strictly larger; with N = 0 the result is 0 and fieldIndex stays -1.
        /// </summary>
        public decimal GetAbsMax_w(out int fieldIndex, out double x)
            {
            fieldIndex = -1;
            x=0;
            decimal w = 0;
            for(int i = 0; i < _continuousBeam.N; i++)
                {
                decimal wi = this.exW(i, out double xi);
                if(fieldIndex < 0 || Math.Abs(wi) > Math.Abs(w))
                    {
                    fieldIndex = i;
                    w = wi;
                    x=xi;
                    }
                }
            return w;
            }
        }
    }
