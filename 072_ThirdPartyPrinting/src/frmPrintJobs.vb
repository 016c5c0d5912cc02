' Lists third-party print jobs in a DevExpress grid, lets the user filter, arrange, print and open
' them, and refreshes their statuses in the background. On load, LoadData fills mTable from a
' stored procedure. LoadDataGrid then binds and lays out the columns, and FilterData turns the
' choices held in fs into the grid's filter string. fs is the shared state: the filter and column
' dialogs edit it, LoadDataGrid and FilterData read it, and it is saved when the form closes. A
' status update copies the filtered rows on the UI thread and hands them to a BackgroundWorker,
' which writes results back through SetRowStatus while fStatus shows progress and can raise the
' cancel flag.
Imports System.Data.SqlClient
Imports System.Text
Imports AlmeVo.xNullFunctions

Public Class frmPrintJobs

    ''' <summary>
    ''' Table returned by the load procedure; it stays Nothing if the first load fails, which the
    ''' Load handler checks before binding anything.
    ''' </summary>
    Private mTable As DataTable
    ''' <summary>
    ''' Settings shared by the dialogs, the column layout and the filter; they hold display columns
    ''' and the per-category filter selections.
    ''' </summary>
    Private fs As New PrintJobFormSettings(True)
    Private cAltColor As Color = System.Drawing.Color.AliceBlue

