/*
 * Constant load p over the whole field: Cal gives equal end moments −p·L²/12 and shears ±p·L/2,
 * while Mx and w give the simply supported moment and deflection.
 */
using System;

namespace SellaVia.ContinuousBeam
{
    public class UniformlyDistributedLoad : ConBeamLoad
    {
        private decimal _p;


        public decimal p { get { return _p; } }

        protected UniformlyDistributedLoad() { }

        public UniformlyDistributedLoad(int Field, decimal p)
            : this()
        {
            _Field = Field;
            _p = p;
        }

        public override void Cal(decimal L)
        {
            _M0[0] = -_p * (decimal)Math.Pow((double)L, 2) / 12;
            _M0[1] = _M0[0];
            _Q0[0] = _p * L / 2;
            _Q0[1] = -_Q0[0];
        }

        public override decimal Mx(decimal fieldLength, double x)
        {
            decimal zeta = (decimal)x / fieldLength;
            decimal zeta2 = 1- zeta;
            // E.g. p=2, L=4 at midspan: 0.25/2·2·16 = 4, i.e. p·L²/8.
            return zeta*zeta2/2*_p*fieldLength*fieldLength;
        }

        public override decimal w(decimal fieldLength, double x)
        {
            decimal zeta = (decimal)x / fieldLength;
            decimal zeta2 = 1 - zeta;
            // At midspan this reaches 5/384·p·L⁴.
            return (1 + zeta * zeta2) / 24*zeta*zeta2*_p* 
                (decimal)Math.Pow((double)fieldLength,4);
        }
    }
}
