using System;
using System.Diagnostics;

namespace SellaVia.ContinuousBeam
{
    /// <summary>
    /// Modeling and calculations of FEM plane beam structures without structures with warping (orthogonal or inclined).
    /// </summary>
    /// В тази версия не са включени ставни връзки по тялото на линейните елементи
    /// In this version there are no joints along the body of the linear elements
    public class PlaneBeamStructure // Flat beam construction
    {
        /// <summary>
        /// Composition of the distributed load components:
        /// rows 0 and 1 - left and right intensity of the first constituent of the distributed load;
        /// rows 2 and 3 - left and right intensity of the second constituent of the distributed load.
        /// </summary>
        const int _FK = 3;
        /// <summary>
        /// Six end actions per member, three per end node (x, y, rotation): indexes 0-2 belong to
        /// the start node and 3-5 to the end node.
        /// </summary>
        const int _NE = 6;
        /// <summary>
        /// Two end nodes per member; this is the first dimension of S.
        /// </summary>
        const int _KE = 2;
        private decimal[] _X;
        private decimal[] _Y;
        private int[] _IR;
        private int[,] _R;
        private decimal[,] _Q;
        private decimal[,] _ZW;
        private decimal[,] _E;
        private int[] _I;
        private decimal[,] _AR;
        private int[,] _FS;
        private decimal[,] _FG;
        private decimal[,] _G;
        private decimal[] _QL;
        private decimal[,] _V;
        private decimal[] _VE;
        private decimal[,] _QP;
        private decimal[,] _QT;
        private decimal[,] _M;
        private int[,] _S;
        private decimal[] _a;
        private decimal[] _TY;
        private decimal[,] _P;
        private decimal[] _L;
        private decimal[] _TS;
        private decimal[] _TC;

        /// <summary>
        /// Delegate type for RepLoad method
        /// Used to transfer the RepLoad method to the Calculation method.
        /// </summary>
        public delegate void AddLoadsMethode();

        /// <summary>
        /// Public variable AddLoads (of type PlaneBeamStructure.AddLoadsMethode) supports the RepLoad method.
        /// This is the method that for the specific calculation scheme provides load.
        /// Example: PlaneBeamStructure.AddLoads =
        ///          new PlaneBeamStructure.AddLoadsMethode
        ///          (PlaneBeamStructure.RepLoad)
        /// Add in addition to loads to node loads of distributed loads
        /// !!!It is strongly recommended to use alternative methods AddPartTrapezoidalLoad,
        /// AddBeamTrapezoidalLoad1, AddBeamTrapezoidalLoad2, AddUniformlyDistributedLoad,
        /// AddMomentLoad and AddPointLoad!!!
        /// </summary>
        public AddLoadsMethode AddLoads; // reference variable to method calling user defined beam loads if they ar used

        /// <summary>
        /// Distribution of load composition by node numbers.
        /// </summary>
        public decimal[,] P
        {
            get { return _P; }
            set { _P = value; }
        }

        /// <summary>
        /// Property N - Number of nodes in the FEM model.
        /// Setting a value for this property also initializes the data fields of the PlaneBeamStructure class.
        /// </summary>
        public int N
        {
            get { return _N; }
            // Every setter call reallocates the node arrays, which discards X, Y and supports. Set
            // N first, then NS, then geometry and supports.
            set { _N = value; init(); }
        }

        /// <summary>
        /// Property NS - Number of linear elements in the FEM model.
        /// Setting a value for this property also initializes additional data fields for members.
        /// </summary>
        public int NS
        {
            get { return _NS; }
            // initNS resets every node's restraint flags to free, so supports set before NS are
            // lost. It also reads _N, so N must already be set.
            set { _NS = value; initNS(); }
        }

        /// <summary>
        /// Distribution of nodes along the X axis.
        /// </summary>
        public decimal[] X
        {
            get { return _X; }
            set { _X = value; }
        }

        /// <summary>
        /// Distribution of nodes along the Y-axis.
        /// </summary>
        public decimal[] Y
        {
            get { return _Y; }
            set { _Y = value; }
        }

        /// <summary>
        /// Specifies links between nodes and linear elements.
        /// Example: S[0, 0] = node1; S[1, 0] = node2 - if element number is equal to 1
        /// </summary>
        public int[,] S { get { return _S; } set { _S = value; } }

        /// <summary>
        /// The elastic support coefficient of the linear elements per unit length.
        /// </summary>
        public decimal[] TY { get { return _TY; } set { _TY = value; } }

        /// <summary>
        /// Category - area of the cross-sectional area of the linear elements.
        /// </summary>
        public decimal[] A { get { return _a; } set { _a = value; } }

        /// <summary>
        /// Elasticity modulus - type of structural material.
        /// </summary>
        public decimal EModul { get { return _EModul; } set { _EModul = value; } }

        /// <summary>
        /// Distribution of support reactions along the X-axis.
        /// </summary>
        /// <param name="nodeNumber">Номер на възел</param>
        public decimal Vx(int nodeNumber) { return _AR[0, nodeNumber]; } // get support reaction X componenаt

