' Associates an Alert with a name string. The parameterless constructor leaves Alert as Nothing
' and Name empty; the two-argument constructor and the properties set them without validation.
Imports Serilog

Public Class AlertTaxi
#Region "Private Variables"
  Private mAlert As Alert = Nothing
  Private mName As String = ""
#End Region

#Region "Constructors"
  Public Sub New()

  End Sub

  Public Sub New(ByVal oAlert As Alert, ByVal sName As String)
    mAlert = oAlert
    mName = sName
  End Sub

#End Region

#Region "Properties"
  Public Property Alert As Alert
    Get
      Return mAlert
    End Get
    Set(ByVal value As Alert)
      mAlert = value
    End Set
  End Property

  Public Property Name As String
    Get
      Return mName
    End Get
    Set(ByVal value As String)
      mName = value
    End Set
  End Property
#End Region

End Class
