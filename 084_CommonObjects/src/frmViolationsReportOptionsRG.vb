' Collects the options for a reporting-group violations report and exposes them as properties over
' the form's controls. The constructor builds the ViolationReport source from the user fields of
' Globals.gUsr and seeds the item list with an "All" entry of value 0. The caller then runs
' LoadDropDowns to fill the sort, inspector and category lists before reading or setting any ID
' property. Choosing any category but the first reloads the item list from vrBL for that category,
' while the first category disables it. Every getter reads control state directly, so values
' reflect the form at the moment they are read.
Imports ControlsLib
Imports Reports.ReportingGroup
Imports CaliberData
Imports SharedObjects

Public Class frmViolationsReportOptionsRG

#Region "Fields"
    ''' <summary>
    ''' Source of the inspector, category and per-category item lists, each enumerated as ID-to-name
    ''' pairs; the name is shown and the ID kept as the ListItem value.
    ''' </summary>
    Private vrBL As Reports.ReportingGroup.ViolationReport
    Private ReadOnly _isMaintenance As Boolean = True
#End Region

#Region "Constructors"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        vrBL = New ViolationReport(New CaliberData.InspectorData, New CaliberData.CategoryData, New CaliberData.ItemsData, Globals.gUsr.RefID, Globals.gUsr.FirstName, Globals.gUsr.LastName)
        ' Runs before LoadDropDowns so the "All" entry already sits at index 0 when the category
        ' handler first sets cmBoxItem.SelectedIndex to 0.
        IniItems()
    End Sub
#End Region

