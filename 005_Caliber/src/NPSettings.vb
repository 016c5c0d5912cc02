''' <summary>
''' Holds the fine-related settings for one client, group and KBItemID, and reports which required
''' settings are missing. The three-argument constructor stores the IDs and then calls
''' LoadProperties. LoadProperties sends those IDs through GetParams to the
''' GetNPSettingsForViolationMassAdvance procedure and copies the first returned row into the
''' fields. When that row has a positive posting code ID, it runs a second procedure through
''' GetPCParams to build the posting code object. The three Problem properties are computed from the
''' loaded fields on every read and can only return True when HasFines is True.
''' </summary>
Public Class NPSettings
	Private mClientID As Integer = 0, mClientName As String = "", mGroupID As Integer = 0, mGroupName As String = "", mKBItemID As Integer = 0
	Private mHasFines As Boolean = False, mRequiresCostCenters As Boolean = False
	Private mClientComplianceCostCenterID As Integer = 0, mClientCompliancePostingCodeID As Integer = 0, mClientComplianceTransactionAccountID As Integer = 0, mGroupComplianceCostCenterID As Integer = 0
	''' <summary>
	''' This stays Nothing unless the loaded posting code ID is above zero and the posting code
	''' procedure returns at least one row.
	''' </summary>
	Private mClientCompliancePostingCode As CaliberData.PostingCode = Nothing
	Property ClientID() As Integer
		Get
			Return mClientID
		End Get
		Set(ByVal value As Integer)
			mClientID = value
		End Set
	End Property
	Property ClientName() As String
		Get
			Return mClientName
		End Get
		Set(ByVal value As String)
			mClientName = value
		End Set
	End Property
	Property GroupID() As Integer
		Get
			Return mGroupID
		End Get
		Set(ByVal value As Integer)
			mGroupID = value
		End Set
	End Property
	Property GroupName() As String
		Get
			Return mGroupName
		End Get
		Set(ByVal value As String)
			mGroupName = value
		End Set
	End Property
	Property HasFines() As Boolean
		Get
			Return mHasFines
		End Get
		Set(ByVal value As Boolean)
			mHasFines = value
		End Set
	End Property
	Property RequiresCostCenters() As Boolean
		Get
			Return mRequiresCostCenters
		End Get
		Set(ByVal value As Boolean)
			mRequiresCostCenters = value
		End Set
	End Property
	Property ClientComplianceCostCenterID() As Integer
		Get
			Return mClientComplianceCostCenterID
		End Get
		Set(ByVal value As Integer)
			mClientComplianceCostCenterID = value
		End Set
	End Property
	Property ClientCompliancePostingCodeID() As Integer
		Get
			Return mClientCompliancePostingCodeID
		End Get
		Set(ByVal value As Integer)
			mClientCompliancePostingCodeID = value
		End Set
	End Property
	Property ClientComplianceTransactionAccountID() As Integer
		Get
			Return mClientComplianceTransactionAccountID
		End Get
		Set(ByVal value As Integer)
			mClientComplianceTransactionAccountID = value
		End Set
	End Property
	Property GroupComplianceCostCenterID() As Integer
		Get
			Return mGroupComplianceCostCenterID
		End Get
		Set(ByVal value As Integer)
			mGroupComplianceCostCenterID = value
		End Set
	End Property
	Property ClientCompliancePostingCode() As CaliberData.PostingCode
		Get
			Return mClientCompliancePostingCode
		End Get
		Set(ByVal value As CaliberData.PostingCode)
			mClientCompliancePostingCode = value
		End Set
	End Property
	Public ReadOnly Property ProblemPostingCode() As Boolean
		Get
			' This checks for exactly 0, so a negative ID does not count as a problem here. For
			' example, HasFines True with ID 0 gives True, while HasFines False gives False
			' whatever the ID.
			Return If(mHasFines, If(mClientCompliancePostingCodeID = 0, True, False), False)
		End Get
	End Property
	Public ReadOnly Property ProblemTAcct() As Boolean
		Get
			' Any value of zero or below counts as missing here, so both -1 and 0 flag a problem
			' when fines apply.
			Return If(mHasFines, If(mClientComplianceTransactionAccountID <= 0, True, False), False)
		End Get
	End Property
	Public ReadOnly Property ProblemCostCenters() As Boolean
		Get
			Dim retVal As Boolean = False
			' Cost centers are only checked when fines apply and the client requires cost centers;
			' every other path returns False.
			If mHasFines Then
				If mRequiresCostCenters Then
					Dim iCostCenterID As Integer = 0
					iCostCenterID = mClientComplianceCostCenterID
					' A client value of -1 means the group's cost center is used instead. For
					' example, client -1 and group 7 gives 7, so there is no problem; client -1
					' and group 0 gives a problem; client 0 gives a problem without checking the
					' group.
					If iCostCenterID = -1 Then
						iCostCenterID = mGroupComplianceCostCenterID
					End If
					If iCostCenterID <= 0 Then
						retVal = True
					End If
				Else
					retVal = False
				End If
			Else
				retVal = False
			End If
			Return retVal
		End Get
	End Property
	''' <summary>
	''' This constructor loads nothing, so every Problem property reads False until HasFines is set.
	''' </summary>
	Sub New()

	End Sub
	''' <summary>
	''' The IDs must be assigned before LoadProperties, because GetParams reads them. A failed load
	''' throws out of this constructor.
	''' </summary>
	Sub New(ByVal iClientID As Integer, iGroupID As Integer, iKBItemID As Integer)
		mClientID = iClientID
		mGroupID = iGroupID
		mKBItemID = iKBItemID
		LoadProperties()
	End Sub
	Private Function GetParams() As System.Data.OleDb.OleDbParameter()
		' The parameter names and order must match what the settings procedure expects. The
		' ArrayList is converted to a typed parameter array for the call.
		Return New ArrayList() _
 From {
AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0),
AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, mGroupID, "@GroupID", ParameterDirection.Input, 0),
AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, mKBItemID, "@KBItemID", ParameterDirection.Input, 0)
 }.ToArray(GetType(System.Data.OleDb.OleDbParameter))
	End Function
	Private Function GetPCParams() As System.Data.OleDb.OleDbParameter()
		' This reads the posting code ID at call time, so it is only meaningful after the settings
		' row has been copied into the fields.
		Return New ArrayList _
 From {
AlmeVo.BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, mClientCompliancePostingCodeID, "@PostingCodeID", ParameterDirection.Input, 0)
 }.ToArray(GetType(System.Data.OleDb.OleDbParameter))
	End Function
	Private Sub LoadProperties()
		Dim sError As String = ""
		Dim ds As New System.Data.DataSet
		' When the call returns False, sError holds the message that is thrown below.
		If Globals.DT.ExecuteSPFill("[GetNPSettingsForViolationMassAdvance]", GetParams, "np", ds, sError) Then
			For Each row As System.Data.DataRow In ds.Tables("np").Rows
				mClientName = AlmeVo.xNullFunctions.sNull(row("XXClientName"))
				mGroupName = AlmeVo.xNullFunctions.sNull(row("XXGroupName"))
				mHasFines = AlmeVo.xNullFunctions.bNull(row("XXHasFines"))
				mRequiresCostCenters = AlmeVo.xNullFunctions.bNull(row("XXRequiresCostCenters"))
				mClientComplianceCostCenterID = AlmeVo.xNullFunctions.iNull(row("XXClientComplianceCostCenterID"))
				mClientCompliancePostingCodeID = AlmeVo.xNullFunctions.iNull(row("XXClientCompliancePostingCodeID"))
				mClientComplianceTransactionAccountID = AlmeVo.xNullFunctions.iNull(row("XXClientTransactionAccountID"))
				mGroupComplianceCostCenterID = AlmeVo.xNullFunctions.iNull(row("XXGroupComplianceCostCenterID"))
				If mClientCompliancePostingCodeID > 0 Then
					' This second fill reuses the same DataSet under the table name "pc". If it
					' fails, no exception is raised and the posting code object stays Nothing.
					If Globals.DT.ExecuteSPFill("[GetPostingCodeFromID]", GetPCParams, "pc", ds, sError) Then
						For Each pcRow As System.Data.DataRow In ds.Tables("pc").Rows
							' Only the first returned posting code row is used.
							mClientCompliancePostingCode = New CaliberData.PostingCode(pcRow)
							Exit For
						Next
					End If
				End If
				' Only the first row is used. With no rows every field keeps its default, so
				' HasFines stays False and no problems are reported.
				Exit For
			Next
		Else
			' Raising the error here means a caller of the constructor never receives a
			' half-loaded object after a failed settings call.
			Throw New System.ApplicationException(sError)
		End If
	End Sub
End Class
