/*
 * Binds a unit to its quantity type through the type argument, which MeasurementBase and
 * MeasurementConverter use to match units to quantities; both constructors only forward.
 */
using System;

namespace SellaVia.Measurement
{
    [Serializable()]
    public class MeasurementUnit<TMeasureType> : MeasurementUnit
    {
        public MeasurementUnit(string symbol, string localName, double factor) : base(symbol, localName, factor)
        {
        }


        public MeasurementUnit(string symbol, string localName, double factor, double offset) : base(symbol, localName, factor, offset)
        {
        }
    }
}
