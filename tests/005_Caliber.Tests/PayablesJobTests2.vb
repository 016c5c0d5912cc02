Imports Xunit

' Payables jobs (vendor contacts) through the program's own classes on the local database
' (db/setup.sh sample), behind the edition check as the other tests, on the sample vendor 1.
Public Class PayablesJobTests2
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' Vendor contacts (Vendor.LoadVendorContacts): contacts saved by their class are read back by
    ' the vendor, the primary one first, and its name becomes the vendor's primary contact name.
    <Fact>
    Public Sub VendorContacts_SavedByTheirClass_AreLoadedByTheVendorPrimaryFirst()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("DELETE FROM VendorContacts WHERE VendorID = 1", er), er)
        For Each c In {New With {.Name = "Ray Moss", .Primary = False}, New With {.Name = "Lena Ortiz", .Primary = True}}
            Dim vc As New APClasses.VendorContact(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.VendorID = 1, .Name = c.Name, .IsPrimary = c.Primary}
            Assert.True(vc.Save(er), er)
        Next
        Dim v As New APClasses.Vendor(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.VendorID = 1}
        v.LoadVendorContacts(er)
        Assert.Equal("", er)
        Assert.Equal({"Lena Ortiz|True", "Ray Moss|False"}, v.Contacts.Select(Function(x) x.Name & "|" & x.IsPrimary).ToArray())
        Assert.Equal("Lena Ortiz", v.PrimaryContactName)
    End Sub
End Class
