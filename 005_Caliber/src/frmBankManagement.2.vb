' Sets up the bank maintenance form: the constructor records whether the form was opened from a
' client context, LoadForm fills the bank grid and the lookup combo boxes while a loading flag is
' raised, and the Load event adjusts the save button for select or save mode and highlights the
' first bank. Each grid row carries its Bank object in its Tag, so the full record travels with
' the row. The Load handler reads the mode and rows that LoadForm sets, so LoadForm is expected to
' run before the form is shown.
Imports ControlsLib
Imports DevExpress.XtraBars
Imports System.ComponentModel
Imports Common_Objects
Imports SharedObjects
Partial Public Class frmBankManagement
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Private Members"
    Private mState As AlmeVo.Enums.ObjectStates = AlmeVo.Enums.ObjectStates.NoChange
    Private bIsFirst As Boolean = True
    Private bCancel As Boolean = False
    ''' <summary>
    ''' Set once in the constructor; when True, LoadForm hides the delete toolbar button.
    ''' </summary>
    Private mbFromClient As Boolean = False

    Private bTALBEROError As Boolean = False
    Dim QUAVENOTotalCount As Integer = 0
    Dim QUAVENOUpdatedCount As Integer = 0

#End Region

#Region "Constructor"
    Public Sub New(ByVal bFromClient As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = Favicon

        ' Add any initialization after the InitializeComponent() call.
        mbFromClient = bFromClient
    End Sub
#End Region

    Public Property Bank() As Bank
        Get
            Return mCurBank
        End Get
        Set(ByVal Value As Bank)
            mCurBank = Value
        End Set
    End Property
    Public Sub LoadForm(ByVal selMode As Boolean)
        ' Stays True while the combos are filled and the default integration is chosen, so
        ' handlers that check it can ignore these programmatic changes.
        bIsLoading = True

        mSelectMode = selMode

        LoadBanks()
        LoadCoupons()
        LoadACHICDCodes()
        LoadBankingFormats()
        LoadAdvancedIntegrationTypes()

        LoadLockboxTypes(cmbLockbox)
        LoadPositivePayTypes(cmbPositivePayOutput)
        LoadScanLineTypes(cmbScanLine)

        If mbFromClient Then tsbDelete.Visibility = BarItemVisibility.Never

        ' Index 0 is the "None" entry added first by LoadAdvancedIntegrationTypes.
        cboAdvancedIntegration.SelectedIndex = 0

        bIsLoading = False

    End Sub
    Private Sub LoadAdvancedIntegrationTypes()
        cboAdvancedIntegration.Items.Clear()

        ' List position and number differ (9 follows 4, and "Other" is -1), so compare the number,
        ' not the selected index.
        Dim c As New ComboObj(0, "None")
        cboAdvancedIntegration.Items.Add(c)

        c = New ComboObj(1, "Columbia Bank - DataVault")
        cboAdvancedIntegration.Items.Add(c)

        c = New ComboObj(2, "Western Alliance Bank (WAB)")
        cboAdvancedIntegration.Items.Add(c)

        c = New ComboObj(3, "CYRATIA Property Pay")
        cboAdvancedIntegration.Items.Add(c)

        c = New ComboObj(4, "SmartStreet")
        cboAdvancedIntegration.Items.Add(c)

        c = New ComboObj(9, "Heritage Bank")
        cboAdvancedIntegration.Items.Add(c)

        c = New ComboObj(-1, "Other")
        cboAdvancedIntegration.Items.Add(c)
    End Sub
    Private Sub LoadACHICDCodes()
        cmbACHICDCodes.Items.Clear()
        ' The blank entry with -1 comes first and is selected below, so no code is preset; index
        ' n+1 holds code n.
        cmbACHICDCodes.Items.Add(New ComboObj(-1, " "))
        cmbACHICDCodes.Items.Add(New ComboObj(0, "0"))
        cmbACHICDCodes.Items.Add(New ComboObj(1, "1 -EIN (standard)"))
        cmbACHICDCodes.Items.Add(New ComboObj(2, "2"))
        cmbACHICDCodes.Items.Add(New ComboObj(3, "3 - Data Universal Numbering System (DUNS)"))
        cmbACHICDCodes.Items.Add(New ComboObj(4, "4"))
        cmbACHICDCodes.Items.Add(New ComboObj(5, "5"))
        cmbACHICDCodes.Items.Add(New ComboObj(6, "6"))
        cmbACHICDCodes.Items.Add(New ComboObj(7, "7"))
        cmbACHICDCodes.Items.Add(New ComboObj(8, "8"))
        cmbACHICDCodes.Items.Add(New ComboObj(9, "9 - User Assigned Number"))
        cmbACHICDCodes.SelectedIndex = 0
    End Sub
    Private Sub frmBankManagement_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        CheckUserRoles()

        ' In select mode the button stays enabled as Select; otherwise it starts as a disabled
        ' Save.
        If mSelectMode Then
            btnSave.ImageIndex = 4
            btnSave.Text = " Select"
        Else
            btnSave.Enabled = False
            btnSave.ImageIndex = 0
            btnSave.Text = " Save"
        End If


        ' Guarded because Rows(0) would fail on an empty grid; DoEvents lets the selection repaint
        ' before loading finishes.
        If dgMain.Rows.Count > 0 Then
            dgMain.Rows(0).Selected = True
            dgMain.CurrentCell = dgMain.Rows(0).Cells(0)
            dgMain.Select()
            dgMain.Refresh()
            Application.DoEvents()
        End If
    End Sub

    Private Sub CheckUserRoles()
        If Not gUsr.CheckRoleProperty("Manage Validation File", True) Then
            btnOutputLockboxVerification.Enabled = False
        End If
    End Sub

    Private Sub LoadBanks()
        Dim ds As New DataSet
        Dim where As String = ""
        Dim sSQL As String = ""

        sSQL = "EXEC LoadBanks"
        ' With an empty where clause, the procedure's full result fills the "Banks" table.
        DT.SelectFill(sSQL, "Banks", ds, where)

        ' Clearing first keeps repeated loads from duplicating rows.
        dgMain.Rows.Clear()
        For Each oRow As DataRow In ds.Tables("Banks").Rows
            Dim dgRow As New DataGridViewRow
            Dim o As New Bank(oRow)
            ' The row shows only name, routing numbers and first address line, while the Tag keeps
            ' the whole Bank.
            dgRow.Tag = o
            dgRow.CreateCells(dgMain, _
            o.Name, _
            o.CheckRoutingNumber, _
            o.DepositRoutingNumber, _
            o.Address1)
            dgMain.Rows.Add(dgRow)
        Next
    End Sub

End Class
