/*
 * Base for every load placed on one field of the beam: a subclass's Cal(L) fills two end moments
 * and two end shears for a field of length L, which the solver then reads through M0 and Q0.
 */
using System;

namespace SellaVia.ContinuousBeam
{
    public abstract class ConBeamLoad : IConBeamLoad
    {
        protected ConBeamLoad() { }

        /// <summary>
        /// Index 0 is the field's left end and index 1 its right end; both hold the result of the
        /// last Cal call only.
        /// </summary>
        protected decimal[] _M0 = new decimal[2];
        protected decimal[] _Q0 = new decimal[2];
        protected int _Field = 0;

        public abstract void Cal(decimal L);
        protected decimal Zeta = 0;

        protected decimal Zeta2 = 0;

        public decimal M0(int index) { return _M0[index]; }
        public decimal Q0(int index) { return _Q0[index]; }

        public int Field { get { return _Field; } }

        public virtual decimal Mx(decimal fieldLength, double x)
        {
            throw new Exception("The method or operation is not implemented.");
        }

        public virtual decimal w(decimal fieldLength, double x)
        {
            throw new Exception("The method or operation is not implemented.");
        }
    }
}
