/*
 * Solves a continuous beam of N fields for support moments, shears and support forces. After
 * lengths, fixations, loads and G are set, Calculation validates the input and carries moment and
 * rotation across the supports from left to right in two passes. The first pass runs a load-free
 * and a loaded state from a unit start value, their end values give the start value that meets the
 * right end condition, and the second pass reruns with it. Loads supply their end moments and
 * shears through Cal, M0 and Q0.
 */
using System;
using System.Collections.Generic;

namespace SellaVia.ContinuousBeam
{
    [Obsolete("Dieser Durchlaufträger solle nur zu Testzwecken verwendung finden. Ab 30 Feldern kann es zu numerischer Instabilität kommen.")]
    public class ContinuousBeamTransferMatrix : IContinuousBeam
    {
        private int _N;
        private decimal[] _L;
        private decimal[] _S;
        /// <summary>
        /// _SK[i] is 2/L·_S[i]; Init presets every _S to 1, so a field of length 4 gets 0.5.
        /// </summary>
        private decimal[] _SK;
        /// <summary>
        /// N+1 entries, one per support: _M1/_P1 hold moment and rotation of the load-free state,
        /// _M2/_P2 the loaded state from the same start, _M3/_P3 the final solution.
        /// </summary>
        private decimal[] _M1;
        private decimal[] _M2;
        private decimal[] _M3;
        private decimal[] _P1;
        private decimal[] _P2;
        private decimal[] _P3;
        /// <summary>
        /// _Q2[i] is the shear at the left end of field i and _Q1[i+1] at its right end; _Q1[0] and
        /// _Q2[N] are never written and stay zero.
        /// </summary>
        private decimal[] _Q1;
        private decimal[] _Q2;
        private decimal[] _Vz;

        private bool _RL = false;
        private bool _RR = false;

        /// <summary>
        /// _G acts as a uniform load of that intensity on every field, entering the same sums a
        /// UniformlyDistributedLoad would.
        /// </summary>
        private decimal _G = 0;
        private decimal _TA = 0;

        // Liste aller auf den Träger wirkenden Lasten
        private readonly List<ConBeamLoad> _LoadList = new List<ConBeamLoad>();

        // Interne Kräfte
        private InternalForcesContinuoseBeam InternalForces;

        protected ContinuousBeamTransferMatrix() { InternalForces = new InternalForcesContinuoseBeam(this); }

        public ContinuousBeamTransferMatrix(int n) : this() { Init(n); }

        /// <summary>
        /// Clears loads, G and both fixations, so a second call starts a new beam; lengths stay
        /// zero until SetL sets each one.
        /// </summary>
        public void Init(int n)
        {
            _N = n;

            int m = _N + 1;
            _L = new decimal[_N];
            _S = new decimal[_N];
            for (int i = 0; i < _N; i++) _S[i] = 1;
            _SK = new decimal[_N];
            _M1 = new decimal[m];
            _M2 = new decimal[m];
            _M3 = new decimal[m];
            _P1 = new decimal[m];
            _P2 = new decimal[m];
            _P3 = new decimal[m];
            _Q1 = new decimal[m];
            _Q2 = new decimal[m];
            _Vz = new decimal[m];
            _LoadList.Clear();
            _G = 0;
            _TA = 0;
            _RL = false;
            _RR = false;
        }

        public bool FixationLeft { get { return _RL; } set { _RL = value; } }
        public bool FixationRight { get { return _RR; } set { _RR = value; } }

        public int N { get { return _N; } }

        // Vorhandene Feldlänge
        public void SetL(int index, decimal L) { _L[index] = L; }
        public decimal GetL(int index) { return _L[index]; }

        public decimal G { get { return _G; } set { _G = value; } }
        public List<ConBeamLoad> Loads { get { return _LoadList; } }
        public decimal[] Vz { get { return _Vz; } }
        public decimal[] M { get { return _M3; } }

