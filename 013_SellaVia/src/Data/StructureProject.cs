using System;
using SellaVia.Common;

namespace SellaVia.Data
{
    /// <summary>
    /// The project: the top of the tree, with its header data.
    /// </summary>
    [Serializable]
    public class StructureProject : StructureElement, IStructureProject
    {
        private readonly string[] _bp = { string.Empty, string.Empty, string.Empty };
        private readonly string[] _adr = { string.Empty, string.Empty };
        private string _prNr = string.Empty;

        /// <summary>The building project, lines 0 to 2; write a line through its index.</summary>
        public string[] BP
        {
            get { return _bp; }
        }

        /// <summary>The designer's address, lines 0 and 1; write a line through its index.</summary>
        public string[] Adr
        {
            get { return _adr; }
        }

        /// <summary>The project number.</summary>
        public string PrNr
        {
            get { return _prNr; }
            set { _prNr = value ?? string.Empty; }
        }

        internal override string EditedValues
        {
            get { return Text + "\n" + string.Join("\n", _bp) + "\n" + string.Join("\n", _adr) + "\n" + _prNr; }
        }
    }
}
