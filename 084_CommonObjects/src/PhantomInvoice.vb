' Builds a central-disbursement invoice from its child items and records the bookkeeping for it.
' PostAndSave walks ChildItems, makes sure a transaction token exists, and adds a debit and credit
' GL entry per item to the caller's list. It then saves the invoice header through SaveCDInvoice
' and reads the new ID from the last parameter. Finally it stamps that ID on every child and saves
' each one in turn. ChildItems, HiddenExpenseGLAccountID and TransferDate should be set before the
' call, and the entries are only appended to arGLEntries here.
Imports System.Data.OleDb
Imports CaliberData
Imports AlmeVo
Imports SharedObjects
Public Class PhantomInvoice

	Public Sub New()

	End Sub

	Private mAccountID As Integer = 0
	Private mID As Integer = 0
	Private mPayeeID As Integer = 0
	Private mPayeeType As Integer = 0
	Private mAmount As Decimal = 0.0
	Private mTransferDate As Date
	Private mPaid As Boolean = False
	Private mIsDeleted As Boolean = False
	''' <summary>
	''' PostAndSave reads this field directly. If it was never set or read through ChildItems, the
	''' For Each throws on Nothing, and that exception comes back as False with its message.
	''' </summary>
	Private mChildItems As ArrayList
	Private mHiddenExpenseGLAccountID As Integer = 0
	Private mTokenID As Integer = 0
	Private mCombinePayments As Boolean = True
	Public Function PostAndSave(ByRef iTokenID As Integer, ByRef arGLEntries As ArrayList, ByRef erMsg As String) As Boolean
		Try
			Dim gl As New GeneralLedgerEntry
			Dim sSQL As String = ""
			Dim dAmount As Decimal = 0
			For Each invoiceItem As PhantomChildItem In mChildItems
				Dim xact As New CostCenterTransaction(DT)
				' This is overwritten for each item, so the header gets the last item's account.
				' For example, items on accounts 10 then 20 save @PaymentGLAccountID as 20.
				mAccountID = invoiceItem.ClientCDAPAccountID
				dAmount = dAmount + invoiceItem.Amount
				' The token is fetched only when the caller's value is 0 or less. It is passed
				' back ByRef, so later items and later calls with the same variable reuse it.
				If iTokenID <= 0 Then
					sSQL = "EXEC GetTransactionConfirmationToken"
					If DT.SelectScalarInteger(sSQL, iTokenID, erMsg) = False Then
						Return False
					End If

				End If
				mTokenID = iTokenID


				xact.TokenID = mTokenID
				' Each item adds an equal debit and credit. For example, a 125.00 item debits the
				' hidden expense account 125.00 and credits its ClientCDAPAccountID 125.00.
				gl = New GeneralLedgerEntry
				gl.AccountID = mHiddenExpenseGLAccountID
				gl.Amount = invoiceItem.Amount
				gl.ClientID = -1
				gl.CostCenterID = 0
				gl.Debit = True
				gl.Description = "Central Disbursement Transfer: "
				gl.PostingDate = mTransferDate
				gl.Source = GeneralLedgerEntry.GLSources.AP
				gl.TransactionID = xact.TokenID
				arGLEntries.Add(gl)

				gl = New GeneralLedgerEntry
				gl.AccountID = invoiceItem.ClientCDAPAccountID
				gl.Amount = invoiceItem.Amount
				gl.ClientID = -1
				gl.CostCenterID = 0
				gl.Debit = False
				gl.Description = "Central Disbursement Transfer: "
				gl.PostingDate = mTransferDate
				gl.Source = GeneralLedgerEntry.GLSources.AP
				gl.TransactionID = mTokenID
				arGLEntries.Add(gl)
			Next

			Dim params() As OleDbParameter = LoadDBParams()
			' The header is saved only after all entries are appended, so on failure arGLEntries
			' already holds this invoice's entries.
			If Not DT.ExecuteSP("[SaveCDInvoice]", params, erMsg) Then
				Return False
			End If
			' @NewID is the last parameter built by LoadDBParams.
			mID = xNullFunctions.iNull(params(params.Length - 1).Value)

			' Children are saved one at a time. The first failure stops the loop, and items
			' already saved are not undone here.
			For Each invoiceItem As PhantomChildItem In mChildItems
				invoiceItem.PIInvoiceID = mID
				If Not invoiceItem.Save(erMsg) Then
					Return False
				End If
			Next

		Catch excp As Exception
			erMsg = excp.Message
			Return False
		End Try
		Return True
	End Function
	Private Function LoadDBParams() As OleDbParameter()

		Dim arParams As New ArrayList
		arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mID, "@ID"))
		arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mPayeeID, "@PayeeID"))
		arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mPayeeType, "@PayeeType"))
		arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mTokenID, "@GLTransactionID"))
		arParams.Add(BuildParam.BuildParam(OleDbType.Integer, mAccountID, "@PaymentGLAccountID"))
		arParams.Add(BuildParam.BuildParam(OleDbType.Decimal, mAmount, "@Amount"))
		arParams.Add(BuildParam.BuildParam(OleDbType.Date, mTransferDate, "@TransferDate"))
		arParams.Add(BuildParam.BuildParam(OleDbType.Boolean, mPaid, "@Paid"))
		arParams.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted"))
		arParams.Add(BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"))
		arParams.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))


		Return CType(arParams.ToArray(GetType(OleDbParameter)), OleDbParameter())

	End Function

	''' <summary>
	''' The getter creates an empty list on first read, so callers can add items without setting the
	''' property.
	''' </summary>
	Public Property ChildItems As ArrayList
		Get
			If mChildItems Is Nothing Then
				mChildItems = New ArrayList
			End If
			Return mChildItems
		End Get
		Set(ByVal value As ArrayList)
			mChildItems = value
		End Set
	End Property
	Public Property ID As Integer
		Get
			Return mID
		End Get
		Set(ByVal value As Integer)
			mID = value
		End Set
	End Property
	Public Property PayeeID As Integer
		Get
			Return mPayeeID
		End Get
		Set(ByVal value As Integer)
			mPayeeID = value
		End Set
	End Property
	Public Property PayeeType As Integer
		Get
			Return mPayeeType
		End Get
		Set(ByVal value As Integer)
			mPayeeType = value
		End Set
	End Property
	Public Property HiddenExpenseGLAccountID As Integer
		Get
			Return mHiddenExpenseGLAccountID
		End Get
		Set(ByVal value As Integer)
			mHiddenExpenseGLAccountID = value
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
	Public Property TransferDate As Date
		Get
			Return mTransferDate
		End Get
		Set(ByVal value As Date)
			mTransferDate = value
		End Set
	End Property
	Public Property Paid As Boolean
		Get
			Return mPaid
		End Get
		Set(ByVal value As Boolean)
			mPaid = value
		End Set
	End Property
	Public Property IsDeleted() As Boolean
		Get
			Return mIsDeleted
		End Get
		Set(ByVal value As Boolean)
			mIsDeleted = value
		End Set
	End Property

	Public Property CombinePayments() As Boolean
		Get
			Return mCombinePayments
		End Get
		Set(ByVal value As Boolean)
			mCombinePayments = value
		End Set
	End Property

End Class
