' A modal filter dialog that lets the user narrow a viewer by category, item, inspector and
' vendor, plus assignee and invoice state for maintenance companies. A constructor stores the
' ViewerSettings and takes the viewer mode from it. Load then fills the combos from stored
' procedures, selects the entries that match the saved settings, and shows or moves controls for
' the mode. Choosing a category rebuilds the item list through its SelectedIndexChanged handler.
' After Save or Cancel sets DialogResult, the caller reads the choices back through the public
' properties.
Imports ControlsLib
Imports AlmeVo

Public Class frmMiscFilter
    ''' <summary>
    ''' Picks which inspector procedure LoadInspectors calls. Being ReadOnly, it can be set only in
    ''' a constructor, and only the second constructor sets it.
    ''' </summary>
    Private ReadOnly _isMaintenance As Boolean = False
    ''' <summary>
    ''' The viewer mode decides whether categories load in violation form, whether the maintenance
    ''' combos appear, how the controls are laid out and which gradient is painted.
    ''' </summary>
    Private mMode As Common_Objects.ViewerSettings.ViewerTypes = 0
    Private bIsLoading As Boolean = True
    Private vs As Common_Objects.ViewerSettings
    Private mDS As New DataSet
    ''' <summary>
    ''' Set to True around programmatic selection changes. LoadVendors saves and restores the
    ''' earlier value rather than clearing it, so a caller that already set it keeps it.
    ''' </summary>
    Private bChanging As Boolean

    Public Property FilterMode() As Common_Objects.ViewerSettings.ViewerTypes
        Get
            Return mMode
        End Get
        Set(ByVal value As Common_Objects.ViewerSettings.ViewerTypes)
            mMode = value
        End Set
    End Property

    ''' <summary>
    ''' Reads 0 when nothing is selected, the same value as "All Items". The other values are -1 for
    ''' not invoiced and 1 for invoiced. The setter scans for the first item with a matching Value
    ''' and leaves the selection unchanged if none matches, so the items must be loaded first.
    ''' </summary>
    Public Property InvoicedValue() As Integer
        Get
            If cmbMaintInvoice.SelectedItem IsNot Nothing Then
                Return CType(CType(cmbMaintInvoice.SelectedItem, Common_Objects.ListItem).Value, Integer)
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            For iFind As Integer = 0 To cmbMaintInvoice.Items.Count - 1
                Dim lItem As Common_Objects.ListItem = cmbMaintInvoice.Items(iFind)
                If lItem.Value = Value Then
                    cmbMaintInvoice.SelectedItem = lItem
                    Exit For
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' Value 0 means all employees and -1 means unassigned; any other value is an employee ID from
    ''' LoadMaintenanceCompanyEmployees. The getter returns 0 when nothing is selected, and the
    ''' setter leaves the selection alone when no item matches.
    ''' </summary>
    Public Property AssignedToValue() As Integer
        Get
            If cmbAssignedTo.SelectedItem IsNot Nothing Then
                Return CType(CType(cmbAssignedTo.SelectedItem, Common_Objects.ListItem).Value, Integer)
            Else
                Return 0
            End If
        End Get
        Set(ByVal Value As Integer)
            For iFind As Integer = 0 To cmbAssignedTo.Items.Count - 1
                Dim lItem As Common_Objects.ListItem = cmbAssignedTo.Items(iFind)
                If lItem.Value = Value Then
                    cmbAssignedTo.SelectedItem = lItem
                    Exit For
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' 0 is the "All Categories" entry; any other value is a category ID loaded by LoadCategories.
    ''' </summary>
    Public ReadOnly Property CategoryID() As Integer
        Get
            Return TryCast((cboCategories.SelectedItem), Common_Objects.ListItem).Value
        End Get
    End Property

    ''' <summary>
    ''' -1 is the "Other" entry that always ends the item list. The "All Items" entry keeps whatever
    ''' default Value a new ListItem has.
    ''' </summary>
    Public ReadOnly Property ItemID() As Integer
        Get
            Return TryCast((cboItems.SelectedItem), Common_Objects.ListItem).Value
        End Get
    End Property

    ''' <summary>
    ''' -1 means all inspectors and 0 means the current user's "Me" entry; any other value is an
    ''' employee ID.
    ''' </summary>
    Public ReadOnly Property InspectorID() As Integer
        Get
            Return TryCast((cboInspectors.SelectedItem), Common_Objects.ListItem).Value
        End Get
    End Property

    ''' <summary>
    ''' With no selection this returns 0, the same as "All Unassigned", so the caller cannot tell
    ''' the two apart. -1 means all vendors.
    ''' </summary>
    Public ReadOnly Property VendorID() As Integer
        Get
            Dim vendor As Integer = 0
            If cboVendors.SelectedItem IsNot Nothing Then
                vendor = TryCast((cboVendors.SelectedItem), Common_Objects.ListItem).Value
            End If

            Return vendor
        End Get
    End Property

    ''' <summary>
    ''' vset must not be Nothing, because ViewerType is read from it at once. With this overload,
    ''' _isMaintenance stays False and lblReload keeps its designer visibility.
    ''' </summary>
    Public Sub New(vset As Common_Objects.ViewerSettings)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        vs = vset
        mMode = vs.ViewerType
    End Sub

    ''' <summary>
    ''' Same as the first constructor, but it also chooses the maintenance inspector list and
    ''' whether lblReload is shown.
    ''' </summary>
    Public Sub New(vset As Common_Objects.ViewerSettings, bReloadVisible As Boolean, Optional isMaintenance As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        _isMaintenance = isMaintenance
        vs = vset
        mMode = vs.ViewerType
        lblReload.Visible = bReloadVisible
    End Sub

    ''' <summary>
    ''' Must run before InvoicedValue is assigned, because the setter only searches items that
    ''' already exist. Index 0, "All Items", is selected by default.
    ''' </summary>
    Private Sub LoadInvoicedOptions()
        ' Not Invoiced, Invoiced, All (default)
        Dim lItem As New Common_Objects.ListItem
        lItem.Text = "All Items"
        lItem.Value = 0
        cmbMaintInvoice.Items.Add(lItem)

        lItem = New Common_Objects.ListItem
        lItem.Text = "Not Invoiced"
        lItem.Value = -1
        cmbMaintInvoice.Items.Add(lItem)

        lItem = New Common_Objects.ListItem
        lItem.Text = "Invoiced"
        lItem.Value = 1
        cmbMaintInvoice.Items.Add(lItem)

        cmbMaintInvoice.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Passes 0 to LoadMasterKBCategories for violations and 1 otherwise. "All Categories" is
    ''' always added first, so index 0 means no filter. Setting SelectedIndex to 0 after Clear moves
    ''' it from -1, which raises SelectedIndexChanged and rebuilds cboItems in its disabled "All
    ''' Items"/"Other" state.
    ''' </summary>
    Private Sub LoadCategories(ByVal bViolation As Boolean)
        Dim sCode As String = ""
        Dim DS As New DataSet
        Dim sSQL As String = ""

        cboCategories.Items.Clear()
        mDS = New DataSet
        If bViolation = True Then
            sSQL = "EXEC LoadMasterKBCategories 0"
            If Globals.DT.SelectFill(sSQL, "Categories", DS, sCode) = True Then

            End If
        Else
            sSQL = "EXEC LoadMasterKBCategories 1"
            Globals.DT.SelectFill(sSQL, "Categories", DS, sCode)
        End If
        Dim lCat As New Common_Objects.ListItem

        lCat.Text = "All Categories"
        lCat.Value = 0
        cboCategories.Items.Add(lCat)

        For Each DR As DataRow In DS.Tables("Categories").Rows
            lCat = New Common_Objects.ListItem
            lCat.Text = xNullFunctions.sNull(DR("CategoryName"), 0, True)
            lCat.Value = xNullFunctions.iNull(DR("KBCatID"), 0, True)
            cboCategories.Items.Add(lCat)
        Next
        bChanging = True
        cboCategories.SelectedIndex = 0
        bChanging = False
    End Sub

    ''' <summary>
    ''' The list always starts with "All Inspectors" (-1) and "Me" (0). The rest comes from
    ''' LoadInspectors, or from LoadMaintenanceInspectors for a maintenance form, called with the
    ''' current user's RefID.
    ''' </summary>
    Private Sub LoadInspectors()
        Dim DS As New DataSet
        Dim sCode As String = ""
        Dim lItem As Common_Objects.ListItem
        Dim sSQL As String = ""

        cboInspectors.Items.Clear()

        lItem = New Common_Objects.ListItem
        lItem.Text = "All Inspectors"
        lItem.Value = -1
        cboInspectors.Items.Add(lItem)

        lItem = New Common_Objects.ListItem
        lItem.Text = "Me (" & SharedObjects.Globals.gUsr.FirstName & " " & SharedObjects.Globals.gUsr.LastName & ")"
        lItem.Value = 0
        cboInspectors.Items.Add(lItem)

        Dim func As String = "LoadInspectors"

        If (_isMaintenance) Then
            func = "LoadMaintenanceInspectors"
        End If

        sSQL = "EXEC " & func & " " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
        Globals.DT.SelectFill(sSQL, "E", DS, sCode)

        For Each DR As DataRow In DS.Tables("E").Rows
            lItem = New Common_Objects.ListItem
            lItem.Text = xNullFunctions.sNull(DR("FullName"), 0, True)
            ' A result without an EmployeeID column still adds the name, but its Value is left
            ' unset.
            If DR.Table.Columns.Contains("EmployeeID") Then lItem.Value = xNullFunctions.iNull(DR("EmployeeID"), 0, True)
            cboInspectors.Items.Add(lItem)
        Next
        cboInspectors.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' "All Employees" (0) and "Unassigned" (-1) come first. Employee rows are added only when
    ''' SelectFill returns True, so a failed query leaves just those two.
    ''' </summary>
    Private Sub LoadMaintenanceCompanyEmployees()
        Dim DS As New DataSet
        Dim sCode As String = ""
        Dim lItem As Common_Objects.ListItem
        Dim sSQL As String = ""

        cmbAssignedTo.Items.Clear()

        lItem = New Common_Objects.ListItem
        lItem.Text = "All Employees"
        lItem.Value = 0
        cmbAssignedTo.Items.Add(lItem)

        lItem = New Common_Objects.ListItem
        lItem.Text = "All Unassigned"
        lItem.Value = -1
        cmbAssignedTo.Items.Add(lItem)

        sSQL = "EXEC LoadMaintenanceCompanyEmployees"
        If Globals.DT.SelectFill(sSQL, "C", DS, sCode) = True Then
            For Each DR As DataRow In DS.Tables("C").Rows
                lItem = New Common_Objects.ListItem(xNullFunctions.sNull(DR("Name"), 0, True), xNullFunctions.iNull(DR("ID"), 0, True))
                cmbAssignedTo.Items.Add(lItem)
            Next
        End If
        cmbAssignedTo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' wc is pasted straight into the WHERE clause, just before ORDER BY. It must start with a
    ''' space and an AND and end with a space. For example, " AND c.DivisionID = 3 " gives
    ''' "...p.IsDeleted = 0 AND c.DivisionID = 3 ORDER BY...".
    ''' </summary>
    Sub LoadVendors(ByVal wc As String, ByVal SelectedVendorID As Integer)

        Dim DS As DataSet = New DataSet
        Dim sCode As String = ""
        Dim lItem As Common_Objects.ListItem
        Dim iSelectedIndex As Integer = 0
        Dim sSQL As String = ""

        cboVendors.Items.Clear()
        lItem = New Common_Objects.ListItem
        lItem.Text = "All Vendors"
        lItem.Value = -1
        cboVendors.Items.Add(lItem)
        lItem = New Common_Objects.ListItem
        lItem.Text = "All Unassigned"
        lItem.Value = 0
        cboVendors.Items.Add(lItem)

        ' Only vendors with at least one non-deleted maintenance problem are listed, and DISTINCT
        ' shows each vendor once. The label is CompanyName plus " - Location" when Location is not
        ' blank.
        sSQL = "SELECT DISTINCT v.CompanyName + CASE WHEN ISNULL(v.Location, '') <> '' THEN ' - ' + ISNULL(v.Location, '') ELSE '' END AS Vendor, v.VendorID FROM Vendors v " +
                "INNER JOIN MaintenanceProblems p ON v.VendorID = p.VendorID " +
                "INNER JOIN Clients c ON p.ClientID = c.ClientID " +
                "LEFT JOIN Divisions d ON c.DivisionID = d.DivisionID " +
                "WHERE v.IsDeleted = 0 AND p.IsDeleted = 0 " + wc +
                "ORDER BY v.CompanyName + CASE WHEN ISNULL(v.Location, '') <> '' THEN ' - ' + ISNULL(v.Location, '') ELSE '' END"

        If Globals.DT.SelectFill(sSQL, "Vendors", DS, sCode) = True Then
            For Each DR As DataRow In DS.Tables("Vendors").Rows
                lItem = New Common_Objects.ListItem(xNullFunctions.sNull(DR("Vendor"), 0, True), xNullFunctions.iNull(DR("VendorID"), 0, True))
                cboVendors.Items.Add(lItem)
                ' Remembers the combo index of the vendor to preselect. The two fixed entries
                ' shift each row by two.
                If lItem.Value = SelectedVendorID Then iSelectedIndex = (cboVendors.Items.Count - 1)
            Next
        End If

        ' Keeps the caller's bChanging value so that it survives this programmatic selection.
        Dim bChangingPrev As Boolean = bChanging
        bChanging = True

        ' 0 selects "All Unassigned" at index 1. A vendor ID not in the results leaves
        ' iSelectedIndex at 0, "All Vendors". For example, SelectedVendorID 42 with no matching
        ' row gives index 0.
        If SelectedVendorID = 0 Then
            cboVendors.SelectedIndex = 1 'initialize to all unassigned
        Else
            cboVendors.SelectedIndex = iSelectedIndex 'initialize to existing filter
        End If
        bChanging = bChangingPrev
    End Sub

    ''' <summary>
    ''' Categories must load before the saved CategoryID is applied. Selecting a category fills
    ''' cboItems right away through the change handler, which is why the inner loop can then find
    ''' ItemID.
    ''' </summary>
    Private Sub frmMiscFilter_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim l As Common_Objects.ListItem

        LoadCategories(mMode = Common_Objects.ViewerSettings.ViewerTypes.Violations)
        LoadInspectors()

        ' The assignee and invoice combos are filled only for the maintenance filter when the
        ' management company is a maintenance company. Otherwise their setters would find no
        ' items.
        If mMode = Common_Objects.ViewerSettings.ViewerTypes.MaintenanceFilter And Globals.gMgmtCO.MaintenanceCompany Then
            LoadMaintenanceCompanyEmployees()
            LoadInvoicedOptions()
            AssignedToValue = vs.AssignedTo
            InvoicedValue = vs.Invoiced
        End If

        If Not vs Is Nothing Then
            For Each l In cboCategories.Items
                If l.Value = vs.CategoryID Then
                    cboCategories.SelectedItem = l
                    For Each a As Common_Objects.ListItem In cboItems.Items
                        If a.Value = vs.ItemID Then
                            cboItems.SelectedItem = a
                            Exit For
                        End If
                    Next
                    Exit For
                End If
            Next

            For Each l In cboInspectors.Items
                If l.Value = vs.InspectorID Then
                    cboInspectors.SelectedItem = l
                    Exit For
                End If
            Next
            ' cboVendors has entries only if LoadVendors ran before the form loaded. Otherwise
            ' this loop matches nothing.
            For Each l In cboVendors.Items
                If l.Value = vs.VendorID Then
                    cboVendors.SelectedItem = l
                    Exit For
                End If
            Next
        End If

        ' Violations has no vendor filter, so the category and item controls move up into the
        ' space the hidden vendor row leaves.
        If mMode = Common_Objects.ViewerSettings.ViewerTypes.Violations Then
            lblVendor.Visible = False
            cboVendors.Visible = False
            lblCategory.Top = 53
            cboCategories.Top = 69
            lblItem.Top = 102
            cboItems.Top = 118
        ElseIf mMode = Common_Objects.ViewerSettings.ViewerTypes.MaintenanceFilter Then
            lblVendor.Visible = True
            cboVendors.Visible = True

            ' The assignee and invoice controls are shown and enabled only for maintenance
            ' companies, matching when Load filled them.
            If Globals.gMgmtCO.MaintenanceCompany Then
                lblAssignedTo.Visible = True
                cmbAssignedTo.Visible = True
                lblInvoiced.Visible = True
                cmbMaintInvoice.Visible = True
                cmbAssignedTo.Enabled = True
                cmbMaintInvoice.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the item list each time: "All Items" first, then the category's items for a real
    ''' category, then "Other" (-1) last. For example, a category with 3 items gives 5 entries.
    ''' Index 0, "All Categories", leaves only the two fixed entries and disables the combo.
    ''' </summary>
    Private Sub cboCategories_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboCategories.SelectedIndexChanged
        If cboCategories.SelectedItem IsNot Nothing Then
            Dim lResult As Common_Objects.ListItem = CType(cboCategories.SelectedItem, Common_Objects.ListItem)
            Dim lItem As New Common_Objects.ListItem
            Dim DS As New DataSet
            Dim sCode As String = ""
            Dim sSQL As String = ""

            cboItems.Items.Clear()

            lItem.Text = "All Items"
            cboItems.Items.Add(lItem)
            bChanging = True
            cboItems.SelectedItem = lItem
            bChanging = False

            If cboCategories.SelectedIndex = 0 Then
                cboItems.Enabled = False
            Else
                ' LoadMasterKBItems is called with the selected category's ID, so items are
                ' limited to that category.
                sSQL = "EXEC LoadMasterKBItems " & xNullFunctions.iNull(lResult.Value, 1, True)
                Globals.DT.SelectFill(sSQL, "Items", DS, sCode)
                For Each DR As DataRow In DS.Tables("Items").Rows
                    lItem = New Common_Objects.ListItem
                    lItem.Text = xNullFunctions.sNull(DR("ItemName"), 0, True)
                    lItem.Value = xNullFunctions.iNull(DR("KBItemID"), 0, True)
                    cboItems.Items.Add(lItem)
                Next
                cboItems.Enabled = True
            End If

            lItem = New Common_Objects.ListItem
            lItem.Text = "Other"
            lItem.Value = -1
            cboItems.Items.Add(lItem)
        Else
            cboItems.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The background gradient follows the mode. Modes not listed keep the Edit gradient.
    ''' </summary>
    Private Sub frmFilterMisc_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        Dim g As ThemeTools.Functions.GradientTypes = ThemeTools.Functions.GradientTypes.Edit
        Select Case mMode
            Case Common_Objects.ViewerSettings.ViewerTypes.Insurance
                g = ThemeTools.Functions.GradientTypes.History
            Case Common_Objects.ViewerSettings.ViewerTypes.Violations
                g = ThemeTools.Functions.GradientTypes.Edit
            Case Common_Objects.ViewerSettings.ViewerTypes.Maintenance
                g = ThemeTools.Functions.GradientTypes.Management
            Case Common_Objects.ViewerSettings.ViewerTypes.MaintenanceFilter
                g = ThemeTools.Functions.GradientTypes.Maintenance
        End Select
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, g)
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes the modal dialog. OK tells the caller to read the properties
    ''' back into its settings.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
