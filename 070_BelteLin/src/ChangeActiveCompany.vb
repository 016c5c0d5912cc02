''' <summary>
''' Holds one integer company id behind a read-write property over a private field; the constructor
''' sets it to zero, so a new instance reports 0 until assigned.
''' </summary>
Public Class ChangeActiveCompany
  '''**    
  '''**      --Vars--
  '''**    
  Private _companyId As Integer
  '''**    

  '''**      --Properties--
  '''**
  Public Property companyId() As Integer
    Get
      Return _companyId
    End Get
    Set(ByVal Value As Integer)
      _companyId = Value
    End Set
  End Property
  '''**

  '''**      --Constructors--
  '''**
  Public Sub New()
    companyId = 0
  End Sub
End Class
'''**End Of File**
