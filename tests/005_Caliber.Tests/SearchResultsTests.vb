Imports System.Windows.Forms
Imports Xunit

' The search toolbox's results window (frmSearchResults.LoadForm, as frmSearch hands it what the
' search found): a street address search, the third of the toolbox's list, shows each home's
' address, owner and account.
Public Class SearchResultsTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
    End Sub

    <Fact>
    Public Sub AStreetAddressSearch_ShowsEachHomesAddressOwnerAndAccount()
        Dim er As String = "", ds As New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC Search 2, 1, 0, 0, 'Willow', 1", "Results", ds, er), er)
        Sta.Run(Sub()
                    Using f As New Caliber.frmSearchResults()
                        f.LoadForm(CType(2, AlmeVo.Enums.SearchTypes), New ArrayList(ds.Tables("Results").Rows.Cast(Of DataRow)().ToList()), "Search:  Street Address - 'Willow'", "Street Address")
                        Dim grid = CType(f.Controls.Find("dgMain", True).Single(), DataGridView)
                        Dim shown = grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(3).Value & " " & r.Cells(4).Value & " " & r.Cells(6).Value).OrderBy(Function(t) t).ToArray()
                        Assert.Equal({"12 Willow Ln James Carter WCH-0001", "14 Willow Ln Ana Silva WCH-0002", "16 Willow Ln Tom Baker WCH-0003"}, shown)
                    End Using
                End Sub)
    End Sub
End Class
