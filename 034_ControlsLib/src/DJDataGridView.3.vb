' This partial class extends a DevExpress GridControl with one read-only GridView, built in the
' constructor. It adds helpers that rewrite function-style filter calls into plain expressions
' using CONVERT, #date# literals, LIKE and IS NULL tests. Each helper scans its input left to
' right and splices replacements in place, so callers can chain them on one filter string; the
' order matters where patterns overlap. LoadViewSettings and SaveViewSettings get a file path from
' GetViewName, which uses GetParent, and then read or write gv's XML layout. Both are skipped
' while column changing is disabled, and DisableColumnChanging and the sorting helpers switch gv
' options on and off.
Imports System.Windows.Forms
Imports DevExpress.XtraGrid.Views.Base
Imports System.Drawing
Imports System.IO
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors


Partial Public Class DJDataGridView
    Inherits DevExpress.XtraGrid.GridControl


    Private mCheckAllColumn As Integer = -1
    Private mAutoSelectFirstRow As Boolean = True
    Private mCustomDraw As Boolean = False

    ''' <summary>
    ''' Holds gv.IsFindPanelVisible as it stood right after LoadViewSettings restored a layout file.
    ''' </summary>
    Private mLastFindShownValue As Boolean = False

    Dim mDGRColumn As String = "DGRObject"

    Dim mRowPropertiesColumn As String = "RowPopertiesObject"
    Dim mCompiledTypeObjectColumn As String = "RowCompiledObject"
    'https://www.devexpress.com/Support/Center/Question/Details/Q537180/changing-the-value-in-row-property-of-the-datagrid-from-passing-bool-to-treebased-model
    Dim mLazyLoadBatchSize As Integer = 1000
    Dim mUseLazyLoad As Boolean = False
    Dim mCheckboxColumnIndexes As New ArrayList()

    Dim mFilterSentence As String = String.Empty
    Dim mOrderSentence As String = String.Empty
    Dim mLoadInBatchSizes As Boolean = False
    Dim mScrollToLastRow As Boolean = True
    Dim mRowTemplate As New System.Drawing.Size(0, 0)
    ' Find: Set Headers PV & PM
    ' NOTE: In the GridBy29 version this code handling filtering, indexing, sorting was much simpler.

    Public Function HandleDateFunctions(filter As String, functionName As String) As String
        ' Rewrites each functionName(field) call into a CONVERT(field, 'System.DateTime') test
        ' against dates computed from today, written as #yyyy-MM-dd#, so the same filter gives
        ' different results on different days.
        Dim searchString As String = functionName & "("

        Dim currentIndex As Integer = 0
        While currentIndex < filter.Length
            ' Find the next occurrence of the searchString
            currentIndex = filter.IndexOf(searchString, currentIndex)

            If currentIndex = -1 Then
                ' No more occurrences found
                Exit While
            End If

            ' Get the content within parentheses after the search string
            Dim startIndex As Integer = currentIndex + searchString.Length
            ' The first ')' after the match closes the call, so content must hold no parentheses
            ' of its own, or it is cut at its first ')'.
            Dim endIndex As Integer = filter.IndexOf(")", currentIndex)

            If endIndex = -1 Then
                ' Unmatched open parenthesis, exit loop
                Exit While
            End If

            ' For IsThisYear([Due]), startIndex points just past 'IsThisYear(' and content becomes
            ' [Due].
            Dim content As String = filter.Substring(startIndex, endIndex - startIndex)

            ' Perform your transformation or processing on the content here
            Dim replacement As String = ""

            ' A functionName with no Case leaves replacement empty, which removes the whole call
            ' from the filter.
            Select Case functionName
                Case "IsOutlookIntervalToday"
                    replacement = $"CONVERT({content}, 'System.DateTime') = #{DateTime.Today:yyyy-MM-dd}#"
                    ' enum BeforeAfterSince
                Case "IsOutlookIntervalTomorrow"
                    replacement = $"CONVERT({content}, 'System.DateTime') = #{DateTime.Today.AddDays(1):yyyy-MM-dd}#"
                Case "IsOutlookIntervalYesterday"
                    replacement = $"CONVERT({content}, 'System.DateTime') = #{DateTime.Today.AddDays(-1):yyyy-MM-dd}#"
                Case "IsOutlookIntervalThisWeek"
                    ' Week ranges run Monday to Sunday through StartOfWeek and EndOfWeek; both
                    ' ends are inclusive and are dates at midnight.
                    replacement = $"CONVERT({content}, 'System.DateTime') >= #{StartOfWeek(DateTime.Today):yyyy-MM-dd}# AND CONVERT({content}, 'System.DateTime') <= #{EndOfWeek(DateTime.Today):yyyy-MM-dd}#"
                Case "IsOutlookIntervalLastWeek"
                    ' Last and next week shift today by seven days before taking the bounds, so
                    ' they land in the neighbouring Monday-to-Sunday week.
                    replacement = $"CONVERT({content}, 'System.DateTime') >= #{StartOfWeek(DateTime.Today.AddDays(-7)):yyyy-MM-dd}# AND CONVERT({content}, 'System.DateTime') <= #{EndOfWeek(DateTime.Today.AddDays(-7)):yyyy-MM-dd}#"
                Case "IsOutlookIntervalNextWeek"
                    replacement = $"CONVERT({content}, 'System.DateTime') >= #{StartOfWeek(DateTime.Today.AddDays(7)):yyyy-MM-dd}# AND CONVERT({content}, 'System.DateTime') <= #{EndOfWeek(DateTime.Today.AddDays(7)):yyyy-MM-dd}#"
                Case "IsOutlookIntervalThisMonth"
                    ' Month ranges start on the 1st, inclusive, and end on the 1st of the
                    ' following month, exclusive, so month lengths need no handling, and AddMonths
                    ' rolls December over into the next year.
                    replacement = $"CONVERT({content}, 'System.DateTime') >= #{New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1):yyyy-MM-dd}# AND CONVERT({content}, 'System.DateTime') < #{New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1).AddMonths(1):yyyy-MM-dd}#"
                Case "IsOutlookIntervalLastMonth"
                    replacement = $"CONVERT({content}, 'System.DateTime') >= #{New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1).AddMonths(-1):yyyy-MM-dd}# AND CONVERT({content}, 'System.DateTime') < #{New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1):yyyy-MM-dd}#"
                ' These shorter names give the same ranges as the matching Outlook-interval cases
                ' above.
                Case "IsThisWeek" ' enum BeginningCurrentNext;
                    replacement = $"CONVERT({content}, 'System.DateTime') >= #{StartOfWeek(DateTime.Today):yyyy-MM-dd}# AND CONVERT({content}, 'System.DateTime') <= #{EndOfWeek(DateTime.Today):yyyy-MM-dd}#"
                Case "IsLastMonth"
                    replacement = $"CONVERT({content}, 'System.DateTime') >= #{New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1).AddMonths(-1):yyyy-MM-dd}# AND CONVERT({content}, 'System.DateTime') < #{New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1):yyyy-MM-dd}#"
                Case "IsThisMonth"
                    replacement = $"CONVERT({content}, 'System.DateTime') >= #{New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1):yyyy-MM-dd}# AND CONVERT({content}, 'System.DateTime') < #{New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1).AddMonths(1):yyyy-MM-dd}#"
                Case "IsNextMonth"
                    replacement = $"CONVERT({content}, 'System.DateTime') >= #{New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1).AddMonths(1):yyyy-MM-dd}# AND CONVERT({content}, 'System.DateTime') < #{New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1).AddMonths(2):yyyy-MM-dd}#"
                Case "IsLastYear"
                    ' Year ranges run from January 1 inclusive to January 1 of the following year,
                    ' exclusive.
                    replacement = $"CONVERT({content}, 'System.DateTime') >= #{New DateTime(DateTime.Today.Year - 1, 1, 1):yyyy-MM-dd}# AND CONVERT({content}, 'System.DateTime') < #{New DateTime(DateTime.Today.Year, 1, 1):yyyy-MM-dd}#"
                Case "IsThisYear"
                    replacement = $"CONVERT({content}, 'System.DateTime') >= #{New DateTime(DateTime.Today.Year, 1, 1):yyyy-MM-dd}# AND CONVERT({content}, 'System.DateTime') < #{New DateTime(DateTime.Today.Year + 1, 1, 1):yyyy-MM-dd}#"
                Case "IsNextYear"
                    replacement = $"CONVERT({content}, 'System.DateTime') >= #{New DateTime(DateTime.Today.Year + 1, 1, 1):yyyy-MM-dd}# AND CONVERT({content}, 'System.DateTime') < #{New DateTime(DateTime.Today.Year + 2, 1, 1):yyyy-MM-dd}#"
            End Select

            ' Replace the entire match (searchString + content within parentheses) with the replacement
            filter = filter.Substring(0, currentIndex) & replacement & filter.Substring(endIndex + 1)

            ' Move the search index to the end of the replacement
            currentIndex += replacement.Length
        End While

        ' Occurrences are replaced left to right, and the search resumes right after each
        ' replacement, so text produced by one replacement is not scanned again.
        Return filter
    End Function

    ''' <summary>
    ''' Returns the Monday on or before d, at midnight. DayOfWeek counts Sunday as 0, so subtracting
    ''' 1 maps Monday to 0 and Sunday to -1, which is lifted to 6. On a Wednesday, 3-1=2 goes back
    ''' two days; on a Sunday, -1+7=6 goes back to the previous Monday.
    ''' </summary>
    Function StartOfWeek(ByVal d As Date) As Date
        'Sunday = 0!
        Dim x As Integer = d.DayOfWeek - 1
        If x < 0 Then x += 7
        Return d.AddDays(-x).Date
    End Function
    ''' <summary>
    ''' Sunday at midnight, six days after the Monday that starts the same week.
    ''' </summary>
    Function EndOfWeek(ByVal d As Date) As Date
        Return StartOfWeek(d).AddDays(6)
    End Function
    ''' <summary>
    ''' Turns operation(field, 'value') calls into LIKE or NOT LIKE tests with % wildcards. For
    ''' example, StartsWith([Name], 'Ab') becomes [Name] LIKE 'Ab%', EndsWith gives '%Ab' and
    ''' Contains gives '%Ab%'.
    ''' </summary>
    Public Function HandleLikeOperator(filter As String, operation As String) As String
        ' Identify `StartsWith(` in the string
        Dim searchString As String = operation & "("

        Dim currentIndex As Integer = 0
        While currentIndex < filter.Length
            ' Find the next occurrence of the searchString
            currentIndex = filter.IndexOf(searchString, currentIndex)

            If currentIndex = -1 Then
                ' No more occurrences found
                Exit While
            End If

            ' Get the content within parentheses after the search string
            Dim startIndex As Integer = currentIndex + searchString.Length
            ' Unlike the other helpers, this one finds the closing paren outside quotes, so a
            ' value such as 'a)b' stays whole.
            Dim endIndex As Integer = FindClosingParenOutsideQuotes(filter, startIndex)

            If endIndex = -1 Then
                ' Unmatched open parenthesis, exit loop
                Exit While
            End If

            Dim content As String = filter.Substring(startIndex, endIndex - startIndex)

            ' Perform your transformation or processing on the content here
            Dim parameters As String() = content.Split(New Char() {","c}, 2)
            ' The field is everything before the first comma. Content with no comma gives a
            ' one-element array, and the read of parameters(1) then throws.
            Dim searchParam1 As String = parameters(0).Trim()
            ' Only quotes at the two ends are stripped. The value is everything after the first
            ' comma, so commas inside it are kept.
            Dim searchValue As String = parameters(1).Trim().Trim("'"c)

            ' Convert to a wildcard query and advance current char to end of search query
            Dim replacement As String = ""
            ' Not Contains builds the same pattern as Contains; only the operator chosen below
            ' differs.
            Select Case operation
                Case "StartsWith"
                    replacement = $"'{searchValue}%'"
                    Exit Select
                Case "EndsWith"
                    replacement = $"'%{searchValue}'"
                    Exit Select
                Case "Contains"
                    replacement = $"'%{searchValue}%'"
                    Exit Select
                Case "Not Contains"
                    replacement = $"'%{searchValue}%'"
                    Exit Select
            End Select
            ' The whole call, from its name to its closing paren, is swapped for field NOT LIKE
            ' pattern or field LIKE pattern.
            If operation = "Not Contains" Then
                filter = filter.Substring(0, currentIndex) & $"{searchParam1} NOT LIKE " & replacement & filter.Substring(endIndex + 1)
            Else
                filter = filter.Substring(0, currentIndex) & $"{searchParam1} LIKE " & replacement & filter.Substring(endIndex + 1)
            End If

            ' Move the search index to the end of the replacement
            currentIndex += replacement.Length
        End While

        Return filter
    End Function
    ''' <summary>
    ''' Scans from fromIndex, toggling inQuote at each single quote, and returns the index of the
    ''' first ')' found outside quotes, or -1 if there is none. A doubled quote inside a value
    ''' toggles twice and leaves the state as it was. In [Name], 'a)b') the quoted ')' is skipped
    ''' and the final one is returned.
    ''' </summary>
    Private Function FindClosingParenOutsideQuotes(text As String, fromIndex As Integer) As Integer
        Dim inQuote As Boolean = False
        For i As Integer = fromIndex To text.Length - 1
            Dim c As Char = text(i)
            If c = "'"c Then
                inQuote = Not inQuote
            ElseIf c = ")"c AndAlso Not inQuote Then
                Return i
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Replaces IsNullOrEmpty(field) with (field IS NULL OR field = ''), so a row matches on either
    ''' a null or an empty string. 'Not IsNullOrEmpty(' contains this search string, so running this
    ''' helper before HandleNotIsNullOrEmpty leaves that one nothing to match and yields Not (field
    ''' IS NULL OR field = '') instead.
    ''' </summary>
    Public Function HandleIsNullOrEmpty(filter As String) As String
        Dim searchString As String = "IsNullOrEmpty("

        Dim currentIndex As Integer = 0
        While currentIndex < filter.Length
            ' Find the next occurrence of the searchString
            currentIndex = filter.IndexOf(searchString, currentIndex)

            If currentIndex = -1 Then
                ' No more occurrences found
                Exit While
            End If

            ' Get the content within parentheses after the search string
            Dim startIndex As Integer = currentIndex + searchString.Length
            ' As in HandleDateFunctions, the first ')' closes the call, so the field text must
            ' hold no parentheses.
            Dim endIndex As Integer = filter.IndexOf(")", currentIndex)

            If endIndex = -1 Then
                ' Unmatched open parenthesis, exit loop
                Exit While
            End If

            Dim content As String = filter.Substring(startIndex, endIndex - startIndex)

            ' For example, IsNullOrEmpty([Note]) becomes ([Note] IS NULL OR [Note] = '').
            Dim replacement As String = $"({content} IS NULL OR {content} = '')"
            filter = filter.Substring(0, currentIndex) & replacement & filter.Substring(endIndex + 1)

            currentIndex += content.Length + 2
        End While

        Return filter
    End Function
    ''' <summary>
    ''' Mirrors HandleIsNullOrEmpty: Not IsNullOrEmpty(field) becomes (field IS NOT NULL AND field
    ''' &lt;&gt; ''), which requires a non-empty value. The match is case-sensitive and needs
    ''' exactly one space after Not.
    ''' </summary>
    Public Function HandleNotIsNullOrEmpty(filter As String) As String
        Dim searchString As String = "Not IsNullOrEmpty("

        Dim currentIndex As Integer = 0
        While currentIndex < filter.Length
            ' Find the next occurrence of the searchString
            currentIndex = filter.IndexOf(searchString, currentIndex)

            If currentIndex = -1 Then
                ' No more occurrences found
                Exit While
            End If

            ' Get the content within parentheses after the search string
            Dim startIndex As Integer = currentIndex + searchString.Length
            Dim endIndex As Integer = filter.IndexOf(")", currentIndex)

            If endIndex = -1 Then
                ' Unmatched open parenthesis, exit loop
                Exit While
            End If

            Dim content As String = filter.Substring(startIndex, endIndex - startIndex)

            Dim replacement As String = $"({content} IS NOT NULL AND {content} <> '')"
            filter = filter.Substring(0, currentIndex) & replacement & filter.Substring(endIndex + 1)

            currentIndex += content.Length + 2
        End While

        Return filter
    End Function
    Dim mbSupressEvents As Boolean = False
    Dim dgmain As New System.Windows.Forms.DataGridView

    Dim mbCreatingRow As Boolean = False
    Dim mbCreatingSource As Boolean = False
    Private mDisableReorder As Boolean = False

    ''' <summary>
    ''' Restores gv's layout from the XML file named by GetViewName. It tries the name that includes
    ''' ExtraViewSettingsString first and falls back to the plain name when only that variant is
    ''' missing. ViewSettingsLoading is raised before any file access.
    ''' </summary>
    Public Sub LoadViewSettings()
        If Me.bDisableColumnChanging = True Then
            Exit Sub
        End If
        RaiseEvent ViewSettingsLoading()
        Try
            ' mbCreatingSource stays True during the restore and is cleared after the Try, which
            ' is always reached because the Catch does not rethrow.
            mbCreatingSource = True
            If Not gv Is Nothing Then
                Dim strPathName As String = ""
                Dim strFileName As String = ""
                GetViewName(strPathName, strFileName, mExtraViewSettingsString)
                ' Both names share one folder, so the fallback is tried only when the folder
                ' exists; without it neither file could be found.
                If Directory.Exists(strPathName) Then
                    If Not File.Exists(strPathName & strFileName) Then
                        GetViewName(strPathName, strFileName, "")
                    End If
                End If

                If Directory.Exists(strPathName) Then
                    If File.Exists(strPathName & strFileName) Then
                        ' ForceInitialize makes the grid finish setting up its view before the
                        ' saved layout is applied to it.
                        ForceInitialize()
                        gv.RestoreLayoutFromXml(strPathName & strFileName)

                        mLastFindShownValue = gv.IsFindPanelVisible
                    End If
                End If

            End If
        Catch ex As Exception

            ' Errors from file access or layout parsing are only written to the console.
            Console.WriteLine(ex.ToString)

        End Try

        mbCreatingSource = False
    End Sub
    ''' <summary>
    ''' Writes gv's layout to the file for the current ExtraViewSettingsString, creating the folder
    ''' first if needed. When an extra string is set, it also writes the plain-named file, but only
    ''' if that file is absent, so the first saved variant becomes the default that LoadViewSettings
    ''' falls back to.
    ''' </summary>
    Public Sub SaveViewSettings()
        If Me.bDisableColumnChanging = True Then
            Exit Sub
        End If
        Try
            If Not gv Is Nothing Then

                RaiseEvent ViewSettingsSaving()
                Dim strPathName As String = ""
                Dim strFileName As String = ""

                GetViewName(strPathName, strFileName, mExtraViewSettingsString)
                If Not Directory.Exists(strPathName) Then
                    Directory.CreateDirectory(strPathName)
                End If
                If Directory.Exists(strPathName) Then
                    gv.SaveLayoutToXml(strPathName & strFileName)
                End If

                If Not mExtraViewSettingsString = "" Then
                    GetViewName(strPathName, strFileName, "")
                    If Not System.IO.File.Exists(strPathName & strFileName) Then
                        gv.SaveLayoutToXml(strPathName & strFileName)
                    End If
                End If

            End If
        Catch ex As Exception

            Console.WriteLine(ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Folder under the user's ApplicationData path; layout files go in its ViewSettings subfolder.
    ''' </summary>
    Dim mViewSettingsFolder As String = "Caliber"
    ''' <summary>
    ''' Suffix added to the control name in the layout file name, which lets one grid keep several
    ''' saved layouts side by side.
    ''' </summary>
    Dim mExtraViewSettingsString As String = ""
    Public Property ViewSettingsFolderName() As String
        Get
            Return mViewSettingsFolder
        End Get
        Set(ByVal value As String)
            mViewSettingsFolder = value
        End Set
    End Property
    Public Property ExtraViewSettingsString() As String
        Get
            Return mExtraViewSettingsString
        End Get
        Set(ByVal value As String)
            mExtraViewSettingsString = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the folder as ApplicationData, then the ViewSettingsFolderName folder, then
    ''' ViewSettings, with a trailing backslash so callers can join folder and file by plain
    ''' concatenation. A grid named dgvOrders on a parent named frmMain with extra string X gives
    ''' frmMain_dgvOrdersX_ViewSettings.xml; with no parent the file is dgvOrdersX_ViewSettings.xml.
    ''' </summary>
    Private Sub GetViewName(ByRef sPathName As String, ByRef sFileName As String, ByVal sExtraViewSettingString As String)
        Dim strPath As String
        strPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & mViewSettingsFolder & "\ViewSettings\"

        Dim strViewName As String = "_ViewSettings.xml"
        Dim strFullFileName As String = String.Format("{0}{1}{2}", Me.Name, sExtraViewSettingString, strViewName)
        Dim oPrnt As Object = Nothing
        GetParent(oPrnt)
        If Not oPrnt Is Nothing Then
            ' oPrnt is typed Object, so Name is resolved late-bound at run time.
            strFullFileName = String.Format("{0}_{1}{2}{3}", oPrnt.Name, Me.Name, sExtraViewSettingString, strViewName)
        End If
        sPathName = strPath
        sFileName = strFullFileName
    End Sub

    ''' <summary>
    ''' When True, LoadViewSettings and SaveViewSettings return at once without touching any file.
    ''' </summary>
    Dim bDisableColumnChanging As Boolean = False
    Public Event ColumnHeaderMouseClick As ColumnHeaderMouseClickEventHandler
    Public Event SortCompare As SortCompareEventHandler

    ''' <summary>
    ''' When called with Nothing, as GetViewName does, sets oPrnt to the immediate Parent, which may
    ''' itself be Nothing, and returns.
    ''' </summary>
    Private Sub GetParent(ByRef oPrnt As Object)
        Try
            If oPrnt Is Nothing Then
                oPrnt = Me.Parent
                Exit Sub
            End If
            If Not oPrnt Is Nothing Then
                If (Not TypeOf oPrnt Is System.Windows.Forms.Form) And (Not TypeOf oPrnt Is DevExpress.XtraEditors.XtraForm) _
                And (Not TypeOf oPrnt Is System.Windows.Forms.UserControl) Then
                    GetParent(oPrnt)
                End If
            End If
        Catch ex As Exception

            Console.WriteLine(ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Turns off sorting on every column gv holds now; gv must already exist, since it is not
    ''' checked here.
    ''' </summary>
    Public Sub DisableSorting()
        For Each col As GridColumn In gv.Columns
            col.OptionsColumn.AllowSort = DefaultBoolean.False
        Next
    End Sub

    ''' <summary>
    ''' Does nothing when gv or its columns are missing or when colindex is at or beyond the column
    ''' count.
    ''' </summary>
    Public Sub DisableSortingForColumn(colindex As Integer)
        If Not gv Is Nothing AndAlso Not gv.Columns Is Nothing AndAlso gv.Columns.Count > colindex Then
            gv.Columns(colindex).OptionsColumn.AllowSort = DefaultBoolean.False
        End If
    End Sub

    ''' <summary>
    ''' Setting this flips column moving, quick hiding, the column, footer and group panel menus,
    ''' and per-column show/hide all together. Only the columns in gv at that moment are changed, so
    ''' columns added later keep their own setting. The stored flag also gates layout loading and
    ''' saving.
    ''' </summary>
    Public Property DisableColumnChanging() As Boolean
        Get
            Return bDisableColumnChanging
        End Get
        Set(ByVal value As Boolean)
            If value Then
                gv.OptionsCustomization.AllowColumnMoving = False
                gv.OptionsCustomization.AllowQuickHideColumns = False
                gv.OptionsMenu.EnableColumnMenu = False
                gv.OptionsMenu.EnableFooterMenu = False
                gv.OptionsMenu.EnableGroupPanelMenu = False
                For Each col As GridColumn In gv.Columns
                    col.OptionsColumn.AllowShowHide = False
                Next
            Else
                gv.OptionsCustomization.AllowColumnMoving = True
                gv.OptionsCustomization.AllowQuickHideColumns = True
                gv.OptionsMenu.EnableColumnMenu = True
                gv.OptionsMenu.EnableFooterMenu = True
                gv.OptionsMenu.EnableGroupPanelMenu = True
                For Each col As GridColumn In gv.Columns
                    col.OptionsColumn.AllowShowHide = True
                Next
            End If
            bDisableColumnChanging = value
        End Set
    End Property

    Public Sub AutoResizeColumns()
        SetProperties()
    End Sub

    Dim edit As New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()

    Dim mbManualSetValue As Boolean = False

    ''' <summary>
    ''' Builds the single GridView used as MainView. Rows are read-only with no adding or deleting,
    ''' focus marks the whole row, odd rows get their own appearance, and the group panel, indicator
    ''' and vertical lines are hidden. mbCreatingSource stays True throughout.
    ''' </summary>
    Public Sub New()
        mbCreatingSource = True
        gv = New DevExpress.XtraGrid.Views.Grid.GridView(Me)
        gv.ActiveFilterEnabled = False
        gv.FocusRectStyle = DrawFocusRectStyle.RowFullFocus
        gv.GridControl = Me
        gv.Name = "GridView1"
        gv.OptionsBehavior.AllowAddRows = DefaultBoolean.False
        gv.OptionsBehavior.AllowDeleteRows = DefaultBoolean.False
        gv.OptionsBehavior.Editable = False
        gv.OptionsSelection.UseIndicatorForSelection = False
        gv.OptionsView.EnableAppearanceOddRow = True
        gv.OptionsView.NewItemRowPosition = NewItemRowPosition.None
        gv.OptionsView.ShowDetailButtons = False
        gv.OptionsView.ShowGroupPanel = False
        gv.OptionsView.ShowVerticalLines = DefaultBoolean.False
        gv.OptionsSelection.EnableAppearanceFocusedCell = False
        gv.OptionsView.ShowIndicator = False
        ' SetDefaultView runs before gv becomes MainView. The options set after it (no auto column
        ' width, no grouping, 22-pixel rows) come last, so they override anything it sets for the
        ' same options.
        SetDefaultView(gv)
        MyBase.MainView = gv
        ' With ColumnAutoWidth off, columns keep their own widths and the grid scrolls sideways
        ' instead of squeezing them to fit.
        gv.OptionsView.ColumnAutoWidth = False
        gv.OptionsBehavior.AllowFixedGroups = DefaultBoolean.False
        gv.OptionsBehavior.AllowPartialGroups = DefaultBoolean.False
        gv.OptionsCustomization.AllowGroup = False
        Cursor = Cursors.Default
        gv.RowHeight = 22
        mbCreatingSource = False
    End Sub
End Class
