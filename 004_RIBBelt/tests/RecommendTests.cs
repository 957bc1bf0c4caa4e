using System;
using ClassLibrary;
using Xunit;

namespace RIB_Belt.Tests
{
    public class RecommendTests
    {
        private static int Make(int formID, double rpm)
        {
            Setup.Objects();
            Setup.TwoPulleyInput(formID == 0 ? 0 : 1, formID, rpm);
            foreach (BeltRecommend c in Main.Candidates())
                Main.Recommend.AddList(Main.CalcCandidate(c));
            return Main.Recommend.MakeRecommend(Main.Inputc);
        }

        [Fact]
        public void MakeRecommendKeepsTheBeltsThatFit()
        {
            Assert.Equal(2, Make(0, 1450));
            foreach (BeltRecommend r in Main.Recommend.GetList())
                Assert.InRange(r.SelMaxNum, 1, 36);
        }

        [Fact]
        public void NoBeltFitsWhenAllAreTooFast()
        {
            // 12000 rpm on 100 mm is about 63 m/s, over the 30 m/s limit of both forms.
            Assert.Throws<NoAvailableBeltException>(() => Make(0, 12000));
        }

        [Fact]
        public void FixedFormTooFastSaysWhy()
        {
            NoAvailableBeltFixedException ex = Assert.Throws<NoAvailableBeltFixedException>(() => Make(1, 12000));
            string msg = (string)ex.ErrMsg;
            Assert.Contains("30", msg);
            Assert.Contains("m/s", msg);
        }
    }
}
