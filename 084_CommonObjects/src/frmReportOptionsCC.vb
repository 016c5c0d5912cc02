' A modal dialog that gathers report options: a period end date, a by-cost-center flag and a
' show-counts flag. The constructor decides which controls are visible, and OK turns the picked
' date into the last second of that day. The caller reads ToDate, BYCostCenter and ShowCounts
' after the dialog closes with OK.
Imports ThemeTools
Public Class frmReportOptionsCC

    ''' <summary>
    ''' Set only by OK, so it keeps the default Date value if the dialog was cancelled.
    ''' </summary>
    Private mToDate As Date
    Public ReadOnly Property ToDate() As Date
        Get
            Return mToDate
        End Get
    End Property

    Public Property BYCostCenter() As Boolean
        Get
            Return chkCC.Checked
        End Get
        Set(ByVal value As Boolean)
            chkCC.Checked = value
        End Set
    End Property

    Public Sub New(ByVal showCC As Boolean, Optional ByVal bShowDAte As Boolean = False, Optional ByVal bShowCountsCheckbox As Boolean = False)
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon
        lblTop.Text = "Period End Date"
        ' The first of this month minus one minute is the previous month's last day at 23:59; for
        ' example, 15 March gives the last day of February.
        dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1).AddMinutes(-1)
        chkCC.Visible = showCC
        If bShowDAte = False Then
            lblTop.Visible = False
            dtpFrom.Visible = False
            ' Moves the checkbox up into the hidden label's place so no gap is left.
            chkCC.Location = lblTop.Location
        End If
        chkShowCounts.Visible = bShowCountsCheckbox
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
            mToDate = dtpFrom.Value
            ' Setting the time to 23:59:59 lets the end date include the whole chosen day.
            mToDate = New Date(dtpFrom.Value.Year, dtpFrom.Value.Month, dtpFrom.Value.Day, 23, 59, 59)
        DialogResult = DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmReportOptionsCC_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Public ReadOnly Property ShowCounts As Boolean
        Get
            Return chkShowCounts.Checked
        End Get
    End Property
End Class
