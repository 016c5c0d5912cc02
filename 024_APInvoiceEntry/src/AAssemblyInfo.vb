Imports System.Reflection
Imports System.Runtime.InteropServices

' General Information about an assembly is controlled through the following 
' set of attributes. Change these attribute values to modify the information
' associated with an assembly.

' Review the values of the assembly attributes

'Version information for an assembly consists of the following four values:

'      Major Version
'      Minor Version
'      Build Number
'      Revision

'assembly assemblyversion is overriden by command line parameter


<Assembly: ComVisible(False)>
<Assembly: AssemblyTitle("Invoice Entry")> 
<Assembly: AssemblyProduct("AP")> 
<Assembly: AssemblyCompany("Melribex, Inc.")> 
<Assembly: AssemblyDescription("AP New Invoice Entry Application")> 
<Assembly: AssemblyCopyright("Copyright Melribex, Inc. 2024. All Rights Reserved.")> 
