Imports System.Windows.Forms
Imports Xunit

' Editing a pending entry in Accounting > Deposit Entry while the batch grid is sorted, on the
' sample book (Willow Creek HOA: Ana Silva's account 2, James Carter's account 1; payment code PMT).
Public Class DepositEntryEditTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    ' Two checks entered (1001 for 50.00 from Ana Silva, 2002 for 175.00 from James Carter), the
    ' grid sorted by Ref # from high to low, so James Carter's check is the first row shown; Edit on
    ' it and a new amount of 180.00 change his entry, and Ana Silva's stays as entered.
    <Fact>
    Public Sub EditInASortedBatch_ChangesTheEntryThatWasPicked()
        Dim rows As String() = Nothing
        Sta.Run(Sub()
                    Using f As New Caliber.frmDepositEntry()
                        f.Show()
                        Invoke(f, "frmDepositEntry_Activated", f, EventArgs.Empty)
                        Dim uSO As Caliber.ucSearchOwner = Field(Of Caliber.ucSearchOwner)(f, "uSO")
                        For Each check In {Tuple.Create("Silva", "1001", "50.00"), Tuple.Create("Carter", "2002", "175.00")}
                            Field(Of Control)(uSO, "txtLastName").Text = check.Item1
                            Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(uSO, "gvMain")
                            gv.FocusedRowHandle = 0
                            gv.SelectRow(0)
                            Invoke(uSO, "gvMain_DoubleClick", gv, EventArgs.Empty)
                            Dim codes = Field(Of ComboBox)(f, "cboPostingCode")
                            codes.SelectedItem = codes.Items.Cast(Of Object)().Single(Function(c) CStr(c.PostingCode) = "PMT")
                            Field(Of Control)(f, "txtRefNumber").Text = check.Item2
                            Field(Of Control)(f, "txtAmount").Text = check.Item3
                            Click(f, "btnEnter")
                        Next

                        Dim batch = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(f, "gvBatch")
                        batch.Columns.ColumnByFieldName("RefNumber").SortOrder = DevExpress.Data.ColumnSortOrder.Descending
                        batch.ClearSelection()
                        batch.FocusedRowHandle = 0
                        batch.SelectRow(0)
                        Assert.Equal("2002", CStr(batch.GetRowCellValue(0, "RefNumber")))
                        Invoke(f, "EditToolStripMenuItem_Click")
                        Field(Of Control)(f, "txtAmount").Text = "180.00"
                        Click(f, "btnEnter")

                        rows = Field(Of DataTable)(f, "deTable").Rows.Cast(Of DataRow)().
                            Select(Function(r) $"{r("Owner")} {r("RefNumber")} {AlmeVo.xNullFunctions.decNull(r("Amount"), 0, True):0.00}").
                            OrderBy(Function(s) s).ToArray()
                    End Using
                End Sub)
        Assert.Equal({"Ana Silva 1001 50.00", "James Carter 2002 180.00"}, rows)
    End Sub

End Class
