' Wraps an Alert together with a flag for whether messages are sent when it is processed. The
' parameterless constructor leaves Alert as Nothing and SendMessages False until the properties
' are assigned.
Imports Serilog

Public Class AlertProcess
#Region "Private Variables"
  Private mAlert As Alert = Nothing
  Private mSendMessages As Boolean = False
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

  Public Property SendMessages As Boolean
    Get
      Return mSendMessages
    End Get
    Set(ByVal value As Boolean)
      mSendMessages = value
    End Set
  End Property
#End Region

#Region "Constructors"
  Public Sub New()
  End Sub

  Public Sub New(ByVal oAlert As Alert, ByVal bSendMessages As Boolean)
    mAlert = oAlert
    mSendMessages = bSendMessages
  End Sub
#End Region

End Class
