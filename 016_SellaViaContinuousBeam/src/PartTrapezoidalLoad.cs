/*
 * Represents a linearly varying load from pli to pre over a stretch of length lp starting at a
 * within its field. Cal reaches the end moments and shears by superposing three loads that each
 * start at the left end. Mx and w instead split the load into a uniform block and a triangle, and
 * evaluate the simply supported moment and deflection in three regions: before, on and after the
 * loaded stretch.
 */
using System;

namespace SellaVia.ContinuousBeam
{
    public class PartTrapezoidalLoad : ConBeamLoad
    {
        private decimal _pli;
        private decimal _pre;
        private decimal _a;
        private decimal _lp;

        public decimal pli { get { return _pli; } }
        public decimal pre { get { return _pre; } }
        public decimal a { get { return _a; } }
        public decimal lp { get { return _lp; } }

        protected PartTrapezoidalLoad() { }

        public PartTrapezoidalLoad(int Field, decimal pli, decimal pre, decimal a, decimal l)
            : this()
        {
            _Field = Field;
            _pli = pli;
            _pre = pre;
            _a = a;
            _lp = l;
        }

        public override void Cal(decimal L)
        {
            // pp_a is the start a of the stretch and pp_l its end a+lp; pp_delta is how far the
            // load line falls when extended back from a to the left end, pp_pli its value there,
            // and pp_pre its rise from there to pp_l.
            decimal pp_a = _a + (_lp / 2) - (_lp / 2);
            decimal pp_b = _lp;
            decimal pp_l = pp_a + pp_b;
            decimal pp_delta = pp_a / pp_b * (_pre - _pli);
            decimal pp_pli = _pli - pp_delta;
            decimal pp_pre = _pre - pp_pli;


            decimal Zeta = (_a + (_lp / 2)) / L;
            decimal Zeta2 = 1 - Zeta;

            // The load equals a triangle from 0 to pp_l peaking at pp_pre, minus a triangle from 0
            // to pp_a peaking at pp_delta, plus a block pp_pli over the stretch centred at Zeta.
            // E.g. a=1, lp=2, pli=2, pre=4: pp_delta=1, pp_pli=1, pp_pre=3; at x=3 the sum is
            // 3+1=4 and just past x=1 it is 1+1=2. lp must not be zero, as pp_delta divides by it.
            _M0[0] = -pp_pre * (pp_l * pp_l / 3) *
                     (1 - 0.15M * pp_l / L + 0.06M * pp_l * pp_l / L / L);
            _M0[0] += pp_delta * (pp_a * pp_a / 3) *
                      (1 - 0.15M * pp_a / L + 0.06M * pp_a * pp_a / L / L);
            _M0[0] -= pp_pli * pp_b *
                      (L * Zeta * Zeta2 * Zeta2 + (decimal)Math.Pow((double)pp_b, 2) / 12 * (1 - 3 * Zeta2) / L);
            _M0[1] = -pp_pre * (pp_l * pp_l * pp_l / 4) / L *
                (1 - 0.08M * pp_l / L);
            _M0[1] += pp_delta * (pp_a * pp_a * pp_a / 4) / L *
                (1 - 0.08M * pp_a / L);
            _M0[1] -= pp_pli * pp_b *
                (L * Zeta * Zeta * Zeta2 + (decimal)Math.Pow((double)pp_b, 2) / 12 * (1 - 3 * Zeta) / L);

            // Each shear combines the same three parts: big triangle, less small triangle, plus
            // the block shared between the ends by Zeta.
            _Q0[0] = pp_pre * pp_l / 6 * (3 - 2 * pp_l / L) - pp_delta * pp_a / 6 * (3 - 2 * pp_a / L) + pp_pli * pp_b * Zeta2;
            _Q0[1] = -(pp_pre * pp_l * pp_l / 3) / L + (pp_delta * pp_a * pp_a / 3) / L - pp_pli * pp_b * Zeta;
        }

