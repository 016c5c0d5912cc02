' Holds the saved settings for a billing record import definition. LoadOptions reads one row from
' the LoadBillingRecordImportOptions procedure into the fields, then turns the posting code ID
' into a PostingCode object through GetPostingCodeFromID. The PostingCodeID setter repeats that
' lookup, so PostingCode follows the ID however it is set. FoundExisting tells the caller whether
' a stored row was found. The other properties are plain accessors the caller can read or change.
Imports CaliberData
Imports AlmeVo

Public Class BillingRecordImportOptions

    Private mIMportID As Integer
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    Private mClientCode As String = ""
    Private mPostingCodeID As Integer = 0
    ''' <summary>
    ''' Built from the first row GetPostingCodeFromID returns; stays Nothing until LoadOptions or
    ''' the PostingCodeID setter gets a row back.
    ''' </summary>
    Private mPostingCode As PostingCode
    Private mPostingCodeType As Enums.PostingCodeTypes
    Private mCostCenterID As Integer = 0
    Private mCostCenterName As String = ""
    Private mDescription As String = ""
    Private mTransactionAccountID As Integer = 0
    Private mTransactionAccount As String = ""
    Private mPaymentType As Integer = -1
    Private mACH As Boolean = False
    ''' <summary>
    ''' Set only when LoadOptions reads a row, so False afterwards means no stored options exist and
    ''' the initializer values above still apply.
    ''' </summary>
    Private mbFoundExisting As Boolean = False

    ''' <summary>
    ''' Only the first returned row is used, because the loop always leaves after one pass through
    ''' Exit Sub or Exit For. Client name, cost center name and transaction account text are not
    ''' read here, so they keep their values until the caller sets them.
    ''' </summary>
    Public Sub LoadOptions(ByVal ImportDefID As Integer)
        Dim BRDS As New DataSet, sType As String = ""
        Dim PCDS As New DataSet
        ' Results go into the "IO" table of BRDS; with no rows the loop body never runs and every
        ' field keeps its earlier value.
        DT.SelectFill("EXEC LoadBillingRecordImportOptions " & xNullFunctions.iNull(ImportDefID, 1, True), "IO", BRDS, sType)
        Dim BRDR As DataRow
        For Each BRDR In BRDS.Tables("IO").Rows
            mIMportID = xNullFunctions.iNull(BRDR("BRIMportID"), 0, True)
            mbFoundExisting = True
            mClientID = xNullFunctions.iNull(BRDR("BRClientID"), 0, True)
            mPostingCodeID = xNullFunctions.iNull(BRDR("BRPostingCodeID"), 0, True)
            mDescription = xNullFunctions.sNull(BRDR("BRDesc"), 0, True)
            mTransactionAccountID = xNullFunctions.iNull(BRDR("BRTransAcctID"), 0, True)
            mCostCenterID = xNullFunctions.iNull(BRDR("BRCostCenterID"), 0, True)
            mACH = xNullFunctions.bNull(BRDR("BRAch"), 0, True)
            mPaymentType = xNullFunctions.iNull(BRDR("BRPaymentType"), 0, True)
            ' When a posting code row comes back, Exit Sub leaves at once. Otherwise Exit For ends
            ' the outer loop and PostingCode keeps whatever it held before.
            DT.SelectFill("EXEC GetPostingCodeFromID " & xNullFunctions.iNull(mPostingCodeID, 1, True), "PC", PCDS, sType)
            Dim PCDR As DataRow
            For Each PCDR In PCDS.Tables("PC").Rows
                mPostingCode = New PostingCode(PCDR)
                Exit Sub
            Next
            Exit For
        Next
    End Sub
    Public ReadOnly Property PostingCode() As PostingCode
        Get
            Return mPostingCode
        End Get
    End Property
    Public Property PostingCodeID() As Integer
        Get
            Return mPostingCodeID
        End Get
        Set(ByVal Value As Integer)
            mPostingCodeID = Value
            Dim PCDS As New DataSet, sType As String = ""
            Dim PCDR As DataRow
            DT.SelectFill("EXEC GetPostingCodeFromID " & xNullFunctions.iNull(mPostingCodeID, 1, True), "PC", PCDS, sType)
            For Each PCDR In PCDS.Tables("PC").Rows
                mPostingCode = New PostingCode(PCDR)
                Exit Property
            Next
        End Set
    End Property
    Public ReadOnly Property FoundExisting() As Boolean
        Get
            Return mbFoundExisting
        End Get
    End Property
    Public Property ImportID() As Integer
        Get
            Return mIMportID
        End Get
        Set(ByVal Value As Integer)
            mIMportID = Value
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
    Public Property ClientCode() As String
        Get
            Return mClientCode
        End Get
        Set(ByVal Value As String)
            mClientCode = Value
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
    Public Property CostCenterName() As String
        Get
            Return mCostCenterName
        End Get
        Set(ByVal Value As String)
            mCostCenterName = Value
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
    Public Property PaymentType() As Integer
        Get
            Return mPaymentType
        End Get
        Set(ByVal Value As Integer)
            mPaymentType = Value
        End Set
    End Property
    Public Property TransactionAccountID() As Integer
        Get
            Return mTransactionAccountID
        End Get
        Set(ByVal Value As Integer)
            mTransactionAccountID = Value
        End Set
    End Property
    Public Property TransactionAccount() As String
        Get
            Return mTransactionAccount
        End Get
        Set(ByVal Value As String)
            mTransactionAccount = Value
        End Set
    End Property
    Public Property ACH() As Boolean
        Get
            Return mACH
        End Get
        Set(ByVal Value As Boolean)
            mACH = Value
        End Set
    End Property
End Class
