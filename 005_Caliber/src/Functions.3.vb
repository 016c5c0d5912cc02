' Turns pipe-delimited parallel lists into readable text blocks for letter merge fields, and finds
' the current value of an extra-data bookmark. It also fetches recipient, manager and client email
' details for letters through stored procedures. For mailed or emailed letters, a Word document is
' converted to a uniquely named PDF in the user's temp folder, and those bytes can then be stored
' as a printed-document archive record. The path and name returned by
' GetDocFileNameAfterConvertingToPDF1 have the form SaveDocToArchive1 reads, since DocPath ends in
' a backslash and the archive reads DocPath & DocFilename. A batch routine downloads each archived
' document not yet flagged as PDF, converts it through Word, uploads the PDF and sets the flag.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.SqlClient
Imports ListBox = System.Windows.Forms.ListBox
Imports CheckBox = System.Windows.Forms.CheckBox
Imports System.IO
Imports System.Reflection
Imports Caliber.Base
Imports System.Text
Imports AlmeVo
Imports Word = Microsoft.Office.Interop.Word


Partial Module Functions

    ''' <summary>
    ''' name, amount and freq are parallel lists split on "|" and matched by index. The count of
    ''' name parts drives the loop, so amount and freq need at least that many parts. Example:
    ''' "Dues|Fee", "100|25", "Monthly|Annual" gives "Dues (Monthly) = $100", then a new
    ''' tab-indented line "Fee (Annual) = $25", then a blank line and a currency-formatted total of
    ''' 125.
    ''' </summary>
    Private Function GetRegularAssmts(ByVal name As String, ByVal amount As String, ByVal freq As String) As String
        Dim s As String
        Dim cAmount As Decimal
        Dim a() As String = name.Split("|")
        Dim b() As String = amount.Split("|")
        Dim c() As String = freq.Split("|")
        s = ""
        cAmount = 0.0
        For i As Integer = 0 To a.Length - 1
            If s = "" Then
                s = a(i) & " (" & c(i) & ") = $" & b(i)
            Else
                s = s & vbCrLf & vbTab & a(i) & " (" & c(i) & ") = $" & b(i)
            End If
            ' The running total is kept as a Decimal from each amount part through
            ' xNullFunctions.decNull, while the line text shows the raw string unchanged.
            cAmount += xNullFunctions.decNull(b(i))
        Next
        ' A total line is added only when there are two or more entries, so a single assessment
        ' returns just its own line.
        If a.Length > 1 Then
            s = s & vbCrLf & vbCrLf & "Total regular assessments are:  " & FormatCurrency(cAmount, , , , , "$") & "."
        ElseIf name = "" Then
            s = "[no regular assessments]"
        End If
        Return s
    End Function
    ''' <summary>
    ''' Parallel "|" lists for date, number, category and item, indexed by the date list. The output
    ''' has one line per violation, shaped like "&lt;short date&gt; (&lt;number&gt;)
    ''' &lt;category&gt; - &lt;item&gt;".
    ''' </summary>
    Private Function GetViolations(ByVal vdate As String, ByVal number As String, ByVal cat As String, ByVal item As String) As String
        Dim s As String

        Dim dt() As String = vdate.Split("|")
        Dim num() As String = number.Split("|")
        Dim category() As String = cat.Split("|")
        Dim itm() As String = item.Split("|")
        s = ""

        ' The empty check has to come before the loop, because splitting "" gives one empty part
        ' and CDate("") would throw. Each non-empty date part must be parseable by CDate under the
        ' current culture.
        If vdate <> "" Then
            For i As Integer = 0 To dt.Length - 1
                If s = "" Then
                    s = CDate(dt(i)).ToShortDateString & " (" & num(i) & ") " & category(i) & " - " & itm(i)
                Else
                    s = s & vbCrLf & CDate(dt(i)).ToShortDateString & " (" & num(i) & ") " & category(i) & " - " & itm(i)
                End If
            Next
        Else
            s = "[no violations]"
        End If

        Return s
    End Function
    ''' <summary>
    ''' Parallel "|" lists indexed by name. Each policy is three lines: "name (type)", then the
    ''' tab-indented contact and the tab-indented phone. Policies after the first are separated by a
    ''' blank line.
    ''' </summary>
    Private Function GetInsurance(ByVal name As String, ByVal contact As String, ByVal phone As String, ByVal itype As String) As String
        Dim s As String

        Dim nme() As String = name.Split("|")
        Dim cnt() As String = contact.Split("|")
        Dim phn() As String = phone.Split("|")
        Dim tp() As String = itype.Split("|")

        s = ""

        ' An empty name string stands for no insurance at all. The other lists are not checked, so
        ' they must have as many parts as name.
        If name <> "" Then
            For i As Integer = 0 To nme.Length - 1
                If s = "" Then
                    s = nme(i) & " (" & tp(i) & ")" & vbCrLf & vbTab & cnt(i) & vbCrLf & vbTab & phn(i)
                Else
                    s = s & vbCrLf & vbCrLf & vbTab & nme(i) & " (" & tp(i) & ")" & vbCrLf & vbTab & cnt(i) & vbCrLf & vbTab & phn(i)
                End If
            Next
        Else
            s = "[no insurance]"
        End If

        Return s
    End Function

    ''' <summary>
    ''' Get the current value of any bookmark that is an Extra Data field on a form designer
    ''' </summary>
    Private Function GetEDValue(ByVal bmkName As String, ByVal arCFC As ArrayList) As String
        ' Codes are stored with square brackets and compared without regard to case, so bmkName
        ' "Gate" matches a code "[GATE]". The first match wins, and the result is "" when nothing
        ' matches or the list is empty.
        For Each cfc As Common_Objects.CustomFieldCode In arCFC
            If cfc.Code.ToLower = "[" & bmkName.ToLower & "]" Then
                Return cfc.CurrentValue
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Results come back only through the ByRef parameters. If the fill fails or returns no rows,
    ''' they keep whatever the caller passed in. With several rows, the values from the last row are
    ''' the ones left.
    ''' </summary>
    Public Sub GetDelinquencyEmailParameters(RecipientType As AlmeVo.Enums.ObjectTypes, RecipientID As Integer, ClientID As Integer, GroupID As Integer, ByRef RecipientEmail As String, ByRef RecipientName As String, ByRef ManagerName As String, ByRef ManagerEmail As String, ByRef ClientName As String)
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim sql As String = ""

        ' The four integer arguments are placed directly into the EXEC text through
        ' xNullFunctions.iNull, in the order the procedure expects: recipient type, recipient,
        ' client, group.
        sql = "EXEC GetDelinquencyLetterEmailParameters " & xNullFunctions.iNull(RecipientType, 1) & ", " & xNullFunctions.iNull(RecipientID, 1) & ", " & xNullFunctions.iNull(ClientID, 1) & ", " & xNullFunctions.iNull(GroupID, 1)
        If DT.SelectFill(sql, "EP", ds, eMsg) Then
            For Each dr As DataRow In ds.Tables("EP").Rows
                RecipientEmail = xNullFunctions.sNull(dr("RecipientEmail"))
                RecipientName = xNullFunctions.sNull(dr("RecipientName"))
                ManagerName = xNullFunctions.sNull(dr("ManagerName"))
                ManagerEmail = xNullFunctions.sNull(dr("ManagerEmail"))
                ClientName = xNullFunctions.sNull(dr("ClientName"))
            Next
        End If
    End Sub

    ''' <summary>
    ''' This works the same way as GetDelinquencyEmailParameters but calls GetLetterEmailParameters,
    ''' so general letters and delinquency letters can resolve their email details differently on
    ''' the server.
    ''' </summary>
    Public Sub GetEmailParameters(RecipientType As AlmeVo.Enums.ObjectTypes, RecipientID As Integer, ClientID As Integer, GroupID As Integer, ByRef RecipientEmail As String, ByRef RecipientName As String, ByRef ManagerName As String, ByRef ManagerEmail As String, ByRef ClientName As String)
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim sql As String = ""


        sql = "EXEC GetLetterEmailParameters " & xNullFunctions.iNull(RecipientType, 1) & ", " & xNullFunctions.iNull(RecipientID, 1) & ", " & xNullFunctions.iNull(ClientID, 1) & ", " & xNullFunctions.iNull(GroupID, 1)
        If DT.SelectFill(sql, "EP", ds, eMsg) Then
            For Each dr As DataRow In ds.Tables("EP").Rows
                RecipientEmail = xNullFunctions.sNull(dr("RecipientEmail"))
                RecipientName = xNullFunctions.sNull(dr("RecipientName"))
                ManagerName = xNullFunctions.sNull(dr("ManagerName"))
                ManagerEmail = xNullFunctions.sNull(dr("ManagerEmail"))
                ClientName = xNullFunctions.sNull(dr("ClientName"))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only when the letter is to be mailed or emailed is a PDF produced, and then DocPath is set
    ''' to the user's temp folder. Otherwise the result is "" and DocPath is left as passed.
    ''' </summary>
    Public Function GetDocFileNameAfterConvertingToPDF1(ByRef wdoc As Microsoft.Office.Interop.Word.Document, ByVal bMail As Boolean, ByVal bEmail As Boolean, ByRef DocPath As String) As String
        Dim fname As String = ""

        Dim n As String
        Dim K As Integer
        Dim b As Boolean = False

        n = ".pdf"
        If Not Directory.Exists(gUserSettingsPath & "Temp") Then
            Directory.CreateDirectory(gUserSettingsPath & "Temp")
        End If

        If bMail Or bEmail Then
            DocPath = gUserSettingsPath & "temp\"
            MakeSurePathExists(DocPath)
            fname = "tempDoc" & n
            K = 1
            b = True
            ' The loop probes tempDoc1.pdf, tempDoc2.pdf and so on, and takes the first name not
            ' on disk. If tempDoc1.pdf and tempDoc2.pdf exist, it picks tempDoc3.pdf, so earlier
            ' temp PDFs are never overwritten.
            Do While b
                fname = "tempDoc" & K & n

                If Not File.Exists(DocPath & fname) Then
                    b = False
                Else
                    K = K + 1
                End If
            Loop
            Common_Objects.Globals.ConvertWordDocToPDF(wdoc, DocPath & fname)
        End If

        Return fname
    End Function

    ''' <summary>
    ''' This stores a PDF file's bytes as a new PrintedDocument record. It returns True and sets
    ''' pDocID when the save succeeds. It returns False when the file is not found or the save
    ''' fails, in which case eMsg holds the save message. Exceptions are logged as faults and
    ''' rethrown, and the Finally block logs the elapsed time on every exit, including the early
    ''' Return.
    ''' </summary>
    Public Function SaveDocToArchive1(ByVal DocPath As String, ByVal DocFilename As String, ByVal RecipientID As Integer, ByVal RecipientType As AlmeVo.Enums.ObjectTypes, ByVal RefID As Integer, ByVal RefType As AlmeVo.Enums.ObjectTypes, ByVal TemplateID As Integer, ByRef pDocID As Integer, ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Letter Documents", New Object() {DocPath, DocFilename, RecipientID, RecipientType, RefID, RefType, TemplateID, pDocID, eMsg}, False)
        Dim result As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If File.Exists(DocPath & "\" & DocFilename) Then
                Dim byteData As Byte() = Nothing
                Dim fstream As FileStream = Nothing
                Try
                    fstream = New FileStream(DocPath & DocFilename, FileMode.Open, FileAccess.Read)
                    ' VB array bounds are upper indexes, so Length - 1 gives a buffer of exactly
                    ' Length bytes.
                    byteData = New Byte(fstream.Length - 1) {}
                    fstream.Read(byteData, 0, fstream.Length)
                    fstream.Flush()
                    fstream.Close()
                    fstream.Dispose()
                Catch ex As Exception
                    ' If opening the original fails, a copy named tmp.pdf in DocPath is read
                    ' instead and deleted afterwards. The copy must not already exist, or
                    ' File.Copy throws into the outer handler.
                    Dim tmpTmp As String = DocPath & "tmp.pdf"
                    File.Copy(DocPath & "\" & DocFilename, tmpTmp)
                    ' This allows us to clear out the beginning bytes of the PDF. 
                    ' This is an adobe bug  And I can't find any other way to work around it.
                    Dim fStreamTmp As FileStream = New FileStream(tmpTmp, FileMode.Open, FileAccess.Read)
                    byteData = New Byte(fStreamTmp.Length - 1) {}
                    fStreamTmp.Read(byteData, 0, fStreamTmp.Length)
                    fStreamTmp.Close()
                    File.Delete(tmpTmp)
                End Try

                Dim pd As New Common_Objects.PrintedDocument()
                pd.Bin = byteData
                pd.RecipientID = RecipientID
                pd.RecipientType = RecipientType
                pd.RefID = RefID
                pd.RefType = RefType
                pd.TemplateID = TemplateID
                ' Records made here are always flagged as PDF and as first prints, not reprints.
                pd.IsPDF = True
                pd.IsReprint = False
                If pd.Save(eMsg) Then
                    pDocID = pd.PDocID
                    Return True
                End If
                pd = Nothing
            End If
            result = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Letter Documents")
        End Try
        Return result
    End Function

    Public Function UpdatePrintedDocumentsFromWordToPDF() As Boolean
        ' This only runs when gUseWordX is set, so every later IIf on gUseWordX picks ".docx".
        If Not gUseWordX Then Return False
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim ctr As Integer = 0
        Dim sql As String = ""

        If Not Directory.Exists(gUserSettingsPath & "temp") Then
            Directory.CreateDirectory(gUserSettingsPath & "temp")
        End If

        ' Rows whose IsPDF is NULL or 0 are both treated as still in Word format.
        sql = "SELECT PDocID FROM PrintedDocuments WHERE ISNULL(IsPDF, 0) = 0"
        If DT.SelectFill(sql, "Docs", ds, eMsg) Then
            For Each dr As DataRow In ds.Tables("Docs").Rows
                Dim pDocID As Integer = xNullFunctions.iNull(dr("PDocID"))
                Dim Bin() As Byte = Nothing
                fMain.StatusText = "Converting Archive to PDF (" & ctr + 1 & " of " & ds.Tables("Docs").Rows.Count & ")"
                ' The progress bar shows the share of rows reached so far. For the 3rd of 8 rows,
                ' the value is 100 * 3 / 8 = 37.5.
                fMain.StatusBarValue = 100 * (ctr + 1) / ds.Tables("Docs").Rows.Count

                If DT.DownloadObject(Bin, "PrintedDocuments", "PDocID", "DocBLOB", pDocID, eMsg) Then
                    If Bin IsNot Nothing Then
                        ' The temp name combines the PDocID with the current time after removing
                        ' spaces, slashes and colons, so repeated runs for the same document get
                        ' separate files.
                        Dim fullLink As String = gUserSettingsPath & "temp\" & "reprint_" & pDocID & "_" & Now.ToString.Replace(" ", "").Replace("/", "").Replace(":", "") & IIf(gUseWordX, ".docx", ".doc")

                        ' Now write the file back onto our computer in the temp folder.
                        Dim fs As New FileStream(fullLink, FileMode.Create, FileAccess.ReadWrite)
                        fs.Write(Bin, 0, Bin.Length)
                        fs.Close()

                        If File.Exists(fullLink) Then
                            Dim dTime As Date = Now
                            ' This waits about one to two seconds while still pumping UI messages.
                            ' dTime also marks the cutoff later used to pick out Word processes
                            ' started by this conversion.
                            Do
                                Application.DoEvents()
                            Loop While DateDiff(DateInterval.Second, dTime, Now) <= 1
                            Dim M_WordApp As New Word.Application()
                            Dim M_WordDocs As Word.Documents = M_WordApp.Documents

                            Try
                                Dim M_WordDoc As Word.Document = Nothing

                                Try
                                    ' If Word cannot open the file as .docx, the file is renamed
                                    ' to .doc and opened again, for blobs stored in the older
                                    ' binary format.
                                    M_WordDoc = M_WordDocs.Open(fullLink, ReadOnly:=True)
                                Catch ex As Exception
                                    Dim newFullLink As String = fullLink.Replace(".docx", ".doc")
                                    File.Move(fullLink, newFullLink)
                                    fullLink = newFullLink
                                    M_WordDoc = M_WordDocs.Open(fullLink, ReadOnly:=True)
                                End Try

                                ' The PDF keeps the same base name in the same folder, with only
                                ' the extension changed.
                                Dim FullPdfFilename As String = fullLink.Substring(0, fullLink.LastIndexOf(".")) & ".pdf"
                                Common_Objects.Globals.ConvertWordDocToPDF(M_WordDoc, FullPdfFilename)

                                ' The COM objects are released and the references cleared, then a
                                ' forced collection and finalizer wait follow. This lets Word drop
                                ' its hold on the temp files before they are read back and
                                ' deleted.
                                releaseObject(M_WordDoc)
                                releaseObject(M_WordApp)
                                M_WordDoc = Nothing
                                M_WordDocs = Nothing
                                M_WordApp = Nothing

                                GCwrap.Collect()
                                GCwrap.WaitForPendingFinalizers()

                                Dim fs2 As New FileStream(FullPdfFilename, FileMode.Open)
                                Dim Bin2(fs2.Length - 1) As Byte

                                fs2.Read(Bin2, 0, fs2.Length)
                                fs2.Flush()
                                fs2.Close()

                                ' IsPDF is set only after the converted bytes have replaced the
                                ' blob. A failed upload leaves the row to be picked up again on
                                ' the next run.
                                If Not DT.UploadObject(Bin2, "PrintedDocuments", "PDocID", "DocBLOB", pDocID, eMsg) Then
                                    ' this didn't work
                                Else
                                    sql = "UPDATE PrintedDocuments SET IsPDF = 1 WHERE PDocID = " & xNullFunctions.iNull(pDocID, 1)
                                    DT.Update(sql, eMsg)
                                End If

                                ' If the temp Word file is still locked, every winword process
                                ' started after dTime is killed and waited on, and the delete is
                                ' retried. A second round of this is tried, and after that the
                                ' last delete error is ignored.
                                Try
                                    File.Delete(fullLink)
                                Catch ex As Exception
                                    Dim wProcesses() As Diagnostics.Process = Diagnostics.Process.GetProcessesByName("winword")
                                    For Each P As Diagnostics.Process In wProcesses
                                        If P.StartTime > dTime Then
                                            P.Kill()
                                            Do
                                                Application.DoEvents()
                                            Loop Until P.HasExited
                                        End If
                                    Next
                                    Try
                                        File.Delete(fullLink)
                                    Catch ex2 As Exception
                                        wProcesses = Diagnostics.Process.GetProcessesByName("winword")
                                        For Each P As Diagnostics.Process In wProcesses
                                            If P.StartTime > dTime Then
                                                If Not P.HasExited Then
                                                    P.Kill()
                                                End If
                                                Do
                                                    Application.DoEvents()
                                                Loop Until P.HasExited
                                            End If
                                        Next
                                        Try
                                            File.Delete(fullLink)
                                        Catch ex3 As Exception

                                        End Try
                                    End Try
                                End Try
                                Try
                                    File.Delete(FullPdfFilename)
                                Catch ex As Exception

                                End Try
                            Catch ex As Exception
                                ' Any failure while opening, converting or uploading still marks
                                ' the row as PDF, so the selection query will not return it on
                                ' later runs.
                                sql = "UPDATE PrintedDocuments SET IsPDF = 1 WHERE PDocID = " & xNullFunctions.iNull(pDocID, 1)
                                DT.Update(sql, eMsg)
                            End Try
                        End If
                    End If
                End If
                ctr = ctr + 1
            Next
        End If
        ' The status text and progress bar are reset after the loop, whether or not any rows were
        ' processed.
        fMain.StatusText = ""
        fMain.StatusBarValue = 0
    End Function

#Region "Test Functions"
    ''' <summary>
    ''' This reads page 1 of a template at a fixed path and writes a stamped copy to a fixed output
    ''' path. While doing so it collects the page's text tokens. It returns False on any exception
    ''' and True otherwise.
    ''' </summary>
    Public Function PrintPDFTemplateWithDemoData(ByVal TemplateID As Integer, typ As Integer, ByRef eMsg As String) As Boolean
        Try
            CleanUpTempFolder(New ArrayList)

            Dim tbData As New DataSet

            Dim defaultFileName As String = "C:\TestData\DelinquencyTemplate.pdf"
            Dim outputFileName As String = "C:\TestData\TemplateOutput.pdf"

            Dim outStream = New FileStream(outputFileName, FileMode.Create, FileAccess.Write)
            Dim existingFileReader As PdfReader = New PdfReader(defaultFileName)
            Dim stamper As PdfStamper = New PdfStamper(existingFileReader, outStream)


            ' PDF Reading Code below
            ' *********************************************************************************************************************************************************************************
            Dim pageDictFrancois As PdfDictionary = existingFileReader.GetPageN(1)

            ' This is the raw content stream of page 1. It is tokenised below to rebuild the
            ' visible text into sb.
            Dim getByte As Byte() = existingFileReader.GetPageContent(1)
            Dim sb As StringBuilder = New StringBuilder() ' Temp var
            Dim tokeniser As PRTokeniser = Nothing ' tokenized code used to dissect 

            ' tokenizes the code so it can be parsed and read
            tokeniser = New PRTokeniser(getByte)
            Dim type As Integer = -1
            Dim stringValue As String = String.Empty
            Dim involkeParser As PdfContentParser = New PdfContentParser(tokeniser)
            Dim pbflist As PdfObject = existingFileReader.GetPdfObject(1)
            Dim stamper2 = stamper

            ' Create objects used to read through the file
            Dim listS As ArrayList = New ArrayList()
            ' The content parser and the tokeniser share the same PRTokeniser, so this parse
            ' advances the tokeniser that the While loop then reads from.
            listS = involkeParser.Parse(listS) ' reads through the file
            Dim ListOfAllTokens As ArrayList = New ArrayList()
            Dim TokensWithText As ArrayList = New ArrayList()

            ' String tokens add their text, while the literal number "-600" and the TJ operator
            ' each add one space between text runs.
            If Not IsNothing(getByte) Then
                ' Loop while the program is still reading code
                While tokeniser.NextToken()
                    ListOfAllTokens.Add(tokeniser)
                    type = tokeniser.TokenType
                    stringValue = tokeniser.StringValue
                    If type = PRTokeniser.TK_STRING Then
                        ' if the section of code is a string, then it appends it to the string builder and adds it to the list of Tokens with Text
                        sb.Append(tokeniser.StringValue)
                        TokensWithText.Add(tokeniser)
                    ElseIf type = PRTokeniser.TK_NUMBER AndAlso stringValue = "-600" Then
                        ' reads through the code to see if and where there is space needed
                        sb.Append(" ")
                    ElseIf type = PRTokeniser.TK_OTHER AndAlso stringValue = "TJ" Then
                        sb.Append(" ")
                    End If
                End While
            End If
            existingFileReader.Close()
            ' *********************************************************************************************************************************************************************************

            Dim fields As AcroFields = stamper.AcroFields

            ' Both the form field names and the page dictionary keys are read here, and each page
            ' key is looked up as a string; none of these values are used to stamp the output.
            Dim Fields2 As New ArrayList()
            Dim keys As ICollection
            keys = fields.Fields.Keys
            keys = pageDictFrancois.Keys

            For Each s As PdfName In keys
                Dim v = pageDictFrancois.GetAsString(s)
            Next
            outStream.Flush()
            outStream.Close()
            outStream.Dispose()
            existingFileReader.Close()
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

#End Region
End Module
