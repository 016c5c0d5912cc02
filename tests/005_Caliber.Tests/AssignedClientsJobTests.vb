' Adds three clients that must not be offered: one deleted, one inactive and one in a new division
' 77. It then loads the memorized journal entry form's lists and checks that the client checklist
' holds just the three sample clients, in alphabetical order. Finally deletes the added clients by
' code, so later tests see the sample client list again.
Imports System.Reflection
Imports Xunit

' The association lists of the user (LoadAssignedClients), through the program's own forms.
Public Class AssignedClientsJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' Memorized journal entries list the user's active associations: not a deleted one, not an
    ' inactive one, not one of a division the user doesn't work for.
    <Fact>
    Public Sub MemorizedJournalEntries_ListOnlyTheUsersActiveAssociations()
        Dim er As String = ""
        ' ON CONFLICT DO NOTHING keeps the division insert from failing when division 77 already
        ' exists from an earlier run.
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO Divisions (DivisionID, Name) VALUES (77, 'East') ON CONFLICT DO NOTHING; " &
            "INSERT INTO Clients (ClientName, ClientCode, DivisionID, InActive, IsDeleted) VALUES ('Gone HOA', 'GON', 1, false, true), " &
            "('Sleeping HOA', 'SLP', 1, true, false), ('Eastside HOA', 'EST', 77, false, false)", er), er)
        Try
            Sta.Run(Sub()
                        Using f As New Caliber.frmRecurringGLEntries()
                            ' LoadLists is private and is invoked directly; the form is never
                            ' shown.
                            GetType(Caliber.frmRecurringGLEntries).GetMethod("LoadLists", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
                            Dim list = CType(GetType(Caliber.frmRecurringGLEntries).GetField("_clstClients", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), DevExpress.XtraEditors.CheckedListBoxControl)
                            ' Each item's Value is cast to Object, so its Text member is resolved
                            ' late-bound at run time.
                            Dim names = Enumerable.Range(0, list.Items.Count).Select(Function(i) CType(list.Items(i).Value, Object).Text.ToString()).ToArray()
                            Assert.Equal({"Harbor View Rentals", "Lakeside Corporate", "Willow Creek HOA"}, names)
                        End Using
                    End Sub)
        Finally
            Assert.True(mDB.Data.ExecuteSQL("DELETE FROM Clients WHERE ClientCode IN ('GON', 'SLP', 'EST')", er), er)
        End Try
    End Sub
End Class
