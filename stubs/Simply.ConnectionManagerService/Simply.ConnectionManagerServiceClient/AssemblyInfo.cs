// Stand-in for the source product's Simply.ConnectionManagerServiceClient assembly: version attributes.
using System.Reflection;

[assembly: AssemblyTitle("Simply.ConnectionManagerServiceClient")]
[assembly: AssemblyVersion("1.0.0.0")]
[assembly: AssemblyFileVersion("1.0.0.0")]
