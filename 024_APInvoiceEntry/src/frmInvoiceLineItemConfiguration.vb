''' <summary>
''' A dialog for choosing which line-item columns are shown and in what order. The constructor
''' stores the caller's ArrayList of ListItem objects. Load fills the checked list box clstFields
''' from that list, or from a built-in default set when it is empty. Up and Down move the selected
''' entry while keeping its check state. Save writes every entry in list order, plus the font size
''' and line-number flag, to lineitementry.ini and closes with OK, while Cancel closes without
''' writing. Every handler follows the same pattern: log entry and start a stopwatch, log and
''' rethrow any fault, and log the elapsed time in Finally.
''' </summary>
Public Class frmInvoiceLineItemConfiguration
    ''' <summary>
    ''' After construction this holds the same ArrayList object the caller passed in, so the entries
    ''' Load appends are visible to the caller even if the dialog is cancelled.
    ''' </summary>
    Private arColumns As New ArrayList

    ''' <summary>
    ''' Only keeps the list reference; the checked list box is not filled until Load runs.
    ''' </summary>
    Sub New(ByRef arCols As ArrayList)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        arColumns = arCols

    End Sub
    ''' <summary>
    ''' Rebuilds clstFields from arColumns, so the check box for each entry starts from that entry's
    ''' Value converted to Boolean.
    ''' </summary>
    Private Sub frmInvoiceLineItemConfiguration_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim maTimer As New Stopwatch : maTimer.Start()
        Try
            ' The list box is emptied first so every Load starts from arColumns alone and never
            ' keeps entries from a previous fill.
            clstFields.Items.Clear()
            ' An empty list gets the 13 built-in columns: Code, Description, Expense GL Account
            ' and Amount/Extended Price start checked, and the rest start unchecked. These
            ' defaults go only into the list box, not into arColumns, so they last only through
            ' SaveSettings.
            If arColumns.Count = 0 Then
                Dim lStd As New Common_Objects.ListItem
                lStd.Text = "Code"
                lStd.Value = True
                lStd.Tag = "colCode"
                clstFields.Items.Add(lStd)
                ' Count - 1 is the index of the item just added, so its box is checked to match
                ' its Value; the same pair of steps is repeated for each default.
                clstFields.SetItemChecked(clstFields.Items.Count - 1, CType(lStd.Value, Boolean))

                lStd = New Common_Objects.ListItem
                lStd.Text = "Description"
                lStd.Value = True
                lStd.Tag = "colDescription"
                clstFields.Items.Add(lStd)
                clstFields.SetItemChecked(clstFields.Items.Count - 1, CType(lStd.Value, Boolean))

                lStd = New Common_Objects.ListItem
                lStd.Text = "Expense GL Account"
                lStd.Value = True
                lStd.Tag = "colExpenseGLAccount"
                clstFields.Items.Add(lStd)
                clstFields.SetItemChecked(clstFields.Items.Count - 1, CType(lStd.Value, Boolean))

                lStd = New Common_Objects.ListItem
                lStd.Text = "Amount/Extended Price"
                lStd.Value = True
                lStd.Tag = "colExtendedPrice"
                clstFields.Items.Add(lStd)
                clstFields.SetItemChecked(clstFields.Items.Count - 1, CType(lStd.Value, Boolean))

                lStd = New Common_Objects.ListItem
                lStd.Text = "Cost Center"
                lStd.Value = False
                lStd.Tag = "colCostCenter"
                clstFields.Items.Add(lStd)
                clstFields.SetItemChecked(clstFields.Items.Count - 1, CType(lStd.Value, Boolean))

                lStd = New Common_Objects.ListItem
                lStd.Text = "Quantity"
                lStd.Value = False
                lStd.Tag = "colQuantity"
                clstFields.Items.Add(lStd)
                clstFields.SetItemChecked(clstFields.Items.Count - 1, CType(lStd.Value, Boolean))

                lStd = New Common_Objects.ListItem
                lStd.Text = "Unit of Measure"
                lStd.Value = False
                lStd.Tag = "colUnitOfMeasure"
                clstFields.Items.Add(lStd)
                clstFields.SetItemChecked(clstFields.Items.Count - 1, CType(lStd.Value, Boolean))

                lStd = New Common_Objects.ListItem
                lStd.Text = "Unit Price"
                lStd.Value = False
                lStd.Tag = "colUnitPrice"
                clstFields.Items.Add(lStd)
                clstFields.SetItemChecked(clstFields.Items.Count - 1, CType(lStd.Value, Boolean))

                lStd = New Common_Objects.ListItem
                lStd.Text = "1099 Item"
                lStd.Value = False
                lStd.Tag = "col1099Item"
                clstFields.Items.Add(lStd)
                clstFields.SetItemChecked(clstFields.Items.Count - 1, CType(lStd.Value, Boolean))

                lStd = New Common_Objects.ListItem
                lStd.Text = "Adjustment"
                lStd.Value = False
                lStd.Tag = "colAdjustment"
                clstFields.Items.Add(lStd)
                clstFields.SetItemChecked(clstFields.Items.Count - 1, CType(lStd.Value, Boolean))

                lStd = New Common_Objects.ListItem
                lStd.Text = "Work Order #"
                lStd.Value = False
                lStd.Tag = "colWorkOrderNum"
                clstFields.Items.Add(lStd)
                clstFields.SetItemChecked(clstFields.Items.Count - 1, CType(lStd.Value, Boolean))

                lStd = New Common_Objects.ListItem
                lStd.Text = "Posting Date"
                lStd.Value = False
                lStd.Tag = "colPostingDate"
                clstFields.Items.Add(lStd)
                clstFields.SetItemChecked(clstFields.Items.Count - 1, CType(lStd.Value, Boolean))

                lStd = New Common_Objects.ListItem
                lStd.Text = "Vendor Credit"
                lStd.Value = False
                lStd.Tag = "colManualVendorCredit"
                clstFields.Items.Add(lStd)
                clstFields.SetItemChecked(clstFields.Items.Count - 1, CType(lStd.Value, Boolean))

            Else
                ' These flags record whether the list already has the two columns that are
                ' appended at the end if absent.
                Dim hasManualVendorCredit = False
                Dim hasLongDescription = False
                ' The typed loop variable casts each element, so a non-ListItem element raises an
                ' exception that is logged and rethrown by the Catch below.
                For Each lStd As Common_Objects.ListItem In arColumns
                    If lStd.Tag = "colManualVendorCredit" Then
                        hasManualVendorCredit = True
                    End If
                    If lStd.Tag = "colLongDescription" Then
                        hasLongDescription = True
                    End If
                    ' Entries tagged colVendorCredit are not shown. Because SaveSettings writes
                    ' only what the list box holds, they are also left out of the next saved file,
                    ' although they stay in arColumns.
                    If Not lStd.Tag = "colVendorCredit" Then
                        clstFields.Items.Add(lStd)
                        ' Value must convert to Boolean; a stored "True" or "False" string
                        ' converts.
                        clstFields.SetItemChecked(clstFields.Items.Count - 1, CType(lStd.Value, Boolean))
                    End If
                Next
                ' A list without colManualVendorCredit gets it appended unchecked, both to
                ' arColumns and to the list box. For example, a 12-entry list grows to 13.
                If Not hasManualVendorCredit Then
                    Dim lStd = New Common_Objects.ListItem
                    lStd.Text = "Vendor Credit"
                    lStd.Value = False
                    lStd.Tag = "colManualVendorCredit"
                    arColumns.Add(lStd)
                    clstFields.Items.Add(lStd)
                    clstFields.SetItemChecked(clstFields.Items.Count - 1, CType(lStd.Value, Boolean))
                End If
                ' Long Description is appended the same way. When both checks fire, it lands after
                ' Vendor Credit.
                If Not hasLongDescription Then
                    Dim lStd = New Common_Objects.ListItem
                    lStd.Text = "Long Description"
                    lStd.Value = False
                    lStd.Tag = "colLongDescription"
                    arColumns.Add(lStd)
                    clstFields.Items.Add(lStd)
                    clstFields.SetItemChecked(clstFields.Items.Count - 1, CType(lStd.Value, Boolean))
                End If
            End If
        Catch e1 As Exception
            ' The fault is logged and then rethrown unchanged, so the caller still sees the
            ' exception; Finally logs the elapsed time either way.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e1)
            Throw
        Finally
            maTimer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), maTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    
    ''' <summary>
    ''' Moves the selected entry one place toward the top, which becomes an earlier column when
    ''' saved.
    ''' </summary>
    Private Sub btnUp_Click(sender As System.Object, e As System.EventArgs) Handles btnUp.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim maTimer As New Stopwatch : maTimer.Start()
        Try
            ' Shows a wait cursor and disables the form during the move; DoEvents lets the cursor
            ' and disabled state appear before the list changes.
            Cursor = Cursors.WaitCursor
            Cursor.Show()
            Enabled = False
            Application.DoEvents()

            ' Index 0 cannot move up, and -1 (nothing selected) fails the test, so both do
            ' nothing.
            If clstFields.SelectedIndex > 0 Then
                Dim ndxItem As Integer = clstFields.SelectedIndex
                Dim cliStandard As Common_Objects.ListItem = CType(clstFields.SelectedItem, Common_Objects.ListItem)

                ' The check state is read before removal because a reinserted item is not checked
                ' by default. Without this step, moving an entry would clear its box.
                Dim bValue As Boolean = clstFields.GetItemChecked(clstFields.SelectedIndex)
                clstFields.Items.RemoveAt(ndxItem)
                clstFields.Items.Insert(ndxItem - 1, cliStandard)
                clstFields.SetItemChecked(ndxItem - 1, bValue)
                ' Reselecting the moved entry lets repeated clicks keep moving it. For example,
                ' selected index 3 is removed, reinserted at 2, and index 2 is selected. The
                ' change also raises SelectedIndexChanged, which updates the buttons.
                clstFields.SelectedIndex = ndxItem - 1
            End If

            Enabled = True
            Cursor = Cursors.Default
            Cursor.Show()
        Catch e1 As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e1)
            Throw
        Finally
            maTimer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), maTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    Private Sub btnDown_Click(sender As System.Object, e As System.EventArgs) Handles btnDown.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim maTimer As New Stopwatch : maTimer.Start()
        Try
            Cursor = Cursors.WaitCursor
            Cursor.Show()
            Enabled = False
            Application.DoEvents()

            ' Requires a selection that is not the last entry. With 13 entries, index 12 stays put
            ' and index 11 moves to 12.
            If clstFields.SelectedIndex >= 0 AndAlso clstFields.SelectedIndex < clstFields.Items.Count - 1 Then
                Dim ndxItem As Integer = clstFields.SelectedIndex
                Dim cliStandard As Common_Objects.ListItem = CType(clstFields.SelectedItem, Common_Objects.ListItem)

                Dim bValue As Boolean = clstFields.GetItemChecked(clstFields.SelectedIndex)
                clstFields.Items.RemoveAt(ndxItem)
                clstFields.Items.Insert(ndxItem + 1, cliStandard)
                clstFields.SetItemChecked(ndxItem + 1, bValue)
                clstFields.SelectedIndex = ndxItem + 1
            End If
            Enabled = True
            Cursor = Cursors.Default
            Cursor.Show()
        Catch e1 As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e1)
            Throw
        Finally
            maTimer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), maTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the buttons in step with the selection. With 13 entries, index 0 disables Up, and
    ''' index 12 disables Down.
    ''' </summary>
    Private Sub clstFields_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles clstFields.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim maTimer As New Stopwatch : maTimer.Start()
        Try
            btnUp.Enabled = clstFields.SelectedIndex > 0
            ' With nothing selected, -1 is below Count - 1 for any non-empty list, so Down stays
            ' enabled; btnDown_Click guards with its own >= 0 check.
            btnDown.Enabled = clstFields.SelectedIndex < clstFields.Items.Count - 1
        Catch e1 As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e1)
            Throw
        Finally
            maTimer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), maTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    ''' <summary>
    ''' If SaveSettings throws, DialogResult is never set, so the exception propagates instead of
    ''' reporting OK.
    ''' </summary>
    Private Sub btnSaveExit_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveExit.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim maTimer As New Stopwatch : maTimer.Start()
        Try
            SaveSettings()
            ' Setting DialogResult closes a form shown modally and reports OK to the caller.
            DialogResult = Windows.Forms.DialogResult.OK
        Catch e1 As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e1)
            Throw
        Finally
            maTimer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), maTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Overwrites the settings file with one line per list entry in current display order, then the
    ''' font size and line-number settings. Line order therefore records column order.
    ''' </summary>
    Private Sub SaveSettings()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", False)
        Dim maTimer As New Stopwatch : maTimer.Start()
        Try
            ' The path is built by plain concatenation, so gUserSettingsPath must already end with
            ' a separator; False replaces any existing file rather than appending.
            Dim objordersmaint As New System.IO.StreamWriter(gUserSettingsPath & "lineitementry.ini", False)
            Dim ndxRow As Integer
            For ndxRow = 0 To clstFields.Items.Count - 1
                ' Each line is Tag=Text:Checked, taken from the list box rather than from
                ' arColumns, so the saved check states are the ones on screen. For example, a
                ' checked Code entry writes "colCode=Code:True".
                objordersmaint.Write(CType(clstFields.Items(ndxRow), Common_Objects.ListItem).Tag.ToString + "=" + CType(clstFields.Items(ndxRow), Common_Objects.ListItem).Text.ToString + ":" + CStr(clstFields.GetItemChecked(ndxRow)) + vbNewLine)
            Next
            ' The spinner's Decimal value is converted to text, so a value of 9 writes
            ' "FontSize=9".
            objordersmaint.Write("FontSize=" + CType(nudFont.Value, String) + vbNewLine)
            objordersmaint.Write("ShowLineNumbers=" + CType(chkShowLineNumbers.Checked, String) + vbNewLine)
            ' Closing flushes the buffered lines to the file.
            objordersmaint.Close()
        Catch e As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e)
            Throw
        Finally
            maTimer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), maTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    ''' <summary>
    ''' Closes without writing the file; arColumns still keeps any Vendor Credit or Long Description
    ''' entries that Load appended.
    ''' </summary>
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim maTimer As New Stopwatch : maTimer.Start()
        Try
            DialogResult = Windows.Forms.DialogResult.Cancel
        Catch e1 As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e1)
            Throw
        Finally
            maTimer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), maTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the whole client area with the theme gradient on every repaint.
    ''' </summary>
    Private Sub frmInvoiceLineItemConfiguration_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim maTimer As New Stopwatch : maTimer.Start()
        Try
            ThemeTools.Functions.PaintGradient(ClientRectangle, e)
        Catch e1 As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e1)
            Throw
        Finally
            maTimer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), maTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
End Class