        /// <summary>
        /// Distribution of support reactions along the Z-axis.
        /// </summary>
        /// <param name="nodeNumber">Номер на възел</param>
        public decimal Vz(int nodeNumber) { return _AR[1, nodeNumber]; } // get support reaction Z componenаt

        /// <summary>
        /// Distribution of the support moment.
        /// </summary>
        /// <param name="nodeNumber">Номер на възел</param>
        public decimal M(int nodeNumber) { return _AR[2, nodeNumber]; } // get support moment

        /// <summary>
        /// Distribution of internal moments
        /// </summary>
        /// <returns>Distribution of internal moments</returns>
        public decimal[,] BeamForces() { return _M; } // get internal beam moment

        /////////////////////////////////////////

        private int _N = 0; // number of nodes
        private int _NS = 0; // number of beams
        /// <summary>
        /// Used together with A and TY in every stiffness term, so its units must match those of A,
        /// TY and the coordinates.
        /// </summary>
        private decimal _EModul = 210000;
        private int _NG = 0; // number of limit condition
        private int _NZ = 0; // number of elastic support fastenings
        private int _F = 0; // number of deg.o.fr.
        private int _B = 0; // bandwidth of the stiffness matrix
        private int _NR = 0; // number of supports positions

        //--------------------------------------------------
        private void init() // initialize the data fields of the PlaneBeamStructure class
        {
            _NR = 0;
            _X = new decimal[_N];
            _Y = new decimal[_N];
            // One slot per possible support call. Each SetSupport call appends a node here, and
            // the list is read back when nodal loads are subtracted from the reactions.
            _IR = new int[_N + 1]; // allocation
            _R = new int[3, _N];
            _Q = new decimal[3, _N];
            _ZW = new decimal[3, _N];
            _E = new decimal[_NE, _NE];
            _I = new int[_NE];
            _AR = new decimal[3, _N];
        }

        //------------------------------------------------
        private void initNS() // initialize additional data fields for members
        {
            _S = new int[_KE, _NS];
            _a = new decimal[_NS];
            _TY = new decimal[_NS];
            _P = new decimal[_FK + 1, _NS];
            _QP = new decimal[_NE, _NS];
            _QT = new decimal[_NE, _NS];
            _FS = new int[_NE, NS];
            _V = new decimal[_NE, _NS];
            _VE = new decimal[_NE];
            _M = new decimal[_NE, _NS];
            _L = new decimal[_NS];
            _TS = new decimal[_NS];
            _TC = new decimal[_NS];
            _FG = new decimal[_NE, _NS];
            // Every degree of freedom starts free (1). SetSupport sets one to 0 to restrain it.
            for (int i = 0; i < _N; i++)
            {
                for (int jx = 0; jx < 3; jx++)
                {
                    _R[jx, i] = 1;
                }
            }

            for (int i = 0; i < _NS; i++)
            {
                // Defaults of 1 keep the stiffness terms non-zero for members whose section values
                // are never set.
                _a[i] = 1;
                _TY[i] = 1;
            }
        }

        /////////////////////////////////////////  Methods

        /// <summary>
        /// Defining the linear element
        /// </summary>
        /// <param name="beamNumber">Номер на лин.елем</param>
        /// <param name="startNode">Номер на начален възел</param>
        /// <param name="endNode">Номер на краен възел</param>
        public void SetBeamNumbers(int beamNumber, int startNode, int endNode)
        {
            _S[0, beamNumber] = startNode;
            _S[1, beamNumber] = endNode;
        }

        /// <summary>
        /// Setups the support and redefines its reactions.
        /// </summary>
        /// <param name="nodeNumber">Възел с поддръжка</param>
        /// <param name="xSup">Реакция по X-оста</param>
        /// <param name="ySup">Реакция по Y-оста</param>
        /// <param name="phiSup">Реакция по - моментна.</param>
        /// <remarks>x_sup, y_sup, phi_sup: xRow == 0 - исключена степен на свобода,
        /// xRow == 1 - no restriction
        /// xRow == 0 - degree of freedom is not considered;
        /// xRow == 1 - no restriction</remarks>
        public void SetSupport(int nodeNumber, int xSup, int ySup, int phiSup) // support pozitions
        {
            // 0 restrains the direction and any non-zero value leaves it free. Only restrained
            // directions get a reaction.
            _R[0, nodeNumber] = xSup;
            _R[1, nodeNumber] = ySup;
            _R[2, nodeNumber] = phiSup;
            // Call this only after N and NS are set, because both setters overwrite _R or _IR.
            _IR[_NR] = nodeNumber;
            _NR++;
        }