        // Interne Kräfte in den Bauteillagen und Feldern
        private void InternalForcesBearing()
        {
            // Lager-Momente 1. und 2. Grades A und B
            decimal M2B = 1;

            // 2 Durchlaufe für die beiden Gesetzmäßigkeiten
            for (int j = 0; j < 2; j++)
            {
                // Momente und Drehwinkel 1. Grades
                if (!_RL)
                {
                    // Free left end: moment zero, and the unknown start value M2B enters as the
                    // rotation; a clamped end swaps the two. Pass 0 uses 1, pass 1 the value
                    // corrected after pass 0.
                    _M1[0] = 0;
                    _M2[0] = 0;
                    _M3[0] = 0;
                    _P1[0] = M2B;
                    _P2[0] = M2B;
                    _P3[0] = M2B;
                }
                else
                {
                    _M1[0] = M2B;
                    _M2[0] = M2B;
                    _M3[0] = M2B;
                    _P1[0] = 0;
                    _P2[0] = 0;
                    _P3[0] = 0;
                }

                // Momenten- und Winkelzustände
                for (int i = 0; i < _N; i++)
                {
                    decimal M1;
                    M1 = 0;
                    decimal P3;
                    P3 = 0;
                    decimal Q2;
                    Q2 = 0;
                    decimal Q1;
                    Q1 = 0;

                    _SK[i] = 2 / _L[i] * _S[i];
                    decimal GL2 = _L[i] * _L[i] / 12;

                    // Für alle Lasten auf den Träger
                    for (int k = 0; k < _LoadList.Count; k++)
                    {
                        // Every load whose Field matches is evaluated for this field's length; Cal
                        // must run before M0 and Q0 are read.
                        if (i == _LoadList[k].Field)
                        {
                            _LoadList[k].Cal(_L[i]);
                            // End moments combine as 2·M0(0) + M0(1) for the moment step, while
                            // the left one alone, divided by _SK, feeds the rotation step.
                            M1 = M1 + 2 * _LoadList[k].M0(0) + _LoadList[k].M0(1);
                            P3 -= _LoadList[k].M0(0) / _SK[i];
                            Q2 += _LoadList[k].Q0(0);
                            Q1 += _LoadList[k].Q0(1);
                        }
                    }

                    // G adds what a uniform load would: 2·M0(0) + M0(1) = −3·G·L²/12, rotation
                    // +G·L²/12/_SK, and end shears ±G·L/2.
                    M1 = M1 - 3 * _G * GL2 - 3 * _TA;
                    P3 = P3 + _G * GL2 / _SK[i] + _TA / _SK[i];
                    Q2 += _G * _L[i] / 2;
                    Q1 -= _G * _L[i] / 2;

                    // Both states share one start and the recurrence is linear, so _M2 − _M1 is
                    // the pure load response.
                    if (j == 0)
                    {
                        // Momente und Drehwinkel 1. Grades
                        _M1[i + 1] = -2 * _M1[i] + 3 * _SK[i] * _P1[i];
                        _P1[i + 1] = (_M1[i] / _SK[i]) - 2 * _P1[i];
                        _M2[i + 1] = M1 - 2 * _M2[i] + 3 * _SK[i] * _P2[i];
                        _P2[i + 1] = P3 + (_M2[i] / _SK[i]) - 2 * _P2[i];
                    }
                    else
                    {
                        // Momente und Drehwinkel 1. Grades
                        _M3[i + 1] = M1 - 2 * _M3[i] + 3 * _SK[i] * _P3[i];
                        _P3[i + 1] = P3 + (_M3[i] / _SK[i]) - 2 * _P3[i];

                        // Querkräfte
                        decimal MFL = (_M3[i + 1] - _M3[i]) / _L[i];
                        // Adds the constant shear of the solved support moments to the load shear;
                        // e.g. moments −8 and −2 over L=4 add 1.5 at both ends.
                        _Q2[i] = Q2 + MFL;
                        _Q1[i + 1] = Q1 + MFL;
                    }
                }

                // Auflagermomente , Verfahren nach WILLER
                if (j == 0)
                {
                    if (!_RR)
                    {
                        M2B = -_M2[_N] / _M1[_N];
                    }
                    else
                    {
                        M2B = -_P2[_N] / _P1[_N];
                    }

                    // A free right end needs end moment zero, a clamped one end rotation zero. By
                    // linearity the start value c satisfies c·_M1[N] + (_M2[N] − _M1[N]) = 0, so c
                    // = 1 − _M2[N]/_M1[N]; e.g. _M1[N]=2, _M2[N]=5 gives c = −1.5 and pass 1 ends
                    // at 2·(−1.5) + 3 = 0.
                    M2B = M2B + 1;
                }
            }
            // Test auf Instabilität, test nur wenn das Lager rechts kein Fesselung hat
            if (!_RR & _N > 1)
            {
                // With a free right end pass 1 ends at zero moment, so a residue above 1% of the
                // largest support moment throws, e.g. 0.6 against 50 gives 1.2 > 1; single fields
                // and an all-zero moment line skip this.
                decimal max_M3 = Math.Abs(_M3[0]);
                for (int i = 1; i <= _N; i++)
                {
                    max_M3 = Math.Max(max_M3, Math.Abs(_M3[i]));
                }
                if (max_M3 != 0)
                {
                    decimal M3_end = Math.Abs(_M3[_N]) / max_M3;
                    if (M3_end * 100 > 1)
                    {
                        throw new Exception("Durchlaufträger nummerisch instabil!");
                    }
                }
            }
        }

