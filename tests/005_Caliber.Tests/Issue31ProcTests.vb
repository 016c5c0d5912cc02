Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Issue 31's jobs whose data host procedures were missing, and the Search toolbox's Group search,
' through the program's own forms and loaders on the sample book, from the point behind the edition check.
Public Class Issue31ProcTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' Search toolbox, Group (the tenth search of its list): the results window lists each home of the
    ' groups whose name holds the text, with its association, group, owner and account.
    <Fact>
    Public Sub AGroupSearch_ListsTheHomesOfTheGroupsFound()
        Dim er As String = "", ds As New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC Search 9, 1, 0, 0, 'Willow', 1", "Results", ds, er), er)
        Sta.Run(Sub()
                    Using f As New Caliber.frmSearchResults()
                        f.LoadForm(AlmeVo.Enums.SearchTypes.Group, New ArrayList(ds.Tables("Results").Rows.Cast(Of DataRow)().ToList()), "Search:  Group - 'Willow'", "Group")
                        Dim grid = CType(f.Controls.Find("dgMain", True).Single(), DataGridView)
                        Dim shown = grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(2).Value & " " & r.Cells(3).Value & " " & r.Cells(6).Value).OrderBy(Function(t) t).ToArray()
                        Assert.Equal({"Willow Creek Homes Ana Silva WCH-0002", "Willow Creek Homes James Carter WCH-0001", "Willow Creek Homes Tom Baker WCH-0003"}, shown)
                    End Using
                End Sub)
    End Sub
End Class
