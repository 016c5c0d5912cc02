''' <summary>
''' Pairs a client id with its accounting basis, both fixed by the constructor and exposed
''' read-only. The Cash default on the basis field is always overwritten by the constructor
''' argument.
''' </summary>
Public Class ClientAB

#Region "Member Vars"

	Private mClientID As Integer = 0
	Private mBasis As AlmeVo.Enums.AccountingBasis = AlmeVo.Enums.AccountingBasis.Cash

#End Region

#Region "C'tors"

	Public Sub New(ByVal iClientID As Integer, ByVal abBasis As AlmeVo.Enums.AccountingBasis)
		mClientID = iClientID
		mBasis = abBasis
	End Sub

#End Region

#Region "Public Properties"

	Public ReadOnly Property ClientID() As Integer
		Get
			Return mClientID
		End Get
	End Property

	Public ReadOnly Property Basis() As AlmeVo.Enums.AccountingBasis
		Get
			Return mBasis
		End Get
	End Property

#End Region

End Class
