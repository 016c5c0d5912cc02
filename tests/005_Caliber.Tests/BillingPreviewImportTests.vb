' Sets the shared globals to the fixture's database and a manager user, then drives the billing
' preview form to check that ticking an import in its list adds that import's rows to the grid and
' unticking removes them. The import is built from the form's own "Quarterly Assessment" record,
' whose charges are copied into a ComboImportObj, so the expected row count equals the charge
' count. The counts are kept in locals and asserted after the form has closed.
Imports System.Windows.Forms
Imports Xunit

' Billing preview (frmBillingPreviewDX), its list of billing imports on the local database's sample book:
' an import's charges, once loaded, come into the preview when it is ticked and leave it when it is unticked.
Public Class BillingPreviewImportTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        ' These are process-wide globals, so every test in the class shares this data object and
        ' user.
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    <Fact>
    Public Sub BillingPreview_AnImportUnticked_TakesItsChargesOutOfThePreview()
        ' The -1 starting values make a run that stops early fail the asserts instead of passing
        ' them.
        Dim ticked As Integer = -1, unticked As Integer = -1, charges As Integer = 0
        Sta.Run(Sub()
                    Using f As New Caliber.frmBillingPreviewDX(True, 600, 800, False), closer As Timer = Answer(Sub(d) d.Close())
                        f.LoadForm()
                        f.Show()
                        ' The charges an import loaded: one for each home, as the sample's quarterly assessment bills them.
                        Dim record = CType(Member(f, "_tvMain"), DevExpress.XtraTreeList.TreeList).GetNodeList().Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)() _
                                     .Select(Function(n) TryCast(n.Tag, Common_Objects.BillingRecord)).First(Function(r) r IsNot Nothing AndAlso r.Name = "Quarterly Assessment")
                        record.LoadTransactionItems(False)
                        charges = record.TransactionItems.Count
                        Dim rows As New ArrayList
                        For Each t As Common_Objects.BillingTransactionRecord In record.TransactionItems
                            ' Each charge's fields go into its own import row, so for example 40
                            ' charges give 40 rows.
                            rows.Add(New Common_Objects.ImportedTransactionRecord(0) With {.ClientID = t.ClientID, .ClientName = t.ClientName, .ClientCode = t.ClientCode,
                                     .UnitAccountNumber = t.UnitAccountNumber, .Amount = t.Amount, .PostingCode = t.PostingCode, .PostingDate = t.PostingDate, .Description = t.Description})
                        Next
                        Dim loaded As New SharedObjects.ComboImportObj(-1, "Quarterly charges") With {.DataRows = rows}
                        Dim list = CType(Member(f, "_clbImports"), ControlsLib.TGCheckedListBox)
                        ' The import is added unticked, so the later tick is the change being
                        ' measured.
                        list.Items.Add(loaded, False)
                        ' Single needs exactly one CheckedListBox inside the TGCheckedListBox, and
                        ' the check is set on that inner box.
                        Dim box = list.Controls.OfType(Of CheckedListBox)().Single()
                        Dim grid = CType(CType(Member(f, "_dgMain"), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Base.ColumnView)
                        box.SetItemChecked(list.Items.IndexOf(loaded), True)
                        ' DoEvents lets the form handle the check change before DataRowCount is
                        ' read.
                        Application.DoEvents()
                        ticked = grid.DataRowCount
                        box.SetItemChecked(list.Items.IndexOf(loaded), False)
                        Application.DoEvents()
                        unticked = grid.DataRowCount
                    End Using
                End Sub)
        ' If there were no charges, both counts would be 0 and the other asserts would pass
        ' without testing anything.
        Assert.True(charges > 0)
        Assert.Equal(charges, ticked)
        Assert.Equal(0, unticked)
    End Sub
End Class
