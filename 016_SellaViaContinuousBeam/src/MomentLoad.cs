/*
 * Concentrated moment M at distance a from the left end of its field: Cal gives the end moments
 * and shears the solver consumes, Mx the simply supported bending moment and w the matching
 * deflection term.
 */
using System;

namespace SellaVia.ContinuousBeam
{
    public class MomentLoad : ConBeamLoad
    {
        private decimal _M;
        private decimal _a;

        public decimal M { get { return _M; } }
        public decimal a { get { return _a; } }

        protected MomentLoad() { }

        public MomentLoad(int Field, decimal M, decimal a)
            : this()
        {
            _Field = Field;
            _M = M;
            _a = a;
        }

        public override void Cal(decimal L)
        {
            // E.g. M=10, a=2, L=8: ζ=0.25, end moments −1.875 and −3.125, and both shears −1.25,
            // since a couple only produces the support pair −M/L.
            decimal Zeta = _a / L;
            decimal Zeta2 = 1 - Zeta;
            _M0[0] = _M * Zeta2 * (3 * Zeta - 1);
            _M0[1] = -_M * Zeta * (3 * Zeta2 - 1);
            _Q0[0] = -_M / L;
            _Q0[1] = _Q0[0];
        }

        public override decimal Mx(decimal fieldLength, double x)
        {
            decimal zeta = (decimal)x / fieldLength;
            decimal zeta2 = 1 - zeta;
            decimal zetaa = a / fieldLength;
            // The moment jumps by M at a: −ζ·M to the left, (1−ζ)·M to the right.
            if (zeta<=zetaa)return -zeta*_M;
            else return zeta2*_M;
        }

        public override decimal w(decimal fieldLength, double x)
        {
            decimal zeta = (decimal)x / fieldLength;
            decimal zeta2 = 1 - zeta;
            decimal zetaa = a/fieldLength;
            decimal zetaa2 = 1 - zetaa;

            if (zeta<=zetaa)return -(1-3*zetaa2*zetaa2-zeta*zeta)*zeta*_M*
                (decimal) Math.Pow((double) fieldLength, 2)/6;
            else return (1-3*zetaa*zetaa-zeta2*zeta2)*zeta2*_M*(decimal)Math.Pow((double)fieldLength,2)/6;
        }
    }
}
