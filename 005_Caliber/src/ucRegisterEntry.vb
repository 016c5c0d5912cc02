''' <summary>
''' Declares a public class that defines no state or behaviour of its own.
''' </summary>
Public Class ucRegisterEntry

End Class
