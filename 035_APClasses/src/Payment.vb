' Represents one accounts-payable payment. It is either built empty for entry or loaded from a
' query row, and it is written through the SavePayment stored procedure using the CaliberData.Data
' instance that each constructor creates. For a payment without an ID, Save inserts the row, reads
' back the new ID and check number, links each invoice in Invoices, and posts GL entries through
' an APTransaction in Post. It then saves again so the row carries the GL transaction ID; a failed
' post clears the payment with ClearPayment. Post also creates AR charges for rental line items
' and, when corporate accounting is allowed, for rows returned per invoice. Void reverses the GL
' side, and every method wraps its body in the same MethodTimeLogger enter, fault-and-rethrow and
' elapsed-time pattern.
Imports Serilog
Imports CaliberData
Imports Common_Objects
Imports CommonClasses
Imports AlmeVo
Imports SharedObjects
Imports LoggingService


Partial Public Class Payment
  Implements IDisposable


  Private mPaymentID As Integer
  Private mClientID As Integer
  Private mPaymentGLAccountID1 As Integer
  Private mPaymentCCID As Integer = 0
  Private mPayeeName As String = ""
  Private mPayeeType As Integer
  Private mPayeeID As Integer
  Private mCheckNumber As Long
  Private mAmount As Decimal
  Private mPaymentDate As Date
  Private mMemo As String = ""
  ''' <summary>
  ''' Starts as an empty Address so LoadDBParams can call ToString even when the row constructor
  ''' found no Address1 column. Assigning Nothing through PayeeAddress would make that ToString call
  ''' throw a NullReferenceException.
  ''' </summary>
  Private mPayeeAddress As New Address()
  Private mPrinted As Boolean
  Private mGLTransactionID As Integer
  ''' <summary>
  ''' Created on demand by Post and Void and set back to Nothing only after they succeed, so after a
  ''' failure the next call reuses the same instance.
  ''' </summary>
  Private mAPTrans As APTransaction
  ''' <summary>
  ''' Data access for every stored procedure this class runs itself. It is created in both
  ''' constructors and released by Dispose; after that, any method that touches it fails with a
  ''' NullReferenceException.
  ''' </summary>
  Private lDT As CaliberData.Data
  ''' <summary>
  ''' Invoices paid by this payment. SaveInvoicePaymentLinks links each one, Post walks their line
  ''' items, and Save lists their numbers when posting fails.
  ''' </summary>
  Dim mInvoices As New ArrayList
  Private mAPBasis As Enums.AccountingBasis
  ''' <summary>
  ''' Command text shared by Save, SaveNoPost, SetQUAVENOPosPay2 and SaveInvoicePaymentLinks, and
  ''' rebuilt before each use. Delete declares its own local instead.
  ''' </summary>
  Private SQL As String = ""
  ''' <summary>
  ''' Filled only by the GetPaymentCheckNumber lookups in Save and SaveNoPost. A payment built from
  ''' a row keeps 0 here until one of them runs, which IsCheckNumberSame depends on.
  ''' </summary>
  Private mPostedCheckNumber As Long
  Private mVoided As Boolean = False
  Private mVoidReason As String = ""
  Private mBatchID As Integer
  Private mReconciled As Boolean = False
  Private mPaymentType As Enums.PaymentTypes = Enums.PaymentTypes.Undefined
  Private mManual As Boolean = False
  Private mFromAPI As Boolean = False
  ''' <summary>
  ''' Left as Nothing until the AppliedPayments getter first reads it.
  ''' </summary>
  Private mARAppliedPayments As ArrayList
  Private mUserID As Integer
  Private mELMENIATransactionID As Integer = 0
  ''' <summary>
  ''' The Avid fields, like Reconciled, VoidReason, AcceptedAPI and the stop-payment properties, are
  ''' loaded from a row but are not among the SavePayment parameters, so saving through this class
  ''' does not write them.
  ''' </summary>
  Private mAvidSubmissionDate As Date
  Private mAvidSubmissionDateOffset As Integer
  Private mAvidSubmissionStatus As String = ""
  Private mAvidVoidable As Boolean = False
  Private mAvidPaymentID As Integer = 0
  Private mAvidIsFinalState As Boolean = False
  Private mAcceptedAPI As Boolean

  ''' <summary>
  ''' Obtained in both constructors. Save, Post and SaveInvoicePaymentLinks tag their entries with
  ''' MethodName and the EventName SavePayment.
  ''' </summary>
  Private _logger As ILogger

