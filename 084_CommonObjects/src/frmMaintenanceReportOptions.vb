' Shows a modal options dialog for a maintenance report and hands the user's choices to the caller
' through properties that it reads after the dialog closes. The constructor takes a client and a
' division. Load turns them into a SQL filter for the vendor list, then fills the vendor,
' category, inspector, invoiced and assigned-to combo boxes from the database. Picking a category
' refills the item list for that category. The date radio buttons become a concrete start and end
' through ComputeDates each time StartDate or EndDate is read. Every property reads its control at
' call time, and OK and Cancel only set DialogResult.
Imports ViewerSettings
Imports AlmeVo
Imports System.Drawing.Color
Imports Common_Database.ItemFunctions
Imports Common_Database.AdapterClasses
Imports Common_Database.ColorFunctions

Public Class frmMaintenanceReportOptions
    ''' <summary>
    ''' Holds the range from the last ComputeDates run. StartDate and EndDate rewrite both fields on
    ''' every read, so the Today defaults only show until the first read.
    ''' </summary>
    Private dt_Start As Date = Today, dt_End As Date = Today
    ''' <summary>
    ''' Raised to True around selection changes made in code. LoadVendors saves and restores its
    ''' earlier value rather than clearing it, so guarded sections can nest.
    ''' </summary>
    Private bChanging As Boolean
    ''' <summary>
    ''' Set once by the constructor. Load reads them to build the vendor WHERE fragment, and a
    ''' nonzero client takes precedence over the division.
    ''' </summary>
    Private _clientId, _divisionId As Integer
    ''' <summary>
    ''' Replaced with a new, empty DataSet each time LoadCategories runs. The category rows
    ''' themselves go into a local DataSet.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Always True, so LoadInspectors always calls the maintenance inspector procedure rather than
    ''' the general one.
    ''' </summary>
    Private ReadOnly _isMaintenance As Boolean = True

    ''' <summary>
    ''' The ids are stored before InitializeComponent. The combo boxes that depend on the database
    ''' are filled later in Load, not here.
    ''' </summary>
    Public Sub New(ClientId As Integer, DivisionId As Integer)
        _clientId = ClientId
        _divisionId = DivisionId

        InitializeComponent()

        cboSortOrder.Properties.Items.Clear()
        cboSortOrder.Properties.Items.Add("Ascending")
        cboSortOrder.Properties.Items.Add("Descending")
        ' Index 1 is "Descending", so a new dialog defaults to descending. SortOrder returns this
        ' index directly.
        cboSortOrder.SelectedIndex = 1

    End Sub

    ''' <summary>
    ''' When rAll is checked, rAll_CheckedChanged disables pnlMain. This and the check box
    ''' properties below read their controls at call time, so the caller reads them after ShowDialog
    ''' returns and while the form still exists.
    ''' </summary>
    Public ReadOnly Property StatusAll As Boolean
        Get
            Return rAll.Checked
        End Get
    End Property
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
    Public ReadOnly Property StatusServiceRequests As Boolean
        Get
            Return chkServiceRequests.Checked
        End Get
    End Property
    Public ReadOnly Property ShowRequiredAction As Boolean
        Get
            Return chkShowRequired.Checked
        End Get
    End Property
    Public ReadOnly Property IncludePictures As Boolean
        Get
            Return chkIncludePictures.Checked
        End Get
    End Property
    Public ReadOnly Property ShowOnlyLatestAction As Boolean
        Get
            Return chkShowLatestAction.Checked
        End Get
    End Property
    Public ReadOnly Property ShowNonBoardOK As Boolean
        Get
            Return chkShowNonBoardOK.Checked
        End Get
    End Property
    ''=================================================================
    ''
    ''=================================================================
    Public Property InvoicedValue As Integer
        Set(ByVal value As Integer)

            ' Selects the first item whose Value equals the argument and leaves the selection
            ' unchanged if none matches. The items are added in Load, so a value set before the
            ' form loads matches nothing, and LoadInvoicedOptions then selects index 0.
            For Each li As ListItem In cmbMaintInvoice.Items
                If li.Value = value Then
                    cmbMaintInvoice.SelectedItem = li
                    Exit For
                End If
            Next

        End Set
        Get
            ' Returns 0 (the "All Items" code) when nothing is selected. Otherwise it returns the
            ' code of the selected item: -1 for not invoiced or 1 for invoiced.
            If cmbMaintInvoice.SelectedItem IsNot Nothing Then
                Return CType(cmbMaintInvoice.SelectedItem, ListItem).Value
            Else
                Return 0
            End If
        End Get
    End Property
    ''=================================================================
    ''
    ''=================================================================
    Public Property AssignedToValue As Integer
        Set(ByVal value As Integer)

            ' Works like InvoicedValue. 0 selects "All Employees", -1 selects "All Unassigned",
            ' and any other value must equal an employee ID loaded in
            ' LoadMaintenanceCompanyEmployees to take effect.
            For Each li As ListItem In cmbAssignedTo.Items
                If li.Value = value Then
                    cmbAssignedTo.SelectedItem = li
                    Exit For
                End If
            Next

        End Set
        Get
            ' Falls back to 0, which is the "All Employees" code, when no entry is selected.
            If cmbAssignedTo.SelectedItem IsNot Nothing Then
                Return CType(cmbAssignedTo.SelectedItem, ListItem).Value
            Else
                Return 0
            End If
        End Get
    End Property
    ''=================================================================
    ''
    ''=================================================================
    Public ReadOnly Property CategoryID As Integer
        Get
            ' Expects a selection to exist; LoadCategories selects index 0. "All Categories" gives
            ' 0, and any other entry gives its KBCatID.
            Return TryCast(cboCategories.SelectedItem, ListItem).Value
        End Get
    End Property
    ''=================================================================
    ''
    ''=================================================================
    Public ReadOnly Property ItemID As Integer
        Get
            ' The "All Items" entry is added without a Value, the "Other" entry carries -1, and
            ' the entries in between carry their KBItemID.
            Return TryCast(cboItems.SelectedItem, ListItem).Value
        End Get
    End Property
    ''=================================================================
    ''
    ''=================================================================
    Public ReadOnly Property InspectorID As Integer
        Get
            ' Gives -1 for "All Inspectors" and the current user's RefID for the "Me" entry. Other
            ' entries give their EmployeeID when the procedure returned that column.
            Return TryCast(cboInspectors.SelectedItem, ListItem).Value
        End Get
    End Property
    ''=================================================================
    ''
    ''=================================================================
    Public ReadOnly Property VendorID As Integer
        Get
            ' Starts at 0 so that an empty selection returns 0. That is also the value of the "All
            ' Unassigned" entry, while "All Vendors" is -1.
            Dim vendorValue As Integer = 0
            If Not cboVendors.SelectedItem Is Nothing Then
                vendorValue = TryCast(cboVendors.SelectedItem, ListItem).Value
            End If
            Return vendorValue
        End Get
    End Property
    ''=================================================================
    ''
    ''=================================================================
    Public ReadOnly Property DateOption As DateOptions
        Get
            ' The first checked button in this order wins. If none is checked, the getter ends
            ' without a Return, so Visual Basic returns the enum's zero value.
            If rdAll.Checked Then
                Return DateOptions.All
            ElseIf rdToday.Checked Then
                Return DateOptions.Today
            ElseIf rdThisWeek.Checked Then
                Return DateOptions.ThisWeek
            ElseIf rdThisMonth.Checked Then
                Return DateOptions.ThisMonth
            ElseIf rdThisQuarter.Checked Then
                Return DateOptions.ThisQuarter
            ElseIf rdThisYear.Checked Then
                Return DateOptions.ThisYear
            ElseIf rdYesterday.Checked Then
                Return DateOptions.Yesterday
            ElseIf rdLastWeek.Checked Then
                Return DateOptions.LastWeek
            ElseIf rdLastMonth.Checked Then
                Return DateOptions.LastMonth
            ElseIf rdLastQuarter.Checked Then
                Return DateOptions.LastQuarter
            ElseIf rdLastYear.Checked Then
                Return DateOptions.LastYear
            ElseIf rdSince.Checked Then
                Return DateOptions.Since
            ElseIf rdBetween.Checked Then
                Return DateOptions.Between
            End If
        End Get
    End Property
    ''=================================================================
    ''
    ''=================================================================
    Public ReadOnly Property DateFromOption As DateFromOptions
        Get
            ' Chooses which date column the range applies to. As with DateOption, no checked
            ' button means the enum's zero value is returned.
            If rStatus.Checked Then
                Return DateFromOptions.LastStatusDate
            ElseIf rCreated.Checked Then
                Return DateFromOptions.CreatedDate
            ElseIf rLastActionDate.Checked Then
                Return DateFromOptions.LastActionDate
            End If

        End Get
    End Property
    ''=================================================================
    '' Computed from DateOption
    ''=================================================================
    Public ReadOnly Property StartDate As Date
        Get
            ' Recomputes on every read, so relative options such as Today or This Week use the
            ' clock at the moment of the call.
            ComputeDates()
            Return dt_Start
        End Get
    End Property
    ''=================================================================
    '' Computed from DateOption
    ''=================================================================
    Public ReadOnly Property EndDate As Date
        Get
            ' Calls ComputeDates again rather than reusing the value StartDate produced.
            ComputeDates()
            Return dt_End
        End Get
    End Property
    ''=================================================================
    ''
    ''=================================================================
    Private Sub ComputeDates()
        ' Each start is a date converted to its short date string and implicitly back to a Date,
        ' which drops the time of day. Each end is a last day concatenated with " 11:59:59 PM" and
        ' converted back to a Date. A Date at midnight converts to a string holding only the date,
        ' so the appended time gives a valid value. For the 17th, Today yields the 17th at
        ' midnight through the 17th at 11:59:59 PM.
        Select Case DateOption
            Case DateOptions.All
                ' Uses the SQL Server datetime limits so that the "All" range covers every
                ' storable value.
                dt_Start = SqlTypes.SqlDateTime.MinValue
                dt_End = SqlTypes.SqlDateTime.MaxValue
            Case DateOptions.Today
                dt_Start = Now.ToShortDateString
                dt_End = dt_Start & " 11:59:59 PM"
            Case DateOptions.Yesterday
                ' Moves the current moment back one day before dropping the time. On the 1st of a
                ' month this yields the last day of the previous month.
                dt_Start = DateAdd(DateInterval.Day, -1, Now).ToShortDateString
                dt_End = dt_Start & " 11:59:59 PM"
            Case DateOptions.ThisWeek
                ' Weekday with Sunday as first day gives 1 for Sunday through 7 for Saturday, so
                ' subtracting one less than it lands on the Sunday that starts the current week.
                ' For Wednesday the 17th, Weekday is 4, giving Sunday the 14th, and the end below
                ' is Saturday the 20th at 11:59:59 PM.
                dt_Start = (DateAdd(DateInterval.Day, (1 - Weekday(Now, FirstDayOfWeek.Sunday)), Now)).ToShortDateString
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Day, 7, dt_Start)) & " 11:59:59 PM"
            Case DateOptions.LastWeek
                ' This uses This Week's Sunday start, moved back seven days. For Wednesday the
                ' 17th it gives Sunday the 7th through Saturday the 13th.
                dt_Start = (DateAdd(DateInterval.Day, -7, DateAdd(DateInterval.Day, (1 - Weekday(Now, FirstDayOfWeek.Sunday)), Now))).ToShortDateString
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Day, 7, dt_Start)) & " 11:59:59 PM"
            Case DateOptions.ThisMonth
                ' The end adds one month to the 1st and steps back one day. For March that is
                ' April 1 minus one day, which is March 31.
                dt_Start = New Date(Now.Year, Now.Month, 1).ToShortDateString
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, dt_Start)) & " 11:59:59 PM"
            Case DateOptions.LastMonth
                ' Steps one month back from the 1st of the current month. In January this gives
                ' December 1 of the previous year, and the end becomes December 31.
                dt_Start = DateAdd(DateInterval.Month, -1, New Date(Now.Year, Now.Month, 1)).ToShortDateString
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, dt_Start)) & " 11:59:59 PM"
            Case DateOptions.ThisQuarter
                ' Choose maps months 1 to 12 to the first month of their quarter. May is 5, which
                ' maps to 4, so the start is April 1 and the end is July 1 minus one day, June 30.
                dt_Start = New Date(Now.Year, CInt(Choose(Now.Month, 1, 1, 1, 4, 4, 4, 7, 7, 7, 10, 10, 10)), 1).ToShortDateString
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Quarter, 1, dt_Start)) & " 11:59:59 PM"
            Case DateOptions.LastQuarter
                ' Starts from this quarter's first day and steps back one quarter. In February
                ' that is January 1 minus a quarter, which gives October 1 through December 31 of
                ' the previous year.
                dt_Start = DateAdd(DateInterval.Quarter, -1, New Date(Now.Year, CInt(Choose(Now.Month, 1, 1, 1, 4, 4, 4, 7, 7, 7, 10, 10, 10)), 1)).ToShortDateString
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Quarter, 1, dt_Start)) & " 11:59:59 PM"
            Case DateOptions.ThisYear
                dt_Start = New Date(Now.Year, 1, 1).ToShortDateString
                ' The last day is built directly as December 31 instead of adding a year and
                ' stepping back.
                dt_End = New Date(Now.Year, 12, 31) & " 11:59:59 PM"
            Case DateOptions.LastYear
                dt_Start = New Date(Now.Year - 1, 1, 1).ToShortDateString
                dt_End = New Date(Now.Year - 1, 12, 31) & " 11:59:59 PM"
            Case DateOptions.Since
                ' Only the date of the Since picker is used. The end is the end of today.
                dt_Start = dpSince.Value.ToShortDateString
                dt_End = Now.ToShortDateString & " 11:59:59 PM"
            Case DateOptions.Between
                ' Both pickers lose their time of day, and the second picker's date is extended to
                ' 11:59:59 PM so the whole last day is included.
                dt_Start = dpBetween1.Value.ToShortDateString
                dt_End = dpBetween2.Value.ToShortDateString & " 11:59:59 PM"
        End Select
    End Sub
    ''=================================================================
    ''
    ''=================================================================
    Private Sub LoadInvoicedOptions()

        ' Fixed codes: 0 means all, -1 means not invoiced and 1 means invoiced. InvoicedValue
        ' matches on these, and the combo box is not cleared first.
        Dim li As ListItem

        li = New ListItem
        li.Text = "All Items"
        li.Value = 0
        cmbMaintInvoice.Items.Add(li)

        li = New ListItem
        li.Text = "Not Invoiced"
        li.Value = -1
        cmbMaintInvoice.Items.Add(li)

        li = New ListItem
        li.Text = "Invoiced"
        li.Value = 1
        cmbMaintInvoice.Items.Add(li)

        cmbMaintInvoice.SelectedIndex = 0

    End Sub
    ''=================================================================
    ''
    ''=================================================================
    Private Sub LoadCategories(bViolation As Boolean)
        ' bViolation picks the procedure argument: True passes 0 and False passes 1. Load passes
        ' False. The message text returned by SelectFill is not read.
        Dim Results As String = ""
        Dim ds As New DataSet
        Dim SQLString As String = ""

        cboCategories.Items.Clear()

        mDS = New DataSet
        If bViolation Then
            SQLString = "EXEC LoadMasterKBCategories 0"
            If Not DT.SelectFill(SQLString, "Categories", ds, Results) Then
                ''do nothing for now
            End If
        Else
            SQLString = "EXEC LoadMasterKBCategories 1"
            DT.SelectFill(SQLString, "Categories", ds, Results)
        End If
        Dim li As New ListItem
        'populate list with master KB categories
        li.Text = "All Categories"
        li.Value = 0
        cboCategories.Items.Add(li)
        Dim dr As DataRow
        ' Database categories follow "All Categories", so index 0 always means no category filter.
        ' sNull and iNull convert the column values before they are stored.
        For Each dr In ds.Tables("Categories").Rows
            li = New ListItem
            li.Text = sNull(dr("CategoryName"))
            li.Value = iNull(dr("KBCatID"))

            cboCategories.Items.Add(li)
        Next

        ' Selecting index 0 raises cboCategories_SelectedIndexChanged. That handler resets
        ' cboItems to "All Items" and disables it.
        bChanging = True
        cboCategories.SelectedIndex = 0
        bChanging = False

        Exit Sub
    End Sub
    ''=================================================================
    ''
    ''=================================================================
    Private Sub LoadInspectors()
        ' Builds the inspector list in a fixed order: "All Inspectors" (-1), then "Me" with the
        ' current user's RefID, then the rows from the database.
        Dim Results As String = ""
        Dim ds As New DataSet
        Dim SQLString As String = ""
        Dim li As ListItem
        Dim strProcedure As String = ""

        cboInspectors.Items.Clear()

        'Add the "All" item
        li = New ListItem
        li.Text = "All Inspectors"
        li.Value = -1
        cboInspectors.Items.Add(li)

        'Add the "Me" item
        li = New ListItem
        li.Text = "Me (" & gUsr.FirstName & " " & gUsr.LastName & ")"
        li.Value = gUsr.RefID
        cboInspectors.Items.Add(li)

        strProcedure = "LoadInspectors"
        If _isMaintenance Then
            strProcedure = "LoadMaintenanceInspectors"
        End If

        ' The current user's RefID is passed to the procedure as its only argument.
        SQLString = "EXEC " & strProcedure & " " & iNull(gUsr.RefID)
        DT.SelectFill(SQLString, "E", ds, Results)

        Dim dr As DataRow
        For Each dr In ds.Tables("E").Rows
            li = New ListItem
            li.Text = sNull(dr("FullName"))
            'LoadInspectors returns InspectorID column
            'LoadMaintenanceInspectors returns EmployeeID column
            If dr.Table.Columns.Contains("EmployeeID") Then
                li.Value = iNull(dr("EmployeeID"))
            End If
            cboInspectors.Items.Add(li)
        Next

        ' Index 0, "All Inspectors", is the default.
        cboInspectors.SelectedIndex = 0

    End Sub
    ''=================================================================
    ''
    ''=================================================================
    Private Sub LoadMaintenanceCompanyEmployees()

        ' Fills the assigned-to list with 0 for all employees and -1 for unassigned, then one
        ' entry per row holding the employee's ID and Name.
        Dim strResults As String = ""
        Dim ds As New DataSet
        Dim strSQL As String = ""

        cmbAssignedTo.Items.Clear()

        Dim li As New ListItem
        li.Text = "All Employees"
        li.Value = 0
        cmbAssignedTo.Items.Add(li)

        li = New ListItem
        li.Text = "All Unassigned"
        li.Value = -1
        cmbAssignedTo.Items.Add(li)

        strSQL = "EXEC LoadMaintenanceCompanyEmployees"
        ' Employee rows are added only when SelectFill reports success. On failure the two fixed
        ' entries remain, and index 0 is still selected.
        If DT.SelectFill(strSQL, "C", ds, strResults) Then

            For Each dr As DataRow In ds.Tables("C").Rows
                li = New ListItem(sNull(dr("Name")), iNull(dr("ID")))
                cmbAssignedTo.Items.Add(li)
            Next
        End If
        cmbAssignedTo.SelectedIndex = 0


    End Sub
    ''=================================================================
    ''
    ''=================================================================
    Private Sub LoadVendors(wc As String, SelectedVendorID As Integer)

        ' wc is inserted between the fixed WHERE conditions and ORDER BY, and an empty string adds
        ' no filter. SelectedVendorID chooses the entry to preselect: 0 picks "All Unassigned",
        ' and other values pick the matching vendor or fall back to "All Vendors".
        Dim Results As String = ""
        Dim ds As New DataSet
        Dim SQLString As String = ""
        Dim li As ListItem

        Dim iSelectedIndex, iCounter As Integer
        Dim bChangingTemp As Boolean

        iSelectedIndex = 0
        cboVendors.Items.Clear()

        'Add the "All" item
        li = New ListItem
        li.Text = "All Vendors"
        li.Value = -1
        cboVendors.Items.Add(li)

        'Add the "All Unassigned" item
        li = New ListItem
        li.Text = "All Unassigned"
        li.Value = 0
        cboVendors.Items.Add(li)

        ' DISTINCT lists each vendor once, even if it has many problems. Only vendors with at
        ' least one non-deleted maintenance problem appear. The display name is CompanyName
        ' followed by " - " and the Location when the location is not empty.
        SQLString = "SELECT DISTINCT v.CompanyName + CASE WHEN ISNULL(v.Location, '') <> '' THEN ' - ' + ISNULL(v.Location, '') ELSE '' END AS Vendor, " &
                                  "v.VendorID " &
                    "FROM Vendors v INNER JOIN MaintenanceProblems p ON v.VendorID = p.VendorID " &
                      "INNER JOIN Clients c ON p.ClientID = c.ClientID " &
                      "LEFT JOIN Divisions d ON c.DivisionID = d.DivisionID " &
                    "WHERE v.IsDeleted = 0 AND p.IsDeleted = 0 " &
                      wc &
                    "ORDER BY v.CompanyName + CASE WHEN ISNULL(v.Location, '') <> '' THEN ' - ' + ISNULL(v.Location, '') ELSE '' END"
        If DT.SelectFill(SQLString, "Vendors", ds, Results) = True Then
            For Each dr As DataRow In ds.Tables("Vendors").Rows
                Dim vendorItem = New ListItem(sNull(dr("Vendor")), iNull(dr("VendorID")))
                cboVendors.Items.Add(vendorItem)

                ' Only database rows are compared, so Load's -1 matches no row and leaves
                ' iSelectedIndex at 0, which is "All Vendors". If several rows match, the last one
                ' wins.
                If vendorItem.Value = SelectedVendorID Then
                    iSelectedIndex = cboVendors.Items.Count - 1
                End If
            Next
        End If

        ' Saves the caller's flag so that a LoadVendors call made inside another guarded section
        ' does not clear that section's guard on exit.
        bChangingTemp = bChanging
        bChanging = True

        ' 0 is handled separately and goes to index 1, the fixed "All Unassigned" entry, without
        ' depending on the loop.
        If SelectedVendorID = 0 Then
            cboVendors.SelectedIndex = 1
        Else
            cboVendors.SelectedIndex = iSelectedIndex
        End If

        bChanging = bChangingTemp
    End Sub
    ''=================================================================
    ''
    ''=================================================================
    Private Sub rdSince_CheckedChanged(sender As Object, e As EventArgs) Handles rdSince.CheckedChanged

        ' The Since picker is editable only while its radio button is checked, because
        ' ComputeDates reads it only for that option.
        dpSince.Enabled = rdSince.Checked

    End Sub
    ''=================================================================
    ''
    ''=================================================================
    Private Sub rdBetween_CheckedChanged(sender As Object, e As EventArgs) Handles rdBetween.CheckedChanged

        ' Both Between pickers follow the Between radio button together.
        dpBetween1.Enabled = rdBetween.Checked
        dpBetween2.Enabled = rdBetween.Checked

    End Sub
    ''=================================================================
    ''
    ''=================================================================
    Private Sub rdAll_CheckedChanged(sender As Object, e As EventArgs) Handles rdThisWeek.CheckedChanged,
                                                               rdThisYear.CheckedChanged, rdThisQuarter.CheckedChanged, rdThisMonth.CheckedChanged,
                                                               rdToday.CheckedChanged, rdLastWeek.CheckedChanged,
                                                               rdLastYear.CheckedChanged, rdLastQuarter.CheckedChanged, rdLastMonth.CheckedChanged,
                                                               rdAll.CheckedChanged, rdYesterday.CheckedChanged,
                                                               rStatus.CheckedChanged,
                                                               rLastActionDate.CheckedChanged, rCreated.CheckedChanged

    End Sub
    ''=================================================================
    ''
    ''=================================================================
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Setting DialogResult on a form shown with ShowDialog closes it and returns OK to the
        ' caller, which then reads the properties.
        DialogResult = DialogResult.OK
    End Sub
    ''=================================================================
    ''
    ''=================================================================
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub
    ''=================================================================
    ''
    ''=================================================================
    Private Sub rdAll_CheckedChanged(sender As Object, e As DevExpress.XtraEditors.Controls.CloseUpEventArgs) _
        Handles dpBetween1.CloseUp, dpBetween2.CloseUp, dpSince.CloseUp
    End Sub
    ''=================================================================
    ''
    ''=================================================================
    Private Sub frmMaintenanceReportOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The filter precedence is client first, then division, then none. A client id of 0 with a
        ' division of 3 filters on d.DivisionID, while any nonzero client id ignores the division.
        Dim wc As String = ""

        If _clientId = 0 Then
            If _divisionId = 0 Then
                wc = ""
            Else
                wc = " AND d.DivisionID = " & xNullFunctions.iNull(_divisionId, 1, True)
            End If
        Else
            wc = " AND c.ClientID = " & xNullFunctions.iNull(_clientId, 1, True)
        End If

        'don't preselect a vendor
        LoadVendors(wc, -1)
        ' LoadCategories selects "All Categories", which also resets and disables the item list
        ' through the category handler.
        LoadCategories(False)
        LoadInspectors()
        LoadInvoicedOptions()
        LoadMaintenanceCompanyEmployees()

    End Sub
    ''=================================================================
    ''
    ''=================================================================
    Private Sub cboCategories_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles cboCategories.SelectedIndexChanged
        ' Rebuilds cboItems on every category change. "All Items" always comes first and is
        ' selected under bChanging.
        If cboCategories.SelectedItem Is Nothing = False Then
            Dim li As ListItem = CType(cboCategories.SelectedItem, ListItem)
            Dim liNew As ListItem
            Dim Results As String = ""
            Dim ds As New DataSet
            Dim SQLString As String = ""

            cboItems.Items.Clear()
            liNew = New ListItem
            liNew.Text = "All Items"
            cboItems.Items.Add(liNew)
            bChanging = True
            cboItems.SelectedItem = liNew
            bChanging = False

            ' Index 0 is "All Categories". It leaves only "All Items" in the list and disables it,
            ' so ItemID then returns that entry's unset Value.
            If cboCategories.SelectedIndex = 0 Then
                cboItems.Enabled = False
                Exit Sub
            End If

            ' Passes the selected category's KBCatID to the procedure. The rows follow "All
            ' Items", and "Other" (-1) is appended last.
            SQLString = "EXEC LoadMasterKBItems " & iNull(li.Value)

            DT.SelectFill(SQLString, "Items", ds, Results)
            For Each dr As DataRow In ds.Tables("Items").Rows
                liNew = New ListItem
                liNew.Text = sNull(dr("ItemName"))
                liNew.Value = iNull(dr("KBItemID"))
                cboItems.Items.Add(liNew)
            Next

            cboItems.Enabled = True
            liNew = New ListItem
            liNew.Text = "Other"
            liNew.Value = -1
            cboItems.Items.Add(liNew)

        Else
            ' With no category selected, the item list is disabled but not cleared.
            cboItems.Enabled = False
        End If
    End Sub
    ''=================================================================
    ''
    ''=================================================================
    Private Sub rAll_CheckedChanged(sender As Object, e As EventArgs) _
        Handles rAll.CheckedChanged, rSelected.CheckedChanged
        ' Both radio buttons share this handler, so the status panel is editable exactly while
        ' rSelected is checked.
        pnlMain.Enabled = rSelected.Checked
    End Sub
    ''=================================================================
    ''
    ''=================================================================
    Public Property SortOrder As Integer
        Set(ByVal intdex As Integer)
            ' Takes the combo box index directly: 0 is ascending and 1 is descending.
            cboSortOrder.SelectedIndex = intdex
        End Set
        Get
            ' An empty selection is reported as 1, so the default order stays descending.
            If cboSortOrder.SelectedIndex = -1 Then
                Return 1
            End If
            Return cboSortOrder.SelectedIndex
        End Get
    End Property
End Class
