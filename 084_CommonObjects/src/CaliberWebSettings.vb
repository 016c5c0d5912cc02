' Holds one client's web portal configuration: which features and contacts are shown, ACH and
' invoice options, email notice targets and payment provider choices. LoadSettings fills the
' fields from a stored procedure, falling back to a plain query, and then reads the client's
' linked provider IDs. LoadDBParams packs the same fields into an ordered OleDb parameter array,
' which both SaveSettings overloads send to SaveCaliberWebClientSettings. The list overload then
' takes the new row ID from the trailing output parameter and calls SavePaymentProviderSettings,
' which links or unlinks each provider according to SelectedPaymentProviders. Database failures
' are shown to the user in message boxes rather than returned to the caller.
Imports AlmeVo.BuildParam
Imports Newtonsoft.Json

''' <summary>
''' A fresh instance starts with CCNotifications, CNotifications, both ACH flags and
''' AllowUnitAddressForAccount set to True, and with empty provider lists. LoadSettings keeps the
''' ACH and unit-address defaults when their optional columns are absent from the result set.
''' </summary>
Public Class CaliberWebSettings
    Private mSettingID As Integer
    Private mClientID As Integer
    Private mClientContacts As Boolean
    Private mContacts As Boolean
    Private mCCCompliance As Boolean
    Private mCCArchitectural As Boolean
    Private mCCDelinquency As Boolean
    Private mCCDocuments As Boolean
    Private mCCInvoices As Boolean
    Private mCCMaintenance As Boolean
    ''' <summary>
    ''' The True default only survives until a row is loaded, because LoadSettings always reads the
    ''' CCNotifications column.
    ''' </summary>
    Private mCCNotifications As Boolean = True
    Private mCCServiceRequest As Boolean
    Private mCCProfile As Boolean
    Private mCCWebLinks As Boolean
    Private mCACHSetup As Boolean
    ''' <summary>
    ''' Exposed through the CACHNotice1 property and read from the CACHNotice column.
    ''' </summary>
    Private mCACHNotice As String
    Private mACHAllowDistribution As Boolean = True
    Private mACHAllowManualAmount As Boolean = True
    Private mCAccounting As Boolean
    Private mCCompliance As Boolean
    Private mCArchitectural1 As Boolean
    Private mCArchitecturalNotify As Boolean
    Private mCDocuments As Boolean
    Private mCMaintenance As Boolean
    Private mCNotifications As Boolean = True
    Private mCServiceRequest As Boolean
    Private mCProfile As Boolean
    Private mCProfileMailingAddress As Boolean
    Private mCProfileDisplayName As Boolean
    Private mCWebLinks As Boolean
    Private mShowFullScreen As Boolean
    ''' <summary>
    ''' Stored in the AllowAddressCreateAccount column; a DBNull value there loads as True rather
    ''' than False.
    ''' </summary>
    Private mAllowUnitAddressForAccount As Boolean = True
    Private mLaunchInNewWindow As Boolean
    ''' <summary>
    ''' LoadSettings replaces this object on every load, and LoadDBParams dereferences it for six
    ''' invoice parameters, so it must not be Nothing when saving.
    ''' </summary>
    Private mCaliberWebInvoiceSettings As New CaliberWebInvoiceSettings
    Private mSendEmail As Boolean
    Private mEmailManager As Boolean
    Private mEmailOther As Boolean
    Private mEmail As String
    Private mPaymentProviderID As Integer
    ''' <summary>
    ''' Comma-separated provider IDs kept as raw text; AllowedPaymentProviders parses it on demand.
    ''' </summary>
    Private mPaymentProviderOptions As String
    Private mUseUnitAddress As Boolean = False
    Private mAlphaOrder As Boolean
    Private mHideMailMatrix As Boolean

    ''' <summary>
    ''' IDs the client is linked to. SavePaymentProviderSettings uses membership in this list to
    ''' decide between linking and clearing each provider.
    ''' </summary>
    Private mSelectedPaymentProviders As New List(Of Integer)
    ''' <summary>
    ''' Only the property reads and writes this list. Copy does not set it, and the save methods
    ''' take the full provider list as an argument instead.
    ''' </summary>
    Private mAllPaymentProviders As New List(Of Integer)

    ''' <summary>
    ''' Builds a new instance through the public properties. SelectedPaymentProviders is rebuilt as
    ''' a new list, so edits to the copy's list do not reach this one, and a Nothing list stays
    ''' Nothing. AllPaymentProviders is not assigned, so the copy keeps its own empty default. The
    ''' String-typed flags pass through "True"/"False" text and convert back to the same Boolean.
    ''' </summary>
    Public Function Copy() As CaliberWebSettings
        Return New CaliberWebSettings With {
            .ACHAllowDistribution = Me.ACHAllowDistribution,
            .ACHAllowManualAmount = Me.ACHAllowManualAmount,
            .AllowUnitAddressForAccount = Me.AllowUnitAddressForAccount,
            .AlphaOrder = Me.AlphaOrder,
            .CAccounting = Me.CAccounting,
            .CACHNotice1 = Me.CACHNotice1,
            .CACHSetup = Me.CACHSetup,
            .CaliberWebInvoiceSettings = Me.CaliberWebInvoiceSettings,
            .CArchitectural1 = Me.CArchitectural1,
            .CArchitecturalNotify = Me.CArchitecturalNotify,
            .CCArchitectural = Me.CCArchitectural,
            .CCCompliance = Me.CCCompliance,
            .CCDelinquency = Me.CCDelinquency,
            .CCDocuments = Me.CCDocuments,
            .CCInvoices = Me.CCInvoices,
            .CCMaintenance = Me.CCMaintenance,
            .CCNotifications = Me.CCNotifications,
            .CCompliance = Me.CCompliance,
            .CCProfile = Me.CCProfile,
            .CCServiceRequest = Me.CCServiceRequest,
            .CCWebLinks = Me.CCWebLinks,
            .CDocuments = Me.CDocuments,
            .ClientContacts = Me.ClientContacts,
            .ClientID = Me.ClientID,
            .CMaintenance = Me.CMaintenance,
            .CNotifications = Me.CNotifications,
            .Contacts = Me.Contacts,
            .CProfile = Me.CProfile,
            .CProfileDisplayName = Me.CProfileDisplayName,
            .CProfileMailingAddress = Me.CProfileMailingAddress,
            .CServiceRequest = Me.CServiceRequest,
            .CWebLinks = Me.CWebLinks,
            .Email = Me.Email,
            .EmailManager = Me.EmailManager,
            .EmailOther = Me.EmailOther,
            .HideMailMatrix = Me.HideMailMatrix,
            .LaunchInNewWindow = Me.LaunchInNewWindow,
            .PaymentProviderID = Me.PaymentProviderID,
            .PaymentProviderOptions = Me.PaymentProviderOptions,
            .SelectedPaymentProviders = If(Me.SelectedPaymentProviders Is Nothing, Nothing, New List(Of Integer)(Me.SelectedPaymentProviders)),
            .SendEmail = Me.SendEmail,
            .SettingID = Me.SettingID,
            .ShowFullScreen = Me.ShowFullScreen,
            .UseUnitAddress = Me.UseUnitAddress
        }
    End Function
    Public Property SettingID() As Integer
        Get
            Return mSettingID
        End Get
        Set(value As Integer)
            mSettingID = value
        End Set
    End Property

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property

    Public Property ClientContacts() As Boolean
        Get
            Return mClientContacts
        End Get
        Set(value As Boolean)
            mClientContacts = value
        End Set
    End Property

    Public Property Contacts() As Boolean
        Get
            Return mContacts
        End Get
        Set(value As Boolean)
            mContacts = value
        End Set
    End Property

    Public Property CCCompliance() As Boolean
        Get
            Return mCCCompliance
        End Get
        Set(value As Boolean)
            mCCCompliance = value
        End Set
    End Property

    Public Property CCArchitectural() As Boolean
        Get
            Return mCCArchitectural
        End Get
        Set(value As Boolean)
            mCCArchitectural = value
        End Set
    End Property

    Public Property CCDelinquency() As Boolean
        Get
            Return mCCDelinquency
        End Get
        Set(value As Boolean)
            mCCDelinquency = value
        End Set
    End Property

    Public Property CCDocuments() As Boolean
        Get
            Return mCCDocuments
        End Get
        Set(value As Boolean)
            mCCDocuments = value
        End Set
    End Property

    Public Property CCInvoices() As Boolean
        Get
            Return mCCInvoices
        End Get
        Set(value As Boolean)
            mCCInvoices = value
        End Set
    End Property

    Public Property CCMaintenance() As Boolean
        Get
            Return mCCMaintenance
        End Get
        Set(value As Boolean)
            mCCMaintenance = value
        End Set
    End Property

    Public Property CCNotifications() As Boolean
        Get
            Return mCCNotifications
        End Get
        Set(value As Boolean)
            mCCNotifications = value
        End Set
    End Property

    Public Property CCServiceRequest() As Boolean
        Get
            Return mCCServiceRequest
        End Get
        Set(value As Boolean)
            mCCServiceRequest = value
        End Set
    End Property

    Public Property CCProfile() As Boolean
        Get
            Return mCCProfile
        End Get
        Set(value As Boolean)
            mCCProfile = value
        End Set
    End Property

    Public Property CCWebLinks() As Boolean
        Get
            Return mCCWebLinks
        End Get
        Set(value As Boolean)
            mCCWebLinks = value
        End Set
    End Property

    Public Property CACHSetup() As Boolean
        Get
            Return mCACHSetup
        End Get
        Set(value As Boolean)
            mCACHSetup = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by mCACHNotice; the suffix exists only on the property name.
    ''' </summary>
    Public Property CACHNotice1() As String
        Get
            Return mCACHNotice
        End Get
        Set(value As String)
            mCACHNotice = value
        End Set
    End Property
    Public Property ACHAllowDistribution() As Boolean
        Get
            Return mACHAllowDistribution
        End Get
        Set(ByVal value As Boolean)
            mACHAllowDistribution = value
        End Set
    End Property

    Public Property ACHAllowManualAmount() As Boolean
        Get
            Return mACHAllowManualAmount
        End Get
        Set(ByVal value As Boolean)
            mACHAllowManualAmount = value
        End Set
    End Property

    ''' <summary>
    ''' The field is Boolean but the property is a String. Reading gives "True" or "False". Writing
    ''' converts with Visual Basic rules, so "True", "false", "0" (False) or "1" (True) are
    ''' accepted, while text such as "yes" throws InvalidCastException.
    ''' </summary>
    Public Property CAccounting() As String
        Get
            Return CType(mCAccounting, String)
        End Get
        Set(value As String)
            mCAccounting = CType(value, Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Same String-over-Boolean wrapper as CAccounting; the database side still sees a Boolean
    ''' parameter.
    ''' </summary>
    Public Property CCompliance() As String
        Get
            Return CType(mCCompliance, String)
        End Get
        Set(value As String)
            mCCompliance = CType(value, Boolean)
        End Set
    End Property

    Public Property CArchitectural1() As Boolean
        Get
            Return mCArchitectural1
        End Get
        Set(value As Boolean)
            mCArchitectural1 = value
        End Set
    End Property

    Public Property CArchitecturalNotify() As Boolean
        Get
            Return mCArchitecturalNotify
        End Get
        Set(value As Boolean)
            mCArchitecturalNotify = value
        End Set
    End Property

    Public Property CDocuments() As String
        Get
            Return CType(mCDocuments, String)
        End Get
        Set(value As String)
            mCDocuments = CType(value, Boolean)
        End Set
    End Property

    Public Property CMaintenance() As String
        Get
            Return CType(mCMaintenance, String)
        End Get
        Set(value As String)
            mCMaintenance = CType(value, Boolean)
        End Set
    End Property

    Public Property CNotifications() As Boolean
        Get
            Return mCNotifications
        End Get
        Set(value As Boolean)
            mCNotifications = value
        End Set
    End Property

    Public Property CServiceRequest() As Boolean
        Get
            Return mCServiceRequest
        End Get
        Set(value As Boolean)
            mCServiceRequest = value
        End Set
    End Property

    ''' <summary>
    ''' String wrapper like CAccounting. LoadSettings and LoadDBParams bypass it and use the Boolean
    ''' field directly.
    ''' </summary>
    Public Property CProfile() As String
        Get
            Return CType(mCProfile, String)
        End Get
        Set(value As String)
            mCProfile = CType(value, Boolean)
        End Set
    End Property

    Public Property CProfileMailingAddress() As String
        Get
            Return CType(mCProfileMailingAddress, String)
        End Get
        Set(value As String)
            mCProfileMailingAddress = CType(value, Boolean)
        End Set
    End Property

    Public Property CProfileDisplayName() As Boolean
        Get
            Return mCProfileDisplayName
        End Get
        Set(value As Boolean)
            mCProfileDisplayName = value
        End Set
    End Property

    Public Property CWebLinks() As String
        Get
            Return CType(mCWebLinks, String)
        End Get
        Set(value As String)
            mCWebLinks = CType(value, Boolean)
        End Set
    End Property

    Public Property ShowFullScreen() As Boolean
        Get
            Return mShowFullScreen
        End Get
        Set(value As Boolean)
            mShowFullScreen = value
        End Set
    End Property

    Public Property AllowUnitAddressForAccount() As Boolean
        Get
            Return mAllowUnitAddressForAccount
        End Get
        Set(value As Boolean)
            mAllowUnitAddressForAccount = value
        End Set
    End Property

    Public Property LaunchInNewWindow() As Boolean
        Get
            Return mLaunchInNewWindow
        End Get
        Set(value As Boolean)
            mLaunchInNewWindow = value
        End Set
    End Property

    ''' <summary>
    ''' The setter accepts any object, including Nothing. A Nothing value makes LoadDBParams throw
    ''' when it reads the invoice fields.
    ''' </summary>
    Public Property CaliberWebInvoiceSettings() As CaliberWebInvoiceSettings
        Get
            Return mCaliberWebInvoiceSettings
        End Get
        Set(value As CaliberWebInvoiceSettings)
            mCaliberWebInvoiceSettings = value
        End Set
    End Property
    Public Property SendEmail() As Boolean
        Get
            Return mSendEmail
        End Get
        Set(value As Boolean)
            mSendEmail = value
        End Set
    End Property
    Public Property EmailManager() As Boolean
        Get
            Return mEmailManager
        End Get
        Set(value As Boolean)
            mEmailManager = value
        End Set
    End Property
    Public Property EmailOther() As Boolean
        Get
            Return mEmailOther
        End Get
        Set(value As Boolean)
            mEmailOther = value
        End Set
    End Property
    Public Property Email() As String
        Get
            Return mEmail
        End Get
        Set(value As String)
            mEmail = value
        End Set
    End Property
    Public Property PaymentProviderID() As Integer
        Get
            Return mPaymentProviderID
        End Get
        Set(ByVal value As Integer)
            mPaymentProviderID = value
        End Set
    End Property
    Public Property PaymentProviderOptions() As String
        Get
            Return mPaymentProviderOptions
        End Get
        Set(ByVal value As String)
            mPaymentProviderOptions = value
        End Set
    End Property
    ''' <summary>
    ''' Rebuilt on every read, so changes made to the returned list are not kept. For options "4,9"
    ''' the loop adds 4 and then 9, and a Nothing option string yields an empty list.
    ''' </summary>
    Public ReadOnly Property AllowedPaymentProviders() As List(Of Integer)
        Get
            'Future Need
            Dim oCse As New List(Of Integer)
            If mPaymentProviderOptions IsNot Nothing Then
                ' The "," argument becomes a single separator character, so only commas split
                ' entries; any surrounding spaces stay in each piece passed to iNull.
                Dim aSp() As String = mPaymentProviderOptions.Split(",")
                For i As Integer = 0 To aSp.Length - 1
                    oCse.Add(AlmeVo.xNullFunctions.iNull(aSp(i)))

                Next
            End If
            Return oCse
        End Get
    End Property

    Public Property UseUnitAddress As Boolean
        Get
            Return mUseUnitAddress
        End Get
        Set(value As Boolean)
            mUseUnitAddress = value
        End Set
    End Property

    Public Property AlphaOrder As Boolean
        Get
            Return mAlphaOrder
        End Get
        Set(value As Boolean)
            mAlphaOrder = value
        End Set
    End Property

    Public Property HideMailMatrix As Boolean
        Get
            Return mHideMailMatrix
        End Get
        Set(value As Boolean)
            mHideMailMatrix = value
        End Set
    End Property

    Public Property SelectedPaymentProviders As List(Of Integer)
        Get
            Return mSelectedPaymentProviders
        End Get
        Set(ByVal value As List(Of Integer))
            mSelectedPaymentProviders = value
        End Set
    End Property

    Public Property AllPaymentProviders As List(Of Integer)
        Get
            Return mAllPaymentProviders
        End Get
        Set(ByVal value As List(Of Integer))
            mAllPaymentProviders = value
        End Set
    End Property
    ''' <summary>
    ''' Loads the settings for one client ID into this instance. When no row exists, only SettingID
    ''' and ClientID are reset, and every other field keeps its current value.
    ''' </summary>
    Public Sub LoadSettings(ByVal cID As Integer)
        Dim ds As New DataSet
        Dim ermsg As String = ""
        Dim sSQl As String = ""
        Try
            ' This inline query is used only if the stored procedure call reports failure. The
            ' number is embedded in the text after passing through iNull.
            sSQl = "SELECT * FROM CaliberWebSettings WHERE ClientID = " & AlmeVo.xNullFunctions.iNull(cID)
            ' A single input parameter, @ClientID, for the LoadCaliberWebSetting procedure.
            Dim params() As OleDb.OleDbParameter = New ArrayList() From {
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, cID, "@ClientID", ParameterDirection.Input)
            }.ToArray(GetType(OleDb.OleDbParameter))
            ' Both calls fill a table named "Set". If neither produces it, the Rows access below
            ' throws and the Catch shows the error instead.
            If Not DT.ExecuteSPFill("[LoadCaliberWebSetting]", params, "Set", ds, ermsg) Then
                DT.SelectFill(sSQl, "Set", ds, ermsg)
            End If
            ' Only the first row is used; the Exit For at the end of the loop stops after one
            ' pass.
            If ds.Tables("Set").Rows.Count > 0 Then
                For Each row As DataRow In ds.Tables("Set").Rows
                    mSettingID = AlmeVo.xNullFunctions.iNull(row.Item("SettingID"))
                    ' ClientID comes from the argument, not from the row, so the instance always
                    ' reflects the ID that was requested.
                    mClientID = cID
                    mClientContacts = AlmeVo.xNullFunctions.bNull(row.Item("ClientContacts"))
                    mContacts = AlmeVo.xNullFunctions.bNull(row.Item("Contacts"))
                    mCCCompliance = AlmeVo.xNullFunctions.bNull(row.Item("CCCompliance"))
                    mCCArchitectural = AlmeVo.xNullFunctions.bNull(row.Item("CCArchitectural"))
                    mCArchitectural1 = AlmeVo.xNullFunctions.bNull(row.Item("CArchitectural"))
                    ' Some columns are read only when present, so older result sets without them
                    ' leave the field at its previous or default value.
                    If row.Table.Columns.Contains("CArchitecturalNotify") Then
                        mCArchitecturalNotify = AlmeVo.xNullFunctions.bNull(row.Item("CArchitecturalNotify"))
                    End If
                    mCCDelinquency = AlmeVo.xNullFunctions.bNull(row.Item("CCDelinquency"))
                    mCCDocuments = AlmeVo.xNullFunctions.bNull(row.Item("CCDocuments"))
                    mCCInvoices = AlmeVo.xNullFunctions.bNull(row.Item("CCInvoices"))
                    ' Invoice details are parsed from the same row only when the invoice flag is
                    ' set. Otherwise a default invoice settings object is used, and its values are
                    ' what a later save writes.
                    If mCCInvoices = True Then
                        mCaliberWebInvoiceSettings = New CaliberWebInvoiceSettings(row)
                    Else
                        mCaliberWebInvoiceSettings = New CaliberWebInvoiceSettings
                    End If
                    mCCMaintenance = AlmeVo.xNullFunctions.bNull(row.Item("CCMaintenance"))
                    mCCProfile = AlmeVo.xNullFunctions.bNull(row.Item("CCProfile"))
                    mCCServiceRequest = AlmeVo.xNullFunctions.bNull(row.Item("CCServiceRequest"))
                    mCCProfile = AlmeVo.xNullFunctions.bNull(row.Item("CCProfile"))
                    mCCWebLinks = AlmeVo.xNullFunctions.bNull(row.Item("CCWebLinks"))
                    mCCNotifications = AlmeVo.xNullFunctions.bNull(row.Item("CCNotifications"))
                    mCNotifications = AlmeVo.xNullFunctions.bNull(row.Item("CNotifications"))
                    mCACHSetup = AlmeVo.xNullFunctions.bNull(row.Item("CACHSetup"))
                    mCACHNotice = AlmeVo.xNullFunctions.sNull(row.Item("CACHNotice"))
                    ' The result column name puts "Allow" first, while the parameter and property
                    ' names put "ACH" first.
                    If row.Table.Columns.Contains("AllowACHDistribution") Then
                        mACHAllowDistribution = AlmeVo.xNullFunctions.bNull(row.Item("AllowACHDistribution"))
                    End If
                    If row.Table.Columns.Contains("AllowACHManualAmount") Then
                        mACHAllowManualAmount = AlmeVo.xNullFunctions.bNull(row.Item("AllowACHManualAmount"))
                    End If
                    mCAccounting = AlmeVo.xNullFunctions.bNull(row.Item("CAccounting"))
                    mCCompliance = AlmeVo.xNullFunctions.bNull(row.Item("CCompliance"))
                    mCDocuments = AlmeVo.xNullFunctions.bNull(row.Item("CDocuments"))
                    mCMaintenance = AlmeVo.xNullFunctions.bNull(row.Item("CMaintenance"))
                    mCProfile = AlmeVo.xNullFunctions.bNull(row.Item("CProfile"))
                    mCServiceRequest = AlmeVo.xNullFunctions.bNull(row.Item("CServiceRequest"))
                    mCProfile = AlmeVo.xNullFunctions.bNull(row.Item("CProfile"))
                    mCProfileMailingAddress = AlmeVo.xNullFunctions.bNull(row.Item("CProfileMailingAddress"))
                    mCProfileDisplayName = AlmeVo.xNullFunctions.bNull(row.Item("CProfileDisplayName"))
                    mCWebLinks = AlmeVo.xNullFunctions.bNull(row.Item("CWebLinks"))
                    mShowFullScreen = AlmeVo.xNullFunctions.bNull(row.Item("ShowFullScreen"))
                    ' A missing column keeps the current value, and a present but DBNull column
                    ' forces True. A stored value is used as is.
                    If row.Table.Columns.Contains("AllowAddressCreateAccount") Then
                        If IsDBNull(row.Item("AllowAddressCreateAccount")) Then
                            mAllowUnitAddressForAccount = True
                        Else
                            mAllowUnitAddressForAccount = AlmeVo.xNullFunctions.bNull(row.Item("AllowAddressCreateAccount"))
                        End If
                    End If


                    mLaunchInNewWindow = AlmeVo.xNullFunctions.bNull(row.Item("LaunchInNewWindow"))
                    mSendEmail = AlmeVo.xNullFunctions.bNull(row.Item("SendEmail"))
                    ' Email targets are read only when sending is on. A stored address counts only
                    ' when EmailOther is set, so SendEmail=True with EmailOther=False loads an
                    ' empty Email even if the column holds text.
                    If mSendEmail = True Then
                        mEmailManager = AlmeVo.xNullFunctions.bNull(row.Item("EmailManager"))
                        mEmailOther = AlmeVo.xNullFunctions.bNull(row.Item("EmailOther"))
                        If mEmailOther = True Then
                            mEmail = AlmeVo.xNullFunctions.sNull(row.Item("Email"))
                        Else
                            mEmail = ""
                        End If
                    Else
                        ' These property setters only assign their fields, so this clears the same
                        ' three values directly, leaving no stale email target when sending is
                        ' off.
                        mEmailManager = False
                        EmailOther = False
                        Email = ""
                    End If
                    mPaymentProviderID = AlmeVo.xNullFunctions.iNull(row.Item("PaymentProviderID"))
                    ' Kept as raw text; see AllowedPaymentProviders for how it is split.
                    mPaymentProviderOptions = AlmeVo.xNullFunctions.sNull(row.Item("PaymentProviderOptions"))
                    mUseUnitAddress = AlmeVo.xNullFunctions.bNull(row.Item("UseUnitAddress"))
                    mAlphaOrder = AlmeVo.xNullFunctions.bNull(row.Item("AlphaOrder"))
                    If row.Table.Columns.Contains("HideMailMatrix") Then
                        mHideMailMatrix = AlmeVo.xNullFunctions.bNull(row.Item("HideMailMatrix"))
                    End If
                    ' A separate data set is used so the "Set" table being iterated is left
                    ' untouched.
                    Dim ds1 As New DataSet
                    ' Cleared first so repeated loads do not accumulate IDs from earlier calls.
                    mSelectedPaymentProviders.Clear()
                    ' DISTINCT keeps each provider ID once, even if the link table holds
                    ' duplicates for this client.
                    sSQl = "SELECT DISTINCT ProviderID FROM LinkClientToPaymentProvider WHERE ClientID = " & AlmeVo.xNullFunctions.iNull(cID)
                    DT.SelectFill(sSQl, "PPL", ds1, ermsg)
                    ' If the query fails and no "PPL" table exists, the list simply stays empty.
                    If ds1.Tables("PPL") IsNot Nothing Then
                        For Each row1 As DataRow In ds1.Tables("PPL").Rows
                            mSelectedPaymentProviders.Add(AlmeVo.xNullFunctions.iNull(row1.Item("ProviderID")))
                        Next
                    End If
                    Exit For
                Next
            Else
                ' A SettingID of 0 marks the record as new. SaveSettings with a provider list then
                ' replaces it with the ID returned by the save procedure.
                mSettingID = 0
                mClientID = cID
            End If
        Catch ex As Exception
            ' Any exception in loading is shown to the user and swallowed, leaving the fields
            ' partly filled up to the failing column.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Load Error")
        End Try

    End Sub
    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Return New ArrayList() From {
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mSettingID, "@SettingID", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mClientContacts, "@ClientContacts", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mContacts, "@Contacts", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCCompliance, "@CCCompliance", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCDelinquency, "@CCDelinquency", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCArchitectural, "@CCArchitectural", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCDocuments, "@CCDocuments", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCInvoices, "@CCInvoices", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCMaintenance, "@CCMaintenance", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCNotifications, "@CCNotifications", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCServiceRequest, "@CCServiceRequest", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCProfile, "@CCProfile", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCWebLinks, "@CCWebLinks", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCACHSetup, "@CACHSetup", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mCACHNotice, "@CACHNotice", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mACHAllowDistribution, "@ACHAllowDistribution", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mACHAllowManualAmount, "@ACHAllowManualAmount", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCAccounting, "@CAccounting", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCCompliance, "@CCompliance", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCArchitectural1, "@CArchitectural", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCArchitecturalNotify, "@CArchitecturalNotify", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCDocuments, "@CDocuments", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCMaintenance, "@CMaintenance", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCNotifications, "@CNotifications", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCServiceRequest, "@CServiceRequest", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCProfile, "@CProfile", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCProfileMailingAddress, "@CProfileMailingAddress", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCProfileDisplayName, "@CProfileDisplayName", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCWebLinks, "@CWebLinks", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mShowFullScreen, "@ShowFullScreen", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAllowUnitAddressForAccount, "@AllowAddressCreateAccount", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mLaunchInNewWindow, "@LaunchInNewWindow", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCaliberWebInvoiceSettings.ViewAllInvoices, "@ViewAllInvoices", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCaliberWebInvoiceSettings.ViewInvoiceStatus, "@ViewInvoiceStatus", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mCaliberWebInvoiceSettings.CurrentPastDays, "@CurrentPastDays", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mCaliberWebInvoiceSettings.PaidPastDays, "@PaidPastDays", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mCaliberWebInvoiceSettings.RejectedPastDays, "@RejectedPastDays", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCaliberWebInvoiceSettings.ProvideCheckImage1, "@ProvideCheckImage", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCaliberWebInvoiceSettings.ProvideStubImage1, "@ProvideStubImage", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mSendEmail, "@SendEmail", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mEmailManager, "@EmailManager", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mEmailOther, "@EmailOther", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mEmail, "@Email", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mPaymentProviderID, "@PaymentProviderID", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mPaymentProviderOptions, "@PaymentProviderOptions", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mUseUnitAddress, "@UseUnitAddress", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAlphaOrder, "@AlphaOrder", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mHideMailMatrix, "@HideMailMatrix", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@EmployeeID", ParameterDirection.Input),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
            }.ToArray(GetType(OleDb.OleDbParameter))
    End Function
    ''' <summary>
    ''' Saves the settings row only. It neither reads back a new ID nor touches provider links, so a
    ''' new record keeps SettingID 0 after this call.
    ''' </summary>
    Public Sub SaveSettings()
        Dim ErrorMsg As String = ""
        Dim params() As OleDb.OleDbParameter = LoadDBParams()
        ' A failed save is reported through the message box alone; the caller gets no result.
        If Not DT.ExecuteSP("SaveCaliberWebClientSettings", params, ErrorMsg) Then
            MsgBox(ErrorMsg, MsgBoxStyle.Exclamation, "Save Error")
        End If

    End Sub
    ''' <summary>
    ''' Saves the settings row, captures a new ID if needed, and then syncs provider links against
    ''' the given full list of provider IDs.
    ''' </summary>
    Public Sub SaveSettings(ByVal allpaymentproviders As List(Of Integer))
        Dim ErrorMsg As String = ""
        Dim params() As OleDb.OleDbParameter = LoadDBParams()
        If Not DT.ExecuteSP("SaveCaliberWebClientSettings", params, ErrorMsg) Then
            MsgBox(ErrorMsg, MsgBoxStyle.Exclamation, "Save Error")
            ' Stops here so provider links are not changed when the main settings row failed to
            ' save.
            Exit Sub
        End If
        ' An existing record keeps its ID; only a new one (0 or less) takes the procedure's
        ' output.
        If mSettingID <= 0 Then
            ' The last parameter is the @NewID output. For example, after saving a new client,
            ' SettingID changes from 0 to whatever ID the procedure returned in it.
            mSettingID = AlmeVo.xNullFunctions.iNull(params(params.Length - 1).Value)
        End If
        ' A Nothing or empty list skips provider syncing entirely. ErrorMsg is passed along but
        ' not checked afterwards, because the callee shows its own message box.
        If allpaymentproviders IsNot Nothing Then
            If allpaymentproviders.Count > 0 Then
                SavePaymentProviderSettings(mClientID, allpaymentproviders, ErrorMsg)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Walks every ID in the supplied full list and either links or clears it for the given client,
    ''' based on mSelectedPaymentProviders. With all = [1,2,3] and selected = [2], it clears 1,
    ''' links 2 and clears 3. The client ID comes from the argument, not from mClientID.
    ''' </summary>
    Public Sub SavePaymentProviderSettings(ByVal iclientid As Integer, ByVal allpaymentproviders As List(Of Integer), ByRef ermsg As String)
        Dim lparams1 As New ArrayList
        If allpaymentproviders IsNot Nothing Then
            For Each pid As Integer In allpaymentproviders
                Dim params2() As OleDb.OleDbParameter
                ' Membership is tested against this instance's selected list, so
                ' SelectedPaymentProviders must be set and non-Nothing before calling.
                If mSelectedPaymentProviders.Contains(pid) Then
                    params2 = New ArrayList From {
                        AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iclientid, "@ClientID", ParameterDirection.Input),
                        AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, pid, "@PPID", ParameterDirection.Input),
                        AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input)
                    }.ToArray(GetType(OleDb.OleDbParameter))
                    ' On the first failure the loop ends. Links already saved or cleared for
                    ' earlier IDs stay as they are, and ermsg holds the failing message for the
                    ' caller.
                    If Not DT.ExecuteSP("SavePaymentProviderLink", params2, ermsg) Then
                        MsgBox(ermsg, vbInformation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                Else
                    ' Providers not in the selected list get the same three parameters but go to
                    ' the clear procedure, so unselecting removes an existing link.
                    params2 = New ArrayList From {
                        AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iclientid, "@ClientID", ParameterDirection.Input),
                        AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, pid, "@PPID", ParameterDirection.Input),
                        AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input)
                    }.ToArray(GetType(OleDb.OleDbParameter))
                    ' Failure here also ends the whole run, leaving later providers in the list
                    ' unprocessed.
                    If Not DT.ExecuteSP("[ClearPaymentProviderLink]", params2, ermsg) Then
                        MsgBox(ermsg, vbInformation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                End If
            Next
        End If
    End Sub

End Class