#Region "Form Code.."

    ''' <summary>
    ''' A fresh worker is assigned on every status run; being WithEvents, the Handles clauses below
    ''' attach to each new instance automatically.
    ''' </summary>
    Private WithEvents bwStatus As System.ComponentModel.BackgroundWorker
    Private WithEvents fStatus As Global.Common_Objects.frmStatus
    ''' <summary>
    ''' Written on the UI thread by the fStatus cancel event and polled by the worker between rows
    ''' and batch items; reset at the start of each run.
    ''' </summary>
    Private bUserCancelled As Boolean = False

    Private Sub frmPrintJobs_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Persists the display columns and filter choices so the next opening of the form starts
        ' with them.
        fs.Save()
    End Sub

    Private Sub frmPrintJobs_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        LoadData()
        ' Grid layout and filtering are skipped when the load failed, because mTable is then still
        ' Nothing.
        If mTable IsNot Nothing Then
            LoadDataGrid()
            FilterData()
        End If
    End Sub

    Private Sub LoadData()
        Dim ds As New DataSet
        Dim sError As String = ""
        Dim strCmd As String = ""

        ' Unbinds first; if the load then fails the grid stays empty while mTable keeps whatever
        ' it held before.
        gcMain.DataSource = Nothing

        strCmd = "EXEC TPP_LoadPrintJobs"
        ' SelectFill signals failure through its return value and sError instead of throwing, and
        ' names the filled table "Orders".
        If Globals.DT.SelectFill(strCmd, "Orders", ds, sError) Then
            mTable = ds.Tables("Orders")
        Else
            MsgBox("An error occurred while loading the print jobs.  The error was:  " & sError, MsgBoxStyle.Exclamation, "Print Jobs")
        End If
    End Sub

    Private Sub LoadDataGrid()
        Dim sAry(-1) As String
        Dim dtAry(-1) As String
        Dim decimalAry(-1) As String
        Dim colAry(-1) As String
        Dim c As DevExpress.XtraGrid.Columns.GridColumn

        ' Binding first makes gvMain create one column per table field, and the loop below then
        ' configures those columns.
        gcMain.DataSource = mTable
        sAry = fs.DisplayColumns.ToArray
        dtAry = {"Order Date"}
        decimalAry = {"Cost"}
        colAry = {"Client Code", "Order Date", "Mailings", "Total Pages"}

        ' For example, with DisplayColumns of "Client Name" then "Cost", Client Name gets index 0
        ' and the caption "Client", Cost gets index 1 in currency format, and every unlisted field
        ' gets index -1 and is hidden.
        For Each c In gvMain.Columns
            c.Visible = sAry.Contains(c.FieldName)                      'if the current column is in the list of columns to be displayed, make the column visible
            c.VisibleIndex = sAry.ToList.IndexOf(c.FieldName) 'arrange the columns as they are ordered in the sAry (display column list)
            c.Caption = FixColumnHeader(c.FieldName)

            If dtAry.Contains(c.FieldName) Then
                c.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                ' "d" is the short date pattern of the current culture, so only the date part of
                ' Order Date is shown.
                c.DisplayFormat.FormatString = "d"
            End If

            If c.FieldName = "OrderTime" Then
                c.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                ' "t" is the short time pattern, showing only the time of day for OrderTime.
                c.DisplayFormat.FormatString = "t"
            End If


            If c.FieldName = "Cost" Then
                c.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                ' "c2" is currency with two decimals in the current culture, so 12.5 shows as
                ' $12.50 under US settings.
                c.DisplayFormat.FormatString = "c2"
            End If

            ' These columns get centred headers and cells; every other column keeps its default
            ' alignment.
            If colAry.Contains(c.FieldName) Then
                c.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                c.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            End If
        Next

        ' Columns are sized to their content first, and AdjustColumnBestFit then decides whether
        ' to stretch them across the view.
        gvMain.BestFitColumns()
        gvMain.ClearSelection()
        AdjustColumnBestFit(gvMain)
    End Sub

    Private Sub tsbFilters_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbFilters.ItemClick
        ' frmFilters receives fs itself, so any choices it stores there take effect when
        ' FilterData reads fs again after OK.
        Using ff As New frmFilters(fs)
            If ff.ShowDialog = DialogResult.OK Then
                FilterData()

            End If
        End Using
    End Sub

    Private Sub tsbUpdateStatus_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbUpdateStatus.ItemClick
        ' A second click during a run is ignored, so only one worker at a time writes statuses
        ' into the rows.
        If bwStatus IsNot Nothing AndAlso bwStatus.IsBusy Then
            Exit Sub
        End If

        bUserCancelled = False

        bwStatus = New System.ComponentModel.BackgroundWorker
        bwStatus.WorkerReportsProgress = True
        bwStatus.WorkerSupportsCancellation = True

        Dim rows As New List(Of DataRow)
        ' The rows are copied here on the UI thread because the worker must not read the grid;
        ' indexing 0 to RowCount-1 through GetRow yields the rows as the view currently filters
        ' and sorts them.
        For i As Integer = 0 To gvMain.RowCount - 1
            rows.Add(CType(gvMain.GetRow(i), System.Data.DataRowView).Row)
        Next
        ' The worker starts before fStatus exists, but ProgressChanged is posted to the UI thread
        ' and cannot run until this handler returns, by which time fStatus has been assigned.
        bwStatus.RunWorkerAsync(rows)

        fStatus = New Common_Objects.frmStatus("Updating order status.", True, True, False)
        fStatus.Show()
    End Sub

    Private Sub tsbGenerateInvoice_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbGenerateInvoice.ItemClick
        ' Only shows an information message; no invoice is produced.
        MsgBox("This is reserved for a future capability.", MsgBoxStyle.Information, "Future Feature")
    End Sub

    Private Sub tsbPrint_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPrint.ItemClick
        Dim r As Reports.DXGridViewReport
        Dim rv As Reports.frmReportViewer
        Dim FilterString As String = ""
        Dim sError As String = ""

        ' The report is built from the live gvMain view with an empty filter string and connection
        ' details taken from Globals.DT.
        r = New Reports.DXGridViewReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), gvMain, "Print Jobs", FilterString, 0)
        r.RunReport(sError)
        ' RunReport reports failure through a non-empty sError; the viewer opens non-modally only
        ' when no error came back.
        If sError <> "" Then
            MsgBox("An error occurred while generating the report.  The error was:  " & sError, MsgBoxStyle.Exclamation, "Print Jobs")
            Exit Sub
        End If

        rv = New Reports.frmReportViewer(r, False)
        rv.Show()
    End Sub

    Private Sub tsbConfigure_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbConfigure.ItemClick
        Using fcf As New frmDisplayColumnsFilter(fs)
            If fcf.ShowDialog = DialogResult.OK Then
                ' The dialog's column list is copied back into fs, then the columns are laid out
                ' again and the filter reapplied so the row count caption is refreshed.
                fs.DisplayColumns = fcf.DisplayColumns
                LoadDataGrid()
                FilterData()

            End If
        End Using
    End Sub

