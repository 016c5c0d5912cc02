Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' More association jobs (contact groups, a new owner's account number, a violation read back)
' through the program's own forms and classes on the local database (db/setup.sh sample), behind
' the edition check as the other tests, on the sample association 1 'Willow Creek HOA'.
Public Class AssociationsJobTests2
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        DataImport.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    Private Sub Exec(sql As String)
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL(sql, er), er)
    End Sub

    ' Contact groups (frmManageClientContactGroup): a group saved by its class is listed for its
    ' association when the form opens on it.
    <Fact>
    Public Sub ContactGroup_SavedByItsClass_IsListedForTheAssociation()
        Dim g As New Common_Objects.ContactGroup() With {.ClientID = 1, .GroupName = "Pool Committee"}
        Dim er As String = ""
        Assert.True(g.Save(er), er)
        Assert.True(g.ContactGroupID > 0)
        Caliber.Globals.gCore.LoadStubs()
        Sta.Run(Sub()
                    Using f As New Caliber.frmManageClientContactGroup(1)
                        f.GetType().GetMethod("LoadClients", Any).Invoke(f, Nothing)
                        Dim list = CType(f.GetType().GetField("_lstGroups", Any).GetValue(f), DevExpress.XtraEditors.ListBoxControl)
                        Dim items = CType(list.Items, IEnumerable).Cast(Of Common_Objects.ContactGroup)().ToList()
                        Assert.Equal("Pool Committee", Assert.Single(items.Where(Function(x) x.ContactGroupID = g.ContactGroupID)).GroupName)
                        Assert.All(items, Sub(x) Assert.Equal(1, x.ClientID))
                    End Using
                End Sub)
    End Sub

    ' Contact groups (frmManageClientContactGroup, Edit): a group whose name is blanked while its ARC
    ' committee box is ticked is not saved, and keeps its stored name.
    <Fact>
    Public Sub ContactGroup_EditedWithItsNameBlanked_KeepsItsStoredName()
        Dim g As New Common_Objects.ContactGroup() With {.ClientID = 1, .GroupName = "Tennis Committee"}
        Dim er As String = ""
        Assert.True(g.Save(er), er)
        Caliber.Globals.gCore.LoadStubs()
        Sta.Run(Sub()
                    Using f As New Caliber.frmManageClientContactGroup(1), answer As New Timer With {.Interval = 200, .Enabled = True}
                        AddHandler answer.Tick, Sub()
                                                    For Each d In Application.OpenForms.OfType(Of Caliber.frmContactGroup)().Where(Function(x) x.Visible).ToArray()
                                                        d.GroupName = ""
                                                        d.ArcCommittee = True
                                                        Click(d, "btnOK")
                                                    Next
                                                End Sub
                        f.GetType().GetMethod("LoadClients", Any).Invoke(f, Nothing)
                        Dim list = CType(f.GetType().GetField("_lstGroups", Any).GetValue(f), DevExpress.XtraEditors.ListBoxControl)
                        list.SelectedItem = CType(list.Items, IEnumerable).Cast(Of Common_Objects.ContactGroup)().Single(Function(x) x.ContactGroupID = g.ContactGroupID)
                        Click(f, "tsbEdit")
                    End Using
                End Sub)
        Assert.Equal("Tennis Committee", CStr(mDB.Read("SELECT GroupName FROM ContactGroups WHERE GroupID = ?", g.ContactGroupID).Rows(0)(0)))
    End Sub

    ' A new owner's account number (GenerateNewAccountNumber, as the import and the change-of-owner
    ' wizard draw it): the client code, the delimiter and the next number not yet used, padded to
    ' the association's minimum length.
    <Fact>
    Public Sub NewAccountNumber_IsTheNextFreeNumberAfterTheClientCode()
        Exec("UPDATE Clients SET AccountNumberSetting = 1, AccountNumberUseDelimiter = true, AccountNumberMinLength = 4 WHERE ClientID = 1")
        Dim first As String = ""
        Try
            Dim nextNumber = Function() As String
                                 Dim imp As New DataImport.Import(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType)
                                 DataImport.Globals.DT = mDB.Data
                                 Dim args As Object() = {1, "", ""}
                                 Assert.True(CBool(GetType(DataImport.Import).GetMethod("GetNextAccountNumber", Any).Invoke(imp, args)), CStr(args(2)))
                                 Return CStr(args(1))
                             End Function
            first = nextNumber()
            Assert.Matches("^WCH-[0-9]{4}$", first)
            mDB.Read("INSERT INTO UnitAccounts (ClientID, UnitID, GroupID, AccountNumber, AccountType, StartDate, IsCurrent) VALUES (1, 1, 1, ?, 0, '2026-02-01', false)", first)
            Assert.Equal("WCH-" & (CInt(first.Substring(4)) + 1).ToString("0000"), nextNumber())
        Finally
            mDB.Read("DELETE FROM UnitAccounts WHERE ClientID = 1 AND AccountNumber = ? AND NOT IsCurrent; UPDATE Clients SET AccountNumberSetting = 0, AccountNumberUseDelimiter = false, AccountNumberMinLength = 0 WHERE ClientID = 1", first)
        End Try
    End Sub

    ' A violation saved by its class is read back by the load the unit list, plat map and
    ' change-of-owner wizard use (LoadViolation), with its inspector's name.
    <Fact>
    Public Sub Violation_SavedByItsClass_IsReadBackByTheViolationLoad()
        Dim v As New Common_Objects.Violation() With {.ViolationNumber = "V-26-0001", .ClientID = 1, .GroupID = 1, .UnitID = 2, .UnitAccountID = 2,
                                                      .InspectorID = 1, .ViolationDate = New Date(2026, 2, 3), .Description = "Trash cans left at the curb"}
        Dim er As String = ""
        Assert.True(v.Save(er), er)
        Dim row = Assert.Single(mDB.Read("EXEC LoadViolation ?", v.ViolationID).Rows.Cast(Of DataRow))
        Dim back As New Common_Objects.Violation(row)
        Assert.Equal("V-26-0001|2|2026-02-03|Trash cans left at the curb", back.ViolationNumber & "|" & back.UnitAccountID & "|" & back.ViolationDate.ToString("yyyy-MM-dd") & "|" & back.Description)
        Assert.Equal("Maria Lopez", CStr(row("Inspector")))
    End Sub

    ' Address labels sorted by lot number (frmDXMainTreeView's BuildAddressLabels sorts with AddressLabelSorter, index 5):
    ' numeric lot numbers come first in number order, then the others.
    <Fact>
    Public Sub AddressLabels_ByLotNumber_NumbersFirstThenTheOthers()
        Dim labels As New ArrayList
        For Each lot In {"12A", "10", "9", "2B", "3"}
            labels.Add(New Common_Objects.AddLabelInfo With {.LotNumber = lot})
        Next
        labels.Sort(New Caliber.AddressLabelSorter(5))
        Assert.Equal({"3", "9", "10", "12A", "2B"}, labels.Cast(Of Common_Objects.AddLabelInfo)().Select(Function(l) l.LotNumber).ToArray())
    End Sub
End Class
