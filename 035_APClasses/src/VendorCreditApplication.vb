' Models one application of a vendor credit memo amount to an invoice or an invoice line item. An
' instance is either built empty or filled from a data row, and it is saved through a stored
' procedure. Each instance creates and owns its own data-access object from the connection
' arguments, and Dispose releases it. CreditMemo loads the parent memo on its first read, using
' the stored memo ID. Save sends every field, reads the new key from the output parameter and
' stores it as ID.
Imports System.Data.OleDb
Imports System.Reflection
Imports CaliberData.Data
Imports CaliberData
Imports CommonObjects
Imports AlmeVo.BuildParam
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports LoggingService
Imports CommonClasses

Partial Public Class VendorCreditApplication
	Implements IDisposable

#Region " Member Variables "
	Private mVendorCreditDetailID As Integer = 0
	Private mCreditMemoID As Integer = 0
	Private mInvoiceID As Integer = 0
	Private mLineItemID As Integer = 0
	Private mAppliedAmount As Decimal = 0
	Private mIsDeleted As Boolean = False
	''' <summary>
	''' Cache for the parent memo. It is filled on the first CreditMemo read or by the setter.
	''' </summary>
	Private mVendorCredit As VendorCreditMemo = Nothing
	''' <summary>
	''' Created by each constructor and set to Nothing by Dispose(True), so CreditMemo and Save must
	''' run before Dispose.
	''' </summary>
	Private lDT As CaliberData.Data
	Private mUserID As Integer
#End Region

#Region " Constructors "
	Public Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As ConnectionTypes, ByVal UserID As Integer)
		lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
		mUserID = UserID
	End Sub

	Public Sub New(ByVal dr As DataRow, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As ConnectionTypes, ByVal UserID As Integer)
		lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
		mUserID = UserID

		' Column names differ from property names: VendorCreditItemID feeds ID and VendorCreditID
		' feeds CreditMemoID. Each read passes 0 as the fallback value.
		mVendorCreditDetailID = iNull(dr("VendorCreditItemID"), 0, True)
		mCreditMemoID = iNull(dr("VendorCreditID"), 0, True)
		mInvoiceID = iNull(dr("InvoiceID"), 0, True)
		mLineItemID = iNull(dr("InvoiceLineItemID"), 0, True)
		mAppliedAmount = decNull(dr("AppliedAmount"), 0, True, Nothing)
		mIsDeleted = bNull(dr("IsDeleted"), 0, True)
	End Sub
#End Region

#Region " Properties "
	Public Property CreditMemo() As VendorCreditMemo
		Get
			' The query runs only while nothing is cached. If the procedure fails, a message box
			' shows the error and Nothing is returned. If it returns no rows, nothing is cached
			' and the next read queries again. If it returns several rows, the last row wins.
			If mVendorCredit Is Nothing Then
				Dim ds As New DataSet
				Dim args As OleDbParameter() = { _
					BuildParam(OleDbType.Integer, mCreditMemoID, "@CreditMemoID", ParameterDirection.Input, 0) _
					}
				Dim SpName As String = "[LoadVendorInvoiceCredit]"
				Dim errMsg As String = ""
				If Not lDT.ExecuteSPFill(SpName, args, "VC", ds, errMsg) Then
					MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
				Else
					For Each dr As DataRow In ds.Tables("VC").Rows
						mVendorCredit = New VendorCreditMemo(dr, lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID)
					Next dr
				End If
			End If

			Return mVendorCredit
		End Get
		Set(ByVal Value As VendorCreditMemo)
			' Replaces the cache without changing mCreditMemoID, so the memo and the stored ID can
			' differ.
			mVendorCredit = Value
		End Set
	End Property

	Public Property CreditMemoID() As Integer
		Get
			Return mCreditMemoID
		End Get
		Set(ByVal Value As Integer)
			mCreditMemoID = Value
		End Set
	End Property

	Public Property InvoiceID() As Integer
		Get
			Return mInvoiceID
		End Get
		Set(ByVal Value As Integer)
			mInvoiceID = Value
		End Set
	End Property

	Public Property LineItemID() As Integer
		Get
			Return mLineItemID
		End Get
		Set(ByVal Value As Integer)
			mLineItemID = Value
		End Set
	End Property

	Public Property AppliedAmount() As Decimal
		Get
			Return mAppliedAmount
		End Get
		Set(ByVal Value As Decimal)
			mAppliedAmount = Value
		End Set
	End Property

	Public Property IsDeleted() As Boolean
		Get
			Return mIsDeleted
		End Get
		Set(ByVal Value As Boolean)
			mIsDeleted = Value
		End Set
	End Property

	Public Property ID() As Integer
		Get
			Return mVendorCreditDetailID
		End Get
		Set(ByVal Value As Integer)
			mVendorCreditDetailID = Value
		End Set
	End Property

#End Region

#Region " Public Methods "
	Public Function Save(ByRef erMsg As String) As Boolean
		MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "AP.Classes", New Object() {erMsg}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			Try
				Dim args As OleDbParameter() = LoadDBParams()
				' On failure, erMsg carries the message set by ExecuteSP. An exception from either
				' step is also turned into False plus its message.
				If Not lDT.ExecuteSP("[SaveVendorCreditApplication]", args, erMsg) Then Return False
				' @NewID is the last parameter, so with eight parameters index 7 holds the key the
				' procedure returned.
				mVendorCreditDetailID = iNull(args(args.Length - 1).Value, 0, True)
			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try
			Return True
		Catch fault As Exception
			MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, fault)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Classes")
		End Try
	End Function


#End Region

#Region " Private Methods "
	Private Function LoadDBParams() As OleDbParameter()
		MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "AP.Classes", False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			' OleDb binds stored procedure parameters by position, so this order must match the
			' procedure. @NewID must stay last because Save reads it by index.
			Dim args As New ArrayList From { _
				BuildParam(OleDbType.Integer, mVendorCreditDetailID, "@VendorCreditItemID", ParameterDirection.Input, 0), _
				BuildParam(OleDbType.Integer, mCreditMemoID, "@VendorCreditID", ParameterDirection.Input, 0), _
				BuildParam(OleDbType.Integer, mInvoiceID, "@InvoiceID", ParameterDirection.Input, 0), _
				BuildParam(OleDbType.Integer, mLineItemID, "@InvoiceLineItemID", ParameterDirection.Input, 0), _
				BuildParam(OleDbType.Decimal, mAppliedAmount, "@AppliedAmount", ParameterDirection.Input, 0), _
				BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0), _
				BuildParam(OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input, 0), _
				BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0) _
				}

			' Passing the element type makes ToArray return an OleDbParameter array, which the
			' DirectCast then accepts.
			Return DirectCast(args.ToArray(GetType(OleDbParameter)), OleDbParameter())

		Catch fault As Exception
			MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, fault)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Classes")
		End Try
	End Function

	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "AP.Classes", New Object() {disposing}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			' The flag makes repeated Dispose calls harmless. Errors from lDT.Dispose are
			' swallowed so that disposal always completes.
			If Not Me.disposedValue Then
				If disposing Then
					Try
						If Not lDT Is Nothing Then
							lDT.Dispose()
							lDT = Nothing
						End If
					Catch ex As Exception
					End Try
				End If
			End If
			Me.disposedValue = True
		Catch fault As Exception
			MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, fault)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Classes")
		End Try
	End Sub

	''' <summary>
	''' This is the public disposal entry point, and it releases the data-access object through
	''' Dispose(True).
	''' </summary>
	Public Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

#Region " IDisposable Support "
	Private disposedValue As Boolean

#End Region


#End Region

End Class
