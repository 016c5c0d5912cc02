' Holds process-wide state and small helpers for the application. Most public properties forward
' to one lazily created MiniGlobals instance, so every caller reads and writes the same data
' object, fonts, unit labels, customer id and feature flags. KillDT tears that instance down, and
' the next property access builds a fresh one, so values set earlier are gone. The remaining
' routines stand alone: combo-box loaders for bank formats, currency rounding, account-number
' masking, window and message-box helpers, and COM release. LoadLockboxTypes reads from the
' database, so it needs DT to be set before it runs.
Imports System.Drawing.Text
Imports System.Net.Mail
Imports System.IO
Imports AlmeVo
Imports AlmeVo.fDates
Imports System.Data.OleDb
Imports UtilityClasses.MiscFunctions
Imports System.Runtime.InteropServices
Imports ControlsLib
Imports Serilog
Imports Newtonsoft.Json
Imports SharedObjects

Public Module Globals
Public CurrentTheme As String
''' <summary>
''' Backing instance for all forwarding properties; it is Nothing until first use and again after
''' KillDT.
''' </summary>
Private mg As MiniGlobals
Private ReadOnly Property MIN As MiniGlobals
    Get
        If mg Is Nothing Then
            mg = New MiniGlobals
        End If
        Return mg
    End Get
End Property
''' <summary>
''' Shared database object used by Functions, LoadLockboxTypes and SyncItem. It lives inside the
''' MiniGlobals instance, so KillDT clears it along with that instance.
''' </summary>
Public Property DT As CaliberData.Data
    Get
        Return MIN.DT
    End Get
    Set(value As CaliberData.Data)
        MIN.DT = value
    End Set