#Region "Methods"
    Private Sub LoadSortingOptions()
        cmBoxSortOrder.Properties.Items.Clear()
        cmBoxSortOrder.Properties.Items.Add("Ascending")
        cmBoxSortOrder.Properties.Items.Add("Descending")
        ' SortOrder returns this index, so 0 means Ascending and 1 Descending.
        cmBoxSortOrder.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Call once after construction; the ID getters cast the selected item, which needs filled
    ''' lists. Only the sort list is cleared first, while the inspector and category loaders append
    ''' to whatever is already there.
    ''' </summary>
    Public Sub LoadDropDowns()

        LoadSortingOptions()

        LoadInspectors()

        LoadCategories()

    End Sub
    Private Sub IniItems()
        cmBoxItem.Items.Add(New ListItem("All", 0))
    End Sub

#Region "Loads"
    Private Sub LoadInspectors()
        For Each InspectorName As KeyValuePair(Of Integer, String) In vrBL.Inspectors
            cmBoxInspectors.Items.Add(New ListItem(InspectorName.Value, InspectorName.Key))
        Next

        ' Selects the first inspector in the order vrBL.Inspectors enumerates them.
        cmBoxInspectors.SelectedIndex = 0

    End Sub

    Private Sub LoadCategories()
        For Each categoryName As KeyValuePair(Of Integer, String) In vrBL.Categories
            cmBoxCategories.Items.Add(New ListItem(categoryName.Value, categoryName.Key))
        Next

        ' When this changes the index, SelectedIndexChanged fires, and for the first category it
        ' puts cmBoxItem on its "All" entry and disables that list.
        cmBoxCategories.SelectedIndex = 0
    End Sub

    Private Sub LoadItems()
        ' CategoryID is read from the currently selected category, so a category must be selected
        ' before this runs.
        For Each Item As KeyValuePair(Of Integer, String) In vrBL.Items(CategoryID)
            cmBoxItem.Items.Add(New ListItem(Item.Value, Item.Key))
        Next
    End Sub
#End Region

#Region "UI"
    Private Sub status_checkChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdBtnAllStatus.CheckedChanged
        ' The individual status boxes only apply when All is not chosen.
        pnlSelectedStatus.Enabled = Not rdBtnAllStatus.Checked
    End Sub

    Private Sub cmBoxCategories_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmBoxCategories.SelectedIndexChanged
        ' The first category acts as no category filter: the item list stays on its first entry
        ' and is disabled.
        If cmBoxCategories.SelectedIndex.Equals(0) Then
            cmBoxItem.SelectedIndex = 0
            cmBoxItem.Enabled = False
        Else
            ' Clearing also removes the "All" entry added by IniItems, so after a reload index 0
            ' is the first item vrBL returns for that category.
            cmBoxItem.Items.Clear()
            CategoryID = CInt(CType(cmBoxCategories.SelectedItem, ListItem).Value)
            LoadItems()
            cmBoxItem.Enabled = True
            cmBoxItem.SelectedIndex = 0
        End If


    End Sub

    Private Sub chkBoxAdditionalOptionsShow_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkBxShowLastStatus.CheckedChanged, chkBxShowLatestAction.CheckedChanged
        ' Forms a chain: Last Status is usable only when Latest Action is checked, and Action
        ' Person only when Last Status is both usable and checked. Unchecking Latest Action
        ' disables both, but their checked state is kept, so ShowLastStatusChange and
        ' ShowActionPerson still return it.
        chkBxShowLastStatus.Enabled = chkBxShowLatestAction.Checked
        chkBxShowActionPerson.Enabled = chkBxShowLastStatus.Checked
        chkBxShowActionPerson.Enabled = chkBxShowLastStatus.Enabled And chkBxShowLastStatus.Checked
    End Sub

#End Region

#End Region

#Region "Properites"
    Public Property StatusAll() As Boolean
        Get
            Return rdBtnAllStatus.Checked
        End Get
        Set(ByVal value As Boolean)
            ' Sets both radio buttons and the panel explicitly, so the panel is right even when
            ' the value is unchanged and no CheckedChanged event fires.
            rdBtnAllStatus.Checked = value
            rdBtnSelectedStatuses.Checked = Not value
            pnlSelectedStatus.Enabled = rdBtnSelectedStatuses.Checked
        End Set
    End Property

    Public Property OpenViolations() As Boolean
        Get
            Return chkBxOpenStatus.Checked
        End Get
        Set(ByVal value As Boolean)
            chkBxOpenStatus.Checked = value
        End Set
    End Property

    Public Property PastDueViolations() As Boolean
        Get
            Return chkBxPastDueStatus.Checked
        End Get
        Set(ByVal value As Boolean)
            chkBxPastDueStatus.Checked = value
        End Set
    End Property

    Public Property MonitoredItems() As Boolean
        Get
            Return chkBxMonitoredStatus.Checked
        End Get
        Set(ByVal value As Boolean)
            chkBxMonitoredStatus.Checked = value
        End Set
    End Property

    Public Property ClosedViolations() As Boolean
        Get
            Return chkBxClosedStatus.Checked
        End Get
        Set(ByVal value As Boolean)
            chkBxClosedStatus.Checked = value
        End Set
    End Property

    Public Property DateSelectionParameters As ViewerSettings.DateFromOptions
        Get
            ' Tests the buttons in the order last status, created, last action, and falls back to
            ' CreatedDate when none is checked.
            Return If(rdBtnLatestDateStatus.Checked, ViewerSettings.DateFromOptions.LastStatusDate, If(rdBtnDateViolationCreated.Checked, ViewerSettings.DateFromOptions.CreatedDate, If(rdBtnLastActionDate.Checked, ViewerSettings.DateFromOptions.LastActionDate, ViewerSettings.DateFromOptions.CreatedDate)))
        End Get
        Set(value As ViewerSettings.DateFromOptions)
            ' A value outside the three listed cases leaves all three buttons as they were.
            Select Case value
                Case ViewerSettings.DateFromOptions.LastStatusDate
                    rdBtnLatestDateStatus.Checked = True

                    rdBtnDateViolationCreated.Checked = False
                    rdBtnLastActionDate.Checked = False
                Case ViewerSettings.DateFromOptions.CreatedDate
                    rdBtnLatestDateStatus.Checked = False
                    rdBtnDateViolationCreated.Checked = True
                    rdBtnLastActionDate.Checked = False

                Case ViewerSettings.DateFromOptions.LastActionDate
                    rdBtnLatestDateStatus.Checked = False
                    rdBtnDateViolationCreated.Checked = False
                    rdBtnLastActionDate.Checked = True

            End Select
        End Set
    End Property

    Public Property AwaitingPrinting() As Boolean
        Get
            Return chkBxAwaitPrintOption.Checked
        End Get
        Set(ByVal value As Boolean)
            chkBxAwaitPrintOption.Checked = value
        End Set
    End Property

    Public Property ShowOnlyViolationEtc() As Boolean
        Get
            Return chkBxBypassedByInspector.Checked
        End Get
        Set(ByVal value As Boolean)
            chkBxBypassedByInspector.Checked = value
        End Set
    End Property

    Public Property InspectorID() As Integer
        Get
            ' Returns the Value of the selected ListItem. The cast gives Nothing when nothing is
            ' selected, so read this only after LoadDropDowns.
            Return CInt(TryCast(cmBoxInspectors.SelectedItem, ListItem).Value)
        End Get
        Set(ByVal value As Integer)
            ' Picks the first item whose Value equals the given ID; with no match the current
            ' selection is kept.
            For Each item As ListItem In cmBoxInspectors.Items
                If item.Value = value Then
                    cmBoxInspectors.SelectedItem = item
                    Exit For
                End If
            Next
        End Set
    End Property

    Public Property CategoryID() As Integer
        Get
            Return CInt(TryCast(cmBoxCategories.SelectedItem, ListItem).Value)
        End Get
        Set(value As Integer)
            For Each item As ListItem In cmBoxCategories.Items
                ' When this changes the selection, the category handler runs, so choosing a
                ' non-first category here also reloads the item list.
                If item.Value = value Then
                    cmBoxCategories.SelectedItem = item
                    Exit For
                End If
            Next
        End Set
    End Property

    Public Property ItemID() As Integer
        Get
            Return CInt(TryCast(cmBoxItem.SelectedItem, ListItem).Value)
        End Get
        Set(value As Integer)
            ' Matches against the list built for the current category, so set CategoryID before
            ' ItemID.
            For Each item As ListItem In cmBoxItem.Items
                If item.Value = value Then
                    cmBoxItem.SelectedItem = item
                    Exit For
                End If
            Next
        End Set
    End Property

    Public Property ShowNonBoardOK() As Boolean
        Get
            Return chkBxShowNonBoardMember.Checked
        End Get
        Set(ByVal value As Boolean)
            chkBxShowNonBoardMember.Checked = value
        End Set
    End Property

    Public Property IncludePictures() As Boolean
        Get
            Return chkBxIncludePictures.Checked
        End Get
        Set(ByVal value As Boolean)
            chkBxIncludePictures.Checked = value
        End Set
    End Property

    Public Property ShowLatestAction() As Boolean
        Get
            Return chkBxShowLatestAction.Checked
        End Get
        Set(ByVal value As Boolean)
            chkBxShowLatestAction.Checked = value
        End Set
    End Property

    Public Property ShowLastStatusChange() As Boolean
        Get
            Return chkBxShowLastStatus.Checked
        End Get
        Set(ByVal value As Boolean)
            chkBxShowLastStatus.Checked = value
        End Set
    End Property

    Public Property ShowActionPerson() As Boolean
        Get
            Return chkBxShowActionPerson.Checked
        End Get
        Set(ByVal value As Boolean)
            chkBxShowActionPerson.Checked = value
        End Set
    End Property

    Public Property ShowRequiredAction() As Boolean
        Get
            Return chkBxShowRequiredAction.Checked
        End Get
        Set(ByVal value As Boolean)
            chkBxShowRequiredAction.Checked = value
        End Set
    End Property

    Public Property IgnoreReportGroupDateRange() As Boolean
        Get
            Return chkIgnoreDateRange.Checked
        End Get
        Set(ByVal value As Boolean)
            chkIgnoreDateRange.Checked = value
        End Set
    End Property

    Public Property SortOrder() As Integer
        Get
            ' -1 means nothing is selected and is reported as 0, the Ascending position.
            Return If(cmBoxSortOrder.SelectedIndex = -1, 0, cmBoxSortOrder.SelectedIndex)
        End Get
        Set(value As Integer)
            ' Takes the index directly, so 0 and 1 are the entries LoadSortingOptions adds.
            cmBoxSortOrder.SelectedIndex = value
        End Set
    End Property
#End Region

End Class
