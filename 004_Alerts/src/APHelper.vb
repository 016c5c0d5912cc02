' Holds an alert ID paired with a decimal amount; the constructor sets both and the properties
' read or replace them without any checks, so zero or negative amounts are stored as given.
Imports Serilog

Public Class APHelper
#Region "Private Variables"
  Private mAlertID As Integer = 0
  Private mAmount As Decimal = 0
#End Region

#Region "Constructors"
  Public Sub New(ByVal iAlertID As Integer, ByVal dAmount As Decimal)
    mAlertID = iAlertID
    mAmount = dAmount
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

  Public Property Amount As Decimal
    Get
      Return mAmount
    End Get
    Set(ByVal value As Decimal)
      mAmount = value
    End Set
  End Property
#End Region
End Class
