Imports System.Windows.Forms
Imports Xunit

' A vendor saved with its contacts (Manage Vendors) on the local database (db/setup.sh sample).
Public Class VendorSaveTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' A new contact whose phone the data host refuses (longer than its 30 characters) fails the vendor's
    ' save and stays new, so the user's entry is not lost.
    <Fact>
    Public Sub ContactThatFailsToSave_FailsTheVendorSave_AndStaysNew()
        Dim er As String = ""
        Dim ds As New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC [LoadVendors]", "V", ds, er), er)
        Dim v As New APClasses.Vendor(ds.Tables("V").Select("VendorID = 1")(0), mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1)
        Dim c As New APClasses.VendorContact(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {
            .Name = "Dana Reyes", .Phone = "555-0100 ext. 2040, after hours 555-0199", .ObjectState = AlmeVo.Enums.ObjectStates.AddedNew}
        v.Contacts.Add(c)
        Using closer As New Timer With {.Interval = 200, .Enabled = True}
            AddHandler closer.Tick, Sub() Array.ForEach(Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray(), Sub(f) f.Close())
            Assert.False(v.Save(er))
        End Using
        Assert.Equal(AlmeVo.Enums.ObjectStates.AddedNew, c.ObjectState)
        Assert.Contains(c, v.Contacts)
    End Sub
End Class
