' Holds one user-defined report layout, its chosen columns and extra properties, and moves them
' between the database and the rest of the program. A definition row supplies the report-level
' options. The column list, column format settings and properties are fetched by ID through stored
' procedures the first time a column-related member is read, or are built at once from a DataSet
' the caller already filled. Each nested URDCol turns a result row into display text for its
' column type and prefixes prior-owner rows with an asterisk, while SortColumns and URDSorter put
' the included columns in display order. Save writes the definition first to obtain its ID, then
' its report-level settings, its columns and its properties, and stops at the first failure.
Imports System.Windows.Forms
Imports AlmeVo
Imports AlmeVo.Enums

''' <summary>
''' The mbLoaded flag drives lazy loading. Every column-related getter and SortColumns call the
''' parameterless LoadReportDefinition until the flag is set. A definition built from a plain list
''' row therefore fetches its columns, settings and properties only when something first asks for
''' them, and one built from a full DataSet never fetches them again.
''' </summary>
Public Class UserReportDefinition
    Private mID As Integer = 0
    Private mBaseType As ReportTypes
    Private mReportTitle As String = ""
    Private mDescription As String = ""
    Private mSortColumn As ColumnTypes
    ''' <summary>
    ''' ASC is the first SortOrders member, so the default and a stored 0 mean the same order.
    ''' </summary>
    Private mSortOrder As SortOrders = SortOrders.ASC
    Private mIsDeleted As Boolean = False
    Private mPriorOwners As Boolean = False
    ''' <summary>
    ''' Current owners are included by default, unlike prior owners, renters and other contacts,
    ''' which all start excluded.
    ''' </summary>
    Private mCurrentOwners As Boolean = True
    Private mIncludeRenters As Boolean = False
    Private mIncludeOtherContacts As Boolean = False
    Private mHideZeroBalances As Boolean = False
    Private mTransactionAccounts As Boolean = False
    Private mShowPostingCodeSummary As Boolean = False
    ''' <summary>
    ''' Starts True, unlike the other report options. The full load changes it only when the row
    ''' carries a SplitOutREAccount column, so a row without it keeps True.
    ''' </summary>
    Private mSplitOutREAccount As Boolean = True
    Private mSplitBYEquityReserve As Boolean = False
    Private mRELabel As String = ""
    Private mNetIncomeLabel As String = ""
    Private mIncludeTAcct As Boolean = False
    Private mDisplayOrder As Integer = 0
    ''' <summary>
    ''' TwoCol is the first BalanceSheetColumns member, so the default and a stored 0 agree.
    ''' </summary>
    Private mBalSheetColumns As BalanceSheetColumns = BalanceSheetColumns.TwoCol
    ''' <summary>
    ''' Chooses which column receives the " * " prior-owner marker in URDCol.GetColumnValue. The
    ''' full load sets -1, a value no ColumnTypes member has, when the field is missing or null;
    ''' with -1 each account-number-like column marks itself. A freshly constructed definition
    ''' starts at 0 instead, the ARAgingUnitNumber value.
    ''' </summary>
    Private mPriorOwnerColumn As ColumnTypes
    Private mCFSortName As String = ""
    Private mCFSortFieldType As CustomFieldTypes = CustomFieldTypes.none
    ''' <summary>
    ''' Stays Nothing until LoadProperties runs. Save skips the properties step while it is Nothing,
    ''' so a definition whose properties were never loaded or assigned saves none.
    ''' </summary>
    Private mPropertyList As Generic.List(Of UserReportProperty)

    Property DisplayOrder As Integer
        Get
            Return mDisplayOrder
        End Get
        Set(ByVal value As Integer)
            mDisplayOrder = value
        End Set
    End Property

    ''' <summary>
    ''' Filled by LoadProperties at the end of a full load and written back one entry at a time by
    ''' Save, which hands each property the definition ID.
    ''' </summary>
    Property PropertyList As Generic.List(Of UserReportProperty)
        Get
            Return mPropertyList
        End Get
        Set(ByVal value As Generic.List(Of UserReportProperty))
            mPropertyList = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this on a definition whose columns are not loaded yet changes which ID the lazy load
    ''' will fetch.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal Value As Integer)
            mID = Value
        End Set
    End Property

    Public Property BaseType() As ReportTypes
        Get
            Return mBaseType
        End Get
        Set(ByVal Value As ReportTypes)
            mBaseType = Value
        End Set
    End Property

    ''' <summary>
    ''' Backed by mReportTitle and read from the ReportName column; Save sends it as a VarChar of
    ''' length 200.
    ''' </summary>
    Public Property ReportName() As String
        Get
            Return mReportTitle
        End Get
        Set(ByVal Value As String)
            mReportTitle = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property

    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            mIsDeleted = Value
        End Set
    End Property

    ''' <summary>
    ''' The name read from the CFSortName column when the row has one; Save sends it with length
    ''' 255.
    ''' </summary>
    Public Property CFSortFieldName() As String
        Get
            Return mCFSortName
        End Get
        Set(ByVal Value As String)
            mCFSortName = Value
        End Set
    End Property

    Public Property CFSortFieldType() As CustomFieldTypes
        Get
            Return mCFSortFieldType
        End Get
        Set(ByVal Value As CustomFieldTypes)
            mCFSortFieldType = Value
        End Set
    End Property

    ''' <summary>
    ''' See mPriorOwnerColumn for the -1 convention and the starting value.
    ''' </summary>
    Public Property PriorOwnerField() As ColumnTypes
        Get
            Return mPriorOwnerColumn
        End Get
        Set(ByVal Value As ColumnTypes)
            mPriorOwnerColumn = Value
        End Set
    End Property

    ''' <summary>
    ''' The list of URDCol objects that Save walks. SortColumns replaces it with a new list that
    ''' holds only included columns.
    ''' </summary>
    Private mURDColumns As ArrayList
    ''' <summary>
    ''' Set by a completed load, whether the load found a stored row or not. While False,
    ''' column-related members call the parameterless LoadReportDefinition first.
    ''' </summary>
    Private mbLoaded As Boolean = False
    ''' <summary>
    ''' Runs the lazy load and then makes sure a list exists, so a definition with ID 0, one whose
    ''' stored row is missing, or one whose load failed still returns an empty list that callers can
    ''' add to. Assigning a new list through the setter does not reset the visible-column list or
    ''' the cached counts below.
    ''' </summary>
    Property URDColumns1() As ArrayList
        Get
            If Not mbLoaded Then
                LoadReportDefinition()
            End If

            If mURDColumns Is Nothing Then
                mURDColumns = New ArrayList
            End If
            Return mURDColumns
        End Get
        Set(ByVal value As ArrayList)
            mURDColumns = value
        End Set
    End Property

    ''' <summary>
    ''' Cached list of the included columns, built on first read of URDVisibleColumns.
    ''' </summary>
    Private visColumns As ArrayList
    ReadOnly Property URDVisibleColumns As ArrayList
        Get
            If Not mbLoaded Then
                LoadReportDefinition()
            End If

            ' Built once from URDColumns1, keeping list order. Later changes to Include flags, a
            ' new list assigned through URDColumns1, or a SortColumns call leave this snapshot as
            ' it was.
            If visColumns Is Nothing Then
                visColumns = New ArrayList
                For Each ur As URDCol In URDColumns1
                    If ur.Include Then
                        visColumns.Add(ur)
                    End If
                Next
            End If
            Return visColumns
        End Get
    End Property

    Private mVisColCount As Integer = 0
    ''' <summary>
    ''' Counts mURDColumns directly rather than through URDColumns1, so the count stays 0 while the
    ''' list is Nothing. Zero also marks the count as not computed yet: a definition with no
    ''' included columns recounts on every read, while a nonzero result is kept. For example, five
    ''' columns with three included give 3, and 3 is still returned after Include flags change.
    ''' </summary>
    ReadOnly Property VisibleColumnCount() As Integer
        Get
            If Not mbLoaded Then
                LoadReportDefinition()
            End If

            If mVisColCount = 0 AndAlso mURDColumns IsNot Nothing Then
                For Each ur As URDCol In mURDColumns
                    If ur.Include Then
                        mVisColCount += 1
                    End If
                Next
            End If
            Return mVisColCount
        End Get
    End Property

    Private mVisBlankColCount As Integer = 0
    ''' <summary>
    ''' Same caching rule as VisibleColumnCount, limited to included columns of type Blank. Together
    ''' with VisibleNormColumnCount it splits the visible count: three visible columns, one of them
    ''' Blank, give 1 here and 2 there.
    ''' </summary>
    ReadOnly Property VisibleBlankColumnCount() As Integer
        Get
            If Not mbLoaded Then
                LoadReportDefinition()
            End If

            If mVisBlankColCount = 0 AndAlso mURDColumns IsNot Nothing Then
                For Each ur As URDCol In mURDColumns
                    If ur.Include And ur.ColumnType = ColumnTypes.Blank Then
                        mVisBlankColCount += 1
                    End If
                Next
            End If

            Return mVisBlankColCount
        End Get
    End Property

    Private mVisNormColCount As Integer = 0
    ''' <summary>
    ''' Counts included columns whose type is anything but Blank, caching the first nonzero result
    ''' the same way.
    ''' </summary>
    ReadOnly Property VisibleNormColumnCount() As Integer
        Get
            If Not mbLoaded Then
                LoadReportDefinition()
            End If
            If mVisNormColCount = 0 AndAlso mURDColumns IsNot Nothing Then
                For Each ur As URDCol In mURDColumns
                    If ur.Include And ur.ColumnType <> ColumnTypes.Blank Then
                        mVisNormColCount += 1
                    End If
                Next
            End If
            Return mVisNormColCount
        End Get
    End Property


    Public Property SortColumn() As ColumnTypes
        Get
            Return mSortColumn
        End Get
        Set(ByVal Value As ColumnTypes)
            mSortColumn = Value
        End Set
    End Property

    Public Property SortORder() As SortOrders
        Get
            Return mSortOrder
        End Get
        Set(ByVal Value As SortOrders)
            mSortOrder = Value
        End Set
    End Property

    ''' <summary>
    ''' Read from the PriorOwners column only when the row has one; the list-row constructor takes
    ''' that column as a sign that the whole option block is present.
    ''' </summary>
    Public Property IncludePriorOwners() As Boolean
        Get
            Return mPriorOwners
        End Get
        Set(ByVal Value As Boolean)
            mPriorOwners = Value
        End Set
    End Property

    Public Property IncludeCurrentOwners() As Boolean
        Get
            Return mCurrentOwners
        End Get
        Set(ByVal Value As Boolean)
            mCurrentOwners = Value
        End Set
    End Property

    Public Property IncludeRenters() As Boolean
        Get
            Return mIncludeRenters
        End Get
        Set(ByVal Value As Boolean)
            mIncludeRenters = Value
        End Set
    End Property

    Public Property IncludeOtherContacts() As Boolean
        Get
            Return mIncludeOtherContacts
        End Get
        Set(ByVal Value As Boolean)
            mIncludeOtherContacts = Value
        End Set
    End Property

    Public Property IncludeTAcct() As Boolean
        Get
            Return mIncludeTAcct
        End Get
        Set(ByVal Value As Boolean)
            mIncludeTAcct = Value
        End Set
    End Property

    Public Property HideZeroBalances() As Boolean
        Get
            Return mHideZeroBalances
        End Get
        Set(ByVal Value As Boolean)
            mHideZeroBalances = Value
        End Set
    End Property

    Public Property UseCondensedCurrency() As Boolean
        Get
            Return mUseCondensedCurrency
        End Get
        Set(ByVal Value As Boolean)
            mUseCondensedCurrency = Value
        End Set
    End Property

    Public Property ShowPostingCodeSummary() As Boolean
        Get
            Return mShowPostingCodeSummary
        End Get
        Set(ByVal Value As Boolean)
            mShowPostingCodeSummary = Value
        End Set
    End Property

    ''' <summary>
    ''' The full load changes it only when the row has a SplitOutREAccount column, so its True
    ''' default can survive a load.
    ''' </summary>
    Public Property SplitOutREAccount() As Boolean
        Get
            Return mSplitOutREAccount
        End Get
        Set(ByVal Value As Boolean)
            mSplitOutREAccount = Value
        End Set
    End Property

    Public Property SplitREByEquityReserve() As Boolean
        Get
            Return mSplitBYEquityReserve
        End Get
        Set(value As Boolean)
            mSplitBYEquityReserve = value
        End Set
    End Property

    ''' <summary>
    ''' Sent with length 50, as is NetIncomeLabel; the full load reads each one only when its column
    ''' is present, otherwise it keeps its current text.
    ''' </summary>
    Public Property RELabel() As String
        Get
            Return mRELabel
        End Get
        Set(value As String)
            mRELabel = value
        End Set
    End Property

    Public Property NetIncomeLabel() As String
        Get
            Return mNetIncomeLabel
        End Get
        Set(value As String)
            mNetIncomeLabel = value
        End Set
    End Property


    ''' <summary>
    ''' Backed by mTransactionAccounts, which the full load reads from TransactionAccounts without
    ''' first checking that the column exists.
    ''' </summary>
    Public Property UseTransactionAccounts() As Boolean
        Get
            Return mTransactionAccounts
        End Get
        Set(ByVal Value As Boolean)
            mTransactionAccounts = Value
        End Set
    End Property

    Public Property BalSheetColumn() As BalanceSheetColumns
        Get
            Return mBalSheetColumns
        End Get
        Set(ByVal Value As BalanceSheetColumns)
            mBalSheetColumns = Value
        End Set
    End Property

    ''' <summary>
    ''' Report-level ReportColumnSetting objects, the CRCS rows whose URDColumnID is 0. Every
    ''' constructor creates the list, and Save walks it, so a caller assigning Nothing through
    ''' ReportFormatSettings takes away what Save needs.
    ''' </summary>
    Private mArReportFormatSettings As ArrayList
    Private mUseCondensedCurrency As Boolean
    Property ReportFormatSettings As ArrayList
        Get
            Return mArReportFormatSettings
        End Get
        Set(ByVal value As ArrayList)
            mArReportFormatSettings = value
        End Set
    End Property

    ''' <summary>
    ''' Leaves mID at 0, so the lazy load finds nothing to fetch and only marks the definition as
    ''' loaded. Columns for a new definition must be added through URDColumns1 before saving.
    ''' </summary>
    Public Sub New()
        mArReportFormatSettings = New ArrayList
    End Sub

    Public Sub New(ByVal dr As DataRow)
        'this row load does not contain details or props. Only used to populate list of report deefinitions available
        mArReportFormatSettings = New ArrayList
        ' mbLoaded stays False after this constructor, so the first read of a column-related
        ' member fetches the full definition by ID and overwrites the values set here with the
        ' stored ones.
        mID = xNullFunctions.iNull(dr.Item("ID"))
        mBaseType = xNullFunctions.iNull(dr.Item("BaseType"))
        mReportTitle = xNullFunctions.sNull(dr.Item("ReportName"))
        mDescription = xNullFunctions.sNull(dr.Item("Description"))
        ' The presence of PriorOwners is taken to mean every column in this block is present; a
        ' row that has PriorOwners but lacks one of the others throws out of the constructor.
        If dr.Table.Columns.Contains("PriorOwners") Then
            mPriorOwners = xNullFunctions.bNull(dr.Item("PriorOwners"))
            mCurrentOwners = xNullFunctions.bNull(dr.Item("CurrentOwners"))
            mSortColumn = xNullFunctions.iNull(dr.Item("SortColumn"))
            mSortOrder = xNullFunctions.iNull(dr.Item("SortOrder"))
            mIncludeRenters = xNullFunctions.bNull(dr.Item("Renters"))
            mIncludeOtherContacts = xNullFunctions.bNull(dr.Item("OtherContacts"))
            mHideZeroBalances = xNullFunctions.bNull(dr.Item("HideZeroBalances"))
            mTransactionAccounts = xNullFunctions.bNull(dr.Item("TransactionAccounts"))
            mBalSheetColumns = xNullFunctions.iNull(dr.Item("BalSheetColumns"))
            mIncludeTAcct = xNullFunctions.bNull(dr.Item("IncludeTAccts"))
            mShowPostingCodeSummary = xNullFunctions.bNull(dr.Item("ShowPostingCodeSummary"))
            mSplitOutREAccount = xNullFunctions.bNull(dr.Item("SplitOutREAccount"))
            mSplitBYEquityReserve = xNullFunctions.bNull(dr.Item("SplitByEquityReserve"))
        End If
        If dr.Table.Columns.Contains("RELabel") Then
            mRELabel = xNullFunctions.sNull(dr.Item("RELabel"))
        End If
        If dr.Table.Columns.Contains("NetIncomeLabel") Then
            mNetIncomeLabel = xNullFunctions.sNull(dr.Item("NetIncomeLabel"))
        End If
        If dr.Table.Columns.Contains("UseCondensedCurrencyFormat") Then
            mUseCondensedCurrency = xNullFunctions.bNull(dr.Item("UseCondensedCurrencyFormat"))
        End If
    End Sub

    ''' <summary>
    ''' Builds a complete definition from rows already fetched. cDS must hold tables named CRDC and
    ''' CRCS, the names the parameterless load uses. A successful load sets mbLoaded, so no later
    ''' database call is made for columns; if the load catches an exception the flag stays False,
    ''' and a later column read fetches by ID instead.
    ''' </summary>
    Public Sub New(ByVal DR As DataRow, ByVal cDS As DataSet)
        mArReportFormatSettings = New ArrayList
        LoadReportDefinition(DR, cDS)
    End Sub
    ''' <summary>
    ''' Fetches the definition, its columns and its column settings into one DataSet under the table
    ''' names UDR, CRDC and CRCS, then passes the first UDR row to the row-based overload. Each
    ''' procedure receives the ID appended to the EXEC text.
    ''' </summary>
    Private Sub LoadReportDefinition()
        Dim erm As String = ""
        Try
            If mID > 0 Then
                Dim readData As New DataSet
                ' A failure of either of the first two fetches shows the error text and returns
                ' before mbLoaded is set, so every later access to a column member tries the fetch
                ' again and can show the message again.
                If Not DT.SelectFill("EXEC [LoadUserReportDefinition] " & xNullFunctions.iNull(mID), "UDR", readData, erm) Then
                    MsgBox(erm, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                If Not DT.SelectFill("EXEC [LoadUserReportDefinitionColumnsByID] " & xNullFunctions.iNull(mID), "CRDC", readData, erm) Then
                    MsgBox(erm, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                ' A failed settings fetch is shown, but loading goes on with whatever the DataSet
                ' holds at that point.
                If Not DT.SelectFill("EXEC [LoadUserReportDefinitionColumnSettingsByID] " & xNullFunctions.iNull(mID), "CRCS", readData, erm) Then
                    MsgBox(erm, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                End If
                Dim dr As DataRow = Nothing
                ' The loop body exits at once, so dr ends up as the first UDR row, or stays
                ' Nothing when the procedure returned no row. With no row the definition keeps its
                ' current values and is still marked loaded, which makes its column list empty.
                For Each dr In readData.Tables("UDR").Rows
                    Exit For
                Next
                If Not dr Is Nothing Then
                    LoadReportDefinition(dr, readData)
                End If
            End If
            ' Set even when the nested load caught its own exception, because that overload
            ' handles its errors itself; this flag is what stops the getters from calling back in.
            mbLoaded = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the report options from dr and builds the report-level settings, the ordered column
    ''' list with each column's settings, and then the property list. Optional columns are checked
    ''' with Columns.Contains, so rows from older or narrower queries still load and leave the
    ''' missing options at their current values.
    ''' </summary>
    Private Sub LoadReportDefinition(ByVal dr As DataRow, ByVal cds As DataSet)
        Try
            mID = xNullFunctions.iNull(dr.Item("ID"))
            mBaseType = xNullFunctions.iNull(dr.Item("BaseType"))
            mReportTitle = xNullFunctions.sNull(dr.Item("ReportName"))
            mDescription = xNullFunctions.sNull(dr.Item("Description"))
            ' Here PriorOwners guards only the two owner flags; every other optional field has its
            ' own check below.
            If dr.Table.Columns.Contains("PriorOwners") Then
                mPriorOwners = xNullFunctions.bNull(dr.Item("PriorOwners"))
                mCurrentOwners = xNullFunctions.bNull(dr.Item("CurrentOwners"))
            End If
            If (dr.Table.Columns.Contains("UseCondensedCurrencyFormat")) Then
                mUseCondensedCurrency = xNullFunctions.bNull(dr.Item("UseCondensedCurrencyFormat"))
            End If

            ' SortColumn, SortOrder, HideZeroBalances and TransactionAccounts are read without a
            ' column check. A row that lacks any of them throws, and the catch below shows the
            ' message with columns, settings and properties left unloaded.
            mSortColumn = xNullFunctions.iNull(dr.Item("SortColumn"))
            mSortOrder = xNullFunctions.iNull(dr.Item("SortOrder"))
            If dr.Table.Columns.Contains("Renters") Then
                mIncludeRenters = xNullFunctions.bNull(dr.Item("Renters"))
            End If
            If dr.Table.Columns.Contains("OtherContacts") Then
                mIncludeOtherContacts = xNullFunctions.bNull(dr.Item("OtherContacts"))
            End If
            mHideZeroBalances = xNullFunctions.bNull(dr.Item("HideZeroBalances"))
            mTransactionAccounts = xNullFunctions.bNull(dr.Item("TransactionAccounts"))
            If dr.Table.Columns.Contains("BalSheetColumns") Then
                mBalSheetColumns = xNullFunctions.iNull(dr.Item("BalSheetColumns"))
            End If
            If dr.Table.Columns.Contains("IncludeTAccts") Then
                mIncludeTAcct = xNullFunctions.bNull(dr.Item("IncludeTAccts"))
            End If
            If dr.Table.Columns.Contains("ShowPostingCodeSummary") Then
                mShowPostingCodeSummary = xNullFunctions.bNull(dr.Item("ShowPostingCodeSummary"))
            End If
            If dr.Table.Columns.Contains("SplitOutREAccount") Then
                mSplitOutREAccount = xNullFunctions.bNull(dr.Item("SplitOutREAccount"))
            End If

            If dr.Table.Columns.Contains("SplitByEquityReserve") Then
                mSplitBYEquityReserve = xNullFunctions.bNull(dr.Item("SplitByEquityReserve"))
            End If

            If dr.Table.Columns.Contains("RELabel") Then
                mRELabel = xNullFunctions.sNull(dr.Item("RELabel"))
            End If

            If dr.Table.Columns.Contains("NetIncomeLabel") Then
                mNetIncomeLabel = xNullFunctions.sNull(dr.Item("NetIncomeLabel"))
            End If

            ' A null or missing PriorOwnerField becomes -1, which GetColumnValue treats as no
            ' explicit prior-owner column.
            If dr.Table.Columns.Contains("PriorOwnerField") Then
                If IsDBNull(dr.Item("PriorOwnerField")) Then
                    mPriorOwnerColumn = -1
                Else
                    mPriorOwnerColumn = xNullFunctions.iNull(dr.Item("PriorOwnerField"))
                End If
            Else
                mPriorOwnerColumn = -1
            End If

            If dr.Table.Columns.Contains("CFSortName") Then
                mCFSortName = xNullFunctions.sNull(dr.Item("CFSortName"))
            End If
            If dr.Table.Columns.Contains("CFSortFieldType") Then
                mCFSortFieldType = xNullFunctions.iNull(dr.Item("CFSortFieldType"))
            End If

            ' Report-level settings are the CRCS rows of this definition whose URDColumnID is 0.
            ' They are appended without clearing the list, so the single run that mbLoaded allows
            ' is what keeps them free of duplicates.
            Dim rr() As DataRow = cds.Tables("CRCS").Select("ParentURDID = " & xNullFunctions.iNull(mID) & " AND URDColumnID = 0")
            For i As Integer = 0 To rr.Length - 1
                Dim r As DataRow = rr(i)
                Dim rcs As New ReportColumnSetting(r)
                mArReportFormatSettings.Add(rcs)
            Next

            ' A fresh list replaces any columns held before, so columns added in code before a
            ' load are discarded.
            mURDColumns = New ArrayList()

            ' The sort argument of Select returns the columns ordered by DisplayIndex, so
            ' mURDColumns starts in display order before any SortColumns call.
            Dim rr1() As DataRow = cds.Tables("CRDC").Select("URDID = " & xNullFunctions.iNull(mID), "DisplayIndex")
            For Each r As DataRow In rr1
                Dim urd As New URDCol(r)
                mURDColumns.Add(urd)
                ' Settings are matched to a column by URDColumnID alone, so any CRCS row with that
                ' column ID is attached whatever its ParentURDID.
                Dim rrCRCS() As DataRow = cds.Tables("CRCS").Select("URDColumnID = " & xNullFunctions.iNull(urd.ID))
                For Each rCRCS As DataRow In rrCRCS
                    Dim rcs As New ReportColumnSetting(rCRCS)
                    urd.ReportColumnSettings.Add(rcs)
                Next
            Next
            'now add properties
            LoadProperties()
            ' Reached only when every step above, LoadProperties included, ran without an
            ' exception.
            mbLoaded = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new list before querying, so a failed query leaves an empty list rather than the
    ''' old one, and its error text in erm is never shown. It runs its own query even when
    ''' everything else came from a supplied DataSet.
    ''' </summary>
    Public Sub LoadProperties()
        Dim erm As String = ""
        Dim readData As New DataSet
        Dim s As String = ""
        mPropertyList = New List(Of UserReportProperty)
        s = "EXEC [GetURDProperties] " & xNullFunctions.iNull(mID)
        If DT.SelectFillDataset(s, "Properties", readData, erm) Then
            For Each r As DataRow In readData.Tables("Properties").Rows
                Dim p As New UserReportProperty(r)
                mPropertyList.Add(p)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Several types share one heading: the four GL variants all give "GL Report", both balance
    ''' sheet kinds give "Balance Sheet", and both prepaid kinds give "Prepaid Report". Any type not
    ''' listed returns an empty string.
    ''' </summary>
    Public Function BasetypeString() As String
        Select Case mBaseType
            Case ReportTypes.ARAging
                Return "Accounts Receivable Aging Report"
            Case ReportTypes.ARAgingbyCC
                Return "Accounts Receivable Aging By Single CC Report "
            Case ReportTypes.ARAgingbyPC
                Return "Accounts Receivable Aging by Posting Code Report"
            Case ReportTypes.ARAgingbyPCCC
                Return "Accounts Receivable Aging by Posting Code And Single CC Report"
            Case ReportTypes.APAging
                Return "Accounts Payable Aging Report"
            Case ReportTypes.APDistribution
                Return "AP Distribution"
            Case ReportTypes.BalanceSheetCC
                Return "Balance Sheet"
            Case ReportTypes.BalanceSheet
                Return "Balance Sheet"
            Case ReportTypes.IncomeStatement
                Return "Income Statement"
            Case ReportTypes.Homeowner
                Return "Homeowner Report"
            Case ReportTypes.Maintenance
                Return "Maintenance Report"
            Case ReportTypes.Architectural
                Return "Architectural Report"
            Case ReportTypes.GL
                Return "GL Report"
            Case ReportTypes.CashFlowStatement
                Return "Cash Flow Statement"
            Case ReportTypes.CashStatement
                Return "Cash Statement"
            Case ReportTypes.MutualPayVendorsReport
                Return "Mutual Pay Vendors Report"
            Case ReportTypes.MutualPayBankAccountsReport
                Return "Mutual Pay Bank Accounts Report"
            Case ReportTypes.CashFlowStatementbyMonth
                Return "Cash Flow Statement by Month"
            Case ReportTypes.GLTCC
                Return "GL Report"
            Case ReportTypes.GLCC
                Return "GL Report"
            Case ReportTypes.GLCCT
                Return "GL Report"
            Case ReportTypes.Prepaid
                Return "Prepaid Report"
            Case ReportTypes.AnnualBudget
                Return "Annual Budget Report"
            Case ReportTypes.ARTransactionReport
                Return "AR Transaction Report"
            Case ReportTypes.RentRollByPC
                Return "Rent Roll Report"
            Case ReportTypes.RentRollByPCCC
                Return "Rent Roll Report By Cost Center"
            Case ReportTypes.RentRollByPCDetailed
                Return "Rent Roll Detailed Report"
            Case ReportTypes.RentRollByPCCCDetailed
                Return "Rent Roll Detailed Report By Cost Center"
            Case ReportTypes.LeaseExpiration
                Return "Lease Expiration Report"
            Case ReportTypes.OwnerTenantRoster
                Return "Owner/Tenant Roster Report"
            Case ReportTypes.PrepaidCCReport
                Return "Prepaid Report"
            Case ReportTypes.TenantReport
                Return "Tenant Report"
            Case ReportTypes.BudgetComparisonByPC
                Return "Budget Comparison Report"
            Case ReportTypes.BudgetComparisonByPCCC
                Return "Budget Comparison Report by CC"
            Case ReportTypes.CTAClientContact
                Return "CTA Client Contact Report"
            Case ReportTypes.CTAClientInformation
                Return "CTA Client Information Report"
            Case Else
                Return ""
        End Select
    End Function
    ''' <summary>
    ''' Keeps only the included columns, prepares each one's alignment through SetStaticOptions, and
    ''' orders them by ColumnIndex using URDSorter. Because mURDColumns is replaced, excluded
    ''' columns are gone for good and a later Save writes only the included ones. The list must
    ''' exist: with mID 0 and nothing assigned, the For Each meets Nothing and throws.
    ''' ArrayList.Sort is not stable, so columns sharing a ColumnIndex may swap places.
    ''' </summary>
    Public Sub SortColumns()
        If Not mbLoaded Then
            LoadReportDefinition()
        End If
        Dim tmp As New ArrayList
        For Each urdCol As URDCol In mURDColumns
            If urdCol.Include Then
                tmp.Add(urdCol)
                urdCol.SetStaticOptions()
            End If
        Next
        tmp.Sort(New URDSorter)
        mURDColumns = tmp
    End Sub
    ''' <summary>
    ''' The type of the nearest included non-Blank column before col in URDColumns1, or
    ''' ARAgingTransactionAccount when there is none.
    ''' </summary>
    Public Function IncludedTypeBefore(ByVal col As URDCol) As ColumnTypes
        ' IndexOf gives -1 when col is not in the list; the loop then starts at -2, never runs,
        ' and the default type is returned. Reading URDColumns1 can trigger the lazy load.
        For i As Integer = URDColumns1.IndexOf(col) - 1 To 0 Step -1
            Dim lc As URDCol = CType(URDColumns1(i), URDCol)
            ' Excluded and Blank columns are passed over, so for the order [AccountNumber, Blank,
            ' col] the answer is the account-number type.
            If lc.Include AndAlso lc.ColumnType <> ColumnTypes.Blank Then Return lc.ColumnType
        Next
        Return ColumnTypes.ARAgingTransactionAccount
    End Function


    ''' <summary>
    ''' Returns the report name, the base-type heading and the description, in that order, as an
    ''' object array of the kind a grid row's values are added from.
    ''' </summary>
    Public Function LoadDGRParams() As Object()
        Dim ar As ArrayList = New ArrayList From {mReportTitle, BasetypeString(), mDescription}
        Return ar.ToArray(GetType(Object))
    End Function

    ''' <summary>
    ''' Writes the definition first, because its ID is needed by everything saved after it; then the
    ''' report-level settings, the columns with their own settings, and the properties. It returns
    ''' False at the first failed write with erMsg filled; nothing here undoes the writes that
    ''' already succeeded.
    ''' </summary>
    Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim params As OleDb.OleDbParameter() = LoadDBParams()
            If Not DT.ExecuteSP("[SaveUserReportDefinition]", params, erMsg) Then
                Return False
            End If
            ' The last parameter is @NewID, the output that LoadDBParams always appends last; the
            ' ID read here replaces mID, so a new definition gains its key here.
            mID = xNullFunctions.iNull(params(params.Length - 1).Value)
            'at the definition level there is only one preferred entry for each <URD><URDCS>\
            For Each rcs As ReportColumnSetting In mArReportFormatSettings
                ' Every report-level setting gets the definition ID and URDColumnID 0 before it
                ' saves, which is what makes it load back as report-level.
                rcs.ParentURDID = Me.ID
                rcs.URDColumnID = 0
                If Not rcs.Save(erMsg) Then
                    Return False
                End If
            Next
            'now the columns
            If mURDColumns IsNot Nothing Then
                For Each urdC As URDCol In mURDColumns
                    ' Each column needs the parent ID before its own Save, because URDCol.Save
                    ' sends it as @URDID and hands it to the column's settings as ParentURDID.
                    urdC.URDID = mID
                    If Not urdC.Save(erMsg) Then
                        Return False
                    End If
                Next
            End If
            If mPropertyList IsNot Nothing Then
                For Each prop As UserReportProperty In mPropertyList
                    ' Properties receive the definition ID as an argument rather than holding it
                    ' themselves.
                    If Not prop.Save(mID, erMsg) Then
                        Return False
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any exception thrown along the way becomes the returned error text, with the same
            ' partial-save outcome as a failed write.
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Dim ar As New ArrayList
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mID, "@ID"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mBaseType, "@BaseType"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mReportTitle, "@ReportName", ParameterDirection.Input, 200))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mDescription, "@Description"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mSortColumn, "@SortColumn"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mSortOrder, "@SortOrder"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mPriorOwners, "@PriorOwners"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mCurrentOwners, "@CurrentOwners"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mHideZeroBalances, "@HideZeroBalances"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mShowPostingCodeSummary, "@ShowPostingCodeSummary"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mUseCondensedCurrency, "@UseCondensedCurrency"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mSplitOutREAccount, "@SplitOutREAccount"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mTransactionAccounts, "@TransactionAccounts"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIncludeTAcct, "@IncludeTAccts"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIncludeRenters, "@Renters"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIncludeOtherContacts, "@OtherContacts"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mBalSheetColumns, "@BalSheetColumns"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mSplitBYEquityReserve, "@SplitByEquityReserve"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mRELabel, "@RELabel", ParameterDirection.Input, 50))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mNetIncomeLabel, "@NetIncomeLabel", ParameterDirection.Input, 50))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mPriorOwnerColumn, "@PriorOwnerField"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mCFSortName, "@CFSortName", ParameterDirection.Input, 255))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mCFSortFieldType, "@CFSortFieldType"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted"))
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, DT.GetUsr().RefID, "@UserID"))
        ' Output parameter that starts at 0 and receives the saved definition's ID.
        ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Return ar.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    ''' <summary>
    ''' One column of a definition: its type, position, inclusion flag, optional parameter tag,
    ''' alignment strings and format settings, together with the logic that renders one data row's
    ''' cell for it and saves it.
    ''' </summary>
    Public Class URDCol
        Private mID As Integer = 0
        Private mURDID As Integer = 0
        Private mColName As String = "", mDisplayName As String = ""
        Private mColIndex As Integer = 0
        Private mInclude As Boolean = False
        Private mColType As ColumnTypes
        Private mDGVR As DataGridViewRow
        Private mHeaderAlign As String = ""
        Private mAlign As String = ""
        Private mReportColumnSettings As ArrayList
        Private mTag As Object = Nothing

        Public Property Tag() As Object
            Get
                Return mTag
            End Get
            Set(value As Object)
                mTag = value
            End Set
        End Property

        ''' <summary>
        ''' GetColumnValue uses this as the data column name for billing parameters, for the resale
        ''' date fallbacks and for the Case Else fallback. Rows loaded from the database set it only
        ''' for billing-parameter columns.
        ''' </summary>
        Public Property ColumnName() As String
            Get
                Return mColName
            End Get
            Set(ByVal value As String)
                mColName = value
            End Set
        End Property

        Public Property ColumnIndex() As Integer
            Get
                Return mColIndex
            End Get
            Set(ByVal value As Integer)
                mColIndex = value
            End Set
        End Property

        Public Property ColumnType() As ColumnTypes
            Get
                Return mColType
            End Get
            Set(ByVal value As ColumnTypes)
                mColType = value
            End Set
        End Property

        ''' <summary>
        ''' Besides being the visible heading, it is the data column name that custom-field columns
        ''' read, and ToString returns it.
        ''' </summary>
        Public Property DisplayName() As String
            Get
                Return mDisplayName
            End Get
            Set(ByVal value As String)
                mDisplayName = value
            End Set
        End Property

        Public Property ID() As Integer
            Get
                Return mID
            End Get
            Set(ByVal value As Integer)
                mID = value
            End Set
        End Property

        Public Property Include() As Boolean
            Get
                Return mInclude
            End Get
            Set(ByVal value As Boolean)
                mInclude = value
            End Set
        End Property
        Public Property URDID() As Integer
            Get
                Return mURDID
            End Get
            Set(ByVal value As Integer)
                mURDID = value
            End Set
        End Property
        Public Property DGVR() As DataGridViewRow
            Get
                Return mDGVR
            End Get
            Set(ByVal value As DataGridViewRow)
                mDGVR = value
            End Set
        End Property
        ''' <summary>
        ''' HeaderAlign and TextAlign stay empty until SetStaticOptions runs, which SortColumns does
        ''' for each included column.
        ''' </summary>
        ReadOnly Property HeaderAlign() As String
            Get
                Return mHeaderAlign
            End Get
        End Property
        ReadOnly Property TextAlign() As String
            Get
                Return mAlign
            End Get
        End Property

        ''' <summary>
        ''' Created on first read, so callers can always add to it. Save checks the backing field
        ''' instead, so a column whose settings were never read saves none.
        ''' </summary>
        Property ReportColumnSettings() As ArrayList
            Get
                If mReportColumnSettings Is Nothing Then
                    mReportColumnSettings = New ArrayList
                End If
                Return mReportColumnSettings
            End Get
            Set(ByVal value As ArrayList)
                mReportColumnSettings = value
            End Set
        End Property

        ''' <summary>
        ''' For columns built in code. ID and URDID stay 0 until Save assigns them from the
        ''' procedure's output and from the parent definition.
        ''' </summary>
        Public Sub New(ByVal colName As String, ByVal DispName As String, ByVal iIndex As Integer, ByVal bInclude As Boolean, ByVal ctColType As ColumnTypes, Optional ByVal oTag As Object = Nothing)
            mColName = colName
            mDisplayName = DispName
            mColIndex = iIndex
            mInclude = bInclude
            mColType = ctColType
            mTag = oTag
        End Sub

        ''' <summary>
        ''' Builds a column from a CRDC row: URDType becomes the column type and DisplayIndex the
        ''' ColumnIndex.
        ''' </summary>
        Public Sub New(ByVal rr As DataRow)
            mID = xNullFunctions.iNull(rr.Item("ID"))
            mURDID = xNullFunctions.iNull(rr.Item("URDID"))
            mDisplayName = xNullFunctions.sNull(rr.Item("DisplayName"))
            mColIndex = xNullFunctions.iNull(rr.Item("DisplayIndex"))
            mInclude = xNullFunctions.bNull(rr.Item("Include"))
            mColType = xNullFunctions.iNull(rr.Item("URDType"))
            ' A ParamID of 0 or less leaves mTag Nothing. For a billing-parameter column the tag
            ' becomes a UnitBillingParam and ParamName becomes ColumnName, which GetColumnValue
            ' later reads as the data column name; other types keep only the integer ID.
            If xNullFunctions.iNull(rr.Item("ParamID")) > 0 Then
                If mColType = ColumnTypes.HomeOwnerBillingParameter Then
                    Dim v As New UnitBillingParam
                    v.ParameterID = xNullFunctions.iNull(rr.Item("ParamID"))
                    mColName = xNullFunctions.sNull(rr.Item("ParamName"))
                    v.ParameterName = xNullFunctions.sNull(rr.Item("ParamName"))
                    mTag = v
                Else
                    mTag = xNullFunctions.iNull(rr.Item("ParamID"))
                End If
            End If

        End Sub

        ''' <summary>
        ''' Include flag, column name and display name, in that order, as values for a grid row; the
        ''' balance sheet variant below drops the column name.
        ''' </summary>
        Public Function LoadDGRParams() As Object()
            Dim ar As ArrayList = New ArrayList From {mInclude, mColName, mDisplayName}
            Return ar.ToArray(GetType(Object))
        End Function

        Public Function LoadDGRParamsBalSht() As Object()
            Dim ar As ArrayList = New ArrayList From {mInclude, mDisplayName}
            Return ar.ToArray(GetType(Object))
        End Function

        ''' <summary>
        ''' Fills the header and cell alignment strings from the column type. Money columns are
        ''' right, AP invoice and due dates and rent roll dates are centred, and everything else is
        ''' left, including every type not listed. So ARAgingLastPaymentDate is left while
        ''' RentRollLastPaymentDate is centred.
        ''' </summary>
        Public Sub SetStaticOptions()
            Select Case mColType
                Case ColumnTypes.ARAging30day
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.ARAging60day
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.ARAging90day
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.ARAgingLastPaymentDate
                    mHeaderAlign = "left"
                    mAlign = "left"
                Case ColumnTypes.ARAgingLastPaymentAmount
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.ARAgingAccountNumber
                    mHeaderAlign = "left"
                    mAlign = "left"
                Case ColumnTypes.ARAgingCurrentDue
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.ARAgingDisplayName
                    mHeaderAlign = "left"
                    mAlign = "left"
                Case ColumnTypes.ARAgingLastName1
                    mHeaderAlign = "left"
                    mAlign = "left"
                Case ColumnTypes.ARAgingFirstName1
                    mHeaderAlign = "left"
                    mAlign = "left"
                Case ColumnTypes.ARAgingStatus1
                    mHeaderAlign = "left"
                    mAlign = "left"
                Case ColumnTypes.ARAgingAlternateStatus
                    mHeaderAlign = "left"
                    mAlign = "left"

                Case ColumnTypes.ARAgingTotalDue
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.ARAgingUnitNumber
                    mHeaderAlign = "left"
                    mAlign = "left"
                Case ColumnTypes.ARAgingUnitAddressOriginal
                    mHeaderAlign = "left"
                    mAlign = "left"
                Case ColumnTypes.ARAgingTransactionAccount
                    mHeaderAlign = "left"
                    mAlign = "left"
                Case ColumnTypes.APAgingPayee
                    mHeaderAlign = "left"
                    mAlign = "left"
                Case ColumnTypes.APAgingInvoice
                    mHeaderAlign = "left"
                    mAlign = "left"
                Case ColumnTypes.APAgingInvoiceDate
                    mHeaderAlign = "center"
                    mAlign = "center"
                Case ColumnTypes.APAgingDueDate
                    mHeaderAlign = "center"
                    mAlign = "center"
                Case ColumnTypes.APAgingDescription
                    mHeaderAlign = "left"
                    mAlign = "left"
                Case ColumnTypes.APAgingCurrent
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.APAgingTotal
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.APAging30day
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.APAging60day
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.APAging90day
                    mHeaderAlign = "right"
                    mAlign = "right"

                Case ColumnTypes.BudgetComparisonAccounts
                    mHeaderAlign = "left"
                    mAlign = "left"
                Case ColumnTypes.BudgetComparisonAnnualBudget
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.BudgetComparisonRemainingBudget
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.BudgetComparisonPeriodActual
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.BudgetComparisonPeriodBudget
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.BudgetComparisonPeriodVariance
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.BudgetComparisonPeriodVarianceByPercent
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.BudgetComparisonYTDActual
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.BudgetComparisonYTDBudget
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.BudgetComparisonYTDVariance
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.BudgetComparisonYTDVarianceByPercent
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.ARAgingDetail30day
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.ARAgingDetail60day
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.ARAgingDetail90day
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.ARAgingDetailCurrentDue
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.ARAgingDetailTotalDue
                    mHeaderAlign = "right"
                    mAlign = "right"

                Case ColumnTypes.RentRollBalanceDue
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.RentRollChargesMTD
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.RentRollAdjustmentsMTD
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.RentRollLastPaymentDate
                    mHeaderAlign = "center"
                    mAlign = "center"
                Case ColumnTypes.RentRollLeaseEndDate
                    mHeaderAlign = "center"
                    mAlign = "center"
                Case ColumnTypes.RentRollLeaseStartDate
                    mHeaderAlign = "center"
                    mAlign = "center"
                Case ColumnTypes.RentRollPaymentsMTD
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.RentRollRecurringCharges
                    mHeaderAlign = "right"
                    mAlign = "right"
                Case ColumnTypes.RentRollSecurityDeposit
                    mHeaderAlign = "right"
                    mAlign = "right"

                Case ColumnTypes.HomeownerResaleEscrowDate
                    mHeaderAlign = "left"
                    mAlign = "left"
                Case ColumnTypes.HomeownerResaleProcessDate
                    mHeaderAlign = "left"
                    mAlign = "left"
                ' The listed left-aligned cases give the same result as this default.
                Case Else
                    mHeaderAlign = "left"
                    mAlign = "left"
            End Select
        End Sub

        ''' <summary>
        ''' Renders one cell as text for this column's type from a data row. priorOwnerCol is passed
        ''' by value: account-number-like cases replace a -1 with their own type only for this call,
        ''' so the marking step at the end can prefix " * ". specCol lets the transaction-account
        ''' columns append an account suffix. Output can hold the HTML entity "&amp;nbsp;" for
        ''' blanks.
        ''' </summary>
        Public Function GetColumnValue(ByVal rr As DataRow, ByVal priorOwnerCol As ColumnTypes, Optional ByVal specCol As ColumnTypes = ColumnTypes.Blank) As String
            Dim sOut As String = ""
            Select Case mColType
                Case ColumnTypes.ARAging30day
                    ' Aging amounts show only when above zero, so a 0 or credit balance in late30
                    ' gives an empty cell rather than a currency value; the same applies to the
                    ' current and total columns.
                    sOut = IIf(xNullFunctions.decNull(rr.Item("late30")) > 0, FormatCurrency(xNullFunctions.decNull(rr.Item("late30"))), "")
                Case ColumnTypes.ARAging60day
                    sOut = IIf(xNullFunctions.decNull(rr.Item("late60")) > 0, FormatCurrency(xNullFunctions.decNull(rr.Item("late60"))), "")
                Case ColumnTypes.ARAging90day
                    sOut = IIf(xNullFunctions.decNull(rr.Item("late90")) > 0, FormatCurrency(xNullFunctions.decNull(rr.Item("late90"))), "")
                Case ColumnTypes.ARAgingLastPaymentDate
                    sOut = ""
                    ' The null check comes first so a missing payment date gives an empty cell
                    ' instead of a converted default date.
                    If Not IsDBNull(rr.Item("LastPaymentDate")) Then
                        sOut = CDate(xNullFunctions.dNull(rr.Item("LastPaymentDate"))).ToShortDateString
                    End If
                Case ColumnTypes.ARAgingLastPaymentAmount
                    sOut = FormatCurrency(xNullFunctions.decNull(rr.Item("LastPaymentAmount")))
                Case ColumnTypes.ARAgingAccountNumber
                    sOut = xNullFunctions.sNull(rr.Item("AccountNumber"))
                    ' With no explicit prior-owner column, the account number column carries the
                    ' marker for prior-owner rows.
                    If priorOwnerCol = -1 Then
                        priorOwnerCol = ColumnTypes.ARAgingAccountNumber
                    End If
                Case ColumnTypes.ARAgingDetailTAcctAccountNumber
                    sOut = xNullFunctions.sNull(rr.Item("AccountNumber"))
                    If priorOwnerCol = -1 Then
                        priorOwnerCol = ColumnTypes.ARAgingDetailTAcctAccountNumber
                    End If
                    ' When the caller names this type as specCol, the value gets " (" + TAcctID
                    ' passed through Ensure2Digits + "-" + TAcctName + ")" appended. Any
                    ' exception, such as a missing column, leaves the plain account number.
                    If specCol = mColType Then
                        Try
                            sOut &= " (" & xNullFunctions.Ensure2Digits(xNullFunctions.iNull(rr.Item("TAcctID"))) & "-" & xNullFunctions.sNull(rr.Item("TAcctName")) & ")"
                        Catch ex As Exception
                        End Try
                    End If
                Case ColumnTypes.ARAgingDetailTAcctDisplayName
                    sOut = xNullFunctions.sNull(rr.Item("DisplayName"))
                    If specCol = mColType Then
                        Try
                            sOut &= " (" & xNullFunctions.Ensure2Digits(xNullFunctions.iNull(rr.Item("TAcctID"))) & "-" & xNullFunctions.sNull(rr.Item("TAcctName")) & ")"
                        Catch ex As Exception
                        End Try
                    End If
                Case ColumnTypes.ARAgingCurrentDue
                    sOut = IIf(xNullFunctions.decNull(rr.Item("current")) > 0, FormatCurrency(xNullFunctions.decNull(rr.Item("current"))), "")

                Case ColumnTypes.ARAgingDisplayName
                    sOut = xNullFunctions.sNull(rr.Item("DisplayName"))

                Case ColumnTypes.ARAgingLastName1
                    sOut = xNullFunctions.sNull(rr.Item("LastName1"))

                Case ColumnTypes.ARAgingFirstName1

                    sOut = xNullFunctions.sNull(rr.Item("FirstName1"))
                Case ColumnTypes.ARAgingStatus1

                    sOut = xNullFunctions.sNull(rr.Item("Status"))

                Case ColumnTypes.ARAgingAlternateStatus
                    sOut = xNullFunctions.sNull(rr.Item("AlternateStatus"))

                Case ColumnTypes.ARAgingTotalDue
                    sOut = IIf(xNullFunctions.decNull(rr.Item("balance")) > 0, FormatCurrency(xNullFunctions.decNull(rr.Item("balance"))), "")

                Case ColumnTypes.ARAgingUnitNumber
                    ' An empty unit number falls back to the lot number, so a row with no
                    ' UnitNumber and LotNumber "12" shows "12".
                    If xNullFunctions.sNull(rr.Item("UnitNumber")) = "" Then
                        sOut = xNullFunctions.sNull(rr.Item("LotNumber"))
                    Else
                        sOut = xNullFunctions.sNull(rr.Item("UnitNumber"))
                    End If
                Case ColumnTypes.ARAgingUnitAddressOriginal
                    sOut = xNullFunctions.sNull(rr.Item("Address1"))

                Case ColumnTypes.ARAgingTransactionAccount
                    sOut = xNullFunctions.sNull(rr.Item("TAcctName"))

                Case ColumnTypes.APAging30day
                    ' The open amount is Amount minus AmountPaid, floored at zero and negated for
                    ' vendor credits. Amount 150 and AmountPaid 40 give 110, or -110 for a credit;
                    ' an overpayment gives 0.
                    Dim amt As Decimal
                    If xNullFunctions.bNull(rr.Item("VendorCredit")) Then
                        amt = Math.Max(0, xNullFunctions.decNull(rr.Item("Amount")) - xNullFunctions.decNull(rr.Item("AmountPaid"))) * -1
                    Else
                        amt = Math.Max(0, xNullFunctions.decNull(rr.Item("Amount")) - xNullFunctions.decNull(rr.Item("AmountPaid")))
                    End If
                    Dim iLate As Integer = xNullFunctions.iNull(rr.Item("DaysLate"))
                    Dim balLate30 As Decimal = 0.0
                    If amt <> 0 Then
                        ' Buckets by DaysLate: under 30 is current, 30 to 59 falls here, 60 to 89
                        ' in the 60-day column, 90 and above in the 90-day column. A 45-day
                        ' invoice of 110 shows 110 here and zero currency in the other bucket
                        ' columns.
                        If iLate >= 30 And iLate < 60 Then
                            balLate30 = amt
                        End If
                    End If
                    ' Unlike the AR aging columns, AP buckets format zero as currency instead of
                    ' leaving the cell empty.
                    sOut = FormatCurrency(balLate30)
                Case ColumnTypes.APAging60day
                    Dim amt As Decimal
                    If xNullFunctions.bNull(rr.Item("VendorCredit")) Then
                        amt = Math.Max(0, xNullFunctions.decNull(rr.Item("Amount")) - xNullFunctions.decNull(rr.Item("AmountPaid"))) * -1
                    Else
                        amt = Math.Max(0, xNullFunctions.decNull(rr.Item("Amount")) - xNullFunctions.decNull(rr.Item("AmountPaid")))
                    End If
                    Dim iLate As Integer = xNullFunctions.iNull(rr.Item("DaysLate"))
                    Dim balLate60 As Decimal = 0
                    If amt <> 0 Then
                        If iLate >= 60 And iLate < 90 Then
                            balLate60 = amt
                        End If
                    End If
                    sOut = FormatCurrency(balLate60)
                Case ColumnTypes.APAging90day
                    Dim amt As Decimal
                    If xNullFunctions.bNull(rr.Item("VendorCredit")) Then
                        amt = Math.Max(0, xNullFunctions.decNull(rr.Item("Amount")) - xNullFunctions.decNull(rr.Item("AmountPaid"))) * -1
                    Else
                        amt = Math.Max(0, xNullFunctions.decNull(rr.Item("Amount")) - xNullFunctions.decNull(rr.Item("AmountPaid")))
                    End If
                    Dim iLate As Integer = xNullFunctions.iNull(rr.Item("DaysLate"))
                    Dim balLate90 As Decimal = 0
                    If amt <> 0 Then
                        If iLate >= 90 Then
                            balLate90 = amt
                        End If
                    End If
                    sOut = FormatCurrency(balLate90)
                Case ColumnTypes.APAgingCurrent
                    Dim amt As Decimal
                    If xNullFunctions.bNull(rr.Item("VendorCredit")) Then
                        amt = Math.Max(0, xNullFunctions.decNull(rr.Item("Amount")) - xNullFunctions.decNull(rr.Item("AmountPaid"))) * -1
                    Else
                        amt = Math.Max(0, xNullFunctions.decNull(rr.Item("Amount")) - xNullFunctions.decNull(rr.Item("AmountPaid")))
                    End If
                    Dim iLate As Integer = xNullFunctions.iNull(rr.Item("DaysLate"))
                    Dim balCurrent As Decimal = 0
                    If amt <> 0 Then
                        If iLate < 30 Then
                            balCurrent = amt
                        End If
                    End If
                    sOut = FormatCurrency(balCurrent)
                Case ColumnTypes.APAgingDescription
                    sOut = xNullFunctions.sNull(rr.Item("Description"))
                Case ColumnTypes.APAgingDueDate
                    ' AP dates are converted without a null check, so the text comes from whatever
                    ' dNull returns for a null value.
                    sOut = CDate(xNullFunctions.dNull(rr.Item("DueDate"))).ToShortDateString
                Case ColumnTypes.APAgingInvoice
                    sOut = xNullFunctions.sNull(rr.Item("InvoiceNumber"))
                Case ColumnTypes.APAgingInvoiceDate
                    sOut = CDate(xNullFunctions.dNull(rr.Item("InvoiceDate"))).ToShortDateString
                Case ColumnTypes.APAgingPayee
                    sOut = xNullFunctions.sNull(rr.Item("PayeeName"))
                Case ColumnTypes.UnitAddress1
                    sOut = xNullFunctions.sNull(rr.Item("Address1"))
                Case ColumnTypes.UnitAddress2
                    sOut = xNullFunctions.sNull(rr.Item("Address2"))
                Case ColumnTypes.UnitCity
                    sOut = xNullFunctions.sNull(rr.Item("City"))
                Case ColumnTypes.UnitState
                    sOut = xNullFunctions.sNull(rr.Item("State"))
                Case ColumnTypes.UnitZipCode
                    sOut = xNullFunctions.sNull(rr.Item("ZipCode"))
                Case ColumnTypes.UnitCountry
                    sOut = xNullFunctions.sNull(rr.Item("Country"))
                Case ColumnTypes.UnitBlock
                    sOut = xNullFunctions.sNull(rr.Item("Block"))
                Case ColumnTypes.UnitLotNumber
                    sOut = xNullFunctions.sNull(rr.Item("LotNumber"))
                Case ColumnTypes.UnitNumber
                    sOut = xNullFunctions.sNull(rr.Item("UnitNumber"))
                Case ColumnTypes.UnitParcelNumber
                    sOut = xNullFunctions.sNull(rr.Item("ParcelNumber"))
                Case ColumnTypes.UnitFilingNumber
                    sOut = xNullFunctions.sNull(rr.Item("FilingNumber"))
                Case ColumnTypes.UnitAnnexationDate
                    ' Returns directly from inside the Select, so this column skips the
                    ' prior-owner marking at the end. Text that is not a date is returned as it
                    ' is, and a date equal to what dNull returns for Nothing gives an empty
                    ' string.
                    Dim sDate As String = xNullFunctions.sNull(rr.Item("AnnexDate"))
                    If IsDate(sDate) Then
                        If CDate(sDate) = xNullFunctions.dNull(Nothing) Then
                            Return ""
                        End If
                        Return CDate(sDate).ToShortDateString
                    Else
                        Return sDate
                    End If
                Case ColumnTypes.UnitDistrictNumber
                    sOut = xNullFunctions.sNull(rr.Item("DistrictNumber"))
                Case ColumnTypes.UnitDriveOrder
                    ' An integer assigned to the String result, converted implicitly, with no
                    ' number formatting.
                    sOut = xNullFunctions.iNull(rr.Item("DriveOrder"))
                Case ColumnTypes.UnitNextDuesAmount
                    ' A second argument of -1 to FormatCurrency means the regional default for
                    ' digits after the decimal point.
                    sOut = FormatCurrency(xNullFunctions.decNull(rr.Item("NextDuesAmount")), -1)
                Case ColumnTypes.UnitParkingSpaces
                    sOut = xNullFunctions.sNull(rr.Item("ParkingSpaces"))
                Case ColumnTypes.UnitBillableSQFT
                    sOut = xNullFunctions.iNull(rr.Item("BillableSQFT"))
                Case ColumnTypes.UnitVacant
                    ' Non-vacant units show the HTML non-breaking space instead of an empty
                    ' string, so the cell still renders.
                    sOut = IIf(xNullFunctions.bNull(rr.Item("Vacant")), "YES", "&nbsp;")
                Case ColumnTypes.UnitVacantDateChanged
                    ' A change date is shown only for units that are not vacant and whose date is
                    ' later than what dNull returns for Nothing; every other case gives the HTML
                    ' space.
                    If (Not xNullFunctions.bNull(rr.Item("Vacant"))) And xNullFunctions.dNull(rr.Item("VacancyChangeDate")) > xNullFunctions.dNull(Nothing) Then
                        sOut = CDate(xNullFunctions.dNull(rr.Item("VacancyChangeDate"))).ToShortDateString
                    Else
                        sOut = "&nbsp;"
                    End If
                Case ColumnTypes.UnitRequiredWorkingCapital
                    sOut = FormatCurrency(xNullFunctions.decNull(rr.Item("RequiredWorkingCapital")), -1)
                Case ColumnTypes.UnitWorkingCapitalBalance
                    sOut = FormatCurrency(xNullFunctions.decNull(rr.Item("WorkingCapitalBalance")), -1)
                ' Two column types share one rendering from IsHOARental.
                Case ColumnTypes.UnitHOARental, ColumnTypes.HomeOwnerReportHOARentalUnit
                    sOut = IIf(xNullFunctions.bNull(rr.Item("IsHOARental")), "YES", "&nbsp;") 'IsHOARental
                Case ColumnTypes.UnitPrimaryOwner
                    sOut = xNullFunctions.sNull(rr.Item("PrimaryOwner"))
                Case ColumnTypes.HomeownerBillableSQFT
                    sOut = xNullFunctions.iNull(rr.Item("BillableSQFT"))
                Case ColumnTypes.HomeownerContactCellPhone
                    ' The cell, home and work phone types all read the same Phone column, so for a
                    ' given row they show the same value.
                    sOut = xNullFunctions.sNull(rr.Item("Phone"))
                Case ColumnTypes.HomeownerContactDisplayName
                    sOut = xNullFunctions.sNull(rr.Item("DisplayName"))
                Case ColumnTypes.HomeownerContactFirstName1
                    sOut = xNullFunctions.sNull(rr.Item("FirstName"))
                Case ColumnTypes.HomeownerContactFirstName2
                    sOut = xNullFunctions.sNull(rr.Item("FirstName2"))
                Case ColumnTypes.HomeownerRenterBirthDate
                    sOut = xNullFunctions.sNull(rr.Item("RenterBirthDate"))
                    ' Birth and rental dates are stored as text; text that parses as a date is
                    ' reformatted as a short date, text that does not parse is shown as it is, and
                    ' a failed conversion gives an empty cell.
                    If sOut <> "" AndAlso IsDate(sOut) Then
                        Try
                            sOut = CDate(sOut).ToShortDateString
                        Catch ex As Exception
                            sOut = ""
                        End Try
                    End If
                Case ColumnTypes.FamilyMember1
                    sOut = xNullFunctions.sNull(rr.Item("FamilyMember1"))
                Case ColumnTypes.FamilyMember2
                    sOut = xNullFunctions.sNull(rr.Item("FamilyMember2"))
                Case ColumnTypes.HomeownerRenterEmail
                    sOut = xNullFunctions.sNull(rr.Item("RenterEmail"))
                Case ColumnTypes.EntityName
                    sOut = xNullFunctions.sNull(rr.Item("Entity"))
                Case ColumnTypes.HomeownerClientCode
                    sOut = xNullFunctions.sNull(rr.Item("ClientCode"))
                Case ColumnTypes.HomeownerBirthDate2
                    sOut = xNullFunctions.sNull(rr.Item("BirthDate2"))
                    If sOut <> "" AndAlso IsDate(sOut) Then
                        Try
                            sOut = CDate(sOut).ToShortDateString
                        Catch ex As Exception
                            sOut = ""
                        End Try
                    End If
                Case ColumnTypes.HomeownerRenterStartDate
                    sOut = xNullFunctions.sNull(rr.Item("RenterStartDate"))
                    If sOut <> "" AndAlso IsDate(sOut) Then
                        Try
                            sOut = CDate(sOut).ToShortDateString
                        Catch ex As Exception
                            sOut = ""
                        End Try
                    End If
                Case ColumnTypes.HomeownerRenterEndDate
                    sOut = xNullFunctions.sNull(rr.Item("RenterEndDate"))
                    If sOut <> "" AndAlso IsDate(sOut) Then
                        Try
                            sOut = CDate(sOut).ToShortDateString
                        Catch ex As Exception
                            sOut = ""
                        End Try
                    End If
                Case ColumnTypes.HomeOwnerInCareOf
                    sOut = xNullFunctions.sNull(rr.Item("InCareOf"))
                Case ColumnTypes.HomeOwnerMailingAddressUnitNumber
                    sOut = xNullFunctions.sNull(rr.Item("MailingAddressUnitNumber"))
                Case ColumnTypes.HomeownerUsername
                    sOut = xNullFunctions.sNull(rr.Item("UserName"))
                Case ColumnTypes.HomeownerPassword
                    ' The stored Password value is passed through
                    ' SharedObjects.Functions.DECRYPT64 and the result is shown.
                    sOut = SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(rr.Item("Password")))
                Case ColumnTypes.HomeOwnerBlock
                    sOut = xNullFunctions.sNull(rr.Item("Block"))
                Case ColumnTypes.HomeOwnerFilingNumber
                    sOut = xNullFunctions.sNull(rr.Item("FilingNumber"))
                Case ColumnTypes.HomeownerContactHomePhone, ColumnTypes.HomeownerContactWorkPhone
                    sOut = xNullFunctions.sNull(rr.Item("Phone"))
                Case ColumnTypes.HomeownerContactLastName1
                    sOut = xNullFunctions.sNull(rr.Item("LastName"))
                Case ColumnTypes.HomeownerContactLastName2
                    sOut = xNullFunctions.sNull(rr.Item("LastName2"))
                Case ColumnTypes.HomeownerContactMailingAddress1
                    sOut = xNullFunctions.sNull(rr.Item("MailingAddress1"))
                Case ColumnTypes.HomeownerContactMailingAddress2
                    sOut = xNullFunctions.sNull(rr.Item("MailingAddress2"))
                Case ColumnTypes.HomeownerContactMailingCity
                    sOut = xNullFunctions.sNull(rr.Item("MailingCity"))
                Case ColumnTypes.HomeownerContactMailingState
                    sOut = xNullFunctions.sNull(rr.Item("MailingState"))
                Case ColumnTypes.HomeownerContactMailingZipCode
                    sOut = xNullFunctions.sNull(rr.Item("MailingZipCode"))
                Case ColumnTypes.HomeownerContactMailingCountry
                    sOut = xNullFunctions.sNull(rr.Item("MailingCountry"))
                ' Both email types read the same Email column.
                Case ColumnTypes.HomeOwnerEmail1, ColumnTypes.HomeOwnerEmail2
                    sOut = xNullFunctions.sNull(rr.Item("Email"))
                Case ColumnTypes.HomeownerGroupName, ColumnTypes.GroupName
                    sOut = xNullFunctions.sNull(rr.Item("GroupName"))
                Case ColumnTypes.GroupCode
                    sOut = xNullFunctions.sNull(rr.Item("GroupCode"))

                Case ColumnTypes.HomeownerLotAddress1
                    sOut = xNullFunctions.sNull(rr.Item("Address1"))
                Case ColumnTypes.HomeownerLotAddress2
                    sOut = xNullFunctions.sNull(rr.Item("Address2"))
                Case ColumnTypes.HomeownerLotCity
                    sOut = xNullFunctions.sNull(rr.Item("City"))
                Case ColumnTypes.HomeownerLotCountry
                    sOut = xNullFunctions.sNull(rr.Item("Country"))
                Case ColumnTypes.HomeownerLotNumber
                    sOut = xNullFunctions.sNull(rr.Item("LotNumber"))
                Case ColumnTypes.HomeownerLotState
                    sOut = xNullFunctions.sNull(rr.Item("State"))
                Case ColumnTypes.HomeownerLotZipCode
                    sOut = xNullFunctions.sNull(rr.Item("ZipCode"))
                Case ColumnTypes.HomeownerOccupant
                    ' Owner, occupant and primary flags show "YES" or "NO", unlike the unit flags
                    ' above, which show the HTML space for False.
                    sOut = IIf(xNullFunctions.bNull(rr.Item("IsOccupant")), "YES", "NO")
                Case ColumnTypes.HomeownerOwner
                    sOut = IIf(xNullFunctions.bNull(rr.Item("IsOwner")), "YES", "NO")
                Case ColumnTypes.HomeownerParcelNumber
                    sOut = xNullFunctions.sNull(rr.Item("ParcelNumber"))
                Case ColumnTypes.HomeownerPercentOwnership
                    sOut = xNullFunctions.sNull(rr.Item("PercentOwnership"))
                Case ColumnTypes.HomeownerPrimary
                    sOut = IIf(xNullFunctions.bNull(rr.Item("IsPrimary")), "YES", "NO")
                Case ColumnTypes.HomeownerPriorAccountNumber
                    sOut = xNullFunctions.sNull(rr.Item("PriorAccountNumber"))
                Case ColumnTypes.HomeownerUnitAccountNumber
                    sOut = xNullFunctions.sNull(rr.Item("AccountNumber"))
                    ' Same defaulting as the AR account number, so the homeowner account number
                    ' carries the prior-owner marker when none is chosen.
                    If priorOwnerCol = -1 Then
                        priorOwnerCol = ColumnTypes.HomeownerUnitAccountNumber
                    End If
                Case ColumnTypes.HomeownerUnitNumber
                    sOut = xNullFunctions.sNull(rr.Item("UnitNumber"))
                Case ColumnTypes.HomeOwnerReportVacant1
                    sOut = IIf(xNullFunctions.bNull(rr.Item("Vacant")), "YES", "NO")
                Case ColumnTypes.HomeOwnerDistrictNumber
                    sOut = xNullFunctions.sNull(rr.Item("DistrictNumber"))
                Case ColumnTypes.HomeOwnerRenterDisplayName
                    sOut = xNullFunctions.sNull(rr.Item("RenterDisplayName"))
                Case ColumnTypes.HomeOwnerRenterFName
                    sOut = xNullFunctions.sNull(rr.Item("RenterFirstName"))
                Case ColumnTypes.HomeOwnerRenterLName
                    sOut = xNullFunctions.sNull(rr.Item("RenterLastName"))
                Case ColumnTypes.HomeOwnerRenterMailingAddress1
                    sOut = xNullFunctions.sNull(rr.Item("RenterMailingAddress1"))
                Case ColumnTypes.HomeOwnerRenterMailingUnitNumber
                    sOut = xNullFunctions.sNull(rr.Item("RenterMailingUnitNumber"))
                Case ColumnTypes.HomeOwnerRenterMailingAddress2
                    sOut = xNullFunctions.sNull(rr.Item("RenterMailingAddress2"))
                Case ColumnTypes.HomeOwnerRenterMailingCity
                    sOut = xNullFunctions.sNull(rr.Item("RenterMailingCity"))
                Case ColumnTypes.HomeOwnerRenterMailingState
                    ' DataRow lookup by name ignores case when no two columns differ only by case,
                    ' so this spelling still finds a column named RenterMailingState.
                    sOut = xNullFunctions.sNull(rr.Item("RenterMailingStaTe"))
                Case ColumnTypes.HomeOwnerRenterMailingZip
                    sOut = xNullFunctions.sNull(rr.Item("RenterMailingZipCode"))
                Case ColumnTypes.HomeownerRenterCellPhone
                    ' The three renter phone types all read RenterPhone, so they show the same
                    ' value.
                    sOut = xNullFunctions.sNull(rr.Item("RenterPhone"))
                Case ColumnTypes.HomeownerRenterHomePhone
                    sOut = xNullFunctions.sNull(rr.Item("RenterPhone"))
                Case ColumnTypes.HomeownerRenterWorkPhone
                    sOut = xNullFunctions.sNull(rr.Item("RenterPhone"))
                Case ColumnTypes.HomeOwnerIsRenter1
                    sOut = IIf(xNullFunctions.bNull(rr.Item("HasRenter")), "YES", "NO")
                Case ColumnTypes.HomeownerBirthDate
                    sOut = xNullFunctions.sNull(rr.Item("BirthDate"))
                    If sOut <> "" AndAlso IsDate(sOut) Then
                        Try
                            sOut = CDate(sOut).ToShortDateString
                        Catch ex As Exception
                            sOut = ""
                        End Try
                    End If
                Case ColumnTypes.PrepaidAccountNumber
                    sOut = xNullFunctions.sNull(rr.Item("AccountNumber"))
                    If priorOwnerCol = -1 Then
                        priorOwnerCol = ColumnTypes.PrepaidAccountNumber
                    End If
                Case ColumnTypes.PrepaidAddress
                    sOut = xNullFunctions.sNull(rr.Item("Address1"))
                Case ColumnTypes.PrepaidBalance
                    ' The balance is converted to text without currency formatting.
                    sOut = xNullFunctions.decNull(rr.Item("Balance"))
                Case ColumnTypes.PrepaidDisplayName
                    sOut = xNullFunctions.sNull(rr.Item("DisplayName"))
                Case ColumnTypes.PrepaidUnitNumber
                    ' The opposite test from the AR unit case, with the same outcome: the unit
                    ' number when present, otherwise the lot number.
                    If xNullFunctions.sNull(rr.Item("UnitNumber")) <> "" Then
                        sOut = xNullFunctions.sNull(rr.Item("UnitNumber"))
                    Else
                        sOut = xNullFunctions.sNull(rr.Item("LotNumber"))
                    End If


                Case ColumnTypes.HomeOwnerOfficialDeedNames1
                    sOut = xNullFunctions.sNull(rr.Item("OfficialDeedNames"))
                Case ColumnTypes.HomeOwnerStartDate
                    ' No null check: a null start date is shown as whatever date dNull returns for
                    ' it.
                    sOut = CDate(xNullFunctions.dNull(rr.Item("StartDate"))).ToShortDateString
                Case ColumnTypes.HomeOwnerCurrentAccountBalance
                    sOut = FormatCurrency(xNullFunctions.decNull(rr.Item("CurrentAccountBalance")), -1)
                Case ColumnTypes.HomeOwnerBillingParameter
                    Try
                        ' The stored value is a percentage number divided by 100 for FormatPercent
                        ' with six decimals, so 12.5 renders as 12.500000%. A missing column or a
                        ' failed conversion gives an empty cell.
                        sOut = FormatPercent(xNullFunctions.decNull(rr.Item(ColumnName)) / 100, 6)
                    Catch ex As Exception
                        sOut = ""
                    End Try
                Case ColumnTypes.HomeOwnerCF, ColumnTypes.UnitCF
                    ' Custom-field columns read the data column named by DisplayName, not
                    ' ColumnName. A missing column gives an empty cell, and stored "true" and
                    ' "false" text becomes "YES" and "NO".
                    If rr.Table.Columns.Contains(DisplayName) Then
                        sOut = xNullFunctions.sNull(rr.Item(DisplayName))
                    Else
                        sOut = ""
                    End If
                    If sOut.Trim.ToLower = "true" Then
                        sOut = "YES"
                    End If
                    If sOut.Trim.ToLower = "false" Then
                        sOut = "NO"
                    End If
                    ' The two date strings compared here are shown as empty cells.
                    If sOut.Trim.ToLower = "7/4/1776" Or sOut.Trim.ToLower = "1/1/2000" Then
                        sOut = ""
                    End If
                Case ColumnTypes.TenantIsRenter
                    ' Returns directly, so this column never receives the prior-owner marker.
                    If xNullFunctions.bNull(rr.Item("IsRenter")) Then
                        Return "YES"
                    Else
                        Return "NO"
                    End If
                Case ColumnTypes.TenantRentalEndDate
                    If xNullFunctions.bNull(rr.Item("IsRenter")) Then
                        Try
                            ' An end date on or before 1 January 2000 gives an empty cell;
                            ' non-renters always get an empty cell.
                            If xNullFunctions.dNull(rr.Item("RentalEndDate")) > New Date(2000, 1, 1) Then
                                sOut = CDate(xNullFunctions.dNull(rr.Item("RentalEndDate"))).ToShortDateString
                            Else
                                sOut = ""
                            End If
                        Catch ex As Exception
                            sOut = ""
                        End Try
                    Else
                        sOut = ""
                    End If
                Case ColumnTypes.TenantRentalStartDate
                    If xNullFunctions.bNull(rr.Item("IsRenter")) Then
                        Try
                            sOut = CDate(xNullFunctions.dNull(rr.Item("RentalStartDate"))).ToShortDateString
                        Catch ex As Exception
                            sOut = ""
                        End Try
                    Else
                        sOut = ""
                    End If
                Case ColumnTypes.Blank
                    ' Blank columns render the HTML non-breaking space so the spacer cell keeps
                    ' its width.
                    sOut = "&nbsp;"
                Case ColumnTypes.ARAgingDetail30day
                    ' Every detail aging type, the by-posting-code ones included, reads the same
                    ' balance column, so a row shows its one positive balance under each included
                    ' amount column.
                    sOut = IIf(xNullFunctions.decNull(rr.Item("balance")) > 0, FormatCurrency(xNullFunctions.decNull(rr.Item("balance"))), "")
                Case ColumnTypes.ARAgingDetail60day
                    sOut = IIf(xNullFunctions.decNull(rr.Item("balance")) > 0, FormatCurrency(xNullFunctions.decNull(rr.Item("balance"))), "")
                Case ColumnTypes.ARAgingDetail90day
                    sOut = IIf(xNullFunctions.decNull(rr.Item("balance")) > 0, FormatCurrency(xNullFunctions.decNull(rr.Item("balance"))), "")
                Case ColumnTypes.ARAgingDetailAccountNumber
                    sOut = xNullFunctions.sNull(rr.Item("AccountNumber"))
                    If priorOwnerCol = -1 Then
                        priorOwnerCol = ColumnTypes.ARAgingDetailAccountNumber
                    End If
                Case ColumnTypes.ARAgingDetailCurrentDue
                    sOut = IIf(xNullFunctions.decNull(rr.Item("balance")) > 0, FormatCurrency(xNullFunctions.decNull(rr.Item("balance"))), "")
                Case ColumnTypes.ARAgingDetailDisplayName
                    sOut = xNullFunctions.sNull(rr.Item("DisplayName"))
                Case ColumnTypes.ARAgingDetailFirstName1
                    sOut = xNullFunctions.sNull(rr.Item("FirstName1"))
                Case ColumnTypes.ARAgingDetailLastName1
                    sOut = xNullFunctions.sNull(rr.Item("LastName1"))
                Case ColumnTypes.ARAgingDetailTotalDue
                    sOut = IIf(xNullFunctions.decNull(rr.Item("balance")) > 0, FormatCurrency(xNullFunctions.decNull(rr.Item("balance"))), "")
                Case ColumnTypes.ARAgingDetailUnitAddress
                    sOut = xNullFunctions.sNull(rr.Item("Address1"))
                Case ColumnTypes.ARAgingDetailPostingCode
                    sOut = xNullFunctions.sNull(rr.Item("PostingCode"))
                Case ColumnTypes.ARAgingDetailDelinquencyStatus
                    sOut = xNullFunctions.sNull(rr.Item("Status"))

                Case ColumnTypes.ARAgingDetailAlternateStatus
                    sOut = xNullFunctions.sNull(rr.Item("AlternateStatus"))

                Case ColumnTypes.ARAgingDetailUnitNumber
                    If xNullFunctions.sNull(rr.Item("UnitNumber")) = "" Then
                        sOut = xNullFunctions.sNull(rr.Item("LotNumber"))
                    Else
                        sOut = xNullFunctions.sNull(rr.Item("UnitNumber"))
                    End If
                Case ColumnTypes.ARAgingDetailbyPC30day
                    sOut = IIf(xNullFunctions.decNull(rr.Item("balance")) > 0, FormatCurrency(xNullFunctions.decNull(rr.Item("balance"))), "")
                Case ColumnTypes.ARAgingDetailbyPC60day
                    sOut = IIf(xNullFunctions.decNull(rr.Item("balance")) > 0, FormatCurrency(xNullFunctions.decNull(rr.Item("balance"))), "")
                Case ColumnTypes.ARAgingDetailbyPC90day
                    sOut = IIf(xNullFunctions.decNull(rr.Item("balance")) > 0, FormatCurrency(xNullFunctions.decNull(rr.Item("balance"))), "")
                Case ColumnTypes.ARAgingDetailbyPCAccountNumber
                    sOut = xNullFunctions.sNull(rr.Item("AccountNumber"))
                    If priorOwnerCol = -1 Then
                        priorOwnerCol = ColumnTypes.ARAgingDetailbyPCAccountNumber
                    End If
                Case ColumnTypes.ARAgingDetailbyPCCurrentDue
                    sOut = IIf(xNullFunctions.decNull(rr.Item("balance")) > 0, FormatCurrency(xNullFunctions.decNull(rr.Item("balance"))), "")
                Case ColumnTypes.ARAgingDetailbyPCDisplayName
                    sOut = xNullFunctions.sNull(rr.Item("DisplayName"))
                Case ColumnTypes.ARAgingDetailbyPCFirstName1
                    sOut = xNullFunctions.sNull(rr.Item("FirstName1"))
                Case ColumnTypes.ARAgingDetailbyPCLastName1
                    sOut = xNullFunctions.sNull(rr.Item("LastName1"))
                Case ColumnTypes.ARAgingDetailbyPCTotalDue
                    sOut = IIf(xNullFunctions.decNull(rr.Item("balance")) > 0, FormatCurrency(xNullFunctions.decNull(rr.Item("balance"))), "")
                Case ColumnTypes.ARAgingDetailbyPCUnitAddress
                    sOut = xNullFunctions.sNull(rr.Item("Address1"))

                Case ColumnTypes.ARAgingDetailbyPCDelinquencyStatus
                    sOut = xNullFunctions.sNull(rr.Item("Status"))
                Case ColumnTypes.ARAgingDetailbyPCAlternateStatus
                    sOut = xNullFunctions.sNull(rr.Item("AlternateStatus"))
                Case ColumnTypes.ARAgingDetailbyPCUnitNumber
                    If xNullFunctions.sNull(rr.Item("UnitNumber")) = "" Then
                        sOut = xNullFunctions.sNull(rr.Item("LotNumber"))
                    Else
                        sOut = xNullFunctions.sNull(rr.Item("UnitNumber"))
                    End If

                Case ColumnTypes.ACHActive
                    ' ACH flags render as "X" or an empty string.
                    If xNullFunctions.bNull(rr.Item("Active")) Then
                        sOut = "X"
                    Else
                        sOut = ""
                    End If
                Case ColumnTypes.ACHBankAccountNumber
                    ' Bank account and routing numbers are passed through DECRYPT64 and then
                    ' ValidateToShowLast4Digits before display.
                    sOut = Common_Objects.Globals.ValidateToShowLast4Digits(SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(rr.Item("BankAccountNumber"))))
                Case ColumnTypes.ACHEndDate
                    Try
                        ' The end date shows only when it is later than the start date; an equal
                        ' or earlier end date, or a conversion error, gives an empty cell.
                        If xNullFunctions.dNull(rr.Item("EndDate")) > xNullFunctions.dNull(rr.Item("StartDate")) Then
                            sOut = CDate(xNullFunctions.dNull(rr.Item("EndDate"))).ToShortDateString
                        Else
                            sOut = ""
                        End If
                    Catch ex As Exception
                        sOut = ""
                    End Try
                Case ColumnTypes.ACHLotNumber
                    sOut = xNullFunctions.sNull(rr.Item("LotNumber"))
                    If priorOwnerCol = -1 Then
                        ' Several ACH types default the prior-owner column to themselves, so with
                        ' -1 more than one cell in the same row can carry the marker.
                        priorOwnerCol = mColType
                    End If
                Case ColumnTypes.ACHUnitAccountNumber
                    sOut = xNullFunctions.sNull(rr.Item("AccountNumber"))
                    If priorOwnerCol = -1 Then
                        priorOwnerCol = mColType
                    End If
                Case ColumnTypes.ACHRecurring
                    If xNullFunctions.bNull(rr.Item("Recurring")) Then
                        sOut = "X"
                    Else
                        sOut = ""
                    End If
                Case ColumnTypes.ACHManual
                    If xNullFunctions.bNull(rr.Item("Manual")) Then
                        sOut = "X"
                    Else
                        sOut = ""
                    End If
                Case ColumnTypes.ACHOneTime
                    If xNullFunctions.bNull(rr.Item("OneTime")) Then
                        sOut = "X"
                    Else
                        sOut = ""
                    End If
                Case ColumnTypes.ACHManualAmount
                    sOut = FormatCurrency(xNullFunctions.decNull(rr.Item("ManualAmount")), -1)
                Case ColumnTypes.ACHOwner
                    sOut = xNullFunctions.sNull(rr.Item("Name"))
                    If priorOwnerCol = -1 Then
                        priorOwnerCol = mColType
                    End If
                Case ColumnTypes.ACHPaymentPlanName
                    sOut = xNullFunctions.sNull(rr.Item("PlanName"))
                    If priorOwnerCol = -1 Then
                        priorOwnerCol = mColType
                    End If
                Case ColumnTypes.ACHPriorAccountNumber
                    sOut = xNullFunctions.sNull(rr.Item("PriorAccountNumber"))
                    If priorOwnerCol = -1 Then
                        priorOwnerCol = mColType
                    End If
                Case ColumnTypes.ACHRoutingNumber
                    sOut = Common_Objects.Globals.ValidateToShowLast4Digits(SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(rr.Item("RoutingNumber"))))
                Case ColumnTypes.ACHStartDate
                    Try
                        sOut = CDate(xNullFunctions.dNull(rr.Item("StartDate"))).ToShortDateString
                    Catch ex As Exception
                        sOut = ""
                    End Try
                Case ColumnTypes.ACHUnitAddress1
                    sOut = xNullFunctions.sNull(rr.Item("Address1"))
                    If priorOwnerCol = -1 Then
                        priorOwnerCol = mColType
                    End If
                Case ColumnTypes.ACHUnitAddress2
                    sOut = xNullFunctions.sNull(rr.Item("Address2"))
                    If priorOwnerCol = -1 Then
                        priorOwnerCol = mColType
                    End If
                Case ColumnTypes.ACHUnitNumber
                    sOut = xNullFunctions.sNull(rr.Item("UnitNumber"))
                    If priorOwnerCol = -1 Then
                        priorOwnerCol = mColType
                    End If
                Case ColumnTypes.RentRollAccountNumber
                    sOut = xNullFunctions.sNull(rr.Item("AccountNumber"))
                Case ColumnTypes.RentRollBalanceDue
                    sOut = FormatCurrency(xNullFunctions.decNull(rr.Item("CurrentBalance")), -1)
                Case ColumnTypes.RentRollChargesMTD
                    sOut = FormatCurrency(xNullFunctions.decNull(rr.Item("MTDCharge")), -1)
                Case ColumnTypes.RentRollDisplayName
                    sOut = xNullFunctions.sNull(rr.Item("DisplayName"))
                Case ColumnTypes.RentRollLastPaymentDate
                    ' Rent roll dates before 2 January 2000 are shown as empty, so 1/1/2000 gives
                    ' "" while 1/2/2000 is displayed.
                    Dim last As Date = CDate(xNullFunctions.dNull(rr.Item("LastPaymentDate")))
                    If last < New Date(2000, 1, 2) Then
                        sOut = ""
                    Else
                        sOut = last.ToShortDateString
                    End If

                Case ColumnTypes.RentRollLeaseEndDate
                    Dim last As Date = CDate(xNullFunctions.dNull(rr.Item("RentalEndDate")))
                    If last < New Date(2000, 1, 2) Then
                        sOut = ""
                    Else
                        sOut = last.ToShortDateString
                    End If
                Case ColumnTypes.RentRollLeaseStartDate
                    Dim last As Date = CDate(xNullFunctions.dNull(rr.Item("RentalStartDate")))
                    If last < New Date(2000, 1, 2) Then
                        sOut = ""
                    Else
                        sOut = last.ToShortDateString
                    End If
                Case ColumnTypes.RentRollLeaseStatus
                    sOut = xNullFunctions.sNull(rr.Item("LeaseStatus"))
                Case ColumnTypes.RentRollPaymentsMTD
                    ' Payments are shown as an absolute value, so an MTDPayment of -250 is
                    ' formatted the same as 250.
                    sOut = FormatCurrency(Math.Abs(xNullFunctions.decNull(rr.Item("MTDPayment"))), -1)
                Case ColumnTypes.RentRollPercentOwnership
                    ' Math.Round on a Decimal rounds halves to the even digit, so 0.1234565
                    ' becomes 0.123456 before its implicit conversion to text.
                    sOut = Math.Round(xNullFunctions.decNull(rr.Item("Ownership")), 6)
                Case ColumnTypes.RentRollRecurringCharges
                    sOut = FormatCurrency(xNullFunctions.decNull(rr.Item("RecAmount")), -1)
                Case ColumnTypes.RentRollSecurityDeposit
                    sOut = FormatCurrency(xNullFunctions.decNull(rr.Item("SecDepBalance")), -1)
                Case ColumnTypes.RentRollSQFT
                    sOut = xNullFunctions.iNull(rr.Item("BillableSQFT"))
                Case ColumnTypes.RentRollUnitAddress
                    sOut = xNullFunctions.sNull(rr.Item("Address1"))
                Case ColumnTypes.RentRollUnitNumber
                    sOut = xNullFunctions.sNull(rr.Item("UnitNumber"))

                Case ColumnTypes.PrepaidOwnerLastName1
                    sOut = xNullFunctions.sNull(rr.Item("LastName1"))

                Case ColumnTypes.PrepaidOwnerFirstName1
                    sOut = xNullFunctions.sNull(rr.Item("FirstName1"))

                Case ColumnTypes.PBKAddress
                    sOut = xNullFunctions.sNull(rr.Item("Address"))

                Case ColumnTypes.PBKExpires
                    sOut = CDate(xNullFunctions.dNull(rr.Item("Expires"))).ToShortDateString()

                Case ColumnTypes.PBKIsOwner
                    ' PBK ownership shows "Yes" and "No" in mixed case, unlike the "YES"/"NO"
                    ' columns above.
                    Select Case xNullFunctions.bNull(rr.Item("IsOwner"))
                        Case True
                            sOut = "Yes"
                        Case False
                            sOut = "No"
                    End Select

                Case ColumnTypes.PBKIssued
                    sOut = CDate(xNullFunctions.dNull(rr.Item("IssuedDate"))).ToShortDateString()

                Case ColumnTypes.PBKIssuedTo
                    sOut = xNullFunctions.sNull(rr.Item("IssuedTo"))

                Case ColumnTypes.PBKLotNumber
                    sOut = xNullFunctions.sNull(rr.Item("LotNumber"))

                Case ColumnTypes.PBKOwner
                    sOut = xNullFunctions.sNull(rr.Item("PrimaryOwner"))

                Case ColumnTypes.PBKSerialNumber
                    sOut = xNullFunctions.sNull(rr.Item("SerialNumber"))

                Case ColumnTypes.PBKType
                    sOut = xNullFunctions.sNull(rr.Item("PBKType"))

                Case ColumnTypes.HomeownerResaleProcessDate
                    Try
                        ' If ProcessDate cannot be converted, the raw text of the column named by
                        ' ColumnName is tried; if that fails too, the cell stays empty. EscrowDate
                        ' below follows the same pattern.
                        Try
                            sOut = CDate(xNullFunctions.dNull(rr.Item("ProcessDate"))).ToShortDateString
                        Catch ex As Exception
                            Try
                                sOut = xNullFunctions.sNull(rr.Item(ColumnName))
                            Catch ex1 As Exception

                            End Try
                        End Try

                    Catch ex As Exception

                    End Try
                Case ColumnTypes.HomeownerResaleEscrowDate
                    Try
                        Try
                            sOut = CDate(xNullFunctions.dNull(rr.Item("EscrowDate"))).ToShortDateString
                        Catch ex As Exception
                            Try
                                sOut = xNullFunctions.sNull(rr.Item(ColumnName))
                            Catch ex1 As Exception

                            End Try
                        End Try

                    Catch ex As Exception
                    End Try
                Case ColumnTypes.HomeOwnerReportVacancyChangeDate
                    ' Both comparison dates go through dNull like the row value; a change date
                    ' equal to either one gives an empty cell.
                    Dim d As Date = CDate(xNullFunctions.dNull(rr.Item("VacancyChangeDate")))
                    Dim d1 As Date = CDate(xNullFunctions.dNull(New Date(2000, 1, 1)))
                    Dim dMin As Date = CDate(xNullFunctions.dNull(New Date(1899, 12, 30)))
                    Dim s As String = ""
                    If d <> d1 And d <> dMin Then
                        s = CDate(xNullFunctions.dNull(rr.Item("VacancyChangeDate"))).ToShortDateString
                    End If
                    sOut = s
                Case ColumnTypes.HomeownerResalePreviousOwner
                    sOut = xNullFunctions.sNull(rr.Item("PreviousOwner"))
                Case ColumnTypes.HomeownerActivityAccountNumber
                    sOut = xNullFunctions.sNull(rr.Item("AccountNumber"))
                Case ColumnTypes.HomeownerActivityAdj
                    ' Activity amounts are converted to text without currency formatting.
                    sOut = xNullFunctions.decNull(rr.Item("Adj"))
                Case ColumnTypes.HomeownerActivityBalance
                    sOut = xNullFunctions.decNull(rr.Item("Balance"))
                Case ColumnTypes.HomeownerActivityCharges
                    sOut = xNullFunctions.decNull(rr.Item("Charges"))
                Case ColumnTypes.HomeownerActivityLotNumber
                    sOut = xNullFunctions.sNull(rr.Item("LotNumber"))
                Case ColumnTypes.HomeownerActivityMailingAddress
                    sOut = xNullFunctions.sNull(rr.Item("MailingAddress"))
                Case ColumnTypes.HomeownerActivityMailingUnitNumber
                    sOut = xNullFunctions.sNull(rr.Item("MailingUnitNumber"))
                Case ColumnTypes.HomeownerActivityOwner
                    sOut = xNullFunctions.sNull(rr.Item("DisplayName"))
                Case ColumnTypes.HomeownerActivityPayments
                    sOut = xNullFunctions.decNull(rr.Item("Payments"))
                Case ColumnTypes.HomeownerActivityPriorBalance
                    sOut = xNullFunctions.decNull(rr.Item("PriorBalance"))
                Case ColumnTypes.HomeownerActivityUnitAddress
                    sOut = xNullFunctions.sNull(rr.Item("UnitAddress"))
                Case ColumnTypes.HomeownerActivityUnitNumber
                    sOut = xNullFunctions.sNull(rr.Item("UnitNumber"))
                Case ColumnTypes.ContactCAOptOut
                    Dim sVal As String = ""
                    ' Opted-out contacts show "X"; everyone else gets an empty string.
                    If xNullFunctions.bNull(rr.Item("OptOut")) Then
                        sVal = "X"
                    End If
                    sOut = sVal
                Case ColumnTypes.PreferredLanguage
                    sOut = xNullFunctions.sNull(rr.Item("PreferredLanguage"))
                Case Else
                    Try
                        ' Any other type reads the data column named by ColumnName. A missing or
                        ' empty name throws and is caught, so the cell stays empty.
                        sOut = xNullFunctions.sNull(rr.Item(ColumnName))
                    Catch ex As Exception

                    End Try

            End Select
            ' Runs only when this column is the prior-owner column, chosen explicitly or defaulted
            ' by its case. A True PriorOwner column adds " * ". Without that column a False
            ' IsCurrent does the same, so account "A100" on a prior-owner row becomes " * A100".
            ' With priorOwnerCol still -1 nothing matches, since no member has that value.
            If Me.ColumnType = priorOwnerCol Then
                If rr.Table.Columns.Contains("PriorOwner") Then
                    If xNullFunctions.bNull(rr.Item("PriorOwner")) = True Then
                        sOut = " * " & sOut
                    End If
                ElseIf rr.Table.Columns.Contains("IsCurrent") Then
                    If Not xNullFunctions.bNull(rr.Item("IsCurrent")) Then
                        sOut = " * " & sOut
                    End If
                End If
            End If
            Return sOut
        End Function

        Public Function Save(ByRef erMsg As String) As Boolean
            Try
                Dim params As OleDb.OleDbParameter() = LoadDBParams()
                If Not DT.ExecuteSP("[SaveUserReportDefinitionColumn]", params, erMsg) Then
                    Return False
                End If
                ' @NewID is the last parameter, so the column's new ID is read from the final
                ' element and then given to each setting as URDColumnID.
                mID = xNullFunctions.iNull(params(params.Length - 1).Value)
                If mReportColumnSettings IsNot Nothing Then
                    For Each rcs As ReportColumnSetting In mReportColumnSettings
                        rcs.URDColumnID = mID
                        rcs.ParentURDID = Me.URDID
                        If Not rcs.Save(erMsg) Then
                            Return False
                        End If
                    Next
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Function

        Private Function LoadDBParams() As OleDb.OleDbParameter()
            Dim ar As New ArrayList
            Dim iParam As Integer
            Dim sParam As String = ""
            If mTag IsNot Nothing Then
                If TypeOf mTag Is UnitBillingParam Then
                    iParam = DirectCast(mTag, UnitBillingParam).ParameterID
                    sParam = DirectCast(mTag, UnitBillingParam).ParameterName
                Else
                    iParam = xNullFunctions.iNull(mTag)
                End If
            End If
            ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mURDID, "@URDID"))
            ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mColType, "@URDType"))
            ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, mDisplayName, "@DisplayName"))
            ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mColIndex, "@DisplayIndex"))
            ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mInclude, "@Include"))
            ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, iParam, "@ParamID"))
            ar.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, sParam, "@ParamName", ParameterDirection.Input, 200))
            ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, DT.GetUsr.RefID, "@UserID"))
            ar.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
            Return ar.ToArray(GetType(OleDb.OleDbParameter))
        End Function

        ''' <summary>
        ''' List and combo box controls show an item's ToString, so the display name is what such
        ''' controls show for a column.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return mDisplayName
        End Function
    End Class

    ''' <summary>
    ''' Orders columns by ColumnIndex, accepting either URDCol objects or DataGridViewRows whose Tag
    ''' holds one, so grid rows and column lists sort the same way.
    ''' </summary>
    Public Class URDSorter
        Implements IComparer
        Public Overloads Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim urd1 As URDCol = Nothing
            Dim urd2 As URDCol = Nothing
            Try
                ' A Nothing on the left sorts first, even when both sides are Nothing.
                If x Is Nothing Then
                    Return -1
                End If
                If y Is Nothing Then
                    Return 1
                End If
                ' An object of any other type leaves its URDCol as Nothing; reading its
                ' ColumnIndex then throws, and the catch reports the pair as equal.
                If TypeOf x Is DataGridViewRow Then
                    urd1 = DirectCast(DirectCast(x, DataGridViewRow).Tag, URDCol)
                Else
                    If TypeOf x Is URDCol Then
                        urd1 = DirectCast(x, URDCol)
                    End If
                End If
                If TypeOf (y) Is DataGridViewRow Then
                    urd2 = DirectCast(DirectCast(y, DataGridViewRow).Tag, URDCol)
                Else
                    If TypeOf (y) Is URDCol Then
                        urd2 = DirectCast(y, URDCol)
                    End If
                End If
                ' Smaller ColumnIndex first: indexes 2 and 5 give -1, so the column at 2 comes
                ' before the one at 5.
                If urd1.ColumnIndex > urd2.ColumnIndex Then
                    Return 1
                End If
                If urd2.ColumnIndex > urd1.ColumnIndex Then
                    Return -1
                End If
                Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Function
    End Class

    Public Enum BalanceSheetColumns
        TwoCol
        OneCol
        ThreeCol
    End Enum

    Public Enum SortOrders
        ASC
        DESC
    End Enum

    ''' <summary>
    ''' Members take their positions as values: IncludeVacant 0, GroupByPayee 1, OverridePhoneEmail
    ''' 2.
    ''' </summary>
    Public Enum ReportProperties
        IncludeVacant
        GroupByPayee
        OverridePhoneEmail
    End Enum

    ''' <summary>
    ''' Members number from 0 by position, and those numbers are what URDType, SortColumn and
    ''' PriorOwnerField hold in the database. New members have to go at the end of the implicit run;
    ''' inserting one earlier shifts every later value and changes the meaning of saved columns.
    ''' </summary>
    Public Enum ColumnTypes
        ARAgingUnitNumber
        ARAgingAccountNumber
        ARAgingDisplayName
        ARAgingStatus1
        ARAgingTotalDue
        ARAgingCurrentDue
        ARAging30day
        ARAging60day
        ARAging90day
        APAgingPayee
        APAgingInvoice
        APAgingInvoiceDate
        APAgingDueDate
        APAgingDescription
        APAgingCurrent
        APAging30day
        APAging60day
        APAging90day
        BalShtCategories
        BalShtAccounts
        BalShtAccountBalances
        BalShtSectionTotal
        HomeownerGroupName
        HomeownerUnitAccountNumber
        HomeownerLotNumber
        HomeownerUnitNumber
        HomeownerLotAddress1
        HomeownerLotAddress2
        HomeownerLotCity
        HomeownerLotState
        HomeownerLotZipCode
        HomeownerLotCountry
        HomeownerParcelNumber
        HomeownerBillableSQFT
        HomeownerPercentOwnership
        HomeownerPriorAccountNumber
        HomeownerContactFirstName1
        HomeownerContactLastName1
        HomeownerContactDisplayName
        HomeownerContactMailingAddress1
        HomeownerContactMailingAddress2
        HomeownerContactMailingCity
        HomeownerContactMailingState
        HomeownerContactMailingZipCode
        HomeownerContactHomePhone
        HomeownerContactCellPhone
        HomeownerContactWorkPhone
        HomeownerPrimary
        HomeownerOwner
        HomeownerOccupant
        IncomeAccounts
        IncomePeriods
        IncomeYTD
        PrepaidUnitNumber
        PrepaidAccountNumber
        PrepaidDisplayName
        PrepaidAddress
        PrepaidBalance
        GLPostingDate
        GLSource
        GLDescription
        GLCostCenter
        GLDebit
        GLCredit
        GLBalance
        HomeOwnerEmail1
        HomeOwnerEmail2
        ARAgingTransactionAccount
        ARAgingUnitAddressOriginal
        HomeOwnerBillingParameter
        ARAgingLastName1
        HomeOwnerOfficialDeedNames1
        HomeOwnerStartDate
        APAgingTotal
        HomeOwnerCurrentAccountBalance
        HomeOwnerIsRenter1
        HomeOwnerRenterFName
        HomeOwnerRenterLName
        HomeOwnerRenterDisplayName
        HomeOwnerCF
        TenantRentalStartDate
        TenantRentalEndDate
        TenantIsRenter
        TenantPrimaryOccupant
        HomeOwnerRenterMailingAddress1
        HomeOwnerRenterMailingUnitNumber
        HomeOwnerRenterMailingAddress2
        HomeOwnerRenterUnitNumber
        HomeOwnerRenterMailingCity
        HomeOwnerRenterMailingState
        HomeOwnerRenterMailingZip
        HomeownerRenterHomePhone
        HomeownerRenterCellPhone
        HomeownerRenterWorkPhone
        ARAgingLastPaymentDate
        BudgetComparisonAccounts
        BudgetComparisonPeriodActual
        BudgetComparisonPeriodBudget
        BudgetComparisonPeriodVariance
        BudgetComparisonPeriodVarianceByPercent
        BudgetComparisonYTDActual
        BudgetComparisonYTDBudget
        BudgetComparisonYTDVariance
        BudgetComparisonYTDVarianceByPercent
        BudgetComparisonAnnualBudget
        ARAgingLastPaymentAmount
        HomeownerContactFirstName2
        HomeownerContactLastName2
        BalShtComparisonCategories
        BalShtComparisonAccounts
        BalShtComparisonAccountBalances
        BalShtComparisonSectionTotal
        ''' <summary>
        ''' Blank columns are spacers: counted separately by VisibleBlankColumnCount, skipped by
        ''' IncludedTypeBefore, and rendered as the HTML space.
        ''' </summary>
        Blank
        GLDescriptionLong
        HomeOwnerInCareOf
        HomeOwnerMailingAddressUnitNumber
        ARAgingDetailUnitNumber
        ARAgingDetailAccountNumber
        ARAgingDetailDisplayName
        ARAgingDetailLastName1
        ARAgingDetailFirstName1
        ARAgingDetailUnitAddress
        ARAgingDetailTotalDue
        ARAgingDetailCurrentDue
        ARAgingDetail30day
        ARAgingDetail60day
        ARAgingDetail90day
        HomeOwnerBlock
        HomeOwnerFilingNumber
        ARAgingDetailDelinquencyStatus
        ARAgingDetailbyPCUnitNumber
        ARAgingDetailbyPCAccountNumber
        ARAgingDetailbyPCDisplayName
        ARAgingDetailbyPCLastName1
        ARAgingDetailbyPCFirstName1
        ARAgingDetailbyPCUnitAddress
        ARAgingDetailbyPCTotalDue
        ARAgingDetailbyPCCurrentDue
        ARAgingDetailbyPC30day
        ARAgingDetailbyPC60day
        ARAgingDetailbyPC90day
        ARAgingDetailbyPCDelinquencyStatus
        HomeownerUsername
        HomeownerPassword
        PrepaidOwnerLastName1
        HomeownerBirthDate
        ARAgingDetailTAcctAccountNumber
        ARAgingDetailTAcctDisplayName
        HomeownerMailingUnitNumber
        ACHUnitAccountNumber
        ACHPriorAccountNumber
        ACHOwner
        ACHPaymentPlanName
        ACHUnitAddress1
        ACHUnitAddress2
        ACHLotNumber
        ACHUnitNumber
        ACHRoutingNumber
        ACHBankAccountNumber
        ACHStartDate
        ACHEndDate
        ACHManual
        ACHActive
        ARAgingUnitAddressStreetNameFirst
        RentRollUnitNumber
        RentRollAccountNumber
        RentRollDisplayName
        RentRollUnitAddress
        RentRollLeaseStartDate
        RentRollLeaseEndDate
        RentRollPercentOwnership
        RentRollSQFT
        RentRollRecurringCharges
        RentRollLeaseStatus
        RentRollChargesMTD
        RentRollPaymentsMTD
        RentRollLastPaymentDate
        RentRollBalanceDue
        ARAgingFirstName1
        PrepaidOwnerFirstName1
        HomeOwnerReportVacant1
        HomeOwnerDistrictNumber
        APDistPostingDate
        APDistCheckDate
        APDistPayee
        APDistDescription
        APDistInvoiceNumber
        APDistCheckNumber
        APDistAmount
        UnitAddress1
        UnitAddress2
        UnitNumber
        UnitLotNumber
        UnitCity
        UnitState
        UnitZipCode
        UnitCountry
        UnitParcelNumber
        UnitBillableSQFT
        UnitParkingSpaces
        UnitRequiredWorkingCapital
        UnitWorkingCapitalBalance
        UnitBlock
        UnitFilingNumber
        UnitAnnexationDate
        UnitVacant
        UnitVacantDateChanged
        UnitDriveOrder
        UnitNextDuesAmount
        UnitDistrictNumber
        UnitCF
        RentRollSecurityDeposit
        PBKAddress
        PBKLotNumber
        PBKOwner
        PBKType
        PBKSerialNumber
        PBKIssuedTo
        PBKIsOwner
        PBKIssued
        PBKExpires
        GLTrialBalanceAccountNumber
        GLTrialBalanceAccountName
        GLTrialBalanceBeginBalance
        GLTrialBalanceDebit
        GLTrialBalanceCredit
        GLTrialBalanceEndBalance
        GLTrialBalanceNetChange
        ARAgingAlternateStatus
        ARAgingDetailbyPCAlternateStatus
        ARAgingDetailAlternateStatus
        ACHManualAmount
        BudgetComparisonRemainingBudget
        HomeOwnerReportVacancyChangeDate
        ACHRecurring
        ACHOneTime
        ARTransAccountNumber
        ARTransName
        ARTransAddress
        ARTransPostingDate
        ARTransAmount
        ARTransUnitNumber
        ARTransLotNumber
        ARAgingDetailPostingCode
        HomeOwnerReportHOARentalUnit
        UnitHOARental
        UnitPrimaryOwner
        HomeownerResalePreviousOwner
        HomeownerResaleProcessDate
        HomeownerResaleEscrowDate
        GroupCode
        GroupName
        HomeownerActivityAccountNumber
        HomeownerActivityOwner
        HomeownerActivityPriorBalance
        HomeownerActivityCharges
        HomeownerActivityPayments
        HomeownerActivityAdj
        HomeownerActivityBalance
        HomeownerActivityUnitAddress
        HomeownerActivityUnitNumber
        HomeownerActivityLotNumber
        HomeownerActivityMailingAddress
        HomeownerActivityMailingUnitNumber
        HomeownerContactMailingCountry
        GLID
        RentRollAdjustmentsMTD
        ContactCAOptOut
        HomeownerRenterBirthDate
        HomeownerRenterStartDate
        HomeownerRenterEndDate
        HomeownerRenterEmail
        HomeownerClientCode
        EntityName
        FamilyMember1
        FamilyMember2
        HomeownerBirthDate2
        PreferredLanguage
        ' Names the aging reports test columns against that no member above stands for.
        ARAgingOwner
        CapitalStatus
        ARAgingMonitoringGroupName
        ARAgingMonitoringGroupCode
        ARAgingDetailTransaction
        ARAgingDetailTAcctUnitNumber
        ARAgingDetailTAcctUnitAddress
        ARAgingDetailDescription
        ARAgingDetailBalance
        ARAgingDetailAmount
    ' Names the 005 (Caliber) files use.
    Account = 288
    Address1 = 289
    City = 290
    DisplayName = 291
    Email1 = 292
    EscrowDate = 293
    FirstName = 294
    FirstName2 = 295
    HomePhone = 296
    LastName = 297
    LastName2 = 298
    LotNumber = 299
    PreviousOwner = 300
    ProcessDate = 301
    ResaleDate = 302
    State = 303
    UnitZip = 304
    Zip = 305
    End Enum
End Class