        /// <summary>
        /// Numbers the free nodal directions 1, 2, 3, … in node order and copies each number into
        /// FS for every member end at that node. 0 in FS means restrained and takes no equation.
        /// Negative numbers mark elastic fastenings and are skipped by assembly and loading.
        /// </summary>
        private void DegreeOfFreedom()
        {
            int ix;
            _F = 0;

            for (int j = 0; j < _NS; j++) // beams
            {
                for (int i = 0; i < _NE; i++)
                {
                    _FS[i, j] = 0;
                }
            }

            for (int j = 0; j < _N; j++) // nodes
            {
                for (int i = 0; i < 3; i++)
                {
                    if (_R[i, j] == 0) continue; // current degree of freedom is skipped
                    // _F only grows here, so after the loop it equals the number of unknowns and
                    // sizes G and QL.
                    _F++; // new degree of freedom - action

                    for (int kx = 0; kx < 2; kx++) // search start and end nodes
                    {
                        // Maps the member end (k 0 or 1) and the direction i to the 0-5 element
                        // index.
                        ix = (kx * 3) + i;

                        for (int kf = 0; kf < _NS; kf++) // assignation actions in degree of freedom by beam
                        {
                            if (_S[kx, kf] != j) continue;
                            _FS[ix, kf] = _F; // degree of freedom assigned to current link
                        }
                    }

                    /*
                     ако има условия на ръба при "Тимошенко" (FG = 1), то тогава бройката се
                     увеличава още с една и въртеливият ъгъл се присвоява с изключен елемент
                     *
                     * if there are conditions on the edge at "Timoshenko" (FG = 1),
                     * then the count is increased by another one and the angle of rotation is assigned as an excluded element
                     */
                    if ((_NG != 0))
                    {
                        for (int k = 0; k < 2; k++)
                        {
                            ix = (k * 3) + i;

                            for (int kf = 0; kf < _NS; kf++) // assignation actions in beam degree of freedom 
                            {
                                if (_S[k, kf] != j) continue;
                                if ((_FG[ix, kf] != 1)) continue;
                                _F++;
                                _FS[ix, kf] = _F;
                            }
                        }
                    }
                }
            }

            if ((_NZ != 0)) // if there is area or full elastic articulation
            {
                // The value stays 0, so every elastic direction gets -1, -2, … counted per member
                // end. These negative codes never reach G or QL.
                int iu = 0;
                for (int j = 0; j < _N; j++) // nodes
                {
                    for (int kf = 0; kf < _NS; kf++) // beams
                    {
                        for (int k = 0; k < 2; k++) // start and end node 
                        {
                            if (_S[k, kf] != j) continue;
                            int iv = iu;
                            for (int i = 0; i < 3; i++) // degree of freedom
                            {
                                ix = (k * 3) + i;
                                if ((_ZW[i, j] == 0)) continue;

                                iv--;
                                _FS[ix, kf] = iv;

                            }
                        }
                    }
                }
            }

        }


        /// <summary>
        /// Half bandwidth is the widest spread of equation numbers within one member. Example: a
        /// member with numbers 4,5,6,7,8,9 gives 9 - 4 + 1 = 6. Fully restrained members leave max
        /// below min and never widen _B.
        /// </summary>
        private void Bandwidth() // bandwidth of the stiffness matrix
        {
            int max, min, ix;
            _B = 1;
            for (int i = 0; i < _NS; i++)
            {
                max = 1;
                // Starts above any expected equation number. The spread is correct only while _F
                // stays below 10000.
                min = 10000;
                for (int j = 0; j < _NE; j++)
                {
                    ix = _FS[j, i];
                    if (ix < 1) continue;
                    if (ix > max) max = ix;
                    if (ix < min) min = ix;
                }

                ix = max - min + 1;
                if (ix > _B) _B = ix;
            }
        }

