' Holds one override of a KB item's process at a given stage, which can skip the stage, change its
' template, follow-up days or fine, or insert a step before or after it. Records are built empty
' or from a DataRow, edited through properties, and saved with Save through
' SaveKBItemProcessOverride, which returns a new key in its last output parameter. Delete goes
' through DeleteObject. SetAction rewrites the Action text that Save stores, so it belongs after
' the action type and settings are set and before Save.
Imports System.Data.OleDb
Imports AlmeVo.BuildParam
Imports SharedObjects.Globals

Public Class KBItemProcessOverride
	Private mID As Integer
	Private mClientID As Integer
	Private mKBItemID As Integer
	Private mStageID As Integer
	Private mActionType As OverrideActions
	Private mAction As String = ""
	Private mInsertWhere As InsertWhereTypes
	Private mTemplateID As Integer
	Private mFollowUpDays As Integer
	''' <summary>
	''' Kept as text; SetAction compares it with the stage's FineAmount as a string.
	''' </summary>
	Private mFineAmount As String = ""
	Private mAssessFine As Boolean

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

	Public Property StageID As Integer
		Get
			Return mStageID
		End Get
		Set(ByVal value As Integer)
			mStageID = value
		End Set
	End Property

	Public Property ActionType As OverrideActions
		Get
			Return mActionType
		End Get
		Set(ByVal value As OverrideActions)
			mActionType = value
		End Set
	End Property

	Public Property Action As String
		Get
			Return mAction
		End Get
		Set(ByVal value As String)
			mAction = value
		End Set
	End Property

	Public Property InsertWhere As InsertWhereTypes
		Get
			Return mInsertWhere
		End Get
		Set(ByVal value As InsertWhereTypes)
			mInsertWhere = value
		End Set
	End Property

	Public Property TemplateID As Integer
		Get
			Return mTemplateID
		End Get
		Set(ByVal value As Integer)
			mTemplateID = value
		End Set
	End Property

	Public Property FollowUpDays As Integer
		Get
			Return mFollowUpDays
		End Get
		Set(ByVal value As Integer)
			mFollowUpDays = value
		End Set
	End Property

	Public Property FineAmount As String
		Get
			Return mFineAmount
		End Get
		Set(ByVal value As String)
			mFineAmount = value
		End Set
	End Property

	Public Property AssessFine As Boolean
		Get
			Return mAssessFine
		End Get
		Set(ByVal value As Boolean)
			mAssessFine = value
		End Set
	End Property

	''' <summary>
	''' These numbers are what is saved and read back as integers, so renumbering them would change
	''' how existing rows are interpreted.
	''' </summary>
	Public Enum OverrideActions
		Skip = 0
		Change = 1
		Insert = 2
	End Enum

	''' <summary>
	''' Same storage rule as OverrideActions: the integer values are persisted as-is.
	''' </summary>
	Public Enum InsertWhereTypes
		Before = 0
		After = 1
	End Enum

	Public Sub New()

	End Sub

	''' <summary>
	''' Needs all eleven columns from ID to AssessFine. ActionType and InsertWhere arrive as
	''' integers and become enum values by plain assignment.
	''' </summary>
	Public Sub New(ByVal dr As DataRow)
		mID = AlmeVo.xNullFunctions.iNull(dr.Item("ID"), 0, True)
		mClientID = AlmeVo.xNullFunctions.iNull(dr.Item("ClientID"), 0, True)
		mKBItemID = AlmeVo.xNullFunctions.iNull(dr.Item("KBItemID"), 0, True)
		mStageID = AlmeVo.xNullFunctions.iNull(dr.Item("StageID"), 0, True)
		mActionType = AlmeVo.xNullFunctions.iNull(dr.Item("ActionType"), 0, True)
		mAction = AlmeVo.xNullFunctions.sNull(dr.Item("Action"), 0, True)
		mInsertWhere = AlmeVo.xNullFunctions.iNull(dr.Item("InsertWhere"), 0, True)
		mTemplateID = AlmeVo.xNullFunctions.iNull(dr.Item("TemplateID"), 0, True)
		mFollowUpDays = AlmeVo.xNullFunctions.iNull(dr.Item("FollowUpDays"), 0, True)
		mFineAmount = AlmeVo.xNullFunctions.sNull(dr.Item("FineAmount"), 0, True)
		mAssessFine = AlmeVo.xNullFunctions.bNull(dr.Item("AssessFine"), 0, True)
	End Sub

	Private Function LoadDBParams() As OleDb.OleDbParameter()
		Dim oParams As New ArrayList
		oParams.Add(BuildParam(OleDbType.Integer, mID, "@ID", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Integer, mKBItemID, "@KBItemID", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Integer, mStageID, "@StageID", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Integer, mActionType, "@ActionType", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.VarChar, mAction, "@Action", ParameterDirection.Input, 200))
		oParams.Add(BuildParam(OleDbType.Integer, mInsertWhere, "@InsertWhere", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Integer, mTemplateID, "@TemplateID", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Integer, mFollowUpDays, "@FollowUpDays", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.VarChar, mFineAmount, "@FineAmount", ParameterDirection.Input, 400))
		oParams.Add(BuildParam(OleDbType.Boolean, mAssessFine, "@AssessFine", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
		oParams.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
		Return DirectCast(oParams.ToArray(GetType(OleDbParameter)), OleDbParameter())
	End Function

	Public Function Save(ByRef eMsg As String) As Boolean
		Dim oParams() As OleDb.OleDbParameter
		oParams = LoadDBParams()
		If Not DT.ExecuteSP("SaveKBItemProcessOverride", oParams, eMsg) Then
			MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
			Return False
		End If
		If mID = 0 Then
			' Only a new record (mID = 0) takes the generated key from the final @NewID parameter.
			mID = oParams(oParams.Length - 1).Value
		End If
		Return True
	End Function

	Public Function Delete(ByRef eMsg As String) As Boolean
		Dim sSQL As String = ""
		' Uses a different fixed first argument from KBItemOverride.Delete. A failure returns
		' False with eMsg and shows no message box.
		sSQL = "EXEC DeleteObject 37, " & AlmeVo.xNullFunctions.iNull(mID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(gUsr.RefID, 1, True)
		If Not DT.ExecuteSQL(sSQL, eMsg, Nothing) Then
			Return False
		End If
		Return True
	End Function

	''' <summary>
	''' Writes a short description of this override into mAction from its action type, using sText
	''' as the stage label and ns as the stage being overridden. For Change, each setting that
	''' differs from ns is listed. A different template and fine with equal follow-up days gives
	''' "Change Template, Fine", and if nothing differs the text is "Change " with a trailing space.
	''' </summary>
	Public Sub SetAction(sText As String, ns As NotificationStage)
		Dim sTmp As String = ""
		' An ActionType outside the three enum values matches no case and leaves mAction empty.
		Select Case mActionType
			Case OverrideActions.Skip
				sTmp = "Skip " & sText
			Case OverrideActions.Change
				If ns.TemplateID <> mTemplateID Then
					sTmp = "Template"
				End If
				If ns.FollowUpDays <> mFollowUpDays Then
					sTmp = sTmp & IIf(sTmp <> "", ", ", "") & "Follow Up"
				End If
				' The fine counts as changed if either the amount text or the assess flag differs
				' from the stage.
				If ns.FineAmount <> mFineAmount Or ns.AssessFine <> mAssessFine Then
					sTmp = sTmp & IIf(sTmp <> "", ", ", "") & "Fine"
				End If
				sTmp = "Change " & sTmp
			Case OverrideActions.Insert
				' Only Before yields "Before "; any other value yields "After ". With InsertWhere
				' = After and sText "Stage 2" the result is "Insert After Stage 2".
				sTmp = "Insert " & IIf(mInsertWhere = InsertWhereTypes.Before, "Before ", "After ") & sText
		End Select
		' Replaces any Action loaded from the row, so the saved text matches the current settings.
		mAction = sTmp
	End Sub
End Class
