Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Chart of accounts > View (frmGLViewer) on Willow Creek's 1000 Operating Cash: a bank transfer's row (the lines Reverse and
' Copy to Journal Entry post), and Edit of a line's long description, through the viewer on the sample book.
Public Class GLViewerEntryTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er) ' the user's role properties, as the login loads them
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gUserSettingsPath = IO.Path.GetTempPath()
        SharedObjects.Globals.gUsr.AddProp("Accounting Administrator") ' the role the viewer lets edit and reverse entries
    End Sub

    Private Function OperatingCash() As Common_Objects.Account
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill("EXEC LoadChartOfAccountsWithFY 1", "Accounts", ds, er), er)
        Return New Common_Objects.Account(ds.Tables("Accounts").Select("AccountNumber = '1000'")(0), mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType)
    End Function

    ' The dialogs a job opens, answered as a user does: OK or Yes, the long description typed and saved.
    Private Shared Function Answering(longDescription As String, opened As List(Of String)) As Timer
        Dim t As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler t.Tick, Sub()
                               For Each d As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal AndAlso x.Tag Is Nothing).ToArray()
                                   d.Tag = "answered"
                                   opened.Add(d.GetType().Name)
                                   If TypeOf d Is Caliber.frmGlDescriptions Then d.Controls.Find("txtLongDescription", True)(0).Text = longDescription
                                   Dim button As Object = If(d.Controls.Find("btnSave", True).FirstOrDefault(), d.Controls.OfType(Of Button)().FirstOrDefault(Function(b) {"OK", "Yes"}.Contains(b.Text.Replace("&", ""))))
                                   If button IsNot Nothing Then d.BeginInvoke(New Action(Sub() button.PerformClick()))
                               Next
                           End Sub
        Return t
    End Function

    ' Bank Transfer (chart of accounts) of 40 from 1000 Operating Cash to the first account offered, with its long description.
    Private Sub Transfer(longDescription As String)
        Dim transfer As New Caliber.frmBankTransfer(1, Common_Objects.CommonFunctions.GetAccount(OperatingCash().AccountID, mDB.Data))
        transfer.Show()
        transfer.Controls.Find("txtAmount", True)(0).Text = "40"
        transfer.Controls.Find("txtLongDescription", True)(0).Text = longDescription
        CObj(transfer.Controls.Find("btnTransfer", True)(0)).PerformClick()
    End Sub

    ' The viewer on 1000 Operating Cash with the row of the given (long) description selected and its lines loaded.
    Private Sub WithViewerOn(description As String, body As Action(Of Caliber.frmGLViewer, DataGridViewRow))
        Dim acct = OperatingCash()
        Dim client As New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1)
        Using f As New Caliber.frmGLViewer()
            f.LoadForm(acct, client, True, Drawing.Point.Empty, New Drawing.Size(1000, 600))
            Dim grid = CType(f.GetType().GetField("_dgMainGL", Any).GetValue(f), ControlsLib.DJDataGridView)
            Dim row = grid.AllRows.First(Function(r) {CType(r.Tag, DataRow)("Description").ToString(), CType(r.Tag, DataRow)("LongDescription").ToString()}.Contains(description))
            grid.SelectRow(row)
            Dim details = CType(f.GetType().GetField("_dgDetails", Any).GetValue(f), ControlsLib.DJDataGridView)
            Sta.WaitFor(Function() details.AllRows.Count > 0)
            body(f, row)
        End Using
    End Sub

    ' Bank Transfer (chart of accounts) from 1000 Operating Cash, its row chosen in the viewer: the transfer is listed as a
    ' GL entry, and its detail lines carry the cost center that Reverse and Copy to Journal Entry post each line with.
    <Fact>
    Public Sub TransferRow_IsAGLEntry_WhoseLinesCarryTheirCostCenters()
        Dim opened As New List(Of String), source As String = Nothing, costCenters As New List(Of Integer)
        Sta.Run(Sub()
                    Using answer = Answering("", opened)
                        Transfer("Reserve contribution")
                        WithViewerOn("Reserve contribution", Sub(f, row)
                                                                 source = CStr(CType(f.GetType().GetField("_dgMainGL", Any).GetValue(f), ControlsLib.DJDataGridView).GetCellValue(row, 2))
                                                                 Dim details = CType(f.GetType().GetField("_dgDetails", Any).GetValue(f), ControlsLib.DJDataGridView)
                                                                 costCenters.AddRange(details.AllRows.Select(Function(r) CInt(CType(r.Tag, DataRow)("CostCenterID"))))
                                                             End Sub)
                    End Using
                End Sub)
        Assert.Equal("GL", source)
        Assert.Equal({1, 1}, costCenters.ToArray())
    End Sub

    ' Edit on a payment's row, the long description typed and saved: that line stores it, the transaction's other line
    ' keeps its own.
    <Fact>
    Public Sub Edit_StoresTheLongDescriptionOfThatLineOnly()
        Dim opened As New List(Of String)
        Sta.Run(Sub()
                    Using answer = Answering("Paid at the front desk", opened)
                        WithViewerOn("WCH-0001 Payment", Sub(f, row) f.bbiEdit.PerformClick())
                    End Using
                End Sub)
        Dim lines = mDB.Read("SELECT a.AccountNumber, coalesce(g.LongDescription, '') FROM GeneralLedger g JOIN Accounts a ON a.AccountID = g.AccountID WHERE g.Description = ? ORDER BY 1", "WCH-0001 Payment")
        Assert.Equal({"1000|Paid at the front desk", "1200|"}, lines.Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "|" & r(1)).ToArray())
    End Sub

    ' Reverse on a bank transfer's row (the date offered, Yes): the reversal's line on 1000 Operating Cash is listed under
    ' the GL source.
    <Fact>
    Public Sub Reverse_ListsTheReversalAsAGLEntry()
        Dim opened As New List(Of String), source As String = Nothing
        Sta.Run(Sub()
                    Using answer = Answering("", opened)
                        Transfer("Roof fund")
                        WithViewerOn("Roof fund", Sub(f, row) f.bbiReverse.PerformClick())
                        Dim reversal = CStr(mDB.Read("SELECT g.Description FROM GeneralLedger g JOIN Accounts a ON a.AccountID = g.AccountID WHERE a.ClientID = 1 AND a.AccountNumber = ? AND g.Description LIKE ?", "1000", "REVERSAL%").Rows(0)(0))
                        WithViewerOn(reversal, Sub(f, row) source = CStr(CType(f.GetType().GetField("_dgMainGL", Any).GetValue(f), ControlsLib.DJDataGridView).GetCellValue(row, 2)))
                    End Using
                End Sub)
        Assert.Equal("GL", source)
    End Sub
End Class
