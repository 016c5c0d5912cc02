' Builds a client list for one division as a tree, prints that tree as indented text, and moves
' the main form's tree selection to a client on double-click. LoadClients fills mDS once from the
' database and calls LoadTreeView. The sort list handler rebuilds the tree from that cached
' DataSet without querying again. The print handler flattens the tree into lines in a memory
' stream, which pd_PrintPage then reads page by page through the shared streamToPrint reader. pd
' is created in Load, so printing needs Load to have run. Each method logs its entry, any fault
' and its elapsed time through LoggingService.MethodTimeLogger.
Imports Serilog
Imports AlmeVo

Public Class frmClientList

    ''' <summary>
    ''' Holds the "Clients" table filled by LoadClients. LoadTreeView reads only this cached copy,
    ''' so changing the grouping never queries the database again.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' The same font sets both the line height used to count lines per page and the text drawn, so
    ''' spacing and page breaks stay consistent.
    ''' </summary>
    Private printFont As System.Drawing.Font = New System.Drawing.Font("Calibri", 10, System.Drawing.FontStyle.Regular)
    ''' <summary>
    ''' Created and given its PrintPage handler in Load, and unhooked in the Disposed handler.
    ''' </summary>
    Private pd As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' ps, sw and streamToPrint are fields so the text built by the print click can still be read
    ''' by pd_PrintPage. The reader's position carries over between page events, so each page starts
    ''' where the previous one stopped.
    ''' </summary>
    Private ps As IO.MemoryStream
    Private sw As IO.StreamWriter
    Private streamToPrint As IO.StreamReader


    ''' <summary>
    ''' Only times and logs the call; no data is loaded here, and clients arrive through
    ''' LoadClients.
    ''' </summary>
    Public Overrides Sub LoadInitial()

        LoggingService.MethodTimeLogger.Enter(GetType(frmClientList).GetMethod("LoadInitial", New System.Type() {}), "Division Dashboard.Client List", False)
        Dim methodTimer = Stopwatch.StartNew()

        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmClientList).GetMethod("LoadInitial", New System.Type() {}), ex)
            Throw

        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmClientList).GetMethod("LoadInitial", New System.Type() {}), methodTimer.ElapsedMilliseconds, "Division Dashboard.Client List")
        End Try

    End Sub

    ''' <summary>
    ''' Replaces mDS with a new DataSet on every call, so results from an earlier division are
    ''' dropped before the tree is rebuilt from the new query.
    ''' </summary>
    Public Sub LoadClients(divID As Integer)
        LoggingService.MethodTimeLogger.Enter(GetType(frmClientList).GetMethod("LoadClients", New System.Type() {GetType(Integer)}), "Division Dashboard.Client List", New Object() {divID}, False)
        Dim methodTimer = Stopwatch.StartNew()

        Try

            Dim mStr, mSQL As String
            mStr = ""
            mSQL = ""

            mDS = New DataSet

            ' The current user's RefID comes first and the division id second, each passed through
            ' xNullFunctions.iNull before being joined into the command text.
            mSQL = "EXEC LoadClientList " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ", " & xNullFunctions.iNull(divID, 1, True)
            ' The table name "Clients" must match the name LoadTreeView looks up. Otherwise that
            ' method exits and leaves the tree untouched.
            DT.SelectFill(mSQL, "Clients", mDS, mStr)

            'Populate the new treeview//
            LoadTreeView()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmClientList).GetMethod("LoadClients", New System.Type() {GetType(Integer)}), ex)
            Throw

        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmClientList).GetMethod("LoadClients", New System.Type() {GetType(Integer)}), methodTimer.ElapsedMilliseconds, "Division Dashboard.Client List")
        End Try

    End Sub
    ''' <summary>
    ''' Grouping works by comparing each sorted row with the group node built for the previous row,
    ''' so it depends on the sort putting the rows of a group next to each other. For example, the
    ''' sorted rows (East, Acme), (East, Bolt), (West, Core) give an East node holding Acme and Bolt
    ''' and a West node holding Core. Unsorted rows would give a second East node.
    ''' </summary>
    Private Sub LoadTreeView()

        LoggingService.MethodTimeLogger.Enter(GetType(frmClientList).GetMethod("LoadTreeView", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {}, Nothing), "Division Dashboard.Client List", False)
        Dim methodTimer = Stopwatch.StartNew()

        Try

            Dim mSort As String = "ClientName"
            Dim mDivisionNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
            Dim mManagerNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing

            ' Exits before the tree is cleared, so a sort change made before any clients are
            ' loaded leaves the tree as it is. The Finally block still logs the time.
            If mDS Is Nothing OrElse mDS.Tables("Clients") Is Nothing Then Exit Sub

            tcMain.Nodes.Clear()
            tcMain.ClearNodes()

            mSort = "ClientName" 'The master sort should always be the leaves//

            ' Index 0 gives a flat list, 1 groups by division, 2 by division then manager, and 3
            ' by manager. The group columns come first in each sort key and ClientName last, so
            ' clients are alphabetical inside each group.
            Select Case bbiSOrt.ItemIndex
                Case 1
                    mSort = "Name, ClientName"
                Case 2
                    mSort = "Name, Manager, ClientName"
                Case 3
                    mSort = "Manager, ClientName"
                Case Else
                    mSort = "ClientName"
            End Select

            ' An empty filter returns every row in sort order. These are the cached rows
            ' themselves, so placeholder names written below change mDS and stay in place for
            ' later rebuilds.
            For Each row As DataRow In mDS.Tables("Clients").Select("", mSort)

                Select Case bbiSOrt.ItemIndex

                    Case 1 'Divison

                        ' A blank division name is replaced in the row before any comparison. All
                        ' such rows then share one placeholder group instead of each starting an
                        ' unnamed node.
                        If AlmeVo.xNullFunctions.sNull(row("Name"), 0, True) = "" Then row("Name") = "[Division Name Missing]"

                        ' The first row has no previous group, so it always opens a root division
                        ' node (parent -1).
                        If mDivisionNode Is Nothing Then
                            mDivisionNode = tcMain.AppendNode(xNullFunctions.sNull(row("Name"), 0, True), -1)
                            mDivisionNode.SetValue(0, xNullFunctions.sNull(row("Name"), 0, True))
                            ' Division nodes are tagged Color.Green and manager nodes Color.Blue.
                            ' Client leaves get no tag.
                            mDivisionNode.Tag = Color.Green
                        Else
                            If mDivisionNode.GetValue(0) <> xNullFunctions.sNull(row("Name"), 0, True) Then
                                mDivisionNode = tcMain.AppendNode(xNullFunctions.sNull(row("Name"), 0, True), -1)
                                mDivisionNode.SetValue(0, xNullFunctions.sNull(row("Name"), 0, True))
                                mDivisionNode.Tag = Color.Green
                            End If
                        End If

                        ' The client is attached under whichever division node is current, using
                        ' that node's Id as parent.
                        Dim mChild As DevExpress.XtraTreeList.Nodes.TreeListNode = tcMain.AppendNode(xNullFunctions.sNull(row("ClientName"), 0, True), mDivisionNode.Id)
                        mChild.SetValue(0, xNullFunctions.sNull(row("ClientName"), 0, True))
                    Case 2 'Divison and Manager

                        ' Both group columns get placeholders here because this mode nests on both
                        ' of them.
                        If AlmeVo.xNullFunctions.sNull(row("Name"), 0, True) = "" Then row("Name") = "[Division Name Missing]"
                        If AlmeVo.xNullFunctions.sNull(row("Manager"), 0, True) = "" Then row("Manager") = "[Manager Name Missing]"

                        If mDivisionNode Is Nothing Then
                            mDivisionNode = tcMain.AppendNode(xNullFunctions.sNull(row("Name"), 0, True), -1)
                            mDivisionNode.SetValue(0, xNullFunctions.sNull(row("Name"), 0, True))
                            mDivisionNode.Tag = Color.Green
                        Else
                            If mDivisionNode.GetValue(0) <> xNullFunctions.sNull(row("Name"), 0, True) Then
                                mDivisionNode = tcMain.AppendNode(xNullFunctions.sNull(row("Name"), 0, True), -1)
                                mDivisionNode.SetValue(0, xNullFunctions.sNull(row("Name"), 0, True))
                                mDivisionNode.Tag = Color.Green
                            End If
                        End If

                        ' mManagerNode survives a change of division, so on the first row of a new
                        ' division it still points at the previous division's manager. For
                        ' example, manager Smith appearing under East and under West produces two
                        ' separate Smith nodes, one under each division.
                        If mManagerNode Is Nothing Then
                            mManagerNode = tcMain.AppendNode(xNullFunctions.sNull(row("Manager"), 0, True), mDivisionNode.Id)
                            mManagerNode.SetValue(0, xNullFunctions.sNull(row("Manager"), 0, True))
                            mManagerNode.Tag = Color.Blue
                        Else
                            ' A new manager node is started when the manager name differs from the
                            ' previous row's manager name, or when the division node has changed.
                            If mManagerNode.GetValue(0) <> xNullFunctions.sNull(row("Manager"), 0, True) OrElse mManagerNode.ParentNode IsNot mDivisionNode Then
                                mManagerNode = tcMain.AppendNode(xNullFunctions.sNull(row("Manager"), 0, True), mDivisionNode.Id)
                                mManagerNode.SetValue(0, xNullFunctions.sNull(row("Manager"), 0, True))
                                mManagerNode.Tag = Color.Blue
                            End If
                        End If

                        Dim mChild As DevExpress.XtraTreeList.Nodes.TreeListNode = tcMain.AppendNode(xNullFunctions.sNull(row("ClientName"), 0, True), mManagerNode.Id)
                        mChild.SetValue(0, xNullFunctions.sNull(row("ClientName"), 0, True))

                    ' In manager-only mode the manager nodes are roots (parent -1) and clients sit
                    ' directly under them.
                    Case 3 'Manager

                        If AlmeVo.xNullFunctions.sNull(row("Manager"), 0, True) = "" Then row("Manager") = "[Manager Name Missing]"

                        If mManagerNode Is Nothing Then
                            mManagerNode = tcMain.AppendNode(xNullFunctions.sNull(row("Manager"), 0, True), -1)
                            mManagerNode.SetValue(0, xNullFunctions.sNull(row("Manager"), 0, True))
                            mManagerNode.Tag = Color.Blue
                        Else
                            If mManagerNode.GetValue(0) <> xNullFunctions.sNull(row("Manager"), 0, True) Then
                                mManagerNode = tcMain.AppendNode(xNullFunctions.sNull(row("Manager"), 0, True), -1)
                                mManagerNode.SetValue(0, xNullFunctions.sNull(row("Manager"), 0, True))
                                mManagerNode.Tag = Color.Blue
                            End If
                        End If

                        Dim mChild As DevExpress.XtraTreeList.Nodes.TreeListNode = tcMain.AppendNode(xNullFunctions.sNull(row("ClientName"), 0, True), mManagerNode.Id)
                        mChild.SetValue(0, xNullFunctions.sNull(row("ClientName"), 0, True))

                    Case Else

                        ' The flat mode makes every client a root node, in ClientName order.
                        Dim mChild As DevExpress.XtraTreeList.Nodes.TreeListNode = tcMain.AppendNode(xNullFunctions.sNull(row("ClientName"), 0, True), -1)
                        mChild.SetValue(0, xNullFunctions.sNull(row("ClientName"), 0, True))

                End Select

            Next

            ' Expands every level so the grouping is visible without clicking. Printing walks the
            ' nodes whatever their expanded state.
            tcMain.ExpandAll()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmClientList).GetMethod("LoadTreeView", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {}, Nothing), ex)
            Throw

        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmClientList).GetMethod("LoadTreeView", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {}, Nothing), methodTimer.ElapsedMilliseconds, "Division Dashboard.Client List")
        End Try

    End Sub

    ''' <summary>
    ''' The null check covers a form disposed before Load created pd.
    ''' </summary>
    Private Sub frmClientList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        LoggingService.MethodTimeLogger.Enter(GetType(frmClientList).GetMethod("frmClientList_Disposed", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Division Dashboard.Client List", New Object() {sender, e}, False)
        Dim methodTimer = Stopwatch.StartNew()

        Try

            If pd IsNot Nothing Then
                RemoveHandler pd.PrintPage, AddressOf pd_PrintPage
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmClientList).GetMethod("frmClientList_Disposed", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw

        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmClientList).GetMethod("frmClientList_Disposed", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(EventArgs)}, Nothing), methodTimer.ElapsedMilliseconds, "Division Dashboard.Client List")
        End Try

    End Sub

    ''' <summary>
    ''' Starts in the flat list mode and creates the print document that the print click and
    ''' Disposed handler rely on.
    ''' </summary>
    Private Sub frmClientList_Load(sender As Object, e As EventArgs) Handles Me.Load

        LoggingService.MethodTimeLogger.Enter(GetType(frmClientList).GetMethod("frmClientList_Load", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Division Dashboard.Client List", New Object() {sender, e}, False)
        Dim methodTimer = Stopwatch.StartNew()

        Try

            bbiSOrt.ItemIndex = 0

            pd = New Printing.PrintDocument
            AddHandler pd.PrintPage, AddressOf pd_PrintPage

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmClientList).GetMethod("frmClientList_Load", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw

        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmClientList).GetMethod("frmClientList_Load", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(EventArgs)}, Nothing), methodTimer.ElapsedMilliseconds, "Division Dashboard.Client List")
        End Try

    End Sub

    ''' <summary>
    ''' Flattens up to three levels of the tree into lines, indenting parents by 0, children by 5
    ''' and grandchildren by 10 spaces. That covers every mode LoadTreeView builds. The running
    ''' length adds 2 per line for the line break, giving an initial capacity only. For example,
    ''' "East" counts 6 and "     Acme" counts 11. A MemoryStream created this way still grows if
    ''' the written bytes exceed that figure.
    ''' </summary>
    Private Sub bbiPrint_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiPrint.ItemClick

        LoggingService.MethodTimeLogger.Enter(GetType(frmClientList).GetMethod("bbiPrint_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Division Dashboard.Client List", New Object() {sender, e}, False)
        Dim methodTimer = Stopwatch.StartNew()

        Try

            Dim mCurrentLine As String() = Nothing
            Dim mCurrentTextLineLength As Integer = 0

            pd.DocumentName = "Client List"

            For Each mParent As DevExpress.XtraTreeList.Nodes.TreeListNode In tcMain.Nodes

                ' The array grows by one slot per node. ReDim Preserve with the current Length as
                ' upper bound turns a length of 3 into 4, and the new slot at index 3 gets the
                ' text.
                If mCurrentLine Is Nothing Then
                    ReDim mCurrentLine(0)
                Else
                    ReDim Preserve mCurrentLine(mCurrentLine.Length)
                End If

                mCurrentLine(mCurrentLine.Length - 1) = mParent.GetValue(0)
                mCurrentTextLineLength += mCurrentLine(mCurrentLine.Length - 1).Length + 2

                For Each mChild As DevExpress.XtraTreeList.Nodes.TreeListNode In mParent.Nodes

                    ReDim Preserve mCurrentLine(mCurrentLine.Length)
                    mCurrentLine(mCurrentLine.Length - 1) = "     " & mChild.GetValue(0)
                    mCurrentTextLineLength += mCurrentLine(mCurrentLine.Length - 1).Length + 2

                    For Each mGrandChild As DevExpress.XtraTreeList.Nodes.TreeListNode In mChild.Nodes
                        ReDim Preserve mCurrentLine(mCurrentLine.Length)
                        mCurrentLine(mCurrentLine.Length - 1) = "          " & mGrandChild.GetValue(0)
                        mCurrentTextLineLength += mCurrentLine(mCurrentLine.Length - 1).Length + 2
                    Next

                Next

            Next

            ' With an empty tree the capacity is 0 and nothing is written, so the length check
            ' below skips the print dialog.
            ps = New IO.MemoryStream(mCurrentTextLineLength)
            sw = New IO.StreamWriter(ps)

            If mCurrentLine IsNot Nothing Then
                For i As Integer = 0 To mCurrentLine.Length - 1
                    sw.WriteLine(mCurrentLine(i))
                Next
            End If
            sw.Flush()

            ' Rewinds after writing so the reader starts from the first line rather than the end
            ' of the stream.
            ps.Position = 0

            streamToPrint = New IO.StreamReader(ps)
            If streamToPrint.BaseStream.Length > 0 Then

                Dim pdresult As DialogResult
                pdresult = PrintDialog1.ShowDialog()
                If pdresult = System.Windows.Forms.DialogResult.OK Then
                    ' Print raises PrintPage for each page before it returns, so the streams are
                    ' still open while pd_PrintPage reads them.
                    pd.Print()
                End If

            End If

            sw.Close()
            ps.Close()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmClientList).GetMethod("bbiPrint_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
            Throw

        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmClientList).GetMethod("bbiPrint_ItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), methodTimer.ElapsedMilliseconds, "Division Dashboard.Client List")
        End Try

    End Sub

    ''' <summary>
    ''' Draws as many lines as fit inside the margins, then asks for another page if the stream
    ''' still has text. For example, a margin height of 900 with a font height of 16.5 gives 54.54
    ''' lines per page. The loop runs while count is below that, so counts 0 to 54 draw 55 lines,
    ''' the last at top plus 891.
    ''' </summary>
    Private Sub pd_PrintPage(sender As Object, ev As Printing.PrintPageEventArgs)

        LoggingService.MethodTimeLogger.Enter(GetType(frmClientList).GetMethod("pd_PrintPage", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.Drawing.Printing.PrintPageEventArgs)}, Nothing), "Division Dashboard.Client List", New Object() {sender, ev}, False)
        Dim methodTimer = Stopwatch.StartNew()

        Try

            Dim linesPerPage As Decimal = 0
            Dim yPos As Decimal = 0
            Dim count As Integer = 0
            Dim leftMargin As Decimal = ev.MarginBounds.Left
            Dim topMargin As Decimal = ev.MarginBounds.Top
            Dim line As String = Nothing

            linesPerPage = ev.MarginBounds.Height / printFont.GetHeight(ev.Graphics)

            While count < linesPerPage

                ' Reading continues from the shared reader's current position, so a second page
                ' picks up the line after the last one drawn on the first.
                line = streamToPrint.ReadLine()

                If line Is Nothing Then
                    Exit While
                End If

                ' Each line's position comes from its index on this page, so the y position
                ' restarts at the top margin on every page.
                yPos = topMargin + count * printFont.GetHeight(ev.Graphics)

                ev.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, leftMargin, yPos, New System.Drawing.StringFormat())
                count += 1
            End While

            ' line holds the last value read. If it is not Nothing, the loop stopped because the
            ' page was full rather than because the text ran out, so another page is requested
            ' when more text remains in the stream.
            If line IsNot Nothing AndAlso streamToPrint.Peek() <> -1 Then
                ev.HasMorePages = True
            Else
                ev.HasMorePages = False
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmClientList).GetMethod("pd_PrintPage", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.Drawing.Printing.PrintPageEventArgs)}, Nothing), ex)
            Throw

        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmClientList).GetMethod("pd_PrintPage", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.Drawing.Printing.PrintPageEventArgs)}, Nothing), methodTimer.ElapsedMilliseconds, "Division Dashboard.Client List")
        End Try

    End Sub

    ''' <summary>
    ''' Expands the main form's selected node and searches only its direct children. It looks for a
    ''' Client tag whose Name matches, or a client DataItemObject whose row's ClientName matches,
    ''' the text of the node double-clicked here. The first match becomes the main form's selection.
    ''' With no match, only the expansion happens. A group node's text is compared the same way as a
    ''' client's.
    ''' </summary>
    Private Sub tcMain_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles tcMain.MouseDoubleClick

        LoggingService.MethodTimeLogger.Enter(GetType(frmClientList).GetMethod("tcMain_MouseDoubleClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.Windows.Forms.MouseEventArgs)}, Nothing), "Division Dashboard.Client List", New Object() {sender, e}, False)
        Dim methodTimer = Stopwatch.StartNew()

        Try

            ' Nothing is done when this tree has no selected node.
            If tcMain.SelectedNode Is Nothing Then Exit Sub
            fMain.SelectedNode.Expanded = True
            For Each ctl As DevExpress.XtraTreeList.Nodes.TreeListNode In fMain.SelectedNode.Nodes
                ' GetValue returns an Object, so the text is compared with the late-bound equals.
                If TypeOf ctl.Tag Is Common_Objects.Client AndAlso CType(ctl.Tag, Common_Objects.Client).Name = tcMain.SelectedNode.GetValue(0) Then
                    fMain.SelectedNode = ctl
                    Exit For
                ElseIf TypeOf ctl.Tag Is Common_Objects.DataItemObject AndAlso CType(ctl.Tag, Common_Objects.DataItemObject).DataItemType = Common_Objects.DataItemObject.DataItemTypes.Client AndAlso CType(ctl.Tag, Common_Objects.DataItemObject).MyDataRow("ClientName") = tcMain.SelectedNode.GetValue(0) Then
                    fMain.SelectedNode = ctl
                    Exit For
                End If
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmClientList).GetMethod("tcMain_MouseDoubleClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.Windows.Forms.MouseEventArgs)}, Nothing), ex)
            Throw

        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmClientList).GetMethod("tcMain_MouseDoubleClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.Windows.Forms.MouseEventArgs)}, Nothing), methodTimer.ElapsedMilliseconds, "Division Dashboard.Client List")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the tree and then sets the caption for the chosen grouping. The rebuild reads
    ''' bbiSOrt.ItemIndex while the caption uses e.Index. An index outside 0 to 3 leaves the caption
    ''' unchanged.
    ''' </summary>
    Private Sub BarListItem1_ListItemClick(sender As Object, e As DevExpress.XtraBars.ListItemClickEventArgs) Handles bbiSOrt.ListItemClick

        LoggingService.MethodTimeLogger.Enter(GetType(frmClientList).GetMethod("BarListItem1_ListItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(DevExpress.XtraBars.ListItemClickEventArgs)}, Nothing), "Division Dashboard.Client List", New Object() {sender, e}, False)
        Dim methodTimer = Stopwatch.StartNew()

        Try

            LoadTreeView()

            Select Case e.Index
                Case 0
                    bbiSOrt.Caption = "<none>"
                Case 1
                    bbiSOrt.Caption = "Division Only"
                Case 2
                    bbiSOrt.Caption = "Division and Manager"
                Case 3
                    bbiSOrt.Caption = "Manager Only"
                Case Else
            End Select

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmClientList).GetMethod("BarListItem1_ListItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(DevExpress.XtraBars.ListItemClickEventArgs)}, Nothing), ex)
            Throw

        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmClientList).GetMethod("BarListItem1_ListItemClick", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(DevExpress.XtraBars.ListItemClickEventArgs)}, Nothing), methodTimer.ElapsedMilliseconds, "Division Dashboard.Client List")
        End Try

    End Sub

End Class
