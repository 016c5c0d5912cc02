' Modal options dialog that gathers the filters for a violation report: statuses, category and
' item, inspector, date range, date basis, sort order and display flags. The caller builds it with
' a client and division ID, shows it, and after OK reads the read-only properties, which query the
' controls at the moment they are read. On load it fills the category and inspector lists from
' stored procedures through DT.SelectFill. Selecting a category refills the item list. StartDate
' and EndDate are computed on each read from the selected date radio button, the date pickers and
' the current clock.
Imports DevExpress.XtraEditors.Controls

Public Class frmViolationReportOptions

    '----- Private Variables
    Private dt_Start As Date = Today
    Private dt_End As Date = Today

    Private bChanging As Boolean
    Private _clientId As Integer
    Private _divisionId As Integer
    Private mDS As DataSet
    ''' <summary>
    ''' Read-only and initialized True, so LoadInspectors always runs the maintenance inspector
    ''' procedure.
    ''' </summary>
    Private ReadOnly _isMaintenance As Boolean = True

#Region "Report selection properties and methods"
    ''' <summary>
    ''' The IDs are stored before InitializeComponent, so they are available when the Load handler
    ''' runs. The sort list is fixed so that index 0 means Ascending and index 1 means Descending,
    ''' which is what SortOrder returns.
    ''' </summary>
    Public Sub New(ClientId As Integer, DivisionId As Integer)
        _clientId = ClientId
        _divisionId = DivisionId
        InitializeComponent()
        cboSortOrder.Properties.Items.Clear()
        cboSortOrder.Properties.Items.Add("Ascending")
        cboSortOrder.Properties.Items.Add("Descending")
        cboSortOrder.SelectedIndex = 0
    End Sub

    Public ReadOnly Property StatusAll As Boolean
        Get
            '--- Return if "All Statuses" is checked by user.
            Return rAll.Checked
        End Get
    End Property

    '----- Select All is used to determine which values are included or not in the query
    Public ReadOnly Property StatusAwaitingPrinting As Boolean
        Get
            Return chkPrint.Checked
        End Get
    End Property

    Public ReadOnly Property StatusBypassed As Boolean
        Get
            Return chkBypassed.Checked
        End Get
    End Property

    Public ReadOnly Property StatusClosed As Boolean
        Get
            Return chkClosed.Checked
        End Get
    End Property
    Public ReadOnly Property StatusMonitored As Boolean
        Get
            Return chkMonitoredItems.Checked
        End Get
    End Property
    Public ReadOnly Property StatusOpen As Boolean
        Get
            Return chkOpen.Checked
        End Get
    End Property
    Public ReadOnly Property StatusPastDue As Boolean
        Get
            Return chkPastDue.Checked
        End Get
    End Property
    Public ReadOnly Property ShowRequiredAction As Boolean
        Get
            Return chkShowRequired.Checked
        End Get
    End Property
    Public ReadOnly Property ShowOnlyLatestAction As Boolean
        Get
            Return chkShowLatestAction.Checked
        End Get
    End Property
    Public ReadOnly Property IncludePictures As Boolean
        Get
            Return chkIncludePictures.Checked
        End Get
    End Property
    Public ReadOnly Property ShowNonBoardOK As Boolean
        Get
            Return chkShowNonBoardOK.Checked
        End Get
    End Property
    Public ReadOnly Property ShowLastActionPerson As Boolean
        Get
            Return chkLastActionPerson.Checked
        End Get
    End Property
    Public ReadOnly Property ShowLastStatusChangeOrLetter As Boolean
        Get
            Return chkLastStatusChangeOrLetter.Checked
        End Get
    End Property

    ''' <summary>
    ''' Requires the selected entry to be a ListItem. 0 is the "All Categories" entry added first by
    ''' LoadCategories; other values are KBCatID values from the database.
    ''' </summary>
    Public ReadOnly Property CategoryID As Integer
        Get
            Return CInt(TryCast(cboCategories.SelectedItem, ListItem).Value)
        End Get
    End Property

    ''' <summary>
    ''' Reads the item chosen from the list that cboCategories_SelectedIndexChanged builds. "Other"
    ''' gives -1, and database items give their KBItemID.
    ''' </summary>
    Public ReadOnly Property ItemID As Integer
        Get
            Return CInt(TryCast(cboItems.SelectedItem, ListItem).Value)
        End Get
    End Property

    ''' <summary>
    ''' -1 means "All Inspectors" and 0 means the current user ("Me"). Other entries carry
    ''' EmployeeID, but only when the result set has that column.
    ''' </summary>
    Public ReadOnly Property InspectorID As Integer
        Get
            Return CInt(TryCast(cboInspectors.SelectedItem, ListItem).Value)
        End Get
    End Property

    ''' <summary>
    ''' Radio buttons are tested in a fixed order and the first checked one wins. If none is
    ''' checked, the result is the enum's default value, zero.
    ''' </summary>
    Public ReadOnly Property DateOption As ViewerSettings.DateOptions
        Get
            '----- Dates parameters are radio selections, only one can be selected and will be converted
            Dim d_Definition_DateOption As ViewerSettings.DateOptions
            If rdAll.Checked Then
                d_Definition_DateOption = ViewerSettings.DateOptions.All
            ElseIf rdToday.Checked Then
                d_Definition_DateOption = ViewerSettings.DateOptions.Today
            ElseIf rdThisWeek.Checked Then
                d_Definition_DateOption = ViewerSettings.DateOptions.ThisWeek
            ElseIf rdThisMonth.Checked Then
                d_Definition_DateOption = ViewerSettings.DateOptions.ThisMonth
            ElseIf rdThisQuarter.Checked Then
                d_Definition_DateOption = ViewerSettings.DateOptions.ThisQuarter
            ElseIf rdThisYear.Checked Then
                d_Definition_DateOption = ViewerSettings.DateOptions.ThisYear
            ElseIf rdYesterday.Checked Then
                d_Definition_DateOption = ViewerSettings.DateOptions.Yesterday
            ElseIf rdLastWeek.Checked Then
                d_Definition_DateOption = ViewerSettings.DateOptions.LastWeek
            ElseIf rdLastMonth.Checked Then
                d_Definition_DateOption = ViewerSettings.DateOptions.LastMonth
            ElseIf rdLastQuarter.Checked Then
                d_Definition_DateOption = ViewerSettings.DateOptions.LastQuarter
            ElseIf rdLastYear.Checked Then
                d_Definition_DateOption = ViewerSettings.DateOptions.LastYear
            ElseIf rdSince.Checked Then
                d_Definition_DateOption = ViewerSettings.DateOptions.Since
            ElseIf rdBetween.Checked Then
                d_Definition_DateOption = ViewerSettings.DateOptions.Between
            End If
            Return d_Definition_DateOption
        End Get
    End Property
    ''' <summary>
    ''' Maps the date-basis radio buttons to the column the range applies to. If none is checked,
    ''' the enum's default value, zero, is returned.
    ''' </summary>
    Public ReadOnly Property DateFromOption As ViewerSettings.DateFromOptions
        Get
            Dim DateFrom As ViewerSettings.DateFromOptions
            If rStatus.Checked Then
                DateFrom = ViewerSettings.DateFromOptions.LastStatusDate
            ElseIf rCreated.Checked Then
                DateFrom = ViewerSettings.DateFromOptions.CreatedDate
            ElseIf rLastActionDate.Checked Then
                DateFrom = ViewerSettings.DateFromOptions.LastActionDate
            End If
            Return DateFrom
        End Get
    End Property
    ''' <summary>
    ''' Recomputed on every read, so the value follows the current radio choice, the pickers and the
    ''' clock.
    ''' </summary>
    Public ReadOnly Property StartDate As Date
        Get
            ComputeDates()
            Return dt_Start
        End Get
    End Property
    Public ReadOnly Property EndDate As Date
        Get
            ComputeDates()
            Return dt_End
        End Get
    End Property
    ''' <summary>
    ''' A missing selection (-1) is reported as 0, Ascending.
    ''' </summary>
    Public ReadOnly Property SortOrder As Integer
        Get
            If cboSortOrder.SelectedIndex = -1 Then
                Return 0
            Else
                Return cboSortOrder.SelectedIndex
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fills dt_Start and dt_End for the selected DateOption. Several branches build the end as a
    ''' string with " 11:59:59 PM" appended, and VB converts that string back to a Date using the
    ''' current culture. This makes the range run from midnight of the first day to 23:59:59 of the
    ''' last day, inclusive.
    ''' </summary>
    Private Sub ComputeDates()
        Select Case DateOption
            Case ViewerSettings.DateOptions.All
                '---- Is there a way to filter EVERYTHING >>  Use a low and big date
                dt_Start = SqlTypes.SqlDateTime.MinValue
                dt_End = SqlTypes.SqlDateTime.MaxValue
            Case ViewerSettings.DateOptions.Today
                ' ToShortDateString drops the time. Assigning the string back to a Date gives
                ' midnight today, and the end becomes today at 23:59:59.
                dt_Start = Now.ToShortDateString
                dt_End = dt_Start & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.Yesterday
                dt_Start = DateAdd(DateInterval.Day, -1, Now).ToShortDateString
                dt_End = dt_Start & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.ThisWeek
                ' Weekday with vbSunday gives 1 for Sunday through 7 for Saturday. On a Wednesday
                ' (4), the start moves back 3 days to Sunday, and the end is 6 days later, on
                ' Saturday.
                dt_Start = DateAdd(DateInterval.Day, -(CInt(Weekday(Now, vbSunday)) - 1), Now).ToShortDateString
                ' Sunday plus 7 days, less 1, is Saturday. If this Sunday is the 5th, the range
                ' ends on the 11th at 23:59:59.
                dt_End = DateAdd(DateInterval.Day, 7, dt_Start).AddDays(-1) & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.LastWeek
                ' The same Sunday calculation as ThisWeek, moved 7 days earlier. On Wednesday the
                ' 8th, this Sunday is the 5th, so the range is Sunday the 29th of the prior week
                ' through Saturday the 4th.
                dt_Start = DateAdd(DateInterval.Day, -7, DateAdd(DateInterval.Day, -(CInt(Weekday(Now, vbSunday)) - 1), Now)).ToShortDateString
                dt_End = DateAdd(DateInterval.Day, 7, dt_Start).AddDays(-1) & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.ThisMonth
                dt_Start = New Date(Now.Year, Now.Month, 1)
                ' The first of next month minus one day is the last day of this month. In February
                ' of a leap year this gives Feb 29 at 23:59:59.
                dt_End = DateAdd(DateInterval.Month, 1, dt_Start).AddDays(-1) & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.LastMonth
                ' In March the start is Feb 1. The end is Mar 1 minus one day, so Feb 28 or Feb
                ' 29.
                dt_Start = DateAdd(DateInterval.Month, -1, New Date(Now.Year, Now.Month, 1))
                dt_End = DateAdd(DateInterval.Month, 1, dt_Start).AddDays(-1) & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.ThisQuarter
                ' Choose maps months 1 to 12 to the first month of their quarter. August (8) maps
                ' to 7, so the start is Jul 1 and the end is Oct 1 minus one day, Sep 30 at
                ' 23:59:59.
                dt_Start = New Date(Now.Year, CInt(Choose(Now.Month, 1, 1, 1, 4, 4, 4, 7, 7, 7, 10, 10, 10)), 1)
                dt_End = DateAdd(DateInterval.Quarter, 1, dt_Start).AddDays(-1) & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.LastQuarter
                ' In February the current quarter starts Jan 1. One quarter back is Oct 1 of the
                ' previous year, and the end is Dec 31 at 23:59:59.
                dt_Start = DateAdd(DateInterval.Quarter, -1, New Date(Now.Year, CInt(Choose(Now.Month, 1, 1, 1, 4, 4, 4, 7, 7, 7, 10, 10, 10)), 1))
                dt_End = DateAdd(DateInterval.Quarter, 1, dt_Start).AddDays(-1) & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.ThisYear
                dt_Start = New Date(Now.Year, 1, 1)
                ' Built directly with a time part, so no string conversion is needed.
                dt_End = New Date(Now.Year, 12, 31, 23, 59, 59)
            Case ViewerSettings.DateOptions.LastYear
                dt_Start = New Date(Now.Year - 1, 1, 1)
                dt_End = New Date(Now.Year - 1, 12, 31, 23, 59, 59)
            Case ViewerSettings.DateOptions.Since
                ' Runs from the picked day's midnight up to the end of today.
                dt_Start = dpSince.Value.ToShortDateString
                dt_End = Now.ToShortDateString & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.Between
                ' Each picker's time is discarded, so picking the same day for both covers that
                ' whole day.
                dt_Start = dpBetween1.Value.ToShortDateString
                dt_End = dpBetween2.Value.ToShortDateString & " 11:59:59 PM"
        End Select
    End Sub
