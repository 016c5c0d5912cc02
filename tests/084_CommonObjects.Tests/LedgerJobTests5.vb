Imports Xunit

' Ledger jobs of banks through the program's own classes, on the sample book.
Public Class LedgerJobTests5
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mData As CaliberData.Data

    Public Sub New(db As LocalDatabase)
        mDB = db
        mData = db.Data
        Common_Objects.Globals.DT = mData
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' A new bank (Bank Management's Save): its name, address and routing number are stored, and it gets its ID.
    <Fact>
    Public Sub NewBank_IsSaved_WithItsTextFields()
        Dim b As New Common_Objects.Bank With {.Name = "Cascade Savings", .City = "Eugene", .State = "OR", .Zip = "97401", .CheckRoutingNumber = "123000022", .ShortName = "CSB"}
        Dim er As String = ""
        Assert.True(b.Save(er), er)
        Assert.True(b.BankID > 0)
        Assert.Equal({"Cascade Savings", "Eugene", "123000022", "CSB"}, mDB.Read("SELECT Name, City, RoutingNumber, ShortName FROM Banks WHERE BankID = ?", b.BankID).Rows(0).ItemArray.Select(Function(v) CStr(v)).ToArray())
    End Sub
End Class
