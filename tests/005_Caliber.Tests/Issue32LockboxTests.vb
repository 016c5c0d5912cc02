Imports Xunit

' Lockbox import (issue 32, point 18): a file of two payments, loaded through the program's own
' import class as the Import Lockbox File menu item runs it (frmMain LockBoxMenuItemClick), finds
' the homes the payments are for (by their lockbox code and account numbers), and posts them to their ledgers.
Public Class Issue32LockboxTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        DataImport.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    <Fact>
    Public Sub LockboxFile_OfTwoPayments_IsPostedToTheirHomes()
        Dim er As String = "", banks As New DataTable
        Assert.True(mDB.Data.SelectFillTable("EXEC LoadLockboxImports 1", banks, er, ""), er)
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "lockbox-h11-test.txt")
        IO.File.WriteAllText(file, "Data" & vbLf & "0412,WCH-0002,50.00,1201,01/20/2026" & vbLf & "0412,WCH-0003,175.00,1202,01/20/2026" & vbLf)
        Dim import As New DataImport.Import(Caliber.Globals.gCore)
        Assert.True(import.LoadImportProcessForLockboxTransactions(banks.Rows(0), er), er)
        import.ImportFileLocation = file
        Assert.True(import.LoadSourceDataForLockbox(er, True), er)
        Dim rows = import.FilledImportDataTable.Select("", "RefNumber")
        Assert.Equal({"2", "3"}, rows.Select(Function(r) CStr(r("AccountNumber"))).ToArray())
        Assert.Equal({1, 1}, rows.Select(Function(r) CInt(r("ClientID"))).ToArray())
        import.FilledImportDataTable.Columns.Add("DisplayName")
        Dim count As Integer, report As Integer
        Assert.True(New BelteLin.ARAutomation(SharedObjects.Globals.gUsr).RunLockboxImportProc(import.ImportProc.ImportDefinitionName, import.FilledImportDataTable, count, "Lockbox test",
            mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, True, 0, AlmeVo.Enums.LockboxSources.BankFile, report, 0, er), er)
        Dim posted As New DataTable
        Assert.True(mDB.Data.SelectFillTable("SELECT UnitAccountID, Amount FROM ARTransactions WHERE Description = 'Lockbox test' ORDER BY UnitAccountID", posted, er, ""), er)
        Assert.Equal({"2:-50", "3:-175"}, posted.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString() & ":" & CDec(r(1)).ToString("0")).ToArray())
        ' Each is applied whole: WCH-0003's 175.00 to its assessment and its late fee.
        Dim applied As New DataTable
        Assert.True(mDB.Data.SelectFillTable("SELECT sum(p.Amount) FROM AppliedPayments p JOIN ARTransactions t ON t.ARTransactionID = p.ARTransPaymentID WHERE t.Description = 'Lockbox test' GROUP BY t.UnitAccountID ORDER BY t.UnitAccountID", applied, er, ""), er)
        Assert.Equal({"50", "175"}, applied.Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0)).ToString("0")).ToArray())
    End Sub
End Class
