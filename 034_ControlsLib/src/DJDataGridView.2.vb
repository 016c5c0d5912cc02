' Adds an optional lazy-load mode to a grid control: rows from the in-memory DataTable mSource are
' fed to the grid through a VirtualServerModeSource instead of binding the table directly. Both
' UseLazyLoad and UpdateLazyLoadGrid go through SetDataSource. In lazy mode it wires the virtual
' source's ConfigurationChanged, MoreRows and GetUniqueValues handlers; otherwise it binds
' mSource. The handlers call GetLazyLoadRows, which under mLazyLoadLock turns DataRows into
' compiled-type objects and caches each object in mCompiledTypeObjectColumn of its row. A grid
' filter is rewritten by ReplaceDevExpressTokens and run through DataTable.Select, and the
' selected rows are kept until the filter or sort text changes.
Imports DevExpress.Data
Imports System.Drawing.Drawing2D
Imports System.Threading
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Menu
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils
Imports System.Drawing.Printing
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.VisualEffects

Partial Public Class DJDataGridView
    Inherits DevExpress.XtraGrid.GridControl

    Public Event Scroll As ScrollEventHandler
    Public Event Sorted As SortedEventHandler
    Public Event MouseDown As MouseDownEventHandler
    Public Event ShowCustomizationForm As ShowCustomizationFormEventHandler
    Public Event ViewSettingsSaving As ViewSettingsSavingEventHandler
    Public Event ViewSettingsLoading As ViewSettingsLoadingEventHandler

    ''' <summary>
    ''' Guards mFilteredAndSortedRows, mFilterSentence and mOrderSentence, which
    ''' ConfigurationChanged and the MoreRows task both use. VB SyncLock is reentrant on one thread,
    ''' so ConfigurationChanged can call GetLazyLoadRows while already holding it.
    ''' </summary>
    Private ReadOnly mLazyLoadLock As New Object()




    ''' <summary>
    ''' Number of rows GetLazyLoadRows returns per call, used only while mLoadInBatchSizes is set
    ''' through UpdateLazyLoadGrid.
    ''' </summary>
    Public Property LazyLoadBatchSize As Integer
        Get
            Return mLazyLoadBatchSize
        End Get
        Set(ByVal value As Integer)
            mLazyLoadBatchSize = value
        End Set
    End Property

    Public Property UseLazyLoad As Boolean
        Get
            Return mUseLazyLoad
        End Get
        Set(ByVal value As Boolean)
            ' The grid is rebound only when the value actually changes and a table exists, so
            ' assigning the same value again leaves the grid as it is.
            Dim CurUseLazyLoad As Boolean = mUseLazyLoad
            mUseLazyLoad = value
            If CurUseLazyLoad <> mUseLazyLoad Then
                If mSource IsNot Nothing Then
                    SetDataSource()
                End If
            End If
        End Set
    End Property


    Public Property IsNotAdmin() As Boolean
        Get
            Return mIsNotAdmin
        End Get
        Set(ByVal value As Boolean)
            mIsNotAdmin = value
        End Set
    End Property

    Public Property AutoSelectFirstRow() As Boolean
        Get
            Return mAutoSelectFirstRow
        End Get
        Set(value As Boolean)
            mAutoSelectFirstRow = value
            ' Before gv exists the flag is only stored.
            If gv IsNot Nothing Then
                gv.OptionsSelection.EnableAppearanceFocusedRow = mAutoSelectFirstRow
            End If
        End Set
    End Property

    Public Property AlternatingRowsDefaultCellStyle As Object
        Get
            Return mAlternatingRowDefaultCellStyle
        End Get
        Set(value As Object)
            mAlternatingRowDefaultCellStyle = value
        End Set
    End Property

    Public Property AllowGridPopupMenu() As Boolean
        Get
            ' Has no backing field and reads the view's column-menu option directly, so gv must
            ' already exist.
            Return gv.OptionsMenu.EnableColumnMenu
        End Get
        Set(value As Boolean)
            gv.OptionsMenu.EnableColumnMenu = value
        End Set
    End Property

    Public ReadOnly Property DGRColumnName() As String
        Get
            Return mDGRColumn
        End Get
    End Property


    Public ReadOnly Property RowPropertiesColumn() As String
        Get
            Return mRowPropertiesColumn
        End Get
    End Property



    Public Property SelectionMode As Boolean
        Get
            Return _SelectionMode
        End Get
        Set(value As Boolean)
            _SelectionMode = value
        End Set
    End Property

    ''' <summary>
    ''' The designer's name for whole-row selection, which SelectionMode holds as True.
    ''' </summary>
    Public Enum ESelectionMode
        FullRow = 1
    End Enum

    Public Property AllowUserToOrderColumns As Boolean
        Get

        End Get
        Set(value As Boolean)

        End Set
    End Property

    Public Property ShowEditingIcon As Boolean
        Get

        End Get
        Set(value As Boolean)

        End Set
    End Property

    Public Property RowsDefaultCellStyle As Object
        Get

        End Get
        Set(value As Object)

        End Set
    End Property

    Public Property RowTemplate As Size
        Get
            Return mRowTemplate
        End Get
        Set(value As Size)

        End Set
    End Property


    ''' <summary>
    ''' Stores the batch and scroll flags read later by GetLazyLoadRows and gv_AsyncCompleted,
    ''' optionally re-sorts mSource, then rebinds or refreshes through SetDataSource.
    ''' </summary>
    Public Sub UpdateLazyLoadGrid(Optional sortFieldName As String = "", Optional sortAscending As Boolean = True, Optional ByVal loadInBatchSizes As Boolean = False, Optional ByVal scrollToLastRow As Boolean = True)
        mLoadInBatchSizes = loadInBatchSizes
        mScrollToLastRow = scrollToLastRow
        If Not String.IsNullOrEmpty(sortFieldName) Then

            ' Builds the sort expression, for example "Name" with sortAscending False gives "Name
            ' DESC".
            mSource.DefaultView.Sort = sortFieldName & " " & IIf(sortAscending, "ASC", "DESC")

            ' ToTable copies the rows in view order into a new table. The unfiltered path of
            ' GetLazyLoadRows indexes mSource.Rows directly, which ignores DefaultView.Sort, so
            ' this copy is what makes the new order show there.
            mSource = mSource.DefaultView.ToTable()

        End If


        SetDataSource()

    End Sub

    ''' <summary>
    ''' In lazy mode the first call creates the virtual source and attaches its handlers, and later
    ''' calls only Refresh it so the grid asks for rows again. Outside lazy mode it binds mSource,
    ''' or calls CreateSourceObject when no table exists yet.
    ''' </summary>
    Private Sub SetDataSource()
        If mUseLazyLoad = True Then
            If mVirtualServerModeSource Is Nothing Then
                mVirtualServerModeSource = New VirtualServerModeSource
                If mCompiledTypeResult IsNot Nothing Then
                    ' RowType gives the virtual source the property layout of the objects that
                    ' GetLazyLoadRows returns.
                    mVirtualServerModeSource.RowType = mCompiledTypeResult.CompiledType
                End If

                AddHandler mVirtualServerModeSource.ConfigurationChanged, AddressOf virtualServerModeSource_ConfigurationChanged
                AddHandler mVirtualServerModeSource.MoreRows, AddressOf virtualServerModeSource_MoreRows
                AddHandler mVirtualServerModeSource.GetUniqueValues, AddressOf virtualServerModeSource_GetUniqueValues
                ' Attached only in the branch that creates the source, so the handler is added
                ' once and not on every refresh.
                AddHandler gv.AsyncCompleted, AddressOf gv_AsyncCompleted
                SetDGDataSourceThreadSafe(Me, mVirtualServerModeSource)
            Else
                mVirtualServerModeSource.Refresh()
            End If
        Else
            If mSource Is Nothing Then
                If mUseLazyLoad = False Then
                    CreateSourceObject()
                End If
            Else
                If mUseLazyLoad = False Then
                    SetDGDataSourceThreadSafe(Me, mSource)
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' After an asynchronous load, focuses the last row and scrolls it into view when
    ''' scrollToLastRow was requested. For example, with 250 rows the handle is 249. An empty grid
    ''' is left alone.
    ''' </summary>
    Private Sub gv_AsyncCompleted(sender As Object, e As EventArgs)
        If mScrollToLastRow And gv.RowCount > 0 Then
            Dim rowHandle As Integer = gv.RowCount - 1
            gv.FocusedRowHandle() = rowHandle
            gv.MakeRowVisible(rowHandle, True)
        End If
    End Sub

    Private Sub virtualServerModeSource_GetUniqueValues(ByVal sender As Object, ByVal e As VirtualServerModeGetUniqueValuesEventArgs)
        ' The task is created with the event's cancellation token, and its body calls
        ' GetUniqueValues with this control and the event data.
        e.UniqueValuesTask = New Task(Of Object())(Function()
                                                       Return GetUniqueValues(Me, e)
                                                   End Function, e.CancellationToken)

    End Sub


    ''' <summary>
    ''' Runs when the grid's filter or sort configuration changes. Clearing mFilteredAndSortedRows
    ''' forces GetLazyLoadRows to run Select again. Rows from index 0 go into UserData, and
    ''' mTotalRowCount is updated through the ByRef argument.
    ''' </summary>
    Private Sub virtualServerModeSource_ConfigurationChanged(ByVal sender As Object, ByVal e As VirtualServerModeRowsEventArgs)
        SyncLock mLazyLoadLock
            mFilteredAndSortedRows = Nothing
            e.UserData = GetLazyLoadRows(0, e, mTotalRowCount)
        End SyncLock
    End Sub

    Public Sub ScrollToBottom()
        ' Moves focus to the view's last row.
        gv.MoveLast()
    End Sub

    Private Sub virtualServerModeSource_MoreRows(ByVal sender As Object, ByVal e As VirtualServerModeRowsEventArgs)
        ' ******************************************************************************************************
        ' Notes:    18MAR24 - Added and set mTotalRowCount if filtering has taken place.
        '           10JUN19 - This needs to be run via FACP or else the filtering will not work correctly.
        '                     Below works fine.
        ' ******************************************************************************************************

        If mSource Is Nothing Then
            ' With no table there is no task, so no more rows are supplied.
            e.RowsTask = Nothing
        Else
            e.RowsTask = Task.Factory.StartNew(Function()
                                                   Dim curRowCount As Integer
                                                   ' mTotalRowCount here still holds the filtered count
                                                   ' from the previous GetLazyLoadRows call, since the
                                                   ' inner task below has not yet updated it. Without a
                                                   ' filter, -1 is passed instead of a count.
                                                   If e.ConfigurationInfo.Filter IsNot Nothing Then
                                                       curRowCount = mTotalRowCount
                                                   Else
                                                       curRowCount = -1
                                                   End If
                                                   ' The outer task replaces e.RowsTask with an inner
                                                   ' task that fetches rows from e.Start, then blocks
                                                   ' on that task's Result, so the outer task ends with
                                                   ' the same result object.
                                                   e.RowsTask = Task.Factory.StartNew(Function()
                                                                                          Return CType(New VirtualServerModeRowsTaskResult(GetLazyLoadRows(e.Start, e, mTotalRowCount), curRowCount, e.ConfigurationInfo), VirtualServerModeRowsTaskResult)
                                                                                      End Function, e.CancellationToken)
                                                   Return CType(e.RowsTask.Result, VirtualServerModeRowsTaskResult)
                                               End Function, e.CancellationToken)
        End If


    End Sub


    ''' <summary>
    ''' Returns the objects for rows startRowIndex through the end of the batch or of the data,
    ''' taken from mSource or from the filtered selection. totalRowCount receives the size of
    ''' whichever set was used. A missing table gives an empty list.
    ''' </summary>
    Private Function GetLazyLoadRows(startRowIndex As Integer, e As VirtualServerModeRowsEventArgs, ByRef totalRowCount As Integer) As ArrayList
        ' ***************************************************************************************************************
        ' Modified: 18MAR24 - Moved Function Count from being called multiple time to being called once before the
        '                     For/Next Loop. Found the total filtered row count as well.
        '
        '           10JUN19 - DO NOT mess with this code. It fixed a bug when more than 100 rows is returned and the
        '                     filter was being changed which caused the grid to display incorrect rows.
        ' ***************************************************************************************************************
        SyncLock mLazyLoadLock
            If mSource Is Nothing Then
                Return New ArrayList
            End If
            Dim rowList As ArrayList = New ArrayList()

            If e.ConfigurationInfo.Filter Is Nothing Then
                Dim EndRowCount As Integer
                If mLoadInBatchSizes Then
                    ' For example, start 200 with batch 100 over 250 rows gives Min(299, 249) =
                    ' 249, so 50 rows. A start past the last row makes the loop run zero times.
                    EndRowCount = Math.Min(startRowIndex + Me.mLazyLoadBatchSize - 1, mSource.Rows.Count - 1)
                Else
                    EndRowCount = mSource.Rows.Count - 1
                End If
                For i As Integer = startRowIndex To EndRowCount
                    Dim dr As DataRow = mSource.Rows(i)

                    ' The object is built once by CreateObjectFromDataRow and written back into
                    ' the row, so later scrolls over the same row return the same instance and
                    ' skip rebuilding it.
                    If dr(mCompiledTypeObjectColumn) IsNot DBNull.Value AndAlso dr(mCompiledTypeObjectColumn) IsNot Nothing Then
                        rowList.Add(dr(mCompiledTypeObjectColumn))
                    Else
                        Dim Row As Object = mCompiledTypeResult.CreateObjectFromDataRow(dr)
                        rowList.Add(Row)
                        dr(mCompiledTypeObjectColumn) = Row
                    End If
                Next
                ' Dropping the cached selection means the next filtered request runs Select
                ' afresh.
                mFilteredAndSortedRows = Nothing
                totalRowCount = mSource.Rows.Count
            Else

                Dim sorts As String = String.Empty
                If e.ConfigurationInfo.SortInfo IsNot Nothing Then
                    For Each si As ServerModeOrderDescriptor In e.ConfigurationInfo.SortInfo
                        ' Joins each sort descriptor's ToString text with commas and trims the
                        ' trailing comma, so two descriptors give "first,second".
                        sorts &= si.ToString() & ","
                    Next

                    If sorts <> String.Empty Then sorts = sorts.Substring(0, sorts.Length - 1)
                End If

                ' The criteria are turned into their legacy string form and rewritten by
                ' ReplaceDevExpressTokens into the expression passed to DataTable.Select.
                Dim currFilterSentence As String = ReplaceDevExpressTokens(e.ConfigurationInfo.Filter.LegacyToString)
                ' Select runs again only when the filter text or sort text differs or the cache
                ' was cleared. Otherwise every MoreRows call pages by index over the same array,
                ' so batches stay consistent with each other.
                If (mFilterSentence <> currFilterSentence) Or (mOrderSentence <> sorts) Or (mFilteredAndSortedRows Is Nothing) Then
                    mFilterSentence = ReplaceDevExpressTokens(e.ConfigurationInfo.Filter.LegacyToString)
                    mOrderSentence = sorts
                    mFilteredAndSortedRows = mSource.Select(mFilterSentence, mOrderSentence)
                End If
                Dim EndRowCount As Integer
                If mLoadInBatchSizes Then
                    EndRowCount = Math.Min(startRowIndex + Me.mLazyLoadBatchSize - 1, mFilteredAndSortedRows.Count - 1)
                Else
                    EndRowCount = mFilteredAndSortedRows.Count - 1
                End If
                ' This loop starts at startRowIndex, so each call returns rows startRowIndex through
                ' EndRowCount. For example, start 100 and batch 100 give rows 100 to 199.
                For i As Integer = startRowIndex To EndRowCount
                    Dim dr As DataRow = mFilteredAndSortedRows(i)
                    If dr(mCompiledTypeObjectColumn) IsNot DBNull.Value AndAlso dr(mCompiledTypeObjectColumn) IsNot Nothing Then
                        rowList.Add(dr(mCompiledTypeObjectColumn))
                    Else
                        Dim Row As Object = mCompiledTypeResult.CreateObjectFromDataRow(dr)
                        rowList.Add(Row)
                        dr(mCompiledTypeObjectColumn) = Row
                    End If
                Next
                ' Reports the filtered count, which MoreRows passes on with its next result.
                totalRowCount = mFilteredAndSortedRows.Count
            End If

            Return rowList
        End SyncLock
    End Function

    ''' <summary>
    ''' Passes the filter text through each handler in the fixed order below, each taking the
    ''' previous one's output: date functions first, then the Like forms, then the null-or-empty
    ''' forms.
    ''' </summary>
    Public Function ReplaceDevExpressTokens(filter As String) As String
        filter = HandleDateFunctions(filter, "IsOutlookIntervalToday")
        filter = HandleDateFunctions(filter, "IsOutlookIntervalYesterday")
        filter = HandleDateFunctions(filter, "IsOutlookIntervalTomorrow")
        filter = HandleDateFunctions(filter, "IsOutlookIntervalThisWeek")
        filter = HandleDateFunctions(filter, "IsOutlookIntervalLastWeek")
        filter = HandleDateFunctions(filter, "IsOutlookIntervalThisMonth")
        filter = HandleDateFunctions(filter, "IsOutlookIntervalNextWeek")
        filter = HandleDateFunctions(filter, "IsThisWeek")
        filter = HandleDateFunctions(filter, "IsLastMonth")
        filter = HandleDateFunctions(filter, "IsThisMonth")
        filter = HandleDateFunctions(filter, "IsNextMonth")
        filter = HandleDateFunctions(filter, "IsLastYear")
        filter = HandleDateFunctions(filter, "IsThisYear")
        filter = HandleDateFunctions(filter, "IsNextYear")
        ' Each of these four operator names is handed to HandleLikeOperator, including "Not
        ' Contains" after "Contains".
        filter = HandleLikeOperator(filter, "StartsWith")
        filter = HandleLikeOperator(filter, "EndsWith")
        filter = HandleLikeOperator(filter, "Contains")
        filter = HandleLikeOperator(filter, "Not Contains")
        ' The null-or-empty handler runs before its negated form.
        filter = HandleIsNullOrEmpty(filter)
        filter = HandleNotIsNullOrEmpty(filter)
        Return filter
    End Function


End Class
