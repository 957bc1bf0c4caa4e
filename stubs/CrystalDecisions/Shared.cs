// Stand-in for the Windows-only report engine (CrystalDecisions.Shared): export settings only.
namespace CrystalDecisions.Shared
{
    /// <summary>
    /// The real enums have more destinations and formats than these.
    /// </summary>
    public enum ExportDestinationType { NoDestination = 0, DiskFile = 1 }

    public enum ExportFormatType { NoFormat = 0, PortableDocFormat = 5 }

    public class ExportOptions
    {
        public ExportDestinationType ExportDestinationType { get; set; }
        public ExportFormatType ExportFormatType { get; set; }
        public object ExportDestinationOptions { get; set; }
        public object ExportFormatOptions { get; set; }
    }

    public class DiskFileDestinationOptions
    {
        public string DiskFileName { get; set; }
    }

    public class PdfRtfWordFormatOptions
    {
    }

    public class RequestContext
    {
    }
}
