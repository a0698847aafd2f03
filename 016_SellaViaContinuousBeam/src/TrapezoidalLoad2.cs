/*
 * Triangular load over the whole field, zero at both ends and peaking at p at distance a from the
 * left; Cal gives end moments and shears for the solver, Mx and w the simply supported moment and
 * deflection split at the peak.
 */
using System;

namespace SellaVia.ContinuousBeam
{
    public class TrapezoidalLoad2 : ConBeamLoad
    {
        private decimal _p;
        private decimal _a;

        public decimal p { get { return _p; } }
        public decimal a { get { return _a; } }

        protected TrapezoidalLoad2() { }

        public TrapezoidalLoad2(int Field, decimal p, decimal a)
            : this()
        {
            _Field = Field;
            _p = p;
            _a = a;
        }

        public override void Cal(decimal L)
        {
            decimal Zeta = _a / L;
            decimal Zeta2 = 1 - Zeta;
            // Shears sum to p·L/2, the triangle's area; e.g. p=6, L=4, a=2 gives ζ=0.5, shears 6
            // and −6, and both end moments −5, i.e. 5·p·L²/96.
            _Q0[0] = (1+Zeta2)/6*_p*L;
            _Q0[1] = -(1 + Zeta)/6*_p*L;
            _M0[0] = -(1+Zeta2+Zeta2*Zeta2-1.5M*Zeta2*Zeta2*Zeta2)*_p*L*L/30;
            _M0[1] = -(1 + Zeta + Zeta * Zeta - 1.5M * Zeta * Zeta * Zeta) * _p * L * L / 30;
        }

        public override decimal Mx(decimal fieldLength, double x)
        {
            decimal zeta = (decimal)x / fieldLength;
            decimal zeta2 = 1 - zeta;
            decimal zetaa = a / fieldLength;
            decimal zetaa2 = 1 - zetaa;
            // The branches divide by a/L or 1 − a/L, so Mx and w need the peak strictly inside the
            // field; x equal to a takes the left branch.
            if ((decimal)x <= a)
            {
                return (1+zetaa2-(decimal)Math.Pow((double)zeta, 2)/zetaa) * zeta / 6 * _p * (decimal)Math.Pow((double)fieldLength, 2);
            }
            else
            {
                return (1+zetaa-(decimal)Math.Pow((double)zeta2, 2)/zetaa2) * zeta2 / 6 * _p * (decimal)Math.Pow((double)fieldLength, 2);
            }
        }

        public override decimal w(decimal fieldLength, double x)
        {
            decimal zeta = (decimal)x / fieldLength;
            decimal zeta2 = 1 - zeta;
            decimal zetaa = a / fieldLength;
            decimal zetaa2 = 1 - zetaa;
            // Deflection is scaled by L⁴/360, without stiffness.
            if ((decimal)x <= a)
            {
                return ((1+zetaa2)*(7-3*zetaa2*zetaa2-10*zeta*zeta)+
                    3/zetaa*(decimal)Math.Pow((double)zeta,4))*zeta*_p*
                    (decimal)Math.Pow((double)fieldLength,4)/360;
            }
            else
            {
                return ((1+zetaa)*(7-3*zetaa*zetaa-10*zeta2*zeta2)+
                    3/zetaa2*(decimal)Math.Pow((double)zeta2,4))*zeta2*_p*
                    (decimal)Math.Pow((double)fieldLength,4)/360;
            }
        }

    }
}
