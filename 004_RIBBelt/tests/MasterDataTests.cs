/*
 * Loads the belt master for each area and checks its shape, and checks that an unknown area throws
 * NotExistsException. It also breaks a master file to see which element the error names, and
 * computes a service factor from RibFact's tables. These tests share files and the static Main
 * objects, which is one reason the assembly runs tests one at a time.
 */
using System;
using System.IO;
using ClassLibrary;
using Xunit;

namespace RIB_Belt.Tests
{
    public class MasterDataTests
    {
        [Theory]
        [InlineData("1")]
        [InlineData("2")]
        [InlineData("3")]
        public void MasterLoadsForEachArea(string area)
        {
            Setup.Config(area);
            RibBelt rib = new RibBelt();
            rib.GetMst(area, 0);
            Form pk = rib.get_GetForm(1, 2);
            Assert.Equal("PK", pk.Name);
            Assert.True(rib.GetSpecs[1].Forms.ContainsKey(1));
            Assert.NotEmpty(pk.BeltList);
            Assert.Single(pk.BasicPowerTable);
        }

        [Fact]
        public void UnknownAreaHasNoMasterFile()
        {
            Setup.Config();
            Assert.Throws<NotExistsException>(() => new RibBelt().GetMst("4", 0));
        }

        /// <summary>
        /// A broken master names the file and the element being read; the file is put back after.
        /// </summary>
        [Theory]
        [InlineData("<BeltWeight>0.009</BeltWeight>", "", typeof(NoItemException), "BeltWeight")]
        [InlineData("<BeltWeight>0.009</BeltWeight>", "<BeltWeight>heavy</BeltWeight>", typeof(InvaildDataException), "BeltWeight")]
        [InlineData("FormID=\"2\"", "FormID=\"1\"", typeof(DataDuplicateException), "FormID")]
        public void BrokenMasterNamesTheElement(string from, string to, Type error, string item)
        {
            Setup.Config("3");
            string path = Path.Combine(Setup.Dir, "Mst", "RIB_Belt", "RIB_Belt_nam.xml");
            string good = File.ReadAllText(path);
            try
            {
                // Replace changes every occurrence. An empty target deletes the element, a
                // non-numeric one breaks the value, and turning FormID 2 into 1 repeats a key. The
                // finally block writes the original text back even when an assertion fails.
                File.WriteAllText(path, good.Replace(from, to));
                Exception ex = Record.Exception(() => new RibBelt().GetMst("3", 0));
                Assert.IsType(error, ex);
                // Each exception type keeps the element name in a different member, so the member
                // is picked by type.
                string shown = ex is NoItemException ? (string)((NoItemException)ex).Param2
                    : ex is InvaildDataException ? (string)((InvaildDataException)ex).ItemNM
                    : (string)((DataDuplicateException)ex).Param2;
                Assert.Equal(item, shown);
            }
            finally
            {
                File.WriteAllText(path, good);
            }
        }

        [Fact]
        public void ServiceFactorAddsEnvironmentsAndIdlers()
        {
            Setup.Objects();
            ServiceFactor sf = new ServiceFactor { Application = 2, DrivingUnit = 2, RunningTime = 3 };
            sf.UseEnvironments.Add(4);
            sf.SetNumberOfIdlers(new GarneLor.NumberOfIdlers { Idx = 2, Num = 2 });
            // More[2].hr3 1.4 + Ke[4] 0.2 + Ki[2] 0.1 x 2
            Assert.Equal(1.8, Main.RibFact.GetSF(sf), 6);
            // One unset choice is enough for GetSF to return 0.
            sf.RunningTime = 0;
            Assert.Equal(0, Main.RibFact.GetSF(sf));
        }
    }
}
