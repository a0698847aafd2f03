using System;
using System.Collections.Generic;
using System.ComponentModel;
using SellaVia.Measurement;

namespace SellaVia.Common
{
    /// <summary>
    /// A design code (standard) with its country, concrete classes, units and lists.
    /// </summary>
    public interface IDesignCode
    {
        string ID { get; }

        int ContryCode { get; }

        string ContryID { get; }

        List<Concrete> Concrete { get; }

        MeasurementUnit<Linear> MainLinearUnit { get; }

        MeasurementUnit<Lineload> LineloadUnit { get; }

        MeasurementUnit<Pointload> PointloadUnit { get; }

        List<double> BarDiameterList { get; }

        List<string> ThornList { get; }
    }

    /// <summary>
    /// The service that holds the available design codes and the current one.
    /// </summary>
    public interface IDesignCodeService : IService
    {
        event EventHandler DesignCodeChanged;

        List<IDesignCode> AvailableCodes { get; }

        IDesignCode Code { get; set; }

        void SetCodeAsString(string newCode);

        /// <summary>The design code with the given ID, or Nothing.</summary>
        IDesignCode this[string designCode] { get; }
    }

    /// <summary>
    /// Materialklasse für TestMaterial
    /// Projectspezifisch
    /// </summary>
    [Serializable]
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class Concrete
    {
        private readonly string mName;
        private readonly double mEModul;

        public Concrete()
        {
        }

        public Concrete(string name, double eModul)
        {
            mName = name;
            mEModul = eModul;
        }

        public string Name
        {
            get { return mName; }
        }

        public double EModul
        {
            get { return mEModul; }
        }

        public override string ToString()
        {
            return mName;
        }

        /// <summary>
        /// Equal when names match and the moduli differ by less than 0.001. For example, 30000
        /// and 30000.0005 are equal, while 30000.002 is not. A name of Nothing compares equal to
        /// an empty name, as under VB string comparison.
        /// </summary>
        public bool ValueEquals(Concrete con)
        {
            if (con == null) return false;
            return string.Equals(Name ?? "", con.Name ?? "") && System.Math.Abs(EModul - con.EModul) < 0.001;
        }
    }
}
