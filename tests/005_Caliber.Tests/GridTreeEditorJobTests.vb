Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Jobs that rest on the grid, tree and editor behaviours of the suite's stand-in, through
' the program's own forms on the local database, behind the edition check.
Public Class GridTreeEditorJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    Private Function Rows(sql As String) As DataTable
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill(sql, "T", ds, er), er)
        Return ds.Tables("T")
    End Function

    Private Shared Sub WaitFor(done As Func(Of Boolean), what As String)
        Dim clock = Diagnostics.Stopwatch.StartNew()
        While Not done() AndAlso clock.ElapsedMilliseconds < 20000
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Assert.True(done(), what)
    End Sub

    ' As a user types into a cell: the cell entered, the text typed given to the grid as the cell's value.
    Private Shared Sub Type(grid As DataGridView, row As Integer, column As Integer, text As String)
        grid.CurrentCell = grid.Rows(row).Cells(column)
        grid.CurrentCell.Value = text
    End Sub

    ' The form's workers report back through its own message queue (as the program's UI thread does).
    Private Class FormContext
        Inherits Threading.SynchronizationContext
        Private ReadOnly mForm As Control
        Public Sub New(form As Control)
            mForm = form
        End Sub
        Public Overrides Sub Post(d As Threading.SendOrPostCallback, state As Object)
            mForm.BeginInvoke(d, state)
        End Sub
        Public Overrides Sub Send(d As Threading.SendOrPostCallback, state As Object)
            mForm.Invoke(d, state)
        End Sub
    End Class

    Private Shared Function FindNode(nodes As TreeNodeCollection, text As String) As TreeNode
        For Each n As TreeNode In nodes
            If n.Text = text Then Return n
            Dim hit = FindNode(n.Nodes, text)
            If hit IsNot Nothing Then Return hit
        Next
        Return Nothing
    End Function

    ' A timer on the UI thread (it ticks in a dialog's loop too) that closes each modal dialog.
    Private Shared Function CloseDialogsAsTheyCome() As Timer
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        If f.Modal Then f.Close()
                                    Next
                                End Sub
        closer.Start()
        Return closer
    End Function

    ' Journal entries (frmJournalEntryDX): two lines typed into the grid's new item row (account, amount,
    ' cost center) balance, and Post writes them to the general ledger.
    <Fact>
    Public Sub JournalEntry_TwoLinesTypedIntoTheNewRow_ArePostedInBalance()
        Dim last As Integer = CInt(Rows("SELECT coalesce(max(GLID), 0) AS m FROM GeneralLedger").Rows(0)(0))
        Sta.Run(Sub()
                    Using f As New Caliber.frmJournalEntryDX
                        f.LoadForm()
                        f.Show()
                        Threading.SynchronizationContext.SetSynchronizationContext(New FormContext(f))
                        CType(Member(f, "cboClients"), Control).Text = "Willow Creek HOA"
                        Dim view = CType(Member(f, "gvMain"), DevExpress.XtraGrid.Views.Grid.GridView)
                        WaitFor(Function() view.Columns("General Ledger Account").ColumnEdit IsNot Nothing, "the accounts")
                        WaitFor(Function() view.Columns("Cost Center").ColumnEdit IsNot Nothing, "the cost centers")
                        WaitFor(Function() CType(Member(f, "dgMain"), Control).Enabled, "the grid enabled")
                        Dim grid = CType(Member(f, "dgMain"), Control).Controls.OfType(Of DataGridView)().Single()
                        Type(grid, 0, 0, "5100")
                        Type(grid, 0, 1, "125.50")
                        Type(grid, 0, 3, "Utility bill")
                        Type(grid, 0, 4, "1")
                        Type(grid, 1, 0, "2000")
                        Type(grid, 1, 2, "125.50")
                        Type(grid, 1, 4, "1")
                        Assert.Equal("$0.00", CType(Member(f, "lblBalance"), Label).Text)
                        Dim closer = CloseDialogsAsTheyCome()
                        Click(f, "btnSave")
                        closer.Stop()
                    End Using
                End Sub)
        Dim posted = mDB.Read("SELECT a.AccountNumber, g.Debit, g.Amount, g.Description FROM GeneralLedger g JOIN Accounts a ON a.AccountID = g.AccountID WHERE g.GLID > ? ORDER BY g.GLID", last)
        Assert.Equal({"5100 True 125.5 Utility bill", "2000 False 125.5 Utility bill"},
                     posted.Rows.Cast(Of DataRow).Select(Function(r) $"{r(0)} {r(1)} {r(2)} {r(3)}").ToArray())
    End Sub

    ' The same two lines posted with Auto Reverse ticked: the entry and its reversal are both written,
    ' and the grid's lines keep the GLIDs of the entry itself, not those of its reversal.
    <Fact>
    Public Sub JournalEntry_AutoReversed_KeepsTheEntrysOwnGLIDsOnItsLines()
        Dim last As Integer = CInt(Rows("SELECT coalesce(max(GLID), 0) AS m FROM GeneralLedger").Rows(0)(0))
        Dim onLines As New List(Of Integer)
        Sta.Run(Sub()
                    Using f As New Caliber.frmJournalEntryDX
                        f.LoadForm()
                        f.Show()
                        Threading.SynchronizationContext.SetSynchronizationContext(New FormContext(f))
                        CType(Member(f, "cboClients"), Control).Text = "Willow Creek HOA"
                        Dim view = CType(Member(f, "gvMain"), DevExpress.XtraGrid.Views.Grid.GridView)
                        WaitFor(Function() view.Columns("General Ledger Account").ColumnEdit IsNot Nothing, "the accounts")
                        WaitFor(Function() view.Columns("Cost Center").ColumnEdit IsNot Nothing, "the cost centers")
                        WaitFor(Function() CType(Member(f, "dgMain"), Control).Enabled, "the grid enabled")
                        Dim grid = CType(Member(f, "dgMain"), Control).Controls.OfType(Of DataGridView)().Single()
                        Type(grid, 0, 0, "5100")
                        Type(grid, 0, 1, "125.50")
                        Type(grid, 0, 3, "Utility bill")
                        Type(grid, 0, 4, "1")
                        Type(grid, 1, 0, "2000")
                        Type(grid, 1, 2, "125.50")
                        Type(grid, 1, 4, "1")
                        CType(Member(f, "chkAutoReverse"), DevExpress.XtraEditors.CheckEdit).Checked = True
                        Dim reversalDate As Object = Member(f, "dtpReversalDate")
                        reversalDate.Value = Date.Today
                        Dim lines = CType(Member(f, "mDTMaster"), DataTable)
                        ' The question whether to print comes once the entry is posted, before the grid is cleared.
                        Using closer As New Timer With {.Interval = 200, .Enabled = True}
                            AddHandler closer.Tick, Sub()
                                                        For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                                            onLines = lines.Rows.Cast(Of DataRow)().Select(Function(r) If(IsDBNull(r("GLID")), 0, CInt(r("GLID")))).ToList()
                                                            d.Close()
                                                        Next
                                                    End Sub
                            Click(f, "btnSave")
                        End Using
                    End Using
                End Sub)
        Dim posted = mDB.Read("SELECT GLID, Description FROM GeneralLedger WHERE GLID > ? ORDER BY GLID", last).Rows.Cast(Of DataRow)().ToList()
        Assert.Equal(2, posted.Where(Function(r) CStr(r(1)).StartsWith("[REVERSAL]")).Count())
        Assert.Equal(posted.Where(Function(r) Not CStr(r(1)).StartsWith("[REVERSAL]")).Select(Function(r) CInt(r(0))).ToArray(), onLines.ToArray())
    End Sub

    ' Billing preview (frmBillingPreviewDX): the records show check boxes; ticking one in the tree (the
    ' setting BillingPreview.UseBulkLoad left unset) lists its charges, one row per home.
    <Fact>
    Public Sub BillingPreview_ARecordTickedInTheTree_ListsItsCharges()
        Dim homes As Integer = CInt(mDB.Read("SELECT count(*) FROM BillingRecordItems i JOIN BillingRecords b ON b.BillingRecordID = i.BillingRecordID WHERE b.Name = ?", "Quarterly Assessment").Rows(0)(0))
        Sta.Run(Sub()
                    Using f As New Caliber.frmBillingPreviewDX(True, 600, 800, False)
                        f.LoadForm()
                        f.Show()
                        Dim tree = CType(Member(f, "_tvMain"), DevExpress.XtraTreeList.TreeList)
                        Dim view = tree.Controls.OfType(Of TreeView)().Single()
                        Assert.True(view.CheckBoxes)
                        Dim node = tree.GetNodeList().Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().Single(Function(n) TypeOf n.Tag Is Common_Objects.BillingRecord AndAlso CType(n.Tag, Common_Objects.BillingRecord).Name = "Quarterly Assessment")
                        ' The user clicks the record's check box, left of its text.
                        Dim item = FindNode(view.Nodes, "Quarterly Assessment")
                        item.EnsureVisible()
                        Dim at As New MouseEventArgs(MouseButtons.Left, 1, item.Bounds.Left - 9, item.Bounds.Top + item.Bounds.Height \ 2, 0)
                        GetType(Control).GetMethod("OnMouseDown", Any).Invoke(view, {at})
                        GetType(Control).GetMethod("OnMouseUp", Any).Invoke(view, {at})
                        Application.DoEvents()
                        Assert.True(node.Checked)
                        Dim charges = CType(CType(Member(f, "_dgMain"), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Base.ColumnView)
                        Assert.Equal(homes, charges.DataRowCount)
                    End Using
                End Sub)
    End Sub

    ' Batch viewer, reversing a transaction: the date dialog it opens for the reversal (frmSelectDate)
    ' gives the day the user picks on its calendar.
    <Fact>
    Public Sub BatchViewer_ReversalDate_IsTheDayPickedOnTheCalendar()
        Sta.Run(Sub()
                    Using f As New SharedObjects.frmSelectDate(True, #1/1/1900#, 0)
                        f.Show()
                        CType(Member(f, "mcMain"), MonthCalendar).SetDate(#3/10/2026#)
                        Click(f, "btnSave")
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                        Assert.Equal(#3/10/2026#, f.SelectedDate)
                    End Using
                End Sub)
    End Sub

End Class
