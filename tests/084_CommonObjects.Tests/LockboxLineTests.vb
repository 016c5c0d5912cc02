Imports Common_Objects
Imports Xunit

' The lines of the automated lockbox import (LockboxRecord): a line that the bank's data vault hands
' over is stored with SaveLockboxRecord and read back as the lockbox screens read it. The bank's
' lockbox IDs are 64-bit numbers.
Public Class LockboxLineTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    <Fact>
    Public Sub BankLine_WithALockboxIDPast32Bits_IsStoredAndReadBackWithIt()
        Dim er As String = ""
        Dim batchID As Integer = CInt(mDB.Read("INSERT INTO BankBatches (BankID, BatchDate, Source) VALUES (?, ?, ?) RETURNING BankBatchID",
                                               1, #3/2/2026#, "DataVault").Rows(0)(0))
        Dim line As New LockboxRecord(batchID, New TALBERO.DataVault.Sdk.AttributeData With {
            .AttributeDataID = 7100000001, .ParentID = 5000000123, .AttributeDataType = "1", .AttributeDataSource = "Lockbox",
            .ProcessedDate = #3/2/2026#, .ItemAmount = 125.5D, .AccountNumber = 40012345, .MatchType = "Account", .Data = ""})
        Assert.Equal(5000000123L, line.LockboxID)
        Assert.True(line.Save(mDB.Data, er), er)

        Dim stored As DataTable = mDB.Read("SELECT lr.*, bb.BankID FROM LockboxRecords lr INNER JOIN BankBatches bb ON lr.BankBatchID = bb.BankBatchID WHERE lr.RecordID = ?", line.RecordID)
        Assert.Equal(5000000123L, New LockboxRecord(stored.Rows(0)).LockboxID)
    End Sub
End Class
