Imports System.Windows.Forms
Imports Xunit

' Central disbursing on the local database's sample book: the vendors' account numbers by association
' (frmCDVendorClientAccountNumbers) and the posted checks viewer (frmCDPaymentViewer).
Public Class DisbursingAccountNumbersAndCheckViewerTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
    End Sub

    Private Sub Exec(sql As String)
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL(sql, er), er)
    End Sub

    ' Account numbers: Save after viewing Willow Creek HOA's vendors keeps the account number that Harbor View
    ' Rentals has with its vendor, which that view never showed.
    <Fact>
    Public Sub AccountNumbers_SavedOnOneAssociation_KeepAnotherAssociationsNumber()
        Exec("UPDATE VendorAssignments SET AccountNumber = 'WC-100' WHERE VendorID = 1 AND RefID = 1 AND RefType = 1;" &
             "UPDATE VendorAssignments SET AccountNumber = 'HV-200' WHERE VendorID = 2 AND RefID = 2 AND RefType = 1")
        Sta.Run(Sub()
                    Using f As New Caliber.frmCDVendorClientAccountNumbers()
                        f.Show()
                        Dim clients = CType(Member(f, "cmbClients"), ControlsLib.BMComboBox)
                        clients.SelectedItem = clients.Properties.Items.Cast(Of Object)().First(Function(c) CInt(Member(c, "ID")) = 1)
                        Click(f, "btnSAve")
                    End Using
                End Sub)
        Dim numbers = mDB.Read("SELECT RefID, VendorID, AccountNumber FROM VendorAssignments WHERE RefType = ? AND coalesce(AccountNumber, '') <> '' ORDER BY RefID", 1)
        Assert.Equal({"1 1 WC-100", "2 2 HV-200"}, numbers.Rows.Cast(Of DataRow)().Select(Function(r) $"{r(0)} {r(1)} {r(2)}").ToArray())
    End Sub

    ' Posted checks viewer, voids hidden: on opening, the last check listed that is not voided is selected, so
    ' Select (or Enter) acts on it.
    <Fact>
    Public Sub CheckViewer_VoidsHidden_OpensWithTheLastCheckShownSelected()
        Exec("INSERT INTO Payments (ClientID, PayeeName, PayeeType, PayeeID, PaymentType, CheckNumber, CheckNumberSeries, Amount, PaymentDate, Memo, Printed, Voided, CreatedBy) VALUES " &
             "(-1, 'Acme Landscaping', 14, 1, 0, '5001', 0, 40, '2026-01-10', 'Mowing', true, false, 1), " &
             "(-1, 'Acme Landscaping', 14, 1, 0, '5002', 0, 25, '2026-01-05', 'Edging', true, true, 1)")
        Dim selected As String() = Nothing
        Sta.Run(Sub()
                    Using viewer As New Caliber.frmCDPaymentViewer()
                        viewer.rdAll.Checked = True
                        CType(Member(viewer, "chkShowVoids"), ControlsLib.TGCheckBox).Checked = False
                        viewer.Show()
                        selected = viewer.dgMain.SelectedRows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(DirectCast(r.DataBoundItem, DataRowView).Row("CheckNumber"))).ToArray()
                    End Using
                End Sub)
        Assert.Equal({"5001"}, selected)
    End Sub
End Class
