Imports System.Windows.Forms
Imports Xunit

' Closing Periods (frmClientClosing, Save) in any-date closing, and the division dashboard's client
' list (frmClientList) grouped by division and manager, on the sample book as the manager signed in.
Public Class ClosingPeriodsAndClientGroupingTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    ' A general ledger closing dated in the future, for an association whose payables were never
    ' closed: the user goes on past the future-date question, and the close is still refused, as
    ' payables must be closed first.
    <Fact>
    Public Sub AFutureGLClose_WithPayablesNeverClosed_IsNotSaved()
        Caliber.Globals.gMgmtCO.PeriodClosingType = AlmeVo.Enums.PeriodClosingTypes.AnyDateClosing
        Sta.Run(Sub()
                    Using f As New Caliber.frmClientClosing(), answer As New Timer With {.Interval = 200, .Enabled = True}
                        ' The future-date question: Yes; the message of what was refused: OK.
                        AddHandler answer.Tick, Sub()
                                                    For Each d As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal AndAlso x.Tag Is Nothing).ToArray()
                                                        d.Tag = "answered"
                                                        Dim button = d.Controls.OfType(Of Button)().FirstOrDefault(Function(b) {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))
                                                        If button IsNot Nothing Then d.BeginInvoke(New Action(Sub() button.PerformClick()))
                                                    Next
                                                End Sub
                        f.Show()
                        Dim glCheck = CInt(Member(f, "closeGLChkIndex"))
                        Dim row = CType(Member(f, "dgCC"), DataGridView).Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "Willow Creek HOA")
                        Dim dates = CType(row.Cells(glCheck + 1), DataGridViewComboBoxCell)
                        row.Cells(glCheck + 1).Value = CType(dates.Items(dates.Items.Count - 1), Common_Objects.ListItem).Value
                        row.Cells(glCheck).Value = True
                        Click(f, "btnSave")
                    End Using
                End Sub)
        Dim saved = mDB.Read("SELECT count(*) FROM ClientClosings WHERE ClientID = ? AND ClosingType = ?", 1, CInt(AlmeVo.Enums.ClosingTypes.GL))
        Assert.Equal(0, CInt(saved.Rows(0)(0)))
    End Sub

    ' A manager who heads the last clients of one division and the first of the next: each
    ' division shows its own manager node, with that division's clients under it.
    <Fact>
    Public Sub ClientsGroupedByDivisionAndManager_StayUnderTheirOwnDivision()
        Dim division = CInt(mDB.Read("INSERT INTO Divisions (Name) VALUES (?) RETURNING DivisionID", "Tillamook Office").Rows(0)(0))
        mDB.Read("INSERT INTO Clients (ClientName, ClientCode, DivisionID, ManagerID) VALUES (?, ?, ?, ?) RETURNING ClientID", "Seaside Commons", "SSC", division, 1)
        Dim tree As New Dictionary(Of String, String())
        Sta.Run(Sub()
                    Using host As New Form(), list As New Caliber.frmClientList()
                        host.Controls.Add(list)
                        host.Show()
                        CType(Member(list, "bbiSOrt"), DevExpress.XtraBars.BarListItem).ItemIndex = 2
                        list.LoadClients(0)
                        For Each div As DevExpress.XtraTreeList.Nodes.TreeListNode In CType(Member(list, "tcMain"), DevExpress.XtraTreeList.TreeList).Nodes
                            For Each manager As DevExpress.XtraTreeList.Nodes.TreeListNode In div.Nodes
                                tree(CStr(div.GetValue(0)) & " / " & CStr(manager.GetValue(0))) =
                                    manager.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().Select(Function(n) CStr(n.GetValue(0))).ToArray()
                            Next
                        Next
                    End Using
                End Sub)
        Assert.Equal({"Lakeside Corporate", "Willow Creek HOA"}, tree("Springfield Office / Maria Lopez"))
        Assert.Equal({"Seaside Commons"}, tree("Tillamook Office / Maria Lopez"))
    End Sub
End Class
