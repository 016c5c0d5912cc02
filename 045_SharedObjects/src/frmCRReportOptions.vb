''' <summary>
''' Options for the check register reports: a date range (hidden when a report group supplies it),
''' the voids/attachments/summary choices and, for the single-account register, the bank account.
''' </summary>
Public Class frmCRReportOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The two pickers give the date range; FromDate and ToDate return their values without the
    ''' time of day.
    ''' </summary>
    Private ReadOnly dtFrom As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Left = 110, .Top = 12, .Width = 110}
    Private ReadOnly dtTo As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Left = 110, .Top = 40, .Width = 110}
    ''' <summary>
    ''' DropDownList allows only a pick among the ComboObj items the constructor adds, so
    ''' SelectedItem is one of them or nothing.
    ''' </summary>
    Private ReadOnly cboAccount As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Left = 110, .Top = 68, .Width = 220}
    Private ReadOnly chkVoids As New CheckBox With {.Text = "Show voided checks", .Left = 12, .Top = 98, .Width = 300}
    Private ReadOnly chkAttachments As New CheckBox With {.Text = "Include attachments", .Left = 12, .Top = 122, .Width = 300}
    Private ReadOnly chkSummary As New CheckBox With {.Text = "Include summary", .Left = 12, .Top = 146, .Width = 300}

    ''' <summary>
    ''' Everything after hideDates is optional, so a caller that needs only the date range passes
    ''' one argument; the accounts are loaded whenever a list is given, even when showAccounts hides
    ''' the box.
    ''' </summary>
    Public Sub New(ByVal hideDates As Boolean, Optional ByVal showAccounts As Boolean = False, Optional ByVal accounts As List(Of ComboObj) = Nothing,
                   Optional ByVal selectedAccountID As Integer = 0, Optional ByVal includeAttachments As Boolean = False,
                   Optional ByVal includeSummary As Boolean = False, Optional ByVal showVoids As Boolean = False)
        Text = "Check Register Options"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(345, 215)
        ' The range starts on the first of the current month and ends today: on the 17th it shows
        ' the 1st to the 17th.
        dtFrom.Value = New Date(Today.Year, Today.Month, 1)
        dtTo.Value = Today
        Dim lblFrom As New Label With {.Text = "From:", .Left = 12, .Top = 15, .Width = 90}
        Dim lblTo As New Label With {.Text = "To:", .Left = 12, .Top = 43, .Width = 90}
        Dim lblAccount As New Label With {.Text = "Bank account:", .Left = 12, .Top = 71, .Width = 90}
        ' The labels are hidden with their pickers so no caption is left without a field; the
        ' pickers keep their values, and FromDate and ToDate still return them.
        For Each c As Control In {lblFrom, dtFrom, lblTo, dtTo}
            c.Visible = Not hideDates
        Next
        lblAccount.Visible = showAccounts
        cboAccount.Visible = showAccounts
        ' With no list the box stays empty, and SelectedAccountID then returns 0.
        If accounts IsNot Nothing Then
            For Each a As ComboObj In accounts
                cboAccount.Items.Add(a)
                ' The item whose ID matches selectedAccountID is preselected; with duplicate IDs
                ' the last match wins, and with no match nothing is selected.
                If a.ID = selectedAccountID Then cboAccount.SelectedItem = a
            Next
        End If
        chkAttachments.Checked = includeAttachments
        chkSummary.Checked = includeSummary
        chkVoids.Checked = showVoids
        ' OK and Cancel only set DialogResult, and the caller reads the properties once ShowDialog
        ' returns OK.
        Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Left = 170, .Top = 180, .Width = 75}
        Dim btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Left = 255, .Top = 180, .Width = 75}
        AcceptButton = btnOK
        CancelButton = btnCancel
        Controls.AddRange({lblFrom, dtFrom, lblTo, dtTo, lblAccount, cboAccount, chkVoids, chkAttachments, chkSummary, btnOK, btnCancel})
    End Sub

    Public ReadOnly Property FromDate As Date
        Get
            Return dtFrom.Value.Date
        End Get
    End Property

    Public ReadOnly Property ToDate As Date
        Get
            Return dtTo.Value.Date
        End Get
    End Property

    ''' <summary>The chosen bank account's ID, or 0 when none is chosen.</summary>
    Public ReadOnly Property SelectedAccountID As Integer
        Get
            ' TryCast gives Nothing when no item is selected, so that case returns 0 instead of
            ' failing.
            Dim a As ComboObj = TryCast(cboAccount.SelectedItem, ComboObj)
            Return If(a Is Nothing, 0, a.ID)
        End Get
    End Property

    ''' <summary>
    ''' The three check properties read and write the boxes directly, so setting one after
    ''' construction replaces the value given to the constructor.
    ''' </summary>
    Public Property ShowVoids As Boolean
        Get
            Return chkVoids.Checked
        End Get
        Set(value As Boolean)
            chkVoids.Checked = value
        End Set
    End Property

    Public Property IncludeAttachments As Boolean
        Get
            Return chkAttachments.Checked
        End Get
        Set(value As Boolean)
            chkAttachments.Checked = value
        End Set
    End Property

    Public Property IncludeSummary As Boolean
        Get
            Return chkSummary.Checked
        End Get
        Set(value As Boolean)
            chkSummary.Checked = value
        End Set
    End Property
End Class
