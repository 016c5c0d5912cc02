' Each test builds a control without showing it, drives it through its own methods or events, and
' reads back the state a user would see. The numeric boxes are wrapped in private subclasses that
' can call the protected OnKeyPress. Date pickers are set through EditValue or through data
' binding. The tool strip tests search the strip's nested child controls to find the inner
' ToolStrip that carries its items. The binding and tool strip tests first place the control on a
' Form that is never shown.
Imports ControlsLib

' Key filters of the numeric text boxes, the checked list's own check flags, and the tool strip that
' relays bar clicks to its ToolStripButtons.
Public Class ControlTests

    Private Class DecimalBox
        Inherits DecimalTextBox
        ''' <summary>
        ''' Returns True when the key gets through: OnKeyPress runs the box's filter, and a refused
        ''' key comes back marked Handled.
        ''' </summary>
        Public Function Press(c As Char) As Boolean
            Dim e As New KeyPressEventArgs(c)
            OnKeyPress(e)
            Return Not e.Handled
        End Function
    End Class

    Private Class IntegerBox
        Inherits IntegerTextBox
        Public Function Press(c As Char) As Boolean
            Dim e As New KeyPressEventArgs(c)
            OnKeyPress(e)
            Return Not e.Handled
        End Function
    End Class

    ''' <summary>
    ''' All rows allow two decimal places, so "12.3" accepts a "4", but "12.34" accepts neither
    ''' another digit nor a second point. With AllowNegative set, a minus typed at the end of "12"
    ''' is accepted, while the last row shows one typed at position 1 is refused.
    ''' </summary>
    <Theory>
    <InlineData("12.3", "4"c, False, True)>
    <InlineData("12.34", "5"c, False, False)>
    <InlineData("12.34", "."c, False, False)>
    <InlineData("12", "."c, False, True)>
    <InlineData("12", "a"c, False, False)>
    <InlineData("12", "-"c, False, False)>
    <InlineData("12", "-"c, True, True)>
    <InlineData("12", "-"c, True, False, 1)>
    Public Sub DecimalTextBox_FiltersKeys(text As String, key As Char, allowNegative As Boolean, accepted As Boolean, Optional caret As Integer = -1)
        Dim box As New DecimalBox With {.MaximumDecimalPlaces = 2, .AllowNegative = allowNegative}
        box.Text = text
        ' A caret of -1 puts the caret at the end of the text, so most rows type after the
        ' existing characters.
        box.SelectionStart = If(caret < 0, text.Length, caret)
        Assert.Equal(accepted, box.Press(key))
    End Sub

    ''' <summary>
    ''' ChrW(8) is Backspace, which the integer box accepts along with digits, while a point and a
    ''' space are refused.
    ''' </summary>
    <Theory>
    <InlineData("7"c, True)>
    <InlineData(ChrW(8), True)>
    <InlineData("."c, False)>
    <InlineData(" "c, False)>
    Public Sub IntegerTextBox_FiltersKeys(key As Char, accepted As Boolean)
        Assert.Equal(accepted, New IntegerBox().Press(key))
    End Sub

    ''' <summary>
    ''' A Nothing value and a date earlier than the null date both read back as the null date with
    ''' blank text. DateTime.MinValue reads back as today, and an ordinary date comes back
    ''' unchanged.
    ''' </summary>
    <Theory>
    <InlineData(Nothing, "1900-01-01")>
    <InlineData("1850-05-05", "1900-01-01")>
    <InlineData("0001-01-01", "today")>
    <InlineData("2024-03-01", "2024-03-01")>
    Public Sub DatePicker_StoresEmptyAndOldDatesAsNullDate(given As String, expected As String)
        Dim dp As New BMDatePicker()
        dp.EditValue = If(given Is Nothing, Nothing, CObj(Date.Parse(given, Globalization.CultureInfo.InvariantCulture)))
        Dim want = If(expected = "today", Date.Today, Date.Parse(expected, Globalization.CultureInfo.InvariantCulture))
        Assert.Equal(want, dp.Value)
        ' The text is expected to be blank exactly when the stored value is the null date.
        Assert.Equal(expected = "1900-01-01", dp.Text.Trim() = "")
    End Sub

    <Fact>
    Public Sub DatePicker_BoundToAnEmptyDateField_ShowsNoDate()
        Dim t As New DataTable()
        t.Columns.Add("DueDate", GetType(Date))
        t.Rows.Add(DBNull.Value)
        Dim f As New Form()
        Dim dp As New BMDatePicker()
        f.Controls.Add(dp)
        ' Binding to a DBNull field must give the same null date and blank text as setting Nothing
        ' directly; the form supplies the binding context.
        dp.DataBindings.Add("EditValue", t, "DueDate")
        Assert.Equal(New Date(1900, 1, 1), dp.Value)
        Assert.Equal("", dp.Text.Trim())
    End Sub

    <Fact>
    Public Sub CheckedList_KeepsOneCheckFlagPerItem()
        Dim clb As New TGCheckedListBox()
        clb.Items.Add("a", False)
        clb.Items.Add("b", True)
        clb.Items.Add("c", True)
        ' Removing the checked "b" must also remove its flag, leaving "c" checked and "a"
        ' unchecked, so the flags shift along with the items.
        clb.Items.RemoveAt(1)
        Assert.Equal({"c"}, clb.CheckedItems().Cast(Of Object)().ToArray())
        ' a user check reaches the flags through ItemCheck
        Dim raised As Boolean = False
        AddHandler clb.ItemCheck, Sub(s, e) raised = (e.Index = 0 AndAlso e.NewValue = CheckState.Checked)
        ' The inner CheckedListBox is the composite's first child. Checking it directly stands in
        ' for a user click and must raise the outer ItemCheck for index 0 and update the outer
        ' flags.
        DirectCast(clb.Controls(0), CheckedListBox).SetItemChecked(0, True)
        Assert.True(raised)
        Assert.Equal({"a", "c"}, clb.CheckedItems().Cast(Of Object)().ToArray())
    End Sub

    <Fact>
    Public Sub GridHeaderText_SetBeforeTheGridIsShown_IsKept()
        Dim g As New BMDataGridView()
        Dim gv = DirectCast(g.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
        gv.Columns.AddVisible("Code")
        ' The caption is set by column index while the grid has no handle and has never been
        ' shown.
        g.SetColumnHeaderText(0, "Field Code")
        Assert.Equal("Field Code", gv.Columns(0).Caption)
    End Sub

    <Fact>
    Public Sub TreeView_ListsAllNodesAndKeepsOneSelected()
        Dim tv As New DJTreeView()
        ' AppendNode takes the node's cell values and a parent Id, with -1 meaning a root; Nodes
        ' lists all three nodes in append order.
        Dim root = tv.AppendNode(New Object() {"root"}, -1)
        Dim child = tv.AppendNode(New Object() {"child"}, root.Id)
        Dim other = tv.AppendNode(New Object() {"other"}, -1)
        Assert.Equal({root, child, other}, tv.Nodes.ToArray())
        ' Selecting a second node replaces the first instead of adding to the selection, and focus
        ' moves with it.
        tv.SelectedNode = child
        tv.SelectedNode = other
        Assert.Same(other, tv.SelectedNode)
        Assert.Equal(1, tv.Selection.Count)
        Assert.Same(other, tv.FocusedNode)
    End Sub

    <Fact>
    Public Sub ToolStrip_BarClickRunsTheButtonsClick()
        Dim f As New Form()
        ' The strip is given its host form; its items appear on a ToolStrip nested one level below
        ' the strip's own children, which the SelectMany below finds.
        Dim strip As New DJToolStrip(f)
        Dim clicks As Integer = 0
        Dim b As New ToolStripButton("Refresh")
        AddHandler b.Click, Sub() clicks += 1
        strip.Items.Add(b)
        f.Controls.Add(strip)
        Dim bar = strip.Controls.Cast(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of ToolStrip)()).Single()
        ' Clicking the bar's item must run the handler on the original ToolStripButton exactly
        ' once.
        bar.Items(0).PerformClick()
        Assert.Equal(1, clicks)
    End Sub

    <Fact>
    Public Sub ToolStrip_ButtonHiddenAndShownAgainIsBackOnTheBar()
        Dim f As New Form()
        Dim strip As New DJToolStrip(f)
        Dim b As New ToolStripButton("Refresh")
        strip.Items.Add(b)
        f.Controls.Add(strip)
        Dim bar = strip.Controls.Cast(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of ToolStrip)()).Single()
        ' Hiding the original button must make its bar item unavailable, and showing it again must
        ' restore it.
        b.Visible = False
        Assert.False(bar.Items(0).Available)
        b.Visible = True
        Assert.True(bar.Items(0).Available)
    End Sub

    <Fact>
    Public Sub InvoiceDatePicker_ToggleOffAfterPickingADate_StaysOffAndOnAgainShowsToday()
        Dim dp As New BMDatePickerInvoice()
        dp.ShowCheckBox = True
        ' Buttons(1) is clicked as the check toggle. The sequence toggles on, then opens and
        ' closes the popup as if a date were picked, then toggles off, where Checked must stay
        ' False. A third toggle must bring back today's date.
        dp.PerformClick(dp.Properties.Buttons(1))
        dp.ShowPopup()
        dp.ClosePopup()
        dp.PerformClick(dp.Properties.Buttons(1))
        Assert.False(dp.Checked)
        dp.PerformClick(dp.Properties.Buttons(1))
        Assert.Equal(Date.Today, dp.Value)
    End Sub
End Class
