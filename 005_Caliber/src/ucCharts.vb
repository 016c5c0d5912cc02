' Builds a dashboard panel of up to five DevExpress pie charts (violations, maintenance,
' architecture, delinquencies, invoices) from summary rows returned by stored procedures.
' LoadCharts drives the flow: for each chart InitChart checks the chart settings and, only for a
' chart that should show, runs a loader lambda that fetches a DataTable through GetTable or
' GetTableWithTableInputs and turns it into a styled series with CreatePieSeries. GetSpParams adds
' the current scope (unit, group, client or division), the user and the inactive-client flag to
' every procedure call. Mouse handlers wired in InitChart explode the hovered slice, double-click
' handlers open a matching view through fMain, and the settings button or empty-panel link reloads
' every chart after the settings dialog closes with OK. Each method apart from the constructor and
' property logs entry, faults and elapsed time through MethodTimeLogger.
Imports System.Reflection
Imports DevExpress.XtraBars
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports Common_Objects
Imports LoggingService

Partial Public Class ucCharts
    Inherits ToolboxBase

    ''' <summary>
    ''' Serilog logger for this control's type; the inner catch blocks write to it before the outer
    ''' MethodTimeLogger.Fault runs, so a rethrown error is recorded by both.
    ''' </summary>
    Private _logger As Serilog.ILogger
    ''' <summary>
    ''' One ToolTip shared by every chart, created lazily in InitChart the first time a chart is
    ''' given tooltip text; it stays Nothing when no chart has any.
    ''' </summary>
    Private _chartToolTip As ToolTip

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' The logger is fetched after InitializeComponent, so it is not yet available to anything
        ' that runs while the designer code executes.
        _logger = LoggingService.LogService.GetLogger(Me.GetType(), Nothing)
    End Sub

#Region " Properties "

    ''' <summary>
    ''' Exposes the flow panel that holds the chart controls, so the host can work with the layout
    ''' directly.
    ''' </summary>
    Public ReadOnly Property FlowLayout As FlowLayoutPanel
        Get
            Return pnlFlowCharts
        End Get
    End Property

#End Region

#Region " Functions & Subs "

    Public Sub LoadCharts()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", False)
        Dim timer = Stopwatch.StartNew()
        Try
            Dim eMsg As String = Nothing
            ' The "nothing selected" panel shows only when the settings list of visible charts is
            ' empty; the charts themselves are still passed through InitChart, which hides each
            ' one that is not listed.
            pnlEmpty.Visible = ChartsSettings.Instance.ListVisibleCharts.Count = 0

            ' The series is passed as a lambda so InitChart can skip the database call for a
            ' hidden chart. eMsg is one variable captured by all five lambdas; a loader sets it to
            ' Nothing on success or to an error text on failure, but it changes only when that
            ' chart's lambda actually runs.
            InitChart(chartViolations, "Violations", Function() CreatePieSeries(GetViolationsTable(eMsg), "Violations Count"), Nothing)
            ' InitChart has already set the default empty-chart text, so this overwrites it with
            ' the loader's error message when there is one.
            If eMsg IsNot Nothing Then chartViolations.EmptyChartText.Text = eMsg

            InitChart(chartMaintenance, "Maintenance", Function() CreatePieSeries(GetMaintenancesTable(eMsg), "Maintenance Count"), Nothing)
            If eMsg IsNot Nothing Then chartMaintenance.EmptyChartText.Text = eMsg

            InitChart(chartArchitectures, "Architecture", Function() CreatePieSeries(GetArchitecturesTable(eMsg), "Architecture Count"), Nothing)
            If eMsg IsNot Nothing Then chartArchitectures.EmptyChartText.Text = eMsg

            ' Only the delinquencies chart gets a tooltip; the text describes what its
            ' double-click handler does.
            InitChart(chartDelinquencies, "Delinquencies", Function() CreatePieSeries(GetDelinquenciesTable(eMsg), "Delinquencies Count"), Nothing, "Double clicking chart will open Delinquency Viewer in Simple View mode.")
            If eMsg IsNot Nothing Then chartDelinquencies.EmptyChartText.Text = eMsg

            InitChart(chartInvoices, "Invoices", Function() CreatePieSeries(GetInvoicesTable(eMsg), "Invoices Count"), Nothing)
            If eMsg IsNot Nothing Then chartInvoices.EmptyChartText.Text = eMsg
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Sub

