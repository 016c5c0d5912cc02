' Represents one vendor invoice line item and persists it through a CaliberData.Data helper that
' each constructor creates. An instance is either new (state osStateNew) or filled from a DataRow
' (state osStateNone). Save sends the fields to the SaveInvoiceLineItem procedure, takes the
' generated id for new rows and resets the state, while Delete runs DeleteObject by id. Two
' setters mark the item dirty, and VendorCreditLineItemApplication loads the linked credit
' application on first read. Save, Delete and that load all use the data helper, which Dispose
' releases, so they cannot run after disposal.
Imports CaliberData
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam

Partial Public Class InvoiceLineItem
    Implements IDisposable

    ''' <summary>
    ''' Database key of the line; Save treats zero or a negative value as unsaved and replaces it
    ''' with the generated id.
    ''' </summary>
    Private mLineItemID As Integer
    Private mInvoiceID As Integer
    Private mVendorCodeID As Integer
    Private mVendorCode As String = ""
    Private mShortDescription As String = ""
    Private mLongDescription As String = ""
    Private mExpenseGLAccountID As Integer
    Private mIsBudgetedItem As Boolean = False
    Private mAmount As Decimal
    Private mCostCenterID As Integer
    Private mQuantity As Decimal
    Private mUnitOfMeasure As String = ""
    Private mUnitPrice As Decimal
    Private mIs1099Item As Boolean
    Private mAdjustment As Decimal
    Private mWorkOrderNumber As String = ""
    ''' <summary>
    ''' Both constructors overwrite this default: the first with osStateNew and the DataRow one with
    ''' osStateNone.
    ''' </summary>
    Private mState As AlmeVo.Enums.ObjectStates = AlmeVo.Enums.ObjectStates.osStateNone
    ''' <summary>
    ''' Backs VendorCredit, whose setter keeps mManualVendorCredit True whenever this is set True.
    ''' </summary>
    Private mSystemVendorCredit As Boolean = False
    Private mManualVendorCredit As Boolean = False
    Private mPostingDate As Date
    ''' <summary>
    ''' AmountApplied, PaymentAmount, RemainingBalance, TempIndex, ClientName and
    ''' VendorClientAccountNumber are not among the parameters LoadDBParameterValues builds, so Save
    ''' never writes them.
    ''' </summary>
    Private mAmountApplied As Decimal
    Private mPaymentAmount As Decimal
    Private mRemainingBalance As Decimal
    ''' <summary>
    ''' Data-access helper owned by this item: created in each constructor, used by Save, Delete and
    ''' the credit lookup, and released and set to Nothing by Dispose.
    ''' </summary>
    Private lDT As CaliberData.Data
    Private mUserID As Integer
    Private mRecNextAmount As Decimal
    ''' <summary>
    ''' Cache for VendorCreditLineItemApplication; stays Nothing until the getter finds a row or a
    ''' caller assigns one.
    ''' </summary>
    Private mVendorCreditApplication As APClasses.VendorCreditApplication
    Private mRentalOwnerID As Integer = 0
    Private mRentalUnitID As Integer = 0
    Private mPostingCodeID As Integer = 0
    Private mTempIndex As Integer = 0
    Private mClientName As String = ""
    Private mVendorClientAccountNumber As String = ""

    Public Property LineItemID As Integer
        Get
            Return mLineItemID
        End Get
        Set(value As Integer)
            mLineItemID = value
        End Set
    End Property

    Public Property InvoiceID As Integer
        Get
            Return mInvoiceID
        End Get
        Set(value As Integer)
            mInvoiceID = value
        End Set
    End Property

    Public Property VendorCodeID As Integer
        Get
            Return mVendorCodeID
        End Get
        Set(value As Integer)
            mVendorCodeID = value
        End Set
    End Property
    Public Property VendorCode As String
        Get
            Return mVendorCode
        End Get
        Set(value As String)
            mVendorCode = value
        End Set
    End Property


    Public Property Description As String
        Get
            Return mShortDescription
        End Get
        Set(value As String)
            mShortDescription = value
        End Set
    End Property
    Public Property LongDescription As String
        Get
            Return mLongDescription
        End Get
        Set(value As String)
            mLongDescription = value
        End Set
    End Property

    Public Property ExpenseGLAccountID As Integer
        Get
            Return mExpenseGLAccountID
        End Get
        Set(value As Integer)
            mExpenseGLAccountID = value
        End Set
    End Property

    Public Property IsBudgetedItem As Boolean
        Get
            Return mIsBudgetedItem
        End Get
        Set(value As Boolean)
            mIsBudgetedItem = value
        End Set
    End Property

    Public Property Amount As Decimal
        Get
            Return mAmount
        End Get
        Set(value As Decimal)
            mAmount = value
        End Set
    End Property

    Public Property CostCenterID As Integer
        Get
            Return mCostCenterID
        End Get
        Set(value As Integer)
            mCostCenterID = value
        End Set
    End Property

    Public Property Quantity As Decimal
        Get
            Return mQuantity
        End Get
        Set(value As Decimal)
            mQuantity = value
        End Set
    End Property

    Public Property UnitOfMeasure As String
        Get
            Return mUnitOfMeasure
        End Get
        Set(value As String)
            mUnitOfMeasure = value
        End Set
    End Property

    Public Property UnitPrice As Decimal
        Get
            Return mUnitPrice
        End Get
        Set(value As Decimal)
            mUnitPrice = value
        End Set
    End Property

    Public Property Is1099Item As Boolean
        Get
            Return mIs1099Item
        End Get
        Set(value As Boolean)
            mIs1099Item = value
        End Set
    End Property

    Public Property Adjustment As Decimal
        Get
            Return mAdjustment
        End Get
        Set(value As Decimal)
            mAdjustment = value
        End Set
    End Property

    Public Property WorkOrderNumber As String
        Get
            Return mWorkOrderNumber
        End Get
        Set(value As String)
            mWorkOrderNumber = value
        End Set
    End Property

    Public Property State As AlmeVo.Enums.ObjectStates
        Get
            Return mState
        End Get
        Set(value As AlmeVo.Enums.ObjectStates)
            mState = value
        End Set
    End Property

    Public Property PostingDate As Date
        Get
            Return mPostingDate
        End Get
        Set(value As Date)
            mPostingDate = value
        End Set
    End Property

    Public Property TempIndex As Integer
        Get
            Return mTempIndex
        End Get
        Set(value As Integer)
            mTempIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Setting True also forces ManualVendorCredit True; setting False leaves it alone. Example:
    ''' both False, set VendorCredit True gives both True, then set VendorCredit False gives
    ''' VendorCredit False with ManualVendorCredit still True.
    ''' </summary>
    Public Property VendorCredit As Boolean
        Get
            Return mSystemVendorCredit
        End Get
        Set(value As Boolean)
            mSystemVendorCredit = value
            'if is it is True will automatically set ManualVendorCredit to True.
            If mSystemVendorCredit = True And mManualVendorCredit = False Then
                mManualVendorCredit = True
            End If
        End Set
    End Property
    Public Property ManualVendorCredit As Boolean
        Get
            Return mManualVendorCredit
        End Get
        Set(value As Boolean)
            mManualVendorCredit = value
        End Set
    End Property

    ''' <summary>
    ''' Lazy getter that queries LoadVendorInvoiceCreditDetail by mLineItemID only while the cache
    ''' is Nothing. If the query fails, a message box shows the error and Nothing is returned. If it
    ''' returns no rows, the cache stays Nothing and every later read queries again. When several
    ''' rows come back, each replaces the last, so the final row wins.
    ''' </summary>
    Public Property VendorCreditLineItemApplication As VendorCreditApplication
        Get
            If (mVendorCreditApplication Is Nothing) Then
                Dim ds As New DataSet
                Dim spParams As OleDb.OleDbParameter() = New ArrayList() From {BuildParam(OleDb.OleDbType.Integer,
                                          mLineItemID, "@InvoiceLineItemID", ParameterDirection.Input, 0)}.ToArray(GetType(OleDb.OleDbParameter))
                Dim eMsg As String = ""
                ' The result table is named VC in the DataSet, which is the name the loop reads
                ' back.
                If Not lDT.ExecuteSPFill("[LoadVendorInvoiceCreditDetail]", spParams, "VC", ds, eMsg) Then
                    MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Else
                    For Each drow As DataRow In ds.Tables("VC").Rows
                        ' The credit application gets this item's connection string, URL,
                        ' connection type and user id, so it works against the same data source.
                        mVendorCreditApplication = New VendorCreditApplication(drow, lDT.ConnectionString, lDT.URL,
                                                           lDT.ConnectionType, mUserID)
                    Next
                End If
            End If
            Return mVendorCreditApplication
        End Get
        Set(value As VendorCreditApplication)
            ' Assigning a value fills the cache and skips the query on later reads; assigning
            ' Nothing makes the next read query again.
            mVendorCreditApplication = value
        End Set
    End Property

    Public Property AmountApplied As Decimal
        Get
            Return mAmountApplied
        End Get
        Set(value As Decimal)
            mAmountApplied = value
        End Set
    End Property
    Public Property PaymentAmount As Decimal
        Get
            Return mPaymentAmount
        End Get
        Set(value As Decimal)
            mPaymentAmount = value
        End Set
    End Property
    ''' <summary>
    ''' Declared without an As clause, so the property is Object. Reads return the Decimal field
    ''' boxed, and a written value is converted to Decimal when stored, which throws for text that
    ''' is not numeric.
    ''' </summary>
    Public Property RemainingBalance
        Get
            Return mRemainingBalance
        End Get
        Set(value)
            mRemainingBalance = value
        End Set
    End Property
    Public Property RecNextAmount As Decimal
        Get
            Return mRecNextAmount
        End Get
        Set(value As Decimal)
            mRecNextAmount = value
        End Set
    End Property

    Public Property ClientName As String
        Get
            Return mClientName
        End Get
        Set(value As String)
            mClientName = value
        End Set
    End Property
    Public Property VendorClientAccountNumber As String
        Get
            Return mVendorClientAccountNumber
        End Get
        Set(value As String)
            mVendorClientAccountNumber = value
        End Set
    End Property


    ''' <summary>
    ''' Marks the item dirty only when the value actually changes and the item is in osStateNone; a
    ''' new item stays osStateNew. Example: with state None and value 5, setting 7 gives
    ''' osStateDirty, and setting 7 again changes nothing. Apart from State itself, only this setter
    ''' and PostingCodeID's change mState.
    ''' </summary>
    Public Property RentalOwnerID As Integer
        Get
            Return mRentalOwnerID
        End Get
        Set(value As Integer)
            If Not mRentalOwnerID = value Then
                If mState = AlmeVo.Enums.ObjectStates.osStateNone Then
                    mState = AlmeVo.Enums.ObjectStates.osStateDirty
                End If
            End If
            mRentalOwnerID = value
        End Set
    End Property

    Public Property RentalUnitID As Integer
        Get
            Return mRentalUnitID
        End Get
        Set(value As Integer)
            mRentalUnitID = value
        End Set
    End Property

    ''' <summary>
    ''' Same dirty rule as RentalOwnerID: a changed value moves osStateNone to osStateDirty, and any
    ''' other state is kept.
    ''' </summary>
    Public Property PostingCodeID As Integer
        Get
            Return mPostingCodeID
        End Get
        Set(value As Integer)
            If Not mPostingCodeID = value Then
                If mState = AlmeVo.Enums.ObjectStates.osStateNone Then
                    mState = AlmeVo.Enums.ObjectStates.osStateDirty
                End If
            End If
            mPostingCodeID = value
        End Set
    End Property

    Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByVal UserID As Integer)
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID
        mState = AlmeVo.Enums.ObjectStates.osStateNew
    End Sub
    ''' <summary>
    ''' Loads an existing item from a query row. Columns read without a Contains check must exist in
    ''' the row's table, or the DataRow indexer throws; the guarded ones keep their field defaults
    ''' when absent. Fields are assigned directly, so no setter rules run: a row with VendorCredit
    ''' True and ManualVendorCredit False keeps them that way.
    ''' </summary>
    Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByVal UserID As Integer, ByVal dr As DataRow)
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID
        mLineItemID = iNull(dr("LineItemID"))
        mInvoiceID = iNull(dr("InvoiceID"))
        If dr.Table.Columns.Contains("VendorCodeID") Then mVendorCodeID = iNull(dr("VendorCodeID"))
        If dr.Table.Columns.Contains("VendorCode") Then mVendorCode = sNull(dr("VendorCode"))
        mShortDescription = sNull(dr("Description"))
        If dr.Table.Columns.Contains("LongDescription") Then mLongDescription = sNull(dr("LongDescription"))
        mExpenseGLAccountID = iNull(dr("ExpenseGLAccountID"))
        mAmount = decNull(dr("Amount"))
        mCostCenterID = iNull(dr("CostCenterID"))
        mQuantity = decNull(dr("Quantity"))
        mUnitOfMeasure = sNull(dr("UnitOfMeasure"))
        mUnitPrice = decNull(dr("UnitPrice"))
        mIs1099Item = bNull(dr("Is1099Item"))
        mAdjustment = decNull(dr("Adjustment"))
        mWorkOrderNumber = sNull(dr("WorkOrderNumber"))
        mPostingDate = dNull(dr("PostingDate"))
        mSystemVendorCredit = bNull(dr("VendorCredit"))
        If dr.Table.Columns.Contains("ManualVendorCredit") Then mManualVendorCredit = bNull(dr("ManualVendorCredit"))
        If dr.Table.Columns.Contains("AmountApplied") Then mAmountApplied = decNull(dr("AmountApplied"))
        If dr.Table.Columns.Contains("RemainingBalance") Then mRemainingBalance = decNull(dr("RemainingBalance"))
        If dr.Table.Columns.Contains("RecNextAmount") Then mRecNextAmount = decNull(dr("RecNextAmount"))
        ' The row's ROUnitAccountID and UnitID columns feed RentalOwnerID and RentalUnitID, and
        ' Save sends them back as @ROUnitAccountID and @ROUnitID.
        If dr.Table.Columns.Contains("ROUnitAccountID") Then mRentalOwnerID = iNull(dr("ROUnitAccountID"))
        If dr.Table.Columns.Contains("UnitID") Then mRentalUnitID = iNull(dr("UnitID"))
        If dr.Table.Columns.Contains("PostingCodeID") Then mPostingCodeID = iNull(dr("PostingCodeID"))
        ' Set last so a freshly loaded item counts as unchanged until RentalOwnerID, PostingCodeID
        ' or State alter it.
        mState = AlmeVo.Enums.ObjectStates.osStateNone

    End Sub
    Private Function LoadDBParameterValues() As OleDb.OleDbParameter()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Classes")
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Return New ArrayList() From {
                    BuildParam(OleDb.OleDbType.Integer, mLineItemID, "@LineItemID", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.Integer, mInvoiceID, "@InvoiceID", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.Integer, mVendorCodeID, "@VendorCodeID", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.VarChar, mShortDescription, "@Description", ParameterDirection.Input, 200),
                    BuildParam(OleDb.OleDbType.LongVarChar, mLongDescription, "@LongDescription", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.Integer, mExpenseGLAccountID, "@ExpenseGLAccountID", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.Decimal, mAmount, "@Amount", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.Integer, mCostCenterID, "@CostCenterID", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.Single, mQuantity, "@Quantity", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.VarChar, sNull(mUnitOfMeasure), "@UnitOfMeasure", ParameterDirection.Input, 40),
                    BuildParam(OleDb.OleDbType.Decimal, mUnitPrice, "@UnitPrice", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.Boolean, mIs1099Item, "@Is1099Item", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.Decimal, mAdjustment, "@Adjustment", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.VarChar, sNull(mWorkOrderNumber), "@WorkOrderNumber", ParameterDirection.Input, 100),
                    BuildParam(OleDb.OleDbType.VarChar, sNull(mVendorCode), "@VendorCode", ParameterDirection.Input, 50),
                    BuildParam(OleDb.OleDbType.Boolean, mSystemVendorCredit, "@VendorCredit", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.Boolean, mManualVendorCredit, "@ManualVendorCredit", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.Date, mPostingDate, "@PostingDate", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.[Decimal], mRecNextAmount, "@RecNextAmount", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.Integer, mRentalOwnerID, "@ROUnitAccountID", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.Integer, mRentalUnitID, "@ROUnitID", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.Integer, mPostingCodeID, "@PostingCodeID", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)}.ToArray(GetType(OleDb.OleDbParameter))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Classes")
        End Try
    End Function

    Public Function Save(ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Classes", eMsg)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim spParams As OleDb.OleDbParameter() = LoadDBParameterValues()
            If Not lDT.ExecuteSP("SaveInvoiceLineItem", spParams, eMsg) Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
                Return False
            Else
                'if is a new invoice line item, need to assign the new id.
                If mLineItemID <= 0 Then mLineItemID = iNull(spParams(spParams.Length - 1).Value)
                mState = AlmeVo.Enums.ObjectStates.osStateNone
                Return True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Classes")
        End Try
    End Function
    ''' <summary>
    ''' Removes the item by running DeleteObject with the line item object type, this item's id and
    ''' the user id as one SQL string. Unlike Save it shows no message box, so the caller must
    ''' report eMsg on False. It changes neither the id nor mState, and exceptions are logged and
    ''' rethrown.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Classes", eMsg)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try

            Dim sSQL As String = ""
            sSQL = "EXEC DeleteObject " & iNull(AlmeVo.Enums.ObjectTypes.otVendorInvoiceLineItemID, 1) & ", " & iNull(mLineItemID, 1) & ", " & iNull(mUserID, 1)
            If Not lDT.ExecuteSQL(sSQL, eMsg, Nothing) Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Classes")
        End Try
    End Function

#Region "IDisposable Support"
    ''' <summary>
    ''' Becomes True on the first Dispose call, so repeated calls release nothing further.
    ''' </summary>
    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Classes", disposing)
        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Releases lDT only when disposing is True. An exception from lDT.Dispose is caught
            ' and ignored, leaving lDT set but still letting disposedValue become True. Once lDT
            ' is Nothing, Save, Delete or an uncached credit read would throw
            ' NullReferenceException.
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
            ' Set even when disposing is False, so a later Dispose(True) would no longer release
            ' lDT.
            Me.disposedValue = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, "AP.Classes")
        End Try
    End Sub

    ''' <summary>
    ''' Public entry point: disposes managed resources and tells the garbage collector not to run a
    ''' finalizer for this object.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