#Region "Properties"
  Public Property AppliedPayments As ArrayList
    Get

      ' Reading after a caller has assigned Nothing through the setter simply replaces the list
      ' with a new empty one.
      If mARAppliedPayments Is Nothing Then
        mARAppliedPayments = New ArrayList
      End If
      Return mARAppliedPayments
    End Get
    Set
      mARAppliedPayments = Value
    End Set
  End Property

  ''' <summary>
  ''' Adds ap only if no entry already has the same LineItemID, so the first payment for a line item
  ''' wins and later ones are dropped silently. The type arrays given to GetMethod here and in every
  ''' other method must match the method's signature, or the reflection lookup returns Nothing for
  ''' this overload.
  ''' </summary>
  Public Sub AddAppliedPayment(ap As AppliedPaymentAP)
    MethodTimeLogger.Enter(GetType(Payment).GetMethod("AddAppliedPayment", New Type() {GetType(AppliedPaymentAP)}), "AP.Payments", {ap}, False)
    Dim sw = Stopwatch.StartNew()
    Try
      ' Going through the property instead of the field guarantees the list exists before the
      ' scan.
      For Each ap1 As AppliedPaymentAP In AppliedPayments
        If ap1.LineItemID = ap.LineItemID Then
          Exit Sub
        End If
      Next
      AppliedPayments.Add(ap)
    Catch ex As Exception
      MethodTimeLogger.Fault(GetType(Payment).GetMethod("AddAppliedPayment", New Type() {GetType(AppliedPaymentAP)}), ex)
      ' The fault is logged and the original exception rethrown, so callers still see it, and the
      ' Finally block still records the elapsed time.
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(GetType(Payment).GetMethod("AddAppliedPayment", New Type() {GetType(AppliedPaymentAP)}), sw.ElapsedMilliseconds, "AP.Payments")
    End Try
  End Sub

  Public Property Reconciled As Boolean
    Get
      Return mReconciled
    End Get
    Set
      mReconciled = Value
    End Set
  End Property


  Public Property PaymentID As Integer
    Get
      Return mPaymentID
    End Get
    Set
      mPaymentID = Value
    End Set
  End Property

  Public Property ClientID As Integer
    Get
      Return mClientID
    End Get
    Set
      mClientID = Value
    End Set
  End Property

  Public Property PaymentGLAccountID1 As Integer
    Get
      Return mPaymentGLAccountID1
    End Get
    Set
      mPaymentGLAccountID1 = Value
    End Set
  End Property

  Public Property PaymentCCID As Integer
    Get
      Return mPaymentCCID
    End Get
    Set
      mPaymentCCID = Value
    End Set
  End Property

  Public Property PayeeName As String
    Get
      Return mPayeeName
    End Get
    Set
      mPayeeName = Value
    End Set
  End Property

  Public Property PayeeType As Integer
    Get
      Return mPayeeType
    End Get
    Set
      mPayeeType = Value
    End Set
  End Property

  Public Property PayeeID As Integer
    Get
      Return mPayeeID
    End Get
    Set
      mPayeeID = Value
    End Set
  End Property

  Public Property CheckNumber As Long
    Get
      Return mCheckNumber
    End Get
    Set
      mCheckNumber = Value
    End Set
  End Property

  Public Property PostedCheckNumber As Long
    Get
      Return mPostedCheckNumber
    End Get
    Set
      mPostedCheckNumber = Value
    End Set
  End Property

  Public Property Amount As Decimal
    Get
      Return mAmount
    End Get
    Set
      mAmount = Value
    End Set
  End Property

  Public Property PaymentDate As Date
    Get
      ' Strips the time of day: a stored value with any time returns midnight of the same date,
      ' while the field itself keeps the time. LoadDBParams applies the same truncation to
      ' @PaymentDate.
      Return New Date(mPaymentDate.Year, mPaymentDate.Month, mPaymentDate.Day)
    End Get
    Set
      mPaymentDate = Value
    End Set
  End Property

  Public Property ManualPayment As Boolean
    Get
      Return mManual
    End Get
    Set
      mManual = Value
    End Set
  End Property

  Public Property PaymentType1 As Enums.PaymentTypes
    Get
      Return mPaymentType
    End Get
    Set
      mPaymentType = Value
    End Set
  End Property

  Public Property Memo As String
    Get
      Return mMemo
    End Get
    Set
      mMemo = Value
    End Set
  End Property

  Public Property PayeeAddress As Address
    Get
      Return mPayeeAddress
    End Get
    Set
      mPayeeAddress = Value
    End Set
  End Property

  Public Property Printed As Boolean
    Get
      Return mPrinted
    End Get
    Set
      mPrinted = Value
    End Set
  End Property

  Public Property GLTransactionID As Integer
    Get
      Return mGLTransactionID
    End Get
    Set
      mGLTransactionID = Value
    End Set
  End Property

  Public Property Invoices As ArrayList
    Get
      Return mInvoices
    End Get
    Set
      mInvoices = Value
    End Set
  End Property

  Public Property APBasis As Enums.AccountingBasis
    Get
      Return mAPBasis
    End Get
    Set
      mAPBasis = Value
    End Set
  End Property

  Public Property Voided As Boolean
    Get
      Return mVoided
    End Get
    Set
      mVoided = Value
    End Set
  End Property

  Public Property VoidReason As String
    Get
      Return mVoidReason
    End Get
    Set
      mVoidReason = Value
    End Set
  End Property

  Public Property BatchID As Integer
    Get
      Return mBatchID
    End Get
    Set
      mBatchID = Value
    End Set
  End Property

  Public Property FromAPI As Boolean
    Get
      Return mFromAPI
    End Get
    Set
      mFromAPI = Value
    End Set
  End Property

  Public Property AcceptedAPI As Boolean
    Get
      Return mAcceptedAPI
    End Get
    Set
      mAcceptedAPI = Value
    End Set
  End Property

  Public Property ELMENIATransactionID As Integer
    Get
      Return mELMENIATransactionID
    End Get
    Set
      mELMENIATransactionID = Value
    End Set
  End Property

  Public Property AvidSubmissionDate As Date
    Get
      Return mAvidSubmissionDate
    End Get
    Set
      mAvidSubmissionDate = Value
    End Set
  End Property

  Public Property AvidSubmissionDateOffset As Integer
    Get
      Return mAvidSubmissionDateOffset
    End Get
    Set
      mAvidSubmissionDateOffset = Value
    End Set
  End Property

  Public Property AvidSubmissionStatus As String
    Get
      Return mAvidSubmissionStatus
    End Get
    Set
      mAvidSubmissionStatus = Value
    End Set
  End Property

  Public Property AvidVoidable As Boolean
    Get
      Return mAvidVoidable
    End Get
    Set
      mAvidVoidable = Value
    End Set
  End Property

  Public Property AvidPaymentID As Integer
    Get
      Return mAvidPaymentID
    End Get
    Set
      mAvidPaymentID = Value
    End Set
  End Property

  Public Property AvidIsFinalState As Boolean
    Get
      Return mAvidIsFinalState
    End Get
    Set
      mAvidIsFinalState = Value
    End Set
  End Property

  ''' <summary>
  ''' Has a stop payment been issued with the bank
  ''' </summary>
  Public Property StopPaymentIssued As Boolean
  ''' <summary>
  ''' Date the stop payment was issued
  ''' </summary>
  ''' <returns></returns>
  Public Property StopPaymentDate As Date

  ''' <summary>
  ''' User that issued the stop payment
  ''' </summary>
  ''' <returns></returns>
  Public Property StopPaymentBy As Integer

  ''' <summary>
  ''' Reason stop payment was issued
  ''' </summary>
  ''' <returns></returns>
  Public Property StopPaymentReason As String

#End Region


  ''' <summary>
  ''' Builds an empty payment for entry. Only the user, the manual flag and the payment type are set
  ''' here, so every other field keeps its initializer or its type's default (zero, False, or the
  ''' earliest Date) until it is assigned through the properties.
  ''' </summary>
  Public Sub New(cnString As String, wsURLStr As String, cnType As Enums.ConnectionTypes, UserID As Integer, man As Boolean, pt As Enums.PaymentTypes)
    MyBase.New()
    lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
    mUserID = UserID
    mManual = man
    mPaymentType = pt
    ' Bound to the runtime type, so a derived class logs under its own type.
    _logger = LogService.GetLogger(Me.GetType, Nothing)

  End Sub

  ''' <summary>
  ''' Loads a stored payment from a query row. Columns read without a Contains check must exist,
  ''' because indexing a DataRow by a missing column name throws ArgumentException. The checked
  ''' columns are optional and leave their fields at the defaults when absent.
  ''' </summary>
  Public Sub New(ByVal dr As DataRow, cnString As String, wsURLStr As String, cnType As Enums.ConnectionTypes, UserID As Integer)
    ' Init
    lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
    mUserID = UserID

    mPaymentID = CType(iNull(dr("PaymentID"), 0, True), Integer)
    mClientID = CType(iNull(dr("ClientID"), 0, True), Integer)
    mPaymentGLAccountID1 = CType(iNull(dr("PaymentGLAccountID"), 0, True), Integer)
    If dr.Table.Columns.Contains("PaymentCCID") Then mPaymentCCID = CType(iNull(dr("PaymentCCID"), 0, True), Integer)
    mPayeeName = sNull(dr("PayeeName"), 0, True)
    mPayeeType = CType(iNull(dr("PayeeType"), 0, True), Integer)
    mPayeeID = CType(iNull(dr("PayeeID"), 0, True), Integer)
    mPaymentType = iNull(dr("PaymentType"), 0, True)
    mCheckNumber = CType(iNull64(dr("CheckNumber"), 0, True, Nothing), Long)
    mAmount = CType(decNull(dr("Amount"), 0, True, Nothing), Decimal)
    mPaymentDate = CDate(dNull(dr("PaymentDate"), 0, True))
    mMemo = sNull(dr("Memo"), 0, True)
    ' Address2, City, State, Zip and Country are read only when Address1 exists, so a row that has
    ' Address1 must carry all six columns. Otherwise the default empty Address stays.
    If dr.Table.Columns.Contains("Address1") Then
      mPayeeAddress = New Address("", sNull(dr("Address1"), 0, True), sNull(dr("Address2"), 0, True), sNull(dr("City"), 0, True), sNull(dr("State"), 0, True), sNull(dr("Zip"), 0, True), sNull(dr("Country"), 0, True))
    End If
    mPrinted = CType(bNull(dr("Printed"), 0, True), Boolean)
    mGLTransactionID = CType(iNull(dr("GLTransactionID"), 0, True), Integer)
    mVoided = CType(bNull(dr("Voided"), 0, True), Boolean)
    mBatchID = CType(iNull(dr("BatchID"), 0, True), Integer)
    If dr.Table.Columns.Contains("AcceptedAPI") Then mAcceptedAPI = CType(bNull(dr("AcceptedAPI"), 0, True), Boolean)
    If dr.Table.Columns.Contains("APBasis") Then mAPBasis = iNull(dr("APBasis"), 0, True)
    ' A CheckNumberSeries of -1 or -2 marks the payment as manual. Any other value leaves mManual
    ' at its False default, because nothing else in this constructor sets it; for example, -2
    ' gives True and 5 gives False.
    If iNull(dr("CheckNumberSeries"), 0, True) = -1 Then
      mManual = True
    ElseIf iNull(dr("CheckNumberSeries"), 0, True) = -2 Then
      mManual = True
    End If
    ' Reconciled, FromAPI, VoidReason and ELMENIATransactionID are optional, so queries that omit
    ' them still load.
    If dr.Table.Columns.Contains("Reconciled") Then mReconciled = CType(bNull(dr("Reconciled"), 0, True), Boolean)
    If dr.Table.Columns.Contains("FromAPI") Then mFromAPI = CType(bNull(dr("FromAPI"), 0, True), Boolean)

    If dr.Table.Columns.Contains("VoidReason") Then mVoidReason = sNull(dr("VoidReason"), 0, True)
    If dr.Table.Columns.Contains("ELMENIATransactionID") Then mELMENIATransactionID = CType(iNull(dr("ELMENIATransactionID"), 0, True), Integer)

    ' The stop-payment values go straight into the auto-properties, which have no separate backing
    ' fields here.
    If dr.Table.Columns.Contains("StopPayment") Then StopPaymentIssued = CType(bNull(dr("StopPayment"), 0, True), Boolean)
    If dr.Table.Columns.Contains("StopPaymentDate") Then StopPaymentDate = CType(dNull(dr("StopPaymentDate"), 0, True), Date)
    If dr.Table.Columns.Contains("StopPaymentBy") Then StopPaymentBy = CType(iNull(dr("StopPaymentBy"), 0, True), Integer)
    If dr.Table.Columns.Contains("StopPaymentReason") Then StopPaymentReason = sNull(dr("StopPaymentReason"), 0, True)

    ' The Avid fields come from columns with different names: SubmissionDate,
    ' SubmissionDateOffset, BatchPaymentStatus, AvidPaymentId and IsAvidFinalState.
    If dr.Table.Columns.Contains("SubmissionDate") Then mAvidSubmissionDate = CType(dNull(dr("SubmissionDate"), 0, True), Date)
    If dr.Table.Columns.Contains("SubmissionDateOffset") Then mAvidSubmissionDateOffset = CType(iNull(dr("SubmissionDateOffset"), 0, True), Integer)
    If dr.Table.Columns.Contains("BatchPaymentStatus") Then mAvidSubmissionStatus = sNull(dr("BatchPaymentStatus"), 0, True)
    If dr.Table.Columns.Contains("AvidPaymentId") Then mAvidPaymentID = CType(iNull(dr("AvidPaymentId"), 0, True), Integer)
    If dr.Table.Columns.Contains("IsAvidFinalState") Then mAvidIsFinalState = CType(bNull(dr("IsAvidFinalState"), 0, True), Boolean)
    _logger = LogService.GetLogger(Me.GetType, Nothing)

  End Sub


  Private Function LoadDBParams() As OleDb.OleDbParameter()
    MethodTimeLogger.Enter(GetType(Payment).GetMethod("LoadDBParams", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AP.Payments", False)
    Dim sw = Stopwatch.StartNew()
    Try
      ' @ManualCheckNumSeries receives mPaymentType, the same value sent as @PaymentType, and the
      ' three string parameters are declared with size 400.
      Dim oParam As OleDb.OleDbParameter() = CType((New ArrayList From {
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mPaymentID, "@PaymentID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mPaymentGLAccountID1, "@PaymentGLAccountID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mPaymentCCID, "@PaymentCCID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.VarChar, mPayeeName, "@PayeeName", ParameterDirection.Input, 400),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mPayeeType, "@PayeeType", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mPayeeID, "@PayeeID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mPaymentType, "@PaymentType", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.BigInt, mCheckNumber, "@CheckNumber", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Decimal, mAmount, "@Amount", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Date, New Date(mPaymentDate.Year, mPaymentDate.Month, mPaymentDate.Day), "@PaymentDate", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.VarChar, mMemo, "@Memo", ParameterDirection.Input, 400),
      BuildParam.BuildParam(OleDb.OleDbType.VarChar, mPayeeAddress.ToString, "@PayeeAddress", ParameterDirection.Input, 400),
      BuildParam.BuildParam(OleDb.OleDbType.Boolean, mPrinted, "@Printed", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mGLTransactionID, "@GLTransactionID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mAPBasis, "@APBasis", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Boolean, mVoided, "@Voided", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mBatchID, "@BatchID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Boolean, mManual, "@Manual", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Boolean, mFromAPI, "@FromAPI", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mPaymentType, "@ManualCheckNumSeries", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)}).ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
      Return oParam
    Catch ex As Exception
      MethodTimeLogger.Fault(GetType(Payment).GetMethod("LoadDBParams", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(GetType(Payment).GetMethod("LoadDBParams", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AP.Payments")
    End Try

  End Function

  ''' <summary>
  ''' Stores the payment and returns True on success. Failures show a message box, leave text in
  ''' eMsg and return False; only exceptions raised before the inner Try, such as from LoadDBParams
  ''' or the first log call, propagate. The full insert path runs only when mPaymentID is zero or
  ''' less. For a stored payment, the method makes one SavePayment call and returns, without
  ''' posting, linking invoices or reading the check number. DT is handed to Post, while the
  ''' SavePayment calls use this instance's own lDT.
  ''' </summary>
  Public Function Save(ByRef DT As CaliberData.Data, ByRef eMsg As String) As Boolean
    MethodTimeLogger.Enter(GetType(Payment).GetMethod("Save", New Type() {GetType(CaliberData.Data).MakeByRefType, GetType(String).MakeByRefType}), "AP.Payments", {DT, eMsg}, False)
    Dim sw = Stopwatch.StartNew()
    Try

      Dim idbParam() As OleDb.OleDbParameter

      _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).ForContext("EventName", "SavePayment", False).Information($"Attempting to save payment with Checknumber: {xNullFunctions.sNull(mCheckNumber, 0, True)}")

      ' For consistency - Paymenttype was set to '-1' for manual w/ new series or '-2' for manual w/ existing series
      ' While it seemed ok for ManualNewSeries (-1), it did not match client number series number for
      ' manual w/ existing series (-2).
      If mPaymentType = Enums.PaymentTypes.ManualCheck Then
        mManual = True
      ElseIf mPaymentType = Enums.PaymentTypes.ManualExistingSeries Then
        mManual = False
      End If

      ' Built only after the manual flag is adjusted above, so @Manual carries the adjusted value.
      ' Payment types other than the two tested keep whatever mManual already held.
      idbParam = LoadDBParams()
      Try
        ' Nothing was stored on this failure, so no cleanup runs; the procedure's error text is
        ' both shown and logged.
        If Not lDT.ExecuteSP("SavePayment", idbParam, eMsg) Then
          MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
          _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).ForContext("EventName", "SavePayment", False).Warning($"Failed attempt to execute 'SavePayment' for Checknumber: {xNullFunctions.sNull(mCheckNumber, 0, True)}. Reason {xNullFunctions.sNull(eMsg, 0, True)}")

          Return False
        End If
        If mPaymentID <= 0 Then
          ' The ID comes from @NewID, the last parameter. From here on mPaymentID is positive, so
          ' the ClearPayment calls below and in the Catch target this new row.
          mPaymentID = CType(iNull(idbParam(idbParam.Length - 1).Value, 0, True), Integer)
          SQL = "EXEC GetPaymentCheckNumber " & iNull(mPaymentID, 0, True)
          ' A failed lookup is only logged, and saving carries on to the links and the post.
          If Not lDT.SelectScalarInteger(SQL, mPostedCheckNumber, eMsg) Then
            _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).ForContext("EventName", "SavePayment", False).Warning($"Failed attempt to execute 'GetPaymentCheckNumber' for PaymentId {iNull(mPaymentID, 0, True)}. Reason {eMsg}")
            ' Because of the lack of a posted check number, consider this a failure

            ' Modified 3/4/08 - This should be considered a success as the only thing that would keep
            ' us from returning the check number would be a permission failure
            ' by the user.  This case is more likely to be a system error though,
            ' and we do want to allow users to voucher an invoice even if we 
            ' do not have write permission on the AP tables.
          End If

          ' Save AP Links to Invoices here. We have to Save Payment before we have our ID (PaymentID field) to create the PaymentInvoice link
          SaveInvoicePaymentLinks()

          ' Post receives the caller's DT and runs with detail logging off. If it returns False,
          ' the invoices have already been linked, the stored row is cleared with ClearPayment,
          ' and the user is told to pay the listed invoices again.
          If Not Post(DT, eMsg, False) Then
            ' Void the payment - we couldn't save it and throw an error (recursive call?)
            Dim paramValues = String.Join(vbCrLf, idbParam.Select(Function(param) $"{xNullFunctions.sNull(param.ParameterName, 0, True)}: {xNullFunctions.sNull(param.Value, 0, True)}"))
            ' Every parameter name and value is logged on this path so the failed save can be
            ' traced from the log alone.
            _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).ForContext("EventName", "SavePayment", False).Warning($"Failed attempt to post GL entries for Checknumber {xNullFunctions.sNull(mCheckNumber, 0, True)} and PaymentId {xNullFunctions.iNull(mPaymentID, 0, True)}. Reason {eMsg}{Environment.NewLine}Params: {paramValues}")
            Dim sInvis As String = ""
            For Each inv As Invoice In Invoices
              ' Joins the non-empty invoice numbers, adding "; " after each one except the last
              ' invoice in the list, so invoices A1, B2 and C3 give "A1; B2; C3".
              sInvis &= IIf(inv.InvoiceNumber = "", "", inv.InvoiceNumber & IIf(Invoices.IndexOf(inv) < Invoices.Count - 1, "; ", ""))
            Next
            MsgBox("An error occurred while saving the Applied Payments for this payment. The failed payment(s) have been voided - you will need to pay the following invoices again:" & Environment.NewLine &
              "Vendor: " & PayeeName & Environment.NewLine &
              "Invoices: " & sInvis & Environment.NewLine &
              "The error was: " & eMsg, MsgBoxStyle.Exclamation, "Save Payment Error")

            Dim erMsg = String.Empty
            ' A ClearPayment failure is logged and shown, and Save still returns False because the
            ' payment already failed to post.
            SQL = "EXEC ClearPayment " & iNull(mPaymentID, 1, True) & ", " & iNull(mUserID, 1, True)
            If Not lDT.ExecuteSQL(SQL, erMsg, Nothing) Then
              _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).ForContext("EventName", "SavePayment", False).Warning($"There was an error while voiding the payment. The error was: {erMsg}")
              MsgBox("There was an error while voiding the payment. The error was: " & erMsg, MsgBoxStyle.Exclamation, "Void Payment Error")
            End If
            Return False
          End If
          ' Modified 2/25/09 - Get the CheckNumber assigned when the GL entries are made
          ' We must first get the ID to allow the batch retrieval
          idbParam = LoadDBParams()
          ' The parameters are rebuilt instead of reused, so this second call carries the new
          ' mPaymentID and the mGLTransactionID that Post took from the APTransaction token, not
          ' the zero values sent the first time. No ClearPayment is issued if this call fails.
          If Not lDT.ExecuteSP("SavePayment", idbParam, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")

            Dim paramValues = String.Join(vbCrLf, idbParam.Select(Function(param) $"{xNullFunctions.sNull(param.ParameterName, 0, True)}: {xNullFunctions.sNull(param.Value, 0, True)}"))
            _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).ForContext("EventName", "SavePayment", False).Warning($"Failed attempt to save payment after posting GL entries for PaymentId {xNullFunctions.iNull(mPaymentID, 0, True)}. Params: {paramValues}")
            Return False
          End If
          _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).ForContext("EventName", "SavePayment", False).Information($"Payment with Checknumber: {xNullFunctions.sNull(mCheckNumber, 0, True)} and PaymentId: {xNullFunctions.iNull(mPaymentID, 0, True)} saved successfully.")
        End If
      Catch Ex As Exception
        ' Any exception from the save, link or post steps lands here. eMsg is appended because it
        ' can hold the text left by a step that failed just before.
        Dim Message As String = Ex.Message & " " & eMsg
        Dim paramValues = String.Join(vbCrLf, idbParam.Select(Function(param) $"{xNullFunctions.sNull(param.ParameterName, 0, True)}: {xNullFunctions.sNull(param.Value, 0, True)}"))
        _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).ForContext("EventName", "SavePayment", False).Warning(Ex, $"Error when saving payment with Checknumber {xNullFunctions.sNull(mCheckNumber, 0, True)}. {Message}{Environment.NewLine}Params: {paramValues}. Trace: {Ex.StackTrace}")

        ' Modified 2/23/2010 - Message if only one invoice is paid - Payment not saved
        ' Void it as it exists only in table cccheck, table payment will have a PaymentID of 0
        ' but the money will remain in the account

        If iNull(idbParam(0).Value, 0, True) = 0 AndAlso iNull(idbParam(idbParam.Length - 1).Value, 0, True) > 0 Then
          ' Taken when @PaymentID went in as 0 and @NewID came back positive, meaning the first
          ' SavePayment inserted a row during this call. After the rebuild before the second save,
          ' @PaymentID is nonzero, so exceptions from that point get the plain message instead.
          ' For example, @PaymentID 0 with @NewID 57 clears the payment, while an already stored
          ' payment with ID 57 does not.
          MsgBox("An error occurred while saving the GL entries for this payment. The current payment will be voided, but you may create a new one." & Environment.NewLine &
                 "The error was: " & Message, MsgBoxStyle.Exclamation, "Save Payment Error")
          Dim erMsg = String.Empty
          SQL = "EXEC ClearPayment " & iNull(mPaymentID, 1, True) & ", " & iNull(mUserID, 1, True)
          If Not lDT.ExecuteSQL(SQL, erMsg, Nothing) Then
            _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).ForContext("EventName", "SavePayment", False).Warning($"There was an error while voiding the payment. The error was: {erMsg}")
            MsgBox("There was an error while voiding the payment. The error was: " & erMsg, MsgBoxStyle.Exclamation, "Void Payment Error")
          End If
        Else
          MsgBox("There was an error while saving the payment. The error was: " & Message, MsgBoxStyle.Exclamation, "Save Payment Error")
        End If

        Return False
      End Try
      ' Reached both after the full insert path and after the single update of an already stored
      ' payment.
      Return True
    Catch ex As Exception
      MethodTimeLogger.Fault(GetType(Payment).GetMethod("Save", New Type() {GetType(CaliberData.Data).MakeByRefType, GetType(String).MakeByRefType}), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(GetType(Payment).GetMethod("Save", New Type() {GetType(CaliberData.Data).MakeByRefType, GetType(String).MakeByRefType}), sw.ElapsedMilliseconds, "AP.Payments")
    End Try
  End Function

  Public Function SaveNoPost(ByRef DT As CaliberData.Data, ByRef eMsg As String) As Boolean
    MethodTimeLogger.Enter(GetType(Payment).GetMethod("SaveNoPost", New Type() {GetType(CaliberData.Data).MakeByRefType, GetType(String).MakeByRefType}), "AP.Payments", {DT, eMsg}, False)
    Dim sw = Stopwatch.StartNew()
    Try
      Dim idbParam() = LoadDBParams()
      If Not lDT.ExecuteSP("SavePayment", idbParam, eMsg) Then
        MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
        Return False
      End If
      mPaymentID = CType(iNull(idbParam(idbParam.Length - 1).Value, 0, True), Integer)
      SQL = "EXEC GetPaymentCheckNumber " & iNull(mPaymentID, 1, True)
      lDT.SelectScalarInteger(SQL, mPostedCheckNumber, eMsg)
      Return True
    Catch ex As Exception
      MethodTimeLogger.Fault(GetType(Payment).GetMethod("SaveNoPost", New Type() {GetType(CaliberData.Data).MakeByRefType, GetType(String).MakeByRefType}), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(GetType(Payment).GetMethod("SaveNoPost", New Type() {GetType(CaliberData.Data).MakeByRefType, GetType(String).MakeByRefType}), sw.ElapsedMilliseconds, "AP.Payments")
    End Try
  End Function

  ''' <summary>
  ''' Runs SetQUAVENOPosPay for this payment's ID, so mPaymentID must already be set by a save or by
  ''' the row constructor. The command's success flag and error text are discarded, and the caller
  ''' gets no result.
  ''' </summary>
  Public Sub SetQUAVENOPosPay2()
    MethodTimeLogger.Enter(GetType(Payment).GetMethod("SetQUAVENOPosPay2", New Type() {}), "AP.Payments", False)
    Dim sw = Stopwatch.StartNew()
    Try
      SQL = "EXEC SetQUAVENOPosPay " & iNull(mPaymentID, 1, True)
      lDT.ExecuteSQL(SQL, "", Nothing)
    Catch ex As Exception
      MethodTimeLogger.Fault(GetType(Payment).GetMethod("SetQUAVENOPosPay2", New Type() {}), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(GetType(Payment).GetMethod("SetQUAVENOPosPay2", New Type() {}), sw.ElapsedMilliseconds, "AP.Payments")
    End Try
  End Sub


  ''' <summary>
  ''' Removes the record through DeleteObject, passing the AppliedPayment object type with this
  ''' payment's ID and the user. Nothing in this instance is reset afterwards, so its fields still
  ''' describe the removed payment.
  ''' </summary>
  Public Function Delete(ByRef eMsg As String) As Boolean
    MethodTimeLogger.Enter(GetType(Payment).GetMethod("Delete", New Type() {GetType(String).MakeByRefType}), "AP.Payments", {eMsg}, False)
    Dim sw = Stopwatch.StartNew()
    Try
      Dim SQL As String = ""
      SQL = "EXEC DeleteObject " & Enums.ObjectTypes.AppliedPayment & ", " &
            iNull(mPaymentID, 1, True) & ", " & iNull(mUserID, 1, True)
      ' The command result is returned. On failure any error text is left in eMsg.
      Return lDT.ExecuteSQL(SQL, eMsg, Nothing)
    Catch ex As Exception
      MethodTimeLogger.Fault(GetType(Payment).GetMethod("Delete", New Type() {GetType(String).MakeByRefType}), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(GetType(Payment).GetMethod("Delete", New Type() {GetType(String).MakeByRefType}), sw.ElapsedMilliseconds, "AP.Payments")
    End Try
  End Function

  ''' <summary>
  ''' Posts the payment to the GL and, for a non-negative amount, creates the related AR charges.
  ''' The steps run in order: get payment tokens, post the payment and record mGLTransactionID from
  ''' the token, then handle each invoice. For each invoice it posts rental charges for its line
  ''' items and, when corporate accounting is allowed, the charges returned for that invoice. A
  ''' negative amount skips everything after the token step and still returns True; for example, an
  ''' amount of -25.00 leaves mGLTransactionID unchanged.
  ''' </summary>
  Private Function Post(ByRef DT As CaliberData.Data, ByRef eMsg As String, Optional ByVal detailLogs As Boolean = False) As Boolean
    MethodTimeLogger.Enter(GetType(Payment).GetMethod("Post", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(CaliberData.Data).MakeByRefType, GetType(String).MakeByRefType, GetType(Boolean)}, Nothing), "AP.Payments", {DT, eMsg, detailLogs}, False)
    Dim sw = Stopwatch.StartNew()
    Try
      If mAPTrans Is Nothing Then
        mAPTrans = New APTransaction(Me, lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID)
      End If

      ' DT, not lDT, is used for the token request and for the corporate lookup below, while the
      ' AR posts inside the helper methods use lDT.
      If mAPTrans.GetPaymentTokens(DT, eMsg, detailLogs) Then
        If detailLogs Then
          _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).ForContext("EventName", "SavePayment", False).Warning(String.Format("Method 'GetPaymentTokens' executed successfully for PaymentId {0}.", xNullFunctions.iNull(mPaymentID, 0, True), eMsg))
        End If

        If mAmount >= 0 Then
          If Not mAPTrans.PostPayment(eMsg, 1) Then
            MsgBox("An error occurred while attempting to post this payment to the GL." &
                   "  The error was:  " & eMsg, MsgBoxStyle.Exclamation, "GL Post Error")
            _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).ForContext("EventName", "SavePayment", False).Warning($"Failed attempt to post AP-Transactions for PaymentId {xNullFunctions.iNull(mPaymentID, 0, True)}. Reason {eMsg}")
            Return False
          End If
          ' The token ID becomes the payment's GL transaction ID, which Save then writes back
          ' through its second SavePayment call.
          mGLTransactionID = mAPTrans.TokenID


          'loop through the invoices that were paid and post the transaction pairs

          For Each _invoice As Invoice In Invoices


            ' Create the rental AR transaction and relationship data
            '
            For Each ili As InvoiceLineItem In _invoice.LineItems
              ' Both the rental owner and the posting code must be nonzero; a line with either at
              ' zero gets no rental charge. The first failing line ends Post with False before
              ' later lines or invoices are processed, and mAPTrans is not reset.
              If ili.RentalOwnerID <> 0 And ili.PostingCodeID <> 0 Then
                If BuildAndPostRentalARTransactionCharge(ili, eMsg) = False Then
                  Return False
                End If
              End If
            Next

            ' Create the AR transaction and relationship data for corp client accounting
            '
            Try
              ' Exceptions in this block are logged per invoice and swallowed, so one invoice's
              ' failure does not stop the others or change Post's result. A False from the fill
              ' just skips this invoice, and each row's charge result does not affect the outcome.
              If Globals.gMgmtCoAllowCorporateAccounting Then

                Dim dbParam As OleDb.OleDbParameter() = CType((New ArrayList From {
                            BuildParam.BuildParam(OleDb.OleDbType.Integer, _invoice.InvoiceID, "@InvoiceID", ParameterDirection.Input, 0)}).ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

                Dim ds As New DataSet
                If DT.ExecuteSPFill("[MCB_GetPaymentTransactionInfo]", dbParam, "TI", ds, eMsg) Then

                  For Each oDR As DataRow In ds.Tables("TI").Rows()
                    BuildAndPostMCBARTransactionCharge(oDR, eMsg)
                  Next
                End If
              End If

            Catch ex As Exception
              _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).ForContext("EventName", "SavePayment", False).Warning(ex, String.Format("Failed attempt to execute 'MCB_GetPaymentTransactionInfo' for PaymentId {0} and InvoiceId {1}. Reason {2}", xNullFunctions.iNull(mPaymentID, 0, True), xNullFunctions.iNull(_invoice.InvoiceID, 0, True), ex.Message))
            End Try

          Next

        End If
      Else
        ' Reached when tokens cannot be obtained; PostPayment has not run on this path, and
        ' mAPTrans is kept for the next call.
        MsgBox("An error occurred while attempting to post this payment to the GL. The error was: " & eMsg,
               MsgBoxStyle.Exclamation, "GL Post Error")
        _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).ForContext("EventName", "SavePayment", False).Warning($"Failed attempt to post payment to GL for PaymentId {xNullFunctions.iNull(mPaymentID, 0, True)}. Reason {eMsg}")
        Return False
      End If
      ' We're done with mAPTrans - null it out! In the event that we
      ' are saving the same payment over and over
      ' again, we don't want to keep trying to post it -
      ' we just want to clear it
      mAPTrans = Nothing
      Return True

    Catch ex As Exception
      MethodTimeLogger.Fault(GetType(Payment).GetMethod("Post", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(CaliberData.Data).MakeByRefType, GetType(String).MakeByRefType, GetType(Boolean)}, Nothing), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(GetType(Payment).GetMethod("Post", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(CaliberData.Data).MakeByRefType, GetType(String).MakeByRefType, GetType(Boolean)}, Nothing), sw.ElapsedMilliseconds, "AP.Payments")
    End Try
  End Function


  ''' <summary>
  ''' Posts one AR charge for a row from MCB_GetPaymentTransactionInfo. The amount is negated and
  ''' UnitAccountID is the paying client's ID made negative, so an Amount of 150.00 for ClientID 12
  ''' posts -150.00 against unit account -12. The transaction's ClientID comes from the row's
  ''' MCBClientID. Any exception becomes erMsg and a False result instead of propagating.
  ''' </summary>
  Private Function BuildAndPostMCBARTransactionCharge(ByVal dr As DataRow, ByRef erMsg As String) As Boolean
    MethodTimeLogger.Enter(GetType(Payment).GetMethod("BuildAndPostMCBARTransactionCharge", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(DataRow), GetType(String).MakeByRefType}, Nothing), "AP.Payments", {dr, erMsg}, False)
    Dim sw = Stopwatch.StartNew()
    Try
      Try
        Dim wAcctId As Integer = 0
        Dim pc As CaliberData.PostingCode = Nothing
        Dim wCostCenterId As Integer

        wAcctId = CType(iNull(dr("TAcctID"), 0, True), Integer)
        ' The same row also feeds the PostingCode constructor.
        pc = New CaliberData.PostingCode(dr)
        wCostCenterId = CType(iNull(dr("ILICostCenterID"), 0, True), Integer)

        If pc IsNot Nothing Then

          Dim wTransCharge As New Common_Objects.ARTransaction

          wTransCharge.ACH = False
          wTransCharge.Amount = decNull(dr("Amount"), 0, True, Nothing) * -1
          wTransCharge.ARBasis = CType(iNull(dr("ARBasis"), 0, True), Enums.AccountingBasis)
          wTransCharge.BatchID = 0
          wTransCharge.CCID = wCostCenterId
          wTransCharge.ClientID = iNull(dr("MCBClientID"), 0, True)

          wTransCharge.CostCenterID = wCostCenterId
          wTransCharge.Description = sNull(dr("ILIDescription"), 0, True)
          wTransCharge.GroupID = 0
          wTransCharge.PostingCode = pc
          wTransCharge.PostingCodeID = iNull(dr("PostingCodeID"), 0, True)
          wTransCharge.PostingDate = Me.PaymentDate
          wTransCharge.Source = Enums.TransactionSources.MCB
          wTransCharge.TAcctID = wAcctId
          wTransCharge.UnitAccountID = Me.ClientID * -1
          wTransCharge.RefundInvoiceID = iNull(dr("InvoiceID"), 0, True)

          ' Each charge gets its own TransactionProcess keyed by the line item's cost center, so
          ' charges from separate rows post in separate processes.
          Dim wTProc As New Common_Objects.TransactionProcess(wCostCenterId)

          ' Build the assoc entries
          wTProc.ARTransactions.Add(wTransCharge)
          wTProc.Description = wTransCharge.Description

          ' Uses the field, so this date keeps any time of day, whereas the charge's PostingDate
          ' above comes from the property and is truncated to midnight.
          wTProc.PostingDate = Me.mPaymentDate

          ' A False from PostAR becomes this method's result, though Post does not act on it for
          ' these rows.
          If wTProc.PostAR(lDT, 0, erMsg, False) = False Then
            Return False
          End If
        End If
      Catch ex As Exception
        erMsg = ex.Message
        Return False
      End Try

      Return True
    Catch ex As Exception
      MethodTimeLogger.Fault(GetType(Payment).GetMethod("BuildAndPostMCBARTransactionCharge", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(DataRow), GetType(String).MakeByRefType}, Nothing), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(GetType(Payment).GetMethod("BuildAndPostMCBARTransactionCharge", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(DataRow), GetType(String).MakeByRefType}, Nothing), sw.ElapsedMilliseconds, "AP.Payments")
    End Try
  End Function

  ''' <summary>
  ''' Posts one rental AR charge for an invoice line item and records which line produced it. Only
  ''' lines with a positive Amount do anything; zero or negative amounts return True with nothing
  ''' posted. The supporting data comes from GetRentalAPChargeItemInfo, and when it returns no rows
  ''' pc stays Nothing and the method returns True without posting.
  ''' </summary>
  Private Function BuildAndPostRentalARTransactionCharge(ByVal ili As InvoiceLineItem, ByRef erMsg As String) As Boolean
    MethodTimeLogger.Enter(GetType(Payment).GetMethod("BuildAndPostRentalARTransactionCharge", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(InvoiceLineItem), GetType(String).MakeByRefType}, Nothing), "AP.Payments", {ili, erMsg}, False)
    Dim sw = Stopwatch.StartNew()
    Try
      Try
        If ili.Amount > 0 Then
          Dim ds As New DataSet

          ' First fetch the data elements needed for transaction creation
          Dim dbParam As OleDb.OleDbParameter() = CType((New ArrayList From {
                 BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0),
                 BuildParam.BuildParam(OleDb.OleDbType.Integer, ili.RentalOwnerID, "@UnitAccountID", ParameterDirection.Input, 0),
                 BuildParam.BuildParam(OleDb.OleDbType.Integer, ili.RentalUnitID, "@UnitID", ParameterDirection.Input, 0),
                 BuildParam.BuildParam(OleDb.OleDbType.Integer, ili.PostingCodeID, "@PostingCodeID", ParameterDirection.Input, 0)}).ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

          ' A failed lookup returns False with erMsg set by ExecuteSPFill, which makes Post stop.
          If lDT.ExecuteSPFill("[GetRentalAPChargeItemInfo]", dbParam, "Info", ds, erMsg) = False Then
            Return False
          End If

          Dim costCenterId As Integer = 0
          Dim groupId As Integer = 0
          Dim acctId As Integer = 0
          Dim wRentalIdentifier As String = ""
          Dim wIsOwner As Boolean = False
          Dim pc As CaliberData.PostingCode = Nothing
          Dim wARTrans As Common_Objects.ARTransaction
          ' Exit For keeps only the first row's values.
          For Each oDR As DataRow In ds.Tables("Info").Rows()

            costCenterId = CInt(iNull(oDR("CostCenterID"), 0, True))
            groupId = CInt(iNull(oDR("GroupID"), 0, True))
            acctId = iNull(oDR("TAcctID"), 0, True)
            wRentalIdentifier = sNull(oDR("RentalIdentifier"), 0, True)
            wIsOwner = CType(bNull(oDR("IsOwner"), 0, True), Boolean)
            pc = New CaliberData.PostingCode(oDR)
            Exit For
          Next

          If pc IsNot Nothing Then

            wARTrans = New Common_Objects.ARTransaction()
            wARTrans.ACH = False
            ' The line amount is posted as is, unlike the corporate charge, which negates its
            ' amount.
            wARTrans.Amount = ili.Amount
            ' The AR basis is looked up for the client on each call instead of being read from the
            ' row.
            wARTrans.ARBasis = Functions.GetClientARBasis(ClientID, lDT)
            wARTrans.BatchID = 0
            wARTrans.CCID = costCenterId
            wARTrans.ClientID = ClientID
            wARTrans.CostCenterID = costCenterId
            ' The rental identifier is appended only for owners with a non-empty identifier. A
            ' description of Repair with identifier Unit 4 becomes "Repair Unit 4" for an owner
            ' and stays "Repair" otherwise.
            wARTrans.Description = ili.Description & IIf(wIsOwner, IIf(wRentalIdentifier = "", "", " " & wRentalIdentifier), "")
            wARTrans.GroupID = groupId
            wARTrans.PostingCode = pc
            wARTrans.PostingCodeID = ili.PostingCodeID
            wARTrans.PostingDate = PaymentDate

            wARTrans.Source = Enums.TransactionSources.LateChargeCollection
            wARTrans.TAcctID = acctId
            ' The unit account is the rental owner here, not the negated client ID that corporate
            ' charges use.
            wARTrans.UnitAccountID = ili.RentalOwnerID

            ' Link this rental charge to the AP invoice in which it is linked
            wARTrans.RefundInvoiceID = ili.InvoiceID

            ' Create a new Transaction Process
            Dim tp As New Common_Objects.TransactionProcess(costCenterId)

            ' Add the assoc AR charge to the transaction process to be posted in its own group
            tp.ARTransactions.Add(wARTrans)

            ' The link below reads wARTrans.ID after this post, so the order of these two steps
            ' must stay.
            If tp.PostAR(lDT, 0, erMsg, False) = False Then
              Return False
            End If

            dbParam = CType((New ArrayList From {
              BuildParam.BuildParam(OleDb.OleDbType.Integer, wARTrans.ID, "@ARTransactionID", ParameterDirection.Input, 0),
              BuildParam.BuildParam(OleDb.OleDbType.Integer, ili.InvoiceID, "@InvoiceID", ParameterDirection.Input, 0),
              BuildParam.BuildParam(OleDb.OleDbType.Integer, ili.LineItemID, "@LineItemID", ParameterDirection.Input, 0)}).ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

            ' A failed link returns False after the AR charge has already been posted.
            If lDT.ExecuteSP("[SaveRentalTransactionLink]", dbParam, erMsg) = False Then
              Return False
            End If
          End If

        End If
      Catch ex As Exception
        erMsg = ex.Message
        Return False
      End Try
      Return True
    Catch ex As Exception
      MethodTimeLogger.Fault(GetType(Payment).GetMethod("BuildAndPostRentalARTransactionCharge", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(InvoiceLineItem), GetType(String).MakeByRefType}, Nothing), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(GetType(Payment).GetMethod("BuildAndPostRentalARTransactionCharge", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(InvoiceLineItem), GetType(String).MakeByRefType}, Nothing), sw.ElapsedMilliseconds, "AP.Payments")
    End Try
  End Function

  ''' <summary>
  ''' Reverses the payment's GL entries as of PostingDate through an APTransaction, then sets
  ''' mGLTransactionID from mTokenID and writes a Void log entry carrying reason. It does not set
  ''' Voided or VoidReason on this object. On any failure, mAPTrans is kept for the next call.
  ''' </summary>
  Public Function Void(PostingDate As Date, mTokenID As Integer, reason As String, ByRef eMsg As String) As Boolean
    MethodTimeLogger.Enter(GetType(Payment).GetMethod("Void", New Type() {GetType(Date), GetType(Integer), GetType(String), GetType(String).MakeByRefType}), "AP.Payments", {PostingDate, mTokenID, reason, eMsg}, False)
    Dim sw = Stopwatch.StartNew()
    Try
      If mAPTrans Is Nothing Then
        mAPTrans = New APTransaction(Me, lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID)
      End If
      If mAPTrans.GetNewToken(mTokenID, eMsg) Then
        If Not mAPTrans.VoidPayment(PostingDate, mTokenID, eMsg) Then
          MsgBox("An error occurred while attempting to void this payment to the GL.  The error was:  " & eMsg, MsgBoxStyle.Exclamation, "GL Void Error")
          Return False
        End If
        ' mTokenID is read after GetNewToken and VoidPayment have used it, so whatever value it
        ' holds once they finish is what mGLTransactionID receives.
        mGLTransactionID = mTokenID
        Functions.WriteLog(Enums.LogRefTypes.Payment, mPaymentID, "Void", reason, lDT)
      Else
        MsgBox("An error occurred while attempting to void this payment to the GL.  The error was:  " & eMsg, MsgBoxStyle.Exclamation, "GL Void Error")
        Return False
      End If
      ' We're done with mAPTrans - null it out
      mAPTrans = Nothing
      Return True
    Catch ex As Exception
      MethodTimeLogger.Fault(GetType(Payment).GetMethod("Void", New Type() {GetType(Date), GetType(Integer), GetType(String), GetType(String).MakeByRefType}), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(GetType(Payment).GetMethod("Void", New Type() {GetType(Date), GetType(Integer), GetType(String), GetType(String).MakeByRefType}), sw.ElapsedMilliseconds, "AP.Payments")
    End Try
  End Function

  Public Function IsCheckNumberSame() As Boolean
    MethodTimeLogger.Enter(GetType(Payment).GetMethod("IsCheckNumberSame", New Type() {}), "AP.Payments", False)
    Dim sw = Stopwatch.StartNew()
    Try
      ' Compares the object's check number with the one read back by GetPaymentCheckNumber.
      ' Because mPostedCheckNumber is filled only by Save or SaveNoPost, a payment loaded from a
      ' row and not saved since returns True only when its CheckNumber is 0.
      Return (mCheckNumber = mPostedCheckNumber)
    Catch ex As Exception
      MethodTimeLogger.Fault(GetType(Payment).GetMethod("IsCheckNumberSame", New Type() {}), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(GetType(Payment).GetMethod("IsCheckNumberSame", New Type() {}), sw.ElapsedMilliseconds, "AP.Payments")
    End Try
  End Function

  ''' <summary>
  ''' Links every invoice in mInvoices to mPaymentID through SaveInvoicePaymentLink, one command per
  ''' invoice, so it needs the ID that Save assigns first. A failed link is only logged: the loop
  ''' continues, nothing is returned, and the text in wErr goes unreported. An invoice listed twice
  ''' is sent twice.
  ''' </summary>
  Private Sub SaveInvoicePaymentLinks()
    MethodTimeLogger.Enter(GetType(Payment).GetMethod("SaveInvoicePaymentLinks", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AP.Payments", False)
    Dim sw = Stopwatch.StartNew()
    Try
      _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod, False).ForContext("EventName", "SavePayment", False).Information($"Executing 'SaveInvoicePaymentLink' for PaymentId {xNullFunctions.iNull(mPaymentID, 1, True)}.")

      Dim wErr As String = ""

      For Each inv As Invoice In mInvoices
        SQL = "SaveInvoicePaymentLink " & iNull(inv.InvoiceID, 1, True) & ", " &
              iNull(mPaymentID, 1, True)
        If lDT.ExecuteSQL(SQL, wErr, Nothing) = False Then
          _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod, False).ForContext("EventName", "SavePayment", False).Warning($"Failed attempt to execute 'SaveInvoicePaymentLink' for PaymentId {xNullFunctions.iNull(mPaymentID, 0, True)} and InvoiceId {xNullFunctions.iNull(inv.InvoiceID, 0, True)}.")
        End If
      Next
    Catch ex As Exception
      MethodTimeLogger.Fault(GetType(Payment).GetMethod("SaveInvoicePaymentLinks", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(GetType(Payment).GetMethod("SaveInvoicePaymentLinks", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "AP.Payments")
    End Try
  End Sub

#Region "IDisposable Support"
  Private disposedValue As Boolean ' To detect redundant calls

  ' IDisposable
  Protected Overridable Sub Dispose(disposing As Boolean)
    ' Releases lDT at most once, and only when called with disposing True; any exception from its
    ' Dispose is swallowed. disposedValue is set even when disposing is False, so a later
    ' Dispose(True) skips lDT.
    MethodTimeLogger.Enter(GetType(Payment).GetMethod("Dispose", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), "AP.Payments", {disposing}, False)
    Dim sw = Stopwatch.StartNew()
    Try
      If Not Me.disposedValue Then
        If disposing Then
          Try
            If lDT IsNot Nothing Then
              lDT.Dispose()
              lDT = Nothing
            End If
          Catch ex As Exception

          End Try
        End If
      End If
      Me.disposedValue = True
    Catch ex As Exception
      MethodTimeLogger.Fault(GetType(Payment).GetMethod("Dispose", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(GetType(Payment).GetMethod("Dispose", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), sw.ElapsedMilliseconds, "AP.Payments")
    End Try
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

#End Region

  ''' <summary>
  ''' Builds an invariant-culture summary, so the amount shows two decimals with a period and the
  ''' date as year-month-day whatever the thread culture is; an Amount of 1234.5 prints as 1234.50.
  ''' An empty or Nothing payee name shows as (none).
  ''' </summary>
  Public Overrides Function ToString() As String
    MethodTimeLogger.Enter(GetType(Payment).GetMethod("ToString", New Type() {}), "AP.Payments", False)
    Dim sw = Stopwatch.StartNew()
    Try
      Dim s As String
      Try
        Dim payeeStr As String = If(String.IsNullOrEmpty(mPayeeName), "(none)", mPayeeName)
        s = String.Format(System.Globalization.CultureInfo.InvariantCulture,
                  "Payment[ID={0}, ClientID={1}, Payee={2} (ID {3}), Check#={4}, Amount={5:0.00}, PaymentDate={6:yyyy-MM-dd}, Type={7}]",
                  mPaymentID, mClientID, payeeStr, mPayeeID, mCheckNumber, mAmount, mPaymentDate, mPaymentType)
      Catch ex As Exception
        ' The fallback uses only the integer ID, so it still returns text when the full format
        ' throws.
        s = "Payment[ID=" & mPaymentID.ToString() & "]"
      End Try
      Return s
    Catch ex As Exception
      MethodTimeLogger.Fault(GetType(Payment).GetMethod("ToString", New Type() {}), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(GetType(Payment).GetMethod("ToString", New Type() {}), sw.ElapsedMilliseconds, "AP.Payments")
    End Try
  End Function
End Class