#End Region

#Region "Private methods"
    ''' <summary>
    ''' The argument chooses the value passed to LoadMasterKBCategories: True sends 0 and False
    ''' sends 1. The Load handler passes False.
    ''' </summary>
    Private Sub LoadCategories(ByVal bViolation As Boolean)
        '----- Load the list of categories to display
        Dim s_Message As String = ""
        Dim ds_Temp As DataSet = New DataSet
        Dim s_SQL As String = ""
        cboCategories.Items.Clear()
        ' mDS is replaced here with an empty DataSet; the rows are read from ds_Temp.
        mDS = New DataSet
        If bViolation Then
            s_SQL = "EXEC LoadMasterKBCategories 0"
            If Not DT.SelectFill(s_SQL, "Categories", ds_Temp, s_Message) Then
            End If
        Else
            s_SQL = "EXEC LoadMasterKBCategories 1"
            DT.SelectFill(s_SQL, "Categories", ds_Temp, s_Message)
        End If
        '----- Add the All Categories Choice
        Dim lt As New ListItem
        lt.Text = "All Categories"
        ' Value 0 is the sentinel that CategoryID returns for "All Categories", and
        ' cboCategories_SelectedIndexChanged treats index 0 as "all".
        lt.Value = 0
        cboCategories.Items.Add(lt)
        '----- Load the categories within the dataset
        For Each dr_Temp As DataRow In ds_Temp.Tables("Categories").Rows
            lt = New ListItem
            lt.Text = xNullFunctions.sNull(dr_Temp.Item("CategoryName"))
            lt.Value = xNullFunctions.iNull(dr_Temp.Item("KBCatID"))
            cboCategories.Items.Add(lt)
        Next
        ' Selecting index 0 raises SelectedIndexChanged, which builds the initial item list with
        ' the item combo disabled.
        bChanging = True
        cboCategories.SelectedIndex = 0
        bChanging = False
    End Sub
    Private Sub LoadInspectors()
        Dim ds_Temp As DataSet = New DataSet
        Dim s_Message As String = ""
        Dim s_SQL As String = ""

        'Get sql string
        Dim sSpName = "LoadInspectors"

        If _isMaintenance Then
            sSpName = "LoadMaintenanceInspectors"
        End If

        '----- Load the inspectors
        cboInspectors.Items.Clear()
        '----- Add the All options to the combobox
        Dim lt As New ListItem
        lt.Text = "All Inspectors"
        lt.Value = -1
        cboInspectors.Items.Add(lt)
        lt = New ListItem
        ' The "Me" entry is labeled with the logged-in user's name, but its Value is 0, not an
        ' employee ID.
        lt.Text = "Me (" & gUsr.FirstName & " " & gUsr.LastName & ")"
        lt.Value = 0
        cboInspectors.Items.Add(lt)
        '----- Load the inspectors within the associated combobox
        s_SQL = "EXEC " & sSpName & " " & xNullFunctions.iNull(gUsr.RefID, AllowNull:=False)
        DT.SelectFill(s_SQL, "E", ds_Temp, s_Message)
        For Each dr_Temp As DataRow In ds_Temp.Tables("E").Rows
            lt = New ListItem
            lt.Text = xNullFunctions.sNull(dr_Temp.Item("FullName"))
            ' The ID column is optional. When it is absent, the entry keeps whatever Value a new
            ' ListItem starts with.
            If dr_Temp.Table.Columns.Contains("EmployeeID") Then
                lt.Value = xNullFunctions.iNull(dr_Temp.Item("EmployeeID"))
            End If
            cboInspectors.Items.Add(lt)
        Next
        '----- Select the first user by default
        cboInspectors.SelectedIndex = 0
    End Sub
