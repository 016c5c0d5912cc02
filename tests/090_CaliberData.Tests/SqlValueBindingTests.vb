Imports System.Data.OleDb
Imports Xunit

' A statement run with values of its own: the values go to the database as values, bound to the
' statement's '?' markers in order, never written into its text.
Public Class SqlValueBindingTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
    End Sub

    ' Parameters named as OLE DB names them ("?"), one of them a name with an apostrophe: each
    ' value is stored as given.
    <Fact>
    Public Sub ValuesOfMarkedStatement_AreStoredAsGiven()
        Dim er As String = ""
        Dim pars As New List(Of OleDbParameter) From {New OleDbParameter("?", 9), New OleDbParameter("?", "O'Neil Lot")}
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO test_units (id, name) VALUES (?, ?)", er, pars), er)
        Assert.Equal({"O'Neil Lot"}, mDB.Read("SELECT name FROM test_units WHERE id = ?", 9).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
    End Sub
End Class