#End Region

#Region "Object Code.."

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Reset on every opening so the text from a previously focused row is not left behind;
        ' with no focused data row the item stays disabled.
        LinkToPrinterWebsiteToolStripMenuItem.Enabled = False
        LinkToPrinterWebsiteToolStripMenuItem.Text = "Link to Printer website"

        If gvMain.FocusedRowHandle >= 0 Then
            ' The item is enabled for any printer, but the click handler only builds a link for
            ' three of the printer names.
            Dim PrinterName As String = CType(gvMain.GetRow(gvMain.FocusedRowHandle), System.Data.DataRowView).Row("Printer Name")

            LinkToPrinterWebsiteToolStripMenuItem.Text = "Link to " & PrinterName & " website"
            LinkToPrinterWebsiteToolStripMenuItem.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Handles both the context-menu item and a double-click on the grid, and in each case it acts
    ''' on the focused row.
    ''' </summary>
    Private Sub ViewOrderDetailsToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles ViewOrderDetailsToolStripMenuItem.Click,
                                                                                                         gvMain.DoubleClick

        If gvMain.FocusedRowHandle >= 0 Then
            Dim dr As DataRow = CType(gvMain.GetRow(gvMain.FocusedRowHandle), System.Data.DataRowView).Row
            Dim OrderID As Integer = dr("OrderID")
            Dim OrderObj As Object = Nothing
            Dim OrderBLOB() As Byte = Nothing

            Dim sError As String = ""

            ' Each case downloads the stored order blob for this OrderID and lets that printer's
            ' class rebuild its order object. If the name matches no case or the download fails,
            ' OrderObj stays Nothing and the details form still opens with just the row.
            Select Case dr("Printer Name")
                Case "LetterStream"
                    Dim lS As New LetterStream

                    If Globals.DT.DownloadObject(OrderBLOB, "ThirdPartyPrintOrders", "OrderID", "OrderBLOB", OrderID, sError) Then
                        OrderObj = lS.ReconstructOrder(OrderBLOB)
                    End If
                Case "Optimal Outsource"
                    Dim cO As New OptimalOutsource

                    If Globals.DT.DownloadObject(OrderBLOB, "ThirdPartyPrintOrders", "OrderID", "OrderBLOB", OrderID, sError) Then
                        OrderObj = cO.ReconstructOrder(OrderBLOB)
                    End If
                Case "Page-per-Page"
                    Dim pp As New PagePerPage

                    If Globals.DT.DownloadObject(OrderBLOB, "ThirdPartyPrintOrders", "OrderID", "OrderBLOB", OrderID, sError) Then
                        OrderObj = pp.ReconstructOrder(OrderBLOB)
                    End If
                Case "SouthData"
                    Dim sD As New SouthData

                    If Globals.DT.DownloadObject(OrderBLOB, "ThirdPartyPrintOrders", "OrderID", "OrderBLOB", OrderID, sError) Then
                        OrderObj = sD.ReconstructOrder(OrderBLOB)
                    End If
                Case "HOAMailers"
                    Dim hM As New HoaMailers

                    If Globals.DT.DownloadObject(OrderBLOB, "ThirdPartyPrintOrders", "OrderID", "OrderBLOB", OrderID, sError) Then
                        OrderObj = hM.ReconstructOrder(OrderBLOB)
                    End If
                Case "Bank-A-Count"
                    Dim bc As New BankACount

                    If Globals.DT.DownloadObject(OrderBLOB, "ThirdPartyPrintOrders", "OrderID", "OrderBLOB", OrderID, sError) Then
                        OrderObj = bc.ReconstructOrder(OrderBLOB)
                    End If
            End Select

            ' Opened non-modally, so several detail windows can be open at once.
            Dim od As New frmOrderDetails(dr, OrderObj)
            od.Show()
        End If
    End Sub

    Private Sub LinkToPrinterWebsiteToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles LinkToPrinterWebsiteToolStripMenuItem.Click
        If gvMain.FocusedRowHandle >= 0 Then
            Dim dr = CType(gvMain.GetRow(gvMain.FocusedRowHandle), System.Data.DataRowView).Row
            Dim OrderLink As String = sNull(dr("OrderLink"))
            Dim OrderLinkUseThis As String = ""

            ' For the first case a base link plus order number "PR-1234" becomes base & "1234";
            ' the other two append the number unchanged, and any other printer leaves the link
            ' empty.
            Select Case dr("Printer Name")
                Case "Page-per-Page"
                    OrderLinkUseThis = OrderLink & dr("Order Number").ToString.Replace("PR-", "")
                Case "HOAMailers"
                    OrderLinkUseThis = OrderLink & sNull(dr("Order Number"))
                Case "Bank-A-Count"
                    OrderLinkUseThis = OrderLink & sNull(dr("Order Number"))
            End Select

            If OrderLinkUseThis <> "" Then
                ' Process.Start with a URL string hands it to the system's default handler,
                ' normally the browser.
                System.Diagnostics.Process.Start(OrderLinkUseThis)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a filter of the form "(ClientID = 3 OR ClientID = 7) AND (Status = 'Sent')". Each
    ''' category adds a clause only when its All flag is off and at least one value is selected,
    ''' values inside a clause are joined by OR, and clauses are joined by AND.
    ''' </summary>
    Private Sub FilterData()
        Dim sFilter As StringBuilder

        sFilter = New StringBuilder

        With fs
            If Not .AllClients Then
                Dim sClientFilter As StringBuilder
                Dim i As Integer

                sClientFilter = New StringBuilder
                For Each i In .SelectedClientIDs
                    If sClientFilter.Length = 0 Then
                        sClientFilter.Append("(")
                        sClientFilter.Append("ClientID = " & i)
                    Else
                        sClientFilter.Append(" OR ClientID = " & i)
                    End If
                Next

                ' When a category is not All but nothing is selected, the builder is empty and no
                ' clause is added, so that category does not restrict the rows.
                If sClientFilter.Length > 0 Then
                    If .SelectedClientIDs.Count > 0 Then
                        sClientFilter.Append(")")
                    End If

                    If sFilter.Length = 0 Then
                        sFilter.Append(sClientFilter.ToString)
                    Else
                        sFilter.Append(" AND " & sClientFilter.ToString)
                    End If
                End If
            End If

            If Not .AllJobTypes Then
                Dim sJobTypeFilter As StringBuilder
                Dim i As Integer

                sJobTypeFilter = New StringBuilder
                For Each i In .SelectedJobTypeIDs
                    If sJobTypeFilter.Length = 0 Then
                        sJobTypeFilter.Append("(")
                        sJobTypeFilter.Append("JobTypeID = " & i)
                    Else
                        sJobTypeFilter.Append(" OR JobTypeID = " & i)
                    End If
                Next

                If sJobTypeFilter.Length > 0 Then
                    If .SelectedJobTypeIDs.Count > 0 Then
                        sJobTypeFilter.Append(")")
                    End If

                    If sFilter.Length = 0 Then
                        sFilter.Append(sJobTypeFilter.ToString)
                    Else
                        sFilter.Append(" AND " & sJobTypeFilter.ToString)
                    End If
                End If
            End If

            If Not .AllPrinters Then
                Dim sCarrierFilter As StringBuilder
                Dim i As Integer

                sCarrierFilter = New StringBuilder
                For Each i In .SelectedPrinterIDs
                    If sCarrierFilter.Length = 0 Then
                        sCarrierFilter.Append("(")
                        sCarrierFilter.Append("PrinterID = " & i)
                    Else
                        sCarrierFilter.Append(" OR PrinterID = " & i)
                    End If
                Next

                If sCarrierFilter.Length > 0 Then
                    If .SelectedPrinterIDs.Count > 0 Then
                        sCarrierFilter.Append(")")
                    End If

                    If sFilter.Length = 0 Then
                        sFilter.Append(sCarrierFilter.ToString)
                    Else
                        sFilter.Append(" AND " & sCarrierFilter.ToString)
                    End If
                End If
            End If

            If Not .AllStatuses Then
                Dim sStatusFilter As StringBuilder
                Dim s As String

                sStatusFilter = New StringBuilder
                ' Statuses are text, so each value is wrapped in single quotes, unlike the numeric
                ' ID clauses above.
                For Each s In .SelectedStatuses
                    If sStatusFilter.Length = 0 Then
                        sStatusFilter.Append("(")
                        sStatusFilter.Append("Status = '" & s & "'")
                    Else
                        sStatusFilter.Append(" OR Status = '" & s & "'")
                    End If
                Next

                If sStatusFilter.Length > 0 Then
                    If .SelectedStatuses.Count > 0 Then
                        sStatusFilter.Append(")")
                    End If

                    If sFilter.Length = 0 Then
                        sFilter.Append(sStatusFilter.ToString)
                    Else
                        sFilter.Append(" AND " & sStatusFilter.ToString)
                    End If
                End If
            End If

            If Not .AllEmployees Then
                Dim sEmployeeFilter As StringBuilder
                Dim i As Integer

                sEmployeeFilter = New StringBuilder
                For Each i In .SelectedEmployeeIDs
                    If sEmployeeFilter.Length = 0 Then
                        sEmployeeFilter.Append("(")
                        sEmployeeFilter.Append("EmployeeID = " & i)
                    Else
                        sEmployeeFilter.Append(" OR EmployeeID = " & i)
                    End If
                Next

                If sEmployeeFilter.Length > 0 Then
                    If .SelectedEmployeeIDs.Count > 0 Then
                        sEmployeeFilter.Append(")")
                    End If

                    If sFilter.Length = 0 Then
                        sFilter.Append(sEmployeeFilter.ToString)
                    Else
                        sFilter.Append(" AND " & sEmployeeFilter.ToString)
                    End If
                End If
            End If

            If .DateRangeType <> AlmeVo.Enums.DateRangeTypes.NoType Then
                Dim sDateFilter As New StringBuilder
                Dim d0 As Date
                Dim d1 As Date
                Dim s As String = ""

                ' SpecificRange seeds only d0 from SinceDate and StartEnd seeds both bounds; any
                ' other type leaves both at the Date default before the call below.
                If .DateRangeType = AlmeVo.Enums.DateRangeTypes.SpecificRange Then
                    d0 = .SinceDate
                ElseIf .DateRangeType = AlmeVo.Enums.DateRangeTypes.StartEnd Then
                    d0 = .StartDate
                    d1 = .EndDate
                End If

                'Get the start/end dates based on the type of date range we are using
                SharedObjects.Functions.GetDateRangeFromNow(.DateRangeType, d0, d1)

                ' Both bounds are inclusive. Each Date is turned into text by VB's string
                ' conversion before it is quoted into the filter.
                s = "ordDate >= '" & d0 & "' AND ordDate <= '" & d1 & "'"
                sDateFilter.Append(s)

                If sFilter.Length = 0 Then
                    sFilter.Append(sDateFilter.ToString)
                Else
                    sFilter.Append(" AND " & sDateFilter.ToString)
                End If
            End If
        End With

        ' Assigning ActiveFilterString replaces any filter the user set in the grid itself, and an
        ' empty string removes filtering entirely.
        gvMain.ActiveFilterString = sFilter.ToString
        ' RowCount is read after filtering, so the caption shows, for example, "1 print job" or "5
        ' print jobs" for the rows now visible.
        sbMain.Caption = gvMain.RowCount & " print job" & IIf(gvMain.RowCount = 1, "", "s")

    End Sub

    ''' <summary>
    ''' Runs on the worker thread and walks the rows gvMain showed at the start, so only jobs passing the current
    ''' filter are refreshed. Page-per-Page rows are queried one at a time, LetterStream and
    ''' SouthData rows are collected for one batch call each, and Optimal Outsource, HOAMailers and
    ''' Bank-A-Count rows are skipped.
    ''' </summary>
    Private Sub bwStatus_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwStatus.DoWork
        Dim ErrorList As New List(Of String)
        Dim rows As List(Of DataRow) = CType(e.Argument, List(Of DataRow))
        ' The list is attached as the result up front, so it still reaches RunWorkerCompleted
        ' after an early Exit Sub on cancel.
        e.Result = ErrorList
        Dim iCount As Integer = 0

        Dim dOrdersSD As New List(Of DataRow)
        Dim aNumbersSD() As String = Nothing

        Dim dOrdersLS As New List(Of DataRow)

        Dim aNumbersLS As String = ""

        Dim sError As String = ""
        Dim cmdCarriers As String = ""

        '1st loop thru the print jobs
        '*look for SouthData jobs (accumulate the order numbers in an array, store each DataRow in the dOrdersSD list)
        '*look for LetterStream jobs (accumulate the order numbers in a comma-delim list, store each DataRow in the dOrdersLS list)
        For i As Integer = 0 To rows.Count - 1
            Dim dr = rows(i)

            Try
                iCount = iCount + 1
                ' The percentage is always 0; ProgressChanged uses only the message text.
                bwStatus.ReportProgress(0, "Updating order status (" & iCount & " of " & rows.Count & ")")
                sError = ""

                If bUserCancelled = True Then
                    bwStatus.CancelAsync()
                    Exit Sub
                Else
                    Select Case dr("PrinterName")
                        Case "LetterStream"
                            dOrdersLS.Add(dr)

                            ' Builds a comma-separated string of order numbers, e.g. "A1" after
                            ' the first such row and "A1,B2" after the second.
                            If aNumbersLS = "" Then
                                aNumbersLS = sNull(dr("OrderNumber"))
                            Else
                                aNumbersLS = aNumbersLS & "," & sNull(dr("OrderNumber"))
                            End If
                        Case "Optimal Outsource"

                        Case "Page-per-Page"
                            Dim pp As New PagePerPage
                            Dim OrderID As Integer = dr("OrderID")
                            Dim OrderObj As Object = Nothing
                            Dim OrderBLOB() As Byte = Nothing
                            Dim strStatus As String = ""
                            Dim cmd As String

                            ' If the download fails, OrderObj stays Nothing and is still passed to
                            ' GetOrderStatus below.
                            If Globals.DT.DownloadObject(OrderBLOB, "ThirdPartyPrintOrders", "OrderID", "OrderBLOB", OrderID, sError) Then
                                OrderObj = pp.ReconstructOrder(OrderBLOB)
                            End If

                            If pp.GetOrderStatus(OrderObj, sNull(dr("OrderNumber")), strStatus, sError) Then
                                ' The grid row is updated on the UI thread before the database row
                                ' is written. An Update failure only fills sError, which is
                                ' cleared at the start of the next row.
                                SetRowStatus(dr, strStatus)

                                cmd = "UPDATE ThirdPartyPrintOrders SET Status = " & sNull(strStatus, 1) & " WHERE OrderID = " & iNull(OrderID, 1)
                                Globals.DT.Update(cmd, sError)
                            Else
                                ErrorList.Add("An error occurred while attempting to get the latest status of order " & dr("OrderNumber") & " from " & dr("PrinterName") & ".  The error was:  " & sError)
                            End If
                        Case "SouthData"
                            dOrdersSD.Add(dr)

                            If aNumbersSD Is Nothing Then
                                ' The array grows by one slot per order: the first order gives
                                ' length 1, and the third grows it from 2 to 3 and fills index 2.
                                ReDim aNumbersSD(0)
                            Else
                                ReDim Preserve aNumbersSD(aNumbersSD.Length)
                            End If
                            aNumbersSD(aNumbersSD.Length - 1) = sNull(dr("OrderNumber"))
                        Case "HOAMailers"

                        Case "Bank-A-Count"

                    End Select
                End If
            Catch ex As Exception
                ' Catching per row lets the remaining rows still be processed after one row
                ' throws.
                ErrorList.Add("An error occurred while attempting to get the latest status of order " & dr("OrderNumber") & " from " & dr("PrinterName") & ".  The error was:  " & ex.Message)
            End Try
        Next


        '2nd loop thru different orders and call the bulk get status function for any 3rd party printer that accepts multiple statuses (LetterStream, SouthData)
        '*print the status back to the datagridview, dr("Status") = [+response.StatusDescription)

        If aNumbersLS <> "" Then
            Dim lS As New LetterStream
            Dim jS As LetterStream.JobStatuses = Nothing

            ' The counter restarts so that progress now counts the returned job statuses instead
            ' of grid rows.
            iCount = 0
            bwStatus.ReportProgress(0, "Processing LetterStream bulk status...")

            Try
                If lS.GetBulkOrderStatus(aNumbersLS, jS, sError) Then
                    ' For each returned status the gathered rows are scanned for a matching order
                    ' number. Exit For means only the first row with that number is updated, and a
                    ' returned status with no matching row changes nothing.
                    For Each j As LetterStream.JobStatus In jS.Jobs
                        If bUserCancelled = True Then
                            bwStatus.CancelAsync()
                            Exit Sub
                        Else
                            iCount = iCount + 1
                            bwStatus.ReportProgress(0, "Processing LetterStream bulk status (" & iCount & " of " & jS.Jobs.Count & ")")

                            For Each drL In dOrdersLS
                                If bUserCancelled = True Then
                                    bwStatus.CancelAsync()
                                    Exit Sub
                                Else
                                    If sNull(drL("OrderNumber")) = j.ID Then
                                        Dim cmd As String

                                        SetRowStatus(drL, j.Status)
                                        cmd = "UPDATE ThirdPartyPrintOrders SET Status = " & sNull(j.Status, 1) & " WHERE OrderID = " & iNull(drL("OrderID"), 1)
                                        Globals.DT.Update(cmd, sError)
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    Next

                Else
                    ErrorList.Add("An error occurred while attempting to get the latest status of a batch of orders from LetterStream.  The error was:  " & sError)
                End If
            Catch ex As Exception
                ErrorList.Add("An error occurred while attempting to get the latest status of a batch of orders from LetterStream.  The error was:  " & ex.Message)
            End Try
        End If

        ' aNumbersSD is only created once a matching row was found, so a non-Nothing array always
        ' has at least one element.
        If aNumbersSD IsNot Nothing AndAlso aNumbersSD.Count > 0 Then
            Dim sD As New SouthData

            Dim ordersStatus As New List(Of WCF_Client.SmartConnectRepublic.Order)

            iCount = 0
            bwStatus.ReportProgress(0, "Processing SouthData bulk status...")

            Try
                ' ordersStatus is filled by the call, and each returned order is then matched to a
                ' gathered row by order number.
                If sD.GetBulkOrderStatus(aNumbersSD, ordersStatus, sError) Then
                    For Each sOrder As WCF_Client.SmartConnectRepublic.Order In ordersStatus
                        If bUserCancelled = True Then
                            bwStatus.CancelAsync()
                            Exit Sub
                        Else
                            iCount = iCount + 1
                            bwStatus.ReportProgress(0, "Processing SouthData bulk status (" & iCount & " of " & ordersStatus.Count & ")")

                            For Each drSD In dOrdersSD
                                If bUserCancelled = True Then
                                    bwStatus.CancelAsync()
                                    Exit Sub
                                Else
                                    If sNull(drSD("OrderNumber")) = sOrder.OrderNumber Then
                                        Dim cmd As String

                                        SetRowStatus(drSD, sOrder.Status)
                                        cmd = "UPDATE ThirdPartyPrintOrders SET Status = " & sNull(sOrder.Status, 1) & " WHERE OrderID = " & iNull(drSD("OrderID"), 1)
                                        Globals.DT.Update(cmd, sError)
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    Next
                Else
                    ErrorList.Add("An error occurred while attempting to get the latest status of a batch of orders from SouthData.  The error was:  " & sError)
                End If
            Catch ex As Exception
                ErrorList.Add("An error occurred while attempting to get the latest status of a batch of orders from SouthData.  The error was:  " & ex.Message)
            End Try
        End If
    End Sub

    Private Sub bwStatus_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwStatus.ProgressChanged
        ' Runs on the UI thread; UserState carries the message string passed to ReportProgress.
        fStatus.SetMessage(e.UserState)
    End Sub

    Private Sub SetRowStatus(dr As DataRow, oStatus As Object)
        ' Called from the worker, this re-enters itself through Invoke, which blocks until the UI
        ' thread has written the row and refitted the columns; on the UI thread InvokeRequired is
        ' False, so the write happens directly.
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of DataRow, Object)(AddressOf SetRowStatus), dr, oStatus)
            Return
        End If
        dr("Status") = oStatus
        ' The new status text may be wider than before, so the columns are fitted again after
        ' every row.
        gvMain.BestFitColumns()
        AdjustColumnBestFit(gvMain)
    End Sub

    Private Sub bwStatus_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwStatus.RunWorkerCompleted
        If fStatus IsNot Nothing Then
            fStatus.Close()
        End If

        ' e.Error is set only for exceptions that escape DoWork's Try blocks, such as a failed
        ' cast of the worker argument.
        If e.Error IsNot Nothing Then
            MsgBox("An error occurred while updating order status.  The error was:  " & e.Error.Message, MsgBoxStyle.Exclamation, "Update Status")
        ElseIf Not e.Cancelled AndAlso e.Result IsNot Nothing Then
            Dim ErrorList As List(Of String) = CType(e.Result, List(Of String))
            If ErrorList.Count > 0 Then
                ' All errors go into one message box, separated by a blank line.
                MsgBox(String.Join(vbCrLf & vbCrLf, ErrorList.ToArray), MsgBoxStyle.Exclamation, "Update Status")
            End If
        End If
    End Sub

    Private Sub fStatus_UserCancelled() Handles fStatus.UserCancelled
        ' Only sets the flag; the worker stops at its next check, so a call already in progress
        ' still completes.
        bUserCancelled = True
    End Sub

    ''' <summary>
    ''' Only "Client Name" is renamed, to "Client"; every other field name is used as its caption
    ''' unchanged.
    ''' </summary>
    Public Function FixColumnHeader(fn As String) As String
        Dim sReturn As String

        Select Case fn
            Case "Client Name"
                sReturn = "Client"
            Case Else
                sReturn = fn
        End Select

        Return sReturn
    End Function

    ''' <summary>
    ''' This sums each visible column's best width, plus 1 pixel per column when vertical lines are
    ''' not turned off. Auto width is turned on only if the view is wider than that sum. For example,
    ''' widths 120 + 80 + 200 with lines give 403, so a 784-pixel view stretches the columns;
    ''' otherwise best-fit widths are kept and the grid scrolls horizontally.
    ''' </summary>
    Private Sub AdjustColumnBestFit(ByRef view As DevExpress.XtraGrid.Views.Grid.GridView)
        Dim ColumnWidth As Int32 = 0
        ' Only an explicit False turns the lines off here, so DefaultBoolean.Default counts as
        ' showing the lines and adds 1 pixel per column.
        Dim iBorderWidth As Integer = If(view.OptionsView.ShowVerticalLines <> DevExpress.Utils.DefaultBoolean.[False], 1, 0)

        For Each c As DevExpress.XtraGrid.Columns.GridColumn In view.VisibleColumns
            ColumnWidth = ColumnWidth + (c.GetBestWidth() + iBorderWidth)
        Next
        view.OptionsView.ColumnAutoWidth = view.ViewRect.Width > ColumnWidth
    End Sub

#End Region

End Class
