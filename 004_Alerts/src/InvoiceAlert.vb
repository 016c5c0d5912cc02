''' <summary>
''' Declares a class with no properties, constructors, fields or methods.
''' </summary>
Public Class InvoiceAlert

#Region "Properties"


#End Region

#Region "Constructors"


#End Region

#Region "Locals"


#End Region

#Region "Public Methods"


#End Region

End Class
