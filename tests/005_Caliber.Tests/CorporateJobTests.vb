Imports System.Reflection
Imports Xunit

' Corporate accounting (issue 32, ledger 13) on the sample book's corporate accounting client.
Public Class CorporateJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' The corporate client dashboard's Accounting Summary (frmMCBTAccounts) of each association: its corporate
    ' transaction account with what it owes the management company.
    <Fact>
    Public Sub AccountingSummary_ListsTheCorporateAccount_WithEachAssociationsBalance()
        Dim corpID As Long, er As String = ""
        Assert.True(mDB.Data.SelectScalarInteger("SELECT ClientID FROM LoadCorporateClient()", corpID, er), er)
        Dim balances As New List(Of String)
        Sta.Run(Sub()
                    For Each client In {1, 2}
                        Using f As New Caliber.frmMCBTAccounts()
                            f.LoadForm(client, CInt(corpID))
                            Dim grid = CType(GetType(Caliber.frmMCBTAccounts).GetField("_dgMain", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), ControlsLib.DJDataGridView)
                            For Each r In grid.AllRows
                                Dim d = CType(grid.GetRowData(r), DataRow)
                                balances.Add(CStr(d(0)) & " " & CDec(d(1)).ToString("0.00"))
                            Next
                        End Using
                    Next
                End Sub)
        Assert.Equal({"Management Fees 0.00", "Management Fees 900.00"}, balances.ToArray())
    End Sub
End Class
