Imports System.Reflection
Imports Xunit

' The client picker of 1099/1096 and the AP runs (frmClientSelect) over LoadAllAssignedClients
': each association is listed, corporate accounting ones only when the company allows them.
Public Class AssignedClientsTests
    Implements IClassFixture(Of LocalDatabase)

    Public Sub New(db As LocalDatabase)
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    <Fact>
    Public Sub ClientPicker_ListsTheAssignedAssociations()
        Common_Objects.Globals.gMgmtCoAllowCorporateAccounting = False
        Using f As New Common_Objects.frmClientSelect("Select", True, AlmeVo.Enums.TaxFormOutputTypes.Form1099, 2026, 0)
            Dim list = CType(GetType(Common_Objects.frmClientSelect).GetField("_clbClients", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), DevExpress.XtraEditors.CheckedListBoxControl)
            Dim names = Enumerable.Range(0, list.Items.Count).Select(Function(i) CType(list.Items(i).Value, Object).Text.ToString()).ToArray()
            Assert.Equal({"Harbor View Rentals", "Willow Creek HOA"}, names)
        End Using
    End Sub
End Class
