' Fills the invoice-entry payee pickers (vendors, employees, other payees and owners) from stored
' procedures and answers per-vendor questions about combined payments, 1099 status and insurance
' with scalar queries. Each loader fills a DataSet through Globals.DT.SelectFill, filters or
' reshapes the rows, and pushes items into combo boxes, mostly through the _THREADSAFE helpers.
' LoadVendors can also run on a BackgroundWorker passed as sender and stops when cancellation is
' requested. Each loader sets its mbLoaded flag only at the end of a full run, so an early exit, a
' cancellation or an exception leaves the flag as it was. Every method is wrapped in
' MethodTimeLogger enter, fault and timing calls, and faults are rethrown.
#Region " Imports "
Imports System.ComponentModel
Imports System.Reflection
Imports APClasses
Imports Common_Objects
Imports Serilog

#End Region
Partial Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Variables Declaration "

#End Region

#Region "Methods & Functions"

#Region "Load Vendor, Other Payees, Employees, Owners, Inventory"
    ''' <summary>
    ''' A BackgroundWorker passed as sender makes the load cancellable, and Nothing runs it straight
    ''' through. The resulting Vendor list is bound to both vendor combos and then used to reselect
    ''' curVendorID.
    ''' </summary>
    Private Sub LoadVendors(sender As Object)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender}, False)
        Dim methodStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim bCancel As Boolean
            bCancel = False

            ' Any non-null sender is treated as a BackgroundWorker. If a cast fails inside a
            ' cancellation check, the exception is caught there and logged as a warning, and the
            ' load carries on.
            If sender IsNot Nothing Then bCancel = True

            ' With no client selected nothing is loaded and mbLoadedVendors is not touched.
            If GetComboSelectedItemTHREADSAFE(cboClients) Is Nothing Then Exit Sub

            Dim drI As DataRow
            Dim ds As New DataSet
            Dim sMsg As String = ""
            Dim sSQL As String = ""

            ' The fill's return value and sMsg are not checked here. If no "V" table results, the
            ' row loop throws, and the outer handler logs the fault and rethrows.
            sSQL = "EXEC LoadVendorsForClientShort " & AlmeVo.xNullFunctions.iNull(curClientID, 1, True) & ", 'true'"
            Globals.DT.SelectFill(sSQL, "V", ds, sMsg)

            Try
                ' On cancellation bSelecting is cleared before leaving, and mbLoadedVendors stays
                ' unset because the end of the method is never reached.
                If bCancel Then
                    If DirectCast(sender, BackgroundWorker).CancellationPending Then
                        bSelecting = False
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
            End Try

            Try
                If bCancel Then
                    If DirectCast(sender, BackgroundWorker).CancellationPending Then
                        bSelecting = False
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
            End Try

            ' The vendor view picture box is made visible before the rows are processed.
            SetControlVisible_THREADSAFE(pbViewVendor, True)
            Dim lV As New List(Of Object)
            For Each drI In ds.Tables("V").Rows
                Try
                    If bCancel Then
                        If DirectCast(sender, BackgroundWorker).CancellationPending Then
                            bSelecting = False
                            Exit Sub
                        End If
                    End If
                Catch ex As Exception
                    _logger.ForContext("MethodName", MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
                End Try

                Dim bShow As Boolean = True
                ' Inactive vendors are skipped unless they are the payee of the invoice being
                ' edited. For example, if curInvoice has PayeeType Vendor and PayeeID 42, an
                ' inactive row with VendorID 42 is still listed so the existing payee can be
                ' shown.
                If AlmeVo.xNullFunctions.bNull(drI("IsActive"), , True) = False Then
                    bShow = False
                End If

                'make sure if the invoice is inactive we add it to the list anyway
                If curInvoice IsNot Nothing And bShow = False Then
                    If curInvoice.PayeeType = AlmeVo.Enums.ObjectTypes.Vendor Then
                        If curInvoice.PayeeID = AlmeVo.xNullFunctions.iNull(drI("VendorID"), , True) Then
                            bShow = True
                        End If
                    End If
                End If
                Try
                    If bCancel Then
                        If DirectCast(sender, BackgroundWorker).CancellationPending Then
                            bSelecting = False
                            Exit Sub
                        End If
                    End If
                Catch ex As Exception
                    _logger.ForContext("MethodName", MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
                End Try
                ' The display name is VendorName, with " (Address1)" added only when
                ' mFS.ShowVendorAddress is on and Address1 is not empty. An empty address gives
                ' the bare name.
                If bShow = True Then
                    'added the vendor address to the combobox 
                    Dim vName = AlmeVo.xNullFunctions.sNull(drI("VendorName"), , True) &
                        IIf(mFS.ShowVendorAddress,
                            IIf(AlmeVo.xNullFunctions.sNull(drI("Address1"), , True) = "", "", " (" & AlmeVo.xNullFunctions.sNull(drI("Address1"), , True) & ")"),
                            "")
                    ' ShortName always holds the bare vendor name, whatever the address setting.
                    Dim vShortName = AlmeVo.xNullFunctions.sNull(drI("VendorName"), , True)
                    Dim vCode = AlmeVo.xNullFunctions.sNull(drI("VendorCode"), , True)
                    Dim vID = AlmeVo.xNullFunctions.iNull(drI("VendorID"), , True)
                    ' PaymentTypesTerms is used as "<integer>:<rest>". Only the integer part
                    ' before the colon is adjusted below.
                    Dim paymentTypesTerms = AlmeVo.xNullFunctions.sNull(drI("PaymentTypesTerms"), , True)

                    ' This runs only when the row has an ACHActive column and it is false. If the
                    ' integer part is 128 or more and AllowThisAPPaymentType accepts ACH_Rejected
                    ' for it, 128 is subtracted, so "130:x" becomes "2:x". A non-numeric first
                    ' part makes CInt throw, and a value with no colon fails when x(1) is read.
                    If drI.Table.Columns.Contains("ACHActive") AndAlso Not AlmeVo.xNullFunctions.bNull(drI("ACHActive"), , True) Then
                        'how ugly but good code for 1099 ewww.  (4.0.4/4.0.5 -> All the code below to end of Offset 128 routine).
                        Dim x = paymentTypesTerms.ToString.Split(":"c)

                        ' y is already an Integer, so the iNull call in the next line only passes
                        ' it through.
                        Dim y = CInt(x(0))

                        If AlmeVo.xNullFunctions.iNull(y, , True) >= 128 AndAlso SharedObjects.Globals.AllowThisAPPaymentType(AlmeVo.Enums.PaymentTypes.ACH_Rejected, y) Then
                            paymentTypesTerms = CType((y - 128), String) & ":" & x(1)
                        End If
                    End If

                    'Include Term in invoice entry
                    Try
                        If bCancel Then
                            If DirectCast(sender, BackgroundWorker).CancellationPending Then
                                bSelecting = False
                                Exit Sub
                            End If
                        End If
                    Catch ex As Exception
                        _logger.ForContext("MethodName", MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
                    End Try

                    ' IsActive comes straight from the row, so an inactive vendor kept for the
                    ' current invoice still reports IsActive False.
                    Dim oV As New APClasses.InvoiceEntry.Vendor With {.Code = vCode, .Name = vName,
                                                                      .ShortName = vShortName, .Id = vID,
                                                                      .PaymentTypesTerms = paymentTypesTerms, .IsActive = CType(AlmeVo.xNullFunctions.bNull(drI("IsActive"), , True), Boolean)}
                    lV.Add(oV)
                End If
            Next
            ' The same list backs both combos, displayed by Name and by Code, and both use Id as
            ' the value, so the two lists always hold the same vendors.
            SetupLookupComboBox_THREADSAFE(cboVendors, lV, "Name", "Id")
            SetupLookupComboBox_THREADSAFE(cboVendorCode, lV, "Code", "Id")

            ' The reselection by curVendorID is applied only to cboVendors. If no item matches,
            ' the selection is left unchanged.
            If curVendorID > 0 Then
                For Each oV As APClasses.InvoiceEntry.Vendor In cboVendors.Items
                    Try
                        If bCancel AndAlso DirectCast(sender, BackgroundWorker).CancellationPending Then
                            bSelecting = False
                            Exit Sub
                        End If
                    Catch ex As Exception
                        _logger.ForContext("MethodName", MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
                    End Try
                    If oV.Id = curVendorID Then
                        SetComboSelectedItem_THREADSAFE(cboVendors, oV)
                        Exit For
                    End If
                Next
            End If

            ' This is reached only after every row was processed and no cancellation was seen.
            mbLoadedVendors = True
        Catch ex As Exception
            ' Faults are logged and rethrown. The Finally block logs the elapsed time on every
            ' exit, including the early Exit Sub paths.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Two result sets go into one DataSet, "Emp" and "Divs", and each Employee is built from its
    ''' row plus the whole DataSet. The list is not filtered by client, and items are added to
    ''' cboEmployees directly rather than through the thread-safe helpers.
    ''' </summary>
    Private Sub LoadEmployees()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", False)
        Dim methodStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sMsg As String = ""

            Dim drI As DataRow
            Dim ds As New DataSet
            Dim sSQL As String = ""

            'proper class support for employee with Div
            sSQL = "EXEC LoadEmployees"
            Globals.DT.SelectFill(sSQL, "Emp", ds, sMsg)

            sSQL = "EXEC LoadAllDivisionEmployeeAssignments"
            Globals.DT.SelectFill(sSQL, "Divs", ds, sMsg)

            cboEmployees.Items.Clear()
            For Each drI In ds.Tables("Emp").Rows
                If AlmeVo.xNullFunctions.bNull(drI("Active"), , True) Then
                    Dim oEmployee As New Employee(drI, ds)
                    ' VB evaluates the first part as (EmployeeID = RefID) = False, meaning the
                    ' employee is not the current user. The current user's own record is added
                    ' only when the role property allows selecting self. For example, with RefID 7
                    ' the employee 7 is listed only if that property is true.
                    If oEmployee.EmployeeID = SharedObjects.Globals.gUsr.RefID = False Or SharedObjects.Globals.gUsr.CheckRoleProperty("Allow selecting SELF as 'Employee' payee", True) = True Then
                        ' The text is DisplayNameFL, the value is EmployeeID, and Tag carries the
                        ' full Employee object for later use.
                        Dim li As New Common_Objects.ListItem(oEmployee.DisplayNameFL, oEmployee.EmployeeID)
                        li.Tag = oEmployee
                        cboEmployees.Items.Add(li)
                    End If
                End If
            Next

            mbLoadedEmployees = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' The combo ends up with mixed item types: an optional ListItem placeholder followed by
    ''' APClasses.Payee objects, each built with the data-access connection details and the current
    ''' user's RefID.
    ''' </summary>
    Private Sub LoadOtherPayees()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", False)
        Dim methodStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sMsg As String = ""
            Dim val As Common_Objects.ListItem
            Dim drI As DataRow
            Dim ds As New DataSet
            Dim sSQL As String = ""

            If GetComboSelectedItemTHREADSAFE(cboClients) Is Nothing Then Exit Sub

            sSQL = "EXEC LoadOtherPayees " & AlmeVo.xNullFunctions.iNull(curClientID, 1, True) & ", 1"
            Globals.DT.SelectFill(sSQL, "V", ds, sMsg)
            ' clear out existing items.
            ClearComboBoxTHREADSAFE(cboOtherPayees)
            SetComboBoxTextTHREADSAFE(cboOtherPayees, "")
            ' The "<new payee>" entry, with Value -1, is added first and only when the user's role
            ' allows adding payees. Code reading the selection can tell it apart by that value.
            If SharedObjects.Globals.gUsr.CheckRoleProperty("Allow adding new 'Other Payee'", True) = True Then
                'add a new element to the list
                val = New Common_Objects.ListItem
                val.Text = "<new payee>"
                val.Value = -1
                AddObjectToComboBox_THREADSAFE(cboOtherPayees, val)

            End If

            For Each drI In ds.Tables("V").Rows
                Dim oP As New APClasses.Payee(drI, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                AddObjectToComboBox_THREADSAFE(cboOtherPayees, oP)
            Next

            mbLoadedOtherPayees = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Owners are listed as ListItems whose value is ContactID and whose third argument is
    ''' CostCenterID, with the client taken from curClientID.
    ''' </summary>
    Private Sub LoadOwners()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", False)
        Dim methodStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sMsg As String = ""

            Dim drI As DataRow
            Dim ds As New DataSet
            Dim sSQL As String = ""

            If GetComboSelectedItemTHREADSAFE(cboClients) Is Nothing Then Exit Sub

            sSQL = "EXEC [LoadAPHomeowners] " & AlmeVo.xNullFunctions.iNull(curClientID, 1, True)
            Globals.DT.SelectFill(sSQL, "O", ds, sMsg)

            ClearComboBoxTHREADSAFE(cboOwners)
            SetComboBoxTextTHREADSAFE(cboOwners, "")
            For Each drI In ds.Tables("O").Rows
                '3/1/11 - now using the reduced dataload dataset (just well, contact and costcenter)
                Dim dName = ""
                Dim address = ""
                dName = AlmeVo.xNullFunctions.sNull(drI("DisplayName"), , True)
                ' The address is Address1, with " #UnitNumber" appended when a unit exists. If
                ' Address1 is empty but the unit is "3", the address becomes " #3".
                address = AlmeVo.xNullFunctions.sNull(drI("Address1"), , True) & IIf(AlmeVo.xNullFunctions.sNull(drI("UnitNumber"), , True) = "", "", " #" & AlmeVo.xNullFunctions.sNull(drI("UnitNumber"), , True))

                ' The text is "DisplayName  (address)", with the parentheses left off when the
                ' address is empty. For example, "D" with address "A #3" gives "D  (A #3)".
                Dim val As New Common_Objects.ListItem(dName & IIf(address = "", "", "  (" & address & ")"), AlmeVo.xNullFunctions.iNull(drI("ContactID"), , True), AlmeVo.xNullFunctions.iNull(drI("CostCenterID"), , True))
                AddObjectToComboBox_THREADSAFE(cboOwners, val)
            Next

            mbLoadedOwners = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

#End Region

#Region "Get vendor default settings"
    ''' <summary>
    ''' ISNULL makes a NULL CombinePayments read as true. b starts as False, which is what is
    ''' returned if the query leaves it unset, for example when no vendor matches.
    ''' </summary>
    Private Function GetCombinePaymentDefault(vID As Integer) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {vID}, False)
        Dim methodStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sMsg As String = ""
            Dim b As Boolean = False

            Dim sSql As String = ""

            sSql = "SELECT ISNULL(CombinePayments, 1) AS CombinePayments FROM Vendors WHERE VendorID = " & AlmeVo.xNullFunctions.iNull(vID, 1, True)

            Globals.DT.SelectScalarObject(sSql, b, "b", sMsg)

            Return b
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    'is this vendor a 1099 vendor
    Private Function IsVendor1099Required(vID As Integer) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {vID}, False)
        Dim methodStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sMsg As String = ""
            Dim b As Boolean = False

            Dim sSql As String = ""

            ' Unlike the combine-payments query, Requires1099 is not wrapped in ISNULL. A NULL
            ' value or a missing vendor leaves whatever SelectScalarObject puts into b, starting
            ' from False.
            sSql = "SELECT Requires1099 FROM Vendors WHERE VendorID = " & AlmeVo.xNullFunctions.iNull(vID, 1, True)

            Globals.DT.SelectScalarObject(sSql, b, "b", sMsg)

            Return b
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    ''' <summary>
    ''' The status query runs only for vendors that InsuranceRequired reports as not exempt.
    ''' Otherwise the result is False.
    ''' </summary>
    Private Function IsInsuranceExpired(vID As Integer) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {vID}, False)
        Dim methodStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim expired As Boolean

            ' only if required, check for insurance expiration
            If InsuranceRequired(vID) Then
                ' check that the vendor insurance for this vendor has not expired
                Dim sMsg As String = ""
                Dim ins As Integer = 0
                Dim sSQL As String = ""
                ' When TrackVendorInsurance is off, the query returns 1, so the vendor is never
                ' treated as expired.
                sSQL = "SELECT CASE WHEN TrackVendorInsurance = 1 THEN dbo.GetInsuranceStatusForVendor(" & AlmeVo.xNullFunctions.iNull(vID, 1, True) & ") ELSE 1 END FROM MgmtCoSettings"

                Globals.DT.SelectScalarObject(sSQL, ins, "i", sMsg)

                ' Status 0 or 2 counts as expired, and any other value does not. For example, 1
                ' from the tracking-off branch gives False.
                expired = ins = 0 Or ins = 2
            Else
                expired = False
            End If

            Return expired
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    ''' <summary>
    ''' The exemption flag is inverted to give the result. Every failure path answers True
    ''' (insurance required): a failed fill, an exception, or an empty result.
    ''' </summary>
    Private Function InsuranceRequired(vID As Integer) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {vID}, False)
        Dim methodStopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim ds As New DataSet
                Dim sMsg As String = ""
                Dim insuranceAwaiting As Boolean = True
                'check if Vendor is insurance exempt
                Dim sSQL As String = "EXEC [IsVendorInsuranceExempt] " & AlmeVo.xNullFunctions.iNull(vID, 1, True)
                ' A failed fill returns True at once, so the insurance status check still runs.
                If Not Globals.DT.SelectFill(sSQL, "v", ds, sMsg) Then Return True

                For Each drI As DataRow In ds.Tables("v").Rows
                    ' Only the first row is read. For example, InsuranceExempt 1 gives False, and
                    ' a NULL flag is converted by bNull before it is inverted.
                    insuranceAwaiting = Not AlmeVo.xNullFunctions.bNull(drI("InsuranceExempt"), , True)
                    Exit For
                Next
                Return insuranceAwaiting
            Catch ex As Exception
                ' Exceptions are logged as warnings and swallowed here. They are not rethrown to
                ' the outer fault logging, and the method returns True.
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
                Return True
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodStopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

#End Region

#End Region

End Class
