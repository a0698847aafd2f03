/*
 * Load varying linearly from pli at the left end to pre at the right over the whole field; Cal
 * yields fixed-end moments and end shears, Mx and w the simply supported moment and deflection.
 */
using System;

namespace SellaVia.ContinuousBeam
{
    public class TrapezoidalLoad1 : ConBeamLoad
    {
        private decimal _pli;
        private decimal _pre;

        public decimal pli { get { return _pli; } }
        public decimal pre { get { return _pre; } }

        protected TrapezoidalLoad1() { }

        public TrapezoidalLoad1(int Field, decimal pli, decimal pre)
            : this()
        {
            _Field = Field;
            _pli = pli;
            _pre = pre;
        }

        public override void Cal(decimal L)
        {
            decimal x = (decimal)Math.Pow((double)L, 2) / 12;
            // E.g. pli=0, pre=6, L=3: end moments −1.8 and −2.7, shears 3 and −6, summing to the
            // triangle's 9; with pli=pre both moments become −p·L²/12.
            _M0[0] = -x / 5 * (3 * _pli + 2 * _pre);
            _M0[1] = -x / 5 * (2 * _pli + 3 * _pre);
            decimal xx = (_pre - _pli) * L / 3;
            _Q0[0] = (_pli * L / 2) + (xx / 2);
            _Q0[1] = -(_pli * L / 2) - xx;
        }

        public override decimal Mx(decimal fieldLength, double x)
        {
            decimal zeta = (decimal)x / fieldLength;
            decimal zeta2 = 1 - zeta;
            
            // At midspan with pli=pre=p this gives p·L²/8.
            return ((zeta2 - (decimal) Math.Pow((double) zeta2, 3))* _pli +
                    (zeta - (decimal) Math.Pow((double) zeta, 3))*_pre)*
                   (decimal) Math.Pow((double) fieldLength, 2)/6;
        }

        public override decimal w(decimal fieldLength, double x)
        {
            decimal zeta = (decimal)x / fieldLength;
            decimal zeta2 = 1 - zeta;
            // Scaled by L⁴/360 and not divided by any stiffness.
            return ((zeta2-(decimal) Math.Pow((double) zeta2, 3))*(7-3*zeta2*zeta2)*
                _pli +(zeta-(decimal) Math.Pow((double) zeta, 3))*(7-3*zeta*zeta)*
                _pre)* (decimal) Math.Pow((double) fieldLength, 4)/360;
        }
    }
}
