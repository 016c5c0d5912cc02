Imports Xunit

' Loading bank statements (BankStatements, Merchant bank): a folder of zips, one per statement date, each holding the
' statements as PDFs named after their bank account, here the sample association's operating and reserve accounts.
Public Class BankStatementImportTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
    End Sub

    ' Each statement is saved once, under the date of the zip it came in.
    <Fact>
    Public Sub TwoZips_EachStatementIsSavedOnceUnderItsZipsDate()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N")), er As String = ""
        IO.Directory.CreateDirectory(dir)
        Try
            For Each z In {({"01312024", "Operating - 4400110001.pdf"}), ({"02292024", "Reserve - 5500110002.pdf"})}
                Using s As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(IO.File.Create(IO.Path.Combine(dir, "Statements - " & z(0) & ".zip")))
                    s.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry(z(1)))
                    s.Write({37, 80, 68, 70}, 0, 4)
                End Using
            Next

            Assert.True(New BelteLin.BankStatements(AlmeVo.Enums.BankTypes.Merchant, dir).LoadBankStatementsIntoDatabase(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, er), er)

            Dim saved = mDB.Read("SELECT BankAccountNumber, StatementDate FROM BankStatements ORDER BY BankAccountNumber, StatementDate")
            Assert.Equal({"4400110001 2024-01-31", "5500110002 2024-02-29"}, saved.Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & CDate(r(1)).ToString("yyyy-MM-dd")).ToArray())
        Finally
            IO.Directory.Delete(dir, True)
        End Try
    End Sub
End Class
