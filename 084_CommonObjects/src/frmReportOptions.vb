' Gathers report options in a modal dialog and holds the choices for the caller to read after OK.
' Each constructor picks which controls show (date pickers, cost-center list, extra checkboxes),
' presets the dates and shifts control positions and form height by fixed pixel amounts. Whenever
' a constructor calls LoadCostCenters, mCheckNone and mSelectedCCIDS must be set first, because
' that method reads them when adding and checking list entries. btnOK turns the picker values into
' FromDate/ToDate, using m2Dates to decide whether dtpFrom is a range start or the single period
' end, so those two properties hold picked values only after OK.
Imports AlmeVo

Public Class frmReportOptions
    ''' <summary>
    ''' When False, only dtpFrom is shown, as the period end date; btnOK writes it into mToDate and
    ''' leaves mFromDate unchanged.
    ''' </summary>
    Private m2Dates As Boolean = False
    Private mFromDate As Date
    Private mToDate As Date
    ''' <summary>
    ''' Initial check state of the "NONE" entry (ID 0) that LoadCostCenters places first in the
    ''' list.
    ''' </summary>
    Private mCheckNone As Boolean = True
    ''' <summary>
    ''' Assigned only by the cost-center-only constructor; when not Nothing, LoadCostCenters sets
    ''' every entry's check from it.
    ''' </summary>
    Private mSelectedCCIDS As ArrayList

    ' Constructors

    Public Sub New(CostCenterSelectionOnly As Boolean, clientID As Int32, selCCIDS As ArrayList)

        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        lblCostCenters.Visible = True
        clbCostCenters.Visible = True
        ' m2Dates is not assigned in this constructor, so it holds its initial False here and
        ' mCheckNone stays True.
        If m2Dates Then mCheckNone = False
        ' Must be assigned before LoadCostCenters, which reads it to set the check marks.
        mSelectedCCIDS = selCCIDS
        LoadCostCenters(clientID)
        ' The dates are hidden, so the list and its label take the date picker's place and the
        ' form shrinks by 56 pixels.
        clbCostCenters.Location = dtpFrom.Location
        lblCostCenters.Location = lblTop.Location
        dtpTo.Visible = False
        lblBottom.Visible = False
        lblTop.Visible = False
        dtpFrom.Visible = False
        Me.chkShowCounts.Visible = False
        Me.chkCostCenters.Visible = False
        Me.Height -= 56
        clbCostCenters.Height = 114
    End Sub

    Public Sub New(TwoDates As Boolean, ShowCCCheckbox As Boolean, ShowCostCenterSelection As Boolean, clntID As Int32, Optional bShowCountsCheckbox As Boolean = False,
                   Optional CurrentMonth As Boolean = False, Optional bUseCondensedCurrencyFormatting As Boolean = False, Optional isCondensedCurrencyFormatSelected As Boolean = False)

        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        m2Dates = TwoDates
        If Not m2Dates Then
            dtpTo.Visible = False
            lblBottom.Visible = False
            lblTop.Text = "Period End Date"
            ' Midnight on the first of the current month minus one minute gives 23:59 on the last
            ' day of the previous month.
            dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMinutes(-1)
        Else
            If CurrentMonth Then
                dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0)
                ' From midnight on the first of this month to one minute before the first of next
                ' month, i.e. 23:59 on this month's last day.
                dtpTo.Value = dtpFrom.Value.AddMonths(1).AddMinutes(-1)
            Else
                ' Default range is the whole previous month: midnight on its first day through
                ' 23:59 on its last day.
                dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMonths(-1)
                dtpTo.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMinutes(-1)
            End If

        End If
        If ShowCCCheckbox Then chkCostCenters.Visible = True
        If ShowCostCenterSelection Then
            lblCostCenters.Visible = True
            clbCostCenters.Visible = True
            ' Cleared before LoadCostCenters so that "NONE" starts unchecked when two dates are
            ' shown.
            If m2Dates Then mCheckNone = False

            LoadCostCenters(clntID)
            ' Stacks checkbox, label and list below dtpTo; each case grows the form by a different
            ' fixed amount to fit them.
            If ShowCCCheckbox And m2Dates Then
                chkCostCenters.Top = dtpTo.Bottom + 4
                lblCostCenters.Top = chkCostCenters.Bottom + 4
                clbCostCenters.Top = lblCostCenters.Bottom + 2
                Me.Height += 78
                clbCostCenters.Height = 120
            ElseIf m2Dates Then
                lblCostCenters.Top = dtpTo.Bottom + 4
                clbCostCenters.Top = lblCostCenters.Bottom + 2
                Me.Height += 87
                ' The list is anchored to the form's bottom, so the height increase also stretches
                ' it. Anchors are cleared while it is shrunk by 30 pixels and then restored, so
                ' later form resizing starts from the reduced size.
                clbCostCenters.Anchor = AnchorStyles.None
                clbCostCenters.Size = New System.Drawing.Size(clbCostCenters.Size.Width, clbCostCenters.Size.Height - 30)
                clbCostCenters.Invalidate()
                clbCostCenters.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

            End If
        Else
            ' With no cost-center list, the form loses 60 pixels.
            Me.Height -= 60
        End If

        chkShowCounts.Visible = bShowCountsCheckbox

        If bUseCondensedCurrencyFormatting Then
            chkUseCondensedCurrency.Visible = True
            chkUseCondensedCurrency.Checked = isCondensedCurrencyFormatSelected
            If ShowCostCenterSelection Then
                ' Fixed positions depend on which sections are showing: below the list, below the
                ' second date, or below the single date.
                chkUseCondensedCurrency.Location = New Point(12, 300)
            ElseIf m2Dates Then
                chkUseCondensedCurrency.Location = New Point(12, 93)
            Else
                chkUseCondensedCurrency.Location = New Point(12, 45)
            End If
        End If

    End Sub

    Public Sub New(TwoDates As Boolean, ShowCCCheckbox As Boolean, Optional bShowCountsCheckbox As Boolean = False, Optional ShowPriorYears As Boolean = False, Optional ShowPostingCodeSummaryOption As Boolean = False, Optional bShowWithinDays As Boolean = False, Optional bShowCondensedFormatting As Boolean = False)

        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        m2Dates = TwoDates
        If Not m2Dates Then
            dtpTo.Visible = False
            lblBottom.Visible = False
            lblTop.Text = "Period End Date"
            dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMinutes(-1)
        Else
            dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMonths(-1)
            dtpTo.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMinutes(-1)
        End If
        If ShowCCCheckbox Then
            chkCostCenters.Visible = True
            If Not m2Dates Then
                ' With a single date, the split checkbox moves to just under dtpFrom.
                chkCostCenters.Top = dtpFrom.Bottom + 2
                chkCostCenters.Text = "Split Report by Cost Centers"
            End If
        End If


        ' This constructor never shows the cost-center list, so the form always shrinks by 60.
        Me.Height -= 60

        chkShowCounts.Visible = bShowCountsCheckbox

        If ShowPriorYears Then
            cmbStartingYear.Visible = True
            lblStartingYEar.Visible = True
            ' Fills eleven entries (i runs 0 to 10): with current year Y, the list runs Y-1 down
            ' to Y-11, and Y-1 is preselected.
            Dim iYear As Int32 = Date.Today.Year - 1
            For i As Int32 = 0 To 10
                Me.cmbStartingYear.Items.Add(iYear)
                iYear = iYear - 1
            Next i
            cmbStartingYear.SelectedIndex = 0
            ' Sets an absolute height, replacing the 60-pixel reduction above.
            Me.Height = 152
        End If

        If ShowPostingCodeSummaryOption Then
            chkShowPostingCodeSummary.Visible = True
        End If

        If bShowWithinDays Then
            pnlWithinDays.Visible = True
        End If

        If bShowCondensedFormatting Then
            ' Visible is assigned only when the flag is True; otherwise the checkbox keeps its
            ' designer setting.
            chkUseCondensedCurrency.Visible = bShowCondensedFormatting
        End If

        ' The position is set even when the checkbox stays hidden.
        If ShowCCCheckbox Then
            chkUseCondensedCurrency.Location = New Point(12, 213)
        ElseIf m2Dates Then
            chkUseCondensedCurrency.Location = New Point(12, 93)
        Else
            chkUseCondensedCurrency.Location = New Point(12, 45)
        End If

    End Sub

    Public Sub New(reportType As AlmeVo.Enums.ReportTypes, breportrunner As Boolean, Optional bShowCountsCheckbox As Boolean = False)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        ' Only CitySreets sets values here; any other report type leaves m2Dates False and the
        ' pickers at their designer values.
        Select Case reportType

            Case AlmeVo.Enums.ReportTypes.CitySreets
                m2Dates = True
                dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMonths(-1)
                dtpTo.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMinutes(-1)
                chkCostCenters.Visible = False
                rEscrowDate.Visible = True
                rProcessDate.Visible = True
        End Select

        ' The pickers are hidden but keep the range set above, and btnOK still reads them; the
        ' date-basis radio buttons move up into the freed space.
        If breportrunner Then
            Me.Height = Me.Height - 100
            dtpFrom.Visible = False
            dtpTo.Visible = False
            lblTop.Visible = False
            lblBottom.Visible = False
            rEscrowDate.Top = lblTop.Bottom
            rProcessDate.Top = rEscrowDate.Bottom + 4
        Else
            Me.Height = Me.Height - 60
        End If

        chkShowCounts.Visible = bShowCountsCheckbox

    End Sub


