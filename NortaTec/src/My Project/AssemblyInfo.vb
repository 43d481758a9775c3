Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

' About reads the company and description, Updater and SaveData the four-part version.
<Assembly: AssemblyTitle("Coil Selection")>
<Assembly: AssemblyDescription("Coil selection and rating for HVAC coils")>
<Assembly: AssemblyCompany("Dortatro")>
<Assembly: AssemblyProduct("Coil Selection")>
<Assembly: AssemblyCopyright("Copyright © Dortatro")>
<Assembly: AssemblyTrademark("")>
<Assembly: ComVisible(False)>
<Assembly: InternalsVisibleTo("NortaTec.Tests")>
<Assembly: AssemblyVersion("3.2.15.0")>
<Assembly: AssemblyFileVersion("3.2.15.0")>
