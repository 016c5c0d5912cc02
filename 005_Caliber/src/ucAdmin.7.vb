' Handles navigation from alert events for the admin dashboard. Each fAlerts handler loads the
' referenced record, either by a SQL query or a stored procedure through DT, then resolves its
' client, group or unit through gCore. It then either opens a dedicated form or selects the
' client's tree node, sets gCore.CurrentUnit and calls OpenAccountDashboard, which needs that unit
' to be set first. IsRental maps a note type and reference ID to its owning client and tests that
' client's main module. Failures surface as message boxes titled gBrandName, while the helper
' functions report through a ByRef erMsg and a Boolean result.
Imports Common_Objects.enums
Imports System.Data.OleDb
Imports CaliberData.Data
Imports DevExpress.XtraTreeList
Imports Enums = AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Globals
Imports AlmeVo.BuildParam
Imports SharedObjects.Globals
Partial Public Class ucAdmin
    Inherits ucBaseDashboard
    ''' <summary>
    ''' Returns True only when refID is positive and the resolved client's MainModule is
    ''' Residential. Record types stored in their own tables are resolved by selecting ClientID from
    ''' that table. Common areas, groups, units and clients come from objects held by gCore. A
    ''' failed query returns False instead of raising, and a note type with no Case here leaves c as
    ''' Nothing, which also gives False.
    ''' </summary>
    Private Function IsRental(nType As AlmeVo.Enums.NoteTypes, refID As Integer) As Boolean
        Dim ir As Boolean = False
        ' A refID of zero or less skips every lookup, so the function returns False.
        If refID > 0 Then
            Dim c As Common_Objects.Client = Nothing
            Select Case nType
                Case Enums.NoteTypes.Architectural
                    Dim scratch As String = ""
                    Dim cID As Integer = 0
                    ' ISNULL turns a missing ClientID into 0, so a record with no client fails the
                    ' cID > 0 test and c stays Nothing.
                    Dim sql As String = "SELECT ISNULL([ClientID], 0) FROM [ArchitecturalItems] WHERE [ArchitecturalID] = " & iNull(refID)
                    If Not DT.SelectScalarInteger(sql, cID, scratch) Then Return False
                    If cID > 0 Then
                        c = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, cID)
                    End If
                Case Enums.NoteTypes.Client
                    c = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, refID)
                Case Enums.NoteTypes.ClientContact
                    Dim scratch As String = ""
                    Dim cID As Integer = 0
                    Dim sql As String = "SELECT ISNULL([ClientID], 0) FROM [ClientContacts] WHERE [ClientContactID] = " & iNull(refID)
                    If Not DT.SelectScalarInteger(sql, cID, scratch) Then Return False
                    If cID > 0 Then
                        c = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, cID)
                    End If
                Case Enums.NoteTypes.CommonArea
                    ' The common area must already be available from gCore; if it is not, c stays
                    ' Nothing and the result is False.
                    Dim ca As Common_Objects.CommonArea = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.CommonArea, refID)
                    If Not ca Is Nothing Then
                        c = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, ca.ClientID)
                    End If
                Case Enums.NoteTypes.Delinquency
                    Dim scratch As String = ""
                    Dim cID As Integer = 0
                    Dim sql As String = "SELECT ISNULL([ClientID], 0) FROM [Delinquencies] WHERE [DelinquencyID] = " & iNull(refID)
                    If Not DT.SelectScalarInteger(sql, cID, scratch) Then Return False
                    If cID > 0 Then
                        c = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, cID)
                    End If
                Case Enums.NoteTypes.Group
                    Dim g As Common_Objects.Group = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, refID)
                    If Not g Is Nothing Then
                        c = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, g.ClientID)
                    End If
                Case Enums.NoteTypes.Invoice
                    Dim scratch As String = ""
                    Dim cID As Integer = 0
                    Dim sql As String = "SELECT ISNULL([ClientID], 0) FROM [Invoices] WHERE [InvoiceID] = " & iNull(refID)
                    If Not DT.SelectScalarInteger(sql, cID, scratch) Then Return False
                    If cID > 0 Then
                        c = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, cID)
                    End If
                Case Enums.NoteTypes.Maintenance
                    Dim scratch As String = ""
                    Dim cID As Integer = 0
                    Dim sql As String = "SELECT ISNULL([ClientID], 0) FROM [MaintenanceProblems] WHERE [ProblemID] = " & iNull(refID)
                    If Not DT.SelectScalarInteger(sql, cID, scratch) Then Return False
                    If cID > 0 Then
                        c = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, cID)
                    End If
                Case Enums.NoteTypes.ParkingPermit
                    ' Parking permits are never traced to a client, so they always count as not
                    ' rental; UnitPermit below works the same way.
                    Return False
                Case Enums.NoteTypes.Unit
                    Dim u As Common_Objects.Unit = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Unit, refID)
                    If Not u Is Nothing Then
                        c = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, u.ClientID)
                    End If
                Case Enums.NoteTypes.UnitAccount
                    Dim scratch As String = ""
                    Dim cID As Integer = 0
                    Dim sql As String = "SELECT ISNULL([ClientID], 0) FROM [UnitAccounts] WHERE [UnitAccountID] = " & iNull(refID)
                    If Not DT.SelectScalarInteger(sql, cID, scratch) Then Return False
                    If cID > 0 Then
                        c = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, cID)
                    End If
                Case Enums.NoteTypes.UnitPermit
                    Return False
                Case Enums.NoteTypes.Violation
                    Dim scratch As String = ""
                    Dim cID As Integer = 0
                    Dim sql As String = "SELECT ISNULL([ClientID], 0) FROM [Violations] WHERE [ViolationID] = " & iNull(refID)
                    If Not DT.SelectScalarInteger(sql, cID, scratch) Then Return False
                    If cID > 0 Then
                        c = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, cID)
                    End If
            End Select
            ' Example: for a Unit note with refID 42 whose unit has ClientID 7, client 7 is
            ' fetched, and the result is True only if its MainModule equals Residential.
            If Not c Is Nothing Then
                ir = (c.MainModule = Enums.CaliberMainModules.Residential)
            End If
        End If
        Return ir
    End Function
    ''' <summary>
    ''' Finds the client of a non-deleted account and opens it through frmSearchResults.AlertOpen
    ''' with reference type 0. If the current dashboard is then a ucClient showing the Chart of
    ''' Accounts toolbox, it raises the event that opens the account itself. When cID is not
    ''' positive, nothing is shown.
    ''' </summary>
    Private Sub fAlerts_OpenAccount(AccountID As Integer) Handles fAlerts.OpenAccount
        Dim erMsg As String = ""
        Dim cID As Integer = 0
        If Not DT.SelectScalarInteger("SELECT [ClientID] FROM [Accounts] WHERE [AccountID] = " & iNull(AccountID) & " AND [IsDeleted] = 0", cID, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
        Else
            If cID > 0 Then
                Dim fs As New frmSearchResults
                ' On failure the form is disposed before the message appears, so no hidden search
                ' form is left behind.
                If Not fs.AlertOpen(cID, 0, erMsg) Then
                    fs.Dispose()
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                Else
                    ' The search form is closed and disposed once AlertOpen has succeeded.
                    fs.Close()
                    fs.Dispose()
                    ' This check runs after AlertOpen, so it tests whichever dashboard AlertOpen
                    ' left current.
                    If TypeOf gCore.CurrentDashboard Is ucClient Then
                        If mClient.VisibleToolboxes.Contains("Chart of Accounts") Then
                            EventFactory.Factory.RaiseOpenAccountFromUCAdmin(AccountID)
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads one accounting request with GetAccountingRequestDetail and shows it in a modeless
    ''' frmUnitAccountingRequest. The wait cursor is set on both the control and Cursor.Current, and
    ''' DoEvents lets the change paint before the query blocks the UI thread.
    ''' </summary>
    Private Sub fAlerts_OpenEntryRequest(AlertID As Integer, RequestID As Integer) Handles fAlerts.OpenEntryRequest
        Try
            Cursor = Cursors.WaitCursor
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()
            Dim DS As New DataSet
            Dim erMsg As String = ""
            Dim sql As String = ""
            sql = "EXEC GetAccountingRequestDetail " & iNull(RequestID)
            ' The cursor is restored before the message because the early Exit Sub skips the reset
            ' at the end of the method.
            If Not DT.SelectFill(sql, "ARD", DS, erMsg) Then
                Cursor = Cursors.Default
                Cursor.Current = Cursors.Default
                MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
            Dim ar As AccountingRequest = Nothing
            ' Only the first returned row is used; an empty result leaves ar as Nothing and no
            ' form opens.
            For Each r As DataRow In DS.Tables("ARD").Rows
                ar = New AccountingRequest(r)
                Exit For
            Next
            If ar IsNot Nothing Then
                ' The fuar field holds a single request form, so any previous instance is disposed
                ' before it is replaced. Errors from that Dispose are ignored so the new form
                ' still opens.
                If fuar IsNot Nothing Then
                    Try
                        fuar.Dispose()
                    Catch ex As Exception

                    End Try
                    fuar = Nothing
                End If
                fuar = New frmUnitAccountingRequest
                fuar.LoadForm(ar, True, False, False)
                fuar.Show()
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            MsgBox(ex.Message)
        End Try
        ' The Catch does not rethrow, so this reset runs after both success and a handled
        ' exception.
        Cursor = Cursors.Default
        Cursor.Current = Cursors.Default
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Moves the admin tree to the unit's client, makes the unit current and opens its account
    ''' dashboard. Tree keys use the form "C:" plus the client ID, so client 12 maps to "C:12".
    ''' </summary>
    Private Sub fAlerts_OpenUnit(UnitID As Integer) Handles fAlerts.OpenUnit
        Dim ds As New DataSet()
        Dim elem As Common_Objects.Unit = CType(gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Unit, UnitID), Common_Objects.Unit)
        ' OpenAccountDashboard dereferences gCore.CurrentUnit, so a missing unit must stop here.
        If elem Is Nothing Then
            MsgBox("Unable to open the unit because it is not available.", MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If
        Dim ClientID As Integer = elem.ClientID
        Dim GroupID As Integer = elem.GroupID

        fTV.SelectedNode = fMain.uAdmin.fTV.GetNodeFromKey("C:" & CStr(ClientID))
        gCore.CurrentUnit = elem
        OpenAccountDashboard()
    End Sub
    ''' <summary>
    ''' Opens an AR transaction in the account dashboard. It loads the transaction, takes its
    ''' client, group, unit account and TAcctID, and reads the unit ID from UnitAccounts. It then
    ''' selects the client node, makes the unit current and hands off to the account controls. If no
    ''' row comes back, every ID stays 0.
    ''' </summary>
    Private Sub fAlerts_OpenARTransaction(ARTransactionID As Integer) Handles fAlerts.OpenARTransaction
        Dim cID As Integer = 0
        Dim gID As Integer = 0
        Dim uID As Integer = 0
        Dim uaID As Integer = 0
        Dim uatID As Integer = 0
        Dim ar As Common_Objects.ARTransaction = Nothing
        Dim erMsg As String = ""
        Dim ds As New DataSet()
        Dim sql As String = ""
        sql = "EXEC LoadARTransactionDetail " & iNull(ARTransactionID)
        If DT.SelectFill(sql, "AR", ds, erMsg) Then
            For Each r As DataRow In ds.Tables("AR").Rows
                ar = New Common_Objects.ARTransaction(r, 0)
                Exit For
            Next
        Else
            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If
        If Not ar Is Nothing Then
            cID = ar.ClientID
            gID = ar.GroupID
            uaID = ar.UnitAccountID
            uatID = ar.TAcctID
            sql = "SELECT UnitID FROM UnitAccounts WHERE UnitAccountID = " & iNull(uaID)
            ' The return flag is not checked, so the Nothing checks on CurrentUnit below are what
            ' stop a missing unit.
            DT.SelectScalarInteger(sql, uID, erMsg)
        End If

        fTV.SelectedNode = fMain.uAdmin.fTV.GetNodeFromKey("C:" & CStr(cID))
        gCore.CurrentUnit = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Unit, uID)
        If gCore.CurrentUnit Is Nothing Then
            ' A unit not yet held by gCore may be loaded as part of its group's stubs. The lookup
            ' is repeated once after loading, and a second miss ends with a message.
            gCore.Units.LoadStubs(gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, gID), "")
            gCore.CurrentUnit = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Unit, uID)
        End If
        If gCore.CurrentUnit Is Nothing Then
            MsgBox("Unable to open the transaction because its unit is not available.", MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If
        ' The dashboard must be opened before mAcct's child controls are used. A failure to select
        ' the unit account is swallowed, so OpenTransaction is still attempted.
        OpenAccountDashboard()
        Try
            mAcct.fOA.SelectUnitAccount(uaID)
        Catch ex As Exception

        End Try
        mAcct.fUATA.OpenTransaction(uatID, ARTransactionID)
    End Sub
    ''' <summary>
    ''' Loads one architectural item through the parameterised LoadArchitecturalItem procedure and
    ''' shows it in a modal frmArchitectural. The form receives the item's unit, unit account, group
    ''' and client IDs, and it is disposed once closed.
    ''' </summary>
    Private Sub fAlerts_OpenArchitecturalItem(iArchitecturalItemID As Integer) Handles fAlerts.OpenArchitecturalItem
        Try
            Cursor = Cursors.WaitCursor
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()
            Dim erMsg As String = ""
            Dim ds As New DataSet
            Dim args() As OleDbParameter
            ' The ArrayList of parameters is turned into a typed OleDbParameter array, which
            ' ExecuteSPFill receives as its args.
            args = New ArrayList From {
                BuildParam(OleDbType.Integer, iArchitecturalItemID, "@ArchitecturalID", ParameterDirection.Input, 0)
            }.ToArray(GetType(OleDbParameter))
            If Not DT.ExecuteSPFill("[LoadArchitecturalItem]", args, "AI", ds, erMsg) Then
                MsgBox(erMsg, vbExclamation, gBrandName)
            Else
                If ds.Tables("AI") IsNot Nothing AndAlso ds.Tables("AI").Rows.Count > 0 Then
                    For Each r As DataRow In ds.Tables("AI").Rows
                        Dim AI As New ArchitecturalItem(r)
                        Dim fac As New frmArchitectural(AI, AI.UnitID, AI.UnitAccountID, AI.GroupID, AI.ClientID)
                        fac.ShowDialog()
                        fac.Dispose()
                        Exit For
                    Next
                End If
            End If
        Catch ex As Exception
            ' The cursor is reset before the message so the error box shows with a normal cursor;
            ' Finally resets it again on every path.
            Cursor = Cursors.Default
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            MsgBox(ex.ToString)
        Finally
            Cursor = Cursors.Default
            Cursor.Current = Cursors.Default
            Application.DoEvents()
        End Try
    End Sub
    ''' <summary>
    ''' Loads a violation and opens it in a modeless frmViolation, with its client, group, unit and
    ''' unit account attached. All three of client, group and unit must resolve, and the client is
    ''' fully loaded before the form receives it. Finally restores the cursor even on the early Exit
    ''' Sub paths.
    ''' </summary>
    Private Sub fAlerts_OpenViolation(ViolationID As Integer) Handles fAlerts.OpenViolation
        Try
            Cursor = Cursors.WaitCursor
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()
            Dim scratch As String = ""
            Dim ds As New DataSet
            Dim sql As String = "EXEC LoadViolation " & iNull(ViolationID)
            If Not DT.SelectFill(sql, "Violation", ds, scratch) Then
                MsgBox(scratch, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
            ' A missing table or zero rows means the violation no longer exists, which is reported
            ' as information rather than as an error.
            If ds.Tables("Violation") Is Nothing OrElse ds.Tables("Violation").Rows.Count = 0 Then
                MsgBox("The violation could not be found. It may have been deleted.", MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If
            Dim scrollNextVio As Common_Objects.Violation = New Common_Objects.Violation(ds.Tables("Violation").Rows(0))
            Dim vcr As Common_Objects.Client = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, scrollNextVio.ClientID)
            Dim vgp As Common_Objects.Group = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, scrollNextVio.GroupID)
            Dim vu As Common_Objects.Unit = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Unit, scrollNextVio.UnitID)
            ' The unit may not be loaded yet, so the group's unit stubs are loaded and the lookup
            ' is retried. This is only possible when the group itself was found.
            If vu Is Nothing AndAlso Not vgp Is Nothing Then
                gCore.Units.LoadStubs(vgp, "")
                vu = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Unit, scrollNextVio.UnitID)
            End If
            If vcr Is Nothing OrElse vgp Is Nothing OrElse vu Is Nothing Then
                MsgBox("Unable to open the violation because its client, group, or unit is not available.", MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
            If Not vcr.IsFullyLoaded Then
                vcr.LoadFull("")
            End If
            Dim fv As New frmViolation(scrollNextVio) With {
                .Client = vcr,
                .Group = vgp,
                .Unit = vu,
                .UnitAccountID = scrollNextVio.UnitAccountID
                      }
            fv.Show()
            ' DoEvents lets the new form finish showing before BringToFront raises it above the
            ' dashboard.
            Application.DoEvents()
            fv.BringToFront()
        Catch ex As Exception
            MsgBox(ex.ToString)
        Finally
            Cursor = Cursors.Default
            Cursor.Current = Cursors.Default
            Application.DoEvents()
        End Try
    End Sub
    ''' <summary>
    ''' Opens the record behind a note through SearchForItem and shows any error message it returns.
    ''' </summary>
    Private Sub OpenNoteSource(refID As Integer, refType As Integer)
        Dim scratch As String = ""
        If Not SearchForItem(refID, refType, scratch) Then
            MsgBox(scratch, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Opens a record by ID and reference type through frmSearchResults.AlertOpen and returns True
    ''' only when that succeeds. The search form is disposed on success, on failure and on
    ''' exception, and an exception's message is returned in erMsg.
    ''' </summary>
    Private Function SearchForItem(refID As Integer, refType As Integer, ByRef erMsg As String) As Boolean
        Dim fs As frmSearchResults = Nothing
        Try
            fs = New frmSearchResults
            If Not fs.AlertOpen(refID, refType, erMsg) Then
                fs.Dispose()
                Return False
            End If
            fs.Close()
            fs.Dispose()
        Catch ex As Exception
            erMsg = ex.Message
            If fs IsNot Nothing Then fs.Dispose()
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Picks the invoice path from DT.UseNewAPProcess. The old path opens the invoice entry dialog
    ''' after a permission check, and the new path raises an event carrying only the invoice ID.
    ''' </summary>
    Private Sub OpenInvoice(id As Integer)
        Dim erMsg As String = ""
        If Not DT.UseNewAPProcess() Then
            If Not OpenOldInvoiceFromAlert(id, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
            End If
        Else
            Dim cs As String = DT.ConnectionString
            Dim url As String = DT.URL
            Dim [cType] As String = DT.ConnectionType
            EventFactory.Factory.RaiseOpenNewAPInvoiceEntryForm(id)
        End If
    End Sub
    ''' <summary>
    ''' Opens a legacy invoice entry dialog only for a client the current user may see. When the
    ''' invoice ID or the user's RefID is not positive, nothing opens and the function still returns
    ''' True.
    ''' </summary>
    Private Function OpenOldInvoiceFromAlert(iID As Integer, ByRef erMsg As String) As Boolean
        Try
            Dim DS As New DataSet
            Dim clientID As Integer = 0
            If iNull(iID, 0, True) > 0 And iNull(gUsr.RefID, 0, True) > 0 Then
                Try
                    Dim args As ArrayList = New ArrayList
                    args.Add(BuildParam(OleDbType.Integer, iID, "@InvoiceID", ParameterDirection.Input, 0))
                    args.Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
                    ' GetClientIDForInvoice is given both the invoice and the user. A client ID of
                    ' 0 from it is treated as no permission.
                    If Not DT.ExecuteSPScalarInteger("[GetClientIDForInvoice]", args.ToArray(GetType(OleDbParameter)), clientID, erMsg) Then Return False
                    If clientID > 0 Then
                        If Not DT.UseNewAPProcess() Then
                            ' UseNewAPProcess is checked again here, so this helper can also raise
                            ' the new AP event. The dialog result is not acted on.
                            Dim fi As New AP___Invoice_Entry.frmInvoiceEntry(0, clientID, iID, gUsr, False, Nothing)
                            If fi.ShowDialog() = DialogResult.OK Then
                            End If
                        Else
                            EventFactory.Factory.RaiseOpenNewAPInvoiceEntryForm(iID)
                        End If
                    Else
                        erMsg = "You do not have permissions to view this Client's data."
                        Return False
                    End If
                Catch ex As Exception
                    ' This fallback runs when the stored-procedure path throws. It reads the
                    ' invoice's client directly and checks it against the user's assigned clients
                    ' from udfGetAssignedClients. Example: assigned rows 3, 5, 5 give CIDs {3, 5},
                    ' so an invoice for client 5 opens and one for client 8 gets the permission
                    ' message.
                    Dim CIDs As New List(Of Integer)
                    If Not DT.SelectScalarInteger("SELECT [ClientID] FROM [Invoices] WHERE [InvoiceID] = " & iNull(iID), clientID, erMsg) Then
                        Return False
                    End If
                    If Not DT.SelectFillDataset("SELECT * FROM dbo.[udfGetAssignedClients](" & iNull(gUsr.RefID) & ")", "ClientIDs", DS, erMsg) Then
                        Return False
                    End If
                    For Each r As DataRow In DS.Tables("ClientIDs").Rows
                        ' A null ClientID becomes 0, and Contains keeps each ID only once.
                        Dim CID As Integer = CInt(iNull(r("ClientID"), 0, True))
                        If Not CIDs.Contains(CID) Then CIDs.Add(CID)
                    Next
                    If CIDs.Contains(clientID) Then
                        If Not DT.UseNewAPProcess() Then
                            Dim fi As New AP___Invoice_Entry.frmInvoiceEntry(0, clientID, iID, gUsr, False, Nothing)
                            If fi.ShowDialog() = DialogResult.OK Then
                            End If
                        Else
                            EventFactory.Factory.RaiseOpenNewAPInvoiceEntryForm(iID)
                        End If
                    Else
                        erMsg = "You do not have permissions to view this Client's data."
                        Return False
                    End If
                End Try
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Requires gCore.CurrentUnit to be set, because its GroupID is read directly. It sets the
    ''' current data hierarchy from that unit and creates mGroup on first use. It then selects the
    ''' group node ("G:" plus the group ID) without raising selection handling and lets mGroup open
    ''' the dashboard.
    ''' </summary>
    Public Sub OpenAccountDashboard()

        gCore.SetCurrentDataHierarchyObjects(gCore.CurrentUnit)
        If mGroup Is Nothing Then mGroup = New ucGroup
        fTV.SelectNodeSilent(fTV.GetNodeFromKey("G:" & CStr(gCore.CurrentUnit.GroupID)))
        mGroup.OpenAccountDashboard()
    End Sub

End Class
