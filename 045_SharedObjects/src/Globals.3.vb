' Gathers application-wide state and helpers. The gUsr property holds the current user object and
' touches its role list when assigned, and the closing-settings field backs the lazily created
' CCSettings property. AllowThisAPPaymentType tests a payment type against a bitmask of allowed
' types. The two closed-period functions show modal dialogs whose update permission depends on the
' user's administrator roles, and GetAppParentWindow supplies the owner window.
' WebView2UserDataFolder builds a per-user data folder, and LoadAllReports fills a caller's list
' with built-in report choices followed by permitted user-defined reports from a DataSet.
Imports System.IO
Partial Public Module Globals
    Public Const CHKMRK As String = "ü"
    Public Const UCHKMRK As String = "o"
    ''' <summary>
    ''' Backing field for CCSettings. It stays Nothing until that getter creates a default instance
    ''' or a value is assigned, so code reading the field directly must allow for Nothing.
    ''' </summary>
    Public mClientClosingSettings As ClientClosingSettings
    Private mUsr As Usr
    Public Property gUsr() As Usr
        Get
            Return mUsr
        End Get
        Set(ByVal value As Usr)
            mUsr = value
            ' Prefetch allowed role properties here, so we don't do it in the UI thread
            Try
                If mUsr IsNot Nothing Then
                    ' Reading Count forces AllowedRoleProperties to be evaluated at assignment
                    ' time. Any exception from that read is caught and dropped, so assigning a
                    ' user cannot fail because of the prefetch.
                    Dim roleCount As Integer = mUsr.AllowedRoleProperties.Count
                End If
            Catch ex As Exception

            End Try
        End Set
    End Property

    Public ReadOnly Property Favicon() As System.Drawing.Icon
        Get
            Return My.Resources.CaliberIcon
        End Get
    End Property
    ' Calculate a safe, per-domain user data folder for every WebView2 Environment
    Public Function WebView2UserDataFolder() As String
        ' Starts from the bare account name. The domain prefix is added only when a non-blank
        ' domain can be read; if reading it throws, the bare name stays.
        Dim safeUser As String
        safeUser = Environment.UserName
        Try
            ' To avoid security issues and collisions a full multi-domain setup shouldn't use just the binary username!
            If Not String.IsNullOrWhiteSpace(Environment.UserDomainName) Then
                ' For example, domain DOMAIN and user name user give "DOMAIN_1_user", which keeps
                ' same-named accounts from different domains in separate folders.
                safeUser = Environment.UserDomainName & "_1_" & safeUser
            End If
        Catch
            ' Either way we can still run with the normal user name
        End Try
        ' Every character that is illegal in a file name becomes an underscore, so the result
        ' works as a single path segment; a backslash, for instance, becomes '_'.
        Dim invalid As Char() = Path.GetInvalidFileNameChars()
        For Each inv As Char In invalid
            safeUser = safeUser.Replace(inv, "_"c)
        Next
        ' Prefers the local application data folder and falls back to the temp path when that
        ' lookup returns a blank string.
        Dim baseDir As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        If String.IsNullOrWhiteSpace(baseDir) Then
            baseDir = Path.GetTempPath()
        End If
        ' Appends three fixed segments, the last being the cleaned user name, so each user gets a
        ' separate folder under one shared parent.
        Dim dataDir As String = Path.Combine(baseDir, "Caliber", "WebView2", safeUser)
        Try
            ' CreateDirectory also creates missing parents and does nothing if the folder already
            ' exists, so repeated calls return the same path. The path is returned even if
            ' creation fails.
            Directory.CreateDirectory(dataDir)
        Catch
            ' If this fails the control will throw a more specific error for us at runtime, so we ignore errors here
        End Try
        Return dataDir
    End Function
    Public Sub FeatureComingSoon()
        MsgBox("This feature has not been programmed yet.", vbInformation + vbOKOnly, "Feature Coming Soon")

    End Sub
    ''' <summary>
    ''' Starts at 0. When 0 is passed as the mask to AllowThisAPPaymentType, only FrontEndEDI is
    ''' admitted.
    ''' </summary>
    Private gMgmtCoAllowedAPAccounts As Integer = 0
    Public Property MgmtCoAllowedAPAccounts() As Integer
        Get
            Return gMgmtCoAllowedAPAccounts
        End Get
        Set(ByVal value As Integer)
            gMgmtCoAllowedAPAccounts = value
        End Set
    End Property
    ' pass int.MaxValue to indicate full access
    Public Function AllowThisAPPaymentType(ByVal pt As AlmeVo.Enums.PaymentTypes, ByVal AllowedAccountsBinary As Integer) As Boolean
        ' FrontEndEDI is allowed whatever the mask holds, before any attribute lookup.
        If pt = AlmeVo.Enums.PaymentTypes.FrontEndEDI Then Return True
        ' Note: All payment types should be equal to powers of two when producing enumeration constants under "PaymentTypes"
        ' --- This routine converts the power of the text value in the enumeration to a binary integer that can be bitwise 
        ' --- ANDed to the allowed payment types value to determine whether or not the client is allowed to post this type of payment.
        Dim ptStr As String = AlmeVo.EnumExtensions.GetValueFromCustomAttribute(pt, Nothing)
        ' A payment type with no attribute value is never allowed. A value that is not an integer
        ' makes Integer.Parse throw.
        If ptStr Is Nothing Then Return False
        Dim ptPwr As Integer = Integer.Parse(ptStr)
        ' 8192 is the highest bit tested, so mask bits above it are never removed. That is why
        ' int.MaxValue keeps bvalI at or above every step and matches every power from 1 to 8192.
        Dim bvalrun As Integer = 8192  ' 2 ^ 13
        Dim bvalI As Integer = AllowedAccountsBinary
        bvalI = AllowedAccountsBinary

        Do While bvalrun > 0
            ' Each power that still fits in the remainder is a set bit of the mask. Example with
            ' mask 10 and type value 2: at 8 the remainder drops to 2, 4 does not fit, and at 2 it
            ' fits and equals the type, so the result is True. With type value 4, the step at 4 is
            ' skipped and the loop ends False.
            If bvalI >= bvalrun Then
                If bvalrun = ptPwr Then Return True
                bvalI = bvalI - bvalrun
            End If
            ' Halves the step. '/' gives a Double that is stored back as an Integer, so at 1 the
            ' result is 0.5, which rounds to 0 and ends the loop.
            bvalrun = bvalrun - bvalrun / 2
        Loop
        Return False
    End Function
    ''' <summary>
    ''' Chooses the dialog owner: the VB host's parent window when a host is registered, otherwise
    ''' the first open form, otherwise Nothing.
    ''' </summary>
    Public Function GetAppParentWindow() As System.Windows.Forms.IWin32Window
        Dim vbHost As Microsoft.VisualBasic.CompilerServices.IVbHost = Microsoft.VisualBasic.CompilerServices.HostServices.VBHost
        If vbHost IsNot Nothing Then Return vbHost.GetParentWindow()

        If Application.OpenForms.Count > 0 Then
            Return Application.OpenForms.Item(0)
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Shows the closed-period dialog modally and returns True only when it closes with OK. owner
    ''' and u are both dereferenced before the dialog opens, so neither may be Nothing. owner only
    ''' decides which thread shows the dialog.
    ''' </summary>
    Public Function ClosedPeriodMsgBox(ByVal owner As System.Windows.Forms.Control, ByVal u As Usr, Optional bAppliedPaymentsStyle As Boolean = False, Optional sTypeText As String = "") As Boolean
        Dim bAllowUpdate As Boolean = False
        If u.CheckRoleProperty("Administrator") Or u.CheckRoleProperty("Accounting Administrator") Then
            bAllowUpdate = True
        End If
        Using cpd As New frmClosedPeriodDialog(bAllowUpdate, bAppliedPaymentsStyle, sTypeText)
            cpd.TopMost = True
            cpd.TopLevel = True
            ' Off the owner's UI thread, Invoke runs the lambda on that thread and blocks until
            ' the dialog closes, passing its Boolean back.
            If owner.InvokeRequired Then
                Return owner.Invoke(Function() As Boolean
                                        Return cpd.ShowDialog(GetAppParentWindow()) = DialogResult.OK
                                    End Function)
            Else
                If cpd.ShowDialog(GetAppParentWindow()) = DialogResult.OK Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Using

    End Function
    ''' <summary>
    ''' Multi-item variant fed the caller's list of combo objects. It shows modally with no explicit
    ''' owner and no thread check, and returns a Boolean typed as Object that is True only on OK.
    ''' </summary>
    Public Function ClosedPeriodMsgBoxMulti(ByVal u As Usr, ByVal arComboObj As ArrayList) As Object

        Dim bAllowUpdate As Boolean = False
        If u.CheckRoleProperty("Administrator") Or u.CheckRoleProperty("Accounting Administrator") Then
            bAllowUpdate = True
        End If
        Using cpd As New frmClosedPeriodMultiDialog(bAllowUpdate, arComboObj)
            Return cpd.ShowDialog = DialogResult.OK
        End Using
    End Function
    ''' <summary>
    ''' The ByRef parameter is overwritten with a new list, so any list passed in is not reused. dsr
    ''' must hold a "UDR" table with ID, ReportName, Description and BaseType columns. Built-in
    ''' entries use 0 or negative IDs and keep this fixed order.
    ''' </summary>
    Public Sub LoadAllReports(CaliberExpress As Boolean, ByRef mARAllReports As ArrayList, dsr As DataSet)
        mARAllReports = New ArrayList
        Dim co As ComboObj
        ' These 23 entries, and the 22 in the second guarded block, appear only when the first
        ' argument is False. The 10 entries between the blocks are always added, giving 55
        ' built-ins in one case and 10 in the other.
        If Not CaliberExpress Then
            co = New ComboObj(0, "AR Aging Report (Base AR Aging)")
            mARAllReports.Add(co)

            co = New ComboObj(-152, "AR Aging Report By Single CC (Base AR Aging By Single CC)")
            mARAllReports.Add(co)

            co = New ComboObj(-1, "AR Aging Report-Detailed (Base AR Aging Detail)")
            mARAllReports.Add(co)

            co = New ComboObj(-153, "AR Aging Report-Detailed By Single CC (Base AR Aging Detail By Single CC)")
            mARAllReports.Add(co)

            co = New ComboObj(-73, "AR Aging Report-Detailed by TAcct (Base AR Aging Detail by TAcct)")
            mARAllReports.Add(co)

            co = New ComboObj(-154, "AR Aging Report-Detailed by TAcct And Single CC (Base AR Aging Detail by TAcct And Single CC)")
            mARAllReports.Add(co)

            co = New ComboObj(-132, "AR Aging Report by Posting Code (Base AR Aging by Posting Code)")
            mARAllReports.Add(co)

            co = New ComboObj(-155, "AR Aging Report by Posting Code And Single CC (Base AR Aging by Posting Code And Single CC)")
            mARAllReports.Add(co)

            co = New ComboObj(-76, "GL All Journals Report")
            mARAllReports.Add(co)

            co = New ComboObj(-2, "Balance Sheet", "Base Balance Sheet Report (Base Balance Sheet)")
            mARAllReports.Add(co)

            co = New ComboObj(-48, "Balance Sheet (Alternate Version)", "Base Balance Sheet Report (Alternate Version)")
            mARAllReports.Add(co)

            co = New ComboObj(-3, "Balance Sheet - By CC (Base Balance Sheet By CC)")
            mARAllReports.Add(co)

            co = New ComboObj(-4, "Income Statement - Cost Center (Base Income Statement by CC)")
            mARAllReports.Add(co)

            co = New ComboObj(-36, "Income Statement - Combined (Base Income Statement Combined)")
            mARAllReports.Add(co)

            co = New ComboObj(-37, "Income Statement - Trend (Base Income Statement Trend)")
            mARAllReports.Add(co)

            co = New ComboObj(-128, "Income Statement - Trend by Period (Base Income Statement Trend by Period)")
            mARAllReports.Add(co)

            co = New ComboObj(-32, "Income Statement - Prior Year Comparison (Base Income Statement - Prior Year)")
            mARAllReports.Add(co)

            co = New ComboObj(-174, "Income Statement - Prior Year Comparison (Base Income Statement - Prior Year) - Combined")
            mARAllReports.Add(co)

            co = New ComboObj(-171, "Income Statement - Prior Year Comparison (Base Income Statement - Prior Year by CC)")
            mARAllReports.Add(co)

            co = New ComboObj(-127, "Income Statement - Yearly Comparison")
            mARAllReports.Add(co)

            co = New ComboObj(-149, "Income Statement - Yearly Comparison Summary")
            mARAllReports.Add(co)

            co = New ComboObj(-7, "AP Aging Report (Base AP Aging)")
            mARAllReports.Add(co)

            co = New ComboObj(-85, "Bank Balance Summary by Cost Center")
            mARAllReports.Add(co)
        End If

        co = New ComboObj(-9, "Homeowner Report (Base Homeowner Report)")
        mARAllReports.Add(co)

        co = New ComboObj(-38, "Tenant Report (Base Tenant Report)")
        mARAllReports.Add(co)

        co = New ComboObj(-39, "Emergency Contact Report (Base Emergency Contact Report)")
        mARAllReports.Add(co)

        co = New ComboObj(-113, "Mailing Matrix Report")
        mARAllReports.Add(co)

        co = New ComboObj(-40, "Parking Report (Base Parking Report)")
        mARAllReports.Add(co)

        co = New ComboObj(-41, "Vehicle Report (Base Vehicle Report)")
        mARAllReports.Add(co)

        co = New ComboObj(-58, "Pass/Badge/Key Report (Base Pass/Badge/Key Report)")
        mARAllReports.Add(co)

        co = New ComboObj(-28, "Homeowner Resale Report (Base Homeowner Resale Report)")
        mARAllReports.Add(co)

        co = New ComboObj(-110, "Exception Report ")
        mARAllReports.Add(co)

        co = New ComboObj(-88, "Check Register Report")
        mARAllReports.Add(co)

        If Not CaliberExpress Then

            co = New ComboObj(-10, "Prepaid Report (Base Prepaid Report)")
            mARAllReports.Add(co)

            co = New ComboObj(-77, "Prepaid Report by TAcct (Base Prepaid by TAcct Report)")
            mARAllReports.Add(co)

            co = New ComboObj(-87, "AR Aging/Prepaid Dual Listing")
            mARAllReports.Add(co)

            co = New ComboObj(-14, "Budget Comparison Report (Base Budget Comparison)")
            mARAllReports.Add(co)

            co = New ComboObj(-148, "Budget Comparison Summary Report (Base Budget Comparison Summary)")
            mARAllReports.Add(co)

            co = New ComboObj(-185, "Board Packet Report")
            mARAllReports.Add(co)

            co = New ComboObj(-18, "Budget Comparison Report by CC (Base Budget Comparison by CC)")
            mARAllReports.Add(co)

            co = New ComboObj(-126, "Budget Comparison Report Alternate Sort (Base Budget Comparison Alternate Sort)")
            mARAllReports.Add(co)

            co = New ComboObj(-24, "ACH Payment Plan Report (Base ACH Payment Plan Report)")
            mARAllReports.Add(co)

            co = New ComboObj(-29, "Cash Application Report (Base Cash Application Report)")
            mARAllReports.Add(co)

            co = New ComboObj(-98, "Assessment Income Report")
            mARAllReports.Add(co)

            co = New ComboObj(-30, "AP Distribution Report (Base AP Distribution Report)")
            mARAllReports.Add(co)

            co = New ComboObj(-81, "Rent Roll")
            mARAllReports.Add(co)

            co = New ComboObj(-159, "Rent Roll By Cost Center")
            mARAllReports.Add(co)

            co = New ComboObj(-90, "Rent Roll Detailed")
            mARAllReports.Add(co)

            co = New ComboObj(-160, "Rent Roll Detailed By Cost Center")
            mARAllReports.Add(co)

            co = New ComboObj(-103, "Security Deposit Report")
            mARAllReports.Add(co)

            co = New ComboObj(-82, "Lease Expiration")
            mARAllReports.Add(co)

            co = New ComboObj(-106, "Owner/Tenant Roster")
            mARAllReports.Add(co)

            co = New ComboObj(-111, "Annual Budget Report")
            mARAllReports.Add(co)

            co = New ComboObj(-112, "AR Transaction Report")
            mARAllReports.Add(co)

            co = New ComboObj(-139, "Knowledge Base Detailed")
            mARAllReports.Add(co)

        End If


        ' Adding User Defined Report Selection to all Report Selection Drodown
        For Each dr As DataRow In dsr.Tables("UDR").Rows
            ' The label is ReportName plus the Description in parentheses when that is non-empty.
            ' For example, name "Dues" with description "Monthly" gives "Dues (Monthly)", and an
            ' empty description gives just "Dues".
            Dim rc As New ComboObj(AlmeVo.xNullFunctions.iNull(dr.Item("ID"), , True), _
                                   AlmeVo.xNullFunctions.sNull(dr.Item("ReportName"), , True) & IIf(AlmeVo.xNullFunctions.sNull(dr.Item("Description"), , True) = "", "", " (" & AlmeVo.xNullFunctions.sNull(dr.Item("Description"), , True) & ")"))

            Dim allowed As Boolean = True

            ' Rows whose BaseType is one of the 14 listed types are dropped; any other value,
            ' including one matching no case, keeps the row. User-defined rows are added whatever
            ' the first argument is.
            Select Case CType(AlmeVo.xNullFunctions.iNull(dr.Item("BaseType"), , True), AlmeVo.Enums.ReportTypes)
                ' Leaving out some reports as they might not have data and return errors
                Case AlmeVo.Enums.ReportTypes.AROldDetailWDParams
                    allowed = False
                Case AlmeVo.Enums.ReportTypes.AROldAgingWDParams
                    allowed = False
                Case AlmeVo.Enums.ReportTypes.AROldDetailByTAcctWDParams
                    allowed = False
                Case AlmeVo.Enums.ReportTypes.AROldAgingOGSWDParams
                    allowed = False
                Case AlmeVo.Enums.ReportTypes.AROldDetailWildCodes
                    allowed = False
                Case AlmeVo.Enums.ReportTypes.GLRegisterWDParams
                    allowed = False
                Case AlmeVo.Enums.ReportTypes.GLCheckRegisterWDParams
                    allowed = False
                Case AlmeVo.Enums.ReportTypes.SCCheckRegisterWDParams
                    allowed = False
                Case AlmeVo.Enums.ReportTypes.PrepaidByTAcctWDParams
                    allowed = False
                Case AlmeVo.Enums.ReportTypes.ARTransReWDParams
                    allowed = False
                Case AlmeVo.Enums.ReportTypes.BDCRbyCCIncludingCurrAdj
                    allowed = False
                Case AlmeVo.Enums.ReportTypes.BDCRbyCCWDParams
                    allowed = False
                Case AlmeVo.Enums.ReportTypes.ModArb
                    allowed = False
                Case AlmeVo.Enums.ReportTypes.AROldAgingByPFTCWDParams
                    allowed = False
            End Select

            If allowed Then
                mARAllReports.Add(rc)
            End If


        Next
    End Sub

End Module
