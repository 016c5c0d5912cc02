' Holds one bank's configuration and persists it. The DataRow constructor copies a table row into
' private fields. Save turns the fields into OleDb parameters through LoadDBParams and hands them,
' with the name SaveBank, to DT.ExecuteSP. Delete builds an EXEC DeleteBank statement for the
' current BankID. Per-integration credential settings live in the nested BankCredentialSettings
' container, which the CredentialSettings property fills lazily under a group name built from
' BankID and AdvancedIntegration. Save writes the bank first, takes the new BankID from @NewID
' when the bank had none, and only then restamps and saves each credential setting, so the
' settings of a new bank are grouped under its real ID.
Imports System.Data, System.Data.OleDb
Imports AlmeVo
Imports SharedObjects

Public Class Bank

#Region " Properties "

    ''' <summary>
    ''' Groups the credential settings of one bank under a shared group name; Bank.Save gives every
    ''' setting in the list the group name built from BankID and AdvancedIntegration before saving
    ''' it.
    ''' </summary>
    Public Class BankCredentialSettings
        Public Class BankCredentialSetting
            Private mGroupName As String = ""
            Private mBulkSettingID As Integer = 0
            Public Property GroupName As String
                Get
                    Return mGroupName
                End Get
                Set(ByVal value As String)
                    mGroupName = value
                End Set
            End Property
            Private mSettingName As String = ""
            Private mSettingValue As String = ""
            Private mIsDeleted As Boolean = False
            ''' <summary>
            ''' Builds a setting from a row of the LoadBulkSettingbyGroupName result; all four
            ''' columns read here must exist, since none is checked with Columns.Contains and a
            ''' missing column makes the DataRow indexer throw, and the setting always starts as not
            ''' deleted.
            ''' </summary>
            Public Sub New(ByVal dr As DataRow)
                mBulkSettingID = iNull(dr("BulkSettingID"), 0, True)
                mGroupName = sNull(dr("GroupName"), 0, True)
                mSettingName = sNull(dr("SettingName"), 0, True)
                mSettingValue = sNull(dr("SettingValue"), 0, True)
                mIsDeleted = False
            End Sub
            ''' <summary>
            ''' Used for settings created in code; GroupName stays empty here and is filled in by
            ''' Bank.Save before the setting is saved.
            ''' </summary>
            Public Sub New()
            End Sub
            Public Property SettingName As String
                Get
                    Return mSettingName
                End Get
                Set(ByVal value As String)
                    mSettingName = value
                End Set
            End Property
            Public Property SettingValue As String
                Get
                    Return mSettingValue
                End Get
                Set(ByVal value As String)
                    mSettingValue = value
                End Set
            End Property
            Public Property IsDeleted As Boolean
                Get
                    Return mIsDeleted
                End Get
                Set(ByVal value As Boolean)
                    mIsDeleted = value
                End Set
            End Property

            ''' <summary>
            ''' Returns False with ermsg set either by the ExecuteSP call or from any exception
            ''' thrown while building or sending the parameters.
            ''' </summary>
            Public Function Save(ByRef ermsg As String) As Boolean
                Try
                    Dim oParamArray As New ArrayList
                    oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, mBulkSettingID, "@BulkSettingID"))
                    oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mGroupName, "@GroupName", 50))
                    oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mSettingName, "@SettingName", 50))
                    oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mSettingValue, "@SettingValue", 255))
                    oParamArray.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted"))
                    oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"))
                    ' @NewID goes in as 0 and is read back by position at the end, so it must stay
                    ' the last parameter added or a different parameter's value would be taken as
                    ' the ID.
                    oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.InputOutput))
                    Dim oParams() As OleDbParameter = oParamArray.ToArray(GetType(OleDbParameter))
                    If Not DT.ExecuteSP("[SaveBulkSetting]", oParams, ermsg) Then Return False
                    ' Keeping the returned ID lets a later Save of the same object, for example
                    ' one that only sets IsDeleted, send that ID as @BulkSettingID.
                    mBulkSettingID = iNull(oParams(oParams.Length - 1).Value, 0, True)
                Catch ex As Exception
                    ermsg = ex.Message
                    Return False
                End Try
                Return True
            End Function
        End Class
        ''' <summary>
        ''' Stays Nothing until the CredentialSettings getter first runs; the getter then creates an
        ''' empty list, and if a caller assigns Nothing the next get creates a fresh empty list
        ''' again.
        ''' </summary>
        Private mCredentialSettings As List(Of BankCredentialSetting) = Nothing
        Private mGroupName As String = ""
        ''' <summary>
        ''' The name passed in comes from LoadBankCredentialSettings, built from the bank's ID and
        ''' integration type, for example "42IberiabankAPI".
        ''' </summary>
        Public Sub New(ByVal sname As String)
            GroupName = sname
        End Sub
        Public Property GroupName As String
            Get
                Return mGroupName
            End Get
            Set(ByVal value As String)
                mGroupName = value
            End Set
        End Property
        Public Property CredentialSettings As List(Of BankCredentialSetting)
            Get
                If IsNothing(mCredentialSettings) Then mCredentialSettings = New List(Of BankCredentialSetting)
                Return mCredentialSettings
            End Get
            Set(value As List(Of BankCredentialSetting))
                mCredentialSettings = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Zero is the unset value: LoadDBParams sends NULL for this ID whenever it is not above 0, and
    ''' the same rule applies to TaskAgentCredentialID and IntegrationPartnerID.
    ''' </summary>
    Public Property ManualLockboxTaskAgentJobID As Integer
    Public Property TaskAgentCredentialID As Integer
    Private mIntegrationPartnerID As Integer = 0
    ''' <summary>
    ''' A value above 0 makes exactly one of IsBankIntegrationV1 or IsBankIntegrationV2 true, chosen
    ''' by AdvancedIntegration.
    ''' </summary>
    Public Property IntegrationPartnerID As Integer
        Get
            Return mIntegrationPartnerID
        End Get
        Set(value As Integer)
            mIntegrationPartnerID = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 1 for a bank built with the empty constructor; the DataRow constructor
    ''' overwrites it only when the row has an ACHCompanyIDType column.
    ''' </summary>
    Private mACHCompanyIDType As Integer = 1
    Public Property ACHCompanyIDType As Integer
        Get
            Return mACHCompanyIDType
        End Get
        Set(value As Integer)
            mACHCompanyIDType = value
        End Set
    End Property
    ''' <summary>
    ''' Turns the type code into text: -1 gives a single space, 0 gives "0", and any other value its
    ''' decimal digits, so the default 1 gives "1" and -2 gives "-2".
    ''' </summary>
    ReadOnly Property ACHCompanyIDString As String
        Get
            Select Case mACHCompanyIDType
                Case -1
                    Return " "
                Case 0
                    Return "0"
                Case Else
                    Return mACHCompanyIDType.ToString
            End Select
        End Get
    End Property

    Private mBankID As Integer = 0
    Public Property BankID As Integer
        Get
            Return mBankID
        End Get
        Set(ByVal value As Integer)
            mBankID = value
        End Set
    End Property
    ''' <summary>
    ''' The field is typed as the BankFormatTypes enum while the property exposes a plain Integer,
    ''' so values are converted in both directions, and an integer with no matching enum member is
    ''' still stored as it is.
    ''' </summary>
    Private mBankFormatID As AlmeVo.Enums.BankFormatTypes = 0
    Public Property BankFormatID As Integer
        Get
            Return mBankFormatID
        End Get
        Set(value As Integer)
            mBankFormatID = value
        End Set
    End Property
    Private mCustomFileID As Integer = 0
    Public Property CustomFileID As Integer
        Get
            Return mCustomFileID
        End Get
        Set(value As Integer)
            mCustomFileID = value
        End Set
    End Property

    Private mName As String = ""
    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property
    Private mBranch As String = ""
    Public Property Branch() As String
        Get
            Return mBranch
        End Get
        Set(ByVal value As String)
            mBranch = value
        End Set
    End Property
    Private mAddress1 As String = ""
    Public Property Address1() As String
        Get
            Return mAddress1
        End Get
        Set(ByVal value As String)
            mAddress1 = value
        End Set
    End Property
    Private mAddress2 As String = ""
    Public Property Address2() As String
        Get
            Return mAddress2
        End Get
        Set(ByVal value As String)
            mAddress2 = value
        End Set
    End Property
    Private mCity As String = ""
    Public Property City() As String
        Get
            Return mCity
        End Get
        Set(ByVal value As String)
            mCity = value
        End Set
    End Property
    ''' <summary>
    ''' Only read from rows that include a CouponSettingID column; otherwise it stays 0, and 0 is
    ''' what LoadDBParams sends.
    ''' </summary>
    Private mCouponSettingID As Integer = 0
    Public Property CouponSettingID() As Integer
        Get
            Return mCouponSettingID
        End Get
        Set(ByVal value As Integer)
            mCouponSettingID = value
        End Set
    End Property
    Private mUnbalancedACH As Boolean = False
    Public Property UnbalancedACH As Boolean
        Get
            Return mUnbalancedACH
        End Get
        Set(value As Boolean)
            mUnbalancedACH = value
        End Set
    End Property
    Private mUseCheckaltIntegration As Boolean = False
    Public Property UseCheckaltIntegration As Boolean
        Get
            Return mUseCheckaltIntegration
        End Get
        Set(value As Boolean)
            mUseCheckaltIntegration = value
        End Set
    End Property
    Private mState As String = ""
    Public Property State() As String
        Get
            Return mState
        End Get
        Set(ByVal value As String)
            mState = value
        End Set
    End Property
    Private mZip As String = ""
    Public Property Zip() As String
        Get
            Return mZip
        End Get
        Set(ByVal value As String)
            mZip = value
        End Set
    End Property
    Private mCountry As String = ""
    Public Property Country() As String
        Get
            Return mCountry
        End Get
        Set(ByVal value As String)
            mCountry = value
        End Set
    End Property
    Private mMgmtCoID As String = ""
    Public Property MgmtCoID() As String
        Get
            Return mMgmtCoID
        End Get
        Set(ByVal value As String)
            mMgmtCoID = value
        End Set
    End Property
    ''' <summary>
    ''' Maps to the AltDestinationRoutingNumber column and parameter, not to a column spelled like
    ''' the property.
    ''' </summary>
    Private mAlternateDestinationRoutingNumber As String = ""
    Public Property AlternateDestinationRoutingNumber() As String
        Get
            Return mAlternateDestinationRoutingNumber
        End Get
        Set(ByVal value As String)
            mAlternateDestinationRoutingNumber = value
        End Set
    End Property
    Private mRemitAddress1 As String = ""
    Public Property RemitAddress1() As String
        Get
            Return mRemitAddress1
        End Get
        Set(ByVal value As String)
            mRemitAddress1 = value
        End Set
    End Property
    Private mRemitAddress2 As String = ""
    Public Property RemitAddress2() As String
        Get
            Return mRemitAddress2
        End Get
        Set(ByVal value As String)
            mRemitAddress2 = value
        End Set
    End Property
    Private mRemitCity As String = ""
    Public Property RemitCity() As String
        Get
            Return mRemitCity
        End Get
        Set(ByVal value As String)
            mRemitCity = value
        End Set
    End Property
    Private mRemitState As String = ""
    Public Property RemitState() As String
        Get
            Return mRemitState
        End Get
        Set(ByVal value As String)
            mRemitState = value
        End Set
    End Property
    Private mRemitZip As String = ""
    Public Property RemitZip() As String
        Get
            Return mRemitZip
        End Get
        Set(ByVal value As String)
            mRemitZip = value
        End Set
    End Property
    Private mRemitCountry As String = ""
    Public Property RemitCountry() As String
        Get
            Return mRemitCountry
        End Get
        Set(ByVal value As String)
            mRemitCountry = value
        End Set
    End Property
    ''' <summary>
    ''' Maps to the RoutingNumber column and parameter; the Check prefix exists only on the property
    ''' side, as with BranchIdentifier and Fractional.
    ''' </summary>
    Private mCheckRoutingNumber As String = ""
    Public Property CheckRoutingNumber() As String
        Get
            Return mCheckRoutingNumber
        End Get
        Set(ByVal value As String)
            mCheckRoutingNumber = value
        End Set
    End Property
    Private mCheckBranchIdentifier As String = ""
    Public Property CheckBranchIdentifier() As String
        Get
            Return mCheckBranchIdentifier
        End Get
        Set(ByVal value As String)
            mCheckBranchIdentifier = value
        End Set
    End Property
    Private mCheckFractional As String = ""
    Public Property CheckFractional() As String
        Get
            Return mCheckFractional
        End Get
        Set(ByVal value As String)
            mCheckFractional = value
        End Set
    End Property
    Private mDepositRoutingNumber As String = ""
    Public Property DepositRoutingNumber() As String
        Get
            Return mDepositRoutingNumber
        End Get
        Set(ByVal value As String)
            mDepositRoutingNumber = value
        End Set
    End Property
    Private mContact As String = ""
    Public Property Contact() As String
        Get
            Return mContact
        End Get
        Set(ByVal value As String)
            mContact = value
        End Set
    End Property
    Private mOffice As String = ""
    Public Property Office() As String
        Get
            Return mOffice
        End Get
        Set(ByVal value As String)
            mOffice = value
        End Set
    End Property
    Private mMobile As String = ""
    Public Property Mobile() As String
        Get
            Return mMobile
        End Get
        Set(ByVal value As String)
            mMobile = value
        End Set
    End Property
    Private mFax As String
    Public Property Fax() As String
        Get
            Return mFax
        End Get
        Set(ByVal value As String)
            mFax = value
        End Set
    End Property
    ''' <summary>
    ''' Stored in the LockboxType column; the row must contain it, since the constructor reads it
    ''' without a Columns.Contains check.
    ''' </summary>
    Private mLockboxOutputType As AlmeVo.Enums.LockboxOutputTypes = 0
    Public Property LockboxType() As AlmeVo.Enums.LockboxOutputTypes
        Get
            Return mLockboxOutputType
        End Get
        Set(ByVal value As AlmeVo.Enums.LockboxOutputTypes)
            mLockboxOutputType = value
        End Set
    End Property
    ''' <summary>
    ''' Read from and saved to the PPOutputType column and parameter.
    ''' </summary>
    Private mPositivePayOutputType As AlmeVo.Enums.PositivePayOutputTypes = 0
    Public Property PositivePayOutputType1() As AlmeVo.Enums.PositivePayOutputTypes
        Get
            Return mPositivePayOutputType
        End Get
        Set(ByVal value As AlmeVo.Enums.PositivePayOutputTypes)
            mPositivePayOutputType = value
        End Set
    End Property
    ''' <summary>
    ''' LoadDBParams raises any negative value to 0 before saving and keeps that change in the
    ''' field, so ScanLineType reads 0 afterwards even if the save itself fails.
    ''' </summary>
    Private mScanLineType As AlmeVo.Enums.ScanLineTypes = 0
    Public Property ScanLineType() As AlmeVo.Enums.ScanLineTypes
        Get
            Return mScanLineType
        End Get
        Set(ByVal value As AlmeVo.Enums.ScanLineTypes)
            mScanLineType = value
        End Set
    End Property
    ''' <summary>
    ''' Read from and saved to the RemoveTAcctExtension column.
    ''' </summary>
    Private mRemoveTAcctExtensionFromCoupons As Boolean = False
    Public Property RemoveTAcctExtensionFromCoupons As Boolean
        Get
            Return mRemoveTAcctExtensionFromCoupons
        End Get
        Set(value As Boolean)
            mRemoveTAcctExtensionFromCoupons = value
        End Set
    End Property
    Private mSchedItem As ScheduleItem = Nothing
    Public Property SchedItem As ScheduleItem
        Get
            Return mSchedItem
        End Get
        Set(value As ScheduleItem)
            mSchedItem = value
        End Set
    End Property
    ''' <summary>
    ''' Chooses which optional credential fields the DataRow constructor reads and whether
    ''' CredentialSettings queries the database; its enum member name is also part of the credential
    ''' group name.
    ''' </summary>
    Private mAdvancedIntegration As AlmeVo.Enums.AdvancedIntegrationBanks = 0
    Public Property AdvancedIntegration As AlmeVo.Enums.AdvancedIntegrationBanks
        Get
            Return mAdvancedIntegration
        End Get
        Set(value As AlmeVo.Enums.AdvancedIntegrationBanks)
            mAdvancedIntegration = value
        End Set
    End Property

    ''' <summary>
    ''' Filled only for QUAVENO banks and stored as plain text, while the API code and password
    ''' beside it are DECRYPT64 output after loading and go back through ENCRYPT64 in LoadDBParams.
    ''' </summary>
    Private mPPBIBEBCompanyID As String = ""
    Public Property PPBIBEBCompanyID() As String
        Get
            Return mPPBIBEBCompanyID
        End Get
        Set(ByVal value As String)
            mPPBIBEBCompanyID = value
        End Set
    End Property
    Private mPPBIAPICode As String = ""
    Public Property PPBIAPICode() As String
        Get
            Return mPPBIAPICode
        End Get
        Set(ByVal value As String)
            mPPBIAPICode = value
        End Set
    End Property
    Private mPPBIPWD As String = ""
    Public Property PPBIPWD() As String
        Get
            Return mPPBIPWD
        End Get
        Set(ByVal value As String)
            mPPBIPWD = value
        End Set
    End Property

    ''' <summary>
    ''' A value set through the property after construction is kept; the reset to False happens only
    ''' inside the DataRow constructor.
    ''' </summary>
    Private mNoPositivePay As Boolean = False
    Public Property NoPositivePay() As Boolean
        Get
            Return mNoPositivePay
        End Get
        Set(ByVal value As Boolean)
            mNoPositivePay = value
        End Set
    End Property

    Private mELMENIAMgmtCoAuthKey As String = ""
    Public Property ELMENIAMgmtCoAuthKey() As String
        Get
            Return mELMENIAMgmtCoAuthKey
        End Get
        Set(ByVal value As String)
            mELMENIAMgmtCoAuthKey = value
        End Set
    End Property

    ''' <summary>
    ''' Only loaded when the row has the CABMOHUname column; LoadDBParams sizes its parameter to the
    ''' current length of this text.
    ''' </summary>
    Private mCABMOHuname As String = ""
    Public Property CABMOHuname() As String
        Get
            Return mCABMOHuname
        End Get
        Set(ByVal value As String)
            mCABMOHuname = value
        End Set
    End Property
    ''' <summary>
    ''' Holds the DECRYPT64 result from the row; LoadDBParams calls ENCRYPT64 on it twice, once for
    ''' the value and once for the parameter size.
    ''' </summary>
    Private mCABMOHpword As String = ""
    Public Property CABMOHpword() As String
        Get
            Return mCABMOHpword
        End Get
        Set(ByVal value As String)
            mCABMOHpword = value
        End Set
    End Property

    ''' <summary>
    ''' Loaded on first get from the values of mBankID and mAdvancedIntegration at that moment;
    ''' changing either later does not reload it, but assigning Nothing makes the next get load
    ''' again.
    ''' </summary>
    Private mBankCredentialSettings As BankCredentialSettings = Nothing
    Public Property CredentialSettings As BankCredentialSettings
        Get
            If IsNothing(mBankCredentialSettings) Then LoadBankCredentialSettings()
            Return mBankCredentialSettings
        End Get
        Set(value As BankCredentialSettings)
            mBankCredentialSettings = value
        End Set
    End Property

#End Region

#Region " Constructors / Destructors "

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Copies one row into the fields; columns read without a Columns.Contains check must be
    ''' present or the DataRow indexer throws, while guarded columns leave their fields at the
    ''' defaults when absent.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mBankID = iNull(dr("BankID"), 0, True)
        mName = sNull(dr("Name"), 0, True)
        mBranch = sNull(dr("Branch"), 0, True)
        mAddress1 = sNull(dr("Address1"), 0, True)
        mAddress2 = sNull(dr("Address2"), 0, True)
        mCity = sNull(dr("City"), 0, True)
        mState = sNull(dr("State"), 0, True)
        mZip = sNull(dr("Zip"), 0, True)
        mCountry = sNull(dr("Country"), 0, True)
        mCheckRoutingNumber = sNull(dr("RoutingNumber"), 0, True)
        mCheckBranchIdentifier = sNull(dr("BranchIdentifier"), 0, True)
        mCheckFractional = sNull(dr("Fractional"), 0, True)
        mDepositRoutingNumber = sNull(dr("DepositRoutingNumber"), 0, True)
        mContact = sNull(dr("Contact"), 0, True)
        mOffice = sNull(dr("Office"), 0, True)
        mMobile = sNull(dr("Mobile"), 0, True)
        mFax = sNull(dr("Fax"), 0, True)
        If dr.Table.Columns.Contains("CouponSettingID") Then mCouponSettingID = iNull(dr("CouponSettingID"), 0, True)
        mRemitAddress1 = sNull(dr("RemitAddress1"), 0, True)
        mRemitAddress2 = sNull(dr("RemitAddress2"), 0, True)
        mRemitCity = sNull(dr("RemitCity"), 0, True)
        mRemitState = sNull(dr("RemitState"), 0, True)
        mRemitZip = sNull(dr("RemitZip"), 0, True)
        mRemitCountry = sNull(dr("RemitCountry"), 0, True)
        mMgmtCoID = sNull(dr("MgmtCoID"), 0, True)
        mLockboxOutputType = iNull(dr("LockboxType"), 0, True)
        If dr.Table.Columns.Contains("CustomFileID") Then mCustomFileID = iNull(dr("CustomFileID"), 0, True)
        If dr.Table.Columns.Contains("PPOutputType") Then mPositivePayOutputType = iNull(dr("PPOutputType"), 0, True)
        If dr.Table.Columns.Contains("ScanLineType") Then mScanLineType = iNull(dr("ScanLineType"), 0, True)
        If dr.Table.Columns.Contains("RemoveTAcctExtension") Then mRemoveTAcctExtensionFromCoupons = bNull(dr("RemoveTAcctExtension"), 0, True)
        If dr.Table.Columns.Contains("UnbalancedACH") Then mUnbalancedACH = bNull(dr("UnbalancedACH"), 0, True)
        If dr.Table.Columns.Contains("UseCheckaltIntegration") Then mUseCheckaltIntegration = bNull(dr("UseCheckaltIntegration"), 0, True)
        If dr.Table.Columns.Contains("AltDestinationRoutingNumber") Then mAlternateDestinationRoutingNumber = (sNull(dr("AltDestinationRoutingNumber"), 0, True))
        If dr.Table.Columns.Contains("ACHCompanyIDType") Then mACHCompanyIDType = iNull(dr("ACHCompanyIDType"), 0, True)
        ' Must be read before the Select below, since that Select branches on
        ' mAdvancedIntegration; rows without this column keep the initial value 0.
        If dr.Table.Columns.Contains("UseAdvancedIntegration") Then mAdvancedIntegration = iNull(dr("UseAdvancedIntegration"), 0, True)
        If dr.Table.Columns.Contains("BankFormatID") Then mBankFormatID = iNull(dr("BankFormatID"), 0, True)
        If dr.Table.Columns.Contains("CABMOHUname") Then mCABMOHuname = (sNull(dr("CABMOHUname"), 0, True))
        ' The stored text is passed through DECRYPT64 here, and LoadDBParams reverses this with
        ' ENCRYPT64 when saving.
        If dr.Table.Columns.Contains("CABMOHPword") Then mCABMOHpword = DECRYPT64(sNull(dr("CABMOHPword"), 0, True))
        ' The QUAVENO fields are read only when the integration is QUAVENO. For any other integration
        ' they stay empty, Save sends them as they are, and NoPositivePay is forced to False.
        Select Case mAdvancedIntegration
            Case AlmeVo.Enums.AdvancedIntegrationBanks.QUAVENO
                If dr.Table.Columns.Contains("PPBIBEBCompanyID") Then mPPBIBEBCompanyID = sNull(dr("PPBIBEBCompanyID"), 0, True)
                If dr.Table.Columns.Contains("PPBIAPICode") Then mPPBIAPICode = DECRYPT64(sNull(dr("PPBIAPICode"), 0, True))
                If dr.Table.Columns.Contains("PPBIPWD") Then mPPBIPWD = DECRYPT64(sNull(dr("PPBIPWD"), 0, True))
                If dr.Table.Columns.Contains("NoPositivePay") Then mNoPositivePay = bNull(dr("NoPositivePay"), 0, True)
            ' Unlike the QUAVENO values, the auth key is stored and read without decryption.
            Case AlmeVo.Enums.AdvancedIntegrationBanks.AnchorageAPI
                If dr.Table.Columns.Contains("ELMENIAMgmtCoAuthKey") Then mELMENIAMgmtCoAuthKey = sNull(dr("ELMENIAMgmtCoAuthKey"), 0, True)
                mNoPositivePay = False
            Case Else
                mNoPositivePay = False
        End Select

        ' A missing column leaves each of these three IDs at 0, which LoadDBParams turns into
        ' NULL.
        If dr.Table.Columns.Contains("IntegrationPartnerID") Then IntegrationPartnerID = iNull(dr("IntegrationPartnerID"), 0, True)
        If dr.Table.Columns.Contains("ManualLockboxTaskAgentJobID") Then ManualLockboxTaskAgentJobID = iNull(dr("ManualLockboxTaskAgentJobID"), 0, True)
        If dr.Table.Columns.Contains("TaskAgentCredentialId") Then TaskAgentCredentialID = iNull(dr("TaskAgentCredentialId"), 0, True)

        ' UseNachaWebHeader and mShortName are declared further down the class; rows without these
        ' columns leave False and an empty string.
        If dr.Table.Columns.Contains("UseNachaWebHeader") Then UseNachaWebHeader = bNull(dr("UseNachaWebHeader"), 0, True)
        If dr.Table.Columns.Contains("ShortName") Then mShortName = sNull(dr("ShortName"), 0, True)
    End Sub


    ''' <summary>
    ''' Builds the SaveBank parameter list from the current fields: optional IDs above 0 are passed
    ''' as they are and anything else as DBNull, secrets go through ENCRYPT64, and a negative
    ''' mScanLineType is changed to 0 in the field itself.
    ''' </summary>
    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Dim oParamArray As New ArrayList
        oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, mBankID, "@BankID"))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mName, "@Name", 50))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mBranch, "@Branch", 100))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mAddress1, "@Address1", 200))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mAddress2, "@Address2", 200))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mCity, "@City", 100))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mState, "@State", 50))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mZip, "@Zip", 50))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mCountry, "@Country", 100))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, mCouponSettingID, "@CouponSettingID"))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mRemitAddress1, "@RemitAddress1", 200))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mRemitAddress2, "@RemitAddress2", 200))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mRemitCity, "@RemitCity", 100))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mRemitState, "@RemitState", 50))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mRemitZip, "@RemitZip", 50))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mRemitCountry, "@RemitCountry", 100))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mMgmtCoID, "@MgmtCoID", 100))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mCheckRoutingNumber, "@RoutingNumber", 50))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mDepositRoutingNumber, "@DepositRoutingNumber", 50))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mContact, "@Contact", 100))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mOffice, "@Office", 50))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mMobile, "@Mobile", 50))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mFax, "@Fax", 50))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mCheckBranchIdentifier, "@BranchIdentifier", 50))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mCheckFractional, "@Fractional", 50))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, mLockboxOutputType, "@LockboxType"))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, mCustomFileID, "@CustomFileID"))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, mPositivePayOutputType, "@PPOutputType"))
        If mScanLineType < 0 Then mScanLineType = 0
        oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, mScanLineType, "@ScanLineType"))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, mRemoveTAcctExtensionFromCoupons, "@RemoveTAcctExtension"))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.Boolean, mUnbalancedACH, "@UnbalancedACH"))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.Boolean, mUseCheckaltIntegration, "@UseCheckaltIntegration"))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mAlternateDestinationRoutingNumber, "@AltDestinationRoutingNumber", 50))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, mACHCompanyIDType, "@ACHCompanyIDType"))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, mAdvancedIntegration, "@UseAdvancedIntegration"))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mPPBIBEBCompanyID, "@PPBIBEBCompanyID", 200))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, ENCRYPT64(mPPBIAPICode), "@PPBIAPICode", 200))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, ENCRYPT64(mPPBIPWD), "@PPBIPWD", 200))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.Boolean, mNoPositivePay, "@NoPositivePay"))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mELMENIAMgmtCoAuthKey, "@ELMENIAMgmtCoAuthKey", 200))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, mBankFormatID, "@BankFormatID"))
        ' The size is taken from the value itself, so the declared length always equals the
        ' current text length rather than a fixed column width.
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, mCABMOHuname, "@CABMOHUname", mCABMOHuname.Length))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, ENCRYPT64(mCABMOHpword), "@CABMOHpword", ENCRYPT64(mCABMOHpword).Length))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"))
        ' Output only and looked up by name in Save, so the parameters added after it do not
        ' affect reading the new bank ID.
        oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        ' Example: IntegrationPartnerID 7 is sent as 7, while 0 or -3 are both sent as DBNull.
        If mIntegrationPartnerID > 0 Then
            oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, mIntegrationPartnerID, "@in_IntegrationPartnerID"))
        Else
            oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, DBNull.Value, "@in_IntegrationPartnerID"))
        End If
        If ManualLockboxTaskAgentJobID > 0 Then
            oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, ManualLockboxTaskAgentJobID, "@in_ManualLockboxTaskAgentJobID"))
        Else
            oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, DBNull.Value, "@in_ManualLockboxTaskAgentJobID"))
        End If
        If TaskAgentCredentialID > 0 Then
            oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, TaskAgentCredentialID, "@in_TaskAgentCredentialID"))
        Else
            oParamArray.Add(BuildParam.BuildParam(OleDbType.Integer, DBNull.Value, "@in_TaskAgentCredentialID"))
        End If
        oParamArray.Add(BuildParam.BuildParam(OleDbType.Boolean, Me.UseNachaWebHeader, "@UseNachaWebHeader"))
        oParamArray.Add(BuildParam.BuildParam(OleDbType.VarChar, Me.mShortName, "@ShortName", Me.mShortName.Length))
        Return oParamArray.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    ''' <summary>
    ''' True for a bank with an integration partner whose AdvancedIntegration is anything but
    ''' BankedTransactions; with IntegrationPartnerID 0 both this and IsBankIntegrationV2 are False,
    ''' and the two are never both True.
    ''' </summary>
    Public Function IsBankIntegrationV1() As Boolean
        Return (Me.AdvancedIntegration <> AlmeVo.Enums.AdvancedIntegrationBanks.BankedTransactions) And Me.IntegrationPartnerID > 0
    End Function

    ''' <summary>
    ''' Example: BankedTransactions with IntegrationPartnerID 5 gives True here and False in
    ''' IsBankIntegrationV1.
    ''' </summary>
    Public Function IsBankIntegrationV2() As Boolean
        Return (Me.AdvancedIntegration = AlmeVo.Enums.AdvancedIntegrationBanks.BankedTransactions) And Me.IntegrationPartnerID > 0
    End Function

    ''' <summary>
    ''' Only the name is returned, so banks that differ just by branch produce the same text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mName
    End Function

    Public Property UseNachaWebHeader As Boolean
    Public mShortName As String = ""
    Public Property ShortName() As String
        Get
            Return mShortName
        End Get
        Set(ByVal value As String)
            mShortName = value
        End Set
    End Property


    ''' <summary>
    ''' Saves the bank row, then its credential settings, then for IberiabankAPI the integration
    ''' partner's client credentials. Each step can stop with False and eMsg holding the failing
    ''' step's text, while earlier steps stay saved; only a failure of the SaveBank call also shows
    ''' a message box.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim oParams() As OleDbParameter = LoadDBParams()
        If Not DT.ExecuteSP("SaveBank", oParams, eMsg) Then
            MsgBox(eMsg, vbExclamation, "Save Error")
            Return False
        Else
            ' A bank that had no ID takes the one returned in @NewID; the scan starts at the end
            ' of the array and stops at the first parameter with that name.
            If mBankID <= 0 Then
                If oParams.Length > 0 Then
                    For i As Integer = oParams.Length - 1 To 0 Step -1
                        With oParams(i)
                            If .ParameterName = "@NewID" Then
                                mBankID = .Value
                                Exit For
                            End If
                        End With
                    Next
                End If
            End If
            ' Reading CredentialSettings here may trigger the lazy load, which now uses the ID
            ' just assigned, and every setting is restamped, so settings created before the first
            ' save are filed under the new group, e.g. "42IberiabankAPI" for BankID 42.
            For Each sk In CredentialSettings.CredentialSettings
                sk.GroupName = mBankID.ToString & mAdvancedIntegration.ToString
                ' Stops at the first setting that fails; settings earlier in the list have already
                ' been saved under the new group name.
                If Not sk.Save(eMsg) Then Return False
            Next

            ' Copies two stored settings into the IberiaBank integration partner record; if either
            ' is missing nothing is copied and Save still returns True.
            If mAdvancedIntegration = Enums.AdvancedIntegrationBanks.IberiabankAPI Then
                Dim myClientID As New BankCredentialSettings.BankCredentialSetting
                Dim myClientSecret As New BankCredentialSettings.BankCredentialSetting

                Try
                    ' Settings are matched by name: "1" supplies ClientId and "2" supplies
                    ' ClientSecret, each passed through DECRYPT64; FirstOrDefault returns Nothing
                    ' when no setting matches.
                    myClientID = CredentialSettings.CredentialSettings.FirstOrDefault(Function(c) c.SettingName = "1")
                    myClientSecret = CredentialSettings.CredentialSettings.FirstOrDefault(Function(c) c.SettingName = "2")
                    If myClientID IsNot Nothing And myClientSecret IsNot Nothing Then
                        Dim IB As New Integrations.IntegrationPartner
                        IB = CommonFunctions.GetIntegrationPartner(Enums.IntegrationPartners.IberiaBank)
                        IB.ClientId = DECRYPT64(myClientID.SettingValue)
                        IB.ClientSecret = DECRYPT64(myClientSecret.SettingValue)
                        CommonFunctions.SaveIntegrationPartner(IB, DT)
                    End If
                Catch ex As Exception
                    eMsg = ex.Message
                    Return False
                End Try

            End If

            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns False when ExecuteSQL reports a failure, with the error text left in eMsg.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim sSQL As String = ""
        ' Both IDs are placed into the statement text in this order, bank first and user second,
        ' after passing through iNull.
        sSQL = "EXEC DeleteBank " & iNull(mBankID, 1, True) & ", " & iNull(gUsr.RefID, 1, True)
        If Not DT.ExecuteSQL(sSQL, eMsg) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Always replaces mBankCredentialSettings with a new container named for the current ID and
    ''' integration, then fills it from the database only for BankVoyant and IberiabankAPI, so other
    ''' integrations get an empty list. On a failed query a message box is shown and the empty
    ''' container is kept, so the CredentialSettings getter does not try again.
    ''' </summary>
    Private Function LoadBankCredentialSettings()
        ' Example: BankID 42 with AdvancedIntegration BankVoyant gives "42BankVoyant", since an
        ' enum's ToString returns the member name.
        Dim oGroupName As String = mBankID.ToString & mAdvancedIntegration.ToString
        mBankCredentialSettings = New BankCredentialSettings(oGroupName)
        Select Case mAdvancedIntegration
            Case AlmeVo.Enums.AdvancedIntegrationBanks.BankVoyant, AlmeVo.Enums.AdvancedIntegrationBanks.IberiabankAPI
                Dim oArray As New ArrayList
                oArray.Add(BuildParam.BuildParam(OleDbType.VarChar, sNull(oGroupName, 0, True), "@GroupName", 50))

                Dim oParams() As OleDbParameter
                oParams = oArray.ToArray(GetType(OleDbParameter))
                Dim ds As New DataSet
                Dim eMsg As String = ""
                ' The result is filled into the table "BCS" of ds, which the loop below reads.
                If Not DT.ExecuteSPFill("[LoadBulkSettingbyGroupName]", oParams, "BCS", ds, eMsg) Then
                    MsgBox(eMsg, MsgBoxStyle.Information, gBrandName)
                    Return False
                End If

                ' Each row becomes a BankCredentialSetting with IsDeleted False; rows with the
                ' same SettingName are all kept, and the FirstOrDefault lookups in Save take the
                ' first one.
                For Each dr As DataRow In ds.Tables("BCS").Rows
                    Dim bcs As New BankCredentialSettings.BankCredentialSetting(dr)
                    mBankCredentialSettings.CredentialSettings.Add(bcs)
                Next

        End Select
    End Function

#End Region

End Class
