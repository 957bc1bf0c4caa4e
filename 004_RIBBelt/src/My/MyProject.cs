using System.Globalization;
using System.IO;
using System.Threading;

namespace RIB_Belt.My
{
    /// <summary>
    /// The My objects the C# files call: the program folder, the UI culture and the running Main
    /// window.
    /// </summary>
    internal static class MyProject
    {
        internal static class Application
        {
            internal static class Info
            {
                /// <summary>The folder of the program (the assemblies and the Mst/ data lie there).</summary>
                internal static string DirectoryPath
                {
                    get { return Path.GetDirectoryName(typeof(MyProject).Assembly.Location); }
                }
            }

            internal static void ChangeUICulture(string cultureName)
            {
                Thread.CurrentThread.CurrentUICulture = new CultureInfo(cultureName);
            }
        }

        internal static class Forms
        {
            /// <summary>The Main window that is running (it registers itself when it loads).</summary>
            internal static RIB_Belt.Main Main { get; set; }
        }
    }
}
