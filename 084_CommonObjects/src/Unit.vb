' Holds one unit record and moves it between database rows and the user interface. A stub load
' fills identity, address and map fields, while a full load also reads the billing, vacancy,
' parcel and rental columns and sets IsFullyLoaded. Save calls LoadFull first when that flag is
' unset, then sends every field through SaveUnit before saving or deleting child documents, notes,
' pictures and attributes. Setting PolyData parses pipe-separated point text into a new
' MappedArea, which SavePlatMap later turns back into text. All queries go through the DT data
' object, and the current unit account is fetched only when first asked for.
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam

Public Class Unit
	Inherits DataObjectBase

	Private mUnitID As Int32
	Private mClientID As Integer
	Private mGroupID As Integer
	Private mLotNumber As String = ""
	Private mUnitNumber As String = ""
	Private mAddress1 As String = ""
	Private mAddress2 As String = ""
	Private mCity As String = ""
	Private mState As String = ""
	Private mZip As String = ""
	Private mCountry As String = ""
	Private mParcelNumber As String = ""
	Private mSQFT As Integer
	Private mBillingValue As Decimal
	Private mPercentOwnership As Decimal
	Private mPercentOther As Decimal
	''' <summary>
	''' Filled with ListItem entries by LoadBillingParameters (Text = parameter name, Value =
	''' ParameterID, Tag = ParameterValue); GetPercentField searches it.
	''' </summary>
	Private mBillingParameters As New ArrayList
	Private mParkingSpaces As String
	Private mDriveOrder As Integer
	''' <summary>
	''' Raw point text; the PolyData setter stores it and rebuilds mMappedArea from it, so the two
	''' stay in step only when the property is used rather than this field.
	''' </summary>
	Private mPolyData As String = ""
	Private mPolyID As Integer
	''' <summary>
	''' Replaced by a new instance every time PolyData is set, so references held elsewhere stop
	''' tracking this unit after the next assignment.
	''' </summary>
	Private mMappedArea As MappedArea
	Private mCurrentPrimaryOwnerDisplayName As String = ""
	Private mCustomFields As New ArrayList
	Private mNotes As New ArrayList
	Private mDocuments As New ArrayList
	Private mPictures As New ArrayList
	Private mSelected As Boolean
	Private mExternalID As Integer
	Private mExternalKey As String = ""
	''' <summary>
	''' Cache for CurrentUnitAccount; stays Nothing until first read, and again after a read that
	''' found no row.
	''' </summary>
	Private mCurrentUnitAccount As UnitAccount
	Private mUnitAccounts As New ArrayList
	Private mRequiredWorkingCapital As Decimal
	Private mWorkingCapitalBalance As Decimal
	Private mBlock As String = ""
	Private mFilingNumber As String = ""
	Private mAnnexDate As Date = CDate(dNull(Nothing))
	Private mVacant As Boolean
	Private mDistrictNumber As String = ""
	Private mViolationBitmask As Integer
	Private mMaintenanceBitmask As Integer
	Private mInActive As Boolean = False
	Private mRentalUnitIdentifier As String = ""
	Private mRentalAmount As Decimal = 0
	Private mRentalMinimum As Decimal = 0
	Private mUserRefID As Integer = 0
	Private mVacancyChangeDate As Date
	Private mAttributes As New List(Of Attribute)
	Private mIsHOARental As Boolean

	Public Property ViolationBitmask() As Integer
		Get
			Return mViolationBitmask
		End Get
		Set(ByVal value As Integer)
			mViolationBitmask = value
		End Set
	End Property

	Public Property MaintenanceBitmask() As Integer
		Get
			Return mMaintenanceBitmask
		End Get
		Set(ByVal value As Integer)
			mMaintenanceBitmask = value
		End Set
	End Property

	Public Property AnnexDate() As Date
		Get
			Return mAnnexDate
		End Get
		Set(ByVal value As Date)
			mAnnexDate = value
		End Set
	End Property

	Public Property UnitAccounts() As ArrayList
		Get
			Return mUnitAccounts
		End Get
		Set(ByVal value As ArrayList)
			mUnitAccounts = value
		End Set
	End Property

	Public Property UnitID() As Int32
		Get
			Return mUnitID
		End Get
		Set(ByVal value As Int32)
			mUnitID = value
		End Set
	End Property

	Public Property ClientID() As Integer
		Get
			Return mClientID
		End Get
		Set(ByVal value As Integer)
			mClientID = value
		End Set
	End Property

	Public Property GroupID() As Integer
		Get
			Return mGroupID
		End Get
		Set(ByVal value As Integer)
			mGroupID = value
		End Set
	End Property

	Public Property LotNumber() As String
		Get
			Return mLotNumber
		End Get
		Set(ByVal value As String)
			mLotNumber = value
		End Set
	End Property

	Public Property UnitNumber() As String
		Get
			Return mUnitNumber
		End Get
		Set(ByVal value As String)
			mUnitNumber = value
		End Set
	End Property

	Public Property Address1() As String
		Get
			Return mAddress1
		End Get
		Set(ByVal value As String)
			mAddress1 = value
		End Set
	End Property

	Public Property Address2() As String
		Get
			Return mAddress2
		End Get
		Set(ByVal value As String)
			mAddress2 = value
		End Set
	End Property

	Public Property City() As String
		Get
			Return mCity
		End Get
		Set(ByVal value As String)
			mCity = value
		End Set
	End Property

	Public Property State() As String
		Get
			Return mState
		End Get
		Set(ByVal value As String)
			mState = value
		End Set
	End Property

	Public Property Zip() As String
		Get
			Return mZip
		End Get
		Set(ByVal value As String)
			mZip = value
		End Set
	End Property

	Public Property Country() As String
		Get
			Return mCountry
		End Get
		Set(ByVal value As String)
			mCountry = value
		End Set
	End Property

	Public Property ParcelNumber() As String
		Get
			Return mParcelNumber
		End Get
		Set(ByVal value As String)
			mParcelNumber = value
		End Set
	End Property

	Public Property ParkingSpaces() As String
		Get
			Return mParkingSpaces
		End Get
		Set(ByVal value As String)
			mParkingSpaces = value
		End Set
	End Property

	Public Property SQFT() As Integer
		Get
			Return mSQFT
		End Get
		Set(ByVal value As Integer)
			mSQFT = value
		End Set
	End Property

	Public Property BillingValue() As Decimal
		Get
			Return mBillingValue
		End Get
		Set(ByVal value As Decimal)
			mBillingValue = value
		End Set
	End Property

	Public Property DriveOrder() As Integer
		Get
			Return mDriveOrder
		End Get
		Set(ByVal value As Integer)
			mDriveOrder = value
		End Set
	End Property

	Public Property BillingParameters() As ArrayList
		Get
			Return mBillingParameters
		End Get
		Set(ByVal value As ArrayList)
			mBillingParameters = value
		End Set
	End Property

	''' <summary>
	''' Walks the billing parameter list only when its first entry is a ListItem, returning the
	''' Value of the first item whose Tag equals BPID. An empty list, no match, a list of another
	''' type or any exception during the scan all give Nothing.
	''' </summary>
	Public Function GetPercentField(ByVal BPID As Integer) As Object
		Try
			If mBillingParameters IsNot Nothing AndAlso mBillingParameters.Count > 0 Then
				If TypeOf (mBillingParameters(0)) Is ListItem Then
					For Each l As ListItem In mBillingParameters
						If l.Tag = BPID Then
							Return l.Value
						End If
					Next
				End If
			End If
		Catch ex As Exception

		End Try
		Return Nothing
	End Function

	Public Property PolyData() As String
		Get
			Return mPolyData
		End Get
		Set(ByVal value As String)
			' Collapses "0||" to "0|" so that text such as "0||5,5" becomes "0|5,5": shape type 0
			' followed by one point. Left alone, the empty segment would reach CInt and throw.
			If value.StartsWith("0||") Then
				value = value.Replace("0||", "0|")
			End If
			mPolyData = value
			mMappedArea = New MappedArea
			mMappedArea.MappingType = AlmeVo.Enums.MappingTypes.Unit

			' The ids are copied at this moment, so UnitID and PolyID must already hold their
			' final values before PolyData is assigned.
			mMappedArea.RefID = mUnitID
			mMappedArea.PolyID = mPolyID
			Dim s() As String
			' A pipe at index 1 marks a one-character shape-type prefix. "3|10,20|30,40" takes the
			' else branch with shape 3 and points (10,20),(30,40); "10,20|30,40" has its first
			' pipe at 5 and is read as plain points. An empty value gives -1 and lands here with
			' no points parsed.
			If value.IndexOf("|") <> 1 Then
				mMappedArea.ShapeType = ShapeStyles.Points
				If mPolyData <> "" Then
					Dim pts() As String = mPolyData.Split("|")
					mMappedArea.Poly = Nothing
					' Poly starts as a one-element array and is grown by one slot per segment, so
					' after the loop its length equals the number of segments.
					ReDim mMappedArea.Poly(0)
					For i As Integer = 0 To pts.Length - 1
						s = pts(i).Split(",")
						ReDim Preserve mMappedArea.Poly(i)
						' Each segment must be "x,y" with integer parts; a missing comma or
						' non-numeric text makes the index or CInt throw out of the setter.
						mMappedArea.Poly(i) = New Point(CInt(s(0)), CInt(s(1)))
					Next
					' Called only when at least one point was parsed, so an empty PolyData leaves
					' the region untouched.
					mMappedArea.UpdateRegion()
				End If
			Else
				If mPolyData <> "" Then
					Dim pts() As String = mPolyData.Split("|")
					mMappedArea.Poly = Nothing
					ReDim mMappedArea.Poly(0)
					For i As Integer = 0 To pts.Length - 1
						If i = 0 Then
							' The first segment is the shape type, read through iNull; each later
							' segment i goes to Poly(i - 1), so the points fill from index 0.
							mMappedArea.ShapeType = CInt(iNull(pts(i)))
						Else
							s = pts(i).Split(",")
							ReDim Preserve mMappedArea.Poly(i - 1)
							mMappedArea.Poly(i - 1) = New Point(CInt(s(0)), CInt(s(1)))
						End If
					Next
					mMappedArea.UpdateRegion()
				End If
			End If
		End Set
	End Property

	Public Property PolyID() As Integer
		Get
			Return mPolyID
		End Get
		Set(ByVal value As Integer)
			mPolyID = value
		End Set
	End Property

	Public Property MappedArea() As MappedArea
		Get
			Return mMappedArea
		End Get
		Set(ByVal value As MappedArea)
			mMappedArea = value
		End Set
	End Property

	Public Property CurrentPrimaryOwnerDisplayName() As String
		Get
			Return mCurrentPrimaryOwnerDisplayName
		End Get
		Set(ByVal value As String)
			mCurrentPrimaryOwnerDisplayName = value
		End Set
	End Property

	Public ReadOnly Property CustomFields() As System.Collections.ArrayList
		Get
			Return mCustomFields
		End Get
	End Property

	Public Property Notes() As System.Collections.ArrayList
		Get
			Return mNotes
		End Get
		Set(ByVal value As System.Collections.ArrayList)
			mNotes = value
		End Set
	End Property

	Public Property Documents() As System.Collections.ArrayList
		Get
			Return mDocuments
		End Get
		Set(ByVal value As System.Collections.ArrayList)
			mDocuments = value
		End Set
	End Property

	Public Property Pictures() As System.Collections.ArrayList
		Get
			Return mPictures
		End Get
		Set(ByVal value As System.Collections.ArrayList)
			mPictures = value
		End Set
	End Property

	Public Property Selected() As Boolean
		Get
			Return mSelected
		End Get
		Set(ByVal value As Boolean)
			mSelected = value
		End Set
	End Property

	''' <summary>
	''' Always Unit; the PolyData setter stamps the same value onto each MappedArea it builds.
	''' </summary>
	Public ReadOnly Property MappingType() As AlmeVo.Enums.MappingTypes
		Get
			Return AlmeVo.Enums.MappingTypes.Unit
		End Get
	End Property

	Public Property ExternalID() As Integer
		Get
			Return mExternalID
		End Get
		Set(ByVal value As Integer)
			mExternalID = value
		End Set
	End Property

	Public Property ExternalKey() As String
		Get
			Return mExternalKey
		End Get
		Set(ByVal value As String)
			mExternalKey = value
		End Set
	End Property

	Public Overrides Function ToString() As String
		' With UnitNumber "12", Address1 "100 Main St" and Address2 "Apt B" this gives "12 - 100
		' Main St, Apt B". The dash appears only when both of the first two parts are non-empty,
		' and the comma only before a non-empty Address2.
		Return mUnitNumber & IIf(mUnitNumber <> "" And mAddress1 <> "", " - ", "") & mAddress1 & IIf(mAddress2 <> "", ", ", "") & mAddress2
	End Function

	''' <summary>
	''' Fetches the account on first access through GetCurrentUnitAccount; when the query returns no
	''' row the cache stays Nothing, so each later read queries again.
	''' </summary>
	Public ReadOnly Property CurrentUnitAccount As UnitAccount
		Get
			If mCurrentUnitAccount Is Nothing Then
				GetCurrentUnitAccount()
			End If
			Return mCurrentUnitAccount
		End Get
	End Property

	Public Property RentalUnitIdentifier() As String
		Get
			Return mRentalUnitIdentifier
		End Get
		Set(ByVal value As String)
			mRentalUnitIdentifier = value
		End Set
	End Property

	Public Property RentalAmount() As Decimal
		Get
			Return mRentalAmount
		End Get
		Set(ByVal value As Decimal)
			mRentalAmount = value
		End Set
	End Property

	Public Property RentalMinimum() As Decimal
		Get
			Return mRentalMinimum
		End Get
		Set(ByVal value As Decimal)
			mRentalMinimum = value
		End Set
	End Property

	Public Property RequiredWorkingCapital() As Decimal
		Get
			Return mRequiredWorkingCapital
		End Get
		Set(ByVal value As Decimal)
			mRequiredWorkingCapital = value
		End Set
	End Property

	Public Property WorkingCapitalBalance() As Decimal
		Get
			Return mWorkingCapitalBalance
		End Get
		Set(ByVal value As Decimal)
			mWorkingCapitalBalance = value
		End Set
	End Property

	Public Property Block() As String
		Get
			Return mBlock
		End Get
		Set(ByVal value As String)
			mBlock = value
		End Set
	End Property

	Public Property FilingNumber() As String
		Get
			Return mFilingNumber
		End Get
		Set(ByVal value As String)
			mFilingNumber = value
		End Set
	End Property

	Public Property Vacant() As Boolean
		Get
			Return mVacant
		End Get
		Set(ByVal value As Boolean)
			mVacant = value
		End Set
	End Property

	Public Property DistrictNumber() As String
		Get
			Return mDistrictNumber
		End Get
		Set(ByVal value As String)
			mDistrictNumber = value
		End Set
	End Property

	Public Property VacancyChangeDate() As DateTime
		Get
			Return mVacancyChangeDate
		End Get
		Set(value As DateTime)
			mVacancyChangeDate = value
		End Set
	End Property

	Public ReadOnly Property AddressShort() As String
		Get
			' Puts the street first: "100 Main St", unit "12", Address2 "Apt B" give "100 Main St,
			' 12, Apt B", with each comma dropped when its part is empty.
			Return mAddress1 & IIf(mUnitNumber <> "", ", " & mUnitNumber, "") & IIf(mAddress2 <> "", ", " & mAddress2, "")
		End Get
	End Property

	Public Property Attributes() As List(Of Attribute)
		Get
			Return mAttributes
		End Get
		Set(ByVal value As List(Of Attribute))
			mAttributes = value
		End Set
	End Property
	Public Property IsHOARental() As Boolean
		Get
			Return mIsHOARental
		End Get
		Set(ByVal value As Boolean)
			mIsHOARental = value
		End Set
	End Property

	''' <summary>
	''' Builds an unsaved unit with UnitID still 0 and fills the billing parameter list from that id
	''' through the shared DT object.
	''' </summary>
	Public Sub New()
		MyBase.New(Date.Now)
		If SharedObjects.Globals.gUsr IsNot Nothing Then mUserRefID = SharedObjects.Globals.gUsr.RefID
		LoadBillingParameters()
		Return
	End Sub

	''' <summary>
	''' Loads by id through the LoadUnit procedure, using only the first returned row and only the
	''' stub columns, so IsFullyLoaded remains unset and a later Save triggers LoadFull. With no
	''' row, the fields keep their defaults.
	''' </summary>
	Public Sub New(ByVal uID As Integer)
		MyBase.New(Date.Now)
		If SharedObjects.Globals.gUsr IsNot Nothing Then mUserRefID = SharedObjects.Globals.gUsr.RefID
		Dim ds As New DataSet
		Dim eMsg As String = ""
		Dim SQL As String = ""
		SQL = "EXEC LoadUnit " & iNull(uID, 1)
		DT.SelectFill(SQL, "Unit", ds, eMsg)
		For Each dr As System.Data.DataRow In ds.Tables("Unit").Rows
			LoadUnit(dr, True)
			Exit For
		Next
	End Sub

	''' <summary>
	''' bStubOnly defaults to False, so a caller passing just a row gets a full load whenever the
	''' row carries the extra columns.
	''' </summary>
	Public Sub New(ByVal dr As System.Data.DataRow, Optional ByVal bStubOnly As Boolean = False)
		MyBase.New(Date.Now)
		If SharedObjects.Globals.gUsr IsNot Nothing Then mUserRefID = SharedObjects.Globals.gUsr.RefID
		LoadUnit(dr, bStubOnly)
	End Sub

	''' <summary>
	''' Gives this instance its own data object built from the supplied connection settings, and
	''' takes the user id from the argument instead of the global user. It always does a full load.
	''' </summary>
	Public Sub New(ByVal dr As DataRow, ByVal sconnstr As String, ByVal wsurl As String, ByVal cntyp As ConnectionTypes, ByVal UserRefID As Integer)
		MyBase.New(Date.Now)
		DT = New CaliberData.Data(sconnstr, wsurl, cntyp)
		mUserRefID = UserRefID
		LoadUnit(dr, False)
	End Sub

	''' <summary>
	''' UnitID, GroupID and ClientID are read without a column check, so a row missing any of them
	''' throws; every other column is optional and leaves the field's current value when absent.
	''' </summary>
	Private Sub LoadUnit(ByVal dr As System.Data.DataRow, ByVal bStubOnly As Boolean)
		mUnitID = iNull(dr("UnitID"))
		mGroupID = iNull(dr("GroupID"))
		mClientID = iNull(dr("ClientID"))
		If dr.Table.Columns.Contains("LotNumber") Then mLotNumber = sNull(dr("LotNumber"))
		If dr.Table.Columns.Contains("UnitNumber") Then mUnitNumber = sNull(dr("UnitNumber"))
		If dr.Table.Columns.Contains("Address1") Then mAddress1 = sNull(dr("Address1"))
		If dr.Table.Columns.Contains("Block") Then mBlock = sNull(dr("Block"))
		' PolyID is assigned before PolyData because the PolyData setter copies mPolyID into the
		' MappedArea it creates.
		If dr.Table.Columns.Contains("PolyID") Then mPolyID = iNull(dr("PolyID"))
		If dr.Table.Columns.Contains("PolyData") Then PolyData = sNull(dr("PolyData"))
		If dr.Table.Columns.Contains("CurrentPrimaryOwnerDisplayName") Then mCurrentPrimaryOwnerDisplayName = sNull(dr("CurrentPrimaryOwnerDisplayName"))
		If dr.Table.Columns.Contains("Address2") Then mAddress2 = sNull(dr("Address2"))
		If dr.Table.Columns.Contains("City") Then mCity = sNull(dr("City"))
		If dr.Table.Columns.Contains("State") Then mState = sNull(dr("State"))
		If dr.Table.Columns.Contains("ZipCode") Then mZip = sNull(dr("ZipCode"))
		If dr.Table.Columns.Contains("Country") Then mCountry = sNull(dr("Country"))
		If dr.Table.Columns.Contains("ViolationBitmask") Then mViolationBitmask = iNull(dr("ViolationBitmask"))
		If dr.Table.Columns.Contains("MaintenanceBitmask") Then mMaintenanceBitmask = iNull(dr("MaintenanceBitmask"))
		If dr.Table.Columns.Contains("Inactive") Then mInActive = bNull(dr("InActive"))
		If dr.Table.Columns.Contains("FilingNumber") Then mFilingNumber = sNull(dr("FilingNumber"))
		If dr.Table.Columns.Contains("IsHOARental") Then mIsHOARental = bNull(dr("IsHOARental"))
		' The columns below are read only on a full load; only this branch marks the object fully
		' loaded, even when none of these columns exist in the row.
		If Not bStubOnly Then
			If dr.Table.Columns.Contains("BillableSQFT") Then mSQFT = iNull(dr("BillableSQFT"))
			If dr.Table.Columns.Contains("BillingValue") Then mBillingValue = decNull(dr("BillingValue"))
			If dr.Table.Columns.Contains("Vacant") Then mVacant = bNull(dr("Vacant"))
			If dr.Table.Columns.Contains("VacancyChangeDate") Then mVacancyChangeDate = dNull(dr("VacancyChangeDate"))
			If dr.Table.Columns.Contains("DriveOrder") Then mDriveOrder = iNull(dr("DriveOrder"))
			If dr.Table.Columns.Contains("ParcelNumber") Then mParcelNumber = sNull(dr("ParcelNumber"))
			If dr.Table.Columns.Contains("Block") Then mBlock = sNull(dr("Block"))
			If dr.Table.Columns.Contains("DistrictNumber") Then mDistrictNumber = sNull(dr("DistrictNumber"))
			If dr.Table.Columns.Contains("AnnexDate") Then mAnnexDate = dNull(dr("AnnexDate"))
			If dr.Table.Columns.Contains("PercentOwnership") Then mPercentOwnership = decNull(dr("PercentOwnership"))
			If dr.Table.Columns.Contains("PercentOther") Then mPercentOther = decNull(dr("PercentOther"))
			If dr.Table.Columns.Contains("ExternalKey") Then mExternalKey = sNull(dr("ExternalKey"))
			If dr.Table.Columns.Contains("ParkingSpaces") Then mParkingSpaces = sNull(dr("ParkingSpaces"))
			If dr.Table.Columns.Contains("RequiredWorkingCapital") Then mRequiredWorkingCapital = decNull(dr("RequiredWorkingCapital"))
			If dr.Table.Columns.Contains("WorkingCapitalBalance") Then mWorkingCapitalBalance = decNull(dr("WorkingCapitalBalance"))
			If dr.Table.Columns.Contains("RentalIdentifier") Then mRentalUnitIdentifier = sNull(dr("RentalIdentifier"))
			If dr.Table.Columns.Contains("RentalAmount") Then mRentalAmount = decNull(dr("RentalAmount"))
			If dr.Table.Columns.Contains("RentalMinimum") Then mRentalMinimum = decNull(dr("RentalMinimum"))
			IsFullyLoaded = True
		End If
	End Sub

	''' <summary>
	''' Builds the SaveUnit parameter list from the fields in memory. String fields go through sNull
	''' and carry the stated VarChar sizes, and dates go through dNull.
	''' </summary>
	Private Function LoadDBParams() As OleDb.OleDbParameter()
		Dim params As New ArrayList
		params.Add(BuildParam(OleDb.OleDbType.Integer, mUnitID, "@UnitID", ParameterDirection.Input))
		params.Add(BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input))
		params.Add(BuildParam(OleDb.OleDbType.Integer, mGroupID, "@GroupID", ParameterDirection.Input))
		params.Add(BuildParam(OleDb.OleDbType.VarChar, mLotNumber, "@LotNumber", ParameterDirection.Input, 50))
		params.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mUnitNumber), "@UnitNumber", ParameterDirection.Input, 50))
		params.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mAddress1), "@Address1", ParameterDirection.Input, 200))
		params.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mAddress2), "@Address2", ParameterDirection.Input, 200))
		params.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mCity), "@City", ParameterDirection.Input, 100))
		params.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mState), "@State", ParameterDirection.Input, 100))
		params.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mZip), "@ZipCode", ParameterDirection.Input, 50))
		params.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mCountry), "@Country", ParameterDirection.Input, 100))
		params.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mParcelNumber), "@ParcelNumber", ParameterDirection.Input, 50))
		params.Add(BuildParam(OleDb.OleDbType.Integer, mSQFT, "@BillableSQFT", ParameterDirection.Input))
		params.Add(BuildParam(OleDb.OleDbType.Decimal, mBillingValue, "@BillingValue", ParameterDirection.Input))
		params.Add(BuildParam(OleDb.OleDbType.Double, mPercentOwnership, "@PercentOwnership", ParameterDirection.Input))
		params.Add(BuildParam(OleDb.OleDbType.Decimal, mPercentOther, "@PercentOther", ParameterDirection.Input))
		params.Add(BuildParam(OleDb.OleDbType.VarChar, mExternalKey, "@ExternalKey", ParameterDirection.Input, 50))
		params.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mParkingSpaces), "@ParkingSpaces", ParameterDirection.Input, 100))
		params.Add(BuildParam(OleDb.OleDbType.Currency, mRequiredWorkingCapital, "@RequiredWorkingCapital", ParameterDirection.Input, 0))
		params.Add(BuildParam(OleDb.OleDbType.Currency, mWorkingCapitalBalance, "@WorkingCapitalBalance", ParameterDirection.Input, 0))
		params.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mBlock), "@Block", ParameterDirection.Input, 50))
		params.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mFilingNumber), "@FilingNumber", ParameterDirection.Input, 100))
		params.Add(BuildParam(OleDb.OleDbType.VarChar, sNull(mDistrictNumber), "@DistrictNumber", ParameterDirection.Input, 50))
		params.Add(BuildParam(OleDb.OleDbType.Date, dNull(mAnnexDate), "@AnnexDate", ParameterDirection.Input))
		params.Add(BuildParam(OleDb.OleDbType.Boolean, bNull(mVacant), "@Vacant", ParameterDirection.Input))
		params.Add(BuildParam(OleDb.OleDbType.Date, dNull(mVacancyChangeDate), "@VacancyChangeDate", ParameterDirection.Input))
		params.Add(BuildParam(OleDb.OleDbType.Integer, mDriveOrder, "@DriveOrder", ParameterDirection.Input))
		params.Add(BuildParam(OleDb.OleDbType.Boolean, mInActive, "@InActive", ParameterDirection.Input))
		params.Add(BuildParam(OleDb.OleDbType.Boolean, mIsHOARental, "@IsHOARental", ParameterDirection.Input))
		params.Add(BuildParam(OleDb.OleDbType.Integer, mUserRefID, "@UserID", ParameterDirection.Input))

		' Must stay last: Save reads the new id from the final element of this array.
		params.Add(BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

		Return params.ToArray(GetType(OleDb.OleDbParameter))
	End Function
	Public Function Save(ByRef eMsg As String) As Boolean
		' A stub-loaded unit re-reads its full row before the parameters are built, so columns a
		' stub never loaded are not sent as default values.
		If Not IsFullyLoaded Then LoadFull()
		Dim params As OleDb.OleDbParameter() = LoadDBParams()
		Dim tmpInstID As Integer = mUnitID

		' When SaveUnit fails, an error box is shown and nothing below runs, so no child record is
		' touched.
		If Not DT.ExecuteSP("SaveUnit", params, eMsg) Then
			MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
			Return False
		Else
			' Only a unit not yet stored (id 0 or below) takes the @NewID output. This runs before
			' the child loops so attributes saved below refer to the new id.
			If mUnitID <= 0 Then mUnitID = iNull(params(params.Length - 1).Value)

			' Each child list is handled by its State: New and Modified items are saved, Deleted
			' ones deleted, any other state is skipped. Every call shares eMsg, so a later message
			' overwrites an earlier one, and child results do not change the True returned.
			For Each doc As CommonClasses.Document In mDocuments
				Select Case doc.State
					Case ObjectStates.New, ObjectStates.Modified
						' Documents get connection parameters built from this unit's data object
						' together with the global user.
						doc.Save(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), eMsg)
					Case ObjectStates.Deleted
						doc.Delete(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), eMsg)
				End Select
			Next
			For Each nt As CommonClasses.Note In mNotes
				Select Case nt.State
					Case ObjectStates.New, ObjectStates.Modified
						' Notes are saved with this unit's client id.
						nt.Save(eMsg, iNull(mClientID))
					Case ObjectStates.Deleted
						nt.Delete(eMsg)
				End Select
			Next
			For Each pic As PicRec In mPictures
				Select Case pic.State
					Case ObjectStates.New, ObjectStates.Modified
						pic.Save(eMsg)
					Case ObjectStates.Deleted
						pic.Delete(eMsg)
				End Select
			Next
			' Every attribute is written on each save, whatever it holds, as an AttributeData
			' keyed by the Unit object type and this unit's id.
			For Each a As Attribute In mAttributes
				Dim ad As AttributeData = New AttributeData With {.AttributeID = a.AttributeID, .ObjectType = ObjectTypes.Unit, .RefID = mUnitID, .AttributeData = a.AttributeData}
				ad.Save(eMsg)
			Next

			Return True
		End If

	End Function
	''' <summary>
	''' Removal goes through the generic DeleteObject procedure with the Unit object type, this
	''' unit's id and the user id; the result mirrors ExecuteSQL.
	''' </summary>
	Public Function Delete(ByRef eMsg As String) As Boolean
		Dim dSQL As String = ""
		dSQL = "EXEC DeleteObject " & iNull(ObjectTypes.Unit, 1) & ", " & iNull(mUnitID, 1) & ", " & iNull(mUserRefID, 1)
		If Not DT.ExecuteSQL(dSQL, eMsg) Then
			Return False
		Else
			Return True
		End If
	End Function

	''' <summary>
	''' mMappedArea must be set, since its type and converted point text are read unconditionally.
	''' When PolyID is still 0 it is first taken from the mapped area.
	''' </summary>
	Public Function SavePlatMap(ByRef eMsg As String) As Boolean
		If mPolyID = 0 And mMappedArea IsNot Nothing Then mPolyID = mMappedArea.PolyID
		Dim SQL As String = ""
		SQL = "EXEC SavePolyData " & iNull(mMappedArea.MappingType, 1) & ", " & iNull(mGroupID, 1) & ", " & iNull(mUnitID, 1) & ", " & iNull(mPolyID, 1) & ", " & sNull(mMappedArea.ConvertPolyToPolyData, 1) & ", " & iNull(mUserRefID, 1)
		' mPolyID is handed to SelectScalarInteger along with the query text, and the method
		' returns whether that call succeeded.
		If Not DT.SelectScalarInteger(SQL, mPolyID, eMsg) Then
			Return False
		Else
			Return True
		End If
	End Function
	Public Function DeletePlatMap(ByRef eMsg As String) As Boolean
		Dim SQL As String = ""
		' Deletes by PolyID alone; mPolyID and mMappedArea on this object are left as they were.
		SQL = "EXEC DeletePolyData " & iNull(mPolyID, 1)
		If Not DT.ExecuteSQL(SQL, eMsg) Then
			Return False
		Else
			Return True
		End If
	End Function
	''' <summary>
	''' Returns an empty string when the query fails or finds nothing; any error text is left in
	''' eMsg.
	''' </summary>
	Public Function GetClientName(ByRef eMsg As String) As String
		Dim s As String = ""
		Dim SQL As String = ""
		SQL = "EXEC GetClientNameFromUnitID " & iNull(mUnitID, 1)
		DT.SelectScalarString(SQL, s, eMsg)
		Return s
	End Function

	''' <summary>
	''' Uses only the first returned row; on a failed query or an empty result mCurrentUnitAccount
	''' is not assigned.
	''' </summary>
	Private Sub GetCurrentUnitAccount()
		Dim ds As New DataSet
		Dim eMsg As String = ""
		Dim SQL As String = ""
		SQL = "EXEC LoadCurrentUnitAccount " & iNull(mUnitID, 1)
		If DT.SelectFill(SQL, "UA", ds, eMsg) Then
			For Each dr As System.Data.DataRow In ds.Tables("UA").Rows
				mCurrentUnitAccount = New UnitAccount(dr)
				Exit For
			Next
		End If
	End Sub
	''' <summary>
	''' Rebuilds the list with one CustomFieldData per field defined on the group, in the group's
	''' order. The value comes from the column named by the field's SystemName in the first CFD row
	''' whose RefID equals this unit's id; with no such row the value keeps its default.
	''' </summary>
	Public Sub LoadCustomFields(ByVal g As Group, ByVal ds As System.Data.DataSet)
		Try
			mCustomFields = New ArrayList
			For Each cf As CustomField In g.CustomFields
				Dim cfd As New CustomFieldData
				' Run once per custom field, so the same row filter is evaluated repeatedly.
				Dim cfdRows() As DataRow = ds.Tables("CFD").Select("RefID = " & iNull(mUnitID, 1))
				For Each cfdrow As DataRow In cfdRows
					cfd.Value = sNull(cfdrow(cf.SystemName))
					Exit For
				Next
				cfd.FriendlyName = cf.DisplayName
				cfd.SystemName = cf.SystemName
				cfd.DataType = cf.DataType
				mCustomFields.Add(cfd)
			Next
		Catch ex As Exception
			' An exception is shown in a message box and leaves whatever entries were added before
			' it, so the list can be partial.
			MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
		End Try
	End Sub
	Public Sub LoadBillingParameters()
		Dim ds As New DataSet
		Dim eMsg As String = ""
		Dim SQL As String = ""
		SQL = "EXEC LoadBillingParametersFromUnitID " & iNull(mUnitID, 1)
		' The existing list is cleared only after the query succeeds; a failed query keeps the
		' previous parameters.
		If DT.SelectFill(SQL, "Params", ds, eMsg) Then
			mBillingParameters.Clear()
			For Each dr As System.Data.DataRow In ds.Tables("Params").Rows
				Dim l As New ListItem
				l.Text = sNull(dr("Parameter"))
				l.Value = iNull(dr("ParameterID"))
				l.Tag = fNull(dr("ParameterValue"))
				mBillingParameters.Add(l)
			Next
		End If
	End Sub

	''' <summary>
	''' The bitmask UpdateColorBitmask refreshes, as a caller (005 frmProblem) names it.
	''' </summary>
	Public Enum eColorBits
		Violations = 0
		Problems = 1
	End Enum

	''' <summary>
	''' Mode 0 writes the result to ViolationBitmask and any other mode to MaintenanceBitmask.
	''' ColorBitmask starts at 0, so a query that returns nothing resets the chosen mask to 0.
	''' </summary>
	Public Sub UpdateColorBitmask(mode As Integer)
		Dim eMsg As String = ""
		Dim ColorBitmask As Integer = 0

		Dim SQL As String = ""
		SQL = "SELECT dbo.GetColorBitmask(3, " & iNull(mUnitID, 1) & ", " & iNull(mode, 1) & ")"
		DT.SelectScalarInteger(SQL, ColorBitmask, eMsg)
		If mode = 0 Then
			mViolationBitmask = ColorBitmask
		Else
			mMaintenanceBitmask = ColorBitmask
		End If
	End Sub

	''' <summary>
	''' Maps the base class's creation date onto ObjectCreationDate, which the constructors seed
	''' with Date.Now through MyBase.New.
	''' </summary>
	Public Overrides Property CreationDate() As Object
		Get
			Return ObjectCreationDate
		End Get
		Set(ByVal value As Object)
			ObjectCreationDate = value
		End Set
	End Property
	Public Property Inactive() As Boolean
		Get
			Return mInActive
		End Get
		Set(ByVal value As Boolean)
			mInActive = value
		End Set
	End Property

	''' <summary>
	''' Backed by the base class's FullyLoaded flag; LoadUnit on a full load, LoadFullUnit and Save
	''' all rely on it.
	''' </summary>
	Public Overrides Property IsFullyLoaded() As Boolean
		Get
			Return FullyLoaded
		End Get
		Set(ByVal value As Boolean)
			FullyLoaded = value
		End Set
	End Property
	''' <summary>
	''' Returns False when the LoadFull_Unit query fails or returns no rows; otherwise the first row
	''' goes to LoadFullUnit, whose result is returned.
	''' </summary>
	Public Overrides Function LoadFull(Optional ByRef erMsg As String = "") As Boolean
		Dim ds As New DataSet
		Dim SQL As String = ""
		SQL = "EXEC LoadFull_Unit " & iNull(mUnitID, 1)
		If DT.SelectFill(SQL, "Unit", ds, erMsg) Then
			If ds.Tables("Unit").Rows.Count > 0 Then
				Return LoadFullUnit(ds.Tables("Unit").Rows(0), erMsg)
			Else
				Return False
			End If
		Else
			Return False
		End If
	End Function

	''' <summary>
	''' Reads every column LoadUnit knows except ViolationBitmask, MaintenanceBitmask and Inactive,
	''' which keep their values. Any exception is caught, its message put in erMsg, and False
	''' returned; IsFullyLoaded is set only after all columns are read.
	''' </summary>
	Public Overloads Function LoadFullUnit(ByVal dr As System.Data.DataRow, ByRef erMsg As String)
		Try
			mUnitID = iNull(dr("UnitID"))
			mGroupID = iNull(dr("GroupID"))
			mClientID = iNull(dr("ClientID"))
			If dr.Table.Columns.Contains("LotNumber") Then mLotNumber = sNull(dr("LotNumber"))
			If dr.Table.Columns.Contains("UnitNumber") Then mUnitNumber = sNull(dr("UnitNumber"))
			If dr.Table.Columns.Contains("Address1") Then mAddress1 = sNull(dr("Address1"))
			' Here PolyData is set before PolyID, so the rebuilt MappedArea takes whatever mPolyID
			' held before this row was read.
			If dr.Table.Columns.Contains("PolyData") Then PolyData = sNull(dr("PolyData"))
			If dr.Table.Columns.Contains("PolyID") Then mPolyID = iNull(dr("PolyID"))
			If dr.Table.Columns.Contains("CurrentPrimaryOwnerDisplayName") Then mCurrentPrimaryOwnerDisplayName = sNull(dr("CurrentPrimaryOwnerDisplayName"))
			If dr.Table.Columns.Contains("Address2") Then mAddress2 = sNull(dr("Address2"))
			If dr.Table.Columns.Contains("City") Then mCity = sNull(dr("City"))
			If dr.Table.Columns.Contains("State") Then mState = sNull(dr("State"))
			If dr.Table.Columns.Contains("ZipCode") Then mZip = sNull(dr("ZipCode"))
			If dr.Table.Columns.Contains("Country") Then mCountry = sNull(dr("Country"))
			If dr.Table.Columns.Contains("IsHOARental") Then mIsHOARental = bNull(dr("IsHOARental"))
			If dr.Table.Columns.Contains("Vacant") Then mVacant = bNull(dr("Vacant"))
			If dr.Table.Columns.Contains("VacancyChangeDate") Then mVacancyChangeDate = dNull(dr("VacancyChangeDate"))
			If dr.Table.Columns.Contains("DriveOrder") Then mDriveOrder = iNull(dr("DriveOrder"))
			If dr.Table.Columns.Contains("ParcelNumber") Then mParcelNumber = sNull(dr("ParcelNumber"))
			If dr.Table.Columns.Contains("Block") Then mBlock = sNull(dr("Block"))
			If dr.Table.Columns.Contains("FilingNumber") Then mFilingNumber = sNull(dr("FilingNumber"))
			If dr.Table.Columns.Contains("DistrictNumber") Then mDistrictNumber = sNull(dr("DistrictNumber"))
			If dr.Table.Columns.Contains("AnnexDate") Then mAnnexDate = dNull(dr("AnnexDate"))
			If dr.Table.Columns.Contains("BillableSQFT") Then mSQFT = iNull(dr("BillableSQFT"))
			If dr.Table.Columns.Contains("BillingValue") Then mBillingValue = decNull(dr("BillingValue"))
			If dr.Table.Columns.Contains("PercentOwnership") Then mPercentOwnership = decNull(dr("PercentOwnership"))
			If dr.Table.Columns.Contains("PercentOther") Then mPercentOther = decNull(dr("PercentOther"))
			If dr.Table.Columns.Contains("ExternalKey") Then mExternalKey = sNull(dr("ExternalKey"))
			If dr.Table.Columns.Contains("ParkingSpaces") Then mParkingSpaces = sNull(dr("ParkingSpaces"))
			If dr.Table.Columns.Contains("RequiredWorkingCapital") Then mRequiredWorkingCapital = decNull(dr("RequiredWorkingCapital"))
			If dr.Table.Columns.Contains("WorkingCapitalBalance") Then mWorkingCapitalBalance = decNull(dr("WorkingCapitalBalance"))
			If dr.Table.Columns.Contains("RentalIdentifier") Then mRentalUnitIdentifier = sNull(dr("RentalIdentifier"))
			If dr.Table.Columns.Contains("RentalAmount") Then mRentalAmount = decNull(dr("RentalAmount"))
			If dr.Table.Columns.Contains("RentalMinimum") Then mRentalMinimum = decNull(dr("RentalMinimum"))
			IsFullyLoaded = True
		Catch ex As Exception
			erMsg = ex.Message
			Return False
		End Try
		Return True
	End Function

	''' <summary>
	''' Initializer order matters: UnitID and PolyID are set first, then the PolyData setter
	''' replaces the MappedArea just passed in with a newly parsed one carrying those ids. GroupID
	''' is set last.
	''' </summary>
	Public Function PlatMapperCopy() As Unit
		Return New Unit With {.UnitID = mUnitID, .MappedArea = mMappedArea, .PolyID = mPolyID, .PolyData = mPolyData, .GroupID = mGroupID}
	End Function

End Class