#Region "Form Control Events"

    Private Sub LoadCostCenters(clntID As Int32)

        Try
            Dim ds As New DataSet
            Dim errstr As String = ""
            Dim sql As String = ""
            sql = "EXEC LoadCostCenters " & xNullFunctions.iNull(clntID, 1, True)
            ' On failure the message is shown and the list stays empty, without even the "NONE"
            ' entry.
            If Not Globals.DT.SelectFill(sql, "CC", ds, errstr) Then
                MsgBox(errstr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            ' "NONE" always takes index 0 with ID 0; each loaded cost center is added checked.
            Dim co As New SharedObjects.ComboObj(0, "NONE")
            Me.clbCostCenters.Items.Add(co, mCheckNone)
            For Each dr As DataRow In ds.Tables("CC").Rows
                Dim o As New SharedObjects.ComboObj(CInt(xNullFunctions.iNull(dr("CostCenterID"), 0, True)), xNullFunctions.sNull(dr("CostCenterNumber"), 0, True) & " - " & xNullFunctions.sNull(dr("CostCenterName"), 0, True))
                Me.clbCostCenters.Items.Add(o, True)
            Next
            ' ArrayList.Contains compares with Equals, so an entry matches only when the stored
            ' value has the same type and value as its ComboObj.ID.
            If mSelectedCCIDS IsNot Nothing Then
                For i = 0 To Me.clbCostCenters.Items.Count - 1
                    If Me.mSelectedCCIDS.Contains(CType(Me.clbCostCenters.Items(i), SharedObjects.ComboObj).ID) Then
                        clbCostCenters.SetItemChecked(i, True)
                    Else
                        clbCostCenters.SetItemChecked(i, False)
                    End If

                Next i
            ElseIf (Me.clbCostCenters.Items.Count < 2) Then
                ' Only "NONE" is present when no cost centers came back, and it is then checked
                ' whatever mCheckNone was.
                Me.clbCostCenters.SetItemChecked(0, True)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try


    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Two dates give a range from 00:00:00 on the first picked day to 23:59:59 on the second.
        ' One date gives only an end of 23:59:59 on that day.
        If Me.m2Dates = True Then
            mFromDate = Me.dtpFrom.Value
            mFromDate = New Date(mFromDate.Year, mFromDate.Month, mFromDate.Day, 0, 0, 0)
            mToDate = Me.dtpTo.Value
            mToDate = New Date(mToDate.Year, mToDate.Month, mToDate.Day, 23, 59, 59)
        Else
            mToDate = Me.dtpFrom.Value
            mToDate = New Date(mToDate.Year, mToDate.Month, mToDate.Day, 23, 59, 59)
        End If
        ' Setting DialogResult closes the dialog when it was opened with ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK


    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub clbCostCenters_VisibleChanged(sender As Object, e As EventArgs) Handles clbCostCenters.VisibleChanged
        ' The check-all and uncheck-all boxes show only while the list is visible.
        Me.chkCheckAll.Visible = Me.clbCostCenters.Visible
        Me.chkUncheckAll.Visible = Me.clbCostCenters.Visible
    End Sub

    Private Sub frmReportOptions_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        ' The box acts as a button: any click runs CheckAll, and forcing it back to checked
        ' re-enters this handler once when that changes its value.
        clbCostCenters.CheckAll()
        chkCheckAll.Checked = True
    End Sub

    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        ' Mirrors the check-all box: every click clears the list, and the box is held unchecked.
        clbCostCenters.UnCheckAll()
        chkUncheckAll.Checked = False
    End Sub
    Private Sub chkWithinDays_CheckedChanged(sender As Object, e As EventArgs) Handles chkWithinDays.CheckedChanged
        ' While the panel is disabled, clicking the checkbox leaves nudWithinDays unchanged.
        If pnlWithinDays.Enabled Then
            nudWithinDays.Enabled = chkWithinDays.Checked
        End If

    End Sub

#End Region

#Region "Property Functions"

    Public Property ShowPostingCodeSummary As Boolean
        Get
            Return chkShowPostingCodeSummary.Checked
        End Get
        Set(bval As Boolean)
            chkShowPostingCodeSummary.Checked = bval

        End Set
    End Property

    ''' <summary>
    ''' The getter returns the IDs of checked entries, including 0 when "NONE" is checked. The
    ''' setter uses the same matching as LoadCostCenters, and value must not be Nothing because
    ''' Contains is called on it.
    ''' </summary>
    Public Property SelectedCostCenters As ArrayList
        Get
            Dim sa As ArrayList = New ArrayList
            For Each co As SharedObjects.ComboObj In Me.clbCostCenters.CheckedItems
                sa.Add(co.ID)
            Next
            Return sa
        End Get
        Set(value As ArrayList)
            For i = 0 To clbCostCenters.Items.Count - 1
                Dim co As SharedObjects.ComboObj = CType(clbCostCenters.Items(i), SharedObjects.ComboObj)
                If value.Contains(co.ID) Then
                    Me.clbCostCenters.SetItemChecked(Me.clbCostCenters.Items.IndexOf(co), True)
                Else
                    Me.clbCostCenters.SetItemChecked(Me.clbCostCenters.Items.IndexOf(co), False)
                End If

            Next i
        End Set
    End Property
    Public ReadOnly Property SelectedCostCenterCBOs As ArrayList
        Get
            Dim sa As ArrayList = New ArrayList
            For Each co As SharedObjects.ComboObj In Me.clbCostCenters.CheckedItems
                ' Builds new ComboObj instances, so the caller gets objects separate from the
                ' list's items.
                sa.Add(New SharedObjects.ComboObj(co.ID, co.Text))
            Next
            Return sa
        End Get
    End Property


    Public ReadOnly Property PriorStartingYear As Int32
        Get
            Dim ipriorstartigyear As Int32
            ' Returns 0 when no year is selected, as when the year list was never filled.
            If cmbStartingYear.SelectedItem IsNot Nothing Then ipriorstartigyear = CInt(xNullFunctions.iNull(cmbStartingYear.SelectedItem, 0, True))
            Return ipriorstartigyear
        End Get
    End Property


    ''' <summary>
    ''' Holds a picked value only after OK in two-date mode; in single-date mode it keeps whatever
    ''' it had before.
    ''' </summary>
    Public ReadOnly Property FromDate As Date
        Get
            Return mFromDate
        End Get
    End Property

    Public ReadOnly Property ToDate As Date
        Get
            Return mToDate
        End Get
    End Property

    Public ReadOnly Property ShowCounts As Boolean
        Get
            Return Me.chkShowCounts.Checked
        End Get
    End Property
    Public Property UseProcessDateInstead As Boolean
        Get
            Return rProcessDate.Checked
        End Get
        Set(bVal As Boolean)
            ' Setting False checks the escrow-date option instead of only clearing the
            ' process-date one.
            If bVal Then
                rProcessDate.Checked = True
            Else
                rEscrowDate.Checked = True
            End If
        End Set
    End Property

    Public Property ShowCostCenters As Boolean
        Get
            Return Me.chkCostCenters.Checked
        End Get
        Set(value As Boolean)
            Me.chkCostCenters.Checked = value
        End Set
    End Property

    Public ReadOnly Property WithinXDays As Int32
        Get
            Dim MinDaysOld As Int32 = 0
            ' Returns 0 unless the checkbox is both enabled and checked; otherwise it returns the
            ' up-down value converted to Int32.
            If chkWithinDays.Enabled Then
                If chkWithinDays.Checked Then
                    MinDaysOld = Convert.ToInt32(nudWithinDays.Value)
                End If
            End If
            Return MinDaysOld
        End Get

    End Property

    Public ReadOnly Property UseCondensedCurrencyFormatting As Boolean
        Get
            Return chkUseCondensedCurrency.Checked

        End Get
    End Property
#End Region

    Private Sub frmReportOptions_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
