Imports System.Reflection
Imports Xunit

' Payables jobs (vendor contacts) through the program's own classes on the local database
' (db/setup.sh sample), behind the edition check as the other tests, on the sample vendor 1.
Public Class PayablesJobTests2
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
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

    ' The vendors toolbox (frmVendors) on an association lists the vendors assigned to it, and on
    ' the whole company every vendor.
    <Fact>
    Public Sub VendorsToolbox_ListsTheAssociationsVendorsOrAll()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("DELETE FROM VendorAssignments WHERE RefType = 1 AND RefID = 1; INSERT INTO VendorAssignments (VendorID, RefType, RefID) VALUES (1, 1, 1)", er), er)
        Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
        Dim listed = Function(level As Integer) As Integer()
                         Dim ids As Integer() = Nothing
                         Sta.Run(Sub()
                                     ' Not disposed: its Dispose raises SelectionChanged, which needs the main window.
                                     Dim f As New Caliber.frmVendors()
                                     GetType(Caliber.frmVendors).GetField("level", Any).SetValue(f, level)
                                     GetType(Caliber.frmVendors).GetField("refID", Any).SetValue(f, If(level = 1, 1, 0))
                                     GetType(Caliber.frmVendors).GetField("_bwLoad", Any).SetValue(f, New System.ComponentModel.BackgroundWorker())
                                     Dim e As New System.ComponentModel.DoWorkEventArgs(Nothing)
                                     GetType(Caliber.frmVendors).GetMethod("bwLoad_DoWork", Any).Invoke(f, {Nothing, e})
                                     Assert.True(CBool(e.Result))
                                     Dim grid = CType(GetType(Caliber.frmVendors).GetField("_dgMain", Any).GetValue(f), ControlsLib.DJDataGridView)
                                     ids = grid.AllRows.Cast(Of System.Windows.Forms.DataGridViewRow).Select(Function(r) CInt(CType(r.Tag, DataRow)("VendorID"))).OrderBy(Function(x) x).ToArray()
                                 End Sub)
                         Return ids
                     End Function
        Assert.Equal({1}, listed(1))
        Assert.Equal({1, 2, 3}, listed(-1))
    End Sub

    ' Assigning vendors to an association (frmVendors' Assign, frmSelectVendors): a vendor ticked in
    ' the dialog that is then closed with Close is not assigned, and the assigned one stays.
    <Fact>
    Public Sub AssignVendors_DialogClosedWithoutSaving_KeepsTheAssignments()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("DELETE FROM VendorAssignments WHERE RefType = 1 AND RefID = 1; INSERT INTO VendorAssignments (VendorID, RefType, RefID) VALUES (1, 1, 1)", er), er)
        Sta.Run(Sub()
                    Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1})
                    Using answering As New System.Windows.Forms.Timer With {.Interval = 200, .Enabled = True}
                        AddHandler answering.Tick, Sub()
                                                       For Each d In System.Windows.Forms.Application.OpenForms.OfType(Of Caliber.frmSelectVendors)().Where(Function(x) x.Visible).ToArray()
                                                           Dim list = Field(Of ControlsLib.TGCheckedListBox)(d, "clstVendors")
                                                           For i = 0 To list.Items.Count - 1
                                                               If CInt(CType(list.Items(i), Common_Objects.ListItem).Value) = 2 Then list.SetItemChecked(i, True)
                                                           Next
                                                           Field(Of ControlsLib.DJButton)(d, "btnClose").PerformClick()
                                                       Next
                                                   End Sub
                        ' Not disposed: its Dispose raises SelectionChanged, which needs the main window.
                        Dim f As New Caliber.frmVendors()
                        Invoke(f, "tsbAssignVendor_Click")
                    End Using
                End Sub)
        Dim ds As New DataSet
        Assert.True(mDB.Data.SelectFill("SELECT VendorID FROM VendorAssignments WHERE RefType = 1 AND RefID = 1", "A", ds, er), er)
        Assert.Equal({1}, ds.Tables("A").Rows.Cast(Of DataRow)().Select(Function(r) CInt(r(0))).ToArray())
    End Sub
End Class
