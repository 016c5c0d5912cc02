' Drives a unit account's contacts form on an STA thread: it opens a renting occupant's contact
' record in the editor, changes one option and saves, then checks in the database that the link's
' renter and occupant flags survived the save. The constructor signs in and sets the shared
' globals the forms read (data access, management company, and a core with its stubs loaded and
' client 1 as the current hierarchy). A timer polls the open forms and acts as the user in the
' editor that the Edit button opens.
Imports System.Windows.Forms
Imports Xunit

' A unit account's contacts (frmContacts) > Edit (frmContact) > Save, on the sample association 1 'Willow Creek HOA'
' as the manager signed in.
Public Class UnitContactsEditTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1})
    End Sub

    ' Rosa Diaz rents 14 Willow Ln (her link to the account says renter). Her record opened from the account's contacts,
    ' her phone kept out of the directory and saved: she is still the account's renter.
    <Fact>
    Public Sub ContactsEdit_ARentingOccupantSaved_StaysTheAccountsRenter()
        Dim er As String = ""
        ' Contact 101 is linked to unit account 2 as both occupant and renter, and the last
        ' assertion reads these same two flags back, so a save that rewrites the link shows up as
        ' a changed flag.
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO Contacts (ContactID, FirstName1, LastName1, DisplayName) VALUES (101, 'Rosa', 'Diaz', 'Rosa Diaz');" &
                                        "INSERT INTO LinkContactToUnitAccount (ContactID, UnitAccountID, IsOccupant, IsRenter) VALUES (101, 2, true, true)", er), er)
        Dim saved As Boolean = False
        Sta.Run(Sub()
                    ' The main form is built on the same STA thread as the forms under test,
                    ' before any of them.
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Using f As New Caliber.frmContacts, answer As New Timer With {.Interval = 200, .Enabled = True}
                        AddHandler answer.Tick, Sub()
                                                    ' Each visible contact editor gets its directory
                                                    ' phone box ticked and Save clicked. saved records
                                                    ' whether Save set DialogResult to OK, and an editor
                                                    ' that did not is closed so the run can go on.
                                                    For Each d As Caliber.frmContact In Application.OpenForms.OfType(Of Caliber.frmContact)().Where(Function(x) x.Visible).ToList()
                                                        d.uCnt.chkDOOPhone.Checked = True
                                                        d.btnSave.PerformClick()
                                                        saved = d.DialogResult = DialogResult.OK
                                                        If Not saved Then d.Close()
                                                    Next
                                                    ' Any other modal window, such as a message box, is
                                                    ' closed so it cannot hold up the run.
                                                    Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso TypeOf x IsNot Caliber.frmContact).ToList().ForEach(Sub(x) x.Close())
                                                End Sub
                        ' The current unit account is set before the form is shown and
                        ' SelectUnitAccount is called, so the account linked in the setup is
                        ' current while the grid fills.
                        Caliber.Globals.gCore.CurrentUnitAccount = New Common_Objects.UnitAccount() With {.ID = 2, .ClientID = 1, .GroupID = 1}
                        f.Show()
                        f.SelectUnitAccount()
                        Dim view = CType(f.dgMain.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                        view.ClearSelection()
                        ' ClearSelection runs first, so only the row whose first cell holds the
                        ' inserted display name ends up selected. First throws if no such row is
                        ' listed.
                        view.SelectRow(Enumerable.Range(0, f.dgMain.AllRows.Count).First(Function(i) CStr(f.dgMain.GetCellValue(f.dgMain.AllRows(i), 0)) = "Rosa Diaz"))
                        f.tsbEdit.PerformClick()
                    End Using
                End Sub)
        ' False here means no editor came up, or its Save did not return OK.
        Assert.True(saved)
        Dim link = mDB.Read("SELECT IsRenter, IsOccupant FROM LinkContactToUnitAccount WHERE ContactID = 101 AND UnitAccountID = 2").Rows(0)
        ' Both flags are joined into one string, so a single assertion reports both; a Boolean
        ' turns into "True" or "False" when concatenated.
        Assert.Equal("True|True", link("IsRenter") & "|" & link("IsOccupant"))
    End Sub

End Class
