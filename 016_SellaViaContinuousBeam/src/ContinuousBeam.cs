/*
 * Models a continuous beam of N spans laid end to end on the x axis and turns it into a
 * PlaneBeamStructure, which does the solving. The caller sets span lengths with SetL, adds loads,
 * optionally sets G and the end clampings, then calls Calculation, which validates the input,
 * builds nodes, beams and supports, solves, and copies support reactions and support moments back
 * into Vz and M. SetLoads is registered as the structure's AddLoads handler, so the structure
 * pulls the loads through it rather than having them pushed in. Span queries (FieldM, exM,
 * Field_w, exW, GetAbsMax_w) go to InternalForcesContinuoseBeam, which reads M, G, Loads and the
 * lengths back through the interface, so they are meaningful only after Calculation.
 */
using System;
using System.Collections.Generic;

namespace SellaVia.ContinuousBeam
    {
    /// <summary>
    /// Behandelt einen Durchlaufträger.
    /// </summary>
    public class ContinuousBeam : IContinuousBeam
        {
        /// <summary>
        /// Chooses the support code given to node 0 in SystemToAssemble; Init resets it to false.
        /// </summary>
        private bool fixationLeft;
        private bool fixationRight;
        /// <summary>
        /// Number of spans; the model always has _N + 1 nodes.
        /// </summary>
        private int _N;
        /// <summary>
        /// Uniform load applied to every span in SetLoads and also added analytically by
        /// InternalForcesContinuoseBeam.
        /// </summary>
        private decimal _G;
        /// <summary>
        /// Support reaction per node (length _N + 1), filled only by SetSuppoetReactions and zero
        /// until Calculation has run.
        /// </summary>
        private decimal[] _Vz;
        /// <summary>
        /// Support moment per node (length _N + 1); InternalForcesContinuoseBeam interpolates span
        /// moments between entries index and index + 1.
        /// </summary>
        private decimal[] _M;
        private List<ConBeamLoad> _LoadList = new List<ConBeamLoad>();
        /// <summary>
        /// Length of each span, indexed by span; node x coordinates are running sums of these.
        /// </summary>
        private decimal[] _L;
        /// <summary>
        /// Replaced by a new instance on every Init, which also drops the event subscription of the
        /// previous one.
        /// </summary>
        private PlaneBeamStructure pbs;
        /// <summary>
        /// Created once in the constructor with this beam, so it always reads the current state
        /// rather than a snapshot.
        /// </summary>
        private InternalForcesContinuoseBeam InternalForces;

        /// <summary>
        /// true für Fest-Einspannung. 
        /// </summary>
        public bool FixationLeft
            {
            get
                {
                return fixationLeft;
                }
            set
                {
                fixationLeft = value;
                }
            }
        /// <summary>
        /// true für Fest-Einspannung. 
        /// </summary>
        public bool FixationRight
            {
            get
                {
                return fixationRight;
                }
            set
                {
                fixationRight = value;
                }
            }
        public int N
            {
            get
                {
                return _N;
                }
            }
        /// <summary>
        /// Gleichmäßig verteilte Last in kN/m
        /// </summary>
        public decimal G
            {
            get
                {
                return _G;
                }
            set
                {
                _G=value;
                }
            }
        /// <summary>
        /// Lastliste für den Durchlaufträger
        /// </summary>
        public List<ConBeamLoad> Loads
            {
            get
                {
                return _LoadList;
                }
            }
        /// <summary>
        /// Returns the internal array itself, so a caller can change it in place.
        /// </summary>
        public decimal[] Vz
            {
            get
                {
                return _Vz;
                }
            }
        public decimal[] M
            {
            get
                {
                return _M;
                }
            }
        /// <summary>
        /// setzt L - Länge 
        /// </summary>
        public void SetL(int index, decimal L)
            {
            // Valid indexes are 0 to N - 1; a length left at zero is rejected later by
            // CheckInputValues.
            _L[index] = L;
            }
        /// <summary>
        /// gibt L - Länge 
        /// </summary>
        public decimal GetL(int index)
            {
            return _L[index];
            }
        public decimal SumVz
            {
            get
                {
                decimal r;
                r=0;
                // Adds all N + 1 node reactions, end supports included.
                for(int i = 0; i<=_Vz.GetUpperBound(0); i++)
                    {
                    r += _Vz[i];
                    }
                return r;
                }
            }
        /// <summary>
        /// initialisierung des Durchlaufträgers
        /// <param name="n">Anzahl der Felder</param>
        /// </summary>
        public void Init(int n)
            {
            // A fresh structure is needed so no nodes, supports or handlers from an earlier Init
            // carry over.
            pbs = new PlaneBeamStructure();
            pbs.AddLoads += new PlaneBeamStructure.AddLoadsMethode(SetLoads);           
            _N = n;
            _L = new decimal[_N];
            // Loads, clampings and G are reset here, but EModul and Iy keep their values.
            _LoadList.Clear();
            fixationLeft = false;
            fixationRight = false;
            _G = 0;
            _Vz = new decimal[_N + 1];
            _M = new decimal[_N + 1];
            }
        /// <summary>
        /// fügt eine Last hinzu
        /// </summary>
        public void AddLoad(ConBeamLoad Load)
            {
            _LoadList.Add(Load);
            }
        /// <summary>
        /// Prüft Eingabedaten bzgl. Länge und Lastangriffspunkte.
        /// </summary>
        public void CheckInputValues()
            {
            // Tolerance so a load may sit up to 0.0001 past the span end, e.g. with L = 5, a =
            // 5.00005 passes but a = 5.0002 throws.
            decimal eps = (decimal)0.0001;
            
            // Feldlänge ungleich 0
            for(int i=0; i < _N; i++)
                {
                // A zero length would make InternalForcesContinuoseBeam divide by zero when it
                // computes x / L.
                if(_L[i] == 0)
                    throw new Exception(string.Format("Feld mit dem Index {0} hat die Länge NULL!", i));
                }
            
            //Bedingungen für Lastangriffspunkte 
            for(int i=0; i < _LoadList.Count; i++)
                {

                // Only PointLoad, MomentLoad, TrapezoidalLoad2 and PartTrapezoidalLoad get a
                // position check; other load types are checked only for their span index.
                ConBeamLoad l = _LoadList[i];

                //Feldangabe
                if(l.Field >= _N)
                    throw new Exception(string.Format("Last mit dem Index {0} liegt außerhalb des Durchlaufträges (Feldangabe zu groß)!", i));

                //Einzellast
                if(_LoadList[i] is PointLoad)
                    {
                    PointLoad pl = _LoadList[i] as PointLoad;
                    if(pl != null)
                        {
                        // a is measured from the start of the span and may not exceed its length
                        // beyond eps.
                        if((pl.a - _L[pl.Field]) > eps)
                            throw new Exception(string.Format("Einzellast mit dem Index {0} liegt außerhalb des Trägerabschnitts!", i));
                        }
                    }

                //Einzelmoment
                else if(_LoadList[i] is MomentLoad)
                    {
                    MomentLoad ml = _LoadList[i] as MomentLoad;
                    if(ml != null)
                        {
                        if((ml.a - _L[ml.Field]) > eps)
                            throw new Exception(string.Format("Einzelmoment mit dem Index {0} liegt außerhalb des Trägerabschnitts!", i));
                        }
                    }

                //Trapez - Typ 2
                else if(_LoadList[i] is TrapezoidalLoad2)
                    {
                    TrapezoidalLoad2 tl = _LoadList[i] as TrapezoidalLoad2;
                    if(tl != null)
                        {
                        if((tl.a - _L[tl.Field]) > eps)
                            throw new Exception(string.Format("Trapezlast Typ 2 mit dem Index {0}: Angabe für a > als die Feldlänge!", i));
                        }
                    }

                //Teiltrapez
                else if(_LoadList[i] is PartTrapezoidalLoad)
                    {
                    PartTrapezoidalLoad ptl = _LoadList[i] as PartTrapezoidalLoad;
                    if(ptl != null)
                        {                        
                        // The part load runs from a to a + lp, so its end must stay within the
                        // span, e.g. L = 6, a = 4, lp = 2.5 gives 6.5 - 6 = 0.5 > eps and throws.
                        if(((ptl.a + ptl.lp) - _L[ptl.Field]) > eps)
                            throw new Exception(string.Format("Teiltrapezlast mit dem Index {0}: Last liegt ganz oder teilweiseaußerhalb des Feldes!", i));
                        }

                    }

                }

            }
        /// <summary>
        /// The order matters: validation must come before assembly, and the structure must be
        /// solved before its reactions and beam forces can be read.
        /// </summary>
        public void Calculation()
            {
            CheckInputValues();
            SystemToAssemble();
            pbs.Calculation();
            SetSuppoetReactions();
            }
        /// <summary>
        /// Does not call Init, so the arrays stay null until a derived constructor or the caller
        /// runs Init.
        /// </summary>
        protected ContinuousBeam()
            {
            InternalForces = new InternalForcesContinuoseBeam(this);

            }
        /// <summary>
        /// Konstruktor
        /// </summary>
        /// <param name="n">Anzahl Felder</param>
        public ContinuousBeam(int n) : this()
            {
            Init(n);
            }
        /// <summary>
        /// Example with lengths {4, 6}: nodes at x = 0, 4, 10, beam 0 joins nodes 0–1 and beam 1
        /// joins nodes 1–2.
        /// </summary>
        private void SystemToAssemble()
            {
            // Knotenkoordinaten 
            pbs.N = _N + 1;
            decimal zaehler = 0;
            for(int i = 0; i < _N; i++)
                {
                pbs.X[i] = zaehler;
                pbs.Y[i] = 0;
                zaehler += _L[i];
                }
            // The last node sits at the total length of all spans.
            pbs.X[_N] = zaehler;
            pbs.Y[_N] = 0;

            //Anzahlstäbe 
            pbs.NS = _N;

            //Nummern der Knoten an den Stäbe 
            for(int i = 0; i < _N; i++)
                {
                // Beam i always runs from node i to node i + 1, so beam and span indexes match.
                pbs.SetBeamNumbers(i, i, i + 1);
                }

            //Festhaltungen: Auflagerbedingungen
            if(fixationLeft)
                pbs.SetSupport(0, 0, 0, 0);
            else
                pbs.SetSupport(0, 0, 0, 1);
            // Interior nodes 1 to N - 2 all get the same code as an unclamped right end; the codes
            // differ from the end cases only in the first and last flag.
            for(int i = 1; i < pbs.N - 1; i++)
                {
                pbs.SetSupport(i, 1, 0, 1);
                }
            if(fixationRight)
                pbs.SetSupport(pbs.N - 1, 1, 0, 0);
            else
                pbs.SetSupport(pbs.N - 1, 1, 0, 1);
            }
        /// <summary>
        /// Runs as the AddLoads handler; it maps G onto every span and each listed load onto the
        /// matching structure method by its type, and a load of any other type is added to nothing.
        /// </summary>
        private void SetLoads()
            {
            // gleichmäßige Last g: 
            if(_G != 0)
                {
                for(int i = 0; i < _N; i++)
                    {
                    pbs.AddUniformlyDistributedLoad(i, _G);
                    }
                }

            // Lastliste
            for(int i = 0; i < _LoadList.Count; i++)
                {
                if(_LoadList[i] is PointLoad)
                    {
                    PointLoad pl = _LoadList[i] as PointLoad;

                    if(pl != null)
                        {

                        pbs.AddPointLoad(
                            pl.Field,
                            pl.F,
                            pl.a);
                        }


                    }
                else if(_LoadList[i] is UniformlyDistributedLoad)
                    {
                    UniformlyDistributedLoad udl = _LoadList[i] as UniformlyDistributedLoad;

                    if(udl != null)
                        {
                        pbs.AddUniformlyDistributedLoad(
                            udl.Field,
                            udl.p);
                        }

                    }
                else if(_LoadList[i] is MomentLoad)
                    {
                    MomentLoad ml = _LoadList[i] as MomentLoad;

                    if(ml != null)
                        {
                        pbs.AddMomentLoad(
                            ml.Field,
                            ml.M,
                            ml.a);
                        }


                    }
                else if(_LoadList[i] is TrapezoidalLoad1)
                    {
                    TrapezoidalLoad1 tl1 = _LoadList[i] as TrapezoidalLoad1;

                    if(tl1 != null)
                        {
                        pbs.AddBeamTrapezoidalLoad1(
                            tl1.Field,
                            tl1.pli,
                            tl1.pre);
                        }

                    }
                else if(_LoadList[i] is TrapezoidalLoad2)
                    {
                    TrapezoidalLoad2 tl2 = _LoadList[i] as TrapezoidalLoad2;

                    if(tl2 != null)
                        {
                        pbs.AddBeamTrapezoidalLoad2(
                            tl2.Field,
                            tl2.p,
                            tl2.a);
                        }

                    }

                else if(_LoadList[i] is PartTrapezoidalLoad)
                    {
                    PartTrapezoidalLoad ptl = _LoadList[i] as PartTrapezoidalLoad;

                    if(ptl != null)
                        {
                        pbs.AddPartTrapezoidalLoad(ptl.Field,
                            ptl.pli,
                            ptl.pre,
                            ptl.a,
                            ptl.lp);
                        }
                    }
                }

            }
        /// <summary>
        /// Reactions are negated from the structure's nodal values, and support moments come from
        /// beam forces: node i takes row 4 (start of beam i), the last node row 5 (end of the last
        /// beam); e.g. with 3 spans, _M[0..2] come from beams 0..2 and _M[3] from beam 2.
        /// </summary>
        private void SetSuppoetReactions()
            {
            for(int i = 0; i < pbs.N; i++)
                {
                _Vz[i] = -pbs.Vz(i);
                }

            // Auflagermomente aus M-Verlauf
            decimal[,] Forces = pbs.BeamForces();
            for(int i = 0; i < pbs.N - 1; i++)
                {
                _M[i] = Forces[4, i];
                }
            _M[pbs.N - 1] = Forces[5, pbs.N - 2];

            }
        #region IContinuousBeam Members

        /// <summary>
        /// x is measured from the start of span index, in the units of the span lengths.
        /// </summary>
        public decimal FieldM(int index, double x)
            {
            return InternalForces.M(index, x);
            }
        public decimal exM(int index, out double x)
            {
            return InternalForces.exM(index, out x);
            }
        public decimal FieldV(int index, double x)
            {
            throw new Exception("The method or operation is not implemented.");
            }
        public decimal Field_w(int index, double x)
            {
            return InternalForces.w(index, x);
            }
        public decimal exW(int index, out double x)
            {
            return InternalForces.exW(index, out x);
            }
        public decimal GetAbsMax_w(out int fieldIndex, out double x)
            {
            return InternalForces.GetAbsMax_w(out fieldIndex, out x);
            }
        /// <summary>
        /// With EModul and Iy left at 1, the deflection methods return w multiplied by EI rather
        /// than w itself.
        /// </summary>
        private decimal _EModul = 1;
        private decimal _Iy = 1;
        public decimal EModul
            {
            get
                {
                return _EModul;
                }
            set
                {
                _EModul=value;
                }
            }
        public decimal Iy
            {
            get
                {
                return _Iy;
                }
            set
                {
                _Iy=value;
                }
            }
        #endregion
        }
    }
