' Models one general ledger deposit that moves an amount from a credit account to a debit account,
' and keeps per-owner search column settings. A GLDeposit is filled from a DataRow or through its
' properties. Save sends every field to the SaveGLDeposit procedure through Globals.DT and picks
' up the new ID. Post takes a confirmation token, writes a balanced pair of ledger entries,
' finalizes the token and then calls Save. GetReverseEntry builds an unsaved mirror deposit for
' the caller to post. GLSearchSettings loads itself from a binary file when constructed and writes
' itself back on Save.
Imports System.Data.OleDb
Imports System.Reflection
Imports CaliberData
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam
Imports SharedObjects
Imports GeneralLedgerEntry = CaliberData.GeneralLedgerEntry

Public Class GLDeposit

	''' <summary>
	''' mTokenID has no property and is set only inside Post. Because it stays on the instance, a
	''' second Post on the same object reuses the token, so that call can detect a transaction
	''' already written.
	''' </summary>
	Private mTokenID, mGLDepositID, mClientID, mBatchID, mGLTransactionID As Integer
	Private mDebitGLAccountID, mCreditGLAccountID As Integer
	Private mDescription, mRefNumber As String
	Private mPostingDate As Date
	Private mCostCenterID As Integer
	Private mAmount As Decimal
	Private mAddToDepositSlip As Boolean
	Private mReversed As Boolean
	Private mReversalID As Integer

	Private mParams() As OleDbParameter

	Public Property GLDepositID() As Integer
		Get
			Return mGLDepositID
		End Get
		Set(ByVal value As Integer)
			mGLDepositID = value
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

	Public Property BatchID() As Integer
		Get
			Return mBatchID
		End Get
		Set(ByVal value As Integer)
			mBatchID = value
		End Set
	End Property

	Public Property GLTransactionID() As Integer
		Get
			Return mGLTransactionID
		End Get
		Set(ByVal value As Integer)
			mGLTransactionID = value
		End Set
	End Property

	Public Property DebitGLAccountID() As Integer
		Get
			Return mDebitGLAccountID
		End Get
		Set(ByVal value As Integer)
			mDebitGLAccountID = value
		End Set
	End Property

	Public Property CreditGLAccountID() As Integer
		Get
			Return mCreditGLAccountID
		End Get
		Set(ByVal value As Integer)
			mCreditGLAccountID = value
		End Set
	End Property

	Public Property Description() As String
		Get
			Return mDescription
		End Get
		Set(ByVal value As String)
			mDescription = value
		End Set
	End Property

	Public Property RefNumber() As String
		Get
			Return mRefNumber
		End Get
		Set(ByVal value As String)
			mRefNumber = value
		End Set
	End Property

	Public Property PostingDate() As Date
		Get
			Return mPostingDate
		End Get
		Set(ByVal value As Date)
			mPostingDate = value
		End Set
	End Property

	Public Property CostCenterID() As Integer
		Get
			Return mCostCenterID
		End Get
		Set(ByVal value As Integer)
			mCostCenterID = value
		End Set
	End Property

	Public Property Amount() As Decimal
		Get
			Return mAmount
		End Get
		Set(ByVal value As Decimal)
			mAmount = value
		End Set
	End Property

	Public Property AddToDepositSlip() As Boolean
		Get
			Return mAddToDepositSlip
		End Get
		Set(ByVal value As Boolean)
			mAddToDepositSlip = value
		End Set
	End Property

	Public Property Reversed() As Boolean
		Get
			Return mReversed
		End Get
		Set(ByVal value As Boolean)
			mReversed = value
		End Set
	End Property

	Public Property ReversalID() As Integer
		Get
			Return mReversalID
		End Get
		Set(ByVal value As Integer)
			mReversalID = value
		End Set
	End Property

	Public Sub New()
	End Sub

	''' <summary>
	''' Each named column must exist in the row, or dr.Item throws. The xNull helpers convert each
	''' value to the field's type.
	''' </summary>
	Public Sub New(ByVal dr As DataRow)
		mGLDepositID = iNull(dr.Item("GLDepositID"))
		mClientID = iNull(dr.Item("ClientID"))
		mBatchID = iNull(dr.Item("BatchID"))
		mGLTransactionID = iNull(dr.Item("GLTransactionID"))
		mDebitGLAccountID = iNull(dr.Item("DebitGLAccountID"))
		mCreditGLAccountID = iNull(dr.Item("CreditGLAccountID"))
		mDescription = sNull(dr.Item("Description"))
		mRefNumber = sNull(dr.Item("RefNumber"))
		mPostingDate = dNull(dr.Item("PostingDate"))
		mCostCenterID = iNull(dr.Item("CostCenterID"))
		mAmount = decNull(dr.Item("Amount"))
		mAddToDepositSlip = bNull(dr.Item("AddToDepositSlip"))
		mReversed = bNull(dr.Item("Reversed"))
		mReversalID = iNull(dr.Item("ReversalID"))
	End Sub

	Private Sub LoadDBParams()
		LoggingService.MethodTimeLogger.Enter(
			MethodBase.GetCurrentMethod(), "GL.Posting", False)
		Dim arParams As ArrayList
		Dim sp As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
		Try
			arParams = New ArrayList
			arParams.Add(BuildParam(OleDbType.Integer, mGLDepositID, "@GLDepositID", ParameterDirection.Input, 0))
			arParams.Add(BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
			arParams.Add(BuildParam(OleDbType.Integer, mBatchID, "@BatchID", ParameterDirection.Input, 0))
			arParams.Add(BuildParam(OleDbType.Integer, mGLTransactionID, "@GLTransactionID", ParameterDirection.Input, 0))
			arParams.Add(BuildParam(OleDbType.Integer, mDebitGLAccountID, "@DebitGLAccountID", ParameterDirection.Input, 0))
			arParams.Add(BuildParam(OleDbType.Integer, mCreditGLAccountID, "@CreditGLAccountID", ParameterDirection.Input, 0))
			arParams.Add(BuildParam(OleDbType.LongVarChar, sNull(mDescription), "@Description", ParameterDirection.Input, 0))
			arParams.Add(BuildParam(OleDbType.VarChar, sNull(mRefNumber), "@RefNumber", ParameterDirection.Input, 100))
			arParams.Add(BuildParam(OleDbType.Date, mPostingDate, "@PostingDate", ParameterDirection.Input, 0))
			arParams.Add(BuildParam(OleDbType.Integer, mCostCenterID, "@CostCenterID", ParameterDirection.Input, 0))
			arParams.Add(BuildParam(OleDbType.Currency, decNull(mAmount), "@Amount", ParameterDirection.Input, 0))
			arParams.Add(BuildParam(OleDbType.Boolean, mAddToDepositSlip, "@AddToDepositSlip", ParameterDirection.Input, 0))
			arParams.Add(BuildParam(OleDbType.Boolean, mReversed, "@Reversed", ParameterDirection.Input, 0))
			arParams.Add(BuildParam(OleDbType.Integer, mReversalID, "@ReversalID", ParameterDirection.Input, 0))
			' The user ID comes from the current global user rather than from a field, so whoever
			' calls Save is recorded.
			arParams.Add(BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
			arParams.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
			mParams = DirectCast(arParams.ToArray(GetType(OleDbParameter)), OleDbParameter())
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(
				MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sp.Stop()
			LoggingService.MethodTimeLogger.Log(
				MethodBase.GetCurrentMethod(), sp.ElapsedMilliseconds, "GL.Posting")
		End Try
	End Sub

	Public Function Save(ByRef eMsg As String) As Boolean
		LoggingService.MethodTimeLogger.Enter(
			MethodBase.GetCurrentMethod(), "GL.Posting",
			{eMsg}, False)
		Dim sp As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
		Try
			LoadDBParams()

			' On failure the user sees eMsg in a message box and mGLDepositID is left unchanged,
			' so a retry still inserts.
			If Not Globals.DT.ExecuteSP("SaveGLDeposit", mParams, eMsg) Then
				MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
				Return False
			End If

			' The output ID is adopted only for a new record. For example, a deposit with ID 0
			' that the procedure stores as 57 becomes 57, so the next Save passes 57 instead of 0.
			' An existing positive ID is never overwritten.
			If mGLDepositID <= 0 Then mGLDepositID = iNull(mParams(mParams.Length - 1).Value)

			Return True
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(
				MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sp.Stop()
			LoggingService.MethodTimeLogger.Log(
				MethodBase.GetCurrentMethod(), sp.ElapsedMilliseconds, "GL.Posting")
		End Try
	End Function

	Public Function Post(ByRef eMsg As String) As Boolean
		LoggingService.MethodTimeLogger.Enter(
			MethodBase.GetCurrentMethod(), "GL.Posting",
			{eMsg}, False)
		Dim sp As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
		Try
			Dim arTrans As New ArrayList
			Dim GLEntry As GeneralLedgerEntry
			Dim Exist As Boolean = False
			Dim sSQL As String = ""

			' The first Post on an instance fetches a fresh token. A later Post asks whether the
			' held token is already recorded and, if so, stops with a message before anything is
			' posted again.
			If mTokenID = 0 Then
				sSQL = "EXEC GetTransactionConfirmationToken"
				Globals.DT.SelectScalarInteger(sSQL, mTokenID, eMsg)
			Else
				sSQL = "EXEC GetTransactionConfirmationTokenFromID " & iNull(mTokenID, 1, True)
				Globals.DT.SelectScalarInteger(sSQL, Exist, eMsg)
				If Exist Then
					eMsg = "This transaction has already been written to the database."
					Return False
				End If
			End If

			' The token doubles as the ledger transaction ID, tying both entries and the saved
			' deposit row to one transaction.
			mGLTransactionID = mTokenID

			' The two entries carry the same amount, client, cost center, date and description,
			' and differ only in account and Debit flag, so they balance. SourceID is the batch,
			' not the deposit ID.
			GLEntry = New GeneralLedgerEntry
			With GLEntry
				.AccountID = mDebitGLAccountID
				.Amount = mAmount
				.ClientID = mClientID
				.CostCenterID = mCostCenterID
				.Debit = True
				.Description = mDescription
				.PostingDate = mPostingDate
				.Source = CaliberData.GeneralLedgerEntry.GLSources.DepositEntry
				.SourceID = BatchID
				.TransactionID = GLTransactionID
			End With
			arTrans.Add(GLEntry)
			GLEntry = New GeneralLedgerEntry
			With GLEntry
				.AccountID = mCreditGLAccountID
				.Amount = mAmount
				.ClientID = mClientID
				.CostCenterID = mCostCenterID
				.Debit = False
				.Description = mDescription
				.PostingDate = mPostingDate
				.Source = CaliberData.GeneralLedgerEntry.GLSources.DepositEntry
				.SourceID = BatchID
				.TransactionID = GLTransactionID
			End With
			arTrans.Add(GLEntry)

			' Entries are posted before the token is finalized, and Save runs last. That way the
			' deposit row stores the GLTransactionID set above.
			Globals.DT.PostGLEntries(arTrans, eMsg)

			sSQL = "EXEC FinalizeTransactionConfirmation " & iNull(mTokenID, 1, True)
			If Not Globals.DT.ExecuteSQL(sSQL, eMsg, Nothing) Then
				Return False
			End If

			' Post's result is Save's result, so a save failure after posting returns False and
			' shows Save's message box.
			Return Save(eMsg)
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(
				MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sp.Stop()
			LoggingService.MethodTimeLogger.Log(
				MethodBase.GetCurrentMethod(), sp.ElapsedMilliseconds, "GL.Posting")
		End Try
	End Function

	Public Function Delete(ByRef eMsg As String) As Boolean
		LoggingService.MethodTimeLogger.Enter(
			MethodBase.GetCurrentMethod(), "GL.Posting",
			{eMsg}, False)
		Dim sp As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
		Try
			Dim sSQL As String = ""

			' All three arguments are embedded in the SQL text: the deposit object type, this
			' deposit's ID and the current user's ID.
			sSQL = "EXEC DeleteObject " & iNull(AlmeVo.Enums.ObjectTypes.GLDeposit, 1, True) & ", " & iNull(mGLDepositID, 1, True) & ", " & iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
			If Not Globals.DT.ExecuteSQL(sSQL, eMsg, Nothing) Then
				Return False
			End If

			Return True
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(
				MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sp.Stop()
			LoggingService.MethodTimeLogger.Log(
				MethodBase.GetCurrentMethod(), sp.ElapsedMilliseconds, "GL.Posting")
		End Try
	End Function

	''' <summary>
	''' Builds, but does not save or post, a reversal: a new GLDeposit with the debit and credit
	''' accounts swapped, the same amount, client and cost center, the given date, and ReversalID
	''' pointing back to this deposit. For example, debit 1010 and credit 4000 for 250 becomes debit
	''' 4000 and credit 1010 for 250. BatchID, RefNumber and this deposit's Reversed flag are not
	''' set. arTransactions must already exist; any exception is turned into eMsg and a False
	''' result.
	''' </summary>
	Public Function GetReverseEntry(ByVal postDate As Date, ByRef eMsg As String, ByRef arTransactions As ArrayList, ByVal ReversalReason As String) As Boolean
		LoggingService.MethodTimeLogger.Enter(
			MethodBase.GetCurrentMethod(), "GL.Posting",
			{postDate, eMsg, arTransactions, ReversalReason}, False)
		Dim sp As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
		Try
			Dim tDeposit As GLDeposit

			tDeposit = New GLDeposit
			With tDeposit
				.Amount = mAmount
				.ClientID = mClientID
				.CostCenterID = mCostCenterID
				.CreditGLAccountID = mDebitGLAccountID
				.DebitGLAccountID = mCreditGLAccountID
				.Description = "REVERSAL - [" & mDescription & "]"
				.PostingDate = postDate
				.ReversalID = mGLDepositID
				arTransactions.Add(tDeposit)
			End With

			Return True
		Catch ex As Exception
			eMsg = ex.Message
			Return False
		Finally
			sp.Stop()
			LoggingService.MethodTimeLogger.Log(
				MethodBase.GetCurrentMethod(), sp.ElapsedMilliseconds, "GL.Posting")
		End Try
	End Function

End Class

''' <summary>
''' Column layout and client code choice for a ledger search, kept in one file per owner.
''' </summary>
<Serializable()> _
Public Class GLSearchSettings
	Private mOwner As String = ""
	Private file As String
	Private mColumnList As New List(Of String)
	Private mUseClientCode As Boolean = False

	Public Sub New(ByVal Owner As String)
		mOwner = Owner
		' For an owner "GLSearch" the file is gUserItemsPath & "GLSearch_glsearch.bin". Load runs
		' immediately, so a new instance already holds either the stored choices or the defaults.
		file = Globals.gUserItemsPath & mOwner & "_glsearch.bin"

		Me.Load()
	End Sub

	Public Property ColumnList As List(Of String)
		Get
			Return mColumnList
		End Get
		Set(ByVal value As List(Of String))
			mColumnList = value
		End Set
	End Property

	Public Property UseClientCode As Boolean
		Get
			Return mUseClientCode
		End Get
		Set(ByVal value As Boolean)
			mUseClientCode = value
		End Set
	End Property

	Private Sub Load()
		Dim found As Boolean = False

		If System.IO.File.Exists(file) Then
			Dim tSettings As GLSearchSettings
			Dim fs As New System.IO.FileStream(file, IO.FileMode.Open)
			Dim bin As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

			Try
				' The whole stored object is deserialized, but only its column list and client
				' code flag are copied. This instance keeps its own owner and path.
				tSettings = DirectCast(bin.Deserialize(fs), GLSearchSettings)
			Finally
				fs.Close()
			End Try

			If Not tSettings Is Nothing Then
				With tSettings
					Me.mColumnList = .ColumnList
					Me.mUseClientCode = .UseClientCode
				End With
				found = True
			End If
		End If

		If Not found Then
			' Defaults apply when there is no file or it yields Nothing. They are appended to the
			' empty list created with the field.
			mColumnList.AddRange(New String() {"AccountNumber", "AccountName", "AccountType", "Description"})
		End If
	End Sub

	''' <summary>
	''' Serializes this entire instance, owner and path included, and FileMode.Create overwrites any
	''' earlier file for this owner.
	''' </summary>
	Public Sub Save()
		Dim fs As New System.IO.FileStream(file, IO.FileMode.Create)
		Dim bin As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

		bin.Serialize(fs, Me)

		fs.Close()
	End Sub
End Class
