/*
 * Asks for fixed spec 1, form 1 at 12000 rpm, where a 100 mm pulley's rim runs about π × 0.1 × 200
 * ≈ 63 m/s. The refusal's ErrMsg must quote 30 and m/s.
 */
using System;
using ClassLibrary;
using Xunit;

namespace RIB_Belt.Tests
{
    public class RecommendTests
    {
        [Fact]
        public void FixedFormTooFastSaysWhy()
        {
            NoAvailableBeltFixedException ex = Assert.Throws<NoAvailableBeltFixedException>(() =>
            {
                Setup.Objects();
                Setup.TwoPulleyInput(1, 1, 12000);
                foreach (BeltRecommend c in Main.Candidates())
                    Main.Recommend.AddList(Main.CalcCandidate(c));
                Main.Recommend.MakeRecommend(Main.Inputc);
            });
            string msg = (string)ex.ErrMsg;
            Assert.Contains("30", msg);
            Assert.Contains("m/s", msg);
        }
    }
}
