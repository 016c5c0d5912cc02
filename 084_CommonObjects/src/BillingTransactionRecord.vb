' Builds a flat, display-ready record of one billing transaction from a DataRow of joined client,
' account, owner, unit and billing data. The DataRow constructor requires most columns and reads a
' few optional ones only when the table has them. It picks cost center, lot number and description
' from fallback columns. The remaining members are plain properties plus read-only string forms of
' the date, posting code and amount. Fields the DataRow constructor does not read keep their
' declared defaults until a caller sets them.
Imports CaliberData
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Public Class BillingTransactionRecord

#Region "Variables"

    Private mClientID As Integer
    Private mClientName As String = ""
    Private mClientCode As String = ""
    Private mARBasis As AccountingBasis
    Private mTAcctID As Integer
    Private mTAcctName As String = ""
    Private mUnitAccountNumber As String = ""
    Private mUnitAccountID As Integer
    Private mOwnerName As String = ""
    Private mOwnerID As Integer
    Private mUnitAddress As String = ""
    Private mLotNumber As String = ""
    Private mUnitID As Integer
    Private mPostingDate As Date
    ''' <summary>
    ''' Starts at -1 and neither constructor assigns it, so it stays -1 until a caller sets
    ''' PaymentType.
    ''' </summary>
    Private mPaymentType As Integer = -1
    Private mPostingCode As PostingCode
    Private mCostCenter As String = ""
    Private mCostCenterID As Integer
    Private mDescription As String = ""
    Private mRefNumber As String = ""
    Private mAmount As Decimal
    ''' <summary>
    ''' Neither constructor assigns the source, so every new record reports INVOICE until a caller
    ''' sets Source.
    ''' </summary>
    Private mSource As TransactionSources = TransactionSources.INVOICE
    Private mBatchID As Integer
    Private mSourceID As Integer
    ''' <summary>
    ''' Both constructors overwrite this from their argument, so the 0 here only matters if the
    ''' field is reset.
    ''' </summary>
    Private mBillingRecordID As Integer = 0
    Private mACH As Boolean
    Private mDoNotAcceptPayment As Boolean = False
    Private mAccountingHold As Boolean = False
    ''' <summary>
    ''' Group name and code have no setters, so only the DataRow constructor can fill them, and only
    ''' when the matching columns exist; otherwise they stay "".
    ''' </summary>
    Private mGroupName As String = ""
    Private mGroupCode As String = ""

#End Region

