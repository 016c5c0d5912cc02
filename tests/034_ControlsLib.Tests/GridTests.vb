' Grids are filled through AddressGrid, which also stores each address in the row's Tag so that
' Order can read display order from GetOrderedRows without reading cells. The row tests check
' SourceTable, the DataTable that CreateRow writes into. The lazy-load tests place a named grid on
' a named form and turn on UseLazyLoad before adding columns. They then read the DevExpress
' GridView that UpdateLazyLoadGrid fills. The filter tests pass ReplaceDevExpressTokens output to
' DataTable.Select, so ADO.NET's own expression evaluator checks each rewrite; the week helpers
' are checked with plain dates.
Imports ControlsLib

' DJDataGridView: rows built through CreateRow, its custom address sort, and the rewriting of grid
' filter criteria into DataTable expressions used by lazy loading.
Public Class GridTests

    ''' <summary>
    ''' Builds a one-column grid with one row per address, added in the order given.
    ''' </summary>
    Private Shared Function AddressGrid(ParamArray addresses() As String) As DJDataGridView
        Dim g As New DJDataGridView()
        g.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = "Address", .Name = "Address"})
        For Each a In addresses
            Dim row As New DJDataGridViewRow()
            ' The Tag holds the address so order can be checked even after sorting rearranges the
            ' rows.
            row.Tag = a
            g.CreateRow(New Object() {a}, row)
        Next
        Return g
    End Function

    Private Shared Function Order(g As DJDataGridView) As String()
        Return g.GetOrderedRows().Select(Function(r) CStr(r.Tag)).ToArray()
    End Function

    <Fact>
    Public Sub CreateRow_ShowsEachRowInTheGridInAddedOrder()
        Dim g = AddressGrid("12 Oak St", "3 Elm St")
        ' Each CreateRow call adds one row to SourceTable, so two calls give two rows.
        Assert.Equal(2, g.SourceTable.Rows.Count)
        Assert.Equal({"12 Oak St", "3 Elm St"}, Order(g))
    End Sub

    <Fact>
    Public Sub CreateRow_WithAnUntitledColumnBeforeAMoneyColumn_KeepsTheRows()
        Dim g As New DJDataGridView()
        ' Each row supplies a single value while the grid has two columns. The test expects that
        ' value in Amount, in added order with no row lost, next to a column that has no header
        ' text.
        g.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = "", .Name = "Blank"})
        Dim money As New DataGridViewTextBoxColumn With {.HeaderText = "Amount", .Name = "Amount"}
        money.DefaultCellStyle.Format = "c2"
        g.Columns.Add(money)
        g.CreateRow(New Object() {"$9.00"}, New DJDataGridViewRow())
        g.CreateRow(New Object() {"$10.00"}, New DJDataGridViewRow())
        Assert.Equal({"$9.00", "$10.00"}, g.SourceTable.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Amount"))))
    End Sub

    <Fact>
    Public Sub AddressSort_GoesByStreetName_ThenDirection_ThenHouseNumber()
        Dim g = AddressGrid("20 Oak St", "5 N Elm St", "3 Oak St", "9 Elm St", "1 S Elm St")
        ' Enables the address comparison on column 0 before sorting. Street name comes first, so
        ' Elm precedes Oak. On Elm, the address with no direction comes before N, and N before S.
        ' House numbers compare as numbers, so 3 precedes 20 on the same street even though "20"
        ' sorts first as text.
        g.SetCustomSortByColumn(0, True)
        g.Sort(0)
        Assert.Equal({"9 Elm St", "5 N Elm St", "1 S Elm St", "3 Oak St", "20 Oak St"}, Order(g))
    End Sub

    <Fact>
    Public Sub AddressSort_WithDescTag_GoesByHouseNumberFirst()
        Dim g = AddressGrid("20 Oak St", "5 Elm St", "3 Oak St")
        g.SetCustomSortByColumn(0, True)
        ' A header tag of True makes the house number the first key, giving 3, 5 and 20 across
        ' different streets.
        g.SetColHeaderTag(0, True)
        g.Sort(0)
        Assert.Equal({"3 Oak St", "5 Elm St", "20 Oak St"}, Order(g))
    End Sub

    <Fact>
    Public Sub MoveRow_UpFromTheFirstRow_KeepsTheRowFirst()
        Dim g = AddressGrid("1 A St", "2 B St", "3 C St")
        ' Moving the first row up by one must leave SourceTable's order unchanged, without
        ' wrapping the row to the bottom or failing.
        g.MoveRow(g.AllRows(0), -1)
        Assert.Equal({"1 A St", "2 B St", "3 C St"}, g.SourceTable.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Address"))))
    End Sub

    <Fact>
    Public Sub LazyLoad_RunsTheGridFilterOnTheTable()
        ' The grid is named and sits on a named form, and UseLazyLoad is turned on before columns
        ' are added. UpdateLazyLoadGrid must then load all three rows into the view.
        Dim f As New Form With {.Name = "frmLazy"}
        Dim g As New DJDataGridView With {.Name = "grdLazy"}
        f.Controls.Add(g)
        g.UseLazyLoad = True
        g.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = "Address", .Name = "Address"})
        For Each a In {"1 A St", "2 B St", "13 C St"}
            g.CreateRow(New Object() {a}, New DJDataGridViewRow())
        Next
        g.UpdateLazyLoadGrid()
        Dim gv = DirectCast(g.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
        Assert.Equal(3, gv.RowCount)
        ' Setting the view's filter must narrow the loaded rows to the two addresses starting with
        ' "1".
        gv.ActiveFilterString = "StartsWith([Address], '1')"
        Assert.Equal({"1 A St", "13 C St"}, Enumerable.Range(0, gv.RowCount).Select(Function(i) CStr(gv.GetRowCellValue(i, "Address"))))
    End Sub

    <Fact>
    Public Sub LazyLoad_InBatches_ShowsEachFilteredRowOnce()
        Dim f As New Form With {.Name = "frmLazyBatch"}
        ' Five rows are loaded with a batch size of 2, then filtered. The view is moved to the
        ' last row twice, and the three matching rows (1, 13 and 14) must each appear exactly
        ' once, in order.
        Dim g As New DJDataGridView With {.Name = "grdLazyBatch", .LazyLoadBatchSize = 2}
        f.Controls.Add(g)
        g.UseLazyLoad = True
        g.Columns.Add(New DataGridViewTextBoxColumn With {.HeaderText = "Address", .Name = "Address"})
        For Each a In {"1 A St", "2 B St", "13 C St", "14 D St", "3 E St"}
            g.CreateRow(New Object() {a}, New DJDataGridViewRow())
        Next
        g.UpdateLazyLoadGrid(loadInBatchSizes:=True)
        Dim gv = DirectCast(g.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
        gv.ActiveFilterString = "StartsWith([Address], '1')"
        gv.MoveLast()
        gv.MoveLast()
        Assert.Equal({"1 A St", "13 C St", "14 D St"}, Enumerable.Range(0, gv.RowCount).Select(Function(i) CStr(gv.GetRowCellValue(i, "Address"))))
    End Sub

    ''' <summary>
    ''' The expected names are split on commas, and an empty entry stands for the empty-string row.
    ''' So "Ann," expects Ann plus the blank row, and a lone "" expects only the blank row.
    ''' </summary>
    <Theory>
    <InlineData("StartsWith([Name], 'Ab')", "Abe,Abby")>
    <InlineData("EndsWith([Name], 'by')", "Abby,Toby")>
    <InlineData("Contains([Name], 'ob')", "Toby,Bob")>
    <InlineData("Not Contains([Name], 'b')", "Ann,")>
    <InlineData("IsNullOrEmpty([Name])", "")>
    <InlineData("Not IsNullOrEmpty([Name])", "Abe,Abby,Toby,Ann,Bob")>
    Public Sub FilterCriteria_BecomeDataTableExpressions(criteria As String, expected As String)
        Dim t As New DataTable()
        t.Columns.Add("Name", GetType(String))
        For Each n In {"Abe", "Abby", "Toby", "Ann", "", "Bob"}
            t.Rows.Add(n)
        Next
        Dim rows = t.Select(New DJDataGridView().ReplaceDevExpressTokens(criteria))
        ' Both sides are sorted, so only which rows are selected matters, not the order Select
        ' returns them in.
        Assert.Equal(expected.Split(","c).OrderBy(Function(x) x), rows.Select(Function(r) CStr(r("Name"))).OrderBy(Function(x) x))
    End Sub

    <Fact>
    Public Sub FilterCriteria_KeepCommasAndParenthesesInTheValue()
        Dim t As New DataTable()
        t.Columns.Add("Name", GetType(String))
        For Each n In {"Smith, Ann", "Smith", "Lot (2)", "Lot 2"}
            t.Rows.Add(n)
        Next
        Dim g As New DJDataGridView()
        ' The comma and the parentheses sit inside the quoted value, and the rewrite must leave
        ' them there. So "Smith, A" matches only the full "Smith, Ann" row, and "(2)" matches only
        ' the row that contains it.
        Assert.Equal({"Smith, Ann"}, t.Select(g.ReplaceDevExpressTokens("StartsWith([Name], 'Smith, A')")).Select(Function(r) CStr(r("Name"))))
        Assert.Equal({"Lot (2)"}, t.Select(g.ReplaceDevExpressTokens("Contains([Name], '(2)')")).Select(Function(r) CStr(r("Name"))))
    End Sub

    <Fact>
    Public Sub DateCriteria_SelectRowsOfThePeriodOnly()
        Dim t As New DataTable()
        t.Columns.Add("D", GetType(DateTime))
        t.Rows.Add(Date.Today)
        t.Rows.Add(Date.Today.AddDays(-1))
        ' There is one row for each period (today, yesterday, and midyear of last year), so each
        ' interval function must select exactly one row.
        t.Rows.Add(New DateTime(Date.Today.Year - 1, 6, 1))
        Dim g As New DJDataGridView()
        Assert.Equal(1, t.Select(g.ReplaceDevExpressTokens("IsOutlookIntervalToday([D])")).Length)
        Assert.Equal(1, t.Select(g.ReplaceDevExpressTokens("IsOutlookIntervalYesterday([D])")).Length)
        Assert.Equal(1, t.Select(g.ReplaceDevExpressTokens("IsLastYear([D])")).Length)
    End Sub

    ''' <summary>
    ''' The Wednesday and Sunday rows fall in the week of the Monday listed with them, while the
    ''' Monday row starts a week of its own. EndOfWeek must be the Sunday six days after that
    ''' Monday.
    ''' </summary>
    <Theory>
    <InlineData("2024-07-03", "2024-07-01")>
    <InlineData("2024-07-07", "2024-07-01")>
    <InlineData("2024-07-08", "2024-07-08")>
    Public Sub WeeksStartOnMonday(day As String, monday As String)
        Dim g As New DJDataGridView()
        Assert.Equal(Date.Parse(monday), g.StartOfWeek(Date.Parse(day)))
        Assert.Equal(Date.Parse(monday).AddDays(6), g.EndOfWeek(Date.Parse(day)))
    End Sub
End Class
