''' <summary>
''' Carries one string value behind a plain read-write property backed by a private field; nothing
''' here assigns it, so it stays Nothing until a caller sets it.
''' </summary>
Public Class Configs
  '''**
  '''**      **Custom Identifier for XML**
  '''**
#Region "PROPERTY: customIdentifier"
  Private m_customIdentifier As String
  Public Property customIdentifier() As String
    Get
      Return m_customIdentifier
    End Get
    Set(value As String)
      m_customIdentifier = value
    End Set
  End Property
#End Region

  '''***      --Constructor--      ***
#Region "NEW"
#End Region
End Class
'''***      --End of File--      ***
