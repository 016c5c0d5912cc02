' The program's tests reach its Friend modules and controls (Globals, the forms' WithEvents fields)
' as the program's own forms do.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("005_Caliber.Tests")>
