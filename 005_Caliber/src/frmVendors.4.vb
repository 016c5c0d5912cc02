' Vendor toolbox form methods: importing vendors from a chosen Jet database file, printing vendor
' reports, and driving the other-payees grid buttons. The import reads each vendor row into a new
' APClasses.Vendor and saves it. It then adds liability and workers' compensation insurance
' records keyed by the saved VendorID, and finally reloads the grid through LoadVendors, the same
' call the refresh button makes. Every method follows one pattern: MethodTimeLogger.Enter, a
' Stopwatch, Fault then rethrow on any exception, and an elapsed-time Log in Finally, which also
' runs on an early Exit Sub.
Imports AlmeVo
Imports AlmeVo.xNullFunctions

Partial Public Class frmVendors
    Inherits Common_Objects.ToolboxBase

    ''' <summary>
    ''' Runs one pass over the source table, saving each vendor before its insurance because the
    ''' insurance rows need cl.VendorID. The flag decides whether the source "Vendor Number" is kept
    ''' as VAcctNumber or left blank.
    ''' </summary>
    Private Sub ImportTopsVendors(ByVal bUseExistingVendorNum As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", {bUseExistingVendorNum}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            Dim myOLEDBCommand As System.Data.OleDb.OleDbCommand
            Dim myOLEDBConnection As System.Data.OleDb.OleDbConnection
            Dim myDA As System.Data.OleDb.OleDbDataAdapter
            Dim DS As DataSet
            Dim sSQL As String = ""
            Dim sError As String
            Dim r As DataRow
            Dim nCount As Integer
            Dim cl As APClasses.Vendor
            Dim clnew As APClasses.Vendor
            Dim con As APClasses.VendorContact
            Dim conNew As APClasses.VendorContact
            Dim ins As APClasses.VendorInsurance
            Dim insNew As APClasses.VendorInsurance
            Dim sDate As String
            Dim ins1 As APClasses.VendorInsurance
            Dim insNew1 As APClasses.VendorInsurance
            Dim sDate1 As String
            Dim dExp As Date

            sSQL = ""
            ' The wait cursor is set before the file dialog opens. It is restored at the end of
            ' the Try whether the dialog is accepted or cancelled.
            Me.Cursor = Cursors.WaitCursor
            Cursor.Show()

            ' On Cancel nothing is read, but the status bar reset, cursor reset and LoadVendors
            ' below still run.
            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Dim sAddress1 As String
                Dim sAddress2 As String
                Dim sCity As String
                Dim sState As String
                Dim sZip As String

                ' The selected file path becomes the Jet Data Source, so the file must be a
                ' database readable by the Jet OLE DB 4.0 provider.
                myOLEDBConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ofd.FileName & ";User Id=admin;Password=;")
                myOLEDBCommand = New System.Data.OleDb.OleDbCommand("", myOLEDBConnection)

                myDA = New System.Data.OleDb.OleDbDataAdapter("", myOLEDBConnection)
                DS = New DataSet
                sError = ""
                nCount = 0

                ' Only rows whose [Vendor Type] is 'V' are imported; other row types in the same
                ' table are ignored.
                sSQL = "SELECT * FROM Vendors WHERE [Vendor Type] = 'V'"
                myDA.SelectCommand.CommandText = sSQL
                myDA.Fill(DS, "Vendors")
                For Each r In DS.Tables("Vendors").Rows

                    ' A fresh Vendor is built for every row, so nothing from the previous row
                    ' carries over.
                    cl = New APClasses.Vendor(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                    nCount = nCount + 1

                    fMain.StatusText = "Importing Vendors (" & nCount & " of " & DS.Tables("Vendors").Rows.Count & ")"
                    ' The percentage is rounded by CInt. For example, row 3 of 8 gives 300 / 8 =
                    ' 37.5, which rounds to 38.
                    fMain.StatusBarValue = CInt(nCount * 100 / DS.Tables("Vendors").Rows.Count)

                    ' clnew refers to the same Vendor object as cl, so every field set through
                    ' clnew is what cl.Save writes.
                    clnew = cl
                    If bUseExistingVendorNum = True Then
                        clnew.VAcctNumber = sNull(r("Vendor Number"), 0, True)
                    Else
                        clnew.VAcctNumber = ""
                    End If
                    clnew.CompanyName = sNull(r("Vendor Name"), 0, True)
                    clnew.Address = New CommonClasses.Address
                    With clnew.Address
                        .Address1 = sNull(r("Vendor Address1"), 0, True)
                        sAddress1 = ""
                        sAddress2 = ""
                        sCity = ""
                        sState = ""
                        sZip = ""
                        ' With no third address line, the second line is treated as the "city,
                        ' state zip" line. Otherwise the second line is kept as the street's
                        ' second line and the third is parsed.
                        If sNull(r("Vendor Address3"), 0, True) = "" Then
                            ' Example: Address2 "Austin, TX 78701" gives City "Austin", State "TX"
                            ' and Zip "78701", while sAddress1 stays "". A comma-free Address2
                            ' such as "Suite 5" instead lands in sAddress1.
                            ParseAddress(sNull(r("Vendor Address2"), 0, True), sAddress1, sAddress2, sState, sZip)
                        Else
                            sAddress1 = sNull(r("Vendor Address2"), 0, True)
                            ' sAddress1 is already non-empty here, so a comma-free third line is
                            ' sent to the city slot by ParseAddress rather than overwriting the
                            ' second line.
                            ParseAddress(sNull(r("Vendor Address3"), 0, True), sAddress1, sAddress2, sState, sZip)
                        End If
                        ' ParseAddress takes its arguments by position, so sAddress1 holds the
                        ' second street line and sAddress2 holds the city.
                        .Address2 = sAddress1
                        .City = sAddress2
                        .State = sState
                        .Zip = sZip
                    End With
                    ' The first contact is stored only when a name is present and is marked
                    ' primary. Its Added state flags it for insertion when the vendor is saved.
                    If sNull(r("Vendor Contact"), 0, True) <> "" Then
                        con = New APClasses.VendorContact(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                        con.Name = sNull(r("Vendor Contact"), 0, True)
                        con.Phone = sNull(r("Vendor Phone Number"), 0, True)
                        con.IsPrimary = True
                        con.ObjectState = AlmeVo.Enums.ObjectStates.Added
                        clnew.Contacts.Add(con)
                    End If

                    ' The second contact, when present, is added as non-primary, so a vendor gets
                    ' zero, one or two contacts.
                    If sNull(r("Vendor Contact2"), 0, True) <> "" Then
                        conNew = New APClasses.VendorContact(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                        conNew.Name = sNull(r("Vendor Contact2"), 0, True)
                        conNew.Phone = sNull(r("Vendor Phone Number2"), 0, True)
                        conNew.IsPrimary = False
                        conNew.ObjectState = AlmeVo.Enums.ObjectStates.Added
                        clnew.Contacts.Add(conNew)
                    End If


                    clnew.EIN = sNull(r("FED ID Number"), 0, True)
                    ' Only a flag exactly equal to "Y" sets Requires1099; any other value,
                    ' including blank, leaves it False.
                    clnew.Requires1099 = IIf(sNull(r("1099 Flag"), 0, True) = "Y", True, False)
                    clnew.Fax = sNull(r("Fax Number"), 0, True)
                    clnew.Email = sNull(r("Email Address"), 0, True)
                    ' This only drops the alias; cl still references the populated vendor that is
                    ' saved next.
                    clnew = Nothing

                    ' A failed save skips this row's insurance, since no VendorID exists to attach
                    ' it to. The loop then moves on to the next row.
                    If Not cl.Save(sError) Then Continue For
                    ' A liability record is created only when the row names an insurer.
                    If sNull(r("Liab Insur Co"), 0, True) <> "" Then
                        ins = New APClasses.VendorInsurance(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                        insNew = ins
                        insNew.VendorID = cl.VendorID
                        insNew.Type = AlmeVo.Enums.InsuranceTypes.Liability
                        insNew.InsuranceCompany = sNull(r("Liab Insur Co"), 0, True)
                        insNew.PolicyNumber = sNull(r("Liab Insr Policy Number"), 0, True)
                        sDate = sNull(r("Liab Insr Exp Date"), 0, True)
                        ' "00000000" is rejected before parsing. When no date is applied,
                        ' ExpirationDate keeps whatever value the VendorInsurance object was
                        ' constructed with.
                        If sDate <> "00000000" AndAlso Date.TryParseExact(sDate, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dExp) Then
                            ' The legacy field is yyyyMMdd and is parsed with that exact
                            ' format. A blank or unreadable value is treated like no date.
                            insNew.ExpirationDate = dExp
                        End If
                        ' Hold is set only when expiry is later than tomorrow. An expiry two days
                        ' out gives True; tomorrow, today or earlier gives False.
                        If insNew.ExpirationDate > DateAdd(DateInterval.Day, 1, Today) Then
                            insNew.HoldPaymentOnExpiration = True
                        Else
                            insNew.HoldPaymentOnExpiration = False
                        End If
                        insNew = Nothing
                        ' The import continues to the next step whatever this Save returns.
                        ins.Save(sError)
                    End If

                    ' Workers' compensation insurance follows the same rules as liability, reading
                    ' the WRKC columns and sharing dExp.
                    If sNull(r("WRKC Insr Insur Co"), 0, True) <> "" Then
                        ins1 = New APClasses.VendorInsurance(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                        insNew1 = ins1
                        insNew1.VendorID = cl.VendorID
                        insNew1.Type = AlmeVo.Enums.InsuranceTypes.WorkersComp
                        insNew1.InsuranceCompany = sNull(r("WRKC Insr Insur Co"), 0, True)
                        insNew1.PolicyNumber = sNull(r("WRKC Insr Policy Number"), 0, True)
                        sDate1 = sNull(r("WRKC Insr Exp Date"), 0, True)
                        If sDate1 <> "00000000" AndAlso Date.TryParseExact(sDate1, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dExp) Then
                            insNew1.ExpirationDate = dExp
                        End If
                        If insNew1.ExpirationDate > DateAdd(DateInterval.Day, 1, Today) Then
                            insNew1.HoldPaymentOnExpiration = True
                        Else
                            insNew1.HoldPaymentOnExpiration = False
                        End If
                        insNew1 = Nothing
                        ins1.Save(sError)
                    End If
                Next
            End If

            ' These resets run after both an accepted and a cancelled dialog. LoadVendors then
            ' refreshes the grid so imported vendors appear.
            fMain.StatusText = ""
            fMain.StatusBarValue = 0
            Me.Cursor = Cursors.Default
            Cursor.Show()
            LoadVendors()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Fills City, State and Zip from a "city, state zip" string. A string without exactly one
    ''' comma goes to Address2 when that is still empty, otherwise to City. The ByRef arguments are
    ''' only overwritten on the branch that applies.
    ''' </summary>
    Private Sub ParseAddress(ByVal addr As String, ByRef Address2 As String, ByRef City As String, ByRef State As String, ByRef Zip As String)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", {addr, Address2, City, State, Zip}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sArr() As String
            Dim sArr2() As String
            sArr = addr.Split(","c)
            ' Exactly one comma is required. "Dallas, TX, 75201" splits into three parts and falls
            ' through to the whole-string branch.
            If sArr.Length = 2 Then
                City = sArr(0).Trim
                sArr2 = sArr(1).Trim.Split(" "c)
                ' The part after the comma must split on single spaces into exactly two tokens to
                ' yield State and Zip. "New York 10001" gives three tokens, so the whole trimmed
                ' text becomes State and Zip is left unchanged.
                If sArr2.Length = 2 Then
                    State = sArr2(0).Trim
                    Zip = sArr2(1).Trim
                Else
                    State = sArr(1).Trim
                End If
            Else
                If Address2 = "" Then
                    Address2 = addr
                Else
                    City = addr
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the vendor grid on demand.
    ''' </summary>
    Private Sub tsbRefresh_Click(sender As Object, e As EventArgs) Handles tsbRefresh.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            LoadVendors()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' The chosen radio button picks the stored procedure, title and grouping column for a grouped
    ''' grid report. r4 instead opens the invoice options dialog for the selected vendor and exits
    ''' without running a report.
    ''' </summary>
    Private Sub tsbPrint_Click(sender As Object, e As EventArgs) Handles tsbPrint.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim f As New frmSelectVendorReportType
            If f.ShowDialog = DialogResult.OK Then
                Me.Cursor = Cursors.WaitCursor
                Cursor.Show()
                Dim r As Reports.DataGridReportGrouped
                Dim nClientID As Integer = 0
                Dim params(1) As OleDb.OleDbParameter
                ' Both parameters are always filled; a dashboard that is not a client or division
                ' sends 0 for that ID.
                If TypeOf gCore.CurrentDashboard Is ucClient Then
                    nClientID = gCore.CurrentClient.ClientID
                    params(0) = New OleDb.OleDbParameter("@ClientID", gCore.CurrentClient.ClientID)
                Else
                    params(0) = New OleDb.OleDbParameter("@ClientID", 0)
                End If
                Dim p0 As New OleDb.OleDbParameter("@ClientID", nClientID)
                p0.OleDbType = OleDb.OleDbType.Integer
                If TypeOf gCore.CurrentDashboard Is ucDivision Then
                    params(1) = New OleDb.OleDbParameter("@DivisionID", gCore.CurrentDivision.DivisionID)
                Else
                    params(1) = New OleDb.OleDbParameter("@DivisionID", 0)
                End If
                If f.r0.Checked Then
                    ' Alphabetical listing with no grouping column; r1 groups by VendorType and r2
                    ' by CompanyName.
                    r = New Reports.DataGridReportGrouped(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), "LoadAllVendorsAlphabetically", params, "Vendors", "Vendor Report", "", "", Nothing, True, True, 0, True, 0)
                ElseIf f.r1.Checked Then
                    r = New Reports.DataGridReportGrouped(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), "LoadAllVendorsByActivityType", params, "Vendors by Activity Type", "Vendor Report", "VendorType", "Activity Type:  ", Nothing, True, True, 0, True, 0)
                ElseIf f.r2.Checked Then
                    r = New Reports.DataGridReportGrouped(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), "LoadAllVendorsByName", params, "Vendors by Name", "Vendor Report", "CompanyName", "", Nothing, True, True, 0, True, 0)
                ElseIf f.r3.Checked Then
                    Dim ar As New ArrayList
                    r = New Reports.DataGridReportGrouped(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), "[LoadVendor1099Report]", params, "Vendors 1099 Info", "Vendor Report", "", "", Nothing, True, True, 0, True, 0)
                ElseIf f.r4.Checked Then
                    ' The grid row's Tag holds the source DataRow. The dialog title is
                    ' "CompanyName - Location", or just CompanyName when Location is blank.
                    If dgMain.SelectedRows.Count > 0 Then
                        Dim r0 As DataRow = CType(dgMain.SelectedRows.Item(0).Tag, DataRow)
                        Dim frm As New AP___Vendor_Management.frmSelectInvoicesOptions(xNullFunctions.iNull(r0("VendorID"), 0, True), AlmeVo.Enums.ObjectTypes.Vendor, xNullFunctions.sNull(r0("CompanyName"), 0, True) & IIf(xNullFunctions.sNull(r0("Location"), 0, True) <> "", " - " & xNullFunctions.sNull(r0("Location"), 0, True), ""))
                        frm.ShowDialog()
                    Else
                        MsgBox("You must first select a vendor if you wish to run the Vendor Payment/Invoice Report.", vbExclamation, "No Vendor Selected")
                    End If
                    Me.Cursor = Cursors.Default
                    Cursor.Show()
                    ' Exit Sub leaves the Try, but the Finally block still stops the stopwatch and
                    ' logs.
                    Exit Sub
                Else
                    Me.Cursor = Cursors.Default
                    Cursor.Show()
                    Exit Sub
                End If

                Dim sError As String = ""
                ' RunReport reports problems through sError rather than by throwing. A non-empty
                ' message is shown and the viewer is skipped.
                r.RunReport(sError)
                If sError <> "" Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Else
                    ReportGenUtility.Functions.ShowReportViewer(r, False)
                End If

                Me.Cursor = Cursors.Default
                Cursor.Show()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Double-click prefers editing and falls back to viewing, so users without edit rights can
    ''' still open a payee read-only.
    ''' </summary>
    Private Sub dgOtherPayees_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgOtherPayees.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If tsbEditOtherPayee.Enabled Then
                tsbEditOtherPayee.PerformClick()
            Else
                If tsbViewOtherPayee.Enabled Then
                    tsbViewOtherPayee.PerformClick()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    Private Sub dgOtherPayees_SelectionChanged(sender As Object, e As EventArgs) Handles dgOtherPayees.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            tsbViewOtherPayee.Enabled = (dgOtherPayees.SelectedRows.Count > 0)
            ' Without the "Manage Vendors" role the edit and delete buttons are not touched here,
            ' so they keep whatever state they already had.
            If fMain.CheckRolePropertyForForm("Manage Vendors", True) Then
                tsbEditOtherPayee.Enabled = (dgOtherPayees.SelectedRows.Count > 0)
                tsbDeleteOtherPayee.Enabled = (dgOtherPayees.SelectedRows.Count > 0)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a Payee from the DataRow stored in the selected row's Tag and opens it in frmPayee
    ''' with the client dataset and the payee's ClientID.
    ''' </summary>
    Private Sub tsbViewOtherPayee_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbViewOtherPayee.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                If dgOtherPayees.SelectedRows.Count > 0 Then
                    Dim p As New APClasses.Payee(CType(dgOtherPayees.SelectedRows(0).Tag, DataRow), DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                    Dim f As New AP___Invoice_Entry.frmPayee(p, mDSClients, True, True, p.ClientID)
                    f.ShowDialog()
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub
End Class
