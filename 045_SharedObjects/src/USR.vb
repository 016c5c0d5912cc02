' Holds a signed-in user's identity, password, role properties, divisions and cost centers, and
' turns that data into binary or JSON form. Usr implements ISerializable with named keys: the
' deserialization constructor must read the keys that GetObjectData writes, and it probes optional
' keys with HasField so streams without them still load. WSUsrBin passes the instance to
' USRSerialization, which runs BinaryFormatter. DeSerialize reverses this through a binder that
' admits only a short list of type names. The role checks read the shared gUsr object, not the
' instance they are called on.
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports AlmeVo

<Serializable()> Public Class Usr
	Implements ISerializable

	Private mUserType As Enums.UserTypes
	Private mRefID As Integer
	Private mUsername As String
	Private mPassword As String
	Private mFirstName As String
	Private mLastName As String
	Private mDivisionID As Integer
	Private mDivisionIDs As ArrayList
	''' <summary>
	''' Created up front so AddProp and the role checks work on a new instance; the deserialization
	''' constructor replaces it with the stored list, which may be Nothing.
	''' </summary>
	Private mAllowedRoleProperties As New ArrayList
	Private mRoleID As Integer
  Private mAssignedCostCenters As New List(Of Integer)
  ''' <summary>
  ''' Stays True, with an empty AssignedCostCenters list, when an instance is loaded from a stream
  ''' that has no AllCostCenters entry.
  ''' </summary>
  Private mAllCostCenters As Boolean = True
	Private mEncryptedPassword As String
  Private mBinaryToken As String = String.Empty

	Public Property AllCostCenters As Boolean
		Get
			Return mAllCostCenters
		End Get
		Set(value As Boolean)
			mAllCostCenters = value
		End Set
	End Property
	Public Property AssignedCostCenters As List(Of Integer)
		Get
			Return mAssignedCostCenters
		End Get
		Set(value As List(Of Integer))
			mAssignedCostCenters = value
		End Set
	End Property
	Public Property UserType() As Enums.UserTypes
		Get
			Return mUserType
		End Get
		Set(ByVal Value As Enums.UserTypes)
			mUserType = Value
		End Set
	End Property
	Public Property RefID() As Integer
		Get
			Return mRefID
		End Get
		Set(ByVal Value As Integer)
			mRefID = Value
		End Set
	End Property

	Public Property RoleID() As Integer
		Get
			Return mRoleID
		End Get
		Set(ByVal Value As Integer)
			mRoleID = Value
		End Set
	End Property

	Public Property Username() As String
		Get
			Return mUsername
		End Get
		Set(ByVal Value As String)
			mUsername = Value
		End Set
	End Property
	Public Property Password() As String
		Get
			Return mPassword
		End Get
		Set(ByVal Value As String)
			mPassword = Value
			' Setting Password also recomputes EncryptedPassword, so the two stay in step; setting
			' EncryptedPassword directly leaves Password unchanged.
			mEncryptedPassword = ENCRYPT64(Value)
		End Set
	End Property
	Public Property EncryptedPassword() As String
		Get
			Return mEncryptedPassword
		End Get
		Set(ByVal Value As String)
			mEncryptedPassword = Value
		End Set
	End Property

	Public Property FirstName() As String
		Get
			Return mFirstName
		End Get
		Set(ByVal Value As String)
			mFirstName = Value
		End Set
	End Property

	Public Property LastName() As String
		Get
			Return mLastName
		End Get
		Set(ByVal Value As String)
			mLastName = Value
		End Set
	End Property
	Public Property DivisionID() As Integer
		Get
			Return mDivisionID
		End Get
		Set(ByVal Value As Integer)
			mDivisionID = Value
		End Set
	End Property

	''' <summary>
	''' Rebuilds DivisionIDs from scratch with one entry per row of the Divs table, passing each
	''' DivisionID to xNullFunctions.iNull with 0 as the fallback; without a Divs table, ds.Tables
	''' returns Nothing and the loop throws.
	''' </summary>
	Sub LoadDivisionAssignments(ByVal ds As DataSet)
		mDivisionIDs = New ArrayList
		For Each dr As DataRow In ds.Tables("Divs").Rows
			mDivisionIDs.Add(xNullFunctions.iNull(dr("DivisionID"), 0, True))
		Next
	End Sub
	Public Property DivisionIDs() As ArrayList
		Get
			Return mDivisionIDs
		End Get
		Set(ByVal Value As ArrayList)
			mDivisionIDs = Value
		End Set
	End Property
	Public Property AllowedRoleProperties() As ArrayList
		Get
			Return mAllowedRoleProperties
		End Get
		Set(ByVal Value As ArrayList)
			mAllowedRoleProperties = Value
		End Set
	End Property
  Public Property BinaryToken() As String
    Get
      Return mBinaryToken
    End Get
    Set(ByVal Value As String)
      mBinaryToken = Value
    End Set
  End Property
	''' <summary>
	''' Empties the list in place rather than replacing it, so a reference already taken through
	''' GetRoleProps sees the change.
	''' </summary>
	Sub ClearProperties()
		If mAllowedRoleProperties IsNot Nothing Then mAllowedRoleProperties.Clear()
	End Sub
	Sub AddProp(ByVal str As String)
		mAllowedRoleProperties.Add(str)
	End Sub
	Public Function GetRoleProps() As ArrayList
		Return mAllowedRoleProperties
	End Function
  ''' <summary>
  ''' Grants access for Administrator or Division Administrator, or for the property with a Manage
  ''' or View prefix or on its own: RoleProperty Invoices passes with Manage Invoices, View Invoices
  ''' or Invoices, and fails with none of them.
  ''' </summary>
  Function CheckRoleProperty(ByVal RoleProperty As String) As Boolean
    If gUsr.AllowedRoleProperties.Contains("Administrator") Then Return True
    If gUsr.AllowedRoleProperties.Contains("Division Administrator") Then Return True
    If Not gUsr.AllowedRoleProperties.Contains("Manage " + RoleProperty) And Not gUsr.AllowedRoleProperties.Contains("View " + RoleProperty) And Not gUsr.AllowedRoleProperties.Contains(RoleProperty) Then Return False
    Return True
  End Function
	''' <summary>
	''' Returns True only for Division Administrator; otherwise the function ends without a Return
	''' and yields False, the default Boolean.
	''' </summary>
	Function CheckIsDivisionAdminProperty() As Boolean
		If gUsr.AllowedRoleProperties.Contains("Division Administrator") Then Return True
	End Function
	''' <summary>
	''' Also accepts Manage X (limited), and accepts Accounting Administrator only when
	''' AccountingFeature is True; with False, that role alone grants nothing.
	''' </summary>
	Function CheckRoleProperty(ByVal RoleProperty As String, AccountingFeature As Boolean) As Boolean
		If gUsr.AllowedRoleProperties.Contains("Administrator") Then Return True
		If gUsr.AllowedRoleProperties.Contains("Division Administrator") Then Return True
		If AccountingFeature = True And gUsr.AllowedRoleProperties.Contains("Accounting Administrator") Then Return True
		If Not gUsr.AllowedRoleProperties.Contains("Manage " + RoleProperty) And Not gUsr.AllowedRoleProperties.Contains("Manage " + RoleProperty + " (limited)") And Not gUsr.AllowedRoleProperties.Contains("View " + RoleProperty) And Not gUsr.AllowedRoleProperties.Contains(RoleProperty) Then Return False
		Return True
	End Function
	''' <summary>
	''' Trim drops the joining space when a name is missing: Ann with an empty last name gives Ann,
	''' and two empty names give an empty string.
	''' </summary>
	Public ReadOnly Property DisplayFL() As Object
		Get
			Return (mFirstName + " " + mLastName).Trim
		End Get
	End Property
	''' <summary>
	''' The comma appears only when both names are non-empty: Smith and Ann give Smith, Ann, while
	''' Smith alone gives Smith.
	''' </summary>
	Public ReadOnly Property DisplayLF() As Object
		Get
			Return (mLastName & IIf((mLastName <> "" And mFirstName <> ""), ", ", "") & mFirstName).ToString.Trim
		End Get
	End Property
	Public Overrides Function ToString() As String
		Return DisplayFL
	End Function

	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(ByVal rID As Integer, ByVal uType As Enums.UserTypes, ByVal usrname As String, ByVal pwd As String)
		mUsername = usrname   ' Set initial valus to what is passed.
		mPassword = pwd         ' This will be changed by changeusr() or set after login
    mEncryptedPassword = ENCRYPT64(pwd)
		mRefID = rID
		mUserType = uType
	End Sub
	''' <summary>A user known by id and type only (no sign-in details), as the desktop Notes control (054) makes one.</summary>
	Public Sub New(ByVal rID As Integer, ByVal uType As Enums.UserTypes)
		mRefID = rID
		mUserType = uType
	End Sub

	' Deserialization constructor.
	Public Sub New(ByVal info As SerializationInfo, ByVal ctxt As StreamingContext)
		' The keys must match those written by GetObjectData; a required key missing from the
		' stream makes GetValue throw, and the whole load fails.
		mUserType = CType(info.GetValue("UserType", GetType(Integer)), Enums.UserTypes)
		mRefID = CType(info.GetValue("RefID", GetType(Integer)), Integer)
		mUsername = CType(info.GetValue("UserName", GetType(String)), String)
		mPassword = CType(info.GetValue("Password", GetType(String)), String)
		' Optional keys are checked first so a stream lacking them still loads, with an empty
		' string as the fallback.
		If HasField(info, "EncryptedPassword") = True Then
			mEncryptedPassword = CType(info.GetValue("EncryptedPassword", GetType(String)), String)
		Else
			mEncryptedPassword = String.Empty
		End If
		mFirstName = CStr(info.GetValue("FirstName", GetType(String)))
		mLastName = CStr(info.GetValue("LastName", GetType(String)))
		mDivisionID = CInt(info.GetValue("DivisionID", GetType(Integer)))
		mAllowedRoleProperties = CType(info.GetValue("RoleProperties", GetType(System.Collections.ArrayList)), Collections.ArrayList)
		mRoleID = CInt(info.GetValue("RoleID", GetType(Integer)))

		If HasField(info, "BinaryToken") = True Then
			mBinaryToken = CType(info.GetValue("BinaryToken", GetType(String)), String)
		Else
			mBinaryToken = String.Empty
		End If
		' AssignedCostCenters is read only when AllCostCenters is present; it is stored as an
		' ArrayList and copied element by element into a new List(Of Integer) through CInt.
		If HasField(info, "AllCostCenters") = True Then
			mAllCostCenters = info.GetBoolean("AllCostCenters")
			Dim ccs As ArrayList = CType(info.GetValue("AssignedCostCenters", GetType(System.Collections.ArrayList)), Collections.ArrayList)
			mAssignedCostCenters = New List(Of Integer)
			If ccs IsNot Nothing Then
				For Each cc As Object In ccs
					mAssignedCostCenters.Add(CInt(cc))
				Next
			End If
		End If
	End Sub
	''' <summary>
	''' Scans the entries in order until a name equals fieldName and returns False after the last
	''' one, so each check is a linear walk.
	''' </summary>
	Public Function HasField(ByVal info As SerializationInfo, ByVal fieldName As String) As Boolean
		Dim enumerator As SerializationInfoEnumerator = info.GetEnumerator
		Do While enumerator.MoveNext
			If (enumerator.Current.Name = fieldName) Then
				Return True
			End If
		Loop
		Return False
	End Function
	' ---------------------------- encrypt functions --------------------------------
	Function DECRYPT64(ByVal str As String) As String
		Dim byteEncrypted() As Byte
		Dim sym As Encryption.Symmetric
		Dim keytext As Encryption.Data
		Dim key As Encryption.Data

		byteEncrypted = Nothing

		Try
			byteEncrypted = System.Convert.FromBase64String(str)
		Catch ex As FormatException
			Return DECRYPTOrig(str)
		Catch ex As Exception
			If TypeOf (ex) Is FormatException Then
				Return DECRYPTOrig(str)
			End If
		End Try

		sym = New Encryption.Symmetric(Encryption.Symmetric.Provider.TripleDES, True)
		keytext = New Encryption.Data(gBrandName)
		key = New Encryption.Data
		key.Bytes = byteEncrypted
		key = sym.Decrypt(key, keytext)
		If Not key Is Nothing Then
			Return key.Text
		Else
			Return ""
		End If
	End Function

	''' <summary>
	''' Writes the fields under the same keys the deserialization constructor reads, with UserType
	''' stored as an Integer.
	''' </summary>
	Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
		info.AddValue("UserType", mUserType, GetType(Integer))
		info.AddValue("RefID", mRefID, GetType(Integer))
		info.AddValue("UserName", mUsername, GetType(String))
		info.AddValue("Password", mPassword, GetType(String))
		info.AddValue("EncryptedPassword", mEncryptedPassword, GetType(String))
		info.AddValue("FirstName", mFirstName, GetType(String))
		info.AddValue("LastName", mLastName, GetType(String))
		info.AddValue("DivisionID", mDivisionID, GetType(Integer))
		info.AddValue("RoleProperties", mAllowedRoleProperties, GetType(System.Collections.ArrayList))
		info.AddValue("RoleID", mRoleID, GetType(Integer))
		info.AddValue("BinaryToken", mBinaryToken, GetType(String))
		info.AddValue("AllCostCenters", mAllCostCenters, GetType(Boolean))
		' The List(Of Integer) is copied into an ArrayList, and Nothing becomes an empty one,
		' because UsrTypeBinder rejects List(Of Integer) by name.
		info.AddValue("AssignedCostCenters", If(mAssignedCostCenters Is Nothing, New ArrayList, New ArrayList(mAssignedCostCenters)), GetType(System.Collections.ArrayList))
	End Sub
	''' <summary>
	''' Returns the BinaryFormatter bytes, or shows the error text in a message box and returns
	''' Nothing, so callers must check for Nothing.
	''' </summary>
	Function WSUsrBin() As Byte()
		Dim ub() As Byte = Nothing
		Try
			Dim usrser = New USRSerialization
			Dim msg As String = ""
			If usrser.Serialize(Me, msg, ub) = False Then
				MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
				Return Nothing
			End If
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
		End Try
		Return ub
	End Function
  Function WSUsrJson() As String
    Return Newtonsoft.Json.JsonConvert.SerializeObject(Me)
  End Function
End Class
Public Class USRSerialization
  '--------------------------------------------------------------------------------------------
	Public Function Serialize(ByVal lUSR As Usr, ByRef erMsg As String, ByRef bin() As Byte) As Boolean
		Dim mstream = New MemoryStream
		Try
			Dim binaryFormatter = New BinaryFormatter
			binaryFormatter.Serialize(mstream, lUSR)
			bin = mstream.ToArray
		Catch ex As Runtime.Serialization.SerializationException
			erMsg = "Failed to serialize. Reason: " + ex.Message
			Return False
		Catch ex As Exception
			erMsg = ex.Message
			Return False
		Finally
			mstream.Close()
			mstream.Dispose()
			mstream = Nothing
		End Try
		Return True
	End Function
	'--------------------------------------------------------------------------------------------
	Public Function DeSerialize(ByRef lUSR As Usr, ByRef erMsg As String, ByVal bin() As Byte) As Boolean
		Dim mstream = New MemoryStream
		Try
			Dim binaryFormatter = New BinaryFormatter
			binaryFormatter.Binder = New UsrTypeBinder
			For i = 0 To bin.Length - 1
				mstream.WriteByte(bin(i))
			Next
			' Writing leaves the position at the end, so without rewinding Deserialize would read
			' no data.
			mstream.Position = 0
			lUSR = binaryFormatter.Deserialize(mstream)
		Catch ex As Runtime.Serialization.SerializationException
			erMsg = "Failed to serialize. Reason: " + ex.Message
			Return False
		Catch ex As Exception
			erMsg = ex.Message
			Return False
		Finally
			mstream.Close()
		End Try
		Return True
	End Function

	''' <summary>
	''' Matches the requested type by full name alone and ignores the assembly name; any other name
	''' throws, which DeSerialize reports as False.
	''' </summary>
	Private Class UsrTypeBinder
		Inherits SerializationBinder
		Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
			Dim allowed() As Type = {GetType(Usr), GetType(ArrayList), GetType(String), GetType(Integer), GetType(Object())}
			For Each t As Type In allowed
				If t.FullName = typeName Then Return t
			Next
			Throw New Runtime.Serialization.SerializationException("Unexpected type: " + typeName)
		End Function
	End Class
End Class