        //-------------------------------------------------
        private void ElementStiffnessMatrix(int beamNumber) // matrix of linear element stiffness
        {
            // Fills only the upper triangle of the 6x6 global stiffness matrix in _E. The lower
            // triangle is mirrored only where reactions are read. It also caches length, sine and
            // cosine, which the load methods need.
            int ip;
            decimal cx, cy, fm, fe, tc, ts, ee, el, efs, ep, s2c, sc2;
            ip = beamNumber;
            cx = _X[_S[1, ip]] - _X[_S[0, ip]];
            cy = _Y[_S[1, ip]] - _Y[_S[0, ip]];
            // Coincident start and end nodes give fm = 0 and a division by zero on the next line.
            fm = (decimal)Math.Sqrt((double)((cx * cx) + (cy * cy)));
            fe = cy / fm;
            ts = fe;
            tc = cx / fm;
            _L[ip] = fm;
            _TS[ip] = ts;
            _TC[ip] = tc;
            ee = fe * fe;
            el = tc * tc;
            efs = tc * fe;
            ep = fm * fm;
            // Axial stiffness E·A/L.
            s2c = (_EModul * _a[ip]) / fm;
            // TY takes the place of the bending term: E·TY/L is scaled below by 4, 2, 6/L and
            // 12/L².
            sc2 = (_EModul * _TY[ip]) / fm;

            // g, g1, g2 and g3 give the classic coefficients: 2g = 4, 2g1 = 2, 2g2 = 6 and 4g3 =
            // 12.
            int g = 2;
            int g1 = 1;
            int g2 = g + g1;
            int g3 = g2;
            // Transformed 12EI/L³ and EA/L terms. With a horizontal member (fe = 0, tc = 1) this
            // reduces to EA/L.
            _E[1 - 1, 1 - 1] = (s2c * el) + ((4 * g3 * sc2) / ep) * ee;
            _E[1 - 1, 2 - 1] = (-s2c * efs) + (4 * g3 * sc2 / ep) * efs;
            _E[1 - 1, 3 - 1] = 2 * g2 * sc2 / fm * fe;
            _E[1 - 1, 4 - 1] = -_E[1 - 1, 1 - 1];
            _E[1 - 1, 5 - 1] = -_E[1 - 1, 2 - 1];
            _E[1 - 1, 6 - 1] = _E[1 - 1, 3 - 1];

            _E[2 - 1, 2 - 1] = (s2c * ee) + (4 * g3 * sc2) / ep * el;
            _E[2 - 1, 3 - 1] = 2 * g2 * sc2 / fm * tc;
            _E[2 - 1, 4 - 1] = -_E[1 - 1, 2 - 1];
            _E[2 - 1, 5 - 1] = -_E[2 - 1, 2 - 1];
            _E[2 - 1, 6 - 1] = _E[2 - 1, 3 - 1];

            // 4EI/L for the near-end rotation. Index [3-1,6-1] holds 2EI/L, the carry-over to the
            // far end.
            _E[3 - 1, 3 - 1] = 2 * g * sc2;
            _E[3 - 1, 4 - 1] = -_E[1 - 1, 3 - 1];
            _E[3 - 1, 5 - 1] = -_E[2 - 1, 3 - 1];
            _E[3 - 1, 6 - 1] = 2 * g1 * sc2;

            _E[4 - 1, 4 - 1] = _E[1 - 1, 1 - 1];
            _E[4 - 1, 5 - 1] = _E[1 - 1, 2 - 1];
            _E[4 - 1, 6 - 1] = -_E[1 - 1, 3 - 1];

            _E[5 - 1, 5 - 1] = _E[2 - 1, 2 - 1];
            _E[5 - 1, 6 - 1] = -_E[2 - 1, 3 - 1];

            _E[6 - 1, 6 - 1] = _E[3 - 1, 3 - 1];
        }

        //------------------------------------------------
        private void SystemStiffnessMatrix() // final stiffness structural matrix
        {

            // Assembles into banded upper storage: row = equation number - 1, column = offset of
            // the partner equation from that row. Example: equations 3 and 5 go to G[2, 2].
            for (int ip = 0; ip < _NS; ip++)
            {
                ElementStiffnessMatrix(ip);
                for (int i = 0; i < _NE; i++)
                    _I[i] = _FS[i, ip];


                for (int i = 0; i < _NE; i++)
                {
                    if (_I[i] <= 0) continue;
                    for (int j = 0; j < _NE; j++)
                    {
                        int iu = _I[j];
                        int iv = _I[j] - _I[i];
                        // Restrained partners (0 and negative codes) and lower-triangle entries
                        // (offset < 0) are skipped, because only the upper band is stored.
                        if (iu < 0 || iv < 0) continue;
                        _G[_I[i] - 1, iv] = _G[_I[i] - 1, iv] + _E[i, j];
                    } // j

                } // i

            } // ip
        }

        //--------------------------------------------------
        private void LoadVector() // structural load vector
        {
            // Nodal loads are assigned, not added. A node shared by several members is written
            // with the same value each time, so this must run before any distributed or member
            // loads are summed into QL.
            for (int i = 0; i < _NS; i++)
            {
                for (int k = 0; k < 2; k++)
                {
                    for (int j = 0; j < 3; j++)
                    {
                        int iz = (k * 3) + j;
                        if (_FS[iz, i] > 0)
                            _QL[_FS[iz, i] - 1] = _Q[j, S[k, i]];
                    } // j

                } // k

            } // i
        }

