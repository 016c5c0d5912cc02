Imports Xunit

' Create Statements with South Data's automated output: the statement of Willow Creek HOA's home WCH-0002
' (Statements.PrintStatementByPeriodForSouthDataXMLOutput) on the statement data the run loads, First
' Community Bank, the proposed dates. The order's recipient address carries the owner's ZIP code and country.
Public Class SouthDataStatementAddressTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    <Fact>
    Public Sub SouthDataStatement_RecipientHasTheOwnersZipCodeAndCountry()
        Dim ds As New DataSet, banks As New DataSet, er As String = ""
        Assert.True(Caliber.StatementDataLoader.LoadTransactionData(1, #1/5/2026#, #2/28/2026#, ds, er), er)
        Assert.True(mDB.Data.SelectFill("EXEC LoadBanks", "Banks", banks, er), er)
        Dim bank As New Common_Objects.Bank(banks.Tables("Banks").Select("BankID = 1").Single())
        Dim contact As Integer = CInt(ds.Tables("TransactionData").Select("UnitAccountID = 2 AND TAcctID = 1").First()("ContactID"))
        Dim xml As ThirdPartyPrinting.SouthDataXMLStatementInfo = Nothing, lines As New ArrayList, n As Integer, add As Boolean
        Assert.True(New Caliber.Statements().PrintStatementByPeriodForSouthDataXMLOutput(False, bank, "S", "M", 1, "", "", "", "", "", 2, #1/5/2026#, #2/28/2026#, #3/15/2026#,
                                                                                        15, 0D, 0D, False, n, "", "", 1, ds, xml, add, contact, 0D, 0D, False, lines, False, er), er)
        Assert.Equal("97477", xml.RecipientZip)
        Assert.Equal("USA", xml.RecipientCountry)
    End Sub
End Class
