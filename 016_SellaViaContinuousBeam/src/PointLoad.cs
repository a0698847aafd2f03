/*
 * Single force F at distance a from the left end of its field, giving the solver fixed-end moments
 * and simply supported end shears through Cal, and the simply supported moment and deflection
 * shape through Mx and w.
 */
using System;

namespace SellaVia.ContinuousBeam
{
    public class PointLoad : ConBeamLoad
    {
        private decimal _F;
        private decimal _a;


        public decimal F { get { return _F; } }
        public decimal a { get { return _a; } }

        protected PointLoad() { }

        public PointLoad(int Field, decimal F, decimal a)
            : this()
        {
            _Field = Field;
            _F = F;
            _a = a;
        }

        public override void Cal(decimal L)
        {
            decimal Zeta = _a / L;
            decimal Zeta2 = 1 - Zeta;
            // E.g. F=10, a=2, L=8: ζ=0.25, so −F·a·b²/L² = −11.25 at the left and −3.75 at the
            // right, with shears 7.5 and −2.5.
            _M0[0] = -_F * Zeta * Zeta2 * Zeta2 * L;
            _M0[1] = -_F * Zeta * Zeta * Zeta2 * L;
            _Q0[0] = _F * Zeta2;
            _Q0[1] = -_F * Zeta;
        }

        public override decimal Mx(decimal fieldLength, double x)
        {
            decimal zeta = (decimal)x / fieldLength;
            decimal zeta2 = 1 - zeta;
            decimal zetaa = a / fieldLength;
            decimal zetaa2 = 1 - zetaa;
            if (zeta <= zetaa) return zeta * zetaa2 * _F * fieldLength;
            else return zeta2 * zetaa * _F * fieldLength;
        }

        public override decimal w(decimal fieldLength, double x)
        {
            decimal zeta = (decimal)x / fieldLength;
            decimal zeta2 = 1 - zeta;
            decimal zetaa = a / fieldLength;
            decimal zetaa2 = 1 - zetaa;
            // The deflection carries L³ but no stiffness; ζ ≤ a/L takes the left-hand formula,
            // otherwise its mirror.
            if (zeta <= zetaa) return (1 - zetaa2 * zetaa2 - zeta * zeta) * zetaa2 * zeta * _F *
                                      (decimal)Math.Pow((double)fieldLength, 3) / 6;
            else return (1 - zetaa * zetaa - zeta2 * zeta2) * zetaa * zeta2 * _F*
                (decimal) Math.Pow((double) fieldLength, 3) / 6;
        }
    }
}