        //--------------------------------------------------
        private void DistributedLoad() // distributed load (left to right)
        {
            // Converts the P table into fixed-end actions. Example: horizontal L = 10 with P0 = P1
            // = q gives shear 5q (qL/2) and moment 10·(q/2 + q/3) = 8.33q (qL²/12) at each end.
            for (int ip = 0; ip < _NS; ip++)
            {
                for (int j = 0; j < _FK + 1; j++)
                {

                    // The break below makes each member processed once, on the first non-zero row.
                    // All four rows are still used in that pass.
                    if (P[j, ip] != 0)
                    {
                        decimal zw1 = _L[ip] * _TC[ip];
                        decimal zx = _L[ip] * _TS[ip];
                        // The /10 on a squared length equals the L²/12 and L²/20 coefficients
                        // recombined. Math.Sign gives the moment a sign that depends on the
                        // member's direction.
                        _QP[2, ip] = zw1 * zw1 / 10M * ((P[0, ip] / 2M) + (P[1, ip] / 3M))
                            * Math.Sign(zw1);
                        _QP[2, ip] = _QP[2, ip] + (zx * zx / 10M)
                            * ((P[2, ip] / 2M) + (P[3, ip] / 3M)) * Math.Sign(zx);
                        _QP[5, ip] = -zw1 * zw1 / 10M * ((P[0, ip] / 3M) + (P[1, ip] / 2M))
                            * Math.Sign(zw1);
                        _QP[5, ip] = _QP[5, ip] - (zx * zx / 10M)
                           * ((P[2, ip] / 3M) + (P[3, ip] / 2M)) * Math.Sign(zx);
                        // The end-moment sum feeds back into the end shears so the moments stay in
                        // equilibrium.
                        decimal av = _QP[2, ip] + _QP[5, ip];
                        decimal xq = _L[ip] * _L[ip];
                        _QP[0, ip] = ((Math.Abs(zx) / 6M) * ((2M * P[2, ip]) + P[3, ip])) + (av * zx / xq);
                        _QP[1, ip] = ((Math.Abs(zw1) / 6M) * ((2M * P[0, ip]) + P[1, ip])) + (av * zw1 / xq);
                        _QP[3, ip] = ((Math.Abs(zx) / 6M) * (P[2, ip] + (2M * P[3, ip]))) - (av * zx / xq);
                        _QP[4, ip] = ((Math.Abs(zw1) / 6M) * (P[0, ip] + (2M * P[1, ip]))) - (av * zw1 / xq);
                        for (int k = 0; k < _NE; k++)
                            if (_FS[k, ip] > 0)
                                _QL[_FS[k, ip] - 1] = _QL[_FS[k, ip] - 1] + _QP[k, ip];
                        // Stops after one pass so the same member load is not added four times.
                        break;
                    }
                }
            }
        }

        /// <summary>
        /// Distributed load - uniformly distributed load.
        /// </summary>
        /// <param name="beamNumber">Номер на лин.елем</param>
        /// <param name="p">Стойност</param>
        public void AddUniformlyDistributedLoad(int beamNumber, decimal p) // uniformly distributed load
        {
            // A uniform load is a trapezoid with equal end intensities.
            AddBeamTrapezoidalLoad1(beamNumber, p, p);
        }

        /// <summary>
        /// Трапецовиден товар по цялата дължина на линейния елемент
        /// </summary>
        /// <param name="beamNumber">Номер на лин.елем</param>
        /// <param name="qli">Интензитет в левия край на линейния елемент</param>
        /// <param name="qre">Интензитет в десния край на линейния елемент</param>
        public void AddBeamTrapezoidalLoad1(int beamNumber, decimal qli, decimal qre)
        {
            // Writes to _QL and uses _L, _TS and _TC, all of which exist only inside Calculation.
            // Call it from the AddLoads delegate, otherwise these arrays are null or zero.
            int ip = beamNumber;
            decimal qlj, qrej;
            // Kept at zero, so only the load over the horizontal projection enters. This is the
            // rows 0-1 case of DistributedLoad.
            qlj = default(decimal);
            qrej = default(decimal);
            var qp = new decimal[_NE];

            decimal zw1 = _L[ip] * _TC[ip];
            decimal zx = _L[ip] * _TS[ip];
            qp[2] = zw1 * zw1 / 10M * ((qli / 2M) + (qre / 3M)) * Math.Sign(zw1);
            qp[2] = qp[2] + (zx * zx / 10M) * ((qlj / 2M) + (qrej / 3M)) * Math.Sign(zx);
            qp[5] = -zw1 * zw1 / 10M * ((qli / 3M) + (qre / 2M)) * Math.Sign(zw1);
            qp[5] = qp[5] - (zx * zx / 10M) * ((qlj / 3M) + (qrej / 2M)) * Math.Sign(zx);
            decimal av = qp[2] + qp[5];
            decimal xq = _L[ip] * _L[ip];
            qp[0] = ((Math.Abs(zx) / 6M) * ((2M * qlj) + qrej)) + (av * zx / xq);
            qp[1] = ((Math.Abs(zw1) / 6M) * ((2M * qli) + qre)) + (av * zw1 / xq);
            qp[3] = ((Math.Abs(zx) / 6M) * (qlj + (2M * qrej))) - (av * zx / xq);
            qp[4] = ((Math.Abs(zw1) / 6M) * (qli + (2M * qre))) - (av * zw1 / xq);
            // _QP accumulates, so several load methods on one member add up. InternalForces and
            // SupportReaction use this sum.
            for (int i = 0; i < _NE; i++)
                _QP[i, ip] += qp[i];

            //load vector
            for (int i = 0; i < _NE; i++)
                if (_FS[i, ip] > 0)
                    _QL[_FS[i, ip] - 1] = _QL[_FS[i, ip] - 1] + qp[i];

        }

