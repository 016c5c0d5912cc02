' Seeds a reversed homeowner charge and a step row that points at it, on the request of unit 2. It
' then loads that request through the LoadArchitecturalItem procedure, opens frmArchitectural on
' it and clicks Reverse Fee on the Fees tab, while a timer handler presses Yes on each dialog that
' appears. The outcome is read back from the database after the form is disposed. The constructor
' points both global data handles at the fixture, logs in and loads stubs before any form is
' built.
Imports System.Windows.Forms
Imports Xunit

' Architectural request of 14 Willow Ln (Willow Creek HOA), its Fees tab: a review fee whose homeowner transaction
' was already reversed on the ledger. Reverse Fee, Yes to confirm: the reversal fails, and the user answers Yes to
' "Do you wish to continue anyway?". The fee is taken off the request.
Public Class ArchitecturalFeeReversalTests
    Implements IClassFixture(Of LocalDatabase)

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
    End Sub

    <Fact>
    Public Sub FeeWhoseReversalFails_ContinuingAnyway_TakesTheFeeOff()
        ' Rows(0) throws if the sample book holds no request for unit 2, so the test fails there
        ' rather than later.
        Dim id = CInt(mDB.Read("SELECT ArchitecturalID FROM ArchitecturalItems WHERE UnitID = ?", 2).Rows(0)(0))
        ' The charge is inserted with Reversed already true, so Reverse Fee runs against a ledger
        ' line that was already reversed. RETURNING gives its new ID for the step row's RefID.
        Dim charge = CInt(mDB.Read("INSERT INTO ARTransactions (ClientID, UnitAccountID, TAcctID, PostingCodeID, PostingDate, Amount, Description, GLTransactionID, PaymentType, CCID, DebitAccountID, CreditAccountID, CreatedBy, Reversed)" &
                                   " VALUES (1, 2, 1, 1, '2026-02-03', 25, 'Architectural review fee', 0, 0, 1, 3, 6, 1, true) RETURNING ARTransactionID").Rows(0)(0))
        ' The step row links to the charge through RefID, and its returned ID is kept for the
        ' final IsDeleted check.
        Dim fee = CInt(mDB.Read("INSERT INTO ArcStepActions (ArcItemID, StepType, StepText, RefID, ActionDate, ModifiedBy) VALUES (?, 7, 'Review fee', ?, '2026-02-03', 1) RETURNING ID", id, charge).Rows(0)(0))
        Dim er As String = "", ds As New DataSet
        ' The procedure takes the request's ID as its single integer parameter, @ArchitecturalID.
        Dim prm = New OleDb.OleDbParameter() {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, id, "@ArchitecturalID")}
        Assert.True(mDB.Data.ExecuteSPFill("[LoadArchitecturalItem]", prm, "AI", ds, er), er)
        ' Single() fails the test unless the procedure returns exactly one row for the request.
        Dim item As New Caliber.ArchitecturalItem(ds.Tables("AI").Rows.Cast(Of DataRow).Single())
        Sta.Run(Sub()
                    ' The answering handler clicks a visible Yes button on each dialog, comparing
                    ' text with the mnemonic ampersand removed, so both the confirmation and the
                    ' continue-anyway prompt are accepted. FirstOrDefault with ?. leaves dialogs
                    ' that have no Yes button untouched.
                    Using f As New Caliber.frmArchitectural(item, item.UnitID, item.UnitAccountID, item.GroupID, item.ClientID),
                          answering As Timer = Answer(Sub(d) d.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso b.Text.Replace("&", "") = "Yes")?.PerformClick())
                        f.Show()
                        CType(Member(f, "tabMain"), DevExpress.XtraTab.XtraTabControl).SelectedTabPage = CType(Member(f, "tpFeesDX"), DevExpress.XtraTab.XtraTabPage)
                        ' The user clicks the fee's row.
                        Dim fees = CType(CType(Member(f, "dgFees"), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                        Dim grid = fees.GridControl.Controls.OfType(Of DataGridView)().Single()
                        ' Row 0 is the single seeded fee. The hosted DataGridView's current cell
                        ' and selection and the DevExpress view's focused and selected row are all
                        ' set to it before Reverse Fee is clicked.
                        grid.CurrentCell = grid.Rows(0).Cells(0)
                        grid.Rows(0).Selected = True
                        fees.FocusedRowHandle = 0
                        fees.SelectRow(0)
                        Click(f, "bbiReverseFee")
                    End Using
                End Sub)
        ' Read straight from the database: the fee's step row must carry IsDeleted true even
        ' though its reversal failed.
        Assert.True(CBool(mDB.Read("SELECT IsDeleted FROM ArcStepActions WHERE ID = ?", fee).Rows(0)(0)))
    End Sub
End Class