#Region "Data Loading"

    Private Function GetViolationsTable(ByRef eMsg As String) As DataTable
        ' eMsg is logged on entry only as its incoming value; GetTable replaces it whether the
        ' load succeeds or fails.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {eMsg}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            ' The stored procedure name and a label are passed; the label ends up in the error
            ' message, for example "An error occurred while loading summarized violations.".
            Return GetTable("LoadSummarizedViolations", "summarized violations", eMsg)
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Function

    Private Function GetDelinquenciesTable(ByRef eMsg As String) As DataTable
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {eMsg}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Return GetTable("LoadSummarizedDelinquencies", "summarized open delinquencies", eMsg)
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Function

    Private Function GetInvoicesTable(ByRef eMsg As String) As DataTable
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {eMsg}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            ' Table-valued inputs are passed by parameter name, separate from the positional OleDb
            ' parameters built by GetSpParams.
            Dim dicTables As New Dictionary(Of String, DataTable)
            ' One integer column of status IDs copied from the settings; an empty settings list
            ' yields a table with no rows, which is still passed to the procedure.
            Dim visibleStatuses As New DataTable("VisibleStatuses")
            visibleStatuses.Columns.Add("ID", GetType(Integer))
            For Each stat As Integer In ChartsSettings.Instance.ListVisibleInvoiceStatuses
                visibleStatuses.Rows.Add(stat)
            Next
            dicTables.Add("@VisibleStatuses", visibleStatuses)
            ' The Days value comes from the invoice-specific setting DaysIV, and index 4 places it
            ' after the four base parameters, giving the order RefID, RefType, UserID,
            ' ShowInactiveClients, Days.
            Dim paramDays As New Tuple(Of OleDb.OleDbParameter, Integer)(BuildParam.BuildParam(OleDb.OleDbType.Integer, ChartsSettings.Instance.DaysIV, "@Days", ParameterDirection.Input, 0), 4)
            Return GetTableWithTableInputs("LoadSummarizedInvoices", "summarized open invoices", eMsg, dicTables, paramDays)
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Function

    Private Function GetMaintenancesTable(ByRef eMsg As String) As DataTable
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {eMsg}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Return GetTable("LoadSummarizedProblems", "summarized maintenance problems", eMsg)
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Function

    Private Function GetArchitecturesTable(ByRef eMsg As String) As DataTable
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {eMsg}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            ' Index 3 inserts @Days before @ShowInactiveClients, giving the order RefID, RefType,
            ' UserID, Days, ShowInactiveClients; the value comes from the general Days setting,
            ' not DaysIV.
            Dim paramDays As New Tuple(Of OleDb.OleDbParameter, Integer)(BuildParam.BuildParam(OleDb.OleDbType.Integer, ChartsSettings.Instance.Days, "@Days", ParameterDirection.Input, 0), 3)
            Return GetTable("LoadSummarizedArchitecturalItems", "summarized architectural items", eMsg, paramDays)
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Function

#End Region

