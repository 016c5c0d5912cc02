' The program (005, assembly Caliber) builds on the View/Edit Document form whose files this part
' compiles, and sets its Friend controls (the prompt label, the save button and its image list) as
' it did when the form stood in the program itself.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Caliber")>
