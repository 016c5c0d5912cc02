Imports System.Windows.Forms
Imports Xunit

' A homeowner contact's phones: Contacts > Edit (frmContact, as the unit's contact list opens it) > Phone Numbers > New
' (frmPhone) > Save, then the contact loaded again.
Public Class ContactPhonesTests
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
    End Sub

    ' The contact of that name among the account's, as the unit's contact list loads it.
    Private Function Owner(account As Integer, name As String) As CommonClasses.Contact
        Dim cp As New CaliberData.ConnectionParameters(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr)
        Return New CommonClasses.Contact(cp, mDB.Read("EXEC LoadUnitAccountContacts ?", account).Rows.Cast(Of DataRow)().First(Function(r) CStr(r("DisplayName")) = name))
    End Function

    ' The phone typed in the phone dialog and saved with the contact is among the contact's phones when it is loaded again.
    <Fact>
    Public Sub ContactEdit_ANewPhone_IsAmongThePhonesWhenTheContactIsLoadedAgain()
        Dim con = Owner(1, "James Carter")
        Sta.Run(Sub()
                    Using f As New Caliber.frmContact(1), answer As New Timer With {.Interval = 200, .Enabled = True}
                        AddHandler answer.Tick, Sub()
                                                    For Each d As Caliber.frmPhone In Application.OpenForms.OfType(Of Caliber.frmPhone)().ToList()
                                                        d.txtAreaCode.Text = "541"
                                                        d.txtNumber.Text = "555-0199"
                                                        d.btnSave.PerformClick()
                                                    Next
                                                End Sub
                        Caliber.Globals.fMain = New Caliber.frmMain()
                        f.LoadForm(con, Nothing)
                        f.Show()
                        f.uCnt.tabMain.SelectedTabPage = f.uCnt.pPhoneNumbers
                        f.uCnt.uPhones.tsbNew.PerformClick()
                        f.btnSave.PerformClick()
                    End Using
                End Sub)
        Assert.Equal({"(541) 555-0701", "(541) 555-0199"}, Owner(1, "James Carter").Phones.Select(Function(p) p.ToString()).ToArray())
    End Sub

    ' Contacts > Edit > Phone Numbers: each owner's stored phone shows its type (James Carter's Home, Priya Shah's Mobile).
    <Fact>
    Public Sub ContactEdit_ShowsThePhonesTypes()
        Dim types As New List(Of String)
        For Each con In {Owner(1, "James Carter"), Owner(4, "Priya Shah")}
            Sta.Run(Sub()
                        Caliber.Globals.fMain = New Caliber.frmMain()
                        Using f As New Caliber.frmContact(1)
                            f.LoadForm(con, Nothing)
                            f.Show()
                            f.uCnt.tabMain.SelectedTabPage = f.uCnt.pPhoneNumbers
                            types.Add(CStr(f.uCnt.uPhones.gvMain.GetRowCellValue(0, "PhoneTypeName")))
                        End Using
                    End Sub)
        Next
        Assert.Equal({"Home", "Mobile"}, types.ToArray())
    End Sub

End Class
