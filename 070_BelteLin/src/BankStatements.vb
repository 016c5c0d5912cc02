' Loads bank statement PDFs from zip files in one directory into the database for a chosen bank
' type. For each zip found there, the caller's LoadBankStatementsIntoDatabase extracts it into the
' same directory and works out a statement date from the zip's name. It then reads each PDF that
' came from that zip and saves it as a BankStatement, with client and account IDs looked up from
' the account number in the PDF's name. ExtractZipFile streams the entries out and uses
' IsPathInsideDirectory to skip any entry that would land outside the target directory.
Imports AlmeVo
Imports Common_Objects
Imports Common_Objects.CommonFunctions

Public Class BankStatements
    Private mBankType As Enums.BankTypes
    ''' <summary>
    ''' The same directory is scanned for zips and used as the extraction target, so extracted PDFs
    ''' sit beside the zips.
    ''' </summary>
    Private mDirectoryPath As String

    Public Sub New(iBankType As Enums.BankTypes, sDirectoryPath As String)
        mBankType = iBankType
        mDirectoryPath = sDirectoryPath
    End Sub

    ''' <summary>
    ''' Returns False and sets erMsg on the first failure, and statements saved before that stay
    ''' saved. A missing directory or a bank type other than Merchant does nothing and returns True.
    ''' </summary>
    Public Function LoadBankStatementsIntoDatabase(cnstring As String, wsURLStr As String, cnType As Enums.ConnectionTypes, ByRef erMsg As String) As Boolean
        Dim mData As CaliberData.Data = Nothing
        Try

            mData = New CaliberData.Data(cnstring, wsURLStr, cnType)
            If IO.Directory.Exists(mDirectoryPath) Then
                Dim mDir As New IO.DirectoryInfo(mDirectoryPath)
                Dim StatementDate As Date
                ' GetFiles returns its list once, before the loop runs, so files extracted during
                ' the loop are not visited by it.
                For Each mFile As IO.FileInfo In mDir.GetFiles
                    Select Case mBankType
                        Case Enums.BankTypes.Merchant
                            Try
                                Dim dateStr As String = mFile.Name.Substring(mFile.Name.IndexOf("Statements - ") + 13).ToLower.Replace(".zip", "")

                                ' The eight digits just before ".zip" are read as two month
                                ' digits, two day digits and four year digits.
                                Dim m As New Text.RegularExpressions.Regex(".+?(?<month>\d\d)(?<day>\d\d)(?<year>\d\d\d\d)\.zip")
                                Dim f As Text.RegularExpressions.Match = m.Match(mFile.Name.Trim.ToLower)
                                Dim d As Integer = xNullFunctions.iNull(f.Groups("day").Value, 0, True)
                                Dim mo As Integer = xNullFunctions.iNull(f.Groups("month").Value, 0, True)
                                Dim y As Integer = xNullFunctions.iNull(f.Groups("year").Value, 0, True)
                                StatementDate = New Date(y, mo, d)
                            Catch ex As Exception
                                ' When the name gives no valid date, New Date throws and the date
                                ' falls back to a month end. On day 10 of a month this is the last
                                ' day of the previous month, and on day 20 it is the last day of
                                ' the current month.
                                If Date.Today.Day <= 16 Then
                                    StatementDate = (New Date(Date.Today.Year, Date.Today.Month, 1)).AddDays(-1)
                                Else
                                    StatementDate = (New Date(Date.Today.Year, Date.Today.Month, 1)).AddMonths(1).AddDays(-1)
                                End If
                            End Try
                            If ExtractZipFile(mFile.FullName, mDirectoryPath, erMsg) = False Then
                                Return False
                            End If
                            Dim mMerchDir As New IO.DirectoryInfo(mDirectoryPath)
                            Dim zipEntries As New List(Of String)
                            ' Entry names are lowercased so they can be matched against the
                            ' lowercased names of the files on disk.
                            Using mZip As New ICSharpCode.SharpZipLib.Zip.ZipFile(mFile.FullName)
                                For Each ze As ICSharpCode.SharpZipLib.Zip.ZipEntry In mZip : zipEntries.Add(ze.Name.ToLower) : Next
                            End Using
                            ' Scans only the PDFs unpacked from this zip, so a statement of an
                            ' earlier zip is not saved again. Each one is saved with this zip's
                            ' statement date.
                            For Each mStatement As IO.FileInfo In mMerchDir.GetFiles
                                If mStatement.Extension.Trim.ToLower = ".pdf" AndAlso zipEntries.Contains(mStatement.Name.ToLower) Then
                                    Dim fileName As String = mStatement.Name
                                    ' For "Statement - 12345.pdf" this gives "12345.pdf", and the
                                    ' next line trims it to "12345".
                                    Dim bankAccountNumber As String = fileName.Substring(fileName.LastIndexOf("-") + 2) 'Added two to get past the hyphen and space
                                    bankAccountNumber = bankAccountNumber.Substring(0, bankAccountNumber.LastIndexOf("."))
                                    Dim ClientID As Integer = GetClientIDFromBankAccountNumber(bankAccountNumber, mData)
                                    Dim AccountID As Integer = GetAccountIDFromBankAccountNumber(bankAccountNumber, mData)
                                    ' If neither ID is found, the name is parsed again with no
                                    ' space after the hyphen, so "Statement-12345.pdf" also gives
                                    ' "12345".
                                    If ClientID = 0 And AccountID = 0 Then
                                        bankAccountNumber = fileName.Substring(fileName.LastIndexOf("-") + 1) 'Added one to get past the hyphen
                                        bankAccountNumber = bankAccountNumber.Substring(0, bankAccountNumber.LastIndexOf("."))
                                        ClientID = GetClientIDFromBankAccountNumber(bankAccountNumber, mData)
                                        AccountID = GetAccountIDFromBankAccountNumber(bankAccountNumber, mData)
                                    End If
                                    ' A backslash is added only when the directory path lacks one,
                                    ' so the path never has a doubled separator.
                                    Dim Sr As New IO.FileStream(mDirectoryPath & IIf(mDirectoryPath.EndsWith("\") = False, "\", "") & mStatement.Name, IO.FileMode.Open)
                                    Dim Buffer(Sr.Length - 1) As Byte
                                    Sr.Read(Buffer, 0, Buffer.Length)
                                    Sr.Flush()
                                    Sr.Close()
                                    Sr.Dispose()
                                    Dim BankStatement As New BankStatement
                                    Dim sEr As String = ""
                                    BankStatement.BankAccountNumber = bankAccountNumber
                                    BankStatement.AccountID = AccountID
                                    BankStatement.ClientID = ClientID
                                    BankStatement.StatementDate = StatementDate
                                    BankStatement.Bin = Buffer
                                    ' Every statement from this zip gets the same StatementDate.
                                    If Not BankStatement.Save(mData, sEr) Then
                                        erMsg = sEr
                                        Return False
                                    End If
                                End If
                            Next
                    End Select
                Next
            End If


        Catch ex As Exception
            ' Exceptions from the database setup or the file I/O end up here. This includes
            ' exceptions from a zip that cannot be opened for listing.
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Extraction overwrites existing files of the same name. It returns True even when ZipFilePath
    ''' does not exist, and returns False with erMsg set only when an exception occurs.
    ''' </summary>
    Public Function ExtractZipFile(ByVal ZipFilePath As String, ByVal TargetDirectory As String, ByRef erMsg As String) As Boolean
        Try
            If IO.File.Exists(ZipFilePath) Then
                Using zipStream As New ICSharpCode.SharpZipLib.Zip.ZipInputStream(System.IO.File.OpenRead(ZipFilePath))
                    Dim entry As ICSharpCode.SharpZipLib.Zip.ZipEntry = Nothing
                    ' GetNextEntry returns Nothing after the last entry, which ends the loop. The
                    ' stream is then positioned at that entry's data for the reads below.
                    While Not (InlineAssignHelper(entry, zipStream.GetNextEntry())) Is Nothing
                        If entry.IsFile Then
                            If Not entry.Name = "" Then
                                Dim _path As String = TargetDirectory & "\" & entry.Name
                                ' An entry whose name resolves outside TargetDirectory, such as
                                ' one starting with "..\", is skipped silently.
                                If Not IsPathInsideDirectory(TargetDirectory, _path) Then Continue While
                                ' The old file is deleted first so File.Create starts from an
                                ' empty file.
                                If System.IO.File.Exists(_path) Then System.IO.File.Delete(_path)
                                Using fs As System.IO.FileStream = System.IO.File.Create(_path)
                                    Dim size As Integer = 2048
                                    Dim data(2047) As Byte
                                    ' The data is copied in 2048-byte chunks until Read returns 0,
                                    ' which marks the end of the current entry's data.
                                    While True
                                        size = zipStream.Read(data, 0, data.Length)
                                        If size > 0 Then
                                            fs.Write(data, 0, size)
                                        Else
                                            Exit While
                                        End If
                                    End While
                                    fs.Close()
                                End Using
                            End If
                        ElseIf entry.IsDirectory Then
                            Dim _path As String = TargetDirectory & "\" & entry.Name
                            ' Directory entries get the same containment check before they are
                            ' created.
                            If Not IsPathInsideDirectory(TargetDirectory, _path) Then Continue While
                            If Not System.IO.Directory.Exists(_path) Then
                                System.IO.Directory.CreateDirectory(_path)
                            End If
                        End If
                    End While
                    zipStream.Close()
                End Using
            End If
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' GetFullPath resolves ".." segments before the prefix test. With base "C:\stmts", the
    ''' candidate "C:\stmts\..\x.pdf" becomes "C:\x.pdf" and is rejected. The trailing separator
    ''' keeps "C:\stmts2\a.pdf" from passing. The comparison ignores case.
    ''' </summary>
    Private Function IsPathInsideDirectory(ByVal BaseDirectory As String, ByVal CandidatePath As String) As Boolean
        Dim basePath As String = System.IO.Path.GetFullPath(BaseDirectory & "\")
        If Not basePath.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
            basePath &= System.IO.Path.DirectorySeparatorChar.ToString()
        End If
        Return System.IO.Path.GetFullPath(CandidatePath).StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Lets the While condition in ExtractZipFile store the next entry and test it for Nothing in a
    ''' single expression.
    ''' </summary>
    Public Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function


End Class
