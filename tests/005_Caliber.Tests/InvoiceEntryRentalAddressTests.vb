Imports System.Reflection
Imports Xunit

' New Invoice Entry for a rental client (Harbor View Rentals, units 101 and 102 at 8 Harbor View Dr, owned by Priya Shah and
' Owen Reed) on the local database (db/setup.sh sample): a line's Rental Address.
Public Class InvoiceEntryRentalAddressTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        GetType(AP___Invoice_Entry.frmInvoiceEntry).Assembly.GetType("AP___Invoice_Entry.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
    End Sub

    ' Choosing Harbor View Rentals and adding a line gives the line's Rental Address its choices: none, then each unit's address
    ' with its owner.
    <Fact>
    Public Sub RentalClientsLine_OffersItsUnitsAddressesWithTheirOwners()
        Dim offered As String() = Nothing
        Sta.Run(Sub()
                    Using f As New AP___Invoice_Entry.frmInvoiceEntry(AP___Invoice_Entry.frmInvoiceEntry.EntryType.Invoice, 0, 0, SharedObjects.Globals.gUsr, False, Nothing)
                        f.Show()
                        Dim clients = CType(f.GetType().GetProperty("cboClients", Any).GetValue(f), AP___Invoice_Entry.InvoiceEntryGridLookup)
                        Dim lines = CType(f.GetType().GetProperty("gvILIS", Any).GetValue(f), DevExpress.XtraGrid.Views.Grid.GridView)
                        WaitFor(Function() clients.Properties.DataSource IsNot Nothing)
                        clients.EditValue = 2
                        WaitFor(Function() CInt(f.GetType().GetField("curClientID", Any).GetValue(f)) = 2)
                        lines.AddNewRow()
                        WaitFor(Function() lines.Columns("Rental Address").ColumnEdit IsNot Nothing)
                        Dim edit = CType(lines.Columns("Rental Address").ColumnEdit, DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit)
                        offered = CType(edit.DataSource, ArrayList).Cast(Of SharedObjects.RentalOwnerAP)().Select(Function(o) o.DisplayText).ToArray()
                    End Using
                End Sub)
        Assert.Equal({"NONE", "(O)-8 Harbor View Dr Priya Shah", "(O)-8 Harbor View Dr Owen Reed"}, offered)
    End Sub
End Class
