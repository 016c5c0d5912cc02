Imports System.Data.OleDb
Imports AlmeVo
Imports Xunit

' A stored procedure that the data host does not hold fails the call as SQL Server does, so the
' program's own error path (False with the message) shows the gap instead of an empty answer.
Public Class MissingProcedureTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mData As CaliberData.Data

    Public Sub New(db As LocalDatabase)
        mData = db.Data
    End Sub

    <Fact>
    Public Sub ExecuteSP_OfAMissingProcedure_ReturnsFalseWithSqlServersMessage()
        Dim er As String = ""
        Dim pars() As OleDbParameter = {BuildParam.BuildParam(OleDbType.Integer, 1, "@ClientID"),
                                        BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)}
        Assert.False(mData.ExecuteSP("[SaveNotWrittenYet]", pars, er))
        Assert.Equal("Data Exception: Could not find stored procedure 'SaveNotWrittenYet'.", er)
    End Sub

    <Fact>
    Public Sub ExecuteSPFill_OfAMissingProcedure_ReturnsFalseWithSqlServersMessage()
        Dim er As String = "", ds As New DataSet
        Dim pars() As OleDbParameter = {BuildParam.BuildParam(OleDbType.Integer, 1, "@ClientID")}
        Assert.False(mData.ExecuteSPFill("dbo.LoadNotWrittenYet", pars, "T", ds, er))
        Assert.Contains("Could not find stored procedure 'dbo.LoadNotWrittenYet'.", er)
        Assert.False(ds.Tables.Contains("T"))
    End Sub

    ' The same for an EXEC in a text.
    <Fact>
    Public Sub SelectFill_OfAnExecOfAMissingProcedure_ReturnsFalseWithSqlServersMessage()
        Dim er As String = "", ds As New DataSet
        Assert.False(mData.SelectFill("EXEC [LoadNotWrittenYet] 1, @Name = 'x'", "T", ds, er))
        Assert.Contains("Could not find stored procedure 'LoadNotWrittenYet'.", er)
    End Sub
End Class
