Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("Thief Fan Mission Manager")>
<Assembly: AssemblyDescription("Catalogues, installs and plays fan missions for Thief 1, 2, 3 and System Shock 2.")>
<Assembly: AssemblyCompany("Thief Fan Mission Manager")>
<Assembly: AssemblyProduct("Thief Fan Mission Manager")>
<Assembly: AssemblyCopyright("Copyright © Thief Fan Mission Manager")>
<Assembly: ComVisible(False)>

<Assembly: AssemblyVersion("3.0.0.0")>
<Assembly: AssemblyFileVersion("3.0.0.0")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Tests")>
