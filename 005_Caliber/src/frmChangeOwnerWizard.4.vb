' Loads the old unit's maintenance problems into a grid and hands every row whose problem is not
' closed to MoveProblems. It also seeds the new owner's contact grid and deed names from the
' source alert, whose SourceID is negated to give the unit ID for both lookups. Next advances
' panels only after IsPrimarySet passes, and Cancel ends the dialog only after confirmation.
Imports CommonClasses
Imports AlmeVo.xNullFunctions

Partial Public Class frmChangeOwnerWizard
    Inherits DevExpress.XtraEditors.XtraForm


    Private Sub LoadMaintenance()
        Dim ds As New DataSet
        Dim s As String = ""
        Dim sSQL As String = ""

        ' Clearing first keeps a repeated load from duplicating rows.
        dgOldMaintenance.Rows.Clear()

        ' Arguments are positional and must match the procedure's parameter order; only the old
        ' unit ID and the current user's RefID vary, the rest are fixed.
        sSQL = "EXEC LoadProblemsCOW " & iNull(3, 1, True) & ", " & iNull(oldUnitAccount.UnitID, 1, True) & ", " & iNull(0, 1, True) & ", " & iNull(0, 1, True) & ", " & iNull(0, 1, True) & ", " & bNull(False, 1, True) & ", " & bNull(False, 1, True) & ", " & bNull(True, 1, True) & ", " & bNull(True, 1, True) & ", " & bNull(True, 1, True) & ", " & bNull(True, 1, True) & ", " & bNull(False, 1, True) & ", " & bNull(True, 1, True) & ", " & dNull(dNull(Nothing, 0, True), 1, False) & ", " & dNull(dNull(Nothing, 0, True), 1, False) & ", " & iNull(0, 1, True) & ", " & iNull(0, 1, True) & ", " & iNull(0, 1, True) & ", " & iNull(-1, 1, True) & ", 0, 0, 0, " & iNull(SharedObjects.Globals.gUsr.RefID, 1, True)

        ' If the query fails, the grid stays empty and nothing is moved.
        If Not DT.SelectFill(sSQL, "M", ds, s) Then Exit Sub

        Dim problemsToMove As New ArrayList
        For Each row As DataRow In ds.Tables("M").Rows

            Dim newProblemRow As New DataGridViewRow
            Dim mp As New Common_Objects.MaintenanceProblem(row)
            ' The Tag carries the MaintenanceProblem with the row, so the rows passed to
            ' MoveProblems keep their problem objects.
            newProblemRow.Tag = mp

            ' Choose is 1-based, so ActualStatus 0 shows "Open" and 2 shows "Closed"; a status
            ' outside 0 to 4 makes Choose return Nothing.
            newProblemRow.CreateCells(dgOldMaintenance, _
                                        CDate(dNull(row.Item("ProblemDate"), 0, True)).ToShortDateString, _
                                        sNull(row.Item("WorkOrderNumber"), 0, True), _
                                        sNull(row.Item("ItemName"), 0, True), _
                                    Choose(iNull(row.Item("ActualStatus"), 0, True) + 1, "Open", "Past Due", "Closed", "Monitored", "Service Request"), _
                                    sNull(row.Item("AllNotes"), 0, True))

            dgOldMaintenance.Rows.Add(newProblemRow)

            ' The filter uses BaseStatus, not the displayed ActualStatus, so closed problems are
            ' shown but not moved.
            If mp.BaseStatus <> AlmeVo.Enums.MaintenanceStatuses.Closed Then
                problemsToMove.Add(newProblemRow)
            End If

        Next

        If problemsToMove.Count > 0 Then
            MoveProblems(problemsToMove)
        End If

    End Sub

    Private Sub LoadAlertInfo()
        Dim UA As Common_Objects.UnitAccount
        Dim UAC As Common_Objects.UnitAccountContact
        Dim ct As CommonClasses.Contact

        ' With no contact found, no row is added, but the deed names are still loaded.
        ct = GetContactFromAlert(Me.srcAlert)

        If Not ct Is Nothing Then

            UAC = New Common_Objects.UnitAccountContact
            UA = newUnitAccount

            Dim NewContactrow As New DataGridViewRow

            UAC.UnitAccount = UA
            UAC.Contact = ct
            ' The contact gets all four flags, though the grid shows only owner, primary and
            ' occupant, with "ü" marking a set flag.
            UAC.IsOwner = True
            UAC.IsPrimary = True
            UAC.IsOccupant = True
            UAC.IsPrimaryOccupant = True
            NewContactrow.Tag = UAC

            NewContactrow.CreateCells(dgNewContacts, ct.DisplayName, _
                                      IIf(UAC.IsOwner, "ü", ""), IIf(UAC.IsPrimary, "ü", ""), _
                                      IIf(UAC.IsOccupant, "ü", ""))
            dgNewContacts.Rows.Add(NewContactrow)

        End If

        txtOfficialDeedNames.Text = GetOfficialDeedNamesFromAlert(Me.srcAlert)

    End Sub

    Private Function GetContactFromAlert(ByVal alt As Alerts.Alert) As CommonClasses.Contact
        Dim s As String = ""
        Dim ds As New DataSet
        Dim retContact As CommonClasses.Contact = Nothing
        Dim sSQL As String = ""

        ' TOP 1 with DateCreated DESC picks only the newest linked contact for the unit.
        sSQL = "SELECT TOP 1 c.* " &
               "FROM Contacts c INNER JOIN LinkContactToUnitAccount l ON c.ContactID = l.ContactID " &
               "INNER JOIN UnitAccounts ua ON l.UnitAccountID = ua.UnitAccountID " &
               "WHERE ua.UnitID = " & iNull(-(alt.SourceID), 1, True) &
               " ORDER BY DateCreated DESC"

        If DT.SelectFill(sSQL, "C", ds, s) Then
            For Each row As DataRow In ds.Tables("C").Rows
                ' Because of TOP 1, this runs at most once; on no rows or a failed query the
                ' function returns Nothing.
                retContact = New CommonClasses.Contact(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), row, False)
            Next
        End If

        Return retContact

    End Function

    Private Function GetOfficialDeedNamesFromAlert(ByVal alt As Alerts.Alert) As String
        Dim OfficialDeedNames As String = ""
        Dim s As String = ""

        Dim sSQL As String = ""

        sSQL = "SELECT TOP 1 OfficialDeedNames " &
               "FROM UnitAccounts WHERE UnitID = " & iNull(-(alt.SourceID), 1, True) &
               " ORDER BY DateCreated DESC"

        ' The result is ignored, so on failure the names stay an empty string.
        DT.SelectScalarString(sSQL, OfficialDeedNames, s)

        Return OfficialDeedNames

    End Function

    Private Sub btnNext_Click(sender As System.Object, e As System.EventArgs) Handles btnNext.Click
        If IsPrimarySet() Then
            ChangePanels(1)
        End If
    End Sub

    Private Sub btnBack_Click(sender As System.Object, e As System.EventArgs) Handles btnBack.Click
        ChangePanels(0)
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        If MsgBox("Are you sure you want to cancel out of this Change of Ownership Wizard?", vbYesNo + vbQuestion, "Cancel Operation") = vbYes Then
            ' Answering No leaves the wizard open; Yes sets a Cancel result, which closes the form
            ' when it is shown as a dialog.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
    End Sub

End Class
