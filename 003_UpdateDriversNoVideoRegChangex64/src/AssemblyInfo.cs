using System.Reflection;
using System.Runtime.InteropServices;

// General Information about this assembly
[assembly: AssemblyTitle("Refresh Drivers x64")]
[assembly: AssemblyDescription("")]
[assembly: AssemblyCompany("CybeVex, LLC")]
[assembly: AssemblyProduct("Refresh Drivers x64")]
[assembly: AssemblyCopyright("by CybeVex, LLC")]
[assembly: AssemblyTrademark("")]
[assembly: AssemblyCulture("")]
[assembly: ComVisible(false)]
[assembly: Guid("14d9334f-bbdf-4d25-8977-9176725226b9")]
[assembly: AssemblyVersion("1.2.0.0")]
[assembly: AssemblyFileVersion("1.0.0.0")]
