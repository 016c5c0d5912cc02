' Models one chart-of-accounts entry and persists it. An instance is built either empty with
' connection details or from a query row, whose columns fill the fields, and bank and display
' settings are read only for bank-linked rows. The connection object created by each constructor
' is shared by LoadBank, Save and, when present, IsMCBank. Save turns the fields into a fixed,
' ordered list of OleDb parameters through LoadDBParams, runs SaveAccount, and takes any new id
' from the last parameter. Dispose releases that shared connection object.
Imports AlmeVo.xNullFunctions
Imports CaliberData
Imports AlmeVo
Imports LoggingService
Imports System.Reflection
Imports SharedObjects.Globals

''' <summary>
''' Holds one account's settings plus its optional bank link. The bank can come from the row's
''' BankID, from an assigned Bank object, or from LoadBank, and LoadDBParams decides which one is
''' written.
''' </summary>
Public Class Account
    Implements IDisposable

    Private mAccountID As Integer = 0
    Private mClientID As Integer = 0
    Private mAccountNumber As String = ""
    Private mAccountName As String = ""
    Private mCategoryID As Integer = 0
    Private mCategoryName As String = ""
    Private mAccountTypeID As Integer = 0
    Private mAccountTypeName As String = ""
    Private mDisplayOrder As Integer = 0
    Private mParentID As Integer = 0
    Private mDescription As String = ""
    Private mHasSubAccounts As Boolean = False
    Private mIsBankLink As Boolean = False
    ''' <summary>
    ''' Stays Nothing after the row constructor and is filled only by the Bank setter or LoadBank.
    ''' When set, its BankID takes precedence over mRowBankID at save time.
    ''' </summary>
    Private mBank As Bank = Nothing
    Private mRowBankID As Integer = 0
    Private mBankAccountNumber As String = ""
    ''' <summary>
    ''' Both check-number fields start at 1, and that value is saved whenever the row did not carry
    ''' bank data.
    ''' </summary>
    Private mCheckNumberSeries As Integer = 1
    Private mStartingCheckNumber As Integer = 1
    Private mACHAccount As Boolean = False
    Private mShowBankAddress As Boolean = False
    Private mShowLocation As Boolean = False
    Private mShowFractional As Boolean = True
    Private mShowAccountName As Boolean = False
    Private mUseName As Boolean = True
    Private mUseOther As Boolean = False
    Private mOtherName As String = ""
    Private mActive As Boolean = True
    Private mReserve As Boolean = False
    Private mTransferToReserve As Boolean = False
    ''' <summary>
    ''' The two balances and DebitPositive are filled only from optional row columns and are never
    ''' sent to SaveAccount, so they reflect the last query, not anything edited here.
    ''' </summary>
    Private mBalance As Decimal = 0.0
    Private mFYBalance As Decimal = 0.0
    Private mDebitPositive As Boolean = False
    Private mIsIncomeExpense As Boolean = False

    Private mACHCompanyIDString As String = ""

    ''' <summary>
    ''' Data access object created in either constructor and released in Dispose. IsMCBank falls
    ''' back to Globals.DT when it is Nothing.
    ''' </summary>
    Private mLocalDT As Data
    Private mBankAccountRequestID As Integer = 0
    Private mOverrideDigitalSignature As Boolean = False
    ''' <summary>
    ''' Only meaningful when mOverrideDigitalSignature is True. The row constructor forces it to 0
    ''' otherwise.
    ''' </summary>
    Private mThresholdAmount As Decimal = 0.0

    Public ReadOnly Property Balance As Decimal
        Get
            Return mBalance
        End Get
    End Property

    Public ReadOnly Property FYBalance As Decimal
        Get
            Return mFYBalance
        End Get
    End Property

    Public ReadOnly Property DebitPositive As Boolean
        Get
            Return mDebitPositive
        End Get
    End Property

    Public ReadOnly Property IsIncomeExpense As Boolean
        Get
            Return mIsIncomeExpense
        End Get
    End Property

    Public Property ShowBankAddress As Boolean
        Get
            Return mShowBankAddress
        End Get
        Set(value As Boolean)
            mShowBankAddress = value
        End Set
    End Property

    Public Property ShowLocation As Boolean
        Get
            Return mShowLocation
        End Get
        Set(value As Boolean)
            mShowLocation = value
        End Set
    End Property

    Public Property ShowFractional As Boolean
        Get
            Return mShowFractional
        End Get
        Set(value As Boolean)
            mShowFractional = value
        End Set
    End Property

    Public Property ShowAccountName As Boolean
        Get
            Return mShowAccountName
        End Get
        Set(value As Boolean)
            mShowAccountName = value
        End Set
    End Property

    Public Property UseName As Boolean
        Get
            Return mUseName
        End Get
        Set(value As Boolean)
            mUseName = value
        End Set
    End Property

    Public Property UseOther As Boolean
        Get
            Return mUseOther
        End Get
        Set(value As Boolean)
            mUseOther = value
        End Set
    End Property

    Public Property OtherName As String
        Get
            Return mOtherName
        End Get
        Set(value As String)
            mOtherName = value
        End Set
    End Property

    Public Property AccountID() As Integer
        Get
            Return mAccountID
        End Get
        Set(ByVal Value As Integer)
            mAccountID = Value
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

    Public Property AccountNumber() As String
        Get
            Return mAccountNumber
        End Get
        Set(ByVal Value As String)
            mAccountNumber = Value
        End Set
    End Property

    Public Property AccountName() As String
        Get
            Return mAccountName
        End Get
        Set(ByVal Value As String)
            mAccountName = Value
        End Set
    End Property

    Public Property Active As Boolean
        Get
            Return mActive
        End Get
        Set(value As Boolean)
            mActive = value
        End Set
    End Property

    Public Property ACHAccount As Boolean
        Get
            Return mACHAccount
        End Get
        Set(value As Boolean)
            mACHAccount = value
        End Set
    End Property

    Public Property ACHCompanyIDString As String
        Get
            Return mACHCompanyIDString
        End Get
        Set(value As String)
            mACHCompanyIDString = value
        End Set
    End Property

    Public Property CategoryID() As Integer
        Get
            Return mCategoryID
        End Get
        Set(ByVal Value As Integer)
            mCategoryID = Value
        End Set
    End Property

    Public Property CategoryName() As String
        Get
            Return mCategoryName
        End Get
        Set(ByVal Value As String)
            mCategoryName = Value
        End Set
    End Property

    Public Property AccountTypeID() As Integer
        Get
            Return mAccountTypeID
        End Get
        Set(ByVal Value As Integer)
            mAccountTypeID = Value
        End Set
    End Property

    Public Property AccountTypeName() As String
        Get
            Return mAccountTypeName
        End Get
        Set(ByVal Value As String)
            mAccountTypeName = Value
        End Set
    End Property

    Public Property DisplayOrder() As Integer
        Get
            Return mDisplayOrder
        End Get
        Set(ByVal Value As Integer)
            mDisplayOrder = Value
        End Set
    End Property

    Public Property ParentID() As Integer
        Get
            Return mParentID
        End Get
        Set(ByVal Value As Integer)
            mParentID = Value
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

    Public Property HasSubAccounts() As Boolean
        Get
            Return mHasSubAccounts
        End Get
        Set(ByVal Value As Boolean)
            mHasSubAccounts = Value
        End Set
    End Property

    Public Property IsBankLink() As Boolean
        Get
            Return mIsBankLink
        End Get
        Set(ByVal Value As Boolean)
            mIsBankLink = Value
        End Set
    End Property

    Public Property Bank() As Bank
        Get
            Return mBank
        End Get
        Set(Value As Bank)
            mBank = Value
            ' Clearing the row bank id means that assigning Nothing afterwards saves @BankID as 0
            ' rather than the id originally read from the row.
            mRowBankID = 0
        End Set

    End Property

    Public Property BankAccountNumber() As String
        Get
            Return mBankAccountNumber
        End Get
        Set(ByVal Value As String)
            mBankAccountNumber = Value
        End Set
    End Property

    Public Property BankAccountRequestID() As Integer
        Get
            Return mBankAccountRequestID
        End Get
        Set(ByVal Value As Integer)
            mBankAccountRequestID = Value
        End Set
    End Property

    Public Property CheckNumberSeries() As Integer
        Get
            Return mCheckNumberSeries
        End Get
        Set(Value As Integer)
            mCheckNumberSeries = Value
        End Set
    End Property


    Public Property StartingCheckNumber() As Integer
        Get
            Return mStartingCheckNumber
        End Get
        Set(ByVal Value As Integer)
            mStartingCheckNumber = Value
        End Set
    End Property

    Public Property Reserve As Boolean
        Get
            Return mReserve
        End Get
        Set(ByVal Value As Boolean)
            mReserve = Value
        End Set
    End Property

    Public Property TransferToReserve As Boolean
        Get
            Return mTransferToReserve
        End Get
        Set(ByVal Value As Boolean)
            mTransferToReserve = Value
        End Set
    End Property

    Public Property OverrideDigitalSignature As Boolean
        Get
            Return mOverrideDigitalSignature
        End Get
        Set(value As Boolean)
            mOverrideDigitalSignature = value
        End Set
    End Property

    Public Property ThresholdAmount As Decimal
        Get
            Return mThresholdAmount
        End Get
        Set(value As Decimal)
            mThresholdAmount = value
        End Set
    End Property

    ''' <summary>
    ''' True for a bank account of the management company's own books: a bank-linked account of
    ''' the corporate accounting client ([LoadCorporateClient]), not of an association.
    ''' </summary>
    Public ReadOnly Property IsMCBank As Boolean
        Get
            ' Non-bank accounts and accounts without a positive client id return False without any
            ' database call.
            If Not mIsBankLink OrElse mClientID <= 0 Then Return False
            ' Every read of this property runs a fresh query, so a caller reading it in a loop
            ' queries once per read.
            Dim ldt As Data = If(mLocalDT, Globals.DT)
            Dim ds As New DataSet
            Dim eMsg As String = ""
            ' A failed query or an empty result both yield False, so False cannot tell "not the
            ' corporate client" apart from "lookup failed".
            If Not ldt.SelectFill("EXEC LoadCorporateClient", "CAClient", ds, eMsg) Then Return False
            If ds.Tables("CAClient").Rows.Count = 0 Then Return False
            ' Only the first returned row is compared. For example, if ClientID is 12 and the
            ' first row's ClientID is 12, the result is True.
            Return iNull(ds.Tables("CAClient").Rows(0)("ClientID")) = mClientID
        End Get
    End Property

    Public Overrides Function ToString() As String
        Using logger As New MethodTimeLogger(MethodBase.GetCurrentMethod(), appString:="GL.Chart of Accounts")
            ' The separator appears only when both parts are non-empty. "1000" and "Cash" give
            ' "1000 - Cash", "" and "Cash" give "Cash", and "1000" and "" give "1000".
            Return mAccountNumber & IIf(mAccountNumber <> "" And mAccountName <> "", " - ", "") & mAccountName
        End Using
    End Function

    ''' <summary>
    ''' Creates a blank account bound to the given connection. IsIncomeExpense and the balances keep
    ''' their defaults, so a new account always reports False and 0 for them.
    ''' </summary>
    Public Sub New(ByVal sConnSTR As String, ByVal sURL As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes)
        mLocalDT = New Data(sConnSTR, sURL, cnType)
    End Sub

    ''' <summary>
    ''' Expects the row to carry AccountID, ClientID, AccountNumber, AccountName, AccountTypeID,
    ''' AcctCategoryID, CategoryName, DisplayOrder, ParentID, Description, IsBankLink and BankID.
    ''' The other columns are read only when present.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal sConnSTR As String, ByVal sURL As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes)
        mLocalDT = New Data(sConnSTR, sURL, cnType)
        mAccountID = iNull(dr("AccountID"))
        mClientID = iNull(dr("ClientID"))
        mAccountNumber = sNull(dr("AccountNumber"))
        mAccountName = sNull(dr("AccountName"))
        mAccountTypeID = iNull(dr("AccountTypeID"))

        ' AccountType is optional. Without it the type name stays empty, and the income/expense
        ' test further down then yields False.
        If dr.Table.Columns.Contains("AccountType") Then
            mAccountTypeName = sNull(dr("AccountType"))
        End If

        mCategoryID = iNull(dr("AcctCategoryID"))
        mCategoryName = sNull(dr("CategoryName"))
        mDisplayOrder = iNull(dr("DisplayOrder"))
        mParentID = iNull(dr("ParentID"))
        mDescription = sNull(dr("Description"))
        mIsBankLink = bNull(dr("IsBankLink"))

        ' The table stores an Inactive flag, so it is inverted here, and LoadDBParams inverts it
        ' back for @Inactive. When the column is missing, the account stays active.
        If dr.Table.Columns.Contains("Inactive") Then mActive = Not bNull(dr("Inactive"))

        ' Because And evaluates both sides, the BankID column is read even for non-bank rows, so
        ' it must exist in every row. Bank settings load only when IsBankLink is True and BankID
        ' is above 0. Otherwise the field defaults (check series 1, ShowFractional and UseName
        ' True) stay.
        If mIsBankLink And iNull(dr("BankID")) > 0 Then
            mRowBankID = iNull(dr("BankID"))
            mBankAccountNumber = sNull(dr("BankAccountNumber"))
            mCheckNumberSeries = iNull(dr("CheckNumberSeries"))
            mStartingCheckNumber = iNull(dr("StartingCheckNumber"))
            mACHAccount = bNull(dr("ACHAccount"))
            mShowBankAddress = bNull(dr("ShowBankAddress"))
            mShowLocation = bNull(dr("ShowLocation"))
            mShowFractional = bNull(dr("ShowFractional"))
            mShowAccountName = bNull(dr("ShowAccountName"))
            mUseName = bNull(dr("UseName"))
            mUseOther = bNull(dr("UseOther"))
            mOtherName = sNull(dr("OtherName"))

            If dr.Table.Columns.Contains("ACHCompanyIDString") Then
                mACHCompanyIDString = sNull(dr("ACHCompanyIDString"))
            End If
        End If
        ' Reserve, balances, DebitPositive and later flags are read whenever their columns exist,
        ' regardless of the bank link.
        If dr.Table.Columns.Contains("Reserve") Then
            mReserve = bNull(dr("Reserve"))
        End If

        If dr.Table.Columns.Contains("TransferToReserve") Then
            mTransferToReserve = bNull(dr("TransferToReserve"))
        End If

        If dr.Table.Columns.Contains("Balance") Then
            mBalance = decNull(dr("Balance"))
        End If

        If dr.Table.Columns.Contains("FYBalance") Then
            mFYBalance = decNull(dr("FYBalance"))
        End If

        If dr.Table.Columns.Contains("DebitPositive") Then
            mDebitPositive = bNull(dr("DebitPositive"))
        End If

        ' Plain substring match on the lowercased type name. For example, "Operating Expense" or
        ' "Other Income" set the flag, while "Asset" clears it.
        If mAccountTypeName.Trim.ToLower.Contains("expense") Or mAccountTypeName.Trim.ToLower.Contains("income") Then
            mIsIncomeExpense = True
        Else
            mIsIncomeExpense = False
        End If

        If dr.Table.Columns.Contains("OverrideDigitalSignature") Then
            mOverrideDigitalSignature = bNull(dr("OverrideDigitalSignature"))
        End If

        ' This must follow the OverrideDigitalSignature read above. A row with ThresholdAmount 500
        ' but override False still ends with 0.
        If dr.Table.Columns.Contains("ThresholdAmount") And mOverrideDigitalSignature Then
            mThresholdAmount = decNull(dr("ThresholdAmount"))
        Else
            mThresholdAmount = 0.0
        End If

        If dr.Table.Columns.Contains("BankAccountRequestID") Then
            mBankAccountRequestID = iNull(dr("BankAccountRequestID"))
        End If

    End Sub

    ''' <summary>
    ''' Builds the SaveAccount parameter array from the current fields. Any exception during
    ''' construction is returned as the message with False, and prms is then left unset.
    ''' </summary>
    Private Function LoadDBParams(ByRef erMsg As String, ByRef prms() As System.Data.OleDb.OleDbParameter) As Boolean
        Using logger As New MethodTimeLogger(MethodBase.GetCurrentMethod(), appString:="GL.Chart of Accounts")

            Try
                Dim al As New ArrayList

                ' The order of these Add calls is the order in which the parameters are passed.
                ' Save relies on @NewID staying last, so new parameters must go before it.
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Integer, mAccountID, "@AccountID", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.VarChar, mAccountNumber, "@AccountNumber", ParameterDirection.Input, 10))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.VarChar, mAccountName, "@AccountName", ParameterDirection.Input, 200))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Integer, mAccountTypeID, "@AccountTypeID", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Integer, mCategoryID, "@CategoryID", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Integer, mDisplayOrder, "@DisplayOrder", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Integer, mParentID, "@ParentID", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.LongVarChar, mDescription, "@Description", ParameterDirection.Input, 0))

                ' The row constructor never sets mBank. Unless Bank is assigned or LoadBank is
                ' called before Save, @BankID goes out as the bank id read from the row.
                Dim iBank As Integer = mRowBankID

                If mBank IsNot Nothing Then
                    iBank = iNull(mBank.BankID)
                End If

                al.Add(BuildParam(System.Data.OleDb.OleDbType.Integer, iBank, "@BankID", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.VarChar, mBankAccountNumber, "@BankAccountNumber", ParameterDirection.Input, 50))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Integer, mCheckNumberSeries, "@CheckNumberSeries", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Integer, mStartingCheckNumber, "@StartingCheckNumber", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Boolean, mACHAccount, "@ACHAccount", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Boolean, mShowBankAddress, "@ShowBankAddress", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Boolean, mShowLocation, "@ShowLocation", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Boolean, mShowFractional, "@ShowFractional", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Boolean, mShowAccountName, "@ShowAccountName", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Boolean, mUseName, "@UseName", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Boolean, mUseOther, "@UseOther", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.VarChar, mOtherName, "@OtherName", ParameterDirection.Input, 100))
                ' Active is stored inverted. An active account sends @Inactive = False.
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Boolean, Not mActive, "@Inactive", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Boolean, mReserve, "@Reserve", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Boolean, mTransferToReserve, "@TransferToReserve", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.VarChar, mACHCompanyIDString, "@ACHCompanyIDString", ParameterDirection.Input, 20))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Boolean, mOverrideDigitalSignature, "@OverrideDigitalSignature", ParameterDirection.Input, 0))
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Decimal, mThresholdAmount, "@ThresholdAmount", ParameterDirection.Input, 0))
                ' The saving user comes from the global gUsr, not from this object.
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))

                ' Output slot for the id assigned to a newly inserted account. Save reads it by
                ' position.
                al.Add(BuildParam(System.Data.OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

                prms = CType(al.ToArray(GetType(System.Data.OleDb.OleDbParameter)), System.Data.OleDb.OleDbParameter())
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        End Using
    End Function

    ''' <summary>
    ''' Replaces mBank with the first row returned by LoadBank, or with Nothing if there is none.
    ''' Query errors are swallowed and leave mBank Nothing.
    ''' </summary>
    Public Sub LoadBank(bID As Integer)
        Using logger As New MethodTimeLogger(MethodBase.GetCurrentMethod(), appString:="GL.Chart of Accounts")

            Dim sql As String = ""
            Dim ds As New DataSet
            Dim eMsg As String = ""

            Try
                ' The id is passed through iNull before being concatenated into the EXEC text.
                sql = "EXEC LoadBank " & iNull(bID, 1, True)
                mLocalDT.SelectFill(sql, "B", ds, eMsg)
            Catch ex As Exception

            End Try

            Try
                ' mBank is cleared before the loop, so an empty or missing result table still ends
                ' with Nothing. A missing table makes the loop throw, and the Catch absorbs it.
                mBank = Nothing

                ' Only the first row is used. Exit For ignores any further rows.
                For Each dr As DataRow In ds.Tables("B").Rows
                    mBank = New Bank(dr)
                    Exit For
                Next
            Catch ex As Exception

            End Try

        End Using
    End Sub

    ''' <summary>
    ''' Returns False with eMsg set if building the parameters or running SaveAccount fails. Only
    ''' the second case shows a message box.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Using logger As New MethodTimeLogger(MethodBase.GetCurrentMethod(), appString:="GL.Chart of Accounts")
            Dim prms() As System.Data.OleDb.OleDbParameter = Nothing

            ' Parameter-building errors return here without touching the database.
            If LoadDBParams(eMsg, prms) = False Then Return False

            If Not mLocalDT.ExecuteSP("SaveAccount", prms, eMsg) Then
                MsgBox(eMsg, vbExclamation, "Save Error")
                Return False
            End If

            ' Only a new account (id 0 or below) takes the returned id. For example, saving with
            ' AccountID 0 and receiving @NewID 57 leaves AccountID at 57, while an existing id is
            ' kept as is.
            If mAccountID <= 0 Then
                mAccountID = iNull(prms(prms.Length - 1).Value)
            End If

            Return True
        End Using
    End Function

    Private disposedValue As Boolean
    ''' <summary>
    ''' disposedValue makes repeated calls a no-op for releasing mLocalDT, and it is set even when
    ''' disposing is False.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    ' Errors while disposing the data object are swallowed. Afterwards mLocalDT is
                    ' Nothing, so IsMCBank switches to Globals.DT.
                    mLocalDT.Dispose()
                    mLocalDT = Nothing
                Catch ex As Exception

                End Try
            End If
        End If
        disposedValue = True
    End Sub
    ''' <summary>
    ''' Public entry point of the IDisposable pattern. It runs the managed cleanup and then tells
    ''' the GC that no finalization is needed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
