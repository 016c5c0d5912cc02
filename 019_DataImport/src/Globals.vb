' Holds program-wide state and helpers: a shared data object, a rotating fill palette,
' phone-number parsing, a phone-type lookup and the enums for data, import and transform kinds.
' The DT property creates the data object on first read. KillDT disposes it, so the next read
' builds a fresh one. GetNextColor fills the palette once, then hands out its colors in turn and
' starts over after the last. GetPhoneTypeID runs its query through DT.
Imports System.Data.SqlClient
Imports DataCore
Imports AlmeVo

Public Module Globals
	Private mDT As CaliberData.Data
	Public gCore As Core
	''' <summary>The brand name the forms' message boxes show (held in AlmeVo.Globals).</summary>
	Public ReadOnly Property gBrandName As String
		Get
			Return AlmeVo.Globals.gBrandName
		End Get
	End Property
	''' <summary>
	''' Keeps LoadColors to the first GetNextColor call.
	''' </summary>
	Private bLoadedCols As Boolean = False
	Private marFills As ArrayList
	''' <summary>
	''' Points at the next fill to hand out.
	''' </summary>
	Private mColIndex As Integer = 0

	Public Property DT As CaliberData.Data
		Get
			If mDT Is Nothing Then
				mDT = New CaliberData.Data()
			End If
			Return mDT
		End Get
		Set(value As CaliberData.Data)
			mDT = value
		End Set
	End Property

	Public Sub KillDT()
		If Not mDT Is Nothing Then
			mDT.Dispose()
			mDT = Nothing
		End If
	End Sub

	Public Sub GetNextColor(ByRef pPen As Pen, ByRef bBrush As Brush)
		If Not bLoadedCols Then LoadColors()
		' Wraps before use, so with 17 colors the index runs 0 to 16, then back to 0.
		If mColIndex > marFills.Count - 1 Then mColIndex = 0

		bBrush = New SolidBrush(CType(marFills(mColIndex), Color))
		' Both objects are IDisposable and are created anew on each call; the pen is always black,
		' width 2.
		pPen = New Pen(Color.Black, 2)
		mColIndex += 1
	End Sub

	Private Function LoadColors() As Object
		marFills = New ArrayList()
		marFills.Add(Color.Maroon)
		marFills.Add(Color.Red)
		marFills.Add(Color.Orange)
		marFills.Add(Color.Gold)
		marFills.Add(Color.LawnGreen)
		marFills.Add(Color.DarkSeaGreen)
		marFills.Add(Color.ForestGreen)
		marFills.Add(Color.DarkOliveGreen)
		marFills.Add(Color.LightSeaGreen)
		marFills.Add(Color.Cyan)
		marFills.Add(Color.PowderBlue)
		marFills.Add(Color.DeepSkyBlue)
		marFills.Add(Color.LightSteelBlue)
		marFills.Add(Color.RoyalBlue)
		marFills.Add(Color.Navy)
		marFills.Add(Color.Indigo)
		marFills.Add(Color.Crimson)

		bLoadedCols = True
		Return True
	End Function

	Public Function GetPhoneNumberFromTypeXXX(ByVal cnt As Object, ByVal typ As String) As String
		Return ""
	End Function

	Public Function ParsePhoneNumber(ByVal pn As String, ByRef AreaCode As String, ByRef Number As String, ByRef Extension As String) As Boolean
		Dim numberstring As String = ""
		Dim legalchars As String() = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", ","}

		AreaCode = ""
		Number = ""
		Extension = ""

		'strip out illegal characters
		For i As Integer = 0 To pn.Length - 1
			If legalchars.Contains(pn.Substring(i, 1)) Then
				numberstring &= pn.Substring(i, 1)
			End If
		Next

		' Everything after the first comma becomes the extension: "(555) 123-4567,89" filters to
		' "5551234567,89", giving extension "89" and digits "5551234567".
		If numberstring.Contains(",") Then
			Extension = numberstring.Substring(numberstring.IndexOf(",") + 1)
			numberstring = numberstring.Substring(0, numberstring.IndexOf(","))
		End If
		' With "5551234567" (10 digits), AreaCode is "555" and Number is "123-4567"; 11 digits
		' take four for the area code. Any other length puts the unfiltered input, comma and
		' extension included, in Number.
		Select Case numberstring.Length
			Case 7
				Number = numberstring.Substring(0, 3) & "-" & numberstring.Substring(3)
			Case 10
				AreaCode = numberstring.Substring(0, 3)
				Number = numberstring.Substring(3, 3) & "-" & numberstring.Substring(6)
			Case 11
				AreaCode = numberstring.Substring(0, 4)
				Number = numberstring.Substring(4, 3) & "-" & numberstring.Substring(7)
			Case Else
				Number = pn
		End Select
		' Returns True for every length, matched or not.
		Return True
	End Function
	Public Function GetPhoneTypeID(ByVal typ As String, ByRef PhoneTypeID As Integer, ByRef PhoneTypeName As String) As Boolean
		Dim sSql As String = ""
		PhoneTypeName = typ
		Dim sMsg As String = ""
		sSql = "SELECT PhoneTypeID FROM PhoneTypes WHERE PhoneType = " & xNullFunctions.sNull(typ, 1, True)
		' PhoneTypeName echoes typ whether or not the lookup finds a row; the result and
		' PhoneTypeID come from SelectScalarInteger.
		Return DT.SelectScalarInteger(sSql, PhoneTypeID, sMsg)
	End Function

	Public Enum DataTypes
		dtString = 0
		dtInt = 1
		dtDate = 2
		dtDecimal = 3
		dtBool = 4
	End Enum

	Public Enum ImportTypes
		StandardData
		Lockbox
		ChartOfAccounts
		BillingRecords
		UnitsAndOwners
		Clients
		Vendors
		UnitsAndOwnersFromTops
		ACH
		Budget
		AutoReconciliation
		PostingCodes
		MCBBillingRecords
		' Names the 005 (Caliber) files use.
		BillingRecord = BillingRecords
		' The ACH definitions import the main window (005 frmMain) opens.
		ACHDefinitions = ACH
	    ' Names the program (005) uses: the same as a member above, or one no member above stands for.
	    PostingCodeMaster = PostingCodes
	    ''' <summary>
	    ''' The aliases share values with earlier members, so OwnerLot equals UnitsAndOwners and
	    ''' code branching on the value cannot tell them apart.
	    ''' </summary>
	    OwnerLot = UnitsAndOwners
		' Names the program (005) uses.
		Associations = Clients
	End Enum

	Public Enum TransformTypes
		NoTransform
		SplitByDelimiter
		SplitByPosition
		Regex
		SplitAsDate
	End Enum

End Module
