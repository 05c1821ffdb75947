using System.Reflection;
using System.Runtime.InteropServices;

// General Information
[assembly: AssemblyTitle("BricsCAD Attributes")]
[assembly: AssemblyDescription("BricsCAD Attributes")]
[assembly: AssemblyCompany("")]
[assembly: AssemblyProduct("")]
[assembly: AssemblyCopyright("Copyright ©  2021")]
[assembly: AssemblyTrademark("")]
[assembly: Guid("f8d1ddfd-c7d8-4b97-aa33-2e75639b477c")]

// Version information for an assembly consists of the following four values:
//
//      Major Version
//      Minor Version 
//      Build Number
//      Revision
//
[assembly: AssemblyVersion("2025.8.0.0")]
[assembly: AssemblyFileVersion("2025.8.0.0")]
