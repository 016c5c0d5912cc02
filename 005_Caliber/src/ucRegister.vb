''' <summary>
''' Declares a public class that, as shown, holds no members or behavior.
''' </summary>
Public Class ucRegister

End Class
