Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' E-mail files dropped on the main window's e-mail drop button (pbEmailDrop), as the OS raises the drag on frmMain;
' the owner's login on an owner account's Security page, and the joint names of a contact's two people (ucDXContact).
Public Class EmailDropAndOwnerLoginTests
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
    End Sub

    ' Two e-mails, from two homeowners, dropped together: each is saved, with its content, as a document of its sender.
    <Fact>
    Public Sub TwoEmailsDroppedOnTheEmailDropButton_AreSavedWithTheirSenders()
        Dim files As String() = {"james.carter", "ana.silva"}.Select(Function(who)
                                                                         Dim f As String = IO.Path.Combine(IO.Path.GetTempPath(), "drop-" & Guid.NewGuid().ToString("N").Substring(0, 8) & ".eml")
                                                                         IO.File.WriteAllText(f, "From: <" & who & "@example.com>" & vbCrLf & "Subject: Gate" & vbCrLf & vbCrLf & "The gate is broken.")
                                                                         Return f
                                                                     End Function).ToArray()
        Sta.Run(Sub()
                    Dim main As New Caliber.frmMain()
                    Using closer As New Timer With {.Interval = 200, .Enabled = True}
                        AddHandler closer.Tick, Sub() Array.ForEach(Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal).ToArray(), Sub(d) d.Close())
                        GetType(Caliber.frmMain).GetField("bStartUp", Any).SetValue(main, False)
                        main.Show()
                        Application.DoEvents()
                        Dim button As Rectangle = main.pbEmailDrop.Links(0).ScreenBounds
                        Dim data As New DataObject(DataFormats.FileDrop, files)
                        For Each raise In {"OnDragEnter", "OnDragOver", "OnDragDrop"}
                            Dim e As New DragEventArgs(data, 0, button.X + button.Width \ 2, button.Y + button.Height \ 2, DragDropEffects.Copy, DragDropEffects.None)
                            GetType(Form).GetMethod(raise, Any).Invoke(main, {e})
                            If raise = "OnDragOver" Then Assert.Equal(DragDropEffects.Copy, e.Effect)
                        Next
                        main.Close()
                    End Using
                End Sub)
        Dim ids As New List(Of Integer)
        For Each f In files
            ids.Add(CInt(mDB.Read("SELECT ItemID FROM Documents WHERE ItemType = 24 AND length(DocBlob) = ? AND DocTitle = ?", CInt(New IO.FileInfo(f).Length), IO.Path.GetFileName(f)).Rows(0)(0)))
        Next
        Assert.Equal({1, 2}, ids.ToArray())
    End Sub

    ' The owner account's contact (James Carter) on its Security page: the owner's login shows, and a user ID another
    ' user holds (the manager's), typed there, is refused on leaving it: the free one suggested is taken instead.
    <Fact>
    Public Sub OwnersLogin_ShowsAndRefusesAUserIDThatIsTaken()
        Dim owner = Common_Objects.CommonFunctions.GetPrimaryContactByUnitAccount(1, mDB.Data)
        Sta.Run(Sub()
                    Using host As New Form(), uc As New Caliber.ucDXContact(), answerer As New Timer With {.Interval = 200, .Enabled = True}
                        AddHandler answerer.Tick, Sub() Array.ForEach(Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal).ToArray(), Sub(d) d.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Yes").PerformClick())
                        host.Controls.Add(uc)
                        host.Show()
                        uc.LoadContact(owner, 1, False, False)
                        uc.tabMain.SelectedTabPage = uc.pSecurity
                        Assert.True(uc.txtOwnerUserID.Visible)
                        uc.txtOwnerUserID.Text = "manager"
                        GetType(Caliber.ucDXContact).GetMethod("txtOwnerUserID_Leave", Any).Invoke(uc, {uc.txtOwnerUserID, EventArgs.Empty})
                        Assert.Equal("manager1", uc.txtOwnerUserID.Text)
                    End Using
                End Sub)
    End Sub

    ' Two people on one contact, the first (John) without a last name, the second Jane Doe: their last names are not
    ' taken as shared, so the joint names keep Jane's last name.
    <Fact>
    Public Sub JointNames_FirstPersonWithoutLastName_KeepTheSecondPersonsLastName()
        Dim joint As String = ""
        Sta.Run(Sub()
                    Using host As New Form(), uc As New Caliber.ucDXContact()
                        host.Controls.Add(uc)
                        host.Show()
                        uc.txtFirstName1.Text = "John"
                        uc.txtFirstName2.Text = "Jane"
                        uc.txtLastName2.Text = "Doe"
                        joint = uc.rFFL.Text
                    End Using
                End Sub)
        Assert.EndsWith("Jane Doe", joint)
    End Sub
End Class
