' Builds a client record from a data row, then loads the client's lockbox codes with a stored
' procedure call keyed by the client ID. The DataRow constructor fills the scalar fields first and
' calls GetLockboxCodes last, because the query reads mClientID. The parameterless constructor
' leaves every field at its default and loads no codes. All values are exposed through plain
' read/write properties with no validation.
Imports AlmeVo.xNullFunctions

Public Class CPGClient
	Private mClientID As Integer
	Private mName As String
	Private mStreetAddress As String
	Private mCity As String
	Private mState As String
	Private mPostalCode As String
	Private mPhone As String
	Private mFax As String
	Private mEmail As String
	Private mUnitCount As Integer
	''' <summary>
	''' Stays Nothing when the query fails or returns no usable rows, so readers of LockboxCodes
	''' must check for Nothing rather than expect an empty array.
	''' </summary>
	Private mLockboxCodes() As String


	Public Sub New()


	End Sub
	''' <summary>
	''' Reads columns by name, so a row that lacks any of the listed columns makes the DataRow
	''' indexer throw ArgumentException.
	''' </summary>
	Public Sub New(ByVal dr As DataRow)
		mClientID = iNull(dr("ClientID"))
		mName = sNull(dr("Name"))
		mStreetAddress = sNull(dr("StreetAddress"))
		mCity = sNull(dr("City"))
		mState = sNull(dr("State"))
		mPostalCode = sNull(dr("PostalCode"))
		mPhone = sNull(dr("Phone"))
		mFax = sNull(dr("Fax"))
		mEmail = sNull(dr("Email"))

		mUnitCount = iNull(dr("UnitCount"))
		' Must run after mClientID is assigned above; called earlier, the query would use the
		' default ID of 0.
		GetLockboxCodes()
	End Sub
	Private Sub GetLockboxCodes()
		Dim ds As New DataSet
		Dim errString As String = ""
		' Reset first so that a failed or empty query leaves Nothing instead of codes from an
		' earlier call.
		mLockboxCodes = Nothing

		Dim SQLString As String = ""
		SQLString = "EXEC CPG_GetLockboxCodesForClientID " & iNull(mClientID)

		' Rows are read only when SelectFill returns True; otherwise errString is filled but not
		' inspected here.
		If DT.SelectFill(SQLString, "LC", ds, errString) Then

			For Each dr As DataRow In ds.Tables("LC").Rows
				' Rows whose sNull result is Nothing are skipped and get no slot.
				If sNull(dr("LockboxCode")) IsNot Nothing Then
					' The array grows by one slot per accepted row: the first row creates one
					' slot, and ReDim Preserve to the current Length adds one more. With three
					' rows the sizes go 1, 2, 3, and each code lands in the last slot.
					If mLockboxCodes Is Nothing Then
						ReDim mLockboxCodes(0)
					Else
						ReDim Preserve mLockboxCodes(mLockboxCodes.Length)
					End If

					mLockboxCodes(mLockboxCodes.Length - 1) = sNull(dr("LockboxCode"))

				End If
			Next
		End If
	End Sub

	Public Property ClientID() As Integer
		Get
			Return mClientID
		End Get
		Set(ByVal Value As Integer)
			mClientID = Value
		End Set
	End Property

	Public Property Name() As String
		Get
			Return mName
		End Get
		Set(ByVal Value As String)
			mName = Value
		End Set
	End Property

	Public Property StreetAddress() As String
		Get
			Return mStreetAddress
		End Get
		Set(ByVal Value As String)
			mStreetAddress = Value
		End Set
	End Property

	Public Property City() As String
		Get
			Return mCity
		End Get
		Set(ByVal Value As String)
			mCity = Value
		End Set
	End Property

	Public Property State() As String
		Get
			Return mState
		End Get
		Set(ByVal Value As String)
			mState = Value
		End Set
	End Property

	Public Property PostalCode() As String
		Get
			Return mPostalCode
		End Get
		Set(ByVal Value As String)
			mPostalCode = Value
		End Set
	End Property

	Public Property Phone() As String
		Get
			Return mPhone
		End Get
		Set(ByVal Value As String)
			mPhone = Value
		End Set
	End Property

	Public Property Fax() As String
		Get
			Return mFax
		End Get
		Set(ByVal Value As String)
			mFax = Value
		End Set
	End Property

	Public Property Email() As String
		Get
			Return mEmail
		End Get
		Set(ByVal Value As String)
			mEmail = Value
		End Set
	End Property

	Public Property UnitCount() As Integer
		Get
			Return mUnitCount
		End Get
		Set(ByVal Value As Integer)
			mUnitCount = Value
		End Set
	End Property


	Public Property LockboxCodes() As String()
		Get
			Return mLockboxCodes
		End Get
		Set(ByVal Value() As String)
			mLockboxCodes = Value
		End Set
	End Property


End Class
