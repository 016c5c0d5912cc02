Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Billing Entry (frmBilling) on the sample book, behind the edition check: a row's checks as the user enters it and posts,
' on association 1 'Willow Creek HOA' (homes WCH-0001..0003, accounts 1-3).
Public Class BillingEntryRowChecksTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        SharedObjects.Globals.CCSettings = New SharedObjects.ClientClosingSettings
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    ' A new row with the association typed into its Client Name cell, as the user starts an entry.
    Private Shared Function NewRow(f As Caliber.frmBilling) As DataRowView
        Dim grid = CType(f.Controls.Find("dgMain", True)(0), DevExpress.XtraGrid.GridControl)
        Dim view = CType(grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
        Dim g = grid.Controls.OfType(Of DataGridView)().First()
        g.CurrentCell = g.Rows(g.RowCount - 1).Cells(view.Columns("Client Name").VisibleIndex)
        g.BeginEdit(True)
        g.EditingControl.Text = "Willow Creek HOA"
        g.EndEdit()
        Application.DoEvents()
        Return CType(view.GetRow(view.FocusedRowHandle), DataRowView)
    End Function

    ' Post with a row whose amount was left empty: the user is told that every entry needs an amount, and nothing is
    ' posted.
    <Fact>
    Public Sub Post_WithTheAmountLeftEmpty_AsksForTheAmount_AndPostsNothing()
        Dim messages As New List(Of String)
        Sta.Run(Sub()
                    Using f As New Caliber.frmBilling(False, 600, 900, 0, 0), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub()
                                                      For Each d As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                                          messages.Add(CStr(d.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(d)))
                                                          d.Close()
                                                      Next
                                                  End Sub
                        f.Show()
                        Dim row = NewRow(f)
                        row("Account #") = "2" : row("Posting Code") = "3" : row("Cost Center") = "1" : row("Posting Date") = #3/9/2026# : row.EndEdit()
                        Click(f, "btnPost")
                    End Using
                End Sub)
        Assert.Contains(messages, Function(m) m IsNot Nothing AndAlso m.StartsWith("All entries must have an amount specified"))
        Assert.Equal(0, mDB.Read("SELECT Amount FROM ARTransactions WHERE PostingDate = ?", #3/9/2026#).Rows.Count)
    End Sub
End Class
