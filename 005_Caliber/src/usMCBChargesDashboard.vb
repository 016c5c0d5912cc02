''' <summary>
''' Shows counts and dollar totals for charges pending review and charges ready to post, loaded from
''' a stored procedure when the control loads. FillData first resets the four labels through
''' CleanValues, then fills them from the returned rows, filtered to the constructor's client id
''' when one is set. Each clickable panel, label or button opens a modal form, and FillData runs
''' again after it closes so the totals reflect any changes made there.
''' </summary>
Friend Class usMCBChargesDashboard
    Private hasCharges As Boolean = False
    ''' <summary>
    ''' An Integer compared with Nothing is compared with 0, so a client id of 0 behaves the same as
    ''' no client and the unfiltered query runs.
    ''' </summary>
    Private ReadOnly CorporateClientId As Integer = Nothing
    Public Sub New(mClientId As Integer)
        InitializeComponent()
        CorporateClientId = mClientId
    End Sub
    Public Sub New()
        InitializeComponent()
        CorporateClientId = Nothing
    End Sub
    Private Sub usMCBChargesDashboard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FillData()
    End Sub
    Private Sub FillData()
        ' Resetting first keeps a label at zero when no row has its status, and also when the
        ' query fails.
        CleanValues()
        hasCharges = False
        Dim mDS As New DataSet
        Dim mErrMessage As String = Nothing
        Dim mStr As String = Nothing
        Dim mClientId As String = Nothing
        If Not CorporateClientId = Nothing Then
            mClientId = CorporateClientId
        End If
        ' The parameter is added only for a nonzero id; for example, id 42 gives "EXEC
        ' MCB_GetChargesDashboardDetails @ClientId=42".
        If CorporateClientId = Nothing Then
            mStr = "EXEC MCB_GetChargesDashboardDetails"
        Else
            mStr = "EXEC MCB_GetChargesDashboardDetails @ClientId=" & mClientId
        End If
        If Not DT.SelectFill(mStr, "Details", mDS, mErrMessage) Then MsgBox(mErrMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName) : Exit Sub
        ' Rows with any other status leave the labels alone but still set hasCharges; if two rows
        ' share a status, the later row overwrites the labels.
        For Each mDR As DataRow In mDS.Tables("Details").Rows
            If AlmeVo.xNullFunctions.iNull(mDR("Status"), 0, True) = AlmeVo.Enums.MCBChargeStatus.PendingReview Then
                lblTotalItemsPending.Text = $"{AlmeVo.xNullFunctions.iNull(mDR("TotalItems"), 0, True)} Items"
                ' The fixed en-US culture gives dollar formatting on any machine, for example
                ' 1234.5 becomes $1,234.50.
                lblTotalAmountPending.Text = $"{CDec(CStr(mDR("TotalAmount"))).ToString("c2", System.Globalization.CultureInfo.GetCultureInfo("en-US"))}"
            ElseIf AlmeVo.xNullFunctions.iNull(mDR("Status"), 0, True) = AlmeVo.Enums.MCBChargeStatus.ReadyToPost Then
                lblReadyItems.Text = $"{AlmeVo.xNullFunctions.iNull(mDR("TotalItems"), 0, True)} Items"
                lblReadyAmount.Text = $"{CDec(CStr(mDR("TotalAmount"))).ToString("c2", System.Globalization.CultureInfo.GetCultureInfo("en-US"))}"
            End If
            hasCharges = True
        Next

    End Sub
    Private Sub CleanValues()
        lblTotalItemsPending.Text = "0 Items"
        lblTotalAmountPending.Text = 0.ToString("c2", System.Globalization.CultureInfo.GetCultureInfo("en-US"))
        lblReadyItems.Text = "0 Items"
        lblReadyAmount.Text = 0.ToString("c2", System.Globalization.CultureInfo.GetCultureInfo("en-US"))
    End Sub
    Private Sub btnAddCharge_Click(sender As Object, e As EventArgs) Handles btnAddCharge.Click, btnAddChargeInfo.Click
        Dim mChargeForm = New CalveNix.frmMCBCreateCharge(DT, SharedObjects.Globals.gUsr)
        mChargeForm.ShowDialog()
        ' ShowDialog blocks until the form closes, so the refresh sees whatever it saved.
        FillData()
    End Sub
    Private Sub Panel1_MouseClick(sender As Object, e As MouseEventArgs) Handles pnlPendingCharges.MouseClick, Label3.MouseClick
        Dim frm = New CalveNix.MCBCharges.frmMCBPendingCharges(DT, SharedObjects.Globals.gUsr, gCore.Clients)
        frm.ShowDialog()
        FillData()
    End Sub
    Private Sub pnlReadyToPost_MouseClick(sender As Object, e As MouseEventArgs) Handles pnlReadyToPost.MouseClick, Label2.MouseClick
        'Run MCB Billing
        Dim currentClient = gCore.CurrentClient
        ' Bills the core's current client, not the client id this control was built with.
        Dim frmRB As New CalveNix.frmMCBRunBilling(
            DT.ConnectionString,
            DT.URL,
            DT.ConnectionType,
            SharedObjects.Globals.gUsr,
            gCore,
            currentClient.ClientID,
            True)
        frmRB.ShowDialog()
        FillData()
    End Sub
    Private Sub pnlInfo_MouseHover(sender As Object, e As EventArgs) Handles pnlInfo.MouseHover
        ToolTip1.Show($"Did you know that you can use Caliber to track charges you incur on behalf of your clients throughout the month?", pnlMain)
    End Sub
End Class
