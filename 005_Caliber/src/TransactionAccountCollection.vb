''' <summary>
''' The transaction accounts of one unit account, in the order they were loaded.
''' </summary>
Public Class TransactionAccountCollection
    Inherits System.Collections.ObjectModel.Collection(Of Common_Objects.TransactionAccount)
End Class
