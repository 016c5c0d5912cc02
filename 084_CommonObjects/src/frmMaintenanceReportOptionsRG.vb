' A dialog that collects filter settings for a maintenance report: vendor, category and item,
' inspector, invoiced state, assigned employee, status check boxes, which date to filter on, and
' sort order. Each drop-down is filled from the database through Globals.DT.SelectFill and starts
' with fixed "All ..." entries whose sentinel values (0 or -1) callers read back through the
' integer properties. LoadDropDowns fills every list and sets alreadyLoaded so the Load event does
' not refill them. Because the property setters search the filled items by Value, a caller must
' load the lists before setting selections. Choosing a category rebuilds the item list.
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports SharedObjects

Public Class frmMaintenanceReportOptionsRG

    ''' <summary>
    ''' Raised to True while code changes a combo selection itself; LoadVendors saves and restores
    ''' the previous value instead of forcing it back to False.
    ''' </summary>
    Private bChanging As Boolean
    Private mDS As DataSet
    ''' <summary>
    ''' ReadOnly and initialised to True, and the constructor shown does not change it, so
    ''' LoadInspectors always runs LoadMaintenanceInspectors.
    ''' </summary>
    Private ReadOnly _isMaintenance As Boolean = True
    ''' <summary>
    ''' Set by LoadDropDowns so that a caller who loads the lists and preselects values before
    ''' showing the form does not have them wiped by the Load handler.
    ''' </summary>
    Private alreadyLoaded As Boolean = False

    ''' <summary>
    ''' Values read back through InvoicedValue: 0 means no invoice filter, -1 not invoiced, 1
    ''' invoiced.
    ''' </summary>
    Private Sub LoadInvoicedOptions()
        Dim li As ListItem

        cmbMaintInvoice.Items.Clear()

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

    ''' <summary>
    ''' bViolation picks the stored procedure argument: True passes 0 and False passes 1. "All
    ''' Categories" (Value 0) is always added, so the list is never empty even when the query fails.
    ''' </summary>
    Private Sub LoadCategories(bViolation As Boolean)
        Dim ds As New DataSet
        Dim mstrErrorMessage As String = ""
        Dim sSQL As String = ""
        Dim li As ListItem

        cboCategories.Items.Clear()
        mDS = New DataSet() 'sets to new
        If bViolation Then
            sSQL = "EXEC LoadMasterKBCategories 0"
            If Globals.DT.SelectFill(sSQL, "Categories", ds, mstrErrorMessage) Then
            Else
            End If
        Else
            sSQL = "EXEC LoadMasterKBCategories 1"
            Globals.DT.SelectFill(sSQL, "Categories", ds, mstrErrorMessage)
        End If

        li = New ListItem
        li.Text = "All Categories"
        li.Value = 0
        cboCategories.Items.Add(li)

        ' A failed SelectFill leaves no "Categories" table, so the check avoids a null table and
        ' the list keeps only the "All" entry.
        If ds.Tables.Contains("Categories") Then
            For Each row As DataRow In ds.Tables("Categories").Rows

                li = New ListItem
                li.Text = xNullFunctions.sNull(row("CategoryName"))
                li.Value = xNullFunctions.iNull(row("KBCatID"))
                cboCategories.Items.Add(li)
            Next
        End If

        ' Selecting index 0 raises cboCategories_SelectedIndexChanged, which resets cboItems to
        ' "All Items" plus "Other" and disables it.
        bChanging = True
        cboCategories.SelectedIndex = 0
        bChanging = False

    End Sub

    ''' <summary>
    ''' The first two entries are sentinels: -1 for all inspectors and 0 for the signed-in user,
    ''' whose name is shown in the text. The rest come from the stored procedure, called with the
    ''' user's RefID.
    ''' </summary>
    Private Sub LoadInspectors()
        Dim li As ListItem
        Dim sErrorMessage As String = ""
        ' This local DataSet hides the mDS field, so loading inspectors leaves the field
        ' untouched.
        Dim mDS As New DataSet
        Dim cmdString As String = ""
        Dim routine As String = "LoadInspectors"

        cboInspectors.Items.Clear()

        li = New ListItem
        li.Text = "All Inspectors"
        li.Value = -1
        cboInspectors.Items.Add(li)

        li = New ListItem
        li.Text = "Me (" & SharedObjects.Globals.gUsr.FirstName & " " & SharedObjects.Globals.gUsr.LastName & ")"
        li.Value = 0
        cboInspectors.Items.Add(li)

        If _isMaintenance Then
            routine = "LoadMaintenanceInspectors"
        End If

        cmdString = "EXEC " & routine & " " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)

        If Globals.DT.SelectFill(cmdString, "E", mDS, sErrorMessage) Then

            For Each Row As DataRow In mDS.Tables("E").Rows
                li = New ListItem
                li.Text = xNullFunctions.sNull(Row("FullName"))
                ' When the result has no EmployeeID column, the row is still listed, but its Value
                ' is not set here.
                If Row.Table.Columns.Contains("EmployeeID") Then
                    li.Value = xNullFunctions.iNull(Row("EmployeeID"))
                End If
                cboInspectors.Items.Add(li)
            Next
        End If

        cboInspectors.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Uses the opposite sentinels to LoadVendors: here 0 is all employees and -1 is unassigned,
    ''' which AssignedToValue returns unchanged.
    ''' </summary>
    Private Sub LoadMaintenanceCompanyEmployees()
        Dim mDS As New DataSet
        Dim mstrErrorMessage As String = ""
        Dim li As ListItem
        Dim cmd As String = ""

        cmbAssignedTo.Items.Clear()

        li = New ListItem
        li.Text = "All Employees"
        li.Value = 0
        cmbAssignedTo.Items.Add(li)

        li = New ListItem
        li.Text = "All Unassigned"
        li.Value = -1
        cmbAssignedTo.Items.Add(li)

        'just get from maintenanceCompanyEmployees
        cmd = "EXEC LoadMaintenanceCompanyEmployees"
        If Globals.DT.SelectFill(cmd, "C", mDS, mstrErrorMessage) Then
            For Each row As DataRow In mDS.Tables("C").Rows
                li = New ListItem(xNullFunctions.sNull(row("Name")), xNullFunctions.iNull(row("ID")))
                cmbAssignedTo.Items.Add(li)
            Next
        End If
        cmbAssignedTo.SelectedIndex = 0


    End Sub

    ''' <summary>
    ''' wc is pasted as raw SQL right after "p.IsDeleted = 0 " and directly before ORDER BY, so it
    ''' must start with a condition joiner such as AND and end with a space. SelectedVendorID 0
    ''' selects "All Unassigned", a vendor ID found in the results selects that vendor, and anything
    ''' else (including -1) leaves selI at 0, which is "All Vendors".
    ''' </summary>
    Private Sub LoadVendors(wc As String, SelectedVendorID As Integer)
        Dim mDS As New DataSet
        Dim mstrErrorMessage As String = ""
        Dim li As ListItem
        Dim v As Boolean
        Dim selI As Integer = 0
        Dim query As String = ""

        cboVendors.Items.Clear()

        li = New ListItem
        li.Text = "All Vendors"
        li.Value = -1
        cboVendors.Items.Add(li)

        li = New ListItem
        li.Text = "All Unassigned"
        li.Value = 0
        cboVendors.Items.Add(li)

        ' Only vendors that have at least one undeleted maintenance problem are listed. The label
        ' is CompanyName, followed by " - " and Location when Location is not blank. The ORDER BY
        ' repeats the whole expression because SELECT DISTINCT allows only ordering by items in
        ' the select list.
        query = "SELECT DISTINCT v.CompanyName + CASE WHEN ISNULL(v.Location, '') <> '' THEN ' - ' + " &
                "ISNULL(v.Location, '') ELSE '' END AS Vendor, v.VendorID " &
                "FROM Vendors v " &
                "INNER JOIN MaintenanceProblems p ON v.VendorID = p.VendorID " &
                "INNER JOIN Clients c ON p.ClientID = c.ClientID " &
                "LEFT JOIN Divisions d ON c.DivisionID = d.DivisionID " &
                "WHERE v.IsDeleted = 0 AND p.IsDeleted = 0 " & wc &
                "ORDER BY v.CompanyName + CASE WHEN ISNULL(v.Location, '') <> '' THEN ' - ' + " &
                "ISNULL(v.Location, '') ELSE '' END"

        If Globals.DT.SelectFill(query, "Vendors", mDS, mstrErrorMessage) Then
            For Each dr As DataRow In mDS.Tables("Vendors").Rows
                li = New ListItem(xNullFunctions.sNull(dr("Vendor")), xNullFunctions.iNull(dr("VendorID")))
                cboVendors.Items.Add(li)
                ' Matches only rows from the query, because the two sentinel items were added
                ' before the loop.
                If li.Value = SelectedVendorID Then
                    selI = cboVendors.Items.Count - 1
                End If
            Next
        End If

        ' Saves the caller's flag so that a call made while bChanging is already True does not
        ' clear it on exit.
        v = bChanging
        bChanging = True

        If SelectedVendorID = 0 Then
            cboVendors.SelectedIndex = 1
        Else
            cboVendors.SelectedIndex = selI
        End If

        bChanging = v
    End Sub
#Region " Properties "
    Public Property ShowRequiredAction As Boolean
        Get
            Return chkShowRequired.Checked
        End Get
        Set(value As Boolean)
            chkShowRequired.Checked = value
        End Set
    End Property
    Public Property IncludePictures As Boolean
        Get
            Return chkIncludePictures.Checked
        End Get
        Set(value As Boolean)
            chkIncludePictures.Checked = value
        End Set
    End Property

    Public Property ShowOnlyLatestAction As Boolean
        Get
            Return chkShowLatestAction.Checked
        End Get
        Set(value As Boolean)
            chkShowLatestAction.Checked = value
        End Set
    End Property

    Public Property ShowNonBoardOK As Boolean
        Get
            Return chkShowNonBoardOK.Checked
        End Get
        Set(value As Boolean)
            chkShowNonBoardOK.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Returns 0 when nothing is selected, the same value as the "All Items" entry.
    ''' </summary>
    Public Property InvoicedValue As Integer
        Get
            If cmbMaintInvoice.SelectedItem IsNot Nothing Then
                Return CType(cmbMaintInvoice.SelectedItem, ListItem).Value
            End If
            Return 0
        End Get
        Set(value As Integer)
            ' Linear search by Value; when no item matches, the current selection stays as it was.
            For Each li As ListItem In cmbMaintInvoice.Items
                If li.Value = value Then
                    cmbMaintInvoice.SelectedItem = li
                    Exit For
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' Getter returns 0 (All Employees) when nothing is selected.
    ''' </summary>
    Public Property AssignedToValue As Integer
        Get
            If cmbAssignedTo.SelectedItem IsNot Nothing Then
                Return CType(cmbAssignedTo.SelectedItem, ListItem).Value
            End If
            Return 0
        End Get
        Set(value As Integer)
            For Each li As ListItem In cmbAssignedTo.Items
                If li.Value = value Then
                    cmbAssignedTo.SelectedItem = li
                    Exit For
                End If
            Next
        End Set
    End Property


    ''' <summary>
    ''' Getter casts the selected item directly, so a category must be selected; LoadCategories
    ''' always selects index 0. Setting this raises SelectedIndexChanged and rebuilds cboItems, so
    ''' set CategoryID before ItemID.
    ''' </summary>
    Public Property CategoryID As Integer
        Get
            Return TryCast(cboCategories.SelectedItem, ListItem).Value
        End Get
        Set(value As Integer)
            For Each li As ListItem In cboCategories.Items
                If li.Value = value Then
                    cboCategories.SelectedItem = li
                    Exit For
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' cboItems only holds items for the current category plus "All Items" and "Other" (-1), so a
    ''' value from another category is not found.
    ''' </summary>
    Public Property ItemID As Integer
        Get
            Return TryCast(cboItems.SelectedItem, ListItem).Value
        End Get
        Set(value As Integer)
            For Each li As ListItem In cboItems.Items
                If li.Value = value Then
                    cboItems.SelectedItem = li
                    Exit For
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' -1 means all inspectors and 0 the signed-in user; other values are EmployeeID values from
    ''' the query.
    ''' </summary>
    Public Property InspectorID As Integer
        Get
            Return TryCast(cboInspectors.SelectedItem, ListItem).Value
        End Get
        Set(value As Integer)
            For Each li As ListItem In cboInspectors.Items
                If li.Value = value Then
                    cboInspectors.SelectedItem = li
                    Exit For
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' Returns 0 when nothing is selected, which is the same value as "All Unassigned".
    ''' </summary>
    Public Property VendorID As Integer
        Get
            Dim r As Integer = 0
            If cboVendors.SelectedItem IsNot Nothing Then
                r = TryCast(cboVendors.SelectedItem, ListItem).Value
            End If
            Return r
        End Get
        Set(value As Integer)
            For Each li As ListItem In cboVendors.Items
                If li.Value = value Then
                    cboVendors.SelectedItem = li
                    Exit For
                End If
            Next
        End Set
    End Property


    ''' <summary>
    ''' Getter checks the radio buttons in order: status date, created date, then last action date.
    ''' Setter sets all three explicitly and ignores values outside these three.
    ''' </summary>
    Public Property DateFromOption As ViewerSettings.DateFromOptions
        Get
            If rStatus.Checked Then Return ViewerSettings.DateFromOptions.LastStatusDate
            If rCreated.Checked Then Return ViewerSettings.DateFromOptions.CreatedDate
            If rLastActionDate.Checked Then Return ViewerSettings.DateFromOptions.LastActionDate
        End Get
        Set(value As ViewerSettings.DateFromOptions)

            If value = ViewerSettings.DateFromOptions.LastStatusDate Then

                rStatus.Checked = True
                rCreated.Checked = False
                rLastActionDate.Checked = False
            ElseIf value = ViewerSettings.DateFromOptions.CreatedDate Then

                rStatus.Checked = False
                rCreated.Checked = True
                rLastActionDate.Checked = False
            ElseIf value = ViewerSettings.DateFromOptions.LastActionDate Then
                rStatus.Checked = False
                rCreated.Checked = False
                rLastActionDate.Checked = True
            End If

        End Set
    End Property


#Region " STATUS OPTIONS "

    ''' <summary>
    ''' Setter sets both radio buttons and enables the individual status panel only when "Selected"
    ''' is on; rAll_CheckedChanged applies the same rule when the user toggles.
    ''' </summary>
    Public Property StatusAll As Boolean
        Get
            Return rAll.Checked
        End Get
        Set(value As Boolean)
            rAll.Checked = value
            rSelected.Checked = Not value
            pnlMain.Enabled = rSelected.Checked
        End Set
    End Property

    Public Property StatusAwaitingPrinting As Boolean
        Get
            Return chkPrint.Checked
        End Get
        Set(value As Boolean)
            chkPrint.Checked = value
        End Set
    End Property
    Public Property StatusBypassed As Boolean
        Get
            Return chkBypassed.Checked
        End Get
        Set(value As Boolean)
            chkBypassed.Checked = value
        End Set
    End Property
    Public Property StatusClosed As Boolean
        Get
            Return chkClosed.Checked
        End Get
        Set(value As Boolean)
            chkClosed.Checked = value
        End Set
    End Property
    Public Property StatusMonitored As Boolean
        Get
            Return chkMonitoredItems.Checked
        End Get
        Set(value As Boolean)
            chkMonitoredItems.Checked = value
        End Set
    End Property
    Public Property StatusOpen As Boolean
        Get
            Return chkOpen.Checked
        End Get
        Set(value As Boolean)
            chkOpen.Checked = value
        End Set
    End Property
    Public Property StatusPastDue As Boolean
        Get
            Return chkPastDue.Checked
        End Get
        Set(value As Boolean)
            chkPastDue.Checked = value
        End Set
    End Property
    Public Property StatusServiceRequests As Boolean
        Get
            Return chkServiceRequests.Checked
        End Get
        Set(value As Boolean)
            chkServiceRequests.Checked = value
        End Set
    End Property
    Public Property IgnoreReportGroupDateRange As Boolean
        Get
            Return chkIgnoreDateRange.Checked
        End Get
        Set(value As Boolean)
            chkIgnoreDateRange.Checked = value
        End Set
    End Property
    ''' <summary>
    ''' The index maps to the items added in New: 0 is Ascending and 1 is Descending. An unselected
    ''' box (-1) is reported as 1. The setter passes the value straight to SelectedIndex.
    ''' </summary>
    Public Property SortOrder As Integer
        Get
            If (cmBoxSortOrder.SelectedIndex = -1) Then
                Return 1
            Else
                Return cmBoxSortOrder.SelectedIndex
            End If
        End Get
        Set(ByVal value As Integer)
            cmBoxSortOrder.SelectedIndex = value
        End Set
    End Property

#End Region

#End Region

    ''' <summary>
    ''' Passing String.Empty and -1 lists every vendor and selects "All Vendors".
    ''' LoadCategories(False) runs the procedure with argument 1. Loading categories also fills
    ''' cboItems through the selection event.
    ''' </summary>
    Public Sub LoadDropDowns()
        ' loads vendors, categories, inspectors, invoiced and assigned
        LoadVendors(String.Empty, -1)
        LoadCategories(False) ' all 
        LoadInspectors()
        LoadInvoicedOptions()
        LoadMaintenanceCompanyEmployees()

        alreadyLoaded = True
    End Sub

    ''' <summary>
    ''' Fills the lists only if the caller has not already done so, so selections set before
    ''' ShowDialog are kept.
    ''' </summary>
    Private Sub frmMaintenanceReportOptionsRG_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not alreadyLoaded Then
            Me.LoadDropDowns()
        End If
    End Sub

    ''' <summary>
    ''' Setting DialogResult on a modal form closes it and returns OK to ShowDialog.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Rebuilds cboItems for the chosen category. "All Items" is always first (its Value is not set
    ''' here) and "Other" with Value -1 is always last. With "All Categories" (index 0) the list
    ''' holds just those two and is disabled. Otherwise LoadMasterKBItems is run with the category
    ''' Value and the list is enabled.
    ''' </summary>
    Private Sub cboCategories_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCategories.SelectedIndexChanged
        Dim mLi As ListItem
        Dim mCategoryItem As ListItem
        Dim mDS As DataSet
        Dim sFld As String
        Dim sSQL As String
        If Not cboCategories.SelectedItem Is Nothing Then
            mCategoryItem = cboCategories.SelectedItem
            mLi = New ListItem
            mDS = New DataSet
            sFld = ""
            sSQL = ""
            cboItems.Items.Clear()
            mLi.Text = "All Items"
            cboItems.Items.Add(mLi)
            ' Guards the programmatic selection of "All Items" from being treated as a user
            ' change.
            bChanging = True
            cboItems.SelectedItem = mLi
            bChanging = False
            If cboCategories.SelectedIndex = 0 Then
                cboItems.Enabled = False
            Else
                sSQL = "EXEC LoadMasterKBItems " & xNullFunctions.iNull(mCategoryItem.Value, 1)
                If Globals.DT.SelectFill(sSQL, "Items", mDS, sFld) Then

                    For Each Row As DataRow In mDS.Tables("Items").Rows
                        mLi = New ListItem
                        mLi.Text = xNullFunctions.sNull(Row("ItemName"))
                        mLi.Value = xNullFunctions.iNull(Row("KBItemID"))
                        cboItems.Items.Add(mLi)
                    Next
                End If
                cboItems.Enabled = True
            End If
            mLi = New ListItem
            mLi.Text = "Other"
            mLi.Value = -1
            cboItems.Items.Add(mLi)
        Else
            ' With no selected category the existing items are left in place and only the combo is
            ' disabled.
            cboItems.Enabled = False
        End If
    End Sub

    Private Sub rAll_CheckedChanged(sender As Object, e As EventArgs) Handles rAll.CheckedChanged
        pnlMain.Enabled = rSelected.Checked
    End Sub

    ''' <summary>
    ''' Fills the sort combo here instead of in LoadDropDowns, so SortOrder can be set right after
    ''' construction. It defaults to Descending (index 1), the same value the getter reports when
    ''' nothing is selected.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        cmBoxSortOrder.Properties.Items.Clear()
        cmBoxSortOrder.Properties.Items.Add("Ascending")
        cmBoxSortOrder.Properties.Items.Add("Descending")
        cmBoxSortOrder.SelectedIndex = 1

    End Sub

End Class
