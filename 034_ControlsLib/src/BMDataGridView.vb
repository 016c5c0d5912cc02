' A DevExpress grid control that sets up its grid view with read-only display defaults, fits
' column widths to content or stretches them to fill the view, and keeps each layout as XML under
' the roaming application data folder. LoadViewSettings restores the layout; it is also run by the
' parameterless SetProperties. SaveViewSettings writes it whenever the view reports a column move,
' filter change, grouping, width change or a change in find-panel visibility, unless ManualLoading
' is True. The gv field is shared by all of these and is taken from MainView on Load or when first
' needed. When the data source changes, columns whose name contains "date" switch to custom
' sorting so they compare as DateTime values.
Imports DevExpress.Utils.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports System.Resources
Imports System.IO


Public Class BMDataGridView
    Inherits DevExpress.XtraGrid.GridControl
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below attach to whichever view is assigned here.
    ''' </summary>
    Private WithEvents gv As DevExpress.XtraGrid.Views.Grid.GridView
    ''' <summary>
    ''' Last known find-panel visibility, so gv_Layout saves only when it actually flips. It is
    ''' refreshed after a restore so that restoring a layout does not trigger a save.
    ''' </summary>
    Private mLastFindShownValue As Boolean = False
    ''' <summary>
    ''' While True, SaveViewSettings returns at once. Callers set it through ManualLoading so that
    ''' bulk changes to the grid do not overwrite the saved layout.
    ''' </summary>
    Private mbLoading As Boolean = False
    ''' <summary>
    ''' The delegates let the width helpers re-invoke themselves on the control's thread.
    ''' </summary>
    Private Delegate Sub DEL_SetDGColWidthMode(dg As BMDataGridView, dgv As DevExpress.XtraGrid.Views.Grid.GridView, bColumnAutoWidth As Boolean)
    Private Delegate Sub DEL_SetDGColBestFitWidthMode(dg As BMDataGridView, dgv As DevExpress.XtraGrid.Views.Grid.GridView)
    ''' <summary>
    ''' Folder under ApplicationData. With the default, files go to
    ''' "&lt;AppData&gt;\Caliber\ViewSettings\".
    ''' </summary>
    Private mViewSettingsFolder As String = "Caliber"
    ''' <summary>
    ''' Inserted between the control name and "_ViewSettings.xml", so one grid can keep several
    ''' named layouts.
    ''' </summary>
    Private mExtraViewSettingsString As String = ""

    Public Property ManualLoading As Boolean
        Get
            Return mbLoading
        End Get
        Set(value As Boolean)
            mbLoading = value
        End Set
    End Property
    ''' <summary>
    ''' The gv parameter shadows the field. The defaults and width fitting apply to the passed view,
    ''' while the optional layout restore acts on the field. Assigning GridControl = Me attaches the
    ''' passed view to this control.
    ''' </summary>
    Public Sub SetProperties(AddDefaults As Boolean, gv As DevExpress.XtraGrid.Views.Grid.GridView, bLoadViewSettings As Boolean, bRelativeSize As Boolean)
        If bLoadViewSettings = True Then
            ' Runs before the defaults, so when both refer to the same view, the defaults below
            ' override the same options in the restored layout.
            SetProperties()
        End If
        If AddDefaults Then
            gv.ActiveFilterEnabled = False
            gv.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus

            gv.GridControl = Me
            gv.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
            gv.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
            gv.OptionsBehavior.Editable = False

            gv.OptionsSelection.UseIndicatorForSelection = False

            gv.OptionsView.EnableAppearanceOddRow = True
            gv.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.None
            gv.OptionsView.ShowDetailButtons = False
            gv.OptionsView.ShowGroupPanel = False
            gv.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False
            gv.OptionsSelection.EnableAppearanceFocusedCell = False
            gv.OptionsView.ShowIndicator = False
            gv.OptionsView.ColumnAutoWidth = False

            gv.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.False
            gv.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.False
            gv.OptionsCustomization.AllowGroup = False
            gv.RowHeight = 22
        End If
        Try
            ' Auto width is switched off first so that BestFitColumns measures natural widths
            ' instead of squeezing columns into the visible area.
            SetDGColWidthModeThreadSafe(Me, gv, False)

        Catch ex As Exception

        End Try


        ' Best fit measures at most 10 rows, the limit set in SetDGColWidthModeThreadSafe.
        SetDGColBestFitModeThreadSafe(Me, gv)

        If bRelativeSize = True Then
            Try
                Dim RowIndexWidth As Integer = 0

                Try
                    Dim dgi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo = gv.GetViewInfo

                    If dgi.ColumnsInfo.Count > 0 Then
                        ' A first header entry with no Column is treated as the row indicator, and
                        ' its width is counted. If the first entry is a real column, 0 is used.
                        RowIndexWidth = If(IsNothing(dgi.ColumnsInfo(0).Column), dgi.ColumnsInfo(0).Bounds.Width, 0)
                    End If
                Catch ex As Exception

                End Try

                Dim TotalWidth As Integer = RowIndexWidth
                ' Adds one pixel per column for the separator when vertical lines are not turned
                ' off.
                Dim nSizes As Integer = If(gv.OptionsView.ShowVerticalLines <> DevExpress.Utils.DefaultBoolean.False, 1, 0)
                For Each dc As DevExpress.XtraGrid.Columns.GridColumn In gv.VisibleColumns
                    ' Only this overload caps Boolean columns at 32 pixels before summing.
                    If dc.ColumnType Is GetType(Boolean) Then dc.MaxWidth = 32
                    TotalWidth = TotalWidth + dc.GetBestWidth + nSizes
                Next

                ' Example: view 800 wide, no indicator, vertical lines off, best widths 200, 150
                ' and 100. TotalWidth is 450, which is less than 800, so auto width is turned on
                ' and the columns stretch to fill. If the sum is greater than the view width, the
                ' columns keep their best-fit widths.
                If gv.ViewRect.Width > TotalWidth Then SetDGColWidthModeThreadSafe(Me, gv, True)
            Catch ex As Exception

            End Try
        End If


    End Sub
    ''' <summary>
    ''' An empty caption is stored as a single space. A bad index or missing view is swallowed
    ''' silently.
    ''' </summary>
    Public Sub SetColumnHeaderText(colIndex As Integer, headertext As String)
        Try
            If headertext = "" Then headertext = " "
            If gv Is Nothing Then
                gv = MainView
            End If
            gv.Columns(colIndex).Caption = headertext
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Restores the saved layout into the field view, then runs the same width fitting without the
    ''' Boolean cap.
    ''' </summary>
    Public Sub SetProperties()
        LoadViewSettings()

        Try
            SetDGColWidthModeThreadSafe(Me, gv, False)

        Catch ex As Exception

        End Try


        SetDGColBestFitModeThreadSafe(Me, gv)
        Try
            Dim RowIndexWidth As Integer = 0

            Try
                Dim dgi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo = gv.GetViewInfo

                If dgi.ColumnsInfo.Count > 0 Then
                    RowIndexWidth = If(IsNothing(dgi.ColumnsInfo(0).Column), dgi.ColumnsInfo(0).Bounds.Width, 0)
                End If

            Catch ex As Exception

            End Try

            Dim TotalWidth As Integer = RowIndexWidth
            Dim nSizes As Integer = If(gv.OptionsView.ShowVerticalLines <> DevExpress.Utils.DefaultBoolean.False, 1, 0)
            For Each dc As DevExpress.XtraGrid.Columns.GridColumn In gv.VisibleColumns
                TotalWidth = TotalWidth + dc.GetBestWidth + nSizes
            Next

            If gv.ViewRect.Width > TotalWidth Then SetDGColWidthModeThreadSafe(Me, gv, True)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Width fitting only, for a view passed in; no layout is loaded.
    ''' </summary>
    Public Sub SetProperties(gv As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            SetDGColWidthModeThreadSafe(Me, gv, False)

        Catch ex As Exception

        End Try


        SetDGColBestFitModeThreadSafe(Me, gv)
        Try
            Dim RowIndexWidth As Integer = 0

            Try
                Dim dgi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo = gv.GetViewInfo

                If dgi.ColumnsInfo.Count > 0 Then
                    RowIndexWidth = If(IsNothing(dgi.ColumnsInfo(0).Column), dgi.ColumnsInfo(0).Bounds.Width, 0)
                End If

            Catch ex As Exception

            End Try

            Dim TotalWidth As Integer = RowIndexWidth
            Dim nSizes As Integer = If(gv.OptionsView.ShowVerticalLines <> DevExpress.Utils.DefaultBoolean.False, 1, 0)
            For Each dc As DevExpress.XtraGrid.Columns.GridColumn In gv.VisibleColumns
                TotalWidth = TotalWidth + dc.GetBestWidth + nSizes
            Next

            If gv.ViewRect.Width > TotalWidth Then SetDGColWidthModeThreadSafe(Me, gv, True)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' When called off the UI thread, it marshals itself through the synchronous Invoke. Any error,
    ''' including a disposed control, is ignored.
    ''' </summary>
    Private Sub SetDGColWidthModeThreadSafe(dg As BMDataGridView, dgv As DevExpress.XtraGrid.Views.Grid.GridView, bColumnAutoWidth As Boolean)
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_SetDGColWidthMode(AddressOf SetDGColWidthModeThreadSafe)
                Me.Invoke(d, New Object() {dg, dgv, bColumnAutoWidth})
            Else
                ' Limits best-fit measurement to the first 10 rows to keep it cheap on large data.
                dgv.BestFitMaxRowCount = 10
                dgv.OptionsView.ColumnAutoWidth = bColumnAutoWidth
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub SetDGColBestFitModeThreadSafe(dg As BMDataGridView, dgv As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_SetDGColBestFitWidthMode(AddressOf SetDGColBestFitModeThreadSafe)
                Me.Invoke(d, New Object() {dg, dgv})
            Else
                dgv.BestFitColumns()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Applies only to columns that exist now. Columns added later by a new data source stay
    ''' sortable.
    ''' </summary>
    Public Sub DisableSorting()
        If gv Is Nothing Then
            gv = MainView
        End If

        If Not gv Is Nothing Then
            For Each dc As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns
                dc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            Next

        End If
    End Sub
    ''' <summary>
    ''' Tries the file that includes ExtraViewSettingsString first. If that file is missing but the
    ''' folder exists, it falls back to the generic file without the extra string.
    ''' </summary>
    Public Sub LoadViewSettings()

        Try
            If gv Is Nothing Then
                gv = MainView
            End If
            If Not gv Is Nothing Then
                Dim viewSettingsPath As String = ""
                Dim viewSettingsView As String = ""
                GetViewName(viewSettingsPath, viewSettingsView, mExtraViewSettingsString)
                If Directory.Exists(viewSettingsPath) = True AndAlso File.Exists(viewSettingsPath & viewSettingsView) = False Then
                    GetViewName(viewSettingsPath, viewSettingsView, "")
                End If
                If Directory.Exists(viewSettingsPath) = True AndAlso File.Exists(viewSettingsPath & viewSettingsView) = True Then
                    ' Makes sure the grid is fully built before the XML layout is applied to its
                    ' view.
                    ForceInitialize()
                    gv.RestoreLayoutFromXml(viewSettingsPath & viewSettingsView)
                    mLastFindShownValue = gv.IsFindPanelVisible
                End If
            End If
        Catch ex As Exception
            System.Console.WriteLine(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Saves the specific layout, creating the folder on first use.
    ''' </summary>
    Public Sub SaveViewSettings()

        Try
            If mbLoading = True Then Exit Sub
            If Not gv Is Nothing Then
                Dim viewSettingsPath As String = ""
                Dim viewSettingsView As String = ""
                GetViewName(viewSettingsPath, viewSettingsView, mExtraViewSettingsString)
                If Directory.Exists(viewSettingsPath) = False Then
                    Directory.CreateDirectory(viewSettingsPath)
                End If
                If Directory.Exists(viewSettingsPath) = True Then
                    gv.SaveLayoutToXml(viewSettingsPath & viewSettingsView)
                End If
                '15/3/2012 - save another generic...
                If mExtraViewSettingsString <> "" Then
                    GetViewName(viewSettingsPath, viewSettingsView, "")
                    If File.Exists(viewSettingsPath & viewSettingsView) = False Then
                        gv.SaveLayoutToXml(viewSettingsPath & viewSettingsView)
                    End If
                End If

            End If
        Catch ex As Exception
            System.Console.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Example: control "dgOrders", extra "_A", parent "OrdersPanel" gives
    ''' "OrdersPanel_dgOrders_A_ViewSettings.xml"; with no parent it gives
    ''' "dgOrders_A_ViewSettings.xml". The path ends in a backslash so that the two parts can be
    ''' joined directly.
    ''' </summary>
    Private Sub GetViewName(ByRef sPathName As String, ByRef sFileName As String, ByVal sExtraViewSettingString As String)
        Dim sPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & mViewSettingsFolder & "\ViewSettings\"
        Dim sFile As String = "_ViewSettings.xml"

        Dim sView As String = String.Format("{0}{1}{2}", Name, sExtraViewSettingString, sFile)
        Dim oPrnt As Object = Nothing
        ' Called with Nothing, GetParent returns the immediate Parent. Name is then read
        ' late-bound from the Object.
        GetParent(oPrnt)

        If Not oPrnt Is Nothing Then
            sView = String.Format("{0}_{1}{2}{3}", oPrnt.Name, Name, sExtraViewSettingString, sFile)
        End If

        sPathName = sPath
        sFileName = sView
    End Sub

    ''' <summary>
    ''' Fills oPrnt by reference and logs any exception to the console.
    ''' </summary>
    Private Sub GetParent(ByRef oPrnt As Object)
        Try

            If oPrnt Is Nothing Then
                oPrnt = Parent
            ElseIf (Not TypeOf (oPrnt) Is Form) And (Not TypeOf (oPrnt) Is XtraForm) And (Not TypeOf (oPrnt) Is UserControl) Then
                GetParent(oPrnt)

            End If



        Catch ex As Exception
            System.Console.WriteLine(ex.ToString)
        End Try
    End Sub

    Public Property ViewSettingsFolderName() As String
        Get
            Return mViewSettingsFolder
        End Get
        Set(value As String)
            mViewSettingsFolder = value
        End Set
    End Property

    Public Property ExtraViewSettingsString As String
        Get
            Return mExtraViewSettingsString
        End Get
        Set(value As String)
            mExtraViewSettingsString = value
        End Set
    End Property

    ''' <summary>
    ''' Each of these view events persists the layout, subject to ManualLoading.
    ''' </summary>
    Private Sub gv_ColumnPositionChanged(sender As Object, e As EventArgs) Handles gv.ColumnPositionChanged,
        gv.ColumnFilterChanged,
        gv.EndGrouping,
        gv.ColumnWidthChanged

        Me.SaveViewSettings()
    End Sub

    ''' <summary>
    ''' Layout fires often, so it saves only when find-panel visibility has changed since the last
    ''' check.
    ''' </summary>
    Private Sub gv_Layout(sender As Object, e As EventArgs) Handles gv.Layout
        If mLastFindShownValue <> gv.IsFindPanelVisible Then
            mLastFindShownValue = gv.IsFindPanelVisible
            SaveViewSettings()
        End If
    End Sub

    ''' <summary>
    ''' Binds gv, and with it the event handlers, to the main view once the control loads.
    ''' </summary>
    Private Sub BMDataGridView_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            gv = Me.MainView
        Catch ex As Exception

        End Try

    End Sub
    Private Sub gv_CustomColumnSort(sender As Object, e As CustomColumnSortEventArgs) Handles gv.CustomColumnSort
        Try
            ' Matches "date" in Name or FieldName, ignoring case, the same test used in
            ' gv_DataSourceChanged. If a value cannot be converted, the exception skips Handled,
            ' and the grid's default comparison is used.
            If ((e.Column.Name.ToLower.Contains("date")) Or (e.Column.FieldName.ToLower.Contains("date"))) Then
                Dim t As DateTime = Convert.ToDateTime(e.Value1)
                Dim t1 As DateTime = Convert.ToDateTime(e.Value2)
                ' Sort in ascending order.
                e.Result = System.Collections.Comparer.Default.Compare(t, t1)
                ' Marks the comparison as done so the grid uses Result instead of its own
                ' ordering. The grid applies the descending direction itself.
                e.Handled = True
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' CustomColumnSort fires only for columns whose SortMode is Custom, so the date columns are
    ''' switched each time a data source produces columns.
    ''' </summary>
    Private Sub gv_DataSourceChanged(sender As Object, e As EventArgs) Handles gv.DataSourceChanged
        If Not gv.DataSource Is Nothing Then
            If gv.Columns.Count > 0 Then
                For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns
                    If ((gc.Name.ToLower.Contains("date")) Or (gc.FieldName.ToLower.Contains("date"))) Then
                        gc.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
                    End If
                Next
            End If
        End If
    End Sub

End Class
