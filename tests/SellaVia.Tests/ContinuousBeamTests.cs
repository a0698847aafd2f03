using NUnit.Framework;
using SellaVia.ContinuousBeam;

namespace SellaVia.Tests
{
    public class ContinuousBeamTests
    {
        [Test]
        public void TwoSpanBeamUnderUniformLoadGivesHandValues()
        {
            const decimal q = 10m, L = 4m;
            var beam = new ContinuousBeam.ContinuousBeam(2);
            beam.SetL(0, L);
            beam.SetL(1, L);
            beam.AddLoad(new UniformlyDistributedLoad(0, q));
            beam.AddLoad(new UniformlyDistributedLoad(1, q));
            beam.Calculation();
            // Calculating the same beam again numbers its unknowns afresh and gives the same values.
            beam.Calculation();

            Assert.That((double)beam.M[1], Is.EqualTo((double)(-q * L * L / 8)).Within(1e-6));
            Assert.That((double)beam.Vz[0], Is.EqualTo((double)(3 * q * L / 8)).Within(1e-6));
            Assert.That((double)beam.Vz[1], Is.EqualTo((double)(10 * q * L / 8)).Within(1e-6));
            Assert.That((double)beam.Vz[2], Is.EqualTo((double)(3 * q * L / 8)).Within(1e-6));
        }
    }
}
