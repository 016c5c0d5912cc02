' Holds a lazily created shared data-access object, a COM release helper and a font list, plus the
' code that builds the list of available reports and loads it into a grid. LoadReportListShallow
' gathers built-in reports according to several flags and the CustomerID, then appends
' user-defined reports with negated IDs. Either LoadReportsDataGrid overload then applies disabled
' flags and display orders from two stored-procedure result sets, sorts with ReportSorter and
' fills the grid. Grid calls go through the _THREADSAFE helpers, which marshal through the module
' field mParentForm, so each load sets that field before it touches the grid.
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.Enums
Imports ControlsLib
Imports System.Windows.Forms
Imports System.ComponentModel
Imports SharedObjects
Partial Public Module Globals


    ''' <summary>
    ''' Backing field for DT. It stays Nothing until DT is first read or assigned, and KillDT
    ''' returns it to Nothing so that the next read builds a fresh object.
    ''' </summary>
    Private gDT As CaliberData.Data
    ''' <summary>
    ''' Form whose Invoke the _THREADSAFE helpers call when a grid is touched off its UI thread. It
    ''' is typed Object, so Invoke is resolved late. Each LoadReportsDataGrid call overwrites it
    ''' with its frm argument, and the helpers use whichever form was stored last.
    ''' </summary>
    Private mParentForm As Object
    ''' <summary>
    ''' Set only by the DT getter when it creates a new Data object, using IsCaliberExpress(True);
    ''' assigning DT through its setter leaves this flag unchanged. LoadReportListShallow reads it
    ''' to drop two whole groups of reports, so DT must have been read at least once before the list
    ''' is built. Both LoadReportsDataGrid overloads ensure this when they read DT.ConnectionString.
    ''' </summary>
    Public gCaliberExpress As Boolean = False
    Public Property DT As CaliberData.Data
        Get
            ' Lazy creation: the first read, and the first read after KillDT, builds the object
            ' and refreshes gCaliberExpress in the same step.
            If gDT Is Nothing Then
                gDT = New CaliberData.Data
                gCaliberExpress = gDT.IsCaliberExpress(True)
            End If
            Return gDT
        End Get
        Set(value As CaliberData.Data)
            ' Stores the caller's object as given. gCaliberExpress keeps its previous value, and a
            ' later KillDT disposes this object.
            gDT = value
        End Set
    End Property

    ''' <summary>
    ''' Disposes the shared object and clears the field so that the next DT read creates a new one
    ''' and re-evaluates gCaliberExpress. Calling it while the field is already Nothing does
    ''' nothing.
    ''' </summary>
    Public Sub KillDT()
        If Not gDT Is Nothing Then
            gDT.Dispose()
            gDT = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Decrements the runtime-callable wrapper count of a COM object with Marshal.ReleaseComObject.
    ''' Any exception, such as the ArgumentException raised when obj is not a COM object, is
    ''' swallowed, and GCwrap.Collect runs in Finally on every path. Because obj is ByVal, setting
    ''' it to Nothing clears only this local copy; the caller's variable still refers to the
    ''' wrapper.
    ''' </summary>
    Public Sub releaseObject(ByVal obj As Object)
        Try
            If Not (obj Is Nothing) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            End If
            obj = Nothing
        Catch ex As System.Exception
            obj = Nothing
        Finally
            GCwrap.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the combo's items with a fixed list of lowercase font family names, in the order
    ''' written. Nothing here checks whether a font is installed, so a chosen name may not match any
    ''' font on the machine.
    ''' </summary>
    Public Sub LoadFonts(ByRef cbo As ControlsLib.BMComboBox)
        cbo.Items.Clear()
        cbo.Items.Add("algerian")
        cbo.Items.Add("amaze")
        cbo.Items.Add("arial")
        cbo.Items.Add("arial black")
        cbo.Items.Add("balthazar")
        cbo.Items.Add("bart")
        cbo.Items.Add("bimini")
        cbo.Items.Add("book antiqua")
        cbo.Items.Add("bookman old style")
        cbo.Items.Add("braggadocio")
        cbo.Items.Add("britannic bold")
        cbo.Items.Add("brush script mt")
        cbo.Items.Add("century gothic")
        cbo.Items.Add("century schoolbook")
        cbo.Items.Add("chasm")
        cbo.Items.Add("chicago")
        cbo.Items.Add("colonna mt")
        cbo.Items.Add("comic sans ms")
        cbo.Items.Add("commercialscript bt")
        cbo.Items.Add("coolsville")
        cbo.Items.Add("courier")
        cbo.Items.Add("courier new")
        cbo.Items.Add("cursive")
        cbo.Items.Add("dayton")
        cbo.Items.Add("desdemona")
        cbo.Items.Add("fantasy")
        cbo.Items.Add("flat brush")
        cbo.Items.Add("footlight mt light")
        cbo.Items.Add("futurablack bt")
        cbo.Items.Add("futuralight bt")
        cbo.Items.Add("garamond")
        cbo.Items.Add("gaze")
        cbo.Items.Add("geneva")
        cbo.Items.Add("georgia")
        cbo.Items.Add("geotype tt")
        cbo.Items.Add("helterskelter")
        cbo.Items.Add("helvetica")
        cbo.Items.Add("herman")
        cbo.Items.Add("highlight let")
        cbo.Items.Add("impact")
        cbo.Items.Add("jester")
        cbo.Items.Add("joan")
        cbo.Items.Add("john handy let")
        cbo.Items.Add("jokerman let")
        cbo.Items.Add("kelt")
        cbo.Items.Add("kids")
        cbo.Items.Add("kino mt")
        cbo.Items.Add("la bamba let")
        cbo.Items.Add("lithograph")
        cbo.Items.Add("lucida console")
        cbo.Items.Add("map symbols")
        cbo.Items.Add("marlett")
        cbo.Items.Add("matteroffact")
        cbo.Items.Add("matisse itc")
        cbo.Items.Add("matura mt script capitals")
        cbo.Items.Add("mekanik let")
        cbo.Items.Add("monaco")
        cbo.Items.Add("monospace")
        cbo.Items.Add("monotype sorts")
        cbo.Items.Add("ms linedraw")
        cbo.Items.Add("new york")
        cbo.Items.Add("orange let")
        cbo.Items.Add("palatino")
        cbo.Items.Add("playbill")
        cbo.Items.Add("pump demi bold let")
        cbo.Items.Add("puppylike")
        cbo.Items.Add("roland")
        cbo.Items.Add("sans-serif")
        cbo.Items.Add("scripts")
        cbo.Items.Add("scruff let")
        cbo.Items.Add("serif")
        cbo.Items.Add("short hand")
        cbo.Items.Add("signs normal")
        cbo.Items.Add("simplex")
        cbo.Items.Add("simpson")
        cbo.Items.Add("stylus bt")
        cbo.Items.Add("superfrench")
        cbo.Items.Add("surfer")
        cbo.Items.Add("swis721 bt")
        cbo.Items.Add("swis721 blkoul bt")
        cbo.Items.Add("symap")
        cbo.Items.Add("symbol")
        cbo.Items.Add("tahoma")
        cbo.Items.Add("technic")
        cbo.Items.Add("tempus sans itc")
        cbo.Items.Add("terk")
        cbo.Items.Add("times")
        cbo.Items.Add("times new roman")
        cbo.Items.Add("trebuchet ms")
        cbo.Items.Add("trendy")
        cbo.Items.Add("txt")
        cbo.Items.Add("verdana")
        cbo.Items.Add("victorian let")
        cbo.Items.Add("vineta bt")
        cbo.Items.Add("vivian")
        cbo.Items.Add("webdings")
        cbo.Items.Add("wingdings")
        cbo.Items.Add("western")
        cbo.Items.Add("westminster")
        cbo.Items.Add("westwood let")
        cbo.Items.Add("wide latin")
        cbo.Items.Add("zapfellipt bt")
    End Sub

    ''' <summary>
    ''' IComparer for ArrayList.Sort that orders either ReportObj items or DataGridViewRow items by
    ''' display order, and falls back to name only when both orders are zero. Each report loader
    ''' hands it a list of one kind only. Any failure inside a comparison yields 0, so the pair
    ''' counts as equal rather than stopping the sort.
    ''' </summary>
    Private Class ReportSorter
        Implements IComparer

        ''' <summary>
        ''' Chooses the comparison by runtime type. The first test checks x for ReportObj and,
        ''' failing that, checks y for DataGridViewRow. When no type matches, rslt keeps its default
        ''' of 0 and the two items compare as equal.
        ''' </summary>
        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Dim rslt As Integer
            Dim xRO As Boolean = False
            Dim xDGR As Boolean = False
            If Not x Is Nothing Then
                If TypeOf x Is ReportObj Then
                    xRO = True
                ElseIf TypeOf y Is DataGridViewRow Then
                    xDGR = True
                End If
            End If
            ' Reached when x is Nothing or matched neither test above, so a null x still gets a
            ' comparison chosen from the type of y.
            If Not xRO And Not xDGR Then
                If Not y Is Nothing Then
                    If TypeOf y Is ReportObj Then
                        xRO = True
                    ElseIf TypeOf y Is DataGridViewRow Then
                        xDGR = True
                    End If
                End If
            End If
            If xRO Then
                rslt = SortRO(x, y)
            ElseIf xDGR Then
                rslt = SortDGR(x, y)
            End If
            Return rslt
        End Function

        ''' <summary>
        ''' Reads a display order and a name for each side. A UserReportDefinition tag supplies
        ''' both. Any other non-null tag, such as the boxed integer order stored by the
        ''' DJDataGridView loader, leaves them to the ReportObj's DisplayOrder and Name. A null tag
        ''' uses DisplayOrder and ToString. Cast failures, for example an argument that is not a
        ''' ReportObj, land in the Catch and return 0.
        ''' </summary>
        Private Function SortRO(ByVal x As Object, ByVal y As Object) As Integer
            Try
                Dim ro1 As ReportObj = CType(x, ReportObj)
                Dim ro2 As ReportObj = CType(y, ReportObj)
                Dim i As Integer = 0
                Dim i2 As Integer = 0
                Dim name As String = ""
                Dim name2 As String = ""

                If Not ro1.Tag Is Nothing Then
                    If TypeOf ro1.Tag Is UserReportDefinition Then
                        i = CType(ro1.Tag, UserReportDefinition).DisplayOrder
                        name = CType(ro1.Tag, UserReportDefinition).ReportName
                    Else
                        i = ro1.DisplayOrder
                        If TypeOf (ro1) Is ReportObj Then
                            name = ro1.Name
                        Else
                            name = ro1.ToString
                        End If
                    End If
                Else
                    i = ro1.DisplayOrder
                    name = ro1.ToString
                End If
                If Not ro2.Tag Is Nothing Then
                    If TypeOf ro2.Tag Is UserReportDefinition Then
                        i2 = CType(ro2.Tag, UserReportDefinition).DisplayOrder
                        name2 = CType(ro2.Tag, UserReportDefinition).ReportName
                    Else
                        i2 = ro2.DisplayOrder
                        i = ro1.DisplayOrder
                        If TypeOf (ro1) Is ReportObj Then
                            name2 = ro2.Name
                        Else
                            name2 = ro2.ToString
                        End If
                    End If
                Else
                    i2 = ro2.DisplayOrder
                    name2 = ro2.ToString
                End If
                ' Ordering rule shared with SortDGR: the names are compared only when both orders
                ' are 0. Otherwise the numbers decide, so an order of 0 sorts ahead of any
                ' positive order; for example, 0 against 4 returns -1. Equal non-zero orders
                ' return 0 without looking at names, and ArrayList.Sort is not stable, so such
                ' ties may come out in any order.
                If i = 0 And i2 = 0 Then
                    ' String.Compare is culture-sensitive and case-sensitive. Example: both orders
                    ' are 0 and the names are Balance Sheet and AP Aging Report; the result is
                    ' positive, so AP Aging Report is placed first.
                    Return System.String.Compare(name, name2)
                ElseIf i > i2 Then
                    Return 1
                ElseIf i < i2 Then
                    Return -1
                End If
                Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Row counterpart of SortRO. A row's Tag is either the UserReportDefinition itself, which
        ''' gives DisplayOrder and ReportName, or a ComboObj whose Tag has been overwritten with the
        ''' integer display order and whose Text gives the name. A Tag of any other type, a null
        ''' Tag, or a ComboObj Tag that CInt cannot convert raises an exception, which is caught and
        ''' returns 0.
        ''' </summary>
        Private Function SortDGR(ByVal x As Object, ByVal y As Object) As Integer
            Try
                Dim i, i2 As Integer
                Dim name, name2 As String
                i = 0 : i2 = 0
                name = "" : name2 = ""
                Dim drg As DataGridViewRow = CType(x, DataGridViewRow)
                Dim drg2 As DataGridViewRow = CType(y, DataGridViewRow)
                If TypeOf drg.Tag Is UserReportDefinition Then
                    i = CType(drg.Tag, UserReportDefinition).DisplayOrder
                    name = CType(drg.Tag, UserReportDefinition).ReportName
                Else
                    ' Relies on LoadReportsDataGrid having stored the display order in
                    ' ComboObj.Tag before sorting. Before that step, this value is whatever the
                    ' ComboObj constructor stored.
                    i = CInt(CType(drg.Tag, SharedObjects.ComboObj).Tag)
                    name = CType(drg.Tag, SharedObjects.ComboObj).Text
                End If
                If TypeOf drg2.Tag Is UserReportDefinition Then
                    i2 = CType(drg2.Tag, UserReportDefinition).DisplayOrder
                    name2 = CType(drg2.Tag, UserReportDefinition).ReportName
                Else
                    i2 = CInt(CType(drg2.Tag, SharedObjects.ComboObj).Tag)
                    name2 = CType(drg2.Tag, SharedObjects.ComboObj).Text
                End If
                ' Same rule as SortRO: names break the tie only when both orders are 0. For
                ' example, orders 2 and 5 return -1 whatever the names are.
                If i = 0 And i2 = 0 Then
                    Return System.String.Compare(name, name2)
                ElseIf i > i2 Then
                    Return 1
                ElseIf i < i2 Then
                    Return -1
                End If
                Return 0
            Catch ex As Exception
                Return 0
            End Try
        End Function

    End Class

    ''' <summary>
    ''' Fills a DJDataGridView with the visible reports in display order, and can run on a
    ''' BackgroundWorker thread. All grid access goes through the _THREADSAFE helpers, which marshal
    ''' to the UI thread through frm. A pending cancellation returns early and leaves the grid
    ''' partly filled. Any exception is shown in a message, and the grid keeps whatever was loaded so far.
    ''' </summary>
    Public Sub LoadReportsDataGrid(ByRef frm As Object, ByRef bwLoad As BackgroundWorker, ByRef dgMain As DJDataGridView, ByVal UseCaliberWeb2 As Boolean, ByVal CustomerID As String, ByVal iClientID As Integer, ByVal bcorp As Boolean)
        Try
            ' Opens a separate data object from DT's connection string, URL and connection type,
            ' so the background work does not use the shared gDT object. Reading DT here also
            ' creates it on first use, which sets gCaliberExpress before LoadReportListShallow
            ' reads it. The Using block disposes this object on every exit, including the early
            ' Returns and Exit Subs.
            Using ldt As New CaliberData.Data(DT.ConnectionString, DT.URL, DT.ConnectionType)
            Dim strError As String = ""
            Dim ds As New DataSet
            Dim arReports As New ArrayList
            Dim strSQL As String = ""
            ' Must come before the first _THREADSAFE call, because those helpers invoke through
            ' mParentForm when they are called off the UI thread.
            mParentForm = frm
            ClearDJDGRows_THREADSAFE(dgMain)

            ' Fills arReports with built-in ReportObj items and with user definitions, which have
            ' negative IDs and carry their UserReportDefinition in Tag. Report groups are passed
            ' as False. If its first query fails, it shows a message and returns with the list
            ' unchanged, and this method carries on with that list.
            LoadReportListShallow(bwLoad, arReports, UseCaliberWeb2, CustomerID, iClientID, ldt, False, bcorp)
            ' Every cancellation check returns without a message and leaves the grid as far as it
            ' has got; the Using block still disposes ldt.
            If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return

            ' Loads the per-user settings for the current user's RefID into table ClientReports.
            ' These rows are applied after the master rows, so they take precedence.
            strSQL = "EXEC LoadUserReports " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)
            ' On failure the error text is shown, and the method ends with the grid already
            ' cleared and no rows built.
            If Not ldt.SelectFillDataset(strSQL, "ClientReports", ds, strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return

            ' Master settings are fetched with 0 as the argument into table MasterClientReports.
            ' Both tables are read through their ReportID, Disabled and DisplayOrder columns.
            strSQL = "EXEC LoadClientReports " & xNullFunctions.iNull(0, 1)
            If Not ldt.SelectFillDataset(strSQL, "MasterClientReports", ds, strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            ' Reports to leave out of the grid. A report can be added more than once, which does
            ' no harm because only Contains is used on this list.
            Dim arExclude As New ArrayList
            For Each r As ReportObj In arReports
                If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return
                ' User-defined report: its settings rows are found by the definition's own ID. The
                ' order becomes the DisplayOrder of the last matching master row, then of the last
                ' matching user row if there is one. A Disabled row in either table excludes the
                ' report, and once the master table excludes it the user rows are not read.
                ' Example: a master row with order 5 and a user row with order 2 give 2; no rows
                ' at all leave 0.
                If TypeOf r.Tag Is UserReportDefinition Then
                    Dim i As Integer = 0
                    For Each drg As DataRow In ds.Tables("MasterClientReports").Select("ReportID = " & CType(r.Tag, UserReportDefinition).ID)
                        If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return
                        Dim b As Boolean = xNullFunctions.bNull(drg("Disabled"))
                        If b Then
                            arExclude.Add(r)
                        End If
                        i = xNullFunctions.iNull(drg("DisplayOrder"))
                    Next
                    If Not arExclude.Contains(r) Then
                        For Each drg As DataRow In ds.Tables("ClientReports").Select("ReportID = " & CType(r.Tag, UserReportDefinition).ID)
                            If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return
                            i = xNullFunctions.iNull(drg("DisplayOrder"))
                            Dim b As Boolean = xNullFunctions.bNull(drg("Disabled"))
                            If b Then
                                arExclude.Add(r)
                            End If
                        Next
                    End If
                    ' Writes the order to both the definition and the ReportObj, so SortRO sees it
                    ' whichever field it reads.
                    CType(r.Tag, UserReportDefinition).DisplayOrder = i
                    r.DisplayOrder = i

                Else
                    Dim i As Integer = 0
                    ' Built-in report: the lookup negates its ID, so built-in report 7 is matched
                    ' against rows with ReportID = -7. This keeps it apart from a user definition
                    ' whose own ID is 7.
                    For Each drg As DataRow In ds.Tables("MasterClientReports").Select("ReportID = " & xNullFunctions.iNull(r.ReportID * -1, 1))
                        If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return
                        Dim b As Boolean = xNullFunctions.bNull(drg("Disabled"))
                        If b Then
                            arExclude.Add(r)
                        End If
                        i = xNullFunctions.iNull(drg("DisplayOrder"))
                    Next
                    If Not arExclude.Contains(r) Then
                        For Each drg As DataRow In ds.Tables("ClientReports").Select("ReportID = " & xNullFunctions.iNull(r.ReportID * -1, 1))
                            If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return
                            i = xNullFunctions.iNull(drg("DisplayOrder"))
                            Dim b As Boolean = xNullFunctions.bNull(drg("Disabled"))
                            If b Then
                                arExclude.Add(r)
                            End If
                        Next
                    End If
                    ' The tag becomes the boxed integer order. Because it is no longer a
                    ' UserReportDefinition, SortRO reads DisplayOrder and Name for this item, and
                    ' the row tag set below is the ComboObj.
                    r.Tag = i
                    r.DisplayOrder = i
                End If
            Next

            ' Sorts by the orders just assigned, comparing names only between reports whose orders
            ' are both 0. Excluded reports are sorted too and are skipped in the next loop.
            arReports.Sort(New ReportSorter)


            Dim drgr As New DJDataGridViewRow
            Dim arAdds As New ArrayList
            For Each r As ReportObj In arReports
                If Not arExclude.Contains(r) Then
                    If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return
                    drgr = New DJDataGridViewRow
                    ' The ComboObj is built from the report's ID, name and description; its
                    ' ToString and Tag text become the row's two cell values.
                    Dim c As New SharedObjects.ComboObj(r.ReportID, r.Name, r.Description)
                    ' Builds the row's cells against dgMain's columns, marshalled to the UI thread
                    ' when needed.
                    CreateDJDGRow_THREADSAFE(dgMain, drgr, New Object() {c.ToString, c.Tag.ToString})
                    ' User-defined rows keep the UserReportDefinition as their tag; built-in rows
                    ' carry the ComboObj, which is the pair of tag types that SortDGR accepts.
                    If TypeOf r.Tag Is UserReportDefinition Then
                        drgr.Tag = r.Tag
                    Else
                        drgr.Tag = c
                    End If
                    arAdds.Add(drgr)
                End If
            Next

            ' The integer count is used as a Boolean, so any non-zero count selects the first
            ' entry of AllRows.
            If dgMain.AllRows.Count Then
                SelectDJDGRow_THREADSAFE(dgMain, dgMain.AllRows(0))
            End If
            End Using
        Catch ex As Exception
            ' Any exception from loading, sorting or grid updates ends the load with a message
            ' box; whatever was already done to the grid stays as it is.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' DataGridView counterpart of the loader above, with a report-groups flag passed through to
    ''' LoadReportListShallow. Unlike the DJDataGridView version, it builds a row for every report
    ''' first. It then works out exclusions and display orders on the rows, removes the excluded
    ''' rows, sorts them with SortDGR and adds them to the grid one by one. Cancellation returns
    ''' early at similar checkpoints, and any exception is shown in a message.
    ''' </summary>
    Public Sub LoadReportsDataGrid(ByRef frm As Object, ByRef bwLoad As BackgroundWorker, ByRef dgMain As DataGridView, ByVal UseCaliberWeb2 As Boolean, ByVal CustomerID As String, ByVal iClientID As Integer, ByVal bReportGroups As Boolean, ByVal bcorp As Boolean)
        Try
            ' Private data object built from DT's settings and disposed by Using on every exit;
            ' the DT read also sets gCaliberExpress on first use.
            Using ldt As New CaliberData.Data(DT.ConnectionString, DT.URL, DT.ConnectionType)
            Dim strError As String = ""
            Dim ds As New DataSet
            Dim arReports As New ArrayList
            Dim strSQL As String = ""
            Dim drgR As DataGridViewRow
            mParentForm = frm
            ' Runs only after mParentForm is set, because off the UI thread the clear is invoked
            ' through that form.
            ClearDGRows_THREADSAFE(dgMain)

            LoadReportListShallow(bwLoad, arReports, UseCaliberWeb2, CustomerID, iClientID, ldt, bReportGroups, bcorp)

            ' The budget evaluation and CalPay reports are never listed in this grid, whatever the settings tables
            ' hold.
            Dim excl As New List(Of ReportTypes)
            excl.Add(ReportTypes.BudgetEvaluationReport)
            excl.Add(ReportTypes.CalPayReport)

            ' Walks backwards so that removing an item never shifts an entry that has not been
            ' visited yet. ReportID is compared with the ReportTypes values, and Remove takes out
            ' the first list entry equal to rpt.
            For i As Integer = arReports.Count - 1 To 0 Step -1
                Dim rpt As ReportObj = arReports(i)
                If excl.Contains(rpt.ReportID) Then
                    arReports.Remove(rpt)
                End If
            Next

            If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return
            ' Same two settings queries as the other overload: per-user rows go into ClientReports
            ' and master rows, fetched with argument 0, go into MasterClientReports.
            strSQL = "EXEC LoadUserReports " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)

            ' A failed query shows the error and stops; at this point the grid has been cleared
            ' and no rows have been added.
            If Not ldt.SelectFillDataset(strSQL, "ClientReports", ds, strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return

            strSQL = "EXEC LoadClientReports " & xNullFunctions.iNull(0, 1)
            If Not ldt.SelectFillDataset(strSQL, "MasterClientReports", ds, strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            drgR = New DataGridViewRow
            Dim arAdds As New ArrayList
            ' Creates one unattached row per report, in list order. The cells are built against
            ' dgMain's columns, but the rows reach the grid only in the final loop.
            For Each r As ReportObj In arReports
                If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return
                drgR = New DataGridViewRow
                Dim c As New SharedObjects.ComboObj(r.ReportID, r.Name, r.Description)
                CreateDGRow_THREADSAFE(dgMain, drgR, New Object() {c.ToString, c.Tag.ToString})
                If TypeOf r.Tag Is UserReportDefinition Then
                    drgR.Tag = r.Tag
                Else
                    ' Built-in rows carry the ComboObj, whose Tag is later replaced by the display
                    ' order that SortDGR reads.
                    drgR.Tag = c
                End If
                arAdds.Add(drgR)
            Next

            Dim arExclude As New ArrayList
            For Each drgR In arAdds
                If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return
                ' Same rules as the DJDataGridView loader. The last matching master row sets the
                ' order, and a Disabled master row excludes the row and skips the user rows.
                ' Otherwise the last matching user row overrides the order and can also exclude
                ' the row. Example: a master order of 3 with no user row gives 3.
                If TypeOf drgR.Tag Is UserReportDefinition Then
                    Dim i As Integer = 0
                    For Each drg As DataRow In ds.Tables("MasterClientReports").Select("ReportID = " & CType(drgR.Tag, UserReportDefinition).ID)
                        If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return
                        Dim b As Boolean = xNullFunctions.bNull(drg("Disabled"))
                        If b Then
                            arExclude.Add(drgR)
                        End If
                        i = xNullFunctions.iNull(drg("DisplayOrder"))
                    Next
                    If Not arExclude.Contains(drgR) Then
                        For Each drg As DataRow In ds.Tables("ClientReports").Select("ReportID = " & CType(drgR.Tag, UserReportDefinition).ID)
                            If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return
                            i = xNullFunctions.iNull(drg("DisplayOrder"))
                            Dim b As Boolean = xNullFunctions.bNull(drg("Disabled"))
                            If b Then
                                arExclude.Add(drgR)
                            End If
                        Next
                    End If

                    CType(drgR.Tag, UserReportDefinition).DisplayOrder = i
                Else
                    Dim i As Integer = 0
                    ' The ComboObj's ID is negated for the lookup, just as the other overload
                    ' negates ReportID, so built-in rows match settings rows with a negative
                    ' ReportID.
                    For Each drg As DataRow In ds.Tables("MasterClientReports").Select("ReportID = " & xNullFunctions.iNull(CType(drgR.Tag, SharedObjects.ComboObj).ID * -1, 1))
                        If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return
                        Dim b As Boolean = xNullFunctions.bNull(drg("Disabled"))
                        If b Then
                            arExclude.Add(drgR)
                        End If
                        i = xNullFunctions.iNull(drg("DisplayOrder"))
                    Next
                    If Not arExclude.Contains(drgR) Then
                        For Each drg As DataRow In ds.Tables("ClientReports").Select("ReportID = " & xNullFunctions.iNull(CType(drgR.Tag, SharedObjects.ComboObj).ID * -1, 1))
                            If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return
                            i = xNullFunctions.iNull(drg("DisplayOrder"))
                            Dim b As Boolean = xNullFunctions.bNull(drg("Disabled"))
                            If b Then
                                arExclude.Add(drgR)
                            End If
                        Next
                    End If
                    ' Overwrites the ComboObj's Tag with the integer order, which SortDGR reads
                    ' with CInt. The cell text built earlier from the old Tag stays as it was.
                    CType(drgR.Tag, SharedObjects.ComboObj).Tag = i
                End If
            Next
            ' ArrayList.Remove drops the first matching row and does nothing if the row is already
            ' gone, so a row listed twice in arExclude does no harm.
            For Each drg As DataGridViewRow In arExclude
                If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return
                arAdds.Remove(drg)
            Next

            ' The list holds rows rather than ReportObj items, so ReportSorter routes each pair to
            ' SortDGR.
            arAdds.Sort(New ReportSorter)

            For Each drg As DataGridViewRow In arAdds
                If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return
                ' Adds each kept row on the UI thread in sorted order. A cancellation partway
                ' through leaves the grid holding the rows added so far.
                AddDGRow_THREADSAFE(dgMain, drg)
            Next
            ' Selects the first cell of the first row when any row exists.
            If dgMain.Rows.Count Then
                SelectDGRow_THREADSAFE(dgMain, dgMain.Rows(0))
            End If
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Appends to arReports the reports that the current settings allow, creating the list if it is
    ''' Nothing; because the parameter is ByRef, the caller receives the new list. Built-in entries
    ''' come from fixed ID, name and description triples, gated by bcorp, gCaliberExpress,
    ''' UseCaliberWeb2 and CustomerID. Outside the corporate branch, every row of the UDR result
    ''' then becomes a user-defined entry.
    ''' </summary>
    Public Sub LoadReportListShallow(ByRef bwLoad As BackgroundWorker, ByRef arReports As ArrayList, ByVal UseCaliberWeb2 As Boolean, ByVal CustomerID As String, ByVal iClientID As Integer, ByVal ldt As CaliberData.Data, ByVal bReportGroups As Boolean, ByVal bcorp As Boolean)
        Dim strErr As String = ""
        Dim ds As New DataSet
        Dim r As ReportObj
        If arReports Is Nothing Then arReports = New ArrayList
        ' The user definitions are queried before any built-in entry is added, so a failure shows
        ' a message and returns with arReports untouched. The result is held in table UDR until
        ' the final loop.
        If Not ldt.SelectFill("EXEC [LoadUserReportDefinitionsShort]", "UDR", ds, strErr) Then
            MsgBox(strErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' Corporate mode adds a fixed set of accounting, AP and budget reports and then exits, so
        ' none of the entries below are added, including the UDR user definitions.
        If bcorp Then
            ' Corporate Reports
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(182, "Corporate Accounting AR Aging Report", "Corporate Accounting AR Aging Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(2, "Balance Sheet", "Base Balance Sheet Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(31, "Balance Sheet Comparison", "Balance Sheet Comparison Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(3, "Balance Sheet - By CC", "Base Balance Sheet by Cost Center Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(11, "General Ledger Report", "Base General Ledger Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(45, "General Ledger Report by CC", "Base General Ledger by CC Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(67, "General Ledger Report - Basic", "Base General Ledger Report - Basic")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(68, "General Ledger Report - Basic by CC", "Base General Ledger Report - Basic by CC")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(25, "General Ledger Trial Balance Report", "General Ledger Trial Balance Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(56, "General Ledger Trial Balance Report by CC", "General Ledger Trial Balance Report by CC")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(36, "Income Statement - Combined", "Base Income Statement Combined Cost Centers")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(4, "Income Statement - Cost Center", "Base Income Statement by Cost Center")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(37, "Income Statement - Trend", "Base Income Statement Trend Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(128, "Income Statement - Trend by Period", "Base Income Statement Trend by Period")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                ' Three entries share one check, so they are added or skipped together.
                r = New ReportObj(32, "Income Statement - Prior Year Comparison", "Income Statement - Prior Year Comparison")
                arReports.Add(r)

                r = New ReportObj(174, "Income Statement - Prior Year Comparison - Combined", "Income Statement - Prior Year Comparison - Combined")
                arReports.Add(r)

                r = New ReportObj(171, "Income Statement - Prior Year Comparison by CC", "Income Statement - Prior Year Comparison by CC")
                arReports.Add(r)

            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(127, "Income Statement - Yearly Comparison", "Income Statement - Yearly Comparison")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(149, "Income Statement - Yearly Comparison Summary", "Income Statement - Yearly Comparison Summary")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(181, "AP Vendors Report", "AP Vendors Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(7, "AP Aging Report", "Base AP Aging Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(30, "AP Distribution Report", "AP Distribution Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(179, "AP Distribution Reclass Report", "AP Distribution Reclass Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(124, "Bank Reconciliation Report", "Bank Reconciliation Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(121, "Budget Comparison 12 Months", "Budget Comparison 12 Months")
                arReports.Add(r)
            End If
            ' The budget comparison, summary and board packet entries share one check.
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(14, "Budget Comparison Report", "Budget Comparison Report")
                arReports.Add(r)
                r = New ReportObj(148, "Budget Comparison Summary Report", "Budget Comparison Summary Report")
                arReports.Add(r)
                r = New ReportObj(185, "Board Packet Report", "Board Packet Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(18, "Budget Comparison Report by CC", "Budget Comparison Report by CC")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(144, "Budget Evaluation Report", "Budget Evaluation Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(176, "Budget Planning Report", "Budget Planning Report")
                arReports.Add(r)

            End If
            ' Ends corporate mode before the general list starts.
            Exit Sub


        End If

        ' General list, first part: these entries are added whatever gCaliberExpress holds.
        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(178, "ACH and CynoVia Scheduled Payment Report", "ACH and CynoVia Scheduled Payment Report")
            arReports.Add(r)
        End If
        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(180, "AP Bank Accounts Report", "AP Bank Accounts Report")
            arReports.Add(r)
        End If
        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(181, "AP Vendors Report", "AP Vendors Report")
            arReports.Add(r)
        End If


        ' A large block that is left out entirely when gCaliberExpress is True. That flag is set
        ' by the DT getter, so its value depends on DT having been created before this runs.
        If Not gCaliberExpress Then

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(0, "AR Aging Report", "Base AR Aging Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(152, "AR Aging Report By Single CC", "Base AR Aging Report By Single CC")
                arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(132, "AR Aging Report by Posting Code", "Base AR Aging Report by Posting Code")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(155, "AR Aging Report by Posting Code And Single CC", "Base AR Aging Report by Posting Code And Single CC")
                arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(1, "AR Aging Report-Detailed", "Base AR Aging Detail Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(153, "AR Aging Report-Detailed By Single CC", "Base AR Aging Detail By Single CC Report")
                arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(73, "AR Aging Report-Detailed by TAcct", "Base AR Aging Detail Report by TAcct")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(154, "AR Aging Report-Detailed by TAcct And Single CC", "Base AR Aging Detail Report by TAcct And Single CC")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(76, "GL all Journals Report", "GL all Journals Report")
                arReports.Add(r)
            End If


            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(20, "AR Aging Detail Report-By Posting Code", "Base AR Aging Detail By Posting Code Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(2, "Balance Sheet", "Base Balance Sheet Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(48, "Balance Sheet (Alternate)", "Base Alternate Balance Sheet Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(31, "Balance Sheet Comparison", "Balance Sheet Comparison Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(3, "Balance Sheet - By CC", "Base Balance Sheet by Cost Center Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(4, "Income Statement - Cost Center", "Base Income Statement by Cost Center")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(36, "Income Statement - Combined", "Base Income Statement Combined Cost Centers")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(37, "Income Statement - Trend", "Base Income Statement Trend Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(128, "Income Statement - Trend by Period", "Base Income Statement Trend by Period")
                arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(32, "Income Statement - Prior Year Comparison", "Income Statement - Prior Year Comparison")
                arReports.Add(r)
                r = New ReportObj(174, "Income Statement - Prior Year Comparison - Combined", "Income Statement - Prior Year Comparison - Combined")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(171, "Income Statement - Prior Year Comparison by CC", "Income Statement - Prior Year Comparison by CC")
                arReports.Add(r)
            End If
            ' These two entries have no cancellation check and are added even when cancellation is
            ' pending.
            r = New ReportObj(127, "Income Statement - Yearly Comparison", "Income Statement - Yearly Comparison")
            arReports.Add(r)
            r = New ReportObj(149, "Income Statement - Yearly Comparison Summary", "Income Statement - Yearly Comparison Summary")
            arReports.Add(r)

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(7, "AP Aging Report", "Base AP Aging Report")
                arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(85, "Bank Balance Summary By Cost Center", "Bank Balance Summary By Cost Center")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(88, "Check Register Report", "Base Check Register Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(161, "Check Register Report for Single Account", "Base Check Register Report for a Single Account")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(50, "Homeowner Activity Report", "Base Homeowner Activity Report")
                ' The entry is built in every case but added only when bcorp is False; many
                ' entries below follow the same pattern.
                If Not bcorp Then arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(150, "Homeowner Activity Report CC", "Base Homeowner Activity Report CC")
                If Not bcorp Then arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(137, "Homeowner Activity Report Detailed", "Base Homeowner Activity Report Detailed")
                If Not bcorp Then arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(151, "Homeowner Activity Report Detailed CC", "Base Homeowner Activity Report Detailed CC")
                If Not bcorp Then arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(120, "Billing Run Verification", "Shows billing record discrepancies")
                If Not bcorp Then arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(138, "CalPay Report", "Shows history of online homeowner payments made via CalPay.")
                If Not bcorp Then arReports.Add(r)
            End If

        End If

        ' The portal usage entry appears only when UseCaliberWeb2 is True.
        If UseCaliberWeb2 Then
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(53, "Caliber Portal Usage Report", "Caliber Portal Usage Report")
                If Not bcorp Then arReports.Add(r)
            End If
        End If

        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(86, "Drive Order List", "Drive Order List")
            If Not bcorp Then arReports.Add(r)
        End If
        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(9, "Homeowner Report", "Base Homeowner Report")
            If Not bcorp Then arReports.Add(r)
        End If

        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(96, "Unit Report", "Base Unit Report")
            If Not bcorp Then arReports.Add(r)
        End If

        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(38, "Tenant Report", "Base Tenant Report")
            If Not bcorp Then arReports.Add(r)
        End If

        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(39, "Emergency Contact Report", "Emergency Contact Report")
            If Not bcorp Then arReports.Add(r)
        End If
        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            ' Added regardless of bcorp, unlike the entries around it.
            r = New ReportObj(119, "Letters Report", "Letters Report")
            arReports.Add(r)
        End If
        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(121, "Budget Comparison 12 Months", "Budget Comparison 12 Months")
            If Not bcorp Then arReports.Add(r)
        End If

        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(40, "Parking Report", "Parking Report")
            If Not bcorp Then arReports.Add(r)
        End If

        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(110, "Exception Report", "Exception Report")
            If Not bcorp Then arReports.Add(r)
        End If

        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(41, "Vehicle Report", "Vehicle Report")
            If Not bcorp Then arReports.Add(r)
        End If

        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(58, "Pass/Badge/Key Report", "Pass/Badge/Key Report")
            If Not bcorp Then arReports.Add(r)
        End If


        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(28, "Homeowner Resale Report", "Homeowner Resale Report")
            If Not bcorp Then arReports.Add(r)
        End If


        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(113, "Mailing Matrix Report", "Mailing Matrix Report")
            If Not bcorp Then arReports.Add(r)
        End If


        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(114, "Unit Photo Report", "Unit Photo Report")
            If Not bcorp Then arReports.Add(r)
        End If


        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(139, "Knowledge Base Detailed Report", "Knowledge Base Detailed Report")
            If Not bcorp Then arReports.Add(r)
        End If

        ' Second block that is dropped when gCaliberExpress is True.
        If Not gCaliberExpress Then

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(10, "Prepaid Report", "Base Prepaid Report")
                arReports.Add(r)
            End If
            ' The annual budget and AR transaction entries have no cancellation check.
            r = New ReportObj(111, "Annual Budget Report", "Annual Budget Report")
            arReports.Add(r)
            r = New ReportObj(112, "AR Transaction Based Report", "AR Transaction Report")
            arReports.Add(r)
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(77, "Prepaid by TAcct Report", "Base Prepaid by TAcct Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(87, "AR Aging/Prepaid Dual Listing", "Base AR Aging/Prepaid Dual Listing")
                arReports.Add(r)
            End If


            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(81, "Rent Roll", "Base Rent Roll Report")
                If Not bcorp Then arReports.Add(r)
            End If
            ' These two rent roll entries are added without a cancellation check, subject only to
            ' bcorp.
            r = New ReportObj(159, "Rent Roll By Cost Center", "Base Rent Roll Report By Cost Center")
            If Not bcorp Then arReports.Add(r)

            r = New ReportObj(90, "Rent Roll Detailed", "Base Rent Roll Detailed Report")
            If Not bcorp Then arReports.Add(r)
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(160, "Rent Roll Detailed By Cost Center", "Base Rent Roll Detailed Report By Cost Center")
                If Not bcorp Then arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(103, "Security Deposits", "Base Security Deposit Report")
                If Not bcorp Then arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(82, "Lease Expiration", "Base Lease Expiration Report")
                If Not bcorp Then arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(106, "Owner/Tenant Roster", "Owner/Tenant Roster Report")
                If Not bcorp Then arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(173, "Maintenance Report", "Maintenance Report")
                arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(177, "Architectural Report", "Architectural Report")
                arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(175, "Violation Report", "Violation Report")
                arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(11, "General Ledger Report", "Base General Ledger Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(45, "General Ledger Report by CC", "Base General Ledger by CC Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(67, "General Ledger Report - Basic", "Base General Ledger Report - Basic")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(68, "General Ledger Report - Basic by CC", "Base General Ledger Report - Basic by CC")
                arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(14, "Budget Comparison Report", "Budget Comparison Report")
                arReports.Add(r)
                r = New ReportObj(148, "Budget Comparison Summary Report", "Budget Comparison Report")
                arReports.Add(r)
                r = New ReportObj(185, "Board Packet Report", "Board Packet Report")
                arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(18, "Budget Comparison Report by CC", "Budget Comparison Report by CC")
                arReports.Add(r)
                r = New ReportObj(126, "Budget Comparison Report Alternate Sort", "Budget Comparison Report Alternate Sort")
                arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(144, "Budget Evaluation Report", "Budget Evaluation Report")
                arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(19, "Reserve Statement", "Reserve Statement")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(72, "Reserve Statement by CC", "Reserve Statement by CC")
                arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(24, "ACH Payment Plan Report", "ACH Payment Plan Report")
                If Not bcorp Then arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(25, "General Ledger Trial Balance Report", "General Ledger Trial Balance Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(56, "General Ledger Trial Balance Report by CC", "General Ledger Trial Balance Report by CC")
                arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(29, "Cash Application Report", "Cash Application Report")
                arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(98, "Assessment Income Report", "Assessment Income Report")
                If Not bcorp Then arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(30, "AP Distribution Report", "AP Distribution Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(179, "AP Distribution Reclass Report", "AP Distribution Reclass Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(65, "Cash Flow Statement", "Cash Flow Statement")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(156, "Cash Statement", "Cash Statement")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(158, "CYRATIA VendorPay Vendors Report", "CYRATIA VendorPay Vendors Report")
                If Not bcorp Then arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(157, "CYRATIA VendorPay Bank Accounts Report", "CYRATIA VendorPay Bank Accounts Report")
                If Not bcorp Then arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(122, "Cash Flow Statement By CC", "Cash Flow Statement By Cost Center")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(130, "Cash Flow Statement by Month", "Cash Flow Statement by Month")
                arReports.Add(r)
            End If

            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(100, "Deposit Listing", "Deposit Listing")
                If Not bcorp Then arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(176, "Budget Planning Report", "Budget Planning Report")
                arReports.Add(r)
            End If

        End If

        ' The remaining general entries are added whatever gCaliberExpress holds.
        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(59, "Fine Report", "Fine Report")
            If Not bcorp Then arReports.Add(r)
        End If

        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(124, "Bank Reconciliation Reports", "Most recent bank reconciliation report for selected bank accounts")
            arReports.Add(r)
        End If
        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(134, "Bank Reconciliation Reports - Outstanding Items Only", "Most recent bank reconciliation report for selected bank accounts with only unreconciled items")
            arReports.Add(r)
        End If
        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(123, "Bank Statements", "Most recent bank statements for selected bank accounts")
            arReports.Add(r)
        End If

        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(60, "API Change Log", "API Change Log")
            If Not bcorp Then arReports.Add(r)
        End If
        If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
            r = New ReportObj(61, "Pet Report", "Pet Report")
            If Not bcorp Then arReports.Add(r)
        End If

        ' Customer-specific entries: CustomerID is matched against fixed strings in an If/ElseIf
        ' chain, so at most one group is added, and any other value adds none.
        If CustomerID = "1PELRAVEL" Then
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(52, "PELRAVEL Operating Budget Comparison Report", "PELRAVEL Operating Budget Comparison Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(115, "PELRAVEL Operating Budget Comparison Report By Cost Center", "PELRAVEL Operating Budget Comparison Report By Cost Center")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(71, "PELRAVEL Budget Projection Report", "PELRAVEL Budget Projection Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(117, "PELRAVEL Budget Projection Report By Cost Center", "PELRAVEL Budget Projection Report By Cost Center")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(95, "PELRAVEL Budget Detail Report", "PELRAVEL Budget Detail Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(116, "PELRAVEL Budget Detail Report By Cost Center", "PELRAVEL Budget Detail Report By Cost Center")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(66, "PELRAVEL Cash Flow Report", "PELRAVEL CashFlow Report")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(118, "PELRAVEL Cash Flow Report By Cost Center", "PELRAVEL CashFlow Report By Cost Center")
                arReports.Add(r)
            End If
        ElseIf CustomerID = "54Melretro" Then
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(64, "Melretro Management Balance Sheet", "Melretro Management Balance Sheet")
                arReports.Add(r)
            End If
        ElseIf CustomerID = "42Ixrivo" Then
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(69, "Ixrivo Management Balance Sheet", "Ixrivo Management Balance Sheet")
                arReports.Add(r)
            End If
        ElseIf CustomerID = "41Keys" Then
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(74, "Resident/Staff Requests", "Resident/Staff Requests")
                arReports.Add(r)
            End If
        ElseIf CustomerID = "159Wash" Then
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(75, "Harbor Budget Comparison Report", "Harbor Budget Comparison Report")
                arReports.Add(r)
            End If
        ElseIf CustomerID = "264Pyramid" Then
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(141, "Summit Rent Roll", "Summit Rent Roll")
                arReports.Add(r)
            End If
            If bwLoad Is Nothing OrElse Not bwLoad.CancellationPending Then
                r = New ReportObj(142, "Summit Rent Roll Detail", "Summit Rent Roll Detail")
                arReports.Add(r)
            End If
        End If


        ' Every UDR row becomes an entry whose ID is the definition ID negated; for example,
        ' definition 12 becomes -12. Every built-in ID above is zero or positive, so the sign
        ' separates the two kinds. The UserReportDefinition is kept in Tag, which the grid loaders
        ' test to choose the lookup key. A pending cancellation returns at once and drops the
        ' remaining definitions.
        For Each dr As DataRow In ds.Tables("UDR").Rows
            If Not bwLoad Is Nothing AndAlso bwLoad.CancellationPending Then Return
            Dim c As New UserReportDefinition(dr)
            r = New ReportObj(c.ID * -1, c.ReportName, c.Description)
            r.Tag = c
            arReports.Add(r)
        Next
    End Sub

    ''' <summary>
    ''' Delegate with the same shape as CreateDGRow_THREADSAFE, so the helper can re-invoke itself
    ''' on the UI thread.
    ''' </summary>
    Private Delegate Sub DEL_CreateDGRow(ByVal dg As DataGridView, ByRef dgvr As DataGridViewRow, ByVal obj() As Object)
    ''' <summary>
    ''' When called off the grid's thread, marshals the same call through mParentForm.Invoke, which
    ''' waits until the UI thread has run it; the re-entered call then sees InvokeRequired False and
    ''' builds the cells. CreateCells fills the row's cells from obj in column order without adding
    ''' the row to the grid. On the Invoke path the row travels inside an object array, so the
    ''' caller keeps its own reference, and the cells land on that same row object.
    ''' </summary>
    Private Sub CreateDGRow_THREADSAFE(ByVal dg As DataGridView, ByRef dgvr As DataGridViewRow, ByVal obj() As Object)
        If dg.InvokeRequired Then
            Dim d As New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
            ' Invoke blocks the worker until the UI thread finishes, so the caller's next step
            ' sees the cells already built.
            mParentForm.Invoke(d, New Object() {dg, dgvr, obj})
        Else
            dgvr.CreateCells(dg, obj)
        End If
    End Sub

    Private Delegate Sub DEL_CreateDJDGRow(ByVal dg As DJDataGridView, ByRef dgvr As DJDataGridViewRow, ByVal obj() As Object)
    ''' <summary>
    ''' DJDataGridView version of the same pattern; it builds a DJDataGridViewRow's cells against
    ''' dg's columns.
    ''' </summary>
    Private Sub CreateDJDGRow_THREADSAFE(ByVal dg As DJDataGridView, ByRef dgvr As DJDataGridViewRow, ByVal obj() As Object)
        If dg.InvokeRequired Then
            Dim d As New DEL_CreateDJDGRow(AddressOf CreateDJDGRow_THREADSAFE)
            mParentForm.Invoke(d, New Object() {dg, dgvr, obj})
        Else
            dgvr.CreateCells(dg, obj)
        End If
    End Sub


    Private Delegate Sub DEL_AddDGRow(ByVal dg As DataGridView, ByVal dgvr As DataGridViewRow)
    ''' <summary>
    ''' Adds a prepared row to dg.Rows, on the UI thread when called from elsewhere. The
    ''' DataGridView loader uses it for every row it keeps, in sorted order.
    ''' </summary>
    Private Sub AddDGRow_THREADSAFE(ByVal dg As DataGridView, ByVal dgvr As DataGridViewRow)
        If dg.InvokeRequired Then
            Dim d As New DEL_AddDGRow(AddressOf AddDGRow_THREADSAFE)
            mParentForm.Invoke(d, New Object() {dg, dgvr})
        Else
            dg.Rows.Add(dgvr)
        End If
    End Sub

    Private Delegate Sub DEL_AddDJDGRow(ByVal dg As DJDataGridView, ByVal dgvr As DataGridViewRow)
    Private Sub AddDJDGRow_THREADSAFE(ByVal dg As DJDataGridView, ByVal dgvr As DataGridViewRow)
        If dg.InvokeRequired Then
            Dim d As New DEL_AddDJDGRow(AddressOf AddDJDGRow_THREADSAFE)
            mParentForm.Invoke(d, New Object() {dg, dgvr})
        End If
    End Sub


    Private Delegate Sub DEL_ClearDGRows(ByVal dg As DataGridView)
    ''' <summary>
    ''' Empties dg.Rows, marshalling to the UI thread first when needed; the loader calls it after
    ''' setting mParentForm.
    ''' </summary>
    Private Sub ClearDGRows_THREADSAFE(ByVal dg As DataGridView)
        If dg.InvokeRequired Then
            Dim d As New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
            mParentForm.Invoke(d, New Object() {dg})
        Else
            dg.Rows.Clear()
        End If
    End Sub

    Private Delegate Sub DEL_ClearDJDGRows(ByVal dg As DJDataGridView)
    ''' <summary>
    ''' Clears a DJDataGridView through its own ClearDG method, with the same marshalling through
    ''' mParentForm.
    ''' </summary>
    Private Sub ClearDJDGRows_THREADSAFE(ByVal dg As DJDataGridView)
        If dg.InvokeRequired Then
            Dim d As New DEL_ClearDJDGRows(AddressOf ClearDJDGRows_THREADSAFE)
            mParentForm.Invoke(d, New Object() {dg})
        Else
            dg.ClearDG()
        End If
    End Sub


    Private Delegate Sub DEL_SelectDJDGRow(ByVal dg As DJDataGridView, ByRef dgvr As DataGridViewRow)
    ''' <summary>
    ''' Selects a row through DJDataGridView.SelectRow, marshalled through mParentForm when called
    ''' off the UI thread.
    ''' </summary>
    Private Sub SelectDJDGRow_THREADSAFE(ByVal dg As DJDataGridView, ByRef dgvr As DataGridViewRow)
        If dg.InvokeRequired Then
            Dim d As New DEL_SelectDJDGRow(AddressOf SelectDJDGRow_THREADSAFE)
            mParentForm.Invoke(d, New Object() {dg, dgvr})
        Else
            dg.SelectRow(dgvr)
        End If
    End Sub

    Private Delegate Sub DEL_SelectDGRow(ByVal dg As DataGridView, ByRef dgvr As DataGridViewRow)
    ''' <summary>
    ''' Marks the row's first cell as selected, which is how the DataGridView loader selects the top
    ''' row after loading; Cells(0) requires the row to have at least one cell.
    ''' </summary>
    Private Sub SelectDGRow_THREADSAFE(ByVal dg As DataGridView, ByRef dgvr As DataGridViewRow)
        If dg.InvokeRequired Then
            Dim d As New DEL_SelectDGRow(AddressOf SelectDGRow_THREADSAFE)
            mParentForm.Invoke(d, New Object() {dg, dgvr})
        Else
            dgvr.Cells(0).Selected = True
        End If
    End Sub

End Module
