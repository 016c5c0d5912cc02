' Groups an alert ID with three lists of client, group and unit-account IDs. Each list getter
' creates an empty ArrayList on first read, so callers can add to it without a null check.
Imports Serilog

Public Class ARHelper
#Region "Private Variables"
  Private mAlertID As Integer = 0
  Private mClientIDs As ArrayList
  Private mGroupIDs As ArrayList
  Private mUnitAccountIDs As ArrayList
#End Region

#Region "Constructors"
  Public Sub New()
  End Sub
#End Region

#Region "Properties"
  Public Property AlertID As Integer
    Get
      Return mAlertID
    End Get
    Set(ByVal value As Integer)
      mAlertID = value
    End Set
  End Property

  Public Property ClientIDs As ArrayList
    Get
      If mClientIDs Is Nothing Then mClientIDs = New ArrayList()
      Return mClientIDs
    End Get
    Set(ByVal value As ArrayList)
      ' Assigning Nothing is accepted; the next read through the getter replaces it with a new
      ' empty list. ArrayList is untyped, so readers must cast the stored IDs.
      mClientIDs = value
    End Set
  End Property

  Public Property GroupIDs As ArrayList
    Get
      If mGroupIDs Is Nothing Then mGroupIDs = New ArrayList()
      Return mGroupIDs
    End Get
    Set(ByVal value As ArrayList)
      mGroupIDs = value
    End Set
  End Property

  Public Property UnitAccountIDs As ArrayList
    Get
      If mUnitAccountIDs Is Nothing Then mUnitAccountIDs = New ArrayList()
      Return mUnitAccountIDs
    End Get
    Set(ByVal value As ArrayList)
      mUnitAccountIDs = value
    End Set
  End Property

  Public Sub s()

  End Sub
#End Region
End Class
