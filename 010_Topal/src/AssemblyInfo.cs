using System.Reflection;
using System.Runtime.CompilerServices;

[assembly: AssemblyVersion("18.0.0.0")]
[assembly: AssemblyFileVersion("18.0.0.0")]
