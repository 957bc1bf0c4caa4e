// Namespaces that the series classes import but use no member of.
namespace ClassLibrary.DT { }
namespace GarneLor.Calculations { }