#Region "Chart Generation"

    Private Function InferTextColor() As Color
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", False)
        Dim timer = Stopwatch.StartNew()
        Try
            ' Names of skins that get white label text; the comparison in Contains is an exact,
            ' case-sensitive string match.
            Dim darkCaliber = {"halloween"}
            ' Form.ActiveForm is Nothing when no form of the application is active, and the
            ' TryCast gives Nothing for a form that is not an XtraForm; both cases fall back to
            ' black.
            Dim activeform = TryCast(Form.ActiveForm, XtraForm)
            If activeform Is Nothing OrElse Not darkCaliber.Contains(activeform.LookAndFeel.ActiveSkinName) Then
                Return Color.Black
            Else
                Return Color.White
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Function

    ''' <summary>
    ''' The table must supply the columns StatusText (slice name), StatusCount (slice value) and
    ''' StatusColor (slice colour); the procedures behind GetTable and GetTableWithTableInputs are
    ''' expected to return that shape.
    ''' </summary>
    Private Function CreateSeries(table As DataTable, seriesName As String, Optional type As ViewType = ViewType.Pie) As Series
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {table, seriesName, type}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Dim series = New Series(seriesName, type)
            series.ColorDataMember = "StatusColor"
            series.ArgumentDataMember = "StatusText"
            ' The legend shows argument and value, for example "Open - 12".
            series.LegendTextPattern = "{A} - {V}"
            series.DataSource = table
            With series.Label
                ' Slice labels show each value's share of the total as a whole percent: counts 3,
                ' 4 and 5 give 25%, 33% and 42%.
                .TextPattern = "{VP:p0}"
                .BackColor = Color.Transparent
                ' The colour is read once per series at build time, so switching skins takes
                ' effect only on the next LoadCharts.
                .TextColor = InferTextColor()
                .Border.Color = Color.Transparent
            End With
            series.ValueDataMembers.AddRange({"StatusCount"})
            Return series
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Function

    ''' <summary>
    ''' visibleIfPresent is the chart's key in the settings' visible-chart list. A chart that is
    ''' hidden returns before the series lambda is invoked, so its data is never loaded.
    ''' </summary>
    Private Sub InitChart(chart As ChartControl, visibleIfPresent As String, series As Func(Of Series), Optional dataError As String = Nothing,
                          Optional generalToolTip As String = "")
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {chart, visibleIfPresent, series, dataError, generalToolTip}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Try
                With chart
                    ' Both the user's chart list and ChartsSettings.ShouldChartBeVisible must
                    ' allow the chart; failing either hides it.
                    If Not ChartsSettings.Instance.ListVisibleCharts.Contains(visibleIfPresent) OrElse Not ChartsSettings.ShouldChartBeVisible(visibleIfPresent) Then
                        .Visible = False
                        Return
                    End If

                    ' Removing before adding keeps exactly one subscription per event when
                    ' LoadCharts runs again; RemoveHandler on a handler that is not attached does
                    ' nothing.
                    RemoveHandler .MouseEnter, AddressOf charts_MouseEvents
                    RemoveHandler .MouseLeave, AddressOf charts_MouseLeave
                    AddHandler .MouseEnter, AddressOf charts_MouseEvents
                    AddHandler .MouseLeave, AddressOf charts_MouseLeave
                    .Visible = True
                    .Padding.All = 15
                    ' Clearing first stops a reload from stacking a second series on top of the
                    ' old one; the mouse handlers only look at Series(0).
                    .Series.Clear()
                    .Legend.Visibility = DevExpress.Utils.DefaultBoolean.[True]
                    .Legend.AlignmentVertical = LegendAlignmentVertical.BottomOutside
                    .Legend.AlignmentHorizontal = LegendAlignmentHorizontal.Center
                    .ForeColor = Color.White
                    .EmptyChartText.EnableAntialiasing = DevExpress.Utils.DefaultBoolean.[True]
                    ' Set before the series is built, so this default text shows whenever the
                    ' table has no rows; LoadCharts may replace it afterwards with a loader error.
                    .EmptyChartText.Text = If(dataError, "There is no data to be shown.")
                    .EmptyChartText.TextColor = Color.Black
                    ' The loader lambda runs here, inside this Try, so a database or
                    ' series-building exception is logged and rethrown from InitChart.
                    .Series.Add(series.Invoke())
                    .RuntimeHitTesting = True
                    ' When the text is empty no tooltip call is made, so a tip set earlier on this
                    ' chart is left as it was.
                    If Not String.IsNullOrEmpty(generalToolTip) Then
                        If _chartToolTip Is Nothing Then _chartToolTip = New ToolTip()
                        _chartToolTip.SetToolTip(chart, generalToolTip)
                    End If
                End With
            Catch ex As Exception
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod()).
                 Error(ex, "Error in InitChart")
                Throw
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Sub

    Private Sub AdjustPieLabel(series As Series)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {series}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            ' DirectCast succeeds only because CreatePieSeries builds the series with
            ' ViewType.Pie; with another view type the label would not be a PieSeriesLabel and
            ' this throws InvalidCastException.
            Dim seriesLabel = DirectCast(series.Label, PieSeriesLabel)
            seriesLabel.Position = PieSeriesLabelPosition.Inside
            ' Labels sit inside their slices, and the default overlap handling is left to move
            ' labels that collide.
            seriesLabel.ResolveOverlappingMode = ResolveOverlappingMode.Default
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Sub

    Private Sub AdjustPieView(series As Series)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {series}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Dim seriesView = DirectCast(series.View, PieSeriesView)
            ' Filters for exploding slices: a value of at least 9 and an argument other than
            ' "Others", so a catch-all slice is never pulled out by these rules.
            seriesView.ExplodedPointsFilters.Add(New SeriesPointFilter(SeriesPointKey.Value_1, DataFilterCondition.GreaterThanOrEqual, 9.0R))
            seriesView.ExplodedPointsFilters.Add(New SeriesPointFilter(SeriesPointKey.Argument, DataFilterCondition.NotEqual, "Others"))
            ' Exploded slices are pushed out by 10 percent of the pie radius.
            seriesView.ExplodedDistancePercentage = 10
            ' RuntimeExploding lets the user pull slices out at run time, alongside the points the
            ' mouse handlers add to ExplodedPoints.
            seriesView.RuntimeExploding = True
            seriesView.ExplodeMode = PieExplodeMode.UseFilters
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Sub

    Private Function CreatePieSeries(table As DataTable, name As String) As Series
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {table, name}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            ' Order matters: AdjustPieLabel and AdjustPieView cast the label and view to their pie
            ' types, which exist only once the series is created as a pie.
            Dim series = CreateSeries(table, name, ViewType.Pie)
            AdjustPieLabel(series)
            AdjustPieView(series)
            Return series
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Same flow as GetTable, but also hands dicTables, a map from parameter name to DataTable, to
    ''' ExecuteSPFillWithTableInputs for table-valued inputs.
    ''' </summary>
    Private Function GetTableWithTableInputs(sp As String, eLabel As String, ByRef eMsg As String, dicTables As Dictionary(Of String, DataTable), ParamArray extraParameters As Tuple(Of OleDb.OleDbParameter, Integer)()) As DataTable
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {sp, eLabel, eMsg, dicTables, extraParameters}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Dim objsTable As DataTable
            Try
                Dim visibleObjsDs = New DataSet()
                ' The ArrayList from GetSpParams is converted into a typed OleDbParameter array.
                ' The call result decides eMsg: Nothing on success, otherwise a message built from
                ' eLabel; since the assignment runs after the call, any text the call wrote into
                ' eMsg is replaced.
                eMsg = If(Globals.DT.ExecuteSPFillWithTableInputs(dicTables, DirectCast(GetSpParams(extraParameters).ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), ($"[{sp}]"), "ResultsTable", visibleObjsDs, eMsg), Nothing, $"An error occurred while loading {eLabel}.")

                ' The DataSet indexer returns Nothing when no "ResultsTable" was filled, so a
                ' failed load yields a Nothing table and the chart falls back to its empty-chart
                ' text.
                objsTable = visibleObjsDs.Tables("ResultsTable")
            Catch ex As Exception
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod()).
                 Error(ex, "Error Getting the table")
                Throw
            End Try
            Return objsTable
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Function

    ''' <summary>
    ''' Loads one summary table from a stored procedure; the name is wrapped in square brackets and
    ''' the result is read back from the DataSet table named "ResultsTable".
    ''' </summary>
    Private Function GetTable(sp As String, eLabel As String, ByRef eMsg As String, ParamArray extraParameters As Tuple(Of OleDb.OleDbParameter, Integer)()) As DataTable
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {sp, eLabel, eMsg, extraParameters}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Dim objsTable As DataTable
            Try
                Dim visibleObjsDs = New DataSet()
                ' eMsg becomes Nothing when ExecuteSPFill returns True and the "An error occurred
                ' while loading ..." text otherwise, overwriting whatever the call itself put
                ' there.
                eMsg = If(Globals.DT.ExecuteSPFill($"[{sp}]", GetSpParams(extraParameters).ToArray(GetType(OleDb.OleDbParameter)), "ResultsTable", visibleObjsDs, eMsg), Nothing, $"An error occurred while loading {eLabel}.")

                objsTable = visibleObjsDs.Tables("ResultsTable")
            Catch ex As Exception
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod()).
                 Error(ex, "Error Getting the table")
                Throw
            End Try
            Return objsTable
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Function

    ''' <summary>
    ''' Builds the positional parameter list used by every chart procedure: four base parameters,
    ''' then each extra parameter inserted at the index carried in its tuple.
    ''' </summary>
    Private Function GetSpParams(ParamArray extraParameters As Tuple(Of OleDb.OleDbParameter, Integer)()) As ArrayList
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {extraParameters}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Dim levelParams As New ArrayList
            ' -1 for both ID and type is what the procedures receive when no unit, group, client
            ' or division is selected.
            Dim refID As Integer = -1
            Dim refType As Int16 = -1
            ' Scope is chosen from the most specific selection: a current unit wins over a group,
            ' a group over a client, and a client over a division.
            If gCore.CurrentUnit IsNot Nothing Then
                refID = gCore.CurrentUnit.UnitID
                refType = AlmeVo.Enums.ObjectTypes.Unit
            ElseIf gCore.CurrentGroup IsNot Nothing Then
                refID = gCore.CurrentGroup.ID
                refType = AlmeVo.Enums.ObjectTypes.Group
            ElseIf gCore.CurrentClient IsNot Nothing Then
                refID = gCore.CurrentClient.ClientID
                refType = AlmeVo.Enums.ObjectTypes.Client
            ElseIf gCore.CurrentDivision IsNot Nothing Then
                refID = gCore.CurrentDivision.DivisionID
                refType = AlmeVo.Enums.ObjectTypes.Division
            End If
            ' The base order is fixed as index 0 @RefID, 1 @RefType, 2 @UserID, 3
            ' @ShowInactiveClients; the extra-parameter indexes used by the loaders depend on it.
            levelParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, refID, "@RefID", ParameterDirection.Input, 0))
            levelParams.Add(BuildParam.BuildParam(OleDb.OleDbType.SmallInt, refType, "@RefType", ParameterDirection.Input, 0))
            levelParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True), "@UserID", ParameterDirection.Input, 0))
            levelParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, Globals.gShowInactiveClients, "@ShowInactiveClients", ParameterDirection.Input, 0))

            ' Extras are inserted in array order, each shifting later entries right, so an index
            ' must lie between 0 and the current count or ArrayList.Insert throws
            ' ArgumentOutOfRangeException.
            For Each item In extraParameters
                levelParams.Insert(item.Item2, item.Item1)
            Next
            Return levelParams
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Function

    ''' <summary>
    ''' Runs on MouseEnter only, so the hit test uses the pointer position at the moment it enters
    ''' the chart: the slice under the pointer is exploded, and entering over empty space clears all
    ''' exploded slices.
    ''' </summary>
    Private Sub charts_MouseEvents(sender As Object, e As EventArgs)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Try
                Dim chart = DirectCast(sender, ChartControl)
                Dim hi As ChartHitInfo = chart.CalcHitInfo(chart.PointToClient(MousePosition), True)

                ' The series-count check covers charts whose series was never added; the cast
                ' still assumes the first series has a pie view.
                If chart.Series.Count > 0 Then
                    If hi.SeriesPoint IsNot Nothing Then
                        DirectCast(chart.Series(0).View, PieSeriesView).ExplodedPoints.Add(hi.SeriesPoint)
                    Else
                        DirectCast(chart.Series(0).View, PieSeriesView).ExplodedPoints.Clear()
                    End If
                End If
            Catch ex As Exception
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod()).
                 ForContext("Exception Sender", sender).
                 Error(ex, "Error in Mouse Events")
                Throw
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Sub

    ''' <summary>
    ''' Clears every exploded point when the pointer leaves, undoing what charts_MouseEvents added.
    ''' </summary>
    Private Sub charts_MouseLeave(sender As Object, e As EventArgs)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Try
                If DirectCast(sender, ChartControl).Series.Count > 0 Then
                    DirectCast(DirectCast(sender, ChartControl).Series(0).View, PieSeriesView).ExplodedPoints.Clear()
                End If
            Catch ex As Exception
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod()).
                 ForContext("Exception Sender", sender).
                 Error(ex, "Error in Mouse Events")
                Throw
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Sub

    Private Sub ucCharts_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            ' Keeps the icon toolstrip as wide as the chart flow panel, at a fixed height of 32.
            tsIconMenu.Size = New Size(pnlFlowCharts.Width, 32)
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Sub

    Private Sub chartMaintenance_DoubleClick(sender As Object, e As EventArgs) Handles chartMaintenance.DoubleClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Try
                ' Hit-testing the current pointer position finds the slice that was
                ' double-clicked; a double-click outside any slice does nothing.
                Dim hi As ChartHitInfo = chartMaintenance.CalcHitInfo(chartMaintenance.PointToClient(MousePosition), True)
                If hi.InSeriesPoint Then
                    ' The slice argument, the StatusText from the result table, is what fMain
                    ' receives to choose what to load.
                    fMain.LoadMaintenanceForCharts(hi.SeriesPoint.Argument)
                End If
            Catch ex As Exception
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod()).
                 ForContext("Exception Sender", sender).
                 Error(ex, "Error in DoubleClick event")
                Throw
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Sub

    Private Sub chartViolations_Click(sender As Object, e As EventArgs) Handles chartViolations.DoubleClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Try
                ' Same pattern as the maintenance handler: only a double-click on a slice passes
                ' its argument to fMain.
                Dim hi As ChartHitInfo = chartViolations.CalcHitInfo(chartViolations.PointToClient(MousePosition), True)
                If hi.InSeriesPoint Then
                    fMain.LoadViolationsForCharts(hi.SeriesPoint.Argument)
                End If
            Catch ex As Exception
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod()).
                 ForContext("Exception Sender", sender).
                 Error(ex, "Error in DoubleClick event")
                Throw
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Sub

    Private Sub chartArchitectures_Click(sender As Object, e As EventArgs) Handles chartArchitectures.DoubleClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Try
                ' This handler logs a failure but does not rethrow it, unlike the maintenance and
                ' violations handlers, so an error opening the view stays inside the handler.
                Dim hi As ChartHitInfo = chartArchitectures.CalcHitInfo(chartArchitectures.PointToClient(MousePosition), True)
                If hi.InSeriesPoint Then
                    fMain.LoadArchitectureForCharts(hi.SeriesPoint.Argument)
                End If
            Catch ex As Exception
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod()).
                 ForContext("Exception Sender", sender).
                 Error(ex, "Error in DoubleClick event")
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Sub

    Private Sub chartDelinquencies_Click(sender As Object, e As EventArgs) Handles chartDelinquencies.DoubleClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Try
                ' The delinquencies view needs a stage ID rather than a name, so the slice's name
                ' is looked up first.
                Dim hi As ChartHitInfo = chartDelinquencies.CalcHitInfo(chartDelinquencies.PointToClient(MousePosition), True)
                If hi.InSeriesPoint Then
                    Dim eMsg As String = ""
                    Dim stageID As Integer = -1
                    ' Single quotes in the slice name are doubled before it is placed inside the
                    ' SQL string literal. The viewer opens only when SelectScalarInteger returns
                    ' True; stageID starts at -1.
                    If Globals.DT.SelectScalarInteger("SELECT StageID FROM DelinquencyStages WHERE StageName = '" & Replace(hi.SeriesPoint.Argument, "'", "''") & "'", stageID, eMsg) Then
                        fMain.LoadDelinquencyForCharts(stageID)
                    End If
                End If
            Catch ex As Exception
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod()).
                 ForContext("Exception Sender", sender).
                 Error(ex, "Error in DoubleClick event")
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Sub

    Private Sub chartInvoices_Click(sender As Object, e As EventArgs) Handles chartInvoices.DoubleClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Try
                Dim hi As ChartHitInfo = chartInvoices.CalcHitInfo(chartInvoices.PointToClient(MousePosition), True)
                ' The slice argument is passed straight through; as with the architecture and
                ' delinquency handlers, errors are logged but not rethrown.
                If hi.InSeriesPoint Then
                    fMain.LoadInvoicesForCharts(hi.SeriesPoint.Argument)
                End If
            Catch ex As Exception
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod()).
                 ForContext("Exception Sender", sender).
                 Error(ex, "Error in DoubleClick event")
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Sub

    Private Sub tsbSettings_Click(sender As Object, e As EventArgs) Handles tsbSettings.Click
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Dim setSubForm = New frmChartsSettings()
            ' The dialog is disposed right after it closes; only its result is kept, and only OK
            ' triggers a full LoadCharts.
            Dim dlgResult = setSubForm.ShowDialog()
            setSubForm.Dispose()
            If dlgResult = DialogResult.OK Then
                LoadCharts()
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Sub

    Private Sub lblEmpty_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles lnkEmpty.LinkClicked
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Charts", New Object() {sender, e}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            ' The link on the empty panel opens the same settings dialog; its own sender and
            ' arguments are forwarded because the settings handler ignores them.
            tsbSettings_Click(sender, e)
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Dashboard Toolboxes.Charts")
        End Try
    End Sub

#End Region

End Class