End Property
''' <summary>
''' Declared with DllImport, so the empty body never runs; calls go to the native GDI routine that
''' loads a font from memory. SetLastError lets Marshal.GetLastWin32Error report a failure.
''' </summary>
<DllImport("Gdi32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
Public Function AddFontMemResourceEx(pbFont As IntPtr, cbFont As Integer, pdv As Integer, ByRef pcFonts As Integer) As IntPtr

End Function
Public Function GetFont(FontResource As String()) As PrivateFontCollection
    Return MIN.GetFont(FontResource)
End Function
''' <summary>
''' Both overloads hand the conversion to the shared instance. The second takes the Word Application
''' ByRef, so the callee can create or replace it for the caller.
''' </summary>
Public Function ConvertWordDocToPDF(WordDoc As Microsoft.Office.Interop.Word.Document,
                                             filename As String) As Boolean
    Return MIN.ConvertWordDocToPDF(WordDoc, filename)
End Function
Public Function ConvertWordDocToPDF(wordFilePath As String, ByRef oApp As Microsoft.Office.Interop.Word.Application,
                                             filename As String) As Boolean
    Return MIN.ConvertWordDocToPDF(wordFilePath, oApp, filename)
End Function
Public Property pfc As PrivateFontCollection
    Get
        Return MIN.pfc
    End Get
    Set(value As PrivateFontCollection)
        MIN.pfc = value
    End Set
End Property

Public Property gUnitNameSingular As String
    Get
        Return MIN.gUnitNameSingular
    End Get
    Set(value As String)
        MIN.gUnitNameSingular = value
    End Set
End Property

Public Property gUnitNamePlural As String
    Get
        Return MIN.gUnitNamePlural
    End Get
    Set(value As String)
        MIN.gUnitNamePlural = value
    End Set
End Property

''' <summary>
''' Order matters: DT is disposed and cleared first, then the MiniGlobals itself. The MIN.DT check
''' creates a MiniGlobals if none existed, so mg is never Nothing when Dispose is reached.
''' </summary>
Sub KillDT()
    If MIN.DT IsNot Nothing Then
        MIN.DT.Dispose()
        MIN.DT = Nothing
    End If
    ' After this, any property access builds a new MiniGlobals, so DT and every g setting must be
    ' assigned again.
    mg.Dispose()
    mg = Nothing
End Sub


Public ReadOnly Property gUserItemsPath As String
    Get
        Return MIN.globalUserItemsPath
    End Get
End Property

''' <summary>
''' Releases one COM reference held by obj. Any exception from the release is swallowed, and
''' GCwrap.Collect runs in every case through Finally.
''' </summary>
Public Sub releaseObject(obj As Object)
    Try
        System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
        obj = Nothing
    Catch ex As Exception
        obj = Nothing
    Finally
        GCwrap.Collect()
    End Try
End Sub
Public authUsers() As String = {"hq\alan brooks",
                                "hq\brian carter",
                                "hq\carol dunn",
                                "gfoster",
                                "caliber\alan.brooks",
                                "caliber\brian.carter",
                                "caliber\carol.dunn",
                                "caliber\gary foster",
                                "caliber\helen price",
                                "caliber\irene.walsh",
                                "caliber\james.hale",
                                "caliber\kevin.lowe",
                                "caliber\linda.marsh",
                                "caliber\nancy.reed",
                                "caliber\oscar.bell",
                                "caliber\paula.grant",
                                "caliber\nancy.reed",
                                "caliber\ryan.cole",
                                "caliber\sarah.lane",
                                "caliber\victor.stone",
                                "caliber\walter.price",
                                "caliber\yvonne.hart",
                                "caliber\zoe.fields",
                                "caliber\sarah.foster",
                                "caliber\derek.mills",
                                "caliber\james.ortiz",
                                "caliber\frank.nolan",
                                "caliber\ellen.ward",
                                "caliber\henry.dale",
                                "workstation-01\devuser"}
Public devUsers() As String = {"caliber\alan.brooks", "caliber\brian.carter", "caliber\ryan.cole", "caliber\kevin.lowe", "caliber\neil.foley", "caliber\henry.dale"}
Public Const FPM As Decimal = 6076.1154855643D
Public Const FNP As Decimal = 324000D
''' <summary>
''' Per-user roaming application-data folder plus a product subfolder with a trailing backslash, so
''' file names can be appended directly.
''' </summary>
Public gmUserSettingsPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Caliber\"
''' <summary>
''' Fills the lockbox-format combo in two parts: first a fixed list of bank formats in display
''' order, not sorted, then custom ACH output formats read from the database. The ids do not follow
''' list order (the second and third entries carry 3 and 19), so a selection must go by id, not by
''' index.
''' </summary>
Public Sub LoadLockboxTypes(ByRef cmb As BMComboBox)
    cmb.Items.Clear()
    Dim add As New ComboObj(0, "Community Association Bank")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(3, "US Bank - CA")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(19, "US Bank - OH")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(4, "US Bank - Perfect Payment Format")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(2, "First Association Bank")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(5, "Florida Shores Bank")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(7, "Colorado Business Bank")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(8, "Western Alliance Bank (WAB)")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(21, "Western Alliance Bank (WAB) (XML)")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(9, "Association Capital Bank")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(10, "Union Bank – Legacy")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(12, "Columbia Bank")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(20, "Columbia Bank KLIK")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(24, "Revo Payments")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(13, "Silvergate Bank")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(14, "Caliber Default")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(15, "FISERV")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(16, "SmartStreet 16 - Header, Do Not Allow")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(17, "SmartStreet 17 - No header, STOP file")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(18, "State Bank & Trust")
    cmb.Items.Add(add)
    add = New SharedObjects.ComboObj(22, "Columbia Bank DataVault")
    cmb.Items.Add(add)
    ' If the stored procedure fails, err is filled and the combo keeps only the fixed entries.
    Dim ds As New DataSet, err As String = ""
    Dim ps(0) As OleDbParameter
    ' The single @OutputType parameter limits the procedure to ACH output types.
    ps(0) = BuildParam.BuildParam(OleDbType.Integer, UtilityClasses.FileOutputType.ACH, "@OutputType")
    If DT.ExecuteSPFill("[LoadCustomFileOutputs]", ps, "CFoutput", ds, err) Then
        For Each dr As DataRow In ds.Tables("CFoutput").Rows
            ' A row is shown when its VisibleToCustomer flag is true, with a null flag counted as
            ' false. A user listed in authUsers sees every row, hidden ones included.
            If xNullFunctions.bNull(dr("VisibleToCustomer"), False) = True Or authUsers.Contains(My.User.Name.ToLower) Then
                ' Every custom format shares id 23; the row's CustomFileID goes into the third
                ' ComboObj argument to tell them apart.
                add = New SharedObjects.ComboObj(23, xNullFunctions.sNull(dr("OutputName")), xNullFunctions.iNull(dr("CustomFileID")))
                cmb.Items.Add(add)
            End If
        Next
    End If
End Sub
''' <summary>
''' Prefers the VB application host's parent window. Without a host it falls back to the first open
''' form, and it returns Nothing when no form is open.
''' </summary>
Public Function GetAppParentWindow() As IWin32Window
    Dim iVbHost As Microsoft.VisualBasic.CompilerServices.IVbHost = Microsoft.VisualBasic.CompilerServices.HostServices.VBHost

    If (iVbHost IsNot Nothing) Then
        Return iVbHost.GetParentWindow()
    Else
        If (Application.OpenForms.Count > 0) Then
            Return Application.OpenForms.Item(0)
        Else
            Return Nothing
        End If

    End If
End Function
''' <summary>
''' Shows a message box on the owner's UI thread. From a worker thread, Invoke marshals the call and
''' blocks until the user answers, then returns the DialogResult; on the UI thread the box is shown
''' directly. owner must be non-null, since InvokeRequired is read from it.
''' </summary>
Function MessageBox_THREADSAFE(
                owner As Control, message As String, Optional title As String = "Information",
                Optional buttons As MessageBoxButtons = MessageBoxButtons.OK,
                Optional icon As MessageBoxIcon = MessageBoxIcon.Information) As DialogResult
    If owner.InvokeRequired Then
        Return owner.Invoke(Function() MessageBox.Show(owner, message, title, buttons, icon))
    End If
    Return MessageBox.Show(owner, message, title, buttons, icon)
End Function
''' <summary>
''' Builds the positive-pay list from the enum itself, so a member without a mapped display name
''' below still appears, under its enum name.
''' </summary>
Public Sub LoadPositivePayTypes(ByRef cmb As BMComboBox)
    cmb.Items.Clear()
    Dim positivePayOutputTypes As AlmeVo.Enums.PositivePayOutputTypes() = System.Enum.GetValues(GetType(AlmeVo.Enums.PositivePayOutputTypes))
    Dim posPays As New List(Of Object)
    ' Distinct drops repeated values, which arise when two enum names share one value, so each
    ' value yields a single entry.
    For Each r In positivePayOutputTypes.Distinct()
        Dim name As String
        Select Case r
            Case AlmeVo.Enums.PositivePayOutputTypes.NONE
                ' NONE is skipped here so it can be added separately at the top instead of being
                ' sorted in.
                Continue For
            Case AlmeVo.Enums.PositivePayOutputTypes.CalBELAlt
                name = "Caliber Default"
            Case AlmeVo.Enums.PositivePayOutputTypes.CommunityAssociationBank
                name = "Community Association Bank"
            Case AlmeVo.Enums.PositivePayOutputTypes.Columbia
                name = "Columbia Bank"
            Case AlmeVo.Enums.PositivePayOutputTypes.AssociationCapitalBank
                name = "Association Capital Bank"
            Case AlmeVo.Enums.PositivePayOutputTypes.SmartStreet
                name = "SmartStreet"
            Case AlmeVo.Enums.PositivePayOutputTypes.TruistBank
                name = "Truist Bank"
            Case AlmeVo.Enums.PositivePayOutputTypes.FirstCitizens
                name = "First Citizens Bank"
            Case AlmeVo.Enums.PositivePayOutputTypes.WebsterBank
                name = "Webster Bank"
            Case AlmeVo.Enums.PositivePayOutputTypes.CalBELExtended
                name = "Caliber Default - Expanded"
            Case AlmeVo.Enums.PositivePayOutputTypes.BankUnited
                name = "Bank United, NA"
            Case Else
                name = System.Enum.GetName(r.GetType, r)
        End Select
        posPays.Add(New SharedObjects.ComboObj(CInt(r), name))
    Next
    cmb.Items.Add(New SharedObjects.ComboObj(0, "NONE"))
    cmb.Items.AddRange(posPays.OrderBy(Function(f) f.Text).ToArray())
End Sub
''' <summary>
''' Builds the whole list first, sorts it by text, then clears and refills the combo. The displayed
''' order is alphabetical, while each id keeps its fixed value.
''' </summary>
Public Sub LoadScanLineTypes(ByRef cmb As BMComboBox)
    Dim scanLines As New List(Of ComboObj)
    scanLines.Add(New ComboObj(0, "Community Association Bank"))
    scanLines.Add(New ComboObj(1, "US Bank (CA)"))
    scanLines.Add(New ComboObj(9, "US Bank (OH)"))
    scanLines.Add(New ComboObj(2, "Klein Bank"))
    scanLines.Add(New ComboObj(3, "Smart Street"))
    scanLines.Add(New ComboObj(4, "Union Bank"))
    scanLines.Add(New ComboObj(5, "Association Capital Bank"))
    scanLines.Add(New ComboObj(6, "Columbia Bank"))
    scanLines.Add(New ComboObj(7, "Seacoast Commerce Bank"))
    scanLines.Add(New ComboObj(8, "State Bank and Trust"))
    scanLines.Add(New ComboObj(10, "Green Bank"))
    scanLines.Add(New ComboObj(11, "Western Alliance Bank"))
    scanLines.Add(New ComboObj(12, "ClickPay"))
    scanLines.Add(New ComboObj(13, "Webster"))
    scanLines.Add(New ComboObj(14, "CheckAlt"))

    Dim l = scanLines.OrderBy(Function(x) x.Text).ToList

    cmb.Items.Clear()
    For Each x In l
        cmb.Items.Add(x)
    Next
End Sub
''' <summary>
''' Current customer id; BuildVeltalixUniqueClientId also uses it as a prefix.
''' </summary>
Public Property gCustomerId As Integer
    Get
        Return MIN.gCustomerId
    End Get
    Set(value As Integer)
        MIN.gCustomerId = value
    End Set
End Property

Public Property gEnableThirdPartyVendorPayments As Boolean
    Get
        Return MIN.gEnableThirdPartyVendorPayments
    End Get
    Set(value As Boolean)
        MIN.gEnableThirdPartyVendorPayments = value
    End Set
End Property
Public Property gUsePaylease As Boolean
    Get
        Return MIN.gUsePaylease
    End Get
    Set(value As Boolean)
        MIN.gUsePaylease = value
    End Set
End Property
Public Property gMgmtCoAllowCorpAccounting As Boolean
    Get
        Return MIN.gMgmtCoAllowCorpAccounting
    End Get
    Set(value As Boolean)
        MIN.gMgmtCoAllowCorpAccounting = value
    End Set
End Property
Public Property gMgmtCoTrackInsurance As Boolean
    Get
        Return MIN.gMgmtCoTrackInsurance
    End Get
    Set(value As Boolean)
        MIN.gMgmtCoTrackInsurance = value
    End Set
End Property
''' <summary>
''' Second name for the same flag: it reads and writes the same MiniGlobals field as
''' gMgmtCoAllowCorpAccounting, so setting either one changes both.
''' </summary>
Public Property gMgmtCoAllowCorporateAccounting As Boolean
    Get
        Return MIN.gMgmtCoAllowCorpAccounting
    End Get
    Set(value As Boolean)
        MIN.gMgmtCoAllowCorpAccounting = value
    End Set
End Property
Public Property gMgmtCoNoInsuranceIsExpired As Boolean
    Get
        Return MIN.NoInsuranceIsExpired
    End Get
    Set(value As Boolean)
        MIN.NoInsuranceIsExpired = value
    End Set
End Property
Public Property gMgmtCoName As String
    Get
        Return MIN.gMGMTCOName
    End Get
    Set(value As String)
        MIN.gMGMTCOName = value
    End Set
End Property
Public Property gMgmtCoState As String
    Get
        Return MIN.gMgmtCoState
    End Get
    Set(value As String)
        MIN.gMgmtCoState = value
    End Set
End Property
Public Property gMgmtCoPostingDaysLimit As Integer
    Get
        Return MIN.gMgmtCoPostingDaysLimit
    End Get
    Set(value As Integer)
        MIN.gMgmtCoPostingDaysLimit = value
    End Set
End Property
Public Property gMgmtCOAlwaysGenerateNewMatters As Boolean
    Get
        Return MIN.gMgmtCOAlwaysGenerateNewMatters
    End Get
    Set(value As Boolean)
        MIN.gMgmtCOAlwaysGenerateNewMatters = value
    End Set
End Property
Public Property gOnlyShowLast4Digits As Boolean
    Get
        Return MIN.gOnlyShowLast4Digits
    End Get
    Set(value As Boolean)
        MIN.gOnlyShowLast4Digits = value
    End Set
End Property
Public Property gUseInteropExcelReader As Boolean
    Get
        Return MIN.gUseInteropExcelReader
    End Get
    Set(value As Boolean)
        MIN.gUseInteropExcelReader = value
    End Set
End Property
Public Property gClientDashboardEnhanced As Boolean
    Get
        Return MIN.gClientDashboardEnhanced
    End Get
    Set(value As Boolean)
        MIN.gClientDashboardEnhanced = value
    End Set
End Property
Public Property gCaliberAccountDashboardEnhancements As Boolean
    Get
        Return MIN.gCaliberAccountDashboardEnhancements
    End Get
    Set(value As Boolean)
        MIN.gCaliberAccountDashboardEnhancements = value
    End Set
End Property
Public Property gCaliberEnhancedDelinquencies As Boolean
    Get
        Return MIN.gCaliberEnhancedDelinquencies
    End Get
    Set(value As Boolean)
        MIN.gCaliberEnhancedDelinquencies = value
    End Set
End Property
Public Property gEnhancedACHRun As Boolean
    Get
        Return MIN.gEnhancedACHRun
    End Get
    Set(value As Boolean)
        MIN.gEnhancedACHRun = value
    End Set
End Property
Public Property gEnhancedReverseTransactions As Boolean
    Get
        Return MIN.gEnhancedReverseTransactions
    End Get
    Set(value As Boolean)
        MIN.gEnhancedReverseTransactions = value
    End Set
End Property
Public Property gEnhancedBillingPosting As Boolean
    Get
        Return MIN.gEnhancedBillingPosting
    End Get
    Set(value As Boolean)
        MIN.gEnhancedBillingPosting = value
    End Set
End Property
''' <summary>
''' First rounds to cents with Math.Round's default to-even rule, so 10.125 becomes 10.12, then
''' applies the chosen whole-dollar rule. Int floors: nearest turns 10.50 into 11 and 10.49 into 10;
''' up turns 10.01 into 11 and leaves 10.00 as it is; down turns 10.99 into 10. Negatives floor too,
''' so down turns -10.25 into -11.
''' </summary>
Public Function RoundCurrency(rndOption As BillingRecord.RoundingOptions, amt As Decimal) As Decimal
    amt = Math.Round(amt, 2)
    Dim retAmt As Decimal
    Select Case rndOption
        Case BillingRecord.RoundingOptions.DoNotRound
            retAmt = amt
        Case BillingRecord.RoundingOptions.RoundToNearestDollar
            'Round to nearest whole integer
            retAmt = Int(CDbl(amt) + 0.5)
        Case BillingRecord.RoundingOptions.RoundUpToWholeDollar
            If Int(amt) = amt Then
                'If already a whole number, don't change it
                retAmt = amt
            Else
                'If not a whole number round up
                retAmt = Int(CDbl(amt) + 1)
            End If
        Case BillingRecord.RoundingOptions.RoundDownToWholeDollar
            'Drop cents
            retAmt = Int(amt)
    End Select
    ' An option outside the four cases leaves retAmt at its default of 0.
    Return retAmt
End Function
''' <summary>
''' Joins the global customer id and the client id with a hyphen, so customer 42 and client A17 give
''' 42-A17, keeping client ids distinct across customers.
''' </summary>
Public Function BuildVeltalixUniqueClientId(clientId As String) As String
    Return $"{gCustomerId}-{clientId}"
End Function

''' <summary>
''' When gOnlyShowLast4Digits is on, masks all but the last four characters with asterisks, so
''' 123456789 becomes *****6789. Null or empty values, values of four characters or fewer, and any
''' value while the flag is off come back unchanged.
''' </summary>
Public Function ValidateToShowLast4Digits(bankAccount As String) As String
    If gOnlyShowLast4Digits AndAlso Not String.IsNullOrEmpty(bankAccount) AndAlso bankAccount.Length > 4 Then
        bankAccount = New String("*"c, bankAccount.Length - 4) + bankAccount.Substring(bankAccount.Length - 4)
    End If
    Return bankAccount
End Function

''' <summary>
''' Returns True when any scheduled payment's account number equals, ignoring case, the account
''' number with tAcctId appended (AB12 and 7 give ab127). When isDefaultTAcctID is set, a match on
''' the account number alone also counts. accountNumber and every payment's accountNumber must be
''' non-null, since ToLower is called on them.
''' </summary>
Public Function MatchWithCynoViaAccountNumbers(accountNumber As String,
                                              tAcctId As Integer,
                                              isDefaultTAcctID As Boolean,
                                              cynoViaScheduledPayments As List(Of ScheduledPayments)) As Boolean
    Dim matchKey As String = accountNumber.ToLower & tAcctId
    Return cynoViaScheduledPayments.Exists(
        Function(payment)
            Return payment.accountNumber.ToLower.Equals(matchKey) OrElse
                    (isDefaultTAcctID AndAlso payment.accountNumber.ToLower.Equals(accountNumber.ToLower))
        End Function)
End Function
    ''' <summary>Set by the main window after login from the data layer's SecurityService.</summary>
    Public SecurityService As Object
End Module
