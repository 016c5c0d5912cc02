Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The search toolbox (frmSearch on the main window's tree, "search everywhere") on the sample book: each kind of
' search answered from the table that holds its value, its rows shown in the results window with that kind's columns.
Public Class SearchKindsTests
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
    End Sub

    ' Picks the kind, types the text and clicks Search, everywhere or (group given) with that group chosen in the tree;
    ' gives back the rows of the results window (their cells' texts).
    Private Function Search(kind As String, text As String, Optional group As String = Nothing) As String()()
        Dim rows As String()() = Nothing, er As String = ""
        ' The search's worker opens the connection the program saved (the login form saves it).
        Dim home As String = IO.Path.Combine(IO.Path.GetTempPath(), "search-kinds-" & Guid.NewGuid().ToString("N"))
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        IO.Directory.CreateDirectory(home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString, .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
        Try
            Sta.Run(Sub()
                        Caliber.Globals.fMain = New Caliber.frmMain()
                        Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), closer As New Timer With {.Interval = 200, .Enabled = True}, f As New Caliber.frmSearch()
                            ' The tree's home dashboard loads behind a "Loading Dashboard." window that its worker closes; a message
                            ' box (no records) is answered.
                            AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Visible AndAlso (d.Modal OrElse TypeOf d Is Common_Objects.frmStatus)).ToList().ForEach(Sub(d) d.Close())
                            tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                            host.Controls.Add(tv.uAdmin)
                            host.Show()
                            GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                            tv.LoadControl()
                            f.Show()
                            f.GetType().GetMethod("LoadForm", Any).Invoke(f, Nothing) ' as its Load does
                            Member(f, "chkEverywhere").Checked = group Is Nothing
                            If group IsNot Nothing Then
                                ' The sample associations are inactive: the tree shows them after Show Inactive Clients; their
                                ' branches load as they open.
                                Dim toggle As Object = Member(tv, "tsbShowHideInactiveClients")
                                If CStr(toggle.Caption) = "Show Inactive Clients" Then toggle.PerformClick()
                                Dim tree = CType(Member(tv, "tvMain"), DevExpress.XtraTreeList.TreeList), node As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
                                WaitFor(Function()
                                            Dim nodes = tree.GetNodeList().Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().ToList()
                                            node = nodes.FirstOrDefault(Function(n) TypeOf n.Tag Is Common_Objects.Group AndAlso CType(n.Tag, Common_Objects.Group).Name = group)
                                            nodes.Where(Function(n) n.HasChildren AndAlso Not n.Expanded).ToList().ForEach(Sub(n) n.Expanded = True)
                                            Return node IsNot Nothing
                                        End Function)
                                tree.FocusedNode = node
                            End If
                            Dim kinds As Object = Member(f, "cboSearch")
                            kinds.SelectedItem = CType(kinds.Properties.Items, IEnumerable).Cast(Of Object)().First(Function(i) i.ToString() = kind)
                            Member(f, "txtSearch").Text = text
                            Member(f, "btnSearch").PerformClick()
                            WaitFor(Function() f.fSR IsNot Nothing AndAlso f.fSR.Visible)
                            Assert.True(f.fSR IsNot Nothing AndAlso f.fSR.Visible, "no results window")
                            rows = CType(Member(f.fSR, "dgMain"), DataGridView).Rows.Cast(Of DataGridViewRow)().
                                Select(Function(r) r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)).ToArray()).ToArray()
                            f.fSR.Close()
                        End Using
                    End Sub)
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
            IO.Directory.Delete(home, True)
        End Try
        Return rows
    End Function

    ' Invoice Number "GL-": Willow Creek's invoices from Greenway Landscaping (client, invoice #, payee, amount).
    <Fact>
    Public Sub InvoiceNumber_ListsTheInvoicesWithTheirPayee()
        Dim rows = Search("Invoice Number", "GL-")
        Assert.Equal({"Willow Creek HOA|GL-1001|Greenway Landscaping|$450.00", "Willow Creek HOA|GL-1002|Greenway Landscaping|$300.00",
                      "Willow Creek HOA|GL-1003|Greenway Landscaping|$210.00"},
                     rows.Select(Function(r) String.Join("|", r.Take(4))).OrderBy(Function(s) s).ToArray())
    End Sub

    ' Invoice Number "GL-" with the group Willow Creek Homes chosen in the tree: the invoices of its association.
    <Fact>
    Public Sub InvoiceNumber_AtAGroup_ListsItsAssociationsInvoices()
        Dim rows = Search("Invoice Number", "GL-", "Willow Creek Homes")
        Assert.Equal({"Willow Creek HOA|GL-1001", "Willow Creek HOA|GL-1002", "Willow Creek HOA|GL-1003"},
                     rows.Select(Function(r) r(0) & "|" & r(1)).OrderBy(Function(s) s).ToArray())
    End Sub

    ' Preferred Language "French": the owners who prefer it (Tom Baker, Owen Reed), shown with their client and address.
    <Fact>
    Public Sub PreferredLanguage_ListsTheOwnersWhoPreferIt()
        Dim rows = Search("Preferred Language", "French")
        Assert.Equal({"Harbor View Rentals|Owen Reed|8 Harbor View Dr", "Willow Creek HOA|Tom Baker|16 Willow Ln"},
                     rows.Select(Function(r) r(1) & "|" & r(3) & "|" & r(4)).OrderBy(Function(s) s).ToArray())
    End Sub

    ' Email Address "example.org": the addresses saved with the contacts (Contacts > Edit > Email > New, frmContact, as
    ' the unit's contact list opens it), beside their owners.
    <Fact>
    Public Sub EmailAddress_FindsTheAddressesSavedWithTheContacts()
        For Each account In {1, 2}
            Dim cp As New CaliberData.ConnectionParameters(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr)
            Dim con As New CommonClasses.Contact(cp, mDB.Read("EXEC LoadUnitAccountContacts ?", account).Rows(0))
            Dim address As String = con.DisplayName.ToLower().Replace(" ", ".") & "@example.org"
            Sta.Run(Sub()
                        Using f As New Caliber.frmContact(1), answer As New Timer With {.Interval = 200, .Enabled = True}
                            AddHandler answer.Tick, Sub()
                                                        For Each d As Caliber.frmEmail In Application.OpenForms.OfType(Of Caliber.frmEmail)().ToList()
                                                            d.txtEmail.Text = address
                                                            d.btnSave.PerformClick()
                                                        Next
                                                    End Sub
                            Caliber.Globals.fMain = New Caliber.frmMain()
                            f.LoadForm(con, Nothing)
                            f.Show()
                            f.uCnt.tabMain.SelectedTabPage = f.uCnt.pEmail
                            f.uCnt.uEmail.tsbNew.PerformClick()
                            f.btnSave.PerformClick()
                        End Using
                    End Sub)
        Next
        Dim rows = Search("Email Address", "example.org")
        Assert.Equal({"Ana Silva|ana.silva@example.org", "James Carter|james.carter@example.org"},
                     rows.Select(Function(r) r(3) & "|" & r(5)).OrderBy(Function(s) s).ToArray())
    End Sub

    ' Owner Mailing Address "Elm": the owners who get their mail at 40 Elm St, shown with that address (not their unit's).
    <Fact>
    Public Sub OwnerMailingAddress_ShowsTheOwnersMailingAddress()
        Dim rows = Search("Owner Mailing Address", "Elm")
        Assert.Equal({"Owen Reed|40 Elm St, Eugene, OR  97401, USA", "Priya Shah|40 Elm St, Eugene, OR  97401, USA"},
                     rows.Select(Function(r) r(3) & "|" & r(4)).OrderBy(Function(s) s).ToArray())
    End Sub

    ' Owner Last Name "Carter" with a prior owner's account on James Carter's home and Show Prior Owners turned off in
    ' the results: the next search's count gives the one row shown, not the hidden prior account.
    <Fact>
    Public Sub OwnerLastName_WithPriorOwnersHidden_CountsTheRowsShown()
        mDB.Read("INSERT INTO UnitAccounts (ClientID, UnitID, GroupID, AccountNumber, AccountType, StartDate, IsCurrent) VALUES (1, 1, 1, 'WCH-0900', 0, '2020-01-01', false); " &
                 "INSERT INTO LinkContactToUnitAccount (ContactID, UnitAccountID, IsPrimary, IsOwner) SELECT 1, UnitAccountID, true, true FROM UnitAccounts WHERE AccountNumber = 'WCH-0900'")
        Dim er As String = "", counts As New List(Of String)
        Dim home As String = IO.Path.Combine(IO.Path.GetTempPath(), "search-kinds-" & Guid.NewGuid().ToString("N"))
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        IO.Directory.CreateDirectory(home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString, .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
        Try
            Sta.Run(Sub()
                        Caliber.Globals.fMain = New Caliber.frmMain()
                        Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), closer As New Timer With {.Interval = 200, .Enabled = True}, f As New Caliber.frmSearch()
                            AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Visible AndAlso (d.Modal OrElse TypeOf d Is Common_Objects.frmStatus)).ToList().ForEach(Sub(d) d.Close())
                            tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                            host.Controls.Add(tv.uAdmin)
                            host.Show()
                            GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                            tv.LoadControl()
                            f.Show()
                            f.GetType().GetMethod("LoadForm", Any).Invoke(f, Nothing)
                            Member(f, "chkEverywhere").Checked = True
                            Dim kinds As Object = Member(f, "cboSearch")
                            kinds.SelectedItem = CType(kinds.Properties.Items, IEnumerable).Cast(Of Object)().First(Function(i) i.ToString() = "Owner Last Name")
                            Member(f, "txtSearch").Text = "Carter"
                            For pass As Integer = 1 To 2
                                Member(f, "btnSearch").PerformClick()
                                WaitFor(Function() f.fSR IsNot Nothing AndAlso f.fSR.Visible)
                                Assert.True(f.fSR IsNot Nothing AndAlso f.fSR.Visible, "no results window")
                                counts.Add(CType(Member(f.fSR, "lblResult"), Control).Text)
                                Dim toggle = CType(Member(f.fSR, "tsbShowPriorOwners"), ToolStripButton)
                                If toggle.Checked Then toggle.PerformClick() ' Show Prior Owners off, kept for the next search
                                f.fSR.Close()
                            Next
                        End Using
                    End Sub)
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
            IO.Directory.Delete(home, True)
            mDB.Read("DELETE FROM LinkContactToUnitAccount WHERE UnitAccountID IN (SELECT UnitAccountID FROM UnitAccounts WHERE AccountNumber = 'WCH-0900'); DELETE FROM UnitAccounts WHERE AccountNumber = 'WCH-0900'")
        End Try
        Assert.Equal({"Results Count:  2 records", "Results Count:  1 record"}, counts.ToArray())
    End Sub

End Class
