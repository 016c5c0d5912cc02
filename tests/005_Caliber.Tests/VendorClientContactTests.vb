Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' A vendor added as a contact of Willow Creek HOA (the association's Contacts tool window > Add New
' Client Contact > Vendor, a vendor company picked > Save), through the program's own forms, behind
' the edition check: the employee logged in, the sample book.
Public Class VendorClientContactTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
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

    ' Vendor contacts never sync with a main contact record (the box is off and locked): picking the
    ' vendor company fills in its address and leaves sync off, and the contact is saved so.
    <Fact>
    Public Sub NewVendorContact_IsSavedWithTheVendorsAddress_AndWithoutSync()
        Dim syncShown As Boolean = True, addressShown As String = ""
        Sta.Run(Sub()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
                    Using f As New Caliber.frmDXClientContacts, answering As Timer = Answer(Sub(d)
                                                                                                 If TypeOf d Is Caliber.frmDXClientContact Then
                                                                                                     Field(Of RadioButton)(d, "rVendor").Checked = True
                                                                                                     Field(Of Object)(d, "cboCompanies").SelectedIndex = 0
                                                                                                     syncShown = CBool(Field(Of Object)(d, "chkSync").Checked)
                                                                                                     addressShown = CStr(Field(Of Object)(d, "txtAddress1").Text)
                                                                                                     Click(d, "btnSave")
                                                                                                 End If
                                                                                             End Sub)
                        f.Show()
                        f.LoadForm(1, "Willow Creek HOA")
                        WaitFor(Function() f.gvMain.RowCount > 0 AndAlso Not Field(Of Control)(f, "lblProgress").Visible)
                        f.tsbNew.PerformClick()
                        WaitFor(Function() Not Field(Of Control)(f, "lblProgress").Visible)
                    End Using
                End Sub)
        Assert.False(syncShown)
        Assert.Equal("9 Volt Ave", addressShown)
        Dim saved = mDB.Read("SELECT Address1, Sync FROM ClientContacts WHERE ClientID = 1 AND RefType = 2").Rows.Cast(Of DataRow)().Single()
        Assert.Equal("9 Volt Ave", CStr(saved("Address1")))
        Assert.False(CBool(saved("Sync")))
    End Sub

End Class
