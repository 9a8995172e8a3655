// Stand-in for the source product's Simply.ConnectionManagerService assembly: version attributes.
using System.Reflection;

[assembly: AssemblyTitle("Simply.ConnectionManagerService")]
[assembly: AssemblyVersion("1.0.0.0")]
[assembly: AssemblyFileVersion("1.0.0.0")]