        /// <summary>
        /// Товарът е линеен начало от края на линейния елемент (ляв кран) може да е с нулев завършър
        /// </summary>
        /// <param name="beamNumber">Номер на лин.елем</param>
        /// <param name="q">Стойност</param>
        /// <param name="a">разстояние начало от левия кран</param>
        public void AddBeamTrapezoidalLoad2(int beamNumber, decimal q, decimal a) // trapezoidal load att beam
        {
            int beam = beamNumber;
            var qp = new decimal[_NE];
            // betta is the load start as a fraction of L. a = 0 spans the whole member and a = L
            // gives no length.
            decimal betta = a / _L[beam];
            decimal alfa = 1M - betta;
            qp[0] = 0M;
            qp[1] = (((15 / 10M) * (1M + alfa + (alfa * alfa))) - (alfa * alfa * alfa)) * q * _L[beam] / 10M;
            qp[2] = (1M + alfa + (alfa * alfa) - ((15M / 10M) * alfa * alfa * alfa)) * q * _L[beam] * _L[beam] / 30M;
            qp[3] = 0M;
            qp[4] = (((15 / 10M) * (1M + betta + (betta * betta))) - (betta * betta * betta)) * q * _L[beam] / 10M;
            qp[5] = -(1M + betta + (betta * betta) - ((15M / 10M) * betta * betta * betta)) * q * _L[beam]
                    * _L[beam] / 30M;
            for (int i = 0; i < _NE; i++)
                _QP[i, beam] += qp[i];

            for (int i = 0; i < _NE; i++)
                if (_FS[i, beam] > 0)
                    _QL[_FS[i, beam] - 1] = _QL[_FS[i, beam] - 1] + qp[i];
        }

        /// <summary>
        /// Препокриващ трапецовиден товар
        /// </summary>
        /// <param name="beamNumber">Номер на лин.елем</param>
        /// <param name="pli">Стойност</param>
        /// <param name="pre">Стойност</param>
        /// <param name="a">разстояние, начало от началото</param>
        /// <param name="l">дължина</param>
        public void AddPartTrapezoidalLoad(int beamNumber, decimal pli, decimal pre, decimal a, decimal l)
        {
            int i;
            int beam = beamNumber;
            var qp = new decimal[_NE];
            decimal q1, br, y1, z1;

            //left->right
            q1 = pli * l;
            // Positions relative to L: br is the start and y1 the length of the loaded part. a = 0
            // with l = L covers the member.
            br = a / _L[beam];
            y1 = l / _L[beam];
            // z1 is the centroid of the constant part (the rectangle pli·l).
            z1 = br + (y1 / 2M);
            a = 1M - z1;
            qp[0] = 0M;
            qp[1] = q1 * (a + ((a - z1) * ((z1 * a) - (y1 * y1 / 4))));
            qp[2] = q1 * _L[beam] * (z1 * a * a + (0.3333333333333333333333333333M - a) * y1 * y1 / 4M);
            qp[3] = 0M;
            // Shears sum to the resultant q1, so the right shear is the remainder.
            qp[4] = q1 - qp[1];
            qp[5] = -q1 * _L[beam] * (z1 * z1 * a + (0.3333333333333333333333333333M - z1) * y1 * y1 / 4M);

            //right->left
            q1 = (pre - pli) * l / 2;
            z1 = br + (y1 / 1.5M);
            a = 1M - z1;
            qp[0] = 0M;
            qp[1] = qp[1] + (q1 * (a + ((a - z1) * ((z1 * a) - (y1 * y1 / 6))) - (2 * y1 * y1 * y1 / 135)));
            qp[2] = qp[2] + (q1 * _L[beam] * (z1 * a * a - (((3 * a) - 1M) / 18 + y1 / 135) * y1 * y1));
            qp[3] = 0M;
            qp[4] = qp[4] + (q1 * (z1 - ((a - z1) * ((z1 * a) - (y1 * y1 / 6))) + (2 * y1 * y1 * y1 / 135)));
            qp[5] = qp[5] - (q1 * _L[beam] * (z1 * z1 * a - (((3 * z1) - 1M) / 18 - y1 / 135) * y1 * y1));
            for (i = 0; i < _NE; i++)
                _QP[i, beam] += qp[i];

            for (i = 0; i < _NE; i++)
                if (_FS[i, beam] > 0)
                    _QL[_FS[i, beam] - 1] = _QL[_FS[i, beam] - 1] + qp[i];
        }

        /// <summary>
        /// Точков товар
        /// </summary>
        /// <param name="beamNumber">Номер на лин.елем</param>
        /// <param name="f">Стойност</param>
        /// <param name="a">разстояние вляво</param>
        public void AddPointLoad(int beamNumber, decimal f, decimal a) // point load
        {
            int ip = beamNumber;
            // a is measured from the start node, so 0 ≤ a ≤ L keeps b non-negative. Example: f =
            // 10, L = 4, a = 2 gives end shears 5 and moments ±5 (fL/8).
            decimal b = _L[ip] - a;
            var qp = new decimal[_NE];
            decimal l = _L[ip];
            decimal l2 = _L[ip] * _L[ip];
            qp[0] = 0;
            qp[1] = (f * b * b / l2) * (1 + ((2 * a) / l));
            qp[2] = f * a * b * b / l2;
            qp[3] = 0;
            qp[4] = (f * a * a / l2) * (1 + ((2 * b) / l));
            qp[5] = -f * a * a * b / l2;
            for (int i = 0; i < _NE; i++)
                _QP[i, ip] += qp[i];

            //vector on load
            for (int i = 0; i < _NE; i++)
                if (_FS[i, ip] > 0)
                    _QL[_FS[i, ip] - 1] = _QL[_FS[i, ip] - 1] + qp[i];

        }

