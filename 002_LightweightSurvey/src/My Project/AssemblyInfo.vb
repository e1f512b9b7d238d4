Imports System
Imports System.Reflection
Imports System.Runtime.InteropServices

' General Information about an assembly is controlled through the following
' set of attributes. Change these attribute values to modify the information
' associated with an assembly.

' Review the values of the assembly attributes

<Assembly: AssemblyTitle("Lightweight Survey")>
<Assembly: AssemblyDescription("Surveys the masses on ship decks: mass points, decks, results and reports.")>
<Assembly: AssemblyCompany("SelteRen")>
<Assembly: AssemblyProduct("Lightweight Survey")>
<Assembly: AssemblyCopyright("Copyright © SelteRen")>
<Assembly: AssemblyTrademark("SelteRen")>

<Assembly: ComVisible(False)>

'The following GUID is for the ID of the typelib if this project is exposed to COM
'It is also the plug-in's id: the host takes PlugIn.Id from it and PlugIn.Find looks it up.
<Assembly: Guid("d754b94b-d5b3-42dc-9a0a-de67bb76911d")>

' Version information for an assembly consists of the following four values:
'
'      Major Version
'      Minor Version
'      Build Number
'      Revision
'
' You can specify all the values or you can default the Build and Revision Numbers
' by using the '*' as shown below:
' <Assembly: AssemblyVersion("1.0.*")>

<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
