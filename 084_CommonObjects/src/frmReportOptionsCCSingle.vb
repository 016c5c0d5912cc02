' Dialog that lets the user pick a cost center for a client and, optionally, a period end date,
' then exposes the choices through properties. The constructor sets which controls are visible and
' fills the cost center list from a stored procedure. The OK handler copies the date and selected
' item into private fields, so ToDate and the cost center properties reflect the user's choice
' only after OK is clicked. The counts and posting-code summary properties read their check boxes
' directly.
Imports ControlsLib
Imports CaliberData
Imports SharedObjects
Imports AlmeVo
Imports System.Data.OleDb
Imports ThemeTools

Public Class frmReportOptionsCCSingle
    Private mToDate As DateTime
    Private mCCID As Integer = 0
    Private mCCName As String = ""
    Private mClientID As Integer = 0
    Public ReadOnly Property ToDate As DateTime
        Get
            Return mToDate
        End Get
    End Property

    Public ReadOnly Property SelectedCostCenterID As Integer
        Get
            Return mCCID
        End Get
    End Property

    Public ReadOnly Property SelectedCostCenterName As String
        Get
            Return mCCName
        End Get
    End Property
    Public Property ShowPostingCodeSummary As Boolean
        Get
            Return cbShowPostingCodeSummary.Checked
        End Get
        Set(value As Boolean)
            cbShowPostingCodeSummary.Checked = value
        End Set
    End Property

    Public Sub New(ByVal iClientID As Integer, ByVal bShowDAte As Boolean, Optional bShowCountsCheckbox As Boolean = False, Optional bShowPostingCodeSummaryBox As Boolean = False)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = Globals.Favicon

        lblTop.Text = "Period End Date"
        ' Defaults to one minute before midnight on the first of the current month, which is 23:59
        ' on the last day of the previous month; for example, on 15 March it becomes the end of
        ' February at 23:59.
        dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMinutes(-1)

        If bShowDAte = False Then
            lblTop.Visible = False
            dtpFrom.Visible = False
        End If

        chkShowCounts.Visible = bShowCountsCheckbox
        cbShowPostingCodeSummary.Visible = bShowPostingCodeSummaryBox
        mClientID = iClientID
        LoadCostCenters()
    End Sub
    Private Sub LoadCostCenters()

        Try
            ' The "NONE" entry with ID 0 is added and selected before the query runs, so a
            ' selection exists even if loading fails or returns no rows, and OK then reports ID 0.
            Dim co As ComboObj = New ComboObj(0, "NONE")
            cmbCostCenter.Items.Add(co)
            cmbCostCenter.SelectedIndex = 0

            Dim ds As New DataSet
            Dim sErrorString As String = ""
            Dim arParms As New ArrayList
            arParms.Add(BuildParam(OleDbType.Integer, xNullFunctions.iNull(mClientID, 1), "@ClientID"))
            ' The rows are read from the table named "CC" in ds. On failure the message is shown
            ' and the list keeps only "NONE".
            If DT.ExecuteSPFill("[LoadCostCenters]", arParms.ToArray(GetType(OleDbParameter)), "CC", ds, sErrorString) = False Then
                MsgBox(sErrorString, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Globals.gBrandName)
                Exit Sub
            End If

            For Each dr As DataRow In ds.Tables("CC").Rows
                ' The item text joins the cost center number and name with " - ", and that text
                ' becomes SelectedCostCenterName.
                co = New ComboObj(xNullFunctions.iNull(dr("CostCenterID")), xNullFunctions.sNull(dr("CostCenterNumber")) & " - " & xNullFunctions.sNull(dr("CostCenterName")))
                cmbCostCenter.Items.Add(co)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Globals.gBrandName)
        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        mToDate = dtpFrom.Value
        ' Replaces the time with 23:59:59 so the period covers the whole chosen day; 23:59 on the
        ' last day of February becomes 23:59:59. The default date is used even when the picker is
        ' hidden.
        mToDate = New DateTime(dtpFrom.Value.Year, dtpFrom.Value.Month, dtpFrom.Value.Day, 23, 59, 59)
        mCCID = CType(cmbCostCenter.SelectedItem, ComboObj).ID
        mCCName = CType(cmbCostCenter.SelectedItem, ComboObj).Text
        ' Setting DialogResult closes the modal dialog and returns OK to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmReportOptionsCC_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Reads the check box at the moment it is called rather than a value captured on OK.
    ''' </summary>
    Public ReadOnly Property ShowCounts As Boolean
        Get
            Return chkShowCounts.Checked
        End Get
    End Property

    Private Sub chkShowCounts_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowCounts.CheckedChanged
    End Sub

    Private Sub cbShowPostingCodeSummary_CheckedChanged(sender As Object, e As EventArgs) Handles cbShowPostingCodeSummary.CheckedChanged
    End Sub

End Class
