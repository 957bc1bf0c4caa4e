' The test assembly drives the windows through their controls.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("VBelt.Tests")>
