Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Willow Creek HOA's contact groups (the association's Contacts tool window, its group list's
' [new contact group]) and a client added from the portfolio tree (Add New Client), each through
' the program's own forms, behind the edition check: the employee logged in, the sample book.
Public Class ContactGroupAndNewClientTests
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
        ' The home dashboard's Reporting tool window reads its list through the Reports part's DT.
        Reports.Globals.DT = mDB.Data
    End Sub

    ' Each message box answered with OK, as a user does.
    Private Shared Sub Ok(d As Form)
        If d.AcceptButton IsNot Nothing Then
            d.AcceptButton.PerformClick()
        Else
            d.Controls.OfType(Of Button)().FirstOrDefault(Function(b) {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))?.PerformClick()
        End If
    End Sub

    ' A new contact group named as the first group listed (Architectural Committee, before Board of
    ' Directors) is refused as a duplicate: the association keeps one group of that name.
    <Fact>
    Public Sub NewContactGroup_NamedAsTheFirstGroup_IsRefused()
        Sta.Run(Sub()
                    Using f As New Caliber.frmDXClientContacts, answering As Timer = Answer(Sub(d)
                                                                                                 If TypeOf d Is Caliber.frmContactGroup Then
                                                                                                     CType(d, Caliber.frmContactGroup).GroupName = "Architectural Committee"
                                                                                                     Click(d, "btnOK")
                                                                                                 Else
                                                                                                     Ok(d)
                                                                                                 End If
                                                                                             End Sub)
                        f.Show()
                        f.LoadForm(1, "Willow Creek HOA")
                        WaitFor(Function() f.gvMain.RowCount > 0 AndAlso Not Field(Of Control)(f, "lblProgress").Visible)
                        Dim groups = Field(Of DevExpress.XtraEditors.Repository.RepositoryItemComboBox)(f, "cboContactGroups")
                        Assert.Equal("Architectural Committee", CType(groups.Items(1), Common_Objects.ListItem).Text)
                        ' The user picks [new contact group] in the group list.
                        Field(Of DevExpress.XtraBars.BarEditItem)(f, "cboContactGroupsEI").EditValue = groups.Items.Cast(Of Common_Objects.ListItem)().Single(Function(i) CInt(i.Value) = -1)
                        WaitFor(Function() Not Field(Of Control)(f, "lblProgress").Visible)
                    End Using
                End Sub)
        Assert.Equal(1, CInt(mDB.Read("SELECT count(*) FROM ContactGroups WHERE ClientID = 1 AND GroupName = ? AND NOT IsDeleted", "Architectural Committee").Rows(0)(0)))
    End Sub

    ' Add New Client on the portfolio's home: the client's details given and OK clicked, then the
    ' accounting basis window closed without Save. Nothing is added.
    <Fact>
    Public Sub NewClient_WithTheAccountingBasisWindowClosed_IsNotAdded()
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), closing As Timer = Closer(),
                          answering As Timer = Answer(Sub(d)
                                                          If TypeOf d Is Caliber.frmChangeClientInfo Then
                                                              Field(Of TextBox)(d, "txtName").Text = "Cedar Point HOA"
                                                              Click(d, "btnOK")
                                                          ElseIf TypeOf d Is Caliber.frmAccountingBasis Then
                                                              d.Close()
                                                          Else
                                                              Ok(d)
                                                          End If
                                                      End Sub)
                        tv.uAdmin = New Caliber.ucAdmin()
                        host.Controls.Add(tv.uAdmin)
                        host.Show()
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        tv.LoadControl()
                        Dim tree = Field(Of DevExpress.XtraTreeList.TreeList)(tv, "tvMain")
                        tree.FocusedNode = tree.Nodes(0)
                        Click(tv, "cmuAddNewClient")
                        If Caliber.Globals.gCore.CurrentDashboard IsNot Nothing Then Sta.WaitForToolWindowWorkers(Caliber.Globals.gCore.CurrentDashboard)
                    End Using
                End Sub)
        Assert.Equal(0, mDB.Read("SELECT ClientID FROM Clients WHERE ClientName = ?", "Cedar Point HOA").Rows.Count)
    End Sub

End Class
