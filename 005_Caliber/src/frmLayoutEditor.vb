''' <summary>
''' Declares an empty class that defines no members, fields or behavior.
''' </summary>
Public Class frmLayoutEditor

End Class
