' Loads the invoice viewer grid. It first checks whether a load should run at all, based on the
' current dashboard, the auto-load settings and a re-entry flag. It then builds a stored-procedure
' call from the selected tree node, the filter combo and the viewer config, and fills invoices and
' all vendor insurance records into one DataSet. Display columns are worked out for each invoice
' row, and the set is bound to the grid. Toolbar state is read and written through the
' *_THREADSAFE helpers. bIsLoading is set once the load passes its guards and is reset on each
' later exit from the load block.
Imports PayPointUpdateClasses
Imports System.Collections.Concurrent
Imports Caliber.Forms
Imports System.Reflection
Imports Caliber.Base
Imports Caliber.Base.Events
Imports Caliber.Badges
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects
Imports Common_Objects
#If MBA Then
Imports MBA.Modules.Reporting.Framework.Services
Imports MBA.Modules.Reporting.Framework.Services.Interfaces
#Else
Imports Reports.Modules.Reporting.Services
Imports Reports.Modules.Reporting.Services.Interfaces
#End If

Partial Public Class frmInvoiceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' ManualLoad true lets the load run on the group, account and home dashboards and ignores
    ''' TurnOfAutoLoad. A positive pSinceDays replaces the config's date window. Errors inside the
    ''' main load block are shown in a message box, while errors in the outer setup are logged and
    ''' rethrown.
    ''' </summary>
    Friend Sub LoadInvoices(ManualLoad As Boolean, Optional pSinceDays As Integer = 0) 'mtype is the object type to load, i.i. ObjectTypes Group or Client, mID is the keyid
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Invoice Viewer", New Object() {ManualLoad, pSinceDays}, True)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim tmpWasShowingBalances As Boolean = False
            tmpWasShowingBalances = GetToolStripButtonChecked_THREADSAFE(toolbar, bbShowBalances)

            Try
                ' Config loading errors are swallowed here so that a failed config read does not
                ' by itself stop the load.
                mAtHome = (gCore.CurrentDashboard Is fMain.uAdmin.uHome)

                If curIVC Is Nothing Then LoadConfigSettings()
                If curIVC IsNot Nothing Then mExcludeAutoLoad = curIVC.ExcludeHomeFromAutoLoad

            Catch ex As Exception
            End Try

            ' Without the admin view or its tree view there is no node to load for, so the load
            ' stops with column changes disabled.
            If fMain.uAdmin Is Nothing Then dgMain.DisableColumnChanging = True : Exit Sub
            If fMain.uAdmin.fTV Is Nothing Then dgMain.DisableColumnChanging = True : Exit Sub

            Try
                ' Group and account dashboards only load on request. Each check has its own Try so
                ' that a failing comparison does not skip the checks after it.
                If gCore.CurrentDashboard Is fMain.uAdmin.uGroup And Not ManualLoad Then dgMain.DisableColumnChanging = True : Exit Sub
            Catch ex As Exception

            End Try
            Try
                If gCore.CurrentDashboard Is fMain.uAdmin.uAcct And Not ManualLoad Then dgMain.DisableColumnChanging = True : Exit Sub
            Catch ex As Exception

            End Try
            Try
                If curIVC Is Nothing Then LoadConfigSettings()

                If curIVC IsNot Nothing Then
                    ' An automatic load on the home dashboard with ExcludeHomeFromAutoLoad set
                    ' empties the grid instead of leaving old rows visible.
                    If curIVC.ExcludeHomeFromAutoLoad AndAlso gCore.CurrentDashboard Is fMain.uAdmin.uHome And Not ManualLoad Then
                        ClearDGRows_ThreadSafe(dgMain)
                        dgMain.DisableColumnChanging = True
                        Exit Sub
                    End If
                End If
            Catch ex As Exception

            End Try

            Try
                Dim tmpStatus As Integer
                Try
                    tmpStatus = GetToolStripComboSelectedIndexTHREADSAFE(toolbar, bbcboFilters)
                Catch ex As Exception
                    Exit Sub
                End Try

                ' Re-entry guard. This exit comes before bIsLoading is set, so the flag is left as
                ' the running load set it.
                If bIsLoading Then Exit Sub
                SetToolstripItemEnable_THREADSAFE(toolbar, bbApprove, False)
                If GetDGRowCount_THREADSAFE(dgMain) > 0 Then
                    If GetToolStripComboSelectedIndexTHREADSAFE(toolbar, bbcboFilters) = 15 And gUsr.CheckRoleProperty("Approve Invoices as AP", True) Then SetToolstripItemEnable_THREADSAFE(toolbar, bbApprove, True)
                    If GetToolStripComboSelectedIndexTHREADSAFE(toolbar, bbcboFilters) = 17 And gUsr.CheckRoleProperty("Approve Invoices as Board Member", True) Then SetToolstripItemEnable_THREADSAFE(toolbar, bbApprove, True)
                    If GetToolStripComboSelectedIndexTHREADSAFE(toolbar, bbcboFilters) = 16 And gUsr.CheckRoleProperty("Approve Invoices as Manager", True) Then SetToolstripItemEnable_THREADSAFE(toolbar, bbApprove, True)
                End If

                ' This check comes before bIsLoading is set, so skipping here leaves the flag
                ' untouched.
                If curIVC.TurnOfAutoLoad And Not ManualLoad Then Exit Sub

                bIsLoading = True
                Dim ds As New DataSet
                Dim EM As String = ""
                Dim orderby As String

                Dim sCol As DataGridViewColumn = GetDGSortedColumn_THREADSAFE(dgMain)
                Dim oldSortDir As SortOrder = GetDGSortDirection_THREADSAFE(dgMain)

                ClearDGRows_ThreadSafe(dgMain)

                sCol = GetDGSortedColumn_THREADSAFE(dgMain)
                oldSortDir = GetDGSortDirection_THREADSAFE(dgMain)

                If sCol IsNot Nothing Then sCol.SortMode = DataGridViewColumnSortMode.NotSortable

                ' Maps the type of the selected node's tag to mType and mID. The home node gives
                ' 0/0, and a group is queried by its ClientID as a client. Any other tag type
                ' leaves the previous mType and mID in place.
                Select Case fMain.GetSelectedNodeTag.GetType.Name
                    Case "CompanyHomeObject"
                        mType = 0
                        mID = 0
                    Case "Division"
                        mType = ObjectTypes.Division
                        mID = CType(fMain.GetSelectedNodeTag, Division).DivisionID
                    Case "Client"
                        mType = ObjectTypes.Client
                        mID = CType(fMain.GetSelectedNodeTag, Client).ClientID
                    Case "Group"
                        mType = ObjectTypes.Client ' A group is a client without children
                        mID = CType(fMain.GetSelectedNodeTag, Group).ClientID
                End Select

                ' Defaults to 1/1/1900 and takes the config SinceDate only when SelectionType is 1
                ' and no pSinceDays was given.
                Dim sInvDate As Date = #1/1/1900#
                If curIVC.SelectionType = 1 And pSinceDays = 0 Then sInvDate = curIVC.SinceDate


                ' Arguments are passed in this order: type, id, filter index, date, FilterByType,
                ' FilterTypeString, user RefID. An eighth day count is added when pSinceDays is
                ' positive, or else when SelectionType is 2. For example, pSinceDays = 30 adds ",
                ' 30" whatever the SelectionType. With pSinceDays 0 and SelectionType 1, no eighth
                ' argument is sent.
                Dim SQL As String = "EXEC LoadReadyToPayInvoicesByUser2 " & mType & ", " & mID & ", " & GetToolStripComboSelectedIndexTHREADSAFE(toolbar, bbcboFilters) & ", " & xNullFunctions.dNull(sInvDate, 1, True) & ", " & xNullFunctions.bNull(curIVC.FilterByType, 1, True) & "," & xNullFunctions.sNull(curIVC.FilterTypeString, 1, True) & "," & xNullFunctions.iNull(gUsr.RefID, 1, True) & IIf(pSinceDays > 0, ", " & pSinceDays, IIf(curIVC.SelectionType = 2, ", " & curIVC.SinceDays, ""))
                ' On failure EM holds the error text, and the flag is reset before leaving so
                ' later loads are not blocked.
                If Not DT.SelectFill(SQL, "Inv", ds, EM) Then
                    MsgBox(EM, MsgBoxStyle.Exclamation, gBrandName)
                    bIsLoading = False
                    Exit Sub
                End If

                ' All vendor insurance is loaded once into table VI, so each invoice's insurance
                ' check is an in-memory Select rather than another query.
                Dim vSQL As String = "EXEC [LoadAllVendorInsurance]"
                If Not DT.SelectFill(vSQL, "VI", ds, EM) Then
                    MsgBox(EM, MsgBoxStyle.Exclamation, gBrandName)
                    bIsLoading = False
                    Exit Sub
                End If

                orderby = ""
                ' A client-based order is built only when the grid had no sorted column or was
                ' sorted by client. For example, a Payee secondary sort with a Descending old
                ' direction gives "ClientName DESC, PayeeName DESC". With Ascending or None it
                ' gives "ClientName, PayeeName", and a None secondary sort gives just
                ' "ClientName".
                If sCol Is Nothing Or sCol Is colClient Then
                    Select Case curIVC.SecondarySort
                        Case InvoiceViewerConfig.InvSecondarySorts.None
                            orderby = ""
                        Case InvoiceViewerConfig.InvSecondarySorts.Payee
                            orderby = "PayeeName"
                        Case InvoiceViewerConfig.InvSecondarySorts.InvoiceNumber
                            orderby = "InvoiceNumber"
                        Case InvoiceViewerConfig.InvSecondarySorts.InvoiceDate
                            orderby = "InvoiceDate"
                        Case InvoiceViewerConfig.InvSecondarySorts.DueDate
                            orderby = "DueDate"
                        Case InvoiceViewerConfig.InvSecondarySorts.Status
                            orderby = "Status"
                        Case InvoiceViewerConfig.InvSecondarySorts.Amount
                            orderby = "InvoiceAmount"
                    End Select

                    orderby = "ClientName" & IIf(orderby <> "", IIf(oldSortDir = SortOrder.Ascending Or oldSortDir = SortOrder.None, "", " DESC") & ", " & orderby & IIf(oldSortDir = SortOrder.Ascending Or oldSortDir = SortOrder.None, "", " DESC"), "")
                End If

                ds.Tables("Inv").Columns.Add("Selected", GetType(Boolean))
                ds.Tables("Inv").Columns.Add("StatusString", GetType(String))
                ds.Tables("Inv").Columns.Add("Amount", GetType(Decimal))
                ds.Tables("Inv").Columns.Add("BankBalance", GetType(Decimal))
                ds.Tables("Inv").Columns.Add("InsurancePaymentHold", GetType(Boolean))
                ds.Tables("Inv").Columns.Add("PaymentType", GetType(String))
                ds.Tables("Inv").Columns.Add("CreatedByName", GetType(String))

                For Each r As DataRow In ds.Tables("Inv").Rows
                    ' Insurance-exempt invoices are never held. Non-exempt vendor invoices are
                    ' checked only when the company tracks vendor insurance.
                    If Not xNullFunctions.bNull(r("InsuranceExempt"), 0, True) Then
                        If xNullFunctions.iNull(r("PayeeType"), 0, True) = ObjectTypes.Vendor And IsDBNull(r("InsurancePaymentHold")) And gMgmtCO.TrackVendorInsurance Then
                            '**********Check insurance
                            Dim vIDs As New ArrayList
                            Try
                                ' This vendor's policies, newest expiration first. vIDs makes sure
                                ' each InsuranceID is judged once, and any expired policy marked
                                ' HoldPaymentsOnExpiration sets the hold.
                                Dim vrArr() As DataRow = ds.Tables("VI").Select("VendorID = " & xNullFunctions.iNull(r("PayeeID"), 1, True), "ExpirationDate DESC")
                                Dim rv As DataRow
                                For Each rv In vrArr
                                    If Not vIDs.Contains(xNullFunctions.iNull(rv("InsuranceID"), 0, True)) Then
                                        'latest one (mon sort)
                                        If xNullFunctions.dNull(rv("ExpirationDate"), 0, True) < Date.Today And xNullFunctions.bNull(rv("HoldPaymentsOnExpiration"), 0, True) Then
                                            r("InsurancePaymentHold") = True
                                        End If
                                        vIDs.Add(xNullFunctions.iNull(rv("InsuranceID"), 0, True))
                                    End If
                                    ' Copies this row's hold value to every invoice of the same
                                    ' vendor, so they all show the same result. This runs after
                                    ' each policy is examined.
                                    Dim rv2() As DataRow = ds.Tables("Inv").Select("PayeeID = " & xNullFunctions.iNull(r("PayeeID"), 0, True) & " AND PayeeType = " & ObjectTypes.Vendor)
                                    For Each rv3 As DataRow In rv2
                                        rv3("InsurancePaymentHold") = r("InsurancePaymentHold")
                                    Next

                                Next

                                ' With NoInsuranceIsExpired, a vendor with no policies is held.
                                ' This sets only the current row and is not copied to the vendor's
                                ' other invoices. Errors in the check are swallowed and leave the
                                ' hold as it was.
                                If gMgmtCO.NoInsuranceIsExpired Then
                                    Dim rv4() As DataRow = ds.Tables("VI").Select("VendorID = " & xNullFunctions.iNull(r("PayeeID"), 1, True), "ExpirationDate DESC")
                                    If rv4.Length = 0 Then r("InsurancePaymentHold") = True
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    Else
                        r("InsurancePaymentHold") = False
                    End If

                    Dim istatus As InvoiceStatuses = CType(xNullFunctions.iNull(r("Status"), 0, True), InvoiceStatuses)
                    r("StatusString") = GetStatusString(istatus)

                    ' A non-empty CheckPayeeName takes the place of the payee name shown in the
                    ' grid.
                    If xNullFunctions.sNull(r("CheckPayeeName"), 0, True) <> "" Then r("PayeeName") = r("CheckPayeeName")
                    ' Approved, scheduled and partially paid invoices start selected and show
                    ' their remaining balance, while others show the full amount. For example, a
                    ' partially paid 500 invoice with 200 left shows Amount 200 and Selected True.
                    If istatus = InvoiceStatuses.Approved Or istatus = InvoiceStatuses.Scheduled Or istatus = InvoiceStatuses.PartiallyPaid Then
                        r("Selected") = True
                        r("Amount") = xNullFunctions.decNull(r("RemainingBalance"), 0, True)
                    Else
                        r("Selected") = False
                        r("Amount") = xNullFunctions.decNull(r("InvoiceAmount"), 0, True)
                    End If

                    r("PaymentType") = DirectCast(r("PaymentTypeID"), PaymentTypes)
                    r("CreatedByName") = xNullFunctions.sNull(r("CreatedBy"), 0, True)

                    If Not IsDBNull(r("PaymentDate")) Then
                        r("PaymentDate") = xNullFunctions.dNull(r("PaymentDate"), 0, True)
                    Else
                        r("PaymentDate") = DBNull.Value
                    End If
                    ' A null provider status becomes an empty string, while a null PaymentDate
                    ' stays DBNull.
                    If Not IsDBNull(r("PaymentProviderStatus")) Then
                        r("PaymentProviderStatus") = xNullFunctions.sNull(r("PaymentProviderStatus"), 0, True)
                    Else
                        r("PaymentProviderStatus") = ""
                    End If
                Next

                ' Binds with the sort column and direction read after the grid was cleared.
                SetMasterDGDatasource(ds, sCol, oldSortDir)

                SetToolStripProgressBarVAlue_THREADSAFE(toolbar, bbpbMain, 0)
                ' Pluralised count, for example "1 invoice" or "0 invoices".
                SetToolStripLabelText_THREADSAFE(toolbar, bbsbMain, GetDGRowCount_THREADSAFE(dgMain) & " invoice" & IIf(GetDGRowCount_THREADSAFE(dgMain) = 1, "", "s"))
                If sCol IsNot Nothing Then sCol.SortMode = DataGridViewColumnSortMode.Automatic

                ' Pay Invoices is set only for the "Ready to Pay" filter with rows present. Under
                ' other filters its enabled state is left as it was.
                If GetToolStripComboSelectedItemTHREADSAFE(toolbar, bbcboFilters) = "Ready to Pay" And dgMain.RowCount > 0 Then
                    If gUsr.CheckRoleProperty("Pay Invoices", True) Then
                        SetToolstripItemEnable_THREADSAFE(toolbar, bbPayInvoices, True)
                    Else
                        SetToolstripItemEnable_THREADSAFE(toolbar, bbPayInvoices, False)
                    End If

                End If

                If tmpWasShowingBalances AndAlso GetToolstripItemEnable_THREADSAFE(Me.toolbar, bbShowBalances) Then SetToolStripButtonChecked_THREADSAFE(toolbar, bbShowBalances, True)

                SetToolstripItemEnable_THREADSAFE(toolbar, bbApprove, False)
                If GetDGRowCount_THREADSAFE(dgMain) > 0 Then
                    If GetToolStripComboSelectedIndexTHREADSAFE(toolbar, bbcboFilters) = 15 And gUsr.CheckRoleProperty("Approve Invoices as AP", True) Then SetToolstripItemEnable_THREADSAFE(toolbar, bbApprove, True)
                    If GetToolStripComboSelectedIndexTHREADSAFE(toolbar, bbcboFilters) = 17 And gUsr.CheckRoleProperty("Approve Invoices as Board Member", True) Then SetToolstripItemEnable_THREADSAFE(toolbar, bbApprove, True)
                    If GetToolStripComboSelectedIndexTHREADSAFE(toolbar, bbcboFilters) = 16 And gUsr.CheckRoleProperty("Approve Invoices as Manager", True) Then SetToolstripItemEnable_THREADSAFE(toolbar, bbApprove, True)
                End If

                ' Balances and row colours are applied after the new rows are bound.
                GetBankBalances(0)
                RowColors()

                dgMain.DisableSortingForColumn(colCheck.Index)
                dgMain.DisableSortingForColumn(colBankBalance.Index)

                ' Column changes are re-enabled only when the load reaches this point without an
                ' error.
                dgMain.DisableColumnChanging = False

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
            bIsLoading = False
        Catch ex As Exception
            ' Outer faults are logged and rethrown. The Finally block logs elapsed time on every
            ' exit, including each early Exit Sub.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Wraps the thread-safe grid binding helper with the same enter, fault and timing logging as
    ''' LoadInvoices. Binding errors are logged and rethrown to the caller.
    ''' </summary>
    Private Sub SetMasterDGDatasource(ds As DataSet, sortCol As DataGridViewColumn, sortDir As SortOrder)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AP.Invoice Viewer", {ds, sortCol, sortDir}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            SetMasterDGDataSource_THREADSAFE(dgMain, ds, sortCol, sortDir)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.Invoice Viewer")
        End Try
    End Sub

End Class
