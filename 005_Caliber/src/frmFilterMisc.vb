' Builds a filter panel that lets the user narrow a map view by inspector, vendor, category and
' item, and reports each choice to the host through events. InitUserControl must run first: it
' stores the mode and the data object, fills the inspector list and lays out the controls for the
' mode. LoadForm then fills categories, and the host calls LoadVendors separately with its own
' filter clause. Choosing a category rebuilds the item list, and the shared bChanging flag keeps
' events quiet while the code sets selections itself. Paint picks a gradient by mode and Resize
' stretches every combo box to the panel width.
Imports SharedObjects.Globals
Imports ControlsLib
Imports Common_Objects
Imports AlmeVo
Imports ThemeTools
Public Class frmFilterMisc
    Inherits UserControl


    ''' <summary>
    ''' The value sent is -1 for All Inspectors, 0 for the current user, or otherwise the row's
    ''' EmployeeID.
    ''' </summary>
    Public Event InspectorChanged(ByVal InspectorID As Integer)

    ''' <summary>
    ''' The value sent is -1 for All Vendors, 0 for All Unassigned, or otherwise a VendorID.
    ''' </summary>
    Public Event VendorChanged(VendorID As Integer)
    ''' <summary>
    ''' Both current selections are passed together; the item is Other with Value -1, or All Items
    ''' whose Value is never set.
    ''' </summary>
    Public Event CategoryOrItemChanged(cat As ListItem, itm As ListItem)


    'Flag to prevent events from firing while screen is changing.
    Private bChanging As Boolean = False

    'Dataset.  Really should be using the 'current' dataset table instead of storing this, but don't feel like it...yet
    Private mDS As DataSet

    ''' <summary>
    ''' Assigned only by InitUserControl and used for the category, inspector and item queries, so
    ''' those loads need InitUserControl to have run first.
    ''' </summary>
    Private LDT As CaliberData.Data


    ''' <summary>
    ''' Stays 0 until InitUserControl or FilterMode sets it.
    ''' </summary>
    Private mMode As Enums.PlatMapModes = 0


    '************************************************************************
    'Public Methods
    '************************************************************************
    Public Sub InitUserControl(ByVal mLDT As CaliberData.Data, ByVal md As Enums.PlatMapModes)
        mMode = md

        LDT = mLDT

        LoadInspectors()

        ' Violations hides the vendor row and moves the category and item controls up 49 pixels
        ' (label 102 to 53, combo 118 to 69). Modes other than these two leave the layout as
        ' designed.
        If mMode = Enums.PlatMapModes.Violations Then
            lblVendor.Visible = False
            cboVendors.Visible = False
            lblCategory.Top = 53
            cboCategories.Top = 69
            lblItem.Top = 102
            cboItems.Top = 118
        ElseIf mMode = Enums.PlatMapModes.MaintenanceItems Then
            lblVendor.Visible = True
            cboVendors.Visible = True
            lblCategory.Top = 102
            cboCategories.Top = 118
            lblItem.Top = 151
            cboItems.Top = 167
        End If
    End Sub
    ''' <summary>
    ''' Setting this does not redo the layout; the new mode only takes effect in LoadForm and the
    ''' next Paint.
    ''' </summary>
    Public Property FilterMode() As Enums.PlatMapModes
        Get
            Return mMode
        End Get
        Set(ByVal Value As Enums.PlatMapModes)
            mMode = Value
        End Set
    End Property

    Public Sub LoadForm()
        ' Violations mode loads with procedure argument 0 and every other mode with 1.
        LoadCategories(IIf(mMode = Enums.PlatMapModes.Violations, True, False))
    End Sub


    '************************************************************************
    'Private Methods
    '************************************************************************
    Private Sub LoadCategories(ByVal bViolation As Boolean)
        Dim mErr As String = ""
        Dim DS As New DataSet
        Dim c As ListItem
        Dim tSQL = ""

        cboCategories.Items.Clear()

        mDS = New DataSet

        If bViolation Then
            tSQL = "EXEC LoadMasterKBCategories 0"
            If LDT.SelectFill(tSQL, "Categories", DS, mErr) = False Then

            End If
        Else
            tSQL = "EXEC LoadMasterKBCategories 1"
            LDT.SelectFill(tSQL, "Categories", DS, mErr)
        End If

        ' The All Categories entry always sits at index 0 with Value 0; selecting index 0 disables
        ' the item list.
        c = New ListItem
        c.Text = "All Categories"
        c.Value = 0
        cboCategories.Items.Add(c)

        For Each dr As DataRow In DS.Tables("Categories").Rows
            c = New ListItem

            c.Text = xNullFunctions.sNull(dr("CategoryName"), 0, True)
            c.Value = xNullFunctions.iNull(dr("KBCatID"), 0, True)

            cboCategories.Items.Add(c)
        Next

        ' Setting the index still runs the category handler, which rebuilds the items, but the
        ' flag stops it from raising CategoryOrItemChanged during the load.
        bChanging = True
        cboCategories.SelectedIndex = 0
        bChanging = False

    End Sub
    Private Sub LoadInspectors()
        Dim DS As New DataSet
        Dim mErr As String = ""
        Dim itm As ListItem
        Dim SQL As String = ""

        cboInspectors.Items.Clear()

        'Add All & Me entry
        itm = New ListItem
        itm.Text = "All Inspectors"
        ' -1 stands for no inspector filter and 0 for the logged-in user, so real EmployeeIDs
        ' follow these two fixed entries.
        itm.Value = -1
        cboInspectors.Items.Add(itm)

        itm = New ListItem
        itm.Text = "Me (" & gUsr.FirstName & " " & gUsr.LastName & ")"
        itm.Value = 0
        cboInspectors.Items.Add(itm)

        ' A null RefID is sent as 1.
        SQL = "EXEC LoadInspectors " & xNullFunctions.iNull(gUsr.RefID, 1, True)
        LDT.SelectFill(SQL, "E", DS, mErr)

        For Each x As DataRow In DS.Tables("E").Rows
            itm = New ListItem

            itm.Text = xNullFunctions.sNull(x("FullName"), 0, True)
            ' When the result has no EmployeeID column, the item's Value is left unset.
            If x.Table.Columns.Contains("EmployeeID") Then
                itm.Value = xNullFunctions.iNull(x("EmployeeID"), 0, True)
            End If
            cboInspectors.Items.Add(itm)
        Next

    End Sub

    '************************************************************************
    'Public Methods
    '************************************************************************
    Public Sub LoadVendors(wc As String, SelectedVendorID As Integer)
        Dim mDS = New DataSet
        Dim mErr As String = ""

        Dim li As ListItem

        ' Stays 0 when no vendor matches, which selects All Vendors.
        Dim VendorRow = 0

        Dim tSQL = ""

        cboVendors.Items.Clear()

        li = New ListItem
        li.Text = "All Vendors"
        li.Value = -1
        cboVendors.Items.Add(li)

        li = New ListItem
        li.Text = "All Unassigned"
        li.Value = 0
        cboVendors.Items.Add(li)

        'Edited for performance - 11/15/2021
        tSQL = "SELECT DISTINCT v.CompanyName + CASE WHEN ISNULL(v.Location, '') <> '' THEN ' - ' + ISNULL(v.Location, '') ELSE '' END AS Vendor, " &
               "v.VendorID FROM Vendors v " &
               "INNER JOIN MaintenanceProblems p ON v.VendorID = p.VendorID " &
               "INNER JOIN Clients c ON p.ClientID = c.ClientID " &
               "LEFT JOIN Divisions d ON c.DivisionID = d.DivisionID " &
               "WHERE v.IsDeleted = 0 AND p.IsDeleted = 0 " &
               wc &
               "ORDER BY v.CompanyName + CASE WHEN ISNULL(v.Location, '') <> '' THEN ' - ' + ISNULL(v.Location, '') ELSE '' END"

        ' Unlike the other loads, this query runs through Globals.DT rather than LDT.
        If Globals.DT.SelectFill(tSQL, "Vendors", mDS, mErr) Then
            For Each x As DataRow In mDS.Tables("Vendors").Rows
                Dim itm = New ListItem(xNullFunctions.sNull(x("Vendor"), 0, True), xNullFunctions.iNull(x("VendorID"), 0, True))
                cboVendors.Items.Add(itm)
                ' The two fixed entries come first, so the first vendor row lands at index 2.
                If itm.Value = SelectedVendorID Then VendorRow = cboVendors.Items.Count - 1
            Next
        End If

        ' The previous flag value is restored instead of being cleared, so a caller that already
        ' set bChanging keeps its suppression.
        Dim bWasChanging = bChanging
        bChanging = True
        ' An ID of 0 selects All Unassigned at index 1; any other ID selects its matching row, or
        ' All Vendors when none matched.
        If SelectedVendorID = 0 Then
            cboVendors.SelectedIndex = 1
        Else
            cboVendors.SelectedIndex = VendorRow
        End If
        bChanging = bWasChanging

    End Sub
    '************************************************************************
    'Private Methods
    '************************************************************************

    Private Sub cboInspectors_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboInspectors.SelectedIndexChanged
        ' SelectedItem is Nothing while a list is being cleared, so no event is raised then.
        If bChanging = False AndAlso cboInspectors.SelectedItem Is Nothing = False Then
            RaiseEvent InspectorChanged(CType(DirectCast(cboInspectors.SelectedItem, ListItem).Value, Integer))
        End If
    End Sub

    Private Sub cboVendors_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboVendors.SelectedIndexChanged
        If bChanging = False AndAlso cboVendors.SelectedItem Is Nothing = False Then
            RaiseEvent VendorChanged(CType(DirectCast(cboVendors.SelectedItem, ListItem).Value, Integer))
        End If
    End Sub
    Private Sub cboCategories_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCategories.SelectedIndexChanged
        If cboCategories.SelectedItem Is Nothing = False Then
            Dim c As ListItem = DirectCast(cboCategories.SelectedItem, ListItem)
            Dim itm As New ListItem
            Dim ItmDS As New DataSet
            Dim mErr As String = ""
            Dim SQL As String = ""

            cboItems.Items.Clear()

            itm.Text = "All Items"
            cboItems.Items.Add(itm)

            ' All Items is selected with the flag set so the item handler does not raise a second
            ' event.
            Dim bWasChanging = bChanging
            bChanging = True
            cboItems.SelectedItem = itm
            bChanging = bWasChanging

            ' For All Categories the list holds only All Items and Other and stays disabled.
            If cboCategories.SelectedIndex = 0 Then
                cboItems.Enabled = False
            Else
                ' A null category Value is sent to the procedure as 1.
                SQL = "EXEC LoadMasterKBItems " & xNullFunctions.iNull(c.Value, 1, True)
                LDT.SelectFill(SQL, "Items", ItmDS, mErr)
                For Each x As DataRow In ItmDS.Tables("Items").Rows
                    itm = New ListItem
                    itm.Text = xNullFunctions.sNull(x("ItemName"), 0, True)
                    itm.Value = xNullFunctions.iNull(x("KBItemID"), 0, True)
                    cboItems.Items.Add(itm)
                Next
                cboItems.Enabled = True
            End If

            ' Other is always added last with Value -1, after any loaded items.
            itm = New ListItem
            itm.Text = "Other"
            itm.Value = -1
            cboItems.Items.Add(itm)

            ' Raised here with All Items as the item, unless a programmatic load such as
            ' LoadCategories is running.
            If bChanging = False Then
                RaiseEvent CategoryOrItemChanged(DirectCast(cboCategories.SelectedItem, ListItem), DirectCast(cboItems.SelectedItem, ListItem))
            End If
        Else
            cboItems.Enabled = False
        End If
    End Sub
    Private Sub cboItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboItems.SelectedIndexChanged
        If bChanging = False AndAlso cboItems.SelectedItem Is Nothing = False Then
            RaiseEvent CategoryOrItemChanged(DirectCast(cboCategories.SelectedItem, ListItem), DirectCast(cboItems.SelectedItem, ListItem))
        End If
    End Sub
    Private Sub frmFilterMisc_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ' Modes not listed below keep the violation gradient.
        Dim t As ThemeTools.Functions.GradientTypes = ThemeTools.Functions.GradientTypes.ViolationColorHorizontal

        Select Case mMode
            Case Enums.PlatMapModes.IAQ
                t = ThemeTools.Functions.GradientTypes.LicenseColorHorizontal
            Case Enums.PlatMapModes.Violations
                t = ThemeTools.Functions.GradientTypes.ViolationColorHorizontal
            Case Enums.PlatMapModes.FullPlatMap
                t = ThemeTools.Functions.GradientTypes.MiscColorHorizontal
            Case Enums.PlatMapModes.MaintenanceItems
                t = ThemeTools.Functions.GradientTypes.ProblemColorHorizontal
        End Select


        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, t)
    End Sub
    Private Sub frmFilterMisc_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Each combo keeps a 29-pixel margin from the panel width.
        cboCategories.Width = Me.Width - 29
        cboInspectors.Width = Me.Width - 29
        cboItems.Width = Me.Width - 29
        cboVendors.Width = Me.Width - 29
    End Sub

End Class
