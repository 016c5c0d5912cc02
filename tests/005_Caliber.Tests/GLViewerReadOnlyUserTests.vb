Imports System.Windows.Forms
Imports Xunit

' Chart of accounts > View (frmGLViewer) for a user whose role grants neither "Accounting Administrator" nor
' "Manage Journal Entries": the viewer is read-only, so a selected posting offers no Edit, Reverse or Copy.
Public Class GLViewerReadOnlyUserTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Caliber.Globals.gUserSettingsPath = IO.Path.GetTempPath()
    End Sub

    ' Harbor View Rentals' 1000 Operating Cash, its GL row "Check 2001" selected, by a user with no role properties.
    <Fact>
    Public Sub GLViewer_OffersNoEditToAReadOnlyUser()
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill("EXEC LoadChartOfAccountsWithFY 2", "Accounts", ds, er), er)
        Dim acct As New Common_Objects.Account(ds.Tables("Accounts").Select("AccountNumber = '1000'")(0), mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType)
        Dim client As New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 2)
        Dim enabled As Boolean() = Nothing
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(3, AlmeVo.Enums.UserTypes.Employee, "viewer", "")
        Sta.Run(Sub()
                    Using f As New Caliber.frmGLViewer()
                        f.LoadForm(acct, client, False, Drawing.Point.Empty, New Drawing.Size(1000, 600))
                        Dim grid = Field(Of ControlsLib.DJDataGridView)(f, "_dgMainGL")
                        grid.SelectRow(grid.AllRows.First(Function(r) CStr(CType(r.Tag, DataRow)("Description")).StartsWith("Check 2001")))
                        enabled = {f.bbiEdit.Enabled, f.bbiReverse.Enabled, f.bbiCopyToJE.Enabled}
                    End Using
                End Sub)
        Assert.Equal({False, False, False}, enabled)
    End Sub
End Class
