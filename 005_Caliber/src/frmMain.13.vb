' Menu handlers on the main form for spreadsheet imports, toolbox toggles, vendor and invoice
' screens, and 1099 output. The two Excel imports follow one pattern: pick a file, load it into a
' DataSet, load a lookup table from the database, then walk the first table from row index 1,
' matching each row to records and writing changes row by row. The management menu recomputes item
' visibility on every popup from the settings in gMgmtCO, the gCaliberExpress flag and the user's
' role properties. The 1099 handler chains two modal dialogs, runs a stored procedure for each
' chosen client and merges the results into one table for the preview form.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports Caliber.Constants
Imports Caliber.Global
Imports CaliberData
Imports CommonClasses
Imports Common_Objects
Imports DataImport
Imports DevExpress.XtraBars
Imports EmailAccessAPI
Imports ExistingContactFinder
Imports Hydra
Imports Integrations
Imports AlmeVo
Imports LoggingService
Imports SDKLibrary
Imports SharedObjects
Imports SharedObjects.ComboObj
Imports System.Reflection
Imports Caliber.Base
Imports Caliber.TaskAgent

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Declarations "

#End Region

    ''' <summary>
    ''' Links renter contacts from a spreadsheet to unit accounts. Each row's unit number (column 4)
    ''' and short group name (column 5) pick a UnitAccountID from the unit query. Rows with a real
    ''' occupant name then get a new renter Contact and a SaveUnitAccountContact link. A failed
    ''' contact save skips that row, while a failed link ends the import; rows already processed
    ''' stay saved.
    ''' </summary>
    Private Sub ImportRenterContactsFromExcel(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim dlg = New OpenFileDialog()
            If dlg.ShowDialog = DialogResult.Cancel Then
                Exit Sub
            End If
            Dim ed As ExcelData = New ExcelData(dlg.FileName)
            Dim ms As String = ""
            Dim ds As DataSet = New DataSet
            If Not ed.GetDataSet(ds, ms) Then
                MsgBox(ms)
            End If
            Dim unds As DataSet = New DataSet
            Dim sql As String = ""
            ' The LEFT JOIN keeps units without an account, so UnitAccountID can be null in the
            ' lookup. The WHERE on g.IsDeleted still drops units whose group is missing, since a
            ' null never equals 0.
            sql = "SELECT ua.UnitAccountID,u.UnitID,u.GroupID,u.UnitNumber,g.GroupName " & _
                "FROM Units u LEFT JOIN UnitAccounts ua ON ua.UnitID = u.UnitID " & _
                "LEFT JOIN Groups g ON g.GroupID = u.GroupID " & _
                "WHERE u.IsDeleted = 0 AND g.IsDeleted = 0"
            If Not DT.SelectFill(sql, "Units", unds, ms) Then
                MsgBox(ms, MsgBoxStyle.Exclamation, gBrandName)
            End If
            ' Row index 0 of the table is never processed; rows run from index 1 to the last.
            For ri As Integer = 1 To ds.Tables(0).Rows.Count - 1
                Dim dr As DataRow = ds.Tables(0).Rows(ri)
                Dim shortname As String = sNull(dr(5)).Trim
                Dim unacctid As Integer = 0
                Dim c As Contact
                Dim saved As Boolean
                ' Select can return several units with this UnitNumber, and the group name tests
                ' below pick one of them. The value from sNull(..., 1) is placed directly into the
                ' DataTable filter expression.
                Dim ud() As DataRow = unds.Tables("Units").Select("UnitNumber = " & sNull(dr(4), 1))
                For Each foundRow As DataRow In ud
                    ' The first candidate whose trimmed, lower-cased GroupName starts with the
                    ' lower-cased short name wins. When the short name is a squashed code, the
                    ' alias branches map it to a spaced prefix instead. For example, short name
                    ' CoalCreek fails this test against a group named Coal Creek something,
                    ' because "coal creek" does not start with "coalcreek", and then matches the
                    ' next branch. Only that branch lower-cases the short name; the other aliases
                    ' compare it case-sensitively.
                    If shortname.Trim <> "" AndAlso sNull(foundRow("GroupName")).Trim.ToLower.StartsWith(shortname.Trim.ToLower) Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname.Trim.ToLower = "coalcreek" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("coal creek") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname = "IssaquahCrown" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("issaquah crown") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname = "LakeBellevue" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("lake bellevue") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname = "Olympic" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("olympic village") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname = "RentonRidge" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("renton ridge") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname = "Regency" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("regency") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname = "ShadowWood" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("shadow wood") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname = "WashShores2" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("bellanex shores ii") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname = "BellevueHigh" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("bellevue high") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname = "ParkMeridian" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("park meridian") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname = "ParkProf" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("park prof") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname = "RacquetClub" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("raquet club") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname = "SammamishLandg" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("sammamish landing") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname = "TowneCrest" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("towne crest") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname = "TheHeights" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("the heights at issaquah ridge") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname = "TheVilla" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("the villa") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname = "VillageMontr" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("village at montreux") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname = "WashShore1" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("bellanex shores i") And Not sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("bellanex shores ii") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    ElseIf shortname = "Waterford" And sNull(foundRow("GroupName")).Trim.ToLower.StartsWith("wateford court") Then
                        unacctid = iNull(foundRow("UnitAccountID"))
                        Exit For
                    End If
                Next
                ' If no group matched, unacctid stays 0 and the row is skipped.
                If unacctid = 0 Then
                    Continue For
                End If
                ' Renter is set on every new contact, but nothing is stored unless the name check
                ' below sets saved.
                c = New Contact(cp)
                saved = False
                c.Renter = True
                ' Column 13 holds the display name. A blank cell, or one reading vacant in any
                ' case after trimming, leaves the unit without a renter. Name parts come from
                ' columns 16/17 and 21/22.
                If sNull(dr(13)) <> "" AndAlso sNull(dr(13)).Trim.ToLower <> "vacant" Then
                    saved = True
                    c.FirstName1 = sNull(dr(16))
                    c.LastName1 = sNull(dr(17))
                    c.DisplayName = sNull(dr(13))
                    c.FirstName2 = sNull(dr(21))
                    c.LastName2 = sNull(dr(22))
                End If
                If saved Then
                    ' A failed contact save is reported and the row is not linked.
                    If Not c.Save(ms) Then
                        MsgBox(ms, MsgBoxStyle.Exclamation, gBrandName)
                        Continue For
                    End If
                    ' Links the saved contact to the matched unit account as an occupant and
                    ' renter, and not as owner, primary, primary occupant or third party. ToArray
                    ' with the parameter type turns the ArrayList into the typed array assigned to
                    ' params.
                    Dim params() As OleDbParameter = New ArrayList From {
                        BuildParam.BuildParam(OleDbType.Integer, 0, "@UnitAccountContactID"),
                        BuildParam.BuildParam(OleDbType.Integer, unacctid, "@UnitAccountID"),
                        BuildParam.BuildParam(OleDbType.Integer, c.ContactID, "@ContactID"),
                        BuildParam.BuildParam(OleDbType.Boolean, False, "@IsOwner"),
                        BuildParam.BuildParam(OleDbType.Boolean, False, "@IsPrimary"),
                        BuildParam.BuildParam(OleDbType.Boolean, True, "@IsOccupant"),
                        BuildParam.BuildParam(OleDbType.Boolean, False, "@IsPrimaryOccupant"),
                        BuildParam.BuildParam(OleDbType.Boolean, False, "@Is3rdParty"),
                        BuildParam.BuildParam(OleDbType.Boolean, True, "@IsRenter"),
                        BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"),
                        BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID")
                    }.ToArray(GetType(OleDbParameter))
                    ' Unlike a failed contact save, a failed link ends the whole import. The
                    ' contact for this row is already saved, and earlier rows keep their links.
                    If Not DT.ExecuteSP("[SaveUnitAccountContact]", params, ms) Then
                        MsgBox(ms, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any unexpected exception ends the import with only a message box; for example, a
            ' sheet with fewer than 23 columns fails when index 22 is read.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a spreadsheet value into Vendors.StateTaxID, with column 0 as the vendor code and
    ''' column 12 as the value (read into termdays). Codes are matched against the non-deleted
    ''' vendors loaded once up front. Rows with an empty column 12 are skipped, every vendor with a
    ''' matching code is updated, and a failed update shows a message before moving on.
    ''' </summary>
    Private Sub ImportVendorStateTaxIDsFromExcel(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim sql As String = ""
            Dim dlg = New OpenFileDialog()
            If dlg.ShowDialog = DialogResult.Cancel Then
                Exit Sub
            End If
            Dim ed As ExcelData = New ExcelData(dlg.FileName)
            Dim ms As String = ""
            Dim ds As DataSet = New DataSet
            If Not ed.GetDataSet(ds, ms) Then
                MsgBox(ms)
            End If
            Dim vends As DataSet = New DataSet
            sql = "SELECT VendorID, VendorCode FROM Vendors WHERE IsDeleted = 0"
            If Not DT.SelectFill(sql, "Vendors", vends, ms) Then
                MsgBox(ms, MsgBoxStyle.Exclamation, gBrandName)
            End If
            ' As in the renter import, processing starts at row index 1.
            For ri As Integer = 1 To ds.Tables(0).Rows.Count - 1
                Dim dr As DataRow = ds.Tables(0).Rows(ri)
                Dim code As String = sNull(dr(0))
                Dim termdays As String = sNull(dr(12))
                If termdays = "" Then
                    Continue For
                End If
                Dim ud() As DataRow = vends.Tables("Vendors").Select("VendorCode = " & sNull(code, 1))
                For Each foundRow As DataRow In ud
                    ' The statement is built by string concatenation from sNull(..., 1) and
                    ' iNull(..., 1), with one UPDATE per matching vendor row.
                    sql = "UPDATE Vendors SET StateTaxID = " & sNull(termdays, 1) & " WHERE VendorID = " & iNull(foundRow("VendorID"), 1)
                    If Not DT.ExecuteSQL(sql, ms) Then
                        MsgBox(ms, MsgBoxStyle.Exclamation, gBrandName)
                    End If
                Next
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the Reporting toolbox to match the menu item's Checked state; nothing happens
    ''' while mAdmin.uHome is Nothing.
    ''' </summary>
    Private Sub HomeReportsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HomeReportsToolStripMenuItem.ItemClick

        If Not mAdmin.uHome Is Nothing Then
            mAdmin.uHome.ToggleToolbox1("Reporting", HomeReportsToolStripMenuItem.Checked)
        End If

    End Sub

    ''' <summary>
    ''' Calls OpenNewInvoiceForm with Guid.Empty and 0 under a wait cursor. The default cursor comes
    ''' back only if that call returns normally.
    ''' </summary>
    Private Sub NewInvoiceEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewInvoiceEntryToolStripMenuItem.ItemClick
        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()
        OpenNewInvoiceForm(Guid.Empty, 0)
        Me.Cursor = Cursors.Default
        Cursor.Show()
    End Sub

    Private Sub ManageVendorsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManageVendorsToolStripMenuItem.ItemClick
        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()
        Dim clientId As Integer = 0
        ' clientId stays 0 here. Only an OK result reloads the home vendor view fV, and only when
        ' both uHome and fV exist.
        Dim fVMan As AP___Vendor_Management.frmDXMain = New AP___Vendor_Management.frmDXMain(clientId, gUsr, gMgmtCO.TrackVendorInsurance)
        Dim r As DialogResult = fVMan.ShowDialog()
        If r = Windows.Forms.DialogResult.OK Then
            If Not mAdmin.uHome Is Nothing AndAlso Not mAdmin.uHome.fV Is Nothing Then
                mAdmin.uHome.fV.Reload()
            End If
        End If
        Me.Cursor = Cursors.Default
        Cursor.Show()
    End Sub

    ''' <summary>
    ''' Handles BeforePopup, so visibility is recomputed from the current settings and roles each
    ''' time the menu opens. The maintenance item starts hidden and appears only when
    ''' MaintenanceCompany is on outside gCaliberExpress.
    ''' </summary>
    Private Sub ManagementToolStripMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As CancelEventArgs) Handles ManagementMenuPopup.BeforePopup
        MaintenanceCompanyToolStripMenuItem.Visible = False
        ' The rental item shows wherever the rental option is on, outside the Express edition.
        Me.RentalPropertySettingsToolStripMenuItem.Visible = gMgmtCO.UseRental And Not gCaliberExpress
        If gMgmtCO.MaintenanceCompany And Not gCaliberExpress Then
            MaintenanceCompanyToolStripMenuItem.Visible = True
        ElseIf gMgmtCO.UseRental And Not gCaliberExpress Then
            Me.RentalPropertySettingsToolStripMenuItem.Visible = True
        End If
        ' Portal settings need UseCaliberWeb2, a non-Express session and the role. Fact sheets
        ' depend on the role alone. Escrow documents need UseResaleDocs, a non-Express session and
        ' either of two roles. VB And/Or evaluate both sides, so the role checks run even when a
        ' setting is off.
        Me.CaliberWebSettingsToolStripMenuItem.Visible = gMgmtCO.UseCaliberWeb2 And Not gCaliberExpress And gUsr.CheckRoleProperty("Manage Caliber Portal")
        Me.FactSheetSettingsToolStripMenuItem.Visible = gUsr.CheckRoleProperty("Manage Fact Sheets")
        Me.EscrowDocumentsToolStripMenuItem.Visible = gMgmtCO.UseResaleDocs And Not gCaliberExpress And
            (gUsr.CheckRoleProperty("Manage Custom Field Codes") Or gUsr.CheckRoleProperty("Run Escrow Documents Report"))
    End Sub

    Private Sub ImportACHDefinitionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportACHDefinitionsToolStripMenuItem.ItemClick
        ' Opens the standard data mapper modally in ACHDefinitions mode; its dialog result is not
        ' examined.
        Dim frm As New frmDataMapperStandard(gCore, ImportTypes.ACHDefinitions)
        frm.ShowDialog()
    End Sub

    Private Sub Configure1099PrintSettingsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Configure1099PrintSettingsToolStripMenuItem.ItemClick
        Dim frm As New frmConfigure1099Layouts
        frm.ShowDialog()
    End Sub

    Private Sub InspectionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InspectionsToolStripMenuItem.ItemClick
        ' Same toggle pattern as the reporting item, but applied to the Inspections toolbox on
        ' uAdmin.uGroup; it is skipped when uGroup is Nothing.
        If Not uAdmin.uGroup Is Nothing Then
            uAdmin.uGroup.ToggleToolbox1("Inspections", InspectionsToolStripMenuItem.Checked)
        End If
    End Sub

    Private Sub OutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OutToolStripMenuItem.ItemClick
        Const ReportName As String = "AP.1099 Output"
        ' Logs entry under ReportName. The Finally block logs elapsed milliseconds on every exit,
        ' including a cancelled dialog. Exceptions are logged as faults and then rethrown to the
        ' caller.
        MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), ReportName, New Object() {sender, e}, False)

        Dim stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim frm As New frmClientSelect("Select Clients to Generate 1099's for", _
                                           True, TaxFormOutputTypes.OneClientOnePeriod, 1, 2)
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim treatCDInvoicesAsStandard As Boolean = frm.TreatCDInvoicesAsStandard
                Dim _selectedClients As ArrayList = frm.SelectedClientObjects
                ' Central disbursing replaces any chosen clients with one entry whose ID is -1, so
                ' the procedure runs once with @ClientID -1.
                If frm.RunForCentralDisbursing Then
                    _selectedClients.Clear()
                    _selectedClients.Add(New ComboObj(-1, "Central Disbursing"))
                End If
                Dim ds As New DataSet
                Dim ms As String = ""
                Dim endDate As Date
                ' The default period is the last calendar year that has ended, except that after
                ' April 1 the current year is offered. Run in June of year Y, endDate is December
                ' 31 of Y and the dialog starts at January 1 of Y. Run in March, or on April 1
                ' itself, both dates fall back to year Y-1.
                If Date.Today > New Date(Date.Today.Year, 4, 1) Then
                    endDate = New Date(Date.Today.AddYears(1).Year, 1, 1).AddDays(-1)
                Else
                    endDate = New Date(Date.Today.Year, 1, 1).AddDays(-1)
                End If
                Dim datefrm As New frmSelDateDualCalendars(endDate.AddYears(-1).AddDays(1), endDate)
                If datefrm.ShowDialog = Windows.Forms.DialogResult.OK Then

                    Dim startDate As Date = datefrm.SelectedStartDate
                    endDate = datefrm.SelectedEndDate
                    For Each cb As ComboObj In _selectedClients
                        Dim params() As OleDbParameter = New ArrayList From {
                        BuildParam.BuildParam(OleDbType.Integer, cb.ID, "@ClientID"),
                        BuildParam.BuildParam(OleDbType.Boolean, treatCDInvoicesAsStandard, "@TreatCDInvoicesAsStandard"),
                        BuildParam.BuildParam(OleDbType.Date, startDate, "@PeriodStart"),
                        BuildParam.BuildParam(OleDbType.Date, endDate, "@PeriodEnd")
                    }.ToArray(GetType(OleDbParameter))
                        Dim dsGRID As New DataSet
                        ' Each client's rows land in a fresh DataSet. The first successful result
                        ' is copied in as the 1099 table, and later ones are merged into it. A
                        ' failing client shows a message and is left out while the loop continues.
                        If Not DT.ExecuteSPFill("[GetVendor1099Data]", params, "1099", dsGRID, ms) Then
                            MsgBox(ms, MsgBoxStyle.Exclamation, gBrandName)
                        Else
                            If ds.Tables.Contains("1099") Then
                                ds.Tables("1099").Merge(dsGRID.Tables("1099").Copy)
                            Else
                                ds.Tables.Add(dsGRID.Tables("1099").Copy)
                            End If
                        End If
                    Next

                    ' The preview receives the client list (possibly the single -1 entry), the
                    ' merged data and the period, with endDate passed before startDate. If every
                    ' client failed, ds has no 1099 table.
                    Dim pre1099Preview As New Telmevia.frmClient1099Preview(_selectedClients, ds, endDate, startDate, treatCDInvoicesAsStandard)
                    pre1099Preview.ShowDialog()
                End If

            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            stopwatch.Stop()
            MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), stopwatch.ElapsedMilliseconds, ReportName)
        End Try
    End Sub

    Private Sub ConvertToPDFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConvertToPDFToolStripMenuItem.ItemClick
        Functions.UpdatePrintedDocumentsFromWordToPDF()
    End Sub

End Class
