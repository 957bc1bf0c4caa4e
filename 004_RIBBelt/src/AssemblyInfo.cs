using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("RIB_Belt.Tests")]
