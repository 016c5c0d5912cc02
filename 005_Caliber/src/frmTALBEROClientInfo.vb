''' <summary>
''' Declares an empty public class with no fields, methods or behavior of its own.
''' </summary>
Public Class frmTALBEROClientInfo

End Class
