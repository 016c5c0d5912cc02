Partial Public Class Statements

End Class
