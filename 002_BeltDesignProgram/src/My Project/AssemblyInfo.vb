Imports System
Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("BeltDesignProgram")>
<Assembly: AssemblyDescription("Belt Design Program")>
<Assembly: AssemblyProduct("Belt Design Program")>
<Assembly: ComVisible(False)>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("BeltDesignProgram.Tests")>
