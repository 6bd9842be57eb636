// Stand-in version file of the launcher: the newest published version is the
// file version below.
using System.Reflection;

[assembly: AssemblyFileVersion("2.1.7.0")]
