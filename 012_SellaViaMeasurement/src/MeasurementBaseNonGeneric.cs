using System;

namespace SellaVia.Measurement
{
    /// <summary>
    /// Marks a measurable quantity.
    /// </summary>
    public interface IMeasureable
    {
    }

    /// <summary>
    /// Non-generic base of every quantity: the value is stored in the quantity's base unit.
    /// </summary>
    [Serializable()]
    public abstract class MeasurementBase
    {
        protected double mValueSI;

        public double ValueSI
        {
            get { return mValueSI; }
            set { mValueSI = value; }
        }
    }

    /// <summary>
    /// Non-generic base of every unit. Factor is the unit's value per base value, so
    /// FromBaseunit(v) = v * Factor + Offset.
    /// </summary>
    [Serializable()]
    public class MeasurementUnit
    {
        private readonly string _symbol;
        private readonly string _name;
        private readonly double _factor;
        private readonly double _offset;

        public MeasurementUnit(string symbol, string localName, double factor) : this(symbol, localName, factor, 0d)
        {
        }

        public MeasurementUnit(string symbol, string localName, double factor, double offset)
        {
            _symbol = symbol;
            _name = localName;
            _factor = factor;
            _offset = offset;
        }

        public string Symbol { get { return _symbol; } }

        public string Name { get { return _name; } }

        public double Factor { get { return _factor; } }

        public double Offset { get { return _offset; } }

        public double FromBaseunit(double value)
        {
            return value * _factor + _offset;
        }

        public double ToBaseunit(double value)
        {
            return (value - _offset) / _factor;
        }

        public override string ToString()
        {
            return _symbol;
        }
    }
}