#Region "Properties"
    Public Property ACH() As Boolean
        Get
            Return mACH
        End Get
        Set(ByVal Value As Boolean)
            mACH = Value
        End Set
    End Property
    Public Property AccountingHold() As Boolean
        Get
            Return mAccountingHold
        End Get
        Set(ByVal Value As Boolean)
            mAccountingHold = Value
        End Set
    End Property
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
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
    Public ReadOnly Property GroupName() As String
        Get
            Return mGroupName
        End Get
    End Property
    Public ReadOnly Property GroupCode() As String
        Get
            Return mGroupCode
        End Get
    End Property
    Public Property ClientCode() As String
        Get
            Return mClientCode
        End Get
        Set(ByVal Value As String)
            mClientCode = Value
        End Set
    End Property
    Public Property ARBasis() As AccountingBasis
        Get
            Return mARBasis
        End Get
        Set(ByVal Value As AccountingBasis)
            mARBasis = Value
        End Set
    End Property
    Public Property TAcctID() As Integer
        Get
            Return mTAcctID
        End Get
        Set(ByVal Value As Integer)
            mTAcctID = Value
        End Set
    End Property
    Public Property TAcctName() As String
        Get
            Return mTAcctName
        End Get
        Set(ByVal Value As String)
            mTAcctName = Value
        End Set
    End Property
    Public Property PaymentType() As Integer
        Get
            Return mPaymentType
        End Get
        Set(ByVal Value As Integer)
            mPaymentType = Value
        End Set
    End Property
    Public Property UnitAccountNumber() As String
        Get
            Return mUnitAccountNumber
        End Get
        Set(ByVal Value As String)
            mUnitAccountNumber = Value
        End Set
    End Property
    Public Property UnitAccountID() As Integer
        Get
            Return mUnitAccountID
        End Get
        Set(ByVal Value As Integer)
            mUnitAccountID = Value
        End Set
    End Property
    Public Property DoNotAcceptPayment() As Boolean
        Get
            Return mDoNotAcceptPayment
        End Get
        Set(ByVal Value As Boolean)
            mDoNotAcceptPayment = Value
        End Set
    End Property

    Public Property OwnerName() As String
        Get
            Return mOwnerName
        End Get
        Set(ByVal Value As String)
            mOwnerName = Value
        End Set
    End Property
    Public Property OwnerID() As Integer
        Get
            Return mOwnerID
        End Get
        Set(ByVal value As Integer)
            mOwnerID = value
        End Set
    End Property
    Public Property UnitAddress() As String
        Get
            Return mUnitAddress
        End Get
        Set(ByVal Value As String)
            mUnitAddress = Value
        End Set
    End Property
    Public Property LotNumber() As String
        Get
            Return mLotNumber
        End Get
        Set(ByVal Value As String)
            mLotNumber = Value
        End Set
    End Property
    Public Property UnitID() As Integer
        Get
            Return mUnitID
        End Get
        Set(ByVal Value As Integer)
            mUnitID = Value
        End Set
    End Property
    Public Property PostingDate() As Date
        Get
            Return mPostingDate
        End Get
        Set(ByVal Value As Date)
            mPostingDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Formatted with the current culture's short date pattern, so the text differs between
    ''' machines with different regional settings.
    ''' </summary>
    Public ReadOnly Property PostingDateString() As String
        Get
            Return mPostingDate.ToShortDateString
        End Get
    End Property

    Public Property PostingCode() As PostingCode
        Get
            Return mPostingCode
        End Get
        Set(ByVal Value As PostingCode)
            mPostingCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the bg member of the current posting code; the DataRow constructor never sets the
    ''' posting code, so a caller must assign PostingCode first.
    ''' </summary>
    Public ReadOnly Property PostingCodeString() As String
        Get
            Return mPostingCode.bg
        End Get
    End Property
    Public Property CostCenter() As String
        Get
            Return mCostCenter
        End Get
        Set(ByVal Value As String)
            mCostCenter = Value
        End Set
    End Property
    Public Property CostCenterID() As Integer
        Get
            Return mCostCenterID
        End Get
        Set(ByVal Value As Integer)
            mCostCenterID = Value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property
    Public Property RefNumber() As String
        Get
            Return mRefNumber
        End Get
        Set(ByVal Value As String)
            mRefNumber = Value
        End Set
    End Property
    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal Value As Decimal)
            mAmount = Value
        End Set
    End Property
    ''' <summary>
    ''' Uses the current culture's currency format with two decimals, so 1234.5 shows as "$1,234.50"
    ''' under en-US.
    ''' </summary>
    Public ReadOnly Property AmountString() As String
        Get
            Return FormatCurrency(mAmount, 2)
        End Get
    End Property
    Public Property Source() As TransactionSources
        Get
            Return mSource
        End Get
        Set(ByVal Value As TransactionSources)
            mSource = Value
        End Set
    End Property
    Public Property BatchID() As Integer
        Get
            Return mBatchID
        End Get
        Set(ByVal Value As Integer)
            mBatchID = Value
        End Set
    End Property
    Public Property SourceID() As Integer
        Get
            Return mSourceID
        End Get
        Set(ByVal Value As Integer)
            mSourceID = Value
        End Set
    End Property
    Public Property BillingRecordID() As Integer
        Get
            Return mBillingRecordID
        End Get
        Set(ByVal Value As Integer)
            mBillingRecordID = Value
        End Set
    End Property
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Creates an otherwise empty record carrying only its billing record ID, for callers that fill
    ''' the properties themselves.
    ''' </summary>
    Public Sub New(ByVal iBillingRecordID As Integer)
        mBillingRecordID = iBillingRecordID
    End Sub 'New
    ''' <summary>
    ''' Every column read without a Columns.Contains check must exist in the row's table, because
    ''' DataRow.Item throws ArgumentException for an unknown column name.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal iBillingRecordID As Integer)
        mBillingRecordID = iBillingRecordID
        mClientID = iNull(dr.Item("ClientID"))
        mClientName = sNull(dr.Item("ClientName"))
        mClientCode = sNull(dr.Item("ClientCode"))
        ' The stored integer is cast straight to AccountingBasis without validation, so an
        ' unmatched number becomes an undefined enum value.
        mARBasis = CType(iNull(dr.Item("ARBasis")), AccountingBasis)
        mTAcctID = iNull(dr.Item("TAcctID"))
        mTAcctName = sNull(dr.Item("TAcctName"))
        mUnitAccountNumber = sNull(dr.Item("UnitAccountNumber"))
        mUnitAccountID = iNull(dr.Item("UnitAccountID"))
        mOwnerName = sNull(dr.Item("OwnerName"))
        mOwnerID = iNull(dr.Item("OwnerID"))
        mUnitAddress = sNull(dr.Item("UnitAddress"))
        mUnitID = iNull(dr.Item("UnitID"))
        mPostingDate = dNull(dr.Item("PostingDate"))
        mCostCenter = sNull(dr.Item("CostCenter"))
        ' CostCenterID, GroupName and GroupCode are optional columns; when one is absent its field
        ' keeps its default (0 or "").
        If dr.Table.Columns.Contains("CostCenterID") Then mCostCenterID = iNull(dr.Item("CostCenterID"))
        If dr.Table.Columns.Contains("GroupName") Then mGroupName = sNull(dr.Item("GroupName"))
        If dr.Table.Columns.Contains("GroupCode") Then mGroupCode = sNull(dr.Item("GroupCode"))
        ' When no positive cost center ID was read, the PC columns replace both the ID and the
        ' name, e.g. CostCenterID 0 with PCCostCenterID 7 gives cost center 7 named from
        ' PCCostCenter; this branch also needs a PCCostCenter column, and it overwrites the name
        ' even if PCCostCenterID itself reads as 0.
        If mCostCenterID <= 0 And dr.Table.Columns.Contains("PCCostCenterID") Then
            mCostCenterID = iNull(dr.Item("PCCostCenterID"))
            mCostCenter = sNull(dr.Item("PCCostCenter"))
        End If
        ' The lot number prefers UnitNumber and falls back to the LotNumber column only when
        ' UnitNumber reads as "", e.g. UnitNumber "" and LotNumber "14B" give "14B".
        Dim tst As String = ""
        tst = sNull(dr.Item("UnitNumber"))
        If tst = "" Then tst = sNull(dr.Item("LotNumber"))
        mLotNumber = tst
        ' Description priority is BillingRecordDescription, then BillingRecordName, then
        ' LineItemDescription, and the last is taken even when it is also empty.
        If sNull(dr.Item("BillingRecordDescription")) = "" Then
            If sNull(dr.Item("BillingRecordName")) <> "" Then
                mDescription = sNull(dr.Item("BillingRecordName"))
            Else
                mDescription = sNull(dr.Item("LineItemDescription"))
            End If
        Else
            mDescription = sNull(dr.Item("BillingRecordDescription"))
        End If
        mRefNumber = sNull(dr.Item("RefNumber"))
        mAmount = decNull(dr.Item("Amount"))
        mSourceID = iNull(dr.Item("SourceID"))
        ' The optional Hold column feeds DoNotAcceptPayment; without the column the flag stays
        ' False. DataTable column lookup ignores case, so "HOld" still resolves to it.
        If dr.Table.Columns.Contains("Hold") Then mDoNotAcceptPayment = bNull(dr.Item("HOld"))
    End Sub 'New
#End Region

End Class