        // Berechnen der Auflagerkräfte
        private void CalVz()
        {
            for (int i = 0; i <= _N; i++)
            {
                // A support force is the shear just right of it minus the shear just left of it;
                // each end support takes only its one adjoining shear.
                _Vz[i] = -_Q1[i] + _Q2[i];
            }
        }

        // Hier findet die eigentliche Berechnung statt!
        public void Calculation()
        {
            CheckInputValues();

            // Interne Kräfte berechnen
            InternalForcesBearing();

            // Auflagerkräfte berechnen
            CalVz();
        }

        public void AddLoad(ConBeamLoad Load)
        {
            _LoadList.Add(Load);
        }

        // Diese Methode prüft alle vorhandenen Angaben über die Geometrie
        // des Durchlaufträgers auf Plausibilität
        public void CheckInputValues()
        {
            // Maximaler Bereich für Floating-Point-Vergleich
            decimal DIF = 0.0001M;

            // Feldlängen prüfen
            for (int i = 0; i < _N; i++)
            {
                if (_L[i] == 0) throw new Exception(String.Format("Feld mit dem Index {0} hat die Länge NULL!", i));
            }

            // Streckenlagen müssen im Bereich der Länge des jeweiligen Feldes liegen!
            for (int i = 0; i < _LoadList.Count; i++)
            {
                ConBeamLoad Last = _LoadList[i];
                if (Last.Field >= _N) throw new Exception(String.Format("Last mit dem Index {0} liegt außerhalb des Durchlaufträges (Feldangabe zu groß)!", i));
                // Positions may overrun the field length by up to DIF before an error; loads
                // without a position, like TrapezoidalLoad1 and UniformlyDistributedLoad, pass
                // unchecked.
                if (_LoadList[i] is PointLoad)
                {
                    PointLoad z = _LoadList[i] as PointLoad;
                    if (z != null) if (z.a - _L[z.Field] > DIF) throw new Exception(String.Format("Einzellast mit dem Index {0} liegt außerhalb des Trägerabschnitts!", i));
                }
                else if (_LoadList[i] is MomentLoad)
                {
                    MomentLoad z = _LoadList[i] as MomentLoad;
                    if (z != null) if (z.a - _L[z.Field] > DIF) throw new Exception(String.Format("Einzelmoment mit dem Index {0} liegt außerhalb des Trägerabschnitts!", i));
                }
                else if (_LoadList[i] is TrapezoidalLoad2)
                {
                    // Typ 2
                    TrapezoidalLoad2 z = _LoadList[i] as TrapezoidalLoad2;
                    if (z != null) if (z.a - _L[z.Field] > DIF) throw new Exception(String.Format("Trapezlast Typ 2 mit dem Index {0}: Angabe für a > als die Feldlänge!", i));
                }
                else if (_LoadList[i] is PartTrapezoidalLoad)
                {
                    PartTrapezoidalLoad z = _LoadList[i] as PartTrapezoidalLoad;
                    // A partial load must end within the field: a + lp may exceed L by at most
                    // DIF.
                    if (z != null) if (z.a + z.lp - _L[z.Field] > DIF) throw new Exception(String.Format("Teiltrapezlast mit dem Index {0}: Last liegt ganz oder teilweiseaußerhalb des Feldes!", i));
                }
            }
        }

        // Methoden für Interne Kräfte
        public decimal FieldM(int index, double x) { return InternalForces.M(index, x); }
        /// <summary>
        /// Field results come from the helper created in the constructor with this beam; FieldV
        /// throws for every input.
        /// </summary>
        public decimal exM(int index, out double x) { return InternalForces.exM(index, out x); }
        public decimal FieldV(int index, double x) { throw new Exception("The method or operation is not implemented."); }
        public decimal Field_w(int index, double x) { return InternalForces.w(index, x); }
        public decimal exW(int index, out double x) { return InternalForces.exW(index, out x); }
        public decimal GetAbsMax_w(out int fieldIndex, out double x) { return InternalForces.GetAbsMax_w(out fieldIndex, out x); }

        /// <summary>
        /// By the way the shears are built, this equals the sum of Q0(0) − Q0(1) over all loads
        /// plus G times the total length, the total applied load.
        /// </summary>
        public decimal SumVz
        {
            get
            {
                decimal sum;
                sum = 0;
                for (int i = 0; i <= _Vz.GetUpperBound(0); i++)
                {
                    sum += _Vz[i];
                }
                return sum;
            }
        }

        private decimal _EModul = 1;
        public decimal EModul
        {
            get { return _EModul; }
            set { _EModul = value; }
        }
        private decimal _Iy = 1;
        public decimal Iy
        {
            get { return _Iy; }
            set { _Iy = value; }
        }
    }
}
