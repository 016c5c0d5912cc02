Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Manage Vendors: a vendor's notes and the activity types, edited through the part's own controls and
' forms on the local database (db/setup.sh sample).
Public Class VendorEditingTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Common_Objects.Globals.DT = mDB.Data
        GetType(AP___Vendor_Management.ucVendorInfo).Assembly.GetType("AP___Vendor_Management.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
    End Sub

    ' The vendor as the Manage Vendors list loads it.
    Private Function LoadVendor(vendorID As Integer) As APClasses.Vendor
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill("EXEC [LoadVendors]", "V", ds, er), er)
        Return New APClasses.Vendor(ds.Tables("V").Select("VendorID = " & vendorID)(0), mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1)
    End Function

    Private Shared Function Member(o As Object, name As String) As Object
        Dim t As Type = o.GetType()
        Do Until t Is Nothing
            Dim p = t.GetProperty(name, Any Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return p.GetValue(o)
            Dim f = t.GetField(name, Any Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return f.GetValue(o)
            t = t.BaseType
        Loop
        Throw New MissingMemberException(o.GetType().Name, name)
    End Function

    Private Shared Function Descendants(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(k) {k}.Concat(Descendants(k)))
    End Function

    ' A timer on the UI thread that answers each modal window: the notes form gets the text and is saved,
    ' an input box gets the text and OK, any other box OK or Yes.
    Private Shared Function Answerer(text As String) As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                   If TypeOf f Is AP___Vendor_Management.frmVendorNotes Then
                                       CType(Member(f, "txtNote"), Control).Text = text
                                       Member(f, "btnSave").PerformClick()
                                       Continue For
                                   End If
                                   Dim all = Descendants(f).ToList()
                                   For Each box In all.OfType(Of TextBox)().Where(Function(b) b.Visible)
                                       box.Text = text
                                   Next
                                   Dim ok = all.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))
                                   If ok IsNot Nothing Then ok.PerformClick()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ' Notes tab, Edit: a note whose text is changed in the notes form and then saved with the vendor is
    ' stored with the new text.
    <Fact>
    Public Sub VendorNote_EditedAndSavedWithTheVendor_KeepsTheNewText()
        Dim er As String = ""
        Dim v = LoadVendor(1)
        v.LoadVendorNotes(er)
        Dim note = v.Notes.First(Function(n) n.NoteText = "Spring clean-up quoted at 1,200")
        Sta.Run(Sub()
                    Using answer = Answerer("Spring clean-up quoted at 1,400"), host As New Form, u As New AP___Vendor_Management.ucVendorNotes()
                        host.Controls.Add(u)
                        host.Show()
                        u.LoadControl(v.Notes, v.VendorID, False)
                        u.SelectNote(note.NoteID)
                    End Using
                End Sub)
        Assert.True(v.Save(er), er)
        Assert.Equal("Spring clean-up quoted at 1,400", mDB.Read("SELECT Note FROM VendorNotes WHERE VendorNoteID = ?", note.NoteID).Rows(0)(0))
    End Sub

    ' Activity types (right-click, Edit Activity Type): a type renamed and then renamed again keeps its
    ' record, so the second name is the one stored.
    <Fact>
    Public Sub ActivityType_RenamedTwice_StoresTheSecondName()
        Dim id = CInt(mDB.Read("SELECT ActivityTypeID FROM VendorActivityTypes WHERE ActivityType = ?", "Electrical").Rows(0)(0))
        Sta.Run(Sub()
                    Using host As New Form, u As New AP___Vendor_Management.ucVendorInfo()
                        host.Controls.Add(u)
                        host.Show()
                        u.LoadThisVendor(LoadVendor(2))
                        Dim list = CType(Member(u, "clstActivityTypes"), ControlsLib.TGCheckedListBox)
                        For Each names In {({"Electrical", "Electrical Repair"}), ({"Electrical Repair", "Electrical Service"})}
                            list.SelectedIndex = Enumerable.Range(0, list.Items.Count).First(Function(i) CType(list.GetItemValue(i), Common_Objects.ListItem).Text = names(0))
                            Using answer = Answerer(names(1))
                                Member(u, "EditActivityTypeToolStripMenuItem").PerformClick()
                            End Using
                        Next
                    End Using
                End Sub)
        Assert.Equal("Electrical Service", mDB.Read("SELECT ActivityType FROM VendorActivityTypes WHERE ActivityTypeID = ?", id).Rows(0)(0))
    End Sub
End Class

Public Module Sta
    ' Runs the body on a thread of its own in a single-threaded apartment, as the program's windows run.
    Public Sub Run(body As Action)
        Dim failure As Exception = Nothing
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              body()
                                          Catch ex As Exception
                                              failure = ex
                                          End Try
                                      End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub
End Module
