Imports AlmeVo.Enums
Imports Common_Objects
Imports Xunit

' Billing preview with bulk loading (the setting BillingPreview.UseBulkLoad = true): the checked
' billing records' items come through BillingRecordTransactionLoader, one call per procedure for all
' of them, on the sample book (record 1 bills the three homes of Willow Creek HOA, record 2 the two
' of Harbor View Rentals).
Public Class BillingJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mData As CaliberData.Data

    Public Sub New(db As LocalDatabase)
        mData = db.Data
        Globals.DT = mData
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, UserTypes.Employee, "manager", "")
    End Sub

    ' Each record gets the items of its own homes priced by its own rule (record 1: 300.00 times each
    ' home's ownership parameter; record 2: 200.00 split between its two homes), and a home with a
    ' billing exception for the record is left out.
    <Fact>
    Public Sub BulkLoad_GivesEachRecordItsHomesPricedByItsRule_WithoutAnExceptedHome()
        Dim er As String = ""
        Assert.True(mData.ExecuteSQL("UPDATE BillingRecords SET CalcType = 1, Amount = 300 WHERE BillingRecordID = 1;" &
                                     "UPDATE BillingRecords SET CalcType = -1 WHERE BillingRecordID = 2;" &
                                     "INSERT INTO LateFeeExceptions (UnitAccountID, StartDate, EndDate) VALUES (2, '2026-01-01', '2099-12-31');" &
                                     "INSERT INTO ExceptionBRLinks (ExceptionID, BillingRecordID) SELECT max(ExceptionID), 1 FROM LateFeeExceptions", er), er)
        Dim ds As New DataSet
        Assert.True(mData.SelectFill("SELECT * FROM BillingRecords ORDER BY BillingRecordID", "BR", ds, er), er)
        Dim records = ds.Tables("BR").Rows.Cast(Of DataRow).Select(Function(r) New BillingRecord(r) With {.NextPostingDate = #1/1/2027 12:00:00 PM#}).ToList()

        Dim loader As New BillingRecordTransactionLoader()
        loader.LoadTransactions(records, False)

        Dim items = Function(br As BillingRecord) br.TransactionItems.Cast(Of BillingTransactionRecord)().Select(Function(t) Tuple.Create(t.UnitAccountID, t.Amount)).ToArray()
        Assert.Equal({Tuple.Create(1, 100D), Tuple.Create(3, 100D)}, items(records(0)))
        Assert.Equal({Tuple.Create(4, 100D), Tuple.Create(5, 100D)}, items(records(1)))
    End Sub
End Class
