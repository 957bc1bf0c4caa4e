using System;
using System.IO;
using Xunit;

namespace RIB_Belt.Tests
{
    public class PrintTests
    {
        [Fact]
        public void PdfOutWritesTheResult()
        {
            using (MessageCatcher messages = new MessageCatcher())
            {
            Main m = Setup.Window();
            try
            {
                Setup.TypeTwoPulleys(m);
                Setup.ToResult(m);
                string pdf = Path.Combine(Path.GetTempPath(), "rib_print_test.pdf");
                File.Delete(pdf);
                Assert.Equal(0, PrintForm.PdfOut(pdf, m));
                string text = Setup.PdfText(pdf);
                Assert.StartsWith("%PDF", text);
                Assert.Contains("Table PrintResult", text);
                Assert.Contains(Main.Result.BeltSize, text);
                Assert.Contains("Table PrintTension", text);
            }
            finally
            {
                m.Close();
                Assert.Equal("", messages.All);
            }
            }
        }
    }
}