        public override decimal Mx(decimal fieldLength, double x)
        {
            decimal zeta = (decimal)x / fieldLength;
            decimal zeta2 = 1 - zeta;
            decimal zetaa = a / fieldLength;
            decimal zetaa2 = 1 - zetaa;
            decimal zetalp = _lp / fieldLength;
            decimal zetaaa = zetaa + zetalp / 2;
            decimal zetaa5 = zetaa + zetalp / 1.5M;
            decimal zetaa2a = 1 - zetaaa;
            decimal zetaa25 = 1 - zetaa5;
            // part1 is the resultant of the pli block, acting mid-stretch at zetaaa; part2 is the
            // resultant of the triangle rising to pre−pli, acting two thirds along the stretch at
            // zetaa5.
            decimal part1 = _pli * _lp;
            decimal part2 = ((_pre - _pli) * _lp) / 2;
            if ((decimal)x <= a)
            {
                return zetaa25 * zeta * part2 * fieldLength +
                       zetaa2a * zeta * part1 * fieldLength;
            }
            else if ((decimal)x <= _a + _lp)
            {
                // On the stretch the before-load line is reduced by the moment of the load already
                // passed: a cubic term for the triangle, a square term for the block.
                return (zetaa25 * zeta - (decimal)Math.Pow((double)(zeta - zetaa), 3) /
                         (3 * zetalp * zetalp)) * part2 * fieldLength +
                       (zetaa2a * zeta - (decimal)Math.Pow((double)(zeta - zetaa), 2) /
                        (2 * zetalp)) * part1 * fieldLength;
            }
            else
            {
                return zetaa5 * zeta2 * part2 * fieldLength +
                       zetaaa * zeta2 * part1 * fieldLength;
            }
        }

        public override decimal w(decimal fieldLength, double x)
        {
            decimal zeta = (decimal)x / fieldLength;
            decimal zeta2 = 1 - zeta;
            decimal zetaa = a / fieldLength;
            decimal zetaa2 = 1 - zetaa;
            decimal zetalp = _lp / fieldLength;
            decimal zetaaa = zetaa + zetalp / 2;
            decimal zetaa5 = zetaa + zetalp / 1.5M;
            decimal zetaa2a = 1 - zetaaa;
            decimal zetaa25 = 1 - zetaa5;
            decimal part1 = _pli * _lp;
            decimal part2 = ((_pre - _pli) * _lp) / 2;
            if ((decimal)x <= a)
            {
                return ((1 - zetaa25*zetaa25-zeta*zeta)*zetaa25-(zetaa25/6+
                    zetalp/135)*zetalp*zetalp)*zeta*part2*
                    (decimal)Math.Pow((double)fieldLength,3)/6+
                    (1 - zetaa2a*zetaa2a-zetalp*zetalp/4-zeta*zeta)*
                    zetaa2a*zeta*part1*(decimal)Math.Pow((double)fieldLength,3)/
                    6;
            }
            else if ((decimal)x <= _a + _lp)
            {
                // On the stretch the before-load terms gain fifth- and fourth-power corrections
                // for the triangle and the block.
                return ((1 - zetaa25*zetaa25-zeta*zeta)*zetaa25-(zetaa25/6+
                    zetalp/135)*zetalp*zetalp)*zeta*part2*
                    (decimal)Math.Pow((double)fieldLength,3)/6
                    + ((1 - zetaa2a*zetaa2a-zetalp*zetalp/4-zeta*zeta)*
                    zetaa2a*zeta*part1*(decimal)Math.Pow((double)fieldLength,3)/
                    6)+ (decimal)Math.Pow((double)(zeta - zetaa), 5) * part2 * 
                    (decimal)Math.Pow((double)fieldLength, 3) / (zetalp * zetalp * 60) +
                    (decimal)Math.Pow((double)(zeta - zetaa), 4) * part1 * 
                    (decimal)Math.Pow((double)fieldLength, 3) / (zetalp * 24);
            }
            else
            {
                return ((1-zetaa5*zetaa5-zeta2*zeta2)*zetaa5-(zetaa5/6-
                    zetalp/135)*zetalp*zetalp)*zeta2*part2*
                    (decimal)Math.Pow((double)fieldLength,3)/6
                    +(1-zetaaa*zetaaa-zetalp*zetalp/4-zeta2*zeta2)*zetaaa*
                    zeta2*part1*(decimal)Math.Pow((double)fieldLength,3)/6;
            }
        }

    }
}
