' Holds one billing transaction's client, T-account and unit account IDs, description, amount,
' posting date and payment type. It is filled either from a billing record ID alone or from a
' DataRow plus that ID. The row constructor reads ClientID, TAcctID, UnitAccountID, the two
' description columns and Amount. Every property is a plain read-write wrapper over its field,
' with no validation.
Imports AlmeVo.xNullFunctions
''' <summary>
''' A slimmer counterpart of BillingTransactionRecord that keeps only the IDs, the description, the
''' amount and the posting date.
''' </summary>
Public Class BillingTransactionRecordShort

#Region "Variables"

    Private mClientID As Integer
    Private mTAcctID As Integer
    Private mUnitAccountID As Integer
    Private mPostingDate As Date
    ''' <summary>
    ''' Neither constructor assigns this, so -1 persists until a caller sets PaymentType.
    ''' </summary>
    Private mPaymentType As Integer = -1
    ''' <summary>
    ''' Starts as an empty string, so Description is not Nothing unless a caller assigns Nothing.
    ''' The row constructor relies on this when both description columns are blank.
    ''' </summary>
    Private mDescription As String = ""
    Private mAmount As Decimal
    ''' <summary>
    ''' Both constructors assign this from their iBillingRecordID argument, so the ID always comes
    ''' from the caller, never from the DataRow.
    ''' </summary>
    Private mBillingRecordID As Integer = 0

#End Region

#Region "Properties"
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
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
    Public Property PaymentType() As Integer
        Get
            Return mPaymentType
        End Get
        Set(ByVal Value As Integer)
            mPaymentType = Value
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
    Public Property PostingDate() As Date
        Get
            Return mPostingDate
        End Get
        Set(ByVal Value As Date)
            mPostingDate = Value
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
    Public Property Amount() As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal Value As Decimal)
            mAmount = Value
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
    ''' Only the billing record ID is set here. The other IDs and Amount stay 0, Description stays
    ''' "" and PaymentType stays -1.
    ''' </summary>
    Public Sub New(ByVal iBillingRecordID As Integer)
        mBillingRecordID = iBillingRecordID
    End Sub 'New
    ''' <summary>
    ''' PostingDate is never read here, so it stays at the default Date value, and PaymentType stays
    ''' -1.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal iBillingRecordID As Integer)
        mBillingRecordID = iBillingRecordID
        ' The row must have columns named ClientID, TAcctID, UnitAccountID,
        ' BillingRecordDescription, BillingRecordName and Amount, because DataRow.Item throws
        ' ArgumentException for an unknown column name.
        mClientID = iNull(dr.Item("ClientID"))
        mTAcctID = iNull(dr.Item("TAcctID"))
        mUnitAccountID = iNull(dr.Item("UnitAccountID"))
        ' Unlike BillingTransactionRecord, there is no LineItemDescription fallback. When both
        ' columns are empty, Description stays "".
        If sNull(dr.Item("BillingRecordDescription")) = "" Then
            If sNull(dr.Item("BillingRecordName")) <> "" Then
                mDescription = sNull(dr.Item("BillingRecordName"))
            End If
        Else
            mDescription = sNull(dr.Item("BillingRecordDescription"))
        End If
        mAmount = decNull(dr.Item("Amount"))
    End Sub 'New


#End Region

End Class