#End Region

#Region "Local UI controls events"
    Private Sub rdSince_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSince.CheckedChanged
        ' The Since picker can be used only while its radio button is checked. ComputeDates reads
        ' it only in that case.
        dpSince.Enabled = rdSince.Checked
    End Sub
    Private Sub rdBetween_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdBetween.CheckedChanged
        ' Both range pickers are enabled and disabled together with the Between option.
        dpBetween1.Enabled = rdBetween.Checked
        dpBetween2.Enabled = rdBetween.Checked
    End Sub

    Private Sub rdAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdToday.CheckedChanged, _
            rdThisWeek.CheckedChanged, rdThisMonth.CheckedChanged, rdThisQuarter.CheckedChanged, rdThisYear.CheckedChanged, _
            rdYesterday.CheckedChanged, rdLastWeek.CheckedChanged, rdLastMonth.CheckedChanged, rdLastQuarter.CheckedChanged, _
            rdLastYear.CheckedChanged, rdAll.CheckedChanged, rStatus.CheckedChanged, rCreated.CheckedChanged,
            rLastActionDate.CheckedChanged
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Setting DialogResult closes the modal form, and the caller reads the properties
        ' afterwards.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub rdAll_CheckedChanged(sender As Object, e As CloseUpEventArgs) Handles dpSince.CloseUp, dpBetween1.CloseUp,
                                                                                      dpBetween2.CloseUp
    End Sub

    ''' <summary>
    ''' Builds a client or division filter clause from the constructor IDs, with the client taking
    ''' precedence when non-zero, then loads the lists. Categories are loaded first because their
    ''' initial selection fills the item combo.
    ''' </summary>
    Private Sub frmMaintenanceReportOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim reportFilters As String
        If _clientId = 0 Then
            If _divisionId <> 0 Then
                reportFilters = " AND d.DivisionID = " & xNullFunctions.iNull(_divisionId, AllowNull:=False)
            End If
        Else
            reportFilters = " AND c.ClientID = " & xNullFunctions.iNull(_clientId, AllowNull:=False)
        End If
        LoadCategories(bViolation:=False)
        LoadInspectors()

    End Sub

    ''' <summary>
    ''' Rebuilds the item list for the chosen category. "All Items" always comes first and "Other"
    ''' (-1) always comes last.
    ''' </summary>
    Private Sub cboCategories_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCategories.SelectedIndexChanged
        If Not cboCategories.SelectedItem Is Nothing Then
            Dim lt As ListItem = CType(cboCategories.SelectedItem, ListItem)
            Dim lt2 As New ListItem

            Dim ds_Temp As DataSet = New DataSet
            Dim s_Message As String = ""
            Dim s_SQL As String = ""
            '----- Load the items within the sub category
            cboItems.Items.Clear()
            '----- Add the All Item option to the list
            lt2.Text = "All Items"
            ' The "All Items" entry gets no Value here, unlike "Other".
            cboItems.Items.Add(lt2)
            bChanging = True
            cboItems.SelectedItem = lt2
            bChanging = False
            ' Index 0 is "All Categories". No items are queried for it, and the combo is disabled,
            ' leaving only "All Items" and "Other" in the list.
            If cboCategories.SelectedIndex = 0 Then
                cboItems.Enabled = False
            Else
                ' The category's KBCatID is passed to LoadMasterKBItems as a number in the EXEC
                ' text.
                s_SQL = "EXEC LoadMasterKBItems " & xNullFunctions.iNull(lt.Value, AllowNull:=False)
                DT.SelectFill(s_SQL, "Items", ds_Temp, s_Message)
                For Each dr_Temp As DataRow In ds_Temp.Tables("Items").Rows
                    lt2 = New ListItem
                    lt2.Text = xNullFunctions.sNull(dr_Temp.Item("ItemName"))
                    lt2.Value = xNullFunctions.iNull(dr_Temp.Item("KBItemID"))
                    cboItems.Items.Add(lt2)
                Next
                cboItems.Enabled = True
            End If
            '---- Add the other
            lt2 = New ListItem
            lt2.Text = "Other"
            lt2.Value = -1
            cboItems.Items.Add(lt2)
        Else
            ' With no category selected, the item list is left as it was and only disabled.
            cboItems.Enabled = False
        End If
    End Sub

    Private Sub rAll_CheckedChanged(sender As Object, e As EventArgs) Handles rAll.CheckedChanged, rSelected.CheckedChanged
        ' Handles both rAll and rSelected, so the individual status checkboxes are usable only
        ' when "Selected" is chosen. StatusAll reports the rAll choice on its own.
        pnlMain.Enabled = rSelected.Checked
    End Sub

    Private Sub chkShowLatestAction_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowLatestAction.CheckedChanged
        ' The panel's options apply only when only the latest action is shown.
        pnlVLog.Enabled = chkShowLatestAction.Checked
    End Sub

    Private Sub chkLastStatusChangeOrLetter_CheckedChanged(sender As Object, e As EventArgs) Handles chkLastStatusChangeOrLetter.CheckedChanged
        ' The person option is available only while last status change or letter is checked.
        chkLastActionPerson.Enabled = chkLastStatusChangeOrLetter.Checked
    End Sub
#End Region

End Class
