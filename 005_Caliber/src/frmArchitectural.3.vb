' Partial form class that edits one architectural item, keeping per-area load flags, loading state
' and the current unit, account, group and client. Each of the three constructors runs the
' designer setup, sets the icon, binds the item and configures the actions grid as a fixed,
' read-only list. The first starts a new item for a given process, the second adopts an existing
' item, and the third also resolves the unit, group and client from IDs through the shared core.
' The four properties read and write the same fields the third constructor fills, so callers of
' the other constructors can supply that context afterwards.
Imports System.Windows.Forms
Imports ArcClasses
Imports Common_Objects
Imports DataCore

Partial Public Class frmArchitectural
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The seven loaded flags start False for every new form instance, one each for actions, notes,
    ''' documents, letters, charges, steps and fees.
    ''' </summary>
    Private bActionsLoaded As Boolean = False
    Private bNotesLoaded As Boolean = False
    Private bDocsLoaded As Boolean = False
    Private bLettersLoaded As Boolean = False
    Private bChargesLoaded As Boolean = False
    Private bStepsLoaded As Boolean = False
    Private bFeesLoaded As Boolean = False

    ''' <summary>
    ''' Field initializers run when the instance is created, before the constructor body, so this
    ''' holds the day the form was constructed until something changes it.
    ''' </summary>
    Private LastNotificationDate As Date = Today
    Private bLastNotificationExists As Boolean = False
    ''' <summary>
    ''' Starts True, so the form counts as loading from construction onward; bIsFirst likewise
    ''' starts True.
    ''' </summary>
    Private bIsLoading As Boolean = True
    Private bReadOnly As Boolean = False
    Private bIsFirst As Boolean = True
    Private bLoadingActions As Boolean = False

    Private mbChecked As Boolean = True

    Public Property Unit() As Common_Objects.Unit
        Get
            Return mCurUnit
        End Get
        Set(ByVal value As Common_Objects.Unit)
            mCurUnit = value
        End Set
    End Property

    Public Property UnitAccountID() As Integer
        Get
            Return mCurUnitAccountID
        End Get
        Set(ByVal value As Integer)
            mCurUnitAccountID = value
        End Set
    End Property

    Public Property Group() As Common_Objects.Group
        Get
            Return curGroup
        End Get
        Set(ByVal value As Common_Objects.Group)
            curGroup = value
        End Set
    End Property

    Public Property Client() As Common_Objects.Client
        Get
            Return curClient
        End Get
        Set(ByVal value As Common_Objects.Client)
            curClient = value
        End Set
    End Property


#Region "Constructors"
    ''' <summary>
    ''' Builds the form for a process with a freshly created, empty item, so mArcItem is never
    ''' Nothing after this constructor.
    ''' </summary>
    Public Sub New(ByVal ap As ArchitecturalProcess)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon
        Me.mArcProcess = ap
        mArcItem = New ArchitecturalItem

        ' The actions grid is display only: the active filter, editing, adding and deleting rows,
        ' grouping, the indicator column and detail buttons are all turned off, whole rows take
        ' focus and odd rows are shaded. These settings must come after InitializeComponent, which
        ' creates gvActions.
        gvActions.ActiveFilterEnabled = False
        gvActions.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus

        gvActions.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
        gvActions.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
        gvActions.OptionsBehavior.Editable = False
        gvActions.OptionsSelection.UseIndicatorForSelection = False
        gvActions.OptionsView.EnableAppearanceOddRow = True
        gvActions.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.None
        gvActions.OptionsView.ShowDetailButtons = False
        gvActions.OptionsView.ShowGroupPanel = False
        gvActions.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False
        gvActions.OptionsSelection.EnableAppearanceFocusedCell = False
        gvActions.OptionsView.ShowIndicator = False
        gvActions.OptionsView.ColumnAutoWidth = False
        gvActions.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.False
        gvActions.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.False
        gvActions.OptionsCustomization.AllowGroup = False

        ' Fixed row height in pixels; ColumnAutoWidth is off, so columns keep their own widths
        ' instead of being squeezed to fit the grid.
        gvActions.RowHeight = 22
    End Sub

    ''' <summary>
    ''' Adopts the caller's item; only the reference is stored, so edits made through the form act
    ''' on the caller's own object.
    ''' </summary>
    Public Sub New(ByRef uap As ArchitecturalItem)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon
        mArcItem = uap

        gvActions.ActiveFilterEnabled = False
        gvActions.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus

        gvActions.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
        gvActions.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
        gvActions.OptionsBehavior.Editable = False
        gvActions.OptionsSelection.UseIndicatorForSelection = False
        gvActions.OptionsView.EnableAppearanceOddRow = True
        gvActions.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.None
        gvActions.OptionsView.ShowDetailButtons = False
        gvActions.OptionsView.ShowGroupPanel = False
        gvActions.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False
        gvActions.OptionsSelection.EnableAppearanceFocusedCell = False
        gvActions.OptionsView.ShowIndicator = False
        gvActions.OptionsView.ColumnAutoWidth = False
        gvActions.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.False
        gvActions.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.False
        gvActions.OptionsCustomization.AllowGroup = False

        gvActions.RowHeight = 22
    End Sub

    ''' <summary>
    ''' Besides adopting the item, looks up the unit and group by ID and the client by ID through
    ''' the separate full lookup, and stores the account ID exactly as given.
    ''' </summary>
    Public Sub New(ByRef uap As ArchitecturalItem, ByVal iUnitID As Integer, ByVal iUnitAccountID As Integer, _
    ByVal iGroupID As Integer, ByVal iClientID As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon

        mArcItem = uap

        mCurUnit = Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Unit, iUnitID)
        mCurUnitAccountID = iUnitAccountID
        curGroup = Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, iGroupID)
        curClient = Globals.gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, iClientID)

        ' Same grid setup as in the other two constructors; a change to one copy has to be
        ' repeated in all three to keep the grid consistent.
        gvActions.ActiveFilterEnabled = False
        gvActions.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus

        gvActions.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
        gvActions.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
        gvActions.OptionsBehavior.Editable = False
        gvActions.OptionsSelection.UseIndicatorForSelection = False
        gvActions.OptionsView.EnableAppearanceOddRow = True
        gvActions.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.None
        gvActions.OptionsView.ShowDetailButtons = False
        gvActions.OptionsView.ShowGroupPanel = False
        gvActions.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False
        gvActions.OptionsSelection.EnableAppearanceFocusedCell = False
        gvActions.OptionsView.ShowIndicator = False
        gvActions.OptionsView.ColumnAutoWidth = False
        gvActions.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.False
        gvActions.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.False
        gvActions.OptionsCustomization.AllowGroup = False

        gvActions.RowHeight = 22
    End Sub
#End Region
End Class
