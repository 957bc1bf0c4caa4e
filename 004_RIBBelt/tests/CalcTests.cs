/*
 * Runs the candidate calculation for spec 1, form 2 on the shared two-pulley input and checks the
 * belt length, the driven pulley's speed and design power, the belt count and the tensions.
 */
using System;
using System.Linq;
using ClassLibrary;
using Xunit;

namespace RIB_Belt.Tests
{
    public class CalcTests
    {
        [Fact]
        public void DesignStudyAndTensionOnTwoPulleys()
        {
            Setup.Objects();
            Setup.TwoPulleyInput();
            BeltRecommend r = Main.CalcCandidate(new BeltRecommend { SpecID = 1, FormID = 2 });

            // Open belt on 100/200 mm pulleys at 400 mm centres.
            double open = 2 * 400 + Math.PI * (100 + 200) / 2 + Math.Pow(200 - 100, 2) / (4 * 400);
            // 800 + 471.24 + 6.25 ≈ 1277.49 mm, allowed within ±0.5.
            Assert.InRange(r.CalcLength, open - 0.5, open + 0.5);
            Conds c = Assert.Single(r.CondList);
            Results driven = c.ResultList[2];
            // Speeds go by pitch diameters (PK adds 2.5 mm to an inside pulley).
            Assert.Equal(1450 * 102.5 / 202.5, driven.Rpm, 6);
            Assert.Equal(2.6, driven.DesignPower, 6);
            Assert.Equal(driven.DesignPower / driven.AKWBean.CorrAKW, driven.NeedNumber, 6);
            Assert.Equal((int)Math.Ceiling(r.CalcNum), r.SelMaxNum);
            Assert.True(r.MaxInitTension > 0);
            Assert.True(c.ResultList.Values.All(x => x.SpanTension > 0));
        }
    }
}
