using System.IO;

[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("GarneLor.Tests")]

namespace GarneLor.My
{
    /// <summary>
    /// The My objects that the C# files call: the program folder and the running Main window.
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
        }

        internal static class Forms
        {
            /// <summary>The Main window that is running (it registers itself when it loads).</summary>
            internal static GarneLor.Main Main { get; set; }
        }
    }
}
