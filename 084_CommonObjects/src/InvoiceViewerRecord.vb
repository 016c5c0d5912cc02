' Holds one invoice row for display and payment handling. It is filled either property by property
' or from a DataRow plus an optional insurance table. The DataRow constructor copies the columns
' into fields and lets a non-empty CheckPayeeName replace PayeeName. It also reduces the payment
' type to a fixed set of values, strips the time from the posting date and, for insurance payees,
' scans the insurance rows to decide whether payments are held. InsurancePaymentHold and
' PaymentTypeID have no setters, so only that constructor gives them values, and the row it was
' built from stays reachable through MyDataRow.
Imports AlmeVo.DateTime

Public Class InvoiceViewerRecord
    Private mClientName As String
    ''' <summary>
    ''' Starts as an empty string so ClientCode still has a value when the source row has no
    ''' ClientCode column.
    ''' </summary>
    Private mClientCode As String = ""
    Private mClientID As Integer

    Private mPayeeName As String
    Private mPayeeType As AlmeVo.Enums.ObjectTypes
    Private mPayeeID As Integer

    Private mInvoiceNumber As String
    Private mInvoiceID As Integer
    Private mInvoiceDate, mInvoiceDueDate As Date

    Private mStatus As AlmeVo.Enums.InvoiceStatuses

    Private mInvoiceAmount As Decimal
    Private mRemainingBalance As Decimal

    Private mBankAccountID As Integer
    ''' <summary>
    ''' Stays 0 unless the source row carries a PaymentCCID column.
    ''' </summary>
    Private mBankCCID As Integer = 0

    Private mCombinePayments As Boolean
    Private mAPBasis As AlmeVo.Enums.AccountingBasis
    Private mAPAccountID As Integer
    Private mPostingDate As Date
    ''' <summary>
    ''' Set only by the DataRow constructor's insurance scan, so it is False after the parameterless
    ''' constructor.
    ''' </summary>
    Private bInsurancePaymentHold As Boolean = False
    ''' <summary>
    ''' With the parameterless constructor this keeps the enum's default of 0, because the
    ''' normalization in the DataRow constructor never runs.
    ''' </summary>
    Private mPaymentTypeID As AlmeVo.Enums.PaymentTypes

    Public Property APBasis() As AlmeVo.Enums.AccountingBasis
        Get
            Return mAPBasis
        End Get
        Set(ByVal Value As AlmeVo.Enums.AccountingBasis)
            mAPBasis = Value
        End Set
    End Property

    Public Property ClientName() As String
        Get
            Return mClientName
        End Get
        Set(ByVal Value As String)
            mClientName = Value
        End Set
    End Property
    Public Property ClientCode() As String
        Get
            Return mClientCode
        End Get
        Set(ByVal Value As String)
            mClientCode = Value
        End Set
    End Property

    ''' <summary>
    ''' The row passed to the DataRow constructor, kept as given; it is Nothing when the
    ''' parameterless constructor was used.
    ''' </summary>
    Private mDR As DataRow
    Public ReadOnly Property MyDataRow() As DataRow
        Get
            Return mDR
        End Get
    End Property

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property

    Private mExpenseGLAccountID As Integer = 0
    Public Property ExpenseGLAccountID() As Integer
        Get
            Return mExpenseGLAccountID
        End Get
        Set(ByVal value As Integer)
            mExpenseGLAccountID = value
        End Set
    End Property

    Public Property PayeeName() As String
        Get
            Return mPayeeName
        End Get
        Set(ByVal Value As String)
            mPayeeName = Value
        End Set
    End Property
    Public Property PayeeType() As AlmeVo.Enums.ObjectTypes
        Get
            Return mPayeeType
        End Get
        Set(ByVal Value As AlmeVo.Enums.ObjectTypes)
            mPayeeType = Value
        End Set
    End Property
    Public Property PayeeID() As Integer
        Get
            Return mPayeeID
        End Get
        Set(ByVal Value As Integer)
            mPayeeID = Value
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

    Public Property InvoiceNumber() As String
        Get
            Return mInvoiceNumber
        End Get
        Set(ByVal Value As String)
            mInvoiceNumber = Value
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
    Public Property InvoiceDate() As Date
        Get
            Return mInvoiceDate
        End Get
        Set(ByVal Value As Date)
            mInvoiceDate = Value
        End Set
    End Property
    Public Property InvoiceDueDate() As Date
        Get
            Return mInvoiceDueDate
        End Get
        Set(ByVal Value As Date)
            mInvoiceDueDate = Value
        End Set
    End Property
    Public Property Status() As AlmeVo.Enums.InvoiceStatuses
        Get
            Return mStatus
        End Get
        Set(ByVal Value As AlmeVo.Enums.InvoiceStatuses)
            mStatus = Value
        End Set
    End Property

    Public Property InvoiceAmount() As Decimal
        Get
            Return mInvoiceAmount
        End Get
        Set(ByVal Value As Decimal)
            mInvoiceAmount = Value
        End Set
    End Property
    Public Property RemainingBalance() As Decimal
        Get
            Return mRemainingBalance
        End Get
        Set(ByVal Value As Decimal)
            mRemainingBalance = Value
        End Set
    End Property

    Public Property BankAccountID() As Integer
        Get
            Return mBankAccountID
        End Get
        Set(ByVal Value As Integer)
            mBankAccountID = Value
        End Set
    End Property
    Public Property BankAccountCCID() As Integer
        Get
            Return mBankCCID
        End Get
        Set(ByVal Value As Integer)
            mBankCCID = Value
        End Set
    End Property

    Public Property APAccountID() As Integer
        Get
            Return mAPAccountID
        End Get
        Set(ByVal Value As Integer)
            mAPAccountID = Value
        End Set
    End Property
    Public Property CombinePayments() As Boolean
        Get
            Return mCombinePayments
        End Get
        Set(ByVal Value As Boolean)
            mCombinePayments = Value
        End Set
    End Property

    Public ReadOnly Property InsurancePaymentHold() As Boolean
        Get
            Return bInsurancePaymentHold
        End Get
    End Property

    Public ReadOnly Property PaymentTypeID() As AlmeVo.Enums.PaymentTypes
        Get
            Return mPaymentTypeID
        End Get
    End Property

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Every column read without a Columns.Contains check must exist in dr.Table, or dr.Item
    ''' throws. ClientCode, PaymentCCID, PaymentTypeID and PostingDate are optional. dtIns may be
    ''' Nothing, which skips the insurance hold check.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal dtIns As DataTable)
        mDR = dr
        mClientName = AlmeVo.xNullFunctions.sNull(dr.Item("ClientName"))
        If dr.Table.Columns.Contains("ClientCode") Then
            mClientCode = AlmeVo.xNullFunctions.sNull(dr.Item("ClientCode"))
        End If
        mClientID = AlmeVo.xNullFunctions.iNull(dr.Item("ClientID"))
        mPayeeName = AlmeVo.xNullFunctions.sNull(dr.Item("PayeeName"))
        ' CheckPayeeName wins whenever it is non-empty, so a row with PayeeName set and
        ' CheckPayeeName blank keeps PayeeName.
        If AlmeVo.xNullFunctions.sNull(dr.Item("CheckPayeeName")) <> "" Then mPayeeName = AlmeVo.xNullFunctions.sNull(dr.Item("CheckPayeeName"))
        ' Integer column values are assigned straight into enum fields here and below, relying on
        ' implicit conversion.
        mPayeeType = AlmeVo.xNullFunctions.iNull(dr.Item("PayeeType"))
        mPayeeID = AlmeVo.xNullFunctions.iNull(dr.Item("PayeeID"))
        mInvoiceNumber = AlmeVo.xNullFunctions.sNull(dr.Item("InvoiceNumber"))
        mInvoiceID = AlmeVo.xNullFunctions.iNull(dr.Item("InvoiceID"))
        mInvoiceDate = AlmeVo.xNullFunctions.dNull(dr.Item("InvoiceDate"))
        mInvoiceDueDate = AlmeVo.xNullFunctions.dNull(dr.Item("DueDate"))
        mInvoiceAmount = AlmeVo.xNullFunctions.decNull(dr.Item("InvoiceAmount"))
        mRemainingBalance = AlmeVo.xNullFunctions.decNull(dr.Item("RemainingBalance"))
        mBankAccountID = AlmeVo.xNullFunctions.iNull(dr.Item("BankAccountID"))
        If dr.Table.Columns.Contains("PaymentCCID") Then mBankCCID = AlmeVo.xNullFunctions.iNull(dr.Item("PaymentCCID"))
        mStatus = AlmeVo.xNullFunctions.iNull(dr.Item("Status"))
        mCombinePayments = AlmeVo.xNullFunctions.bNull(dr.Item("CombinePayments"))
        mAPBasis = AlmeVo.xNullFunctions.iNull(dr.Item("APBasis"))
        mAPAccountID = AlmeVo.xNullFunctions.iNull(dr.Item("APGLAccountID"))
        If dr.Table.Columns.Contains("PaymentTypeID") Then
            mPaymentTypeID = AlmeVo.xNullFunctions.iNull(dr.Item("PaymentTypeID"))
        End If
        ' Any payment type other than -3, -6, 7, -9, -10 or 3 is replaced by 1. This includes the
        ' 0 left when the PaymentTypeID column is absent. For example, a stored 5 becomes 1 while
        ' a stored -6 is kept.
        If Not mPaymentTypeID = CType(-3, AlmeVo.Enums.PaymentTypes) Then
            If Not mPaymentTypeID = CType(-6, AlmeVo.Enums.PaymentTypes) Then
                If Not mPaymentTypeID = CType(7, AlmeVo.Enums.PaymentTypes) Then
                    If Not mPaymentTypeID = CType(-9, AlmeVo.Enums.PaymentTypes) Then
                        If Not mPaymentTypeID = CType(-10, AlmeVo.Enums.PaymentTypes) Then
                            If Not mPaymentTypeID = CType(3, AlmeVo.Enums.PaymentTypes) Then
                                mPaymentTypeID = CType(1, AlmeVo.Enums.PaymentTypes)
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' Without a PostingDate column the field keeps Date's default value before the truncation
        ' below.
        If dr.Table.Columns.Contains("PostingDate") Then mPostingDate = AlmeVo.xNullFunctions.dNull(dr.Item("PostingDate"))
        ' Drops the time of day so comparisons work on whole dates; a posting time of 14:35
        ' becomes 00:00 on the same day.
        mPostingDate = New Date(mPostingDate.Year, mPostingDate.Month, mPostingDate.Day, 0, 0, 0)

        ' Only insurance payees are checked, and only when an insurance table was supplied.
        If mPayeeType = AlmeVo.Enums.ObjectTypes.Insurance And dtIns IsNot Nothing Then
            Dim lInsIDs As New ArrayList
            ' An exception while filtering or reading rows ends the scan and leaves the hold flag
            ' as it stood at that point.
            Try
                ' Rows for this payee come back newest expiration first, so the first row met for
                ' each InsuranceID is its latest one.
                For Each tRow As DataRow In dtIns.Select("VendorID = " & AlmeVo.xNullFunctions.iNull(mPayeeID, 1, True), "ExpirationDate DESC")
                    ' lInsIDs records each InsuranceID after its first, latest row, so older rows
                    ' of the same policy are ignored. Take a policy with one expired row that has
                    ' HoldPaymentsOnExpiration set and a newer row that has not expired. The newer
                    ' row is seen first, the policy is recorded, and no hold results.
                    If Not lInsIDs.Contains(AlmeVo.xNullFunctions.iNull(tRow.Item("InsuranceID"))) Then
                        ' A hold needs the latest expiration to be before today and
                        ' HoldPaymentsOnExpiration to be true. Once set, the flag is never cleared
                        ' by later rows.
                        If AlmeVo.xNullFunctions.dNull(tRow.Item("ExpirationDate")) < Date.Today And AlmeVo.xNullFunctions.bNull(tRow.Item("HoldPaymentsOnExpiration")) Then
                            bInsurancePaymentHold = True
                        End If
                        lInsIDs.Add(AlmeVo.xNullFunctions.iNull(tRow.Item("InsuranceID")))
                    End If
                Next
            Catch ex As Exception

            End Try
        End If

    End Sub

End Class
