' Holds an override record for a KB item and moves it to and from the database. The fields are a
' score, a quick-picker flag, required-action text, a type, reopen-violation settings and a
' process. A record is built empty or from a DataRow and edited through plain properties. Save
' sends every field, plus gUsr.RefID, to the SaveKBItemOverride stored procedure and picks up a
' new key from its output parameter. Delete removes the record through DeleteObject. An ID of 0
' marks a record not yet saved.
Imports System.Data.OleDb
Imports AlmeVo.BuildParam
Imports SharedObjects.Globals


Public Class KBItemOverride
	''' <summary>
	''' Key of the stored record; stays 0 until Save copies the key the procedure returns.
	''' </summary>
	Private mID As Integer
	Private mClientID As Integer
	Private mKBItemID As Integer
	Private mQuickPicker As Boolean
	Private mScore As Integer
	''' <summary>
	''' Initialised to an empty string so a newly constructed object never returns Nothing from
	''' RequiredAction.
	''' </summary>
	Private mRequiredAction As String = ""
	Private mType As Integer
	Private mReopenViolation As Boolean
	Private mReopenViolationDays As Integer
	Private mReopenViolationFrom As Integer
	Private mProcessID As Integer

	Public Property ID As Integer
		Get
			Return mID
		End Get
		Set(ByVal value As Integer)
			mID = value
		End Set
	End Property

	Public Property ClientID As Integer
		Get
			Return mClientID
		End Get
		Set(ByVal value As Integer)
			mClientID = value
		End Set
	End Property

	Public Property KBItemID As Integer
		Get
			Return mKBItemID
		End Get
		Set(ByVal value As Integer)
			mKBItemID = value
		End Set
	End Property

	Public Property QuickPicker As Boolean
		Get
			Return mQuickPicker
		End Get
		Set(ByVal value As Boolean)
			mQuickPicker = value
		End Set
	End Property

	Public Property Score As Integer
		Get
			Return mScore
		End Get
		Set(ByVal value As Integer)
			mScore = value
		End Set
	End Property

	Public Property RequiredAction As String
		Get
			Return mRequiredAction
		End Get
		Set(ByVal value As String)
			mRequiredAction = value
		End Set
	End Property

	Public Property Type As Integer
		Get
			Return mType
		End Get
		Set(ByVal value As Integer)
			mType = value
		End Set
	End Property

	Public Property ReopenViolation As Boolean
		Get
			Return mReopenViolation
		End Get
		Set(ByVal value As Boolean)
			mReopenViolation = value
		End Set
	End Property

	Public Property ReopenViolationDays() As Integer
		Get
			Return mReopenViolationDays
		End Get
		Set(ByVal Value As Integer)
			mReopenViolationDays = Value
		End Set
	End Property

	Public Property ReopenViolationFrom() As Integer
		Get
			Return mReopenViolationFrom
		End Get
		Set(ByVal Value As Integer)
			mReopenViolationFrom = Value
		End Set
	End Property

	Public Property ProcessID() As Integer
		Get
			Return mProcessID
		End Get
		Set(ByVal Value As Integer)
			mProcessID = Value
		End Set
	End Property

	Public Sub New()

	End Sub

	''' <summary>
	''' Reads each column by name, so the row must hold all eleven columns from ID to ProcessID;
	''' DataRow.Item throws if one is missing.
	''' </summary>
	Public Sub New(ByVal dr As DataRow)
		mID = AlmeVo.xNullFunctions.iNull(dr.Item("ID"), 0, True)
		mClientID = AlmeVo.xNullFunctions.iNull(dr.Item("ClientID"), 0, True)
		mKBItemID = AlmeVo.xNullFunctions.iNull(dr.Item("KBItemID"), 0, True)
		mQuickPicker = AlmeVo.xNullFunctions.bNull(dr.Item("QuickPicker"), 0, True)
		mScore = AlmeVo.xNullFunctions.iNull(dr.Item("Score"), 0, True)
		mRequiredAction = AlmeVo.xNullFunctions.sNull(dr.Item("RequiredAction"), 0, True)
		mType = AlmeVo.xNullFunctions.iNull(dr.Item("Type"), 0, True)
		mReopenViolation = AlmeVo.xNullFunctions.bNull(dr.Item("ReopenViolation"), 0, True)
		mReopenViolationDays = AlmeVo.xNullFunctions.iNull(dr.Item("ReopenViolationDays"), 0, True)
		mReopenViolationFrom = AlmeVo.xNullFunctions.iNull(dr.Item("ReopenViolationFrom"), 0, True)
		mProcessID = AlmeVo.xNullFunctions.iNull(dr.Item("ProcessID"), 0, True)
	End Sub

	Private Function LoadDBParameters() As OleDb.OleDbParameter()
		Dim oParams As New ArrayList
		oParams.Add(BuildParam(OleDbType.Integer, mID, "@ID", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Integer, mKBItemID, "@KBItemID", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Boolean, mQuickPicker, "@QuickPicker", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Integer, mScore, "@Score", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.LongVarChar, mRequiredAction, "@RequiredAction", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Integer, mType, "@Type", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Boolean, mReopenViolation, "@ReopenViolation", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Integer, mReopenViolationDays, "@ReopenViolationDays", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Integer, mReopenViolationFrom, "@ReopenViolationFrom", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Integer, mProcessID, "@ProcessID", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
		' ToArray with the element type produces a typed array, so the cast to OleDbParameter()
		' succeeds.
		Return DirectCast(oParams.ToArray(GetType(OleDbParameter)), OleDbParameter())
	End Function

	Public Function Save(ByRef eMsg As String) As Boolean
		Dim aParam() As OleDb.OleDbParameter
		aParam = LoadDBParameters()
		' On failure the error text is shown in a message box as well as handed back through eMsg,
		' and mID is left as it was.
		If Not DT.ExecuteSP("SaveKBItemOverride", aParam, eMsg) Then
			MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
			Return False
		End If
		' Only a record with no key takes the @NewID output; an existing record keeps its ID. For
		' example, a new override saved with mID = 0 and a returned key of 512 will have later
		' Save and Delete calls target 512.
		If mID = 0 Then
			mID = aParam(aParam.Length - 1).Value
		End If
		Return True
	End Function

	Public Function Delete(ByRef eMsg As String) As Boolean
		Dim sSQL As String = ""
		' The first DeleteObject argument is fixed for this record type. mID and gUsr.RefID are
		' each passed through iNull, with 1 as its second argument, before being joined into the
		' command text.
		sSQL = "EXEC DeleteObject 36, " & AlmeVo.xNullFunctions.iNull(mID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(gUsr.RefID, 1, True)
		' Unlike Save, a failure here shows no message box; the caller only gets False and eMsg.
		If Not DT.ExecuteSQL(sSQL, eMsg, Nothing) Then
			Return False
		End If
		Return True
	End Function
End Class
