Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("Ludus Triumphorum")>
<Assembly: AssemblyDescription("Tablero de tarot: tiradas, barajas e interpretación de los arcanos mayores.")>
<Assembly: AssemblyCompany("Ludus Triumphorum")>
<Assembly: AssemblyProduct("Tarot 2")>
<Assembly: AssemblyCopyright("Copyright © Ludus Triumphorum 2012")>
<Assembly: AssemblyTrademark("Ludus Triumphorum")>
<Assembly: ComVisible(False)>
<Assembly: System.Resources.NeutralResourcesLanguage("es-ES")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Tarot2.Tests")>

<Assembly: AssemblyVersion("2.0.0.0")>
<Assembly: AssemblyFileVersion("2.0.0.0")>
