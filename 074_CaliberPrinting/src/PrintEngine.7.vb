' Exposes the engine's print-document list as a read/write property over the mDocuments field.
Imports CommonObjects
Imports SharedObjects
Imports System.Data.SqlClient

Partial Public Class PrintEngine

#Region "Contacts Print"

  Public Property Documents() As List(Of PrintDocument)
    Get
      Return mDocuments
    End Get
    Set(ByVal value As List(Of PrintDocument))
      ' Stores the caller's list reference, not a copy; Nothing is accepted unchecked.
      mDocuments = value
    End Set
  End Property
#End Region

End Class
