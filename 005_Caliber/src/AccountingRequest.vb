''' <summary>
''' Represents an accounting request tied to a client, unit, unit account and possibly an AR
''' transaction, together with display fields joined in from those records. The row constructor
''' fills every field. The originator and the flat AR transaction fields have no setters, so they
''' are reachable only that way, and the parameterless constructor leaves them at their defaults.
''' Save gets its parameter array from LoadParams, runs SaveAccountingRequest, and takes the new ID
''' from the last parameter. The read-only AR properties turn the flat fields into display strings.
''' The file also declares AccountType, a separate row-loaded record that AccountingRequest does not
''' use here.
''' </summary>
Public Class AccountingRequest

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Every column read here must be present in the row, since DataRow.Item throws on unknown
    ''' names. The query feeding this constructor must therefore supply the unit, owner, client and
    ''' AR transaction columns even when no transaction is linked. The CreatedBy column becomes the
    ''' originator ID.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mAccountingRequestID = AlmeVo.xNullFunctions.iNull(dr.Item("AccountingRequestID"), 0, True)
        mRequestText = AlmeVo.xNullFunctions.sNull(dr.Item("RequestText"), 0, True)
        mRequestType = AlmeVo.xNullFunctions.iNull(dr.Item("RequestType"), 0, True)
        mRequestDate = AlmeVo.xNullFunctions.dNull(dr.Item("RequestDate"), 0, True)
        mClientID = AlmeVo.xNullFunctions.iNull(dr.Item("ClientID"), 0, True)
        mGroupID = AlmeVo.xNullFunctions.iNull(dr.Item("GroupID"), 0, True)
        mUnitID = AlmeVo.xNullFunctions.iNull(dr.Item("UnitID"), 0, True)
        mUnitAccountID = AlmeVo.xNullFunctions.iNull(dr.Item("UnitAccountID"), 0, True)
        mARTransactionID = AlmeVo.xNullFunctions.iNull(dr.Item("ARTransactionID"), 0, True)
        mTAcctID = AlmeVo.xNullFunctions.iNull(dr.Item("TAcctID"), 0, True)
        mStatus = AlmeVo.xNullFunctions.iNull(dr.Item("Status"), 0, True)
        mDivisionID = AlmeVo.xNullFunctions.iNull(dr.Item("DivisionID"), 0, True)
        mIsDeleted = AlmeVo.xNullFunctions.bNull(dr.Item("IsDeleted"), 0, True)
        mOriginatorID = AlmeVo.xNullFunctions.iNull(dr.Item("CreatedBy"), 0, True)
        mUnitAddress = AlmeVo.xNullFunctions.sNull(dr.Item("UnitAddress"), 0, True)
        mPrimaryOwner = AlmeVo.xNullFunctions.sNull(dr.Item("PrimaryOwner"), 0, True)
        mPrimaryOwnerID = AlmeVo.xNullFunctions.iNull(dr.Item("PrimaryOwnerID"), 0, True)
        mClientName = AlmeVo.xNullFunctions.sNull(dr.Item("ClientName"), 0, True)
        mUnitAccountNumber = AlmeVo.xNullFunctions.sNull(dr.Item("UnitAccountNumber"), 0, True)
        mARTransPostingDate = AlmeVo.xNullFunctions.dNull(dr("PostingDate"), 0, True)
        mARTransPostingCode = AlmeVo.xNullFunctions.sNull(dr("PostingCode"), 0, True)
        mARTransDescrip = AlmeVo.xNullFunctions.sNull(dr("Description"), 0, True)
        mARRefNumber = AlmeVo.xNullFunctions.sNull(dr("RefNumber"), 0, True)
        mARAmount = AlmeVo.xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)
    End Sub

    Private mAccountingRequestID As Integer
    Public Property AccountingRequestID() As Integer
        Get
            Return mAccountingRequestID
        End Get
        Set(ByVal Value As Integer)
            mAccountingRequestID = Value
        End Set
    End Property

    Private mRequestText As String = ""
    Public Property RequestText() As String
        Get
            Return mRequestText
        End Get
        Set(ByVal Value As String)
            mRequestText = Value
        End Set
    End Property

    Private mRequestType As AlmeVo.Enums.AccountingRequestTypes
    Public Property RequestType() As AlmeVo.Enums.AccountingRequestTypes
        Get
            Return mRequestType
        End Get
        Set(ByVal Value As AlmeVo.Enums.AccountingRequestTypes)
            mRequestType = Value
        End Set
    End Property

    Private mRequestDate As Date
    Public Property RequestDate() As Date
        Get
            Return mRequestDate
        End Get
        Set(ByVal Value As Date)
            mRequestDate = Value
        End Set
    End Property

    Private mARTransactionID As Integer = 0
    Public Property ARTransactionID() As Integer
        Get
            Return mARTransactionID
        End Get
        Set(ByVal Value As Integer)
            mARTransactionID = Value
        End Set
    End Property

    Private mClientID As Integer = 0
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property

    Private mDivisionID As Integer = 0
    Public Property DivisionID() As Integer
        Get
            Return mDivisionID
        End Get
        Set(ByVal Value As Integer)
            mDivisionID = Value
        End Set
    End Property

    Private mGroupID As Integer = 0
    Public Property GroupID() As Integer
        Get
            Return mGroupID
        End Get
        Set(ByVal Value As Integer)
            mGroupID = Value
        End Set
    End Property

    Private mTAcctID As Integer = 0
    Public Property TAcctID() As Integer
        Get
            Return mTAcctID
        End Get
        Set(ByVal Value As Integer)
            mTAcctID = Value
        End Set
    End Property

    Private mClientName As String = ""
    Public Property ClientName() As String
        Get
            Return mClientName
        End Get
        Set(ByVal Value As String)
            mClientName = Value
        End Set
    End Property

    Private mUnitID As Integer = 0
    Public Property UnitID() As Integer
        Get
            Return mUnitID
        End Get
        Set(ByVal Value As Integer)
            mUnitID = Value
        End Set
    End Property

    Private mUnitAccountID As Integer = 0
    Public Property UnitAccountID() As Integer
        Get
            Return mUnitAccountID
        End Get
        Set(ByVal Value As Integer)
            mUnitAccountID = Value
        End Set
    End Property

    Private mUnitAccountNumber As String = ""
    Public Property UnitAccountNumber() As String
        Get
            Return mUnitAccountNumber
        End Get
        Set(ByVal Value As String)
            mUnitAccountNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing to an enum field gives its zero value, so a new request starts with status
    ''' 0, whichever member that is.
    ''' </summary>
    Private mStatus As AlmeVo.Enums.AccountRequestStatuses = Nothing
    Public Property Status() As AlmeVo.Enums.AccountRequestStatuses
        Get
            Return mStatus
        End Get
        Set(ByVal Value As AlmeVo.Enums.AccountRequestStatuses)
            mStatus = Value
        End Set
    End Property

    Private mIsDeleted As Boolean = False

    Private mPrimaryOwner As String = ""
    Public Property PrimaryOwner() As String
        Get
            Return mPrimaryOwner
        End Get
        Set(ByVal Value As String)
            mPrimaryOwner = Value
        End Set
    End Property

    Private mPrimaryOwnerID As Integer = 0
    Public Property PrimaryOwnerID() As Integer
        Get
            Return mPrimaryOwnerID
        End Get
        Set(ByVal Value As Integer)
            mPrimaryOwnerID = Value
        End Set
    End Property

    Private mUnitAddress As String = ""
    Public Property UnitAddress() As String
        Get
            Return mUnitAddress
        End Get
        Set(ByVal Value As String)
            mUnitAddress = Value
        End Set
    End Property

    Private mdgr As Object
    Public Property DGR() As Object
        Get
            Return mdgr
        End Get
        Set(ByVal value As Object)
            mdgr = value
        End Set
    End Property

    Private mOriginatorID As Integer = 0
    Public ReadOnly Property OriginatorID() As Integer
        Get
            Return mOriginatorID
        End Get
    End Property

    ' Flat Data for when ARTransactionID is not 0
    Private mARTransPostingDate As Date
    ''' <summary>
    ''' These flat AR fields are filled only by the row constructor and are not among the LoadParams
    ''' values, so Save never writes them back.
    ''' </summary>
    Private mARTransPostingCode As String = ""
    Private mARTransDescrip As String = ""
    Private mARRefNumber As String = ""
    Private mARAmount As Decimal = 0

    ''' <summary>
    ''' There is no exception handling here. A False result from ExecuteSP returns False with eMsg
    ''' passed through, while exceptions propagate to the caller.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim Params As OleDb.OleDbParameter() = LoadParams()

        If Not Caliber.Globals.DT.ExecuteSP("SaveAccountingRequest", Params, eMsg) Then Return False

        ' Whatever is read from the last slot, the @NewID output, overwrites the current ID.
        mAccountingRequestID = AlmeVo.xNullFunctions.iNull(Params(Params.Length - 1).Value, 0, True)

        Return True
    End Function

    Private Function LoadParams() As OleDb.OleDbParameter()
        Dim newParams() As OleDb.OleDbParameter = Nothing

        Try
            newParams = New ArrayList() From {
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mAccountingRequestID, "@AccountingRequestID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mRequestText, "@RequestText", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mRequestType, "@RequestType", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mRequestDate, "@RequestDate", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mUnitID, "@UnitID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mUnitAccountID, "@UnitAccountID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mARTransactionID, "@ArTransactionID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mTAcctID, "@TAcctID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mStatus, "@Status", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
            }.ToArray(GetType(OleDb.OleDbParameter))
        Catch ex As Exception
            ' On an exception the user sees a message box, and the method returns Nothing because
            ' newParams was initialised to Nothing.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

        Return newParams
    End Function

    ''' <summary>
    ''' True only for a positive ID; 0 and negative values both count as no AR transaction.
    ''' </summary>
    Public ReadOnly Property HasARTransaction() As Boolean
        Get
            If mARTransactionID > 0 Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Returns text, not a Date: the short date for the current culture. With the parameterless
    ''' constructor the field keeps Date's default, 1 January of year 1, and that date is what is
    ''' shown.
    ''' </summary>
    Public ReadOnly Property ARTransPostingDate() As String
        Get
            Return mARTransPostingDate.ToShortDateString
        End Get
    End Property

    Public ReadOnly Property ARTransPostingCode() As String
        Get
            Return mARTransPostingCode
        End Get
    End Property

    Public ReadOnly Property ARTransDescription() As String
        Get
            Return mARTransDescrip
        End Get
    End Property

    Public ReadOnly Property ARTransRefNumber() As String
        Get
            Return mARRefNumber
        End Get
    End Property

    ''' <summary>
    ''' Formatted on every read, passing 2 digits and a "$" argument, so callers get display text
    ''' rather than a number to calculate with.
    ''' </summary>
    Public ReadOnly Property ARTransAmount() As String
        Get
            Return Functions.FormatCurrency(mARAmount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
        End Get
    End Property

End Class

''' <summary>
''' Record for an account type, holding its ID, name, display order and bank-link flag. The name is
''' exposed through the bbc property. The ID has no property, so only the row constructor sets it
''' and outside code cannot read it.
''' </summary>
Public Class AccountType
    Private mAccountTypeID As Integer
    Private mAccountType As String
    Private mDisplayOrder As Integer
    Private mIsBankLink As Boolean

    Public Property bbc() As String
        Get
            Return mAccountType
        End Get
        Set(ByVal Value As String)
            mAccountType = Value
        End Set
    End Property

    Public Property DisplayOrder() As Integer
        Get
            Return mDisplayOrder
        End Get
        Set(ByVal value As Integer)
            mDisplayOrder = value
        End Set
    End Property

    Public Property IsBankLink() As Boolean
        Get
            Return mIsBankLink
        End Get
        Set(ByVal value As Boolean)
            mIsBankLink = value
        End Set
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' All four columns must be present in the row, or DataRow.Item throws.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mAccountTypeID = AlmeVo.xNullFunctions.iNull(dr.Item("AccountTypeID"), 0, True)
        mAccountType = AlmeVo.xNullFunctions.sNull(dr.Item("AccountType"), 0, True)
        mDisplayOrder = AlmeVo.xNullFunctions.iNull(dr.Item("DisplayOrder"), 0, True)
        mIsBankLink = AlmeVo.xNullFunctions.bNull(dr.Item("IsBankLink"), 0, True)
    End Sub

End Class