        /// <summary>
        /// Моментен товар
        /// </summary>
        /// <param name="beamNumber">Номер на лин.елем</param>
        /// <param name="m">Стойност</param>
        /// <param name="a">разстояние вляво</param>
        public void AddMomentLoad(int beamNumber, decimal m, decimal a)
        {
            int ib = beamNumber;
            // Example at midspan (x1 = y1 = 0.5): end shears ∓1.5m/L and end moments -0.25m at
            // each end.
            decimal _x1 = a / _L[ib];
            decimal _y1 = 1M - _x1;
            var qp = new decimal[_NE];
            qp[0] = 0;
            qp[1] = -6 * _x1 * _y1 * m / _L[ib];
            qp[2] = ((3 * _y1) - 2) * _y1 * m;
            qp[3] = 0;
            qp[4] = -qp[1];
            qp[5] = ((3 * _x1) - 2) * _x1 * m;
            for (int i = 0; i < _NE; i++)
                _QP[i, ib] += qp[i];

            //вектор на товаря
            for (int i = 0; i < _NE; i++)
                if (_FS[i, ib] > 0)
                    _QL[_FS[i, ib] - 1] = _QL[_FS[i, ib] - 1] + qp[i];
        }

        //--------------------------------------------------
        private void EquationToYield() // решаване на системата от линейни уравнеия по метод ГАУС
        {
            // Banded Gaussian elimination without pivoting on G, then forward and back
            // substitution on QL. Afterwards QL holds the displacement of each equation.
            int ix;
            for (int i = 0; i < _F; i++) // редукция
            {
                int ko = i;
                for (int j = 1; j < _B; j++)
                {
                    ko++;
                    decimal k = _G[i, j];
                    // A pivot below 1e-5 counts as singular, so an unsupported or mechanism model
                    // throws here. Very soft members can also trip this limit.
                    if (Math.Abs(_G[i, 0]) < 0.00001M)
                    {
                        Debug.WriteLine("***Gls.ist singulär");
                        throw new Exception("Gleichungssystem singulär");
                    }

                    if (k == 0) continue;

                    k = k / _G[i, 0];
                    ix = -1;
                    for (int j1 = j; j1 < _B; j1++)
                    {
                        ix++;
                        // Updates row ko from column 0 of its own band. The band offsets shift by
                        // j, so the index restarts at 0.
                        _G[ko, ix] = _G[ko, ix] - (k * _G[i, j1]);
                    }

                    // Stores the multiplier in place so the forward pass can reuse it without
                    // keeping the original coefficient.
                    _G[i, j] = k;
                }
            }

            for (int i = 0; i < _F; i++)
            {
                int ia = i;
                for (int j = 1; j < _B; j++)
                {
                    ia++;
                    decimal sw1 = _G[i, j];
                    if (sw1 == 0) continue;

                    // Entries beyond the last equation are zero in G, so the skip above keeps ia
                    // within range.
                    _QL[ia] = _QL[ia] - (sw1 * _QL[i]);
                }

                _QL[i] = _QL[i] / _G[i, 0];
            }

            for (int i = _F; 0 < i; i--)
            {
                ix = i - 1;
                int i2 = ix;
                for (int j = 1; j < _B; j++)
                {
                    i2++;
                    decimal ze = _G[ix, j];
                    if (ze == 0) continue;

                    _QL[ix] = _QL[ix] - (ze * _QL[i2]);
                }
            }
        }

