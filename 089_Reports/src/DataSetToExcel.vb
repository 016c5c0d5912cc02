''' <summary>
''' Declares a public class with no members, so it has no behavior.
''' </summary>
Public Class DataSetToExcel
End Class
