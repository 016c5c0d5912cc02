Imports AlmeVo.Enums
Imports Xunit

' Create Validation File (LockboxValidationFile.BuildFile, as the bank screen runs it) on the sample book: association 1
' 'Willow Creek HOA' at First Community Bank, homes WCH-0001..0003 with the ledgers Assessments (01) and Fees (02), and
' the payment posting code PMT under the lockbox code 0412.
Public Class LockboxValidationTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
    End Sub

    ' The file's lines for the association's current accounts with their ledgers.
    Private Function Build(type As LockboxOutputTypes) As String()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt"), stopPath As String = "", er As String = ""
        Dim clients As New ArrayList From {New SharedObjects.ComboObj(1, "Willow Creek HOA")}
        Try
            Assert.True(New BelteLin.LockboxValidationFile(1, clients, type).BuildFile(path, stopPath, False, True, "False", False, type,
                        mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, False, True, True, Nothing, er), er)
            Return IO.File.ReadAllLines(path)
        Finally
            IO.File.Delete(path)
        End Try
    End Function

    ' State Bank and Trust: the Fees ledger, whose payments the homes' group takes under a code of its own (Group
    ' Lockbox Settings: Fees under 0977), carries that code; the Assessments ledger keeps the association's 0412.
    <Fact>
    Public Sub StateBankAndTrust_LedgerWithAGroupLockboxCode_CarriesThatCode()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO PostingCodes (ClientID, PostingCode, LineItemDescription, Type, LockboxCode) VALUES (1, 'FEEBOX', 'Fee lockbox payment', 1, '0977');" &
                                        "INSERT INTO GroupLockboxSettings (GroupID, PostingCodeID, TAcctID) SELECT 1, PostingCodeID, 2 FROM PostingCodes WHERE PostingCode = 'FEEBOX'", er), er)

        Dim lines = Build(LockboxOutputTypes.StateBankAndTrust)

        Assert.StartsWith("""0977"",""WCH-0002-02""", lines.Single(Function(l) l.Contains("""WCH-0002-02""")))
        Assert.StartsWith("""0412"",""WCH-0002-01""", lines.Single(Function(l) l.Contains("""WCH-0002-01""")))
    End Sub

    ' PayLease with the setting UsePayleaseValidationOriginal at "True": the layout with the secondary resident ID, the
    ' owner's contact and pass after the email ("1|0": James Carter, first owner of WCH-0001).
    <Fact>
    Public Sub PayLease_OriginalLayoutSetToTrue_WritesTheSecondaryResidentID()
        Assert.True(mDB.Data.SetSetting("UsePayleaseValidationOriginal", "True"))

        Dim line = Build(LockboxOutputTypes.Paylease).First(Function(l) l.Contains("WCH-0001"))

        Assert.EndsWith("""1|0""", line)
    End Sub
End Class