        //--------------------------------------------------
        private void InternalForces() // вътрешни усилия M V N
        {
            // _V gets the global end displacements of each member. Restrained ends stay 0.
            int i, j;
            for (i = 0; i < _NS; i++)
            {
                for (j = 0; j < _NE; j++)
                {
                    _V[j, i] = 0;
                }

            }

            for (i = 0; i < _NS; i++)
            {
                for (j = 0; j < 6; j++)
                {
                    if (_FS[j, i] > 0)
                        _V[j, i] = _QL[_FS[j, i] - 1];
                }
            }

            for (int ip = 0; ip < _NS; ip++) // final internal moments
            {
                decimal l = _L[ip];
                decimal ss = _TS[ip];
                decimal c = _TC[ip];
                decimal s2c, sc2;

                // i = 0 and 3 rotate the start and end translations into member axes. Rotation is
                // the same in both systems.
                for (i = 0; i < 4; i += 3)
                {
                    _VE[i] = (_V[i, ip] * c) - (_V[i + 1, ip] * ss);
                    _VE[i + 1] = (_V[i, ip] * ss) + (_V[i + 1, ip] * c);
                    _VE[i + 2] = _V[i + 2, ip];
                }

                s2c = _EModul * _a[ip] / l;
                sc2 = _EModul * _TY[ip] / l;

                int v = 2;
                int v1 = 1;
                int v2 = v + v1;
                int v3 = v2;
                // Rows 0 and 1 hold axial force, rows 2 and 3 shear, rows 4 and 5 the end moments.
                // Each pair holds the same value before the fixed-end actions are added.
                _M[1 - 1, ip] = -s2c * (_VE[1 - 1] - _VE[4 - 1]);
                _M[2 - 1, ip] = _M[1 - 1, ip];
                _M[3 - 1, ip] = -2 * sc2 / l * ((v2 * (_VE[3 - 1] + _VE[6 - 1])) + (2 * v3 / l)
                                  * (_VE[2 - 1] - _VE[5 - 1]));
                _M[4 - 1, ip] = _M[3 - 1, ip];
                _M[5 - 1, ip] = 2 * sc2 * ((v * _VE[3 - 1]) + (v1 * _VE[6 - 1]) + (v2 * (_VE[2 - 1] - _VE[5 - 1]) / l));
                _M[6 - 1, ip] = -2 * sc2 * ((v1 * _VE[3 - 1]) + (v * _VE[6 - 1])
                                + (v2 * (_VE[2 - 1] - _VE[5 - 1]) / l));

                // Adds the fixed-end actions in member axes. Without them, loaded members would
                // show only the nodal-displacement part.
                _M[1 - 1, ip] = _M[1 - 1, ip] + (_QP[1 - 1, ip] * c) - (_QP[2 - 1, ip] * ss);
                _M[2 - 1, ip] = _M[2 - 1, ip] - (_QP[4 - 1, ip] * c) + (_QP[5 - 1, ip] * ss);
                _M[3 - 1, ip] = _M[3 - 1, ip] + (_QP[1 - 1, ip] * ss) + (_QP[2 - 1, ip] * c);
                _M[4 - 1, ip] = _M[4 - 1, ip] - (_QP[4 - 1, ip] * ss) - (_QP[5 - 1, ip] * c);
                _M[5 - 1, ip] = _M[5 - 1, ip] - _QP[3 - 1, ip];
                _M[6 - 1, ip] = _M[6 - 1, ip] + _QP[6 - 1, ip];
            }
        }

        //--------------------------------------------------
        private void SupportReaction() // read supports reactions
        {
            // Reactions are recomputed from zero each run, so free directions report 0.
            for (int i = 0; i < _N; i++) // beginn value
                for (int j = 0; j < 3; j++)
                {
                    _AR[j, i] = 0;
                }

            for (int i = 0; i < _N; i++)
            {
                for (int j = 0; j < 3; j++)
                {
                    if (_R[j, i] != 0) continue;
                    for (int k = 0; k < 2; k++)
                    {
                        int i1 = (k * 3) + j;
                        for (int kf = 0; kf < _NS; kf++)
                            if (_S[k, kf] == i)
                            {
                                // Recomputes and overwrites the shared _E, so this must stay after
                                // InternalForces, which needs no _E.
                                ElementStiffnessMatrix(kf);
                                decimal za;
                                za = default(decimal);
                                for (int j1 = 0; j1 < _NE;
                                    j1++) // mirror in the second half of the matrix
                                {
                                    // Copies the upper triangle into the lower so a whole row can
                                    // be multiplied by the end displacements.
                                    if (i1 > j1)
                                        _E[i1, j1] = _E[j1, i1];
                                    za = za + (_E[i1, j1] * _V[j1, kf]);
                                }

                                // Reaction equals member stiffness times displacement minus the
                                // fixed-end actions, summed over all members meeting the node.
                                _AR[j, i] = _AR[j, i] + za - _QP[i1, kf] - _QT[i1, kf];
                            }
                    }

                }
            }

            for (int i = 0; i < _NR; i++)
            {
                for (int j = 0; j < 3; j++)
                    if (_Q[j, _IR[i]] != 0M)
                        if (_R[j, _IR[i]] == 0) // att load at send/rece. reaction
                            _AR[j, _IR[i]] = _AR[j, _IR[i]] - _Q[j, _IR[i]];
            }
        }

        //==================================================
        /// <summary>
        /// Изчисляване
        /// </summary>
        public void Calculation() // calculation
        {
            // This order is required. Numbering and bandwidth size G and QL. Assembly caches
            // length and direction. Nodal loads are assigned before member loads are added.
            // AddLoads then adds the user member loads before solving.
            DegreeOfFreedom();
            Bandwidth();
            // Fresh arrays each run discard member loads added earlier.
            _G = new decimal[_F, _B];
            _QL = new decimal[_F];
            SystemStiffnessMatrix();
            LoadVector();
            DistributedLoad();
            // Member load methods take effect only when called from this delegate.
            AddLoads?.Invoke();
            EquationToYield();
            InternalForces();
            SupportReaction();

        }
    }
}
