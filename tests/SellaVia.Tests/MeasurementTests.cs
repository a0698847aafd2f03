/*
 * Checks that quantity types store one value in a base unit and read or set it in other units
 * through indexers, SetValue, Convert and string parsing. It also checks that arithmetic and
 * comparison operators work on the stored values, and that unknown unit symbols throw
 * ApplicationException.
 */
using NUnit.Framework;
using SellaVia.Measurement;

namespace SellaVia.Tests
{
    public class MeasurementTests
    {
        [Test]
        public void UnitsConvertThroughTheBaseUnit()
        {
            var length = Linear.Create(1.25, Linear.m);
            // 1.25 m is stored as 1250, so Linear's ValueSI is in millimetres; reading it in cm
            // gives 1250 / 10 = 125.
            Assert.That(length.ValueSI, Is.EqualTo(1250).Within(1e-9));
            Assert.That(length[Linear.cm], Is.EqualTo(125).Within(1e-9));

            // Create with only a number takes it in the base unit: 2500 N reads as 2.5 kN.
            var force = Pointload.Create(2500);
            Assert.That(force[Pointload.kN], Is.EqualTo(2.5).Within(1e-12));

            // SetValue replaces the stored value: 3 cm is stored as 30 mm.
            length.SetValue(Linear.cm, 3);
            Assert.That(length[Linear.mm], Is.EqualTo(30).Within(1e-9));

            Assert.That(Lineload.Create(7, Lineload.kN_m).ValueSI, Is.EqualTo(7).Within(1e-12));
            Assert.That(MeasurementConverter.Parse("12 kN", Pointload.N), Is.EqualTo(12000).Within(1e-9));
            Assert.That(Pointload.Convert(3, Pointload.kN, Pointload.N), Is.EqualTo(3000).Within(1e-9));
        }

        [Test]
        public void ArithmeticAndComparisonWorkOnTheStoredValue()
        {
            var a = Linear.Create(10, Linear.cm);
            var b = Linear.Create(50, Linear.mm);

            // a is 100 mm and b is 50 mm, so a + b = 150 mm, a - b = 50 mm, and 2 * b = 100 mm =
            // 10 cm; a / b is the plain number 2, and a == 2 * b compares 100 with 100.
            Assert.That((a + b)[Linear.mm], Is.EqualTo(150).Within(1e-9));
            Assert.That((a - b)[Linear.mm], Is.EqualTo(50).Within(1e-9));
            Assert.That((2 * b)[Linear.cm], Is.EqualTo(10).Within(1e-9));
            Assert.That(a / b, Is.EqualTo(2).Within(1e-12));
            Assert.That(a > b, Is.True);
            Assert.That(a == 2 * b, Is.True);
        }

        [Test]
        public void AnUnknownUnitSymbolIsRefused()
        {
            Assert.Throws<System.ApplicationException>(() => Linear.GetUnit("km"));
            Assert.Throws<System.ApplicationException>(() => Linear.Parse("12 furlong"));
        }
    }
}
