Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' An association's fact sheet (frmFactSheet) and the master list of fact sheet items
' (frmFactSheetMaster), on the sample book, as a user with the right to manage fact sheets.
Public Class FactSheetSettingsJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    Private Sub Exec(sql As String)
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL(sql, er), er)
    End Sub

    ' The item of that field on a grid of the form, with its row handle.
    Private Shared Function Row(view As Object, field As String) As Integer
        For h As Integer = 0 To CInt(view.RowCount) - 1
            If CType(view.GetRow(h), Common_Objects.FactSheetItem).Field = field Then Return h
        Next
        Return -1
    End Function

    ' Client Settings tab: the association's Dashboard box unticked for an item the user already keeps
    ' off the dashboard (Preferences tab) leaves the user's dashboard choice off.
    <Fact>
    Public Sub ClientDashboardUnticked_KeepsTheUsersDashboardChoiceOff()
        Exec("DELETE FROM FactSheetItemUserPreferences WHERE FactSheetItemID = 91; DELETE FROM FactSheetItems WHERE ID = 91;" &
             "INSERT INTO FactSheetItems (ID, Field, Dashboard, DashboardLevel, DisplayOrder, IsDeleted) VALUES (91, 'Pool Hours', true, 3, 9, false);" &
             "INSERT INTO FactSheetItemUserPreferences (FactSheetItemID, EmployeeID, Dashboard) VALUES (91, 1, false)")
        Dim before As Boolean = True, after As Boolean = True
        Dim raised As New List(Of Boolean)
        Sta.Run(Sub()
                    SharedObjects.Globals.gUsr.AllowedRoleProperties.Add("Manage Fact Sheets")
                    Using f As New Caliber.frmFactSheet(AlmeVo.Enums.Dashboards.Client, 1, 1, "Willow Creek HOA", True)
                        AddHandler f.DisplayOnDashboardChange, Sub(item, show) raised.Add(show)
                        f.Show()
                        Dim settings As Object = Member(f, "gvClientSettings")
                        Dim h As Integer = Row(settings, "Pool Hours")
                        Assert.True(h >= 0)
                        settings.FocusedRowHandle = h
                        Dim fsi = CType(settings.GetRow(h), Common_Objects.FactSheetItem)
                        before = fsi.ShowOnDashboard
                        ' The Dashboard column's check box, as the grid raises it when the user unticks it.
                        Invoke(f, "chkDashboard_CheckedChanged")
                        after = fsi.ShowOnDashboard
                    End Using
                End Sub)
        Assert.False(before)
        Assert.False(after)
        Assert.DoesNotContain(True, raised)
    End Sub

    ' Master list, account tab: after the tab reloads (as it does after each add, remove, restore or
    ' link) Add Field offers each unit account custom field once.
    <Fact>
    Public Sub AccountTabReloaded_OffersEachAccountCustomFieldOnce()
        Exec("DELETE FROM CFLinks WHERE CFTypeID = 93; DELETE FROM CFTypes WHERE ID = 93;" &
             "INSERT INTO CFTypes (ID, CFDisplayName, CFDataType, IsDeleted, FSI) VALUES (93, 'Gate Code', 0, false, false);" &
             "INSERT INTO CFLinks (CFTypeID, RefID, TargetRefType) VALUES (93, 1, 13)")
        Dim offered As String() = Nothing
        Sta.Run(Sub()
                    Using f As New Caliber.frmFactSheetMaster()
                        f.Show()
                        Invoke(f, "LoadAccountItemsToo", 0)
                        offered = CType(Member(f, "cfAccount"), IEnumerable).Cast(Of Object)().Select(Function(c) c.ToString()).Where(Function(t) t = "Gate Code").ToArray()
                    End Using
                End Sub)
        Assert.Equal({"Gate Code"}, offered)
    End Sub

    ' Preferences tab: the user's Dashboard box unticked for an item is kept, so the fact sheet opened
    ' again shows the item off the user's dashboard.
    <Fact>
    Public Sub PreferencesDashboardUnticked_IsKeptWhenTheFactSheetOpensAgain()
        Exec("DELETE FROM FactSheetItemUserPreferences WHERE FactSheetItemID = 92; DELETE FROM FactSheetItems WHERE ID = 92;" &
             "INSERT INTO FactSheetItems (ID, Field, Dashboard, DashboardLevel, DisplayOrder, IsDeleted) VALUES (92, 'Gate Hours', true, 3, 9, false)")
        Dim shown As New List(Of Boolean)
        Sta.Run(Sub()
                    For pass As Integer = 1 To 2
                        Using f As New Caliber.frmFactSheet(AlmeVo.Enums.Dashboards.Client, 1, 1, "Willow Creek HOA", True)
                            f.Show()
                            Dim prefs As Object = Member(f, "gvPreferences")
                            Dim h As Integer = Row(prefs, "Gate Hours")
                            Assert.True(h >= 0)
                            prefs.FocusedRowHandle = h
                            shown.Add(CType(prefs.GetRow(h), Common_Objects.FactSheetItem).ShowOnDashboard)
                            If pass = 1 Then Invoke(f, "chkDisplayOnDB_CheckedChanged")
                        End Using
                    Next
                End Sub)
        Assert.Equal({True, False}, shown.ToArray())
    End Sub

    ' Master list: a row focused on the client tab, then the account tab opened with no items on it
    ' and Remove Field pressed: nothing is removed and the form stays open.
    <Fact>
    Public Sub RemoveOnAnEmptyAccountTab_RemovesNothing()
        Exec("UPDATE FactSheetItems SET IsDeleted = true WHERE DashboardLevel = 5")
        Dim clientItems As Integer = 0
        Sta.Run(Sub()
                    Using f As New Caliber.frmFactSheetMaster(), answerer = Answer(Sub(d) d.Close())
                        f.Show()
                        Dim client As Object = Member(f, "gvClient")
                        client.FocusedRowHandle = CInt(client.RowCount) - 1
                        Member(f, "tabMain").SelectedTabPage = Member(f, "tpAccount")
                        Click(f, "tsbRemoveField")
                        clientItems = CInt(client.RowCount)
                    End Using
                End Sub)
        Assert.Equal(CInt(mDB.Read("SELECT count(*) FROM FactSheetItems WHERE DashboardLevel = 3 AND NOT IsDeleted").Rows(0)(0)), clientItems)
    End Sub
End Class
