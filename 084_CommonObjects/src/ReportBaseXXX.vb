' Base class for reports that build HTML output and can reload, save or export it. Output is held
' in memory through ReportHTML, or streamed line by line through AddHTML to a timestamped .htm
' file in the user settings Reports folder; the first AddHTML call opens that file and sets URL,
' and CloseStream ends it. Reading URL, LocalFilePath or ReportHTML inserts a client header logo
' and its CSS after the closing style tag, at most once per instance, tracked by bPlacedLogo,
' which both paths share. RunExcelReport turns the HTML into a workbook through Excel interop and
' opens it. SaveReport stores the HTML with the SaveReport stored procedure and keeps the new ID.
Imports AlmeVo
Imports AlmeVo.Enums
Imports Excel = Microsoft.Office.Interop.Excel

Public MustInherit Class ReportBaseXXX
    ''' <summary>
    ''' Report text held in memory. The loading constructor or the ReportHTML setter fills it, the
    ''' ReportHTML getter rewrites it with the logo, and LoadParams reads the streamed file into it
    ''' when it is empty.
    ''' </summary>
    Public mHTML As String = ""
    Private mReportDate As DateTime = Date.Now
    Private mReportID As Integer = 0
    Private mXLReport As String = ""
    ''' <summary>
    ''' RunExcelReport sets this to .xlsx or .xls, depending on the running Excel version, before it
    ''' picks the output file name.
    ''' </summary>
    Private mExcelExtension As String = ".xls"
    Private mReportType As ReportTypes
    Private mRefID As Integer = 0
    Private mLandscape As Boolean = False
    Private mURL As Uri
    ''' <summary>
    ''' Stream and writer for the AddHTML output. Both stay Nothing until the first AddHTML call,
    ''' and CloseStream resets them to Nothing.
    ''' </summary>
    Private fs As IO.FileStream
    Private sw As System.IO.StreamWriter
    ''' <summary>
    ''' Full path of the streamed .htm file, which is also the source of URL. It stays empty until
    ''' AddHTML opens a file.
    ''' </summary>
    Private mFilePath As String = ""
    Private mClientID As Integer
    Private mClientName As String = ""
    Private mReportTitle As String
    Private mReportSubTitle As String
    Private mMinimumColumnSpacing As Integer = 0
    ''' <summary>
    ''' Set once the logo has been inserted into either the in-memory HTML or the streamed file, and
    ''' never cleared. The insertion therefore happens at most once per instance, on whichever path
    ''' reaches it first.
    ''' </summary>
    Private bPlacedLogo As Boolean = False
    ''' <summary>
    ''' CSS rule for the logo image, added just before a closing style tag. It pins the image near
    ''' the top left and caps it at 150 by 50 pixels, with auto width and height keeping its
    ''' proportions.
    ''' </summary>
    Private mScriptTags As String = ".reportLogo{" & vbCrLf &
        " display:block;" & vbCrLf &
        " position:absolute;" & vbCrLf &
        " left:10;" & vbCrLf &
        " top:10px;" & vbCrLf &
        " max-width:150px;" & vbCrLf &
        " max-height:50px;" & vbCrLf &
        " width:auto;" & vbCrLf &
        " height:auto;" & "}" & vbCrLf
    ''' <summary>
    ''' GetClientLogoSettings replaces the [Filepath] placeholder with the downloaded logo path. The
    ''' replaced text is kept for the rest of the instance.
    ''' </summary>
    Private mImageTags As String = "<img class=""reportLogo"" src=""[Filepath]"" alt=""Header Logo""/>"


    ''' <summary>
    ''' Derived reports supply this name. It is the fallback title and the base of the friendly
    ''' export file names.
    ''' </summary>
    MustOverride ReadOnly Property ReportName() As String
    MustOverride Function RunReport(ByRef erMsg As String) As Boolean
    MustOverride Function RunHTMLReport(ByRef erMsg As String) As Boolean
    Public Property Landscape() As Boolean
        Get
            Return mLandscape
        End Get
        Set(ByVal value As Boolean)
            mLandscape = value
        End Set
    End Property
    Public Property URL() As Uri
        Get
            ' Each read first tries to add the logo to the file at URL. FormatHTMLFile returns at
            ' once after a success, but until then every read queries the logo settings again.
            If Not mURL Is Nothing Then
                FormatHTMLFile(mURL?.OriginalString)
            End If
            Return mURL
        End Get
        Set(ByVal value As Uri)
            mURL = value
        End Set
    End Property
    ''' <summary>
    ''' Appends one line to the streamed report file and opens the file on first use. Every
    ''' exception is swallowed, so a failed open leaves the stream Nothing and the next call tries
    ''' again under a new timestamped name.
    ''' </summary>
    Public WriteOnly Property AddHTML() As String
        Set(ByVal value As String)
            Try
                If fs Is Nothing Then
                    Dim path As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                    If Not IO.Directory.Exists(path & "Reports") Then
                        IO.Directory.CreateDirectory(path & "Reports")
                    Else
                        ' An existing Reports folder is purged of files created more than 48 hours
                        ' ago. A file that cannot be deleted, such as one still open, is skipped.
                        Try
                            Dim di As New IO.DirectoryInfo(path & "Reports")
                            Dim diar1 As IO.FileInfo() = di.GetFiles()
                            Dim dra As IO.FileInfo
                            For Each dra In diar1
                                If dra.CreationTime < Date.Now.AddHours(-48) Then
                                    Try
                                        dra.Delete()
                                    Catch ex As Exception
                                    End Try
                                End If
                            Next
                        Catch ex As Exception
                        End Try
                    End If

                    Dim rebrandName As String = "GLReport"
                    If Me.ReportTitle <> "" Then
                        Dim sReportName As String = ""
                        ' Strips every character that is not a letter, digit or hyphen, so a title
                        ' of "Profit & Loss" gives "ProfitLoss". A title with none of these
                        ' characters keeps the GLReport default.
                        sReportName = System.Text.RegularExpressions.Regex.Replace(Me.ReportTitle, "[^0-9a-zA-Z\-]+", "")
                        If sReportName <> "" Then
                            rebrandName = sReportName
                        End If
                    End If
                    ' The time parts are not zero-padded, so month 1 day 11 and month 11 day 1
                    ' both give the digits 111. The millisecond part makes clashes within one
                    ' second less likely, and FileMode.Create overwrites any file with the same
                    ' name.
                    mFilePath = path & "Reports\" & rebrandName & Now.Year & Now.Month & Now.Day & Now.Hour & Now.Minute & Now.Second & Now.Millisecond & ".htm"
                    ' Goes through the property setter, which does not run the logo insertion, so
                    ' the file is created empty.
                    URL = New Uri(mFilePath)
                    fs = New IO.FileStream(mFilePath, IO.FileMode.Create, IO.FileAccess.ReadWrite)
                    sw = New System.IO.StreamWriter(fs)
                    ' AutoFlush pushes each line to disk at once, so the file on disk matches what
                    ' has been written even before CloseStream.
                    sw.AutoFlush = True
                End If
                sw.WriteLine(value)
            Catch ex As Exception
            End Try
        End Set
    End Property
    Public ReadOnly Property LocalFilePath() As String
        Get
            ' Like URL, each read tries the one-time logo insertion on the streamed file before
            ' returning the path.
            If Not mFilePath Is Nothing AndAlso mFilePath <> "" Then
                FormatHTMLFile(mFilePath)
            End If
            Return mFilePath
        End Get
    End Property
    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property
    Public Property ClientName() As String
        Get
            Return AlmeVo.xNullFunctions.sNull(mClientName)
        End Get
        Set(ByVal value As String)
            mClientName = value
        End Set
    End Property
    Public Property ReportTitle() As String
        Get
            If mReportTitle Is Nothing Then mReportTitle = ""
            ' The fallback is written back into the field. A title of "Custom Report" in any
            ' letter case is therefore replaced by ReportName on the first read and stays
            ' replaced.
            If mReportTitle = "" Or mReportTitle.ToLower = "custom report" Then mReportTitle = Me.ReportName
            Return mReportTitle
        End Get
        Set(ByVal value As String)
            mReportTitle = value
        End Set
    End Property
    Public Property ReportSubTitle() As String
        Get
            Return mReportSubTitle
        End Get
        Set(ByVal value As String)
            mReportSubTitle = value
        End Set
    End Property
    Public Property MinimumColumnSpacing() As Integer
        Get
            Return mMinimumColumnSpacing
        End Get
        Set(ByVal value As Integer)
            mMinimumColumnSpacing = value
        End Set
    End Property
    Public Property RefID() As Integer
        Get
            Return mRefID
        End Get
        Set(ByVal value As Integer)
            mRefID = value
        End Set
    End Property
    Public Property ReportHTML() As String
        Get
            ' The getter stores the formatted text back into mHTML. FormatHTML returns its input
            ' unchanged once bPlacedLogo is set, so repeated reads do not add the logo twice.
            mHTML = FormatHTML(mHTML)
            Return mHTML
        End Get
        Set(ByVal value As String)
            mHTML = value
        End Set
    End Property
    Public Property ReportID() As Integer
        Get
            Return mReportID
        End Get
        Set(ByVal value As Integer)
            mReportID = value
        End Set
    End Property
    Public Property ReportDate() As Date
        Get
            Return mReportDate
        End Get
        Set(ByVal value As Date)
            mReportDate = value
        End Set
    End Property
    ''' <summary>
    ''' By default a report has no attachments; derived reports override this and HasAttachments
    ''' together.
    ''' </summary>
    Public Overridable ReadOnly Property Attachments() As ArrayList
        Get
            Return Nothing
        End Get
    End Property
    Public Overridable ReadOnly Property HasAttachments() As Boolean
        Get
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Loads a saved report by running LoadReportByID for the given ID and copying ReportDate and
    ''' HTML from the returned rows; if there are several rows, the last one wins. Any exception is
    ''' shown in a message box instead of being thrown, so fields not yet set keep their defaults.
    ''' </summary>
    Public Sub New(ByVal reportID As Integer, ByVal rt As ReportTypes, ByVal iClientID As Integer)
        Try
            Dim sSQL As String = ""
            mReportType = rt
            mClientID = iClientID
            sSQL = "EXEC LoadReportByID " & AlmeVo.xNullFunctions.iNull(reportID)
            Dim localds As New DataSet
            Dim erMsg As String = ""
            Globals.DT.SelectFill(sSQL, "Report", localds, erMsg)

            For Each r As DataRow In localds.Tables("Report").Rows
                mReportDate = AlmeVo.xNullFunctions.dNull(r("ReportDate"))
                mHTML = AlmeVo.xNullFunctions.sNull(r("HTML"))
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub
    ''' <summary>
    ''' Builds an empty report of the given type, to be filled through AddHTML or ReportHTML.
    ''' </summary>
    Public Sub New(ByVal rt As ReportTypes)
        mReportType = rt
    End Sub
    ''' <summary>
    ''' Flushes and closes the writer and the stream, then clears both, so the next AddHTML call
    ''' starts a new file and replaces mFilePath and URL. With no stream open, the first call
    ''' throws, the exception is swallowed and nothing happens.
    ''' </summary>
    Public Sub CloseStream()
        Try
            sw.Flush()
            fs.Flush()
            sw.Close()
            fs.Close()
            sw = Nothing
            fs = Nothing
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Picks a free name in sReportDir for the given extension and returns it through sFileName
    ''' without the extension. An existing file with the candidate name is deleted; if the delete
    ''' fails, the method calls itself with iCount + 1 to try name(1), name(2) and so on. At iCount
    ''' 10 it gives up, clears sFileName and returns False, and every calling level then returns
    ''' False too.
    ''' </summary>
    Private Function GenerateUserFriendlyReportName(ByVal sReportDir As String, ByRef sFileName As String, ByVal sFileExt As String, ByVal iCount As Integer, ByRef erMsg As String) As Boolean
        Try
            If iCount < 10 Then
                Dim bok As Boolean = True
                Dim sCheckFile As String = ""

                If sFileName = "" Then
                    ' When no base name is passed, one is built from ReportName, with slashes and
                    ' backslashes turned into hyphens and colons removed. The date follows as
                    ' month-day-year, then the hour and minute run together without padding, so
                    ' 9:05 gives 95.
                    sFileName = Me.ReportName.Replace("/", "-").Replace("\", "-").Replace(":", "") & " " & Date.Today.Month.ToString & "-" & Date.Today.Day.ToString & "-" & Date.Today.Year.ToString & " " & Date.Now.Hour.ToString & Date.Now.Minute.ToString
                End If
                If iCount > 0 Then
                    sCheckFile = sFileName & "(" & iCount.ToString & ")" & sFileExt
                Else
                    sCheckFile = sFileName & sFileExt
                End If

                If System.IO.File.Exists(sReportDir & sCheckFile) Then
                    Try
                        System.IO.File.Delete(sReportDir & sCheckFile)
                    Catch ex As Exception
                        iCount = iCount + 1
                        If Not GenerateUserFriendlyReportName(sReportDir, sFileName, sFileExt, iCount, erMsg) Then Return False
                        ' The nested call has already stored its result in sFileName, so this
                        ' level must not overwrite it with its own candidate.
                        bok = False
                    End Try
                End If

                If bok Then
                    sFileName = IO.Path.GetFileNameWithoutExtension(sCheckFile)
                End If
            Else
                sFileName = ""
                Return False
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Exports the report to Excel and returns False with erMsg set on any failure. It writes
    ''' in-memory HTML to a .htm file when no streamed file exists, opens the HTML in a new Excel
    ''' instance with alerts off, and autofits the first sheet's columns. It then saves the workbook
    ''' under a friendly name and opens the saved file through the shell.
    ''' </summary>
    Public Overridable Function RunExcelReport(ByRef erMsg As String) As Boolean
        Try
            Dim sReportDir As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Reports\"
            If Not IO.Directory.Exists(sReportDir) Then
                IO.Directory.CreateDirectory(sReportDir)
            End If

            Dim sFileName As String = ""

            ' Reading URL here also triggers the logo insertion on the streamed file. mHTML is
            ' written as stored, so it contains the logo only if ReportHTML was read earlier.
            If mHTML <> "" And URL Is Nothing Then
                If Not GenerateUserFriendlyReportName(sReportDir, sFileName, ".htm", 0, erMsg) Then
                    ' Fallback name used when no friendly name could be freed: the word report,
                    ' the unpadded date and time parts, and gUsr.RefID.
                    sFileName = "report" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & SharedObjects.Globals.gUsr.RefID
                End If

                Dim fs As New System.IO.FileStream(sReportDir & sFileName & ".htm", IO.FileMode.Create, IO.FileAccess.ReadWrite)
                Dim sw As New System.IO.StreamWriter(fs)
                sw.Write(mHTML)
                sw.Flush()
                sw.Close()
                sw.Dispose()
            End If

            Dim x As Excel.Application
            x = New Excel.Application
            ' With alerts off, Excel shows no prompts while opening and saving.
            x.DisplayAlerts = False

            Dim wbook As Excel.Workbooks = x.Workbooks
            Dim wsheet As Excel.Worksheet
            Dim w As Excel.Workbook
            ' The streamed file is opened only when there is no in-memory HTML; otherwise the file
            ' written above is used.
            If Not URL Is Nothing And mHTML = "" Then
                w = wbook.OpenXML(URL.LocalPath)
            Else
                w = wbook.OpenXML(sReportDir & sFileName & ".htm")
            End If

            wsheet = w.Worksheets(1)
            wsheet.UsedRange.EntireColumn.AutoFit()

            Dim sSavePath As String = ""

            Dim saveFormat As Excel.XlFileFormat
            ' Versions 12.0 and 14.0, and any version whose iNull value is above 14, save as .xlsx
            ' Open XML workbooks. Any other version saves in the older .xls format.
            If x.Version = "12.0" Or x.Version = "14.0" Or xNullFunctions.iNull(x.Version) > 14 Then
                mExcelExtension = ".xlsx"
                saveFormat = Excel.XlFileFormat.xlOpenXMLWorkbook
            Else
                mExcelExtension = ".xls"
                saveFormat = Excel.XlFileFormat.xlExcel9795
            End If
            ' Cleared so that the friendly name is rebuilt for the Excel extension; an existing
            ' workbook with that name is deleted first.
            sFileName = ""
            If Not GenerateUserFriendlyReportName(sReportDir, sFileName, mExcelExtension, 0, erMsg) Then
                sFileName = "report" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & SharedObjects.Globals.gUsr.RefID
            End If
            sSavePath = sReportDir & sFileName & mExcelExtension
            Try
                ' If the save fails, the workbook is closed without saving and Excel is quit, so
                ' the instance does not stay running.
                wsheet.SaveAs(sSavePath, saveFormat)
            Catch ex As Exception
                w.Close(False)
                x.Quit()
                erMsg = ex.Message
                Return False
            End Try

            w.Close()
            wbook.Close()
            x.Quit()
            x = Nothing
            Globals.releaseObject(x)

            ' Opens the saved workbook with the program the system associates with its extension.
            Dim s As New ProcessStartInfo(sSavePath)
            Diagnostics.Process.Start(s)

            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Saves the report through the SaveReport stored procedure on the given connection and stores
    ''' the returned ID in mReportID. It relies on LoadParams putting the output parameter last. A
    ''' failed call or any exception returns False.
    ''' </summary>
    Public Function SaveReport(ByRef erMsg As String, localDT As CaliberData.Data) As Boolean
        Try
            Dim p() As OleDb.OleDbParameter = LoadParams()
            If Not localDT.ExecuteSP("SaveReport", p, erMsg) Then Return False

            mReportID = CInt(AlmeVo.xNullFunctions.iNull(p(p.Length - 1).Value))
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    Private Function LoadParams() As OleDb.OleDbParameter()
        ' When the report was streamed to disk through AddHTML, its text is read back here so
        ' it can be saved. A failed read is passed on, so SaveReport returns False.
        If mFilePath <> "" And mHTML = "" Then
            ' AddHTML keeps this file open for writing and shares it for reading only until
            ' CloseStream. This open asks for read and write access, so CloseStream has to come
            ' first.
            Dim f As New IO.FileStream(mFilePath, IO.FileMode.Open)
            Dim sr As New IO.StreamReader(f)
            mHTML = sr.ReadToEnd()
            sr.Close()
            f.Close()
            sr.Dispose()
            f.Dispose()
        End If
        ' Order matters here: SaveReport reads the output value from the last entry, so
        ' @NewReportID must stay at the end.
        Dim p As New ArrayList From {
            BuildParam(ParameterDirection.Input, "@ReportDate", mReportDate, OleDb.OleDbType.Date),
            BuildParam(ParameterDirection.Input, "@ReportType", mReportType, OleDb.OleDbType.Integer),
            BuildParam(ParameterDirection.Input, "@RefID", mRefID, OleDb.OleDbType.Integer),
            BuildParam(ParameterDirection.Input, "@HTML", mHTML, OleDb.OleDbType.VarChar),
            BuildParam(ParameterDirection.Input, "@UserID", Globals.DT.GetUsr.RefID, OleDb.OleDbType.VarChar),
            BuildParam(ParameterDirection.Output, "@NewReportID", Globals.DT.GetUsr.RefID, OleDb.OleDbType.Integer)
        }
        Return p.ToArray(GetType(OleDb.OleDbParameter))
    End Function
    Public Function BuildParam(ByVal dir As ParameterDirection, ByVal pName As String, ByVal pVal As Object, ByVal pDataType As OleDb.OleDbType) As OleDb.OleDbParameter
        Dim oParam As New OleDb.OleDbParameter
        oParam.Direction = dir
        oParam.ParameterName = pName
        oParam.Value = pVal
        oParam.OleDbType = pDataType
        Return oParam
    End Function
    ''' <summary>
    ''' Same as the overload above, but it also sets the parameter size.
    ''' </summary>
    Public Function BuildParam(ByVal dir As ParameterDirection, ByVal pName As String, ByVal pVal As Object, ByVal pDataType As OleDb.OleDbType, ByVal len As Integer) As OleDb.OleDbParameter
        Dim oParam As New OleDb.OleDbParameter
        oParam.Direction = dir
        oParam.ParameterName = pName
        oParam.Value = pVal
        oParam.OleDbType = pDataType
        oParam.Size = len
        Return oParam
    End Function
    ''' <summary>
    ''' Type names are compared trimmed and lower-cased, so " Bank " matches. Only these five names
    ''' count as assets, and a Nothing argument throws from Trim.
    ''' </summary>
    Public Function IsAsset(ByVal AccountTypename As String) As Boolean
        Select Case AccountTypename.Trim.ToLower
            Case Is = "bank"
                Return True
            Case Is = "accounts receivable"
                Return True
            Case Is = "other current asset"
                Return True
            Case Is = "other asset"
                Return True
            Case Is = "asset"
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Like the other type checks, this needs an exact match after trimming and lower-casing.
    ''' "reserve income" is a separate type and does not count as income.
    ''' </summary>
    Public Function IsIncome(ByVal AccountTypeName As String) As Boolean
        If AccountTypeName.Trim.ToLower = "income" Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function IsReserveIncome(ByVal AccountTypeName As String) As Boolean
        If AccountTypeName.Trim.ToLower = "reserve income" Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function IsExpense(ByVal AccountTypeName As String) As Boolean
        If AccountTypeName.Trim.ToLower = "expense" Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function IsReserveExpense(ByVal AccountTypeName As String) As Boolean
        If AccountTypeName.Trim.ToLower = "reserve expense" Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Inverse test over the four income and expense types: any other name, including an empty or
    ''' unknown one, counts as a balance sheet item.
    ''' </summary>
    Public Function IsBalanceSheetItem(ByVal AccountTypename As String) As Boolean
        Select Case AccountTypename.Trim.ToLower
            Case Is = "income"
                Return False
            Case Is = "expense"
                Return False
            Case Is = "reserve income"
                Return False
            Case Is = "reserve expense"
                Return False
            Case Else
                Return True
        End Select
    End Function
    Private Sub ComputeDates(ByRef dStart As Date, ByRef dEnd As Date)
        Dim q1 As Integer = 1
        Dim q2 As Integer = q1 + 3
        Dim q3 As Integer = q2 + 3
        Dim q4 As Integer = q3 + 3
        Dim iType As Integer = 0
        Select Case iType
            Case 1 'month to date
                dStart = Today.Month & "/1/" & Today.Year
                dEnd = Microsoft.VisualBasic.DateAdd(DateInterval.Second, -1, Microsoft.VisualBasic.DateAdd(DateInterval.Month, 1, dStart))
            Case 2 'quarter to date
                Dim m As Integer = 1
                m = GetCurrentQuarter(q1, q2, q3, q4)
                dStart = m & "/1/" & IIf(m > 10, Today.Year - 1, Today.Year)
                dEnd = Microsoft.VisualBasic.DateAdd(DateInterval.Second, -1, Microsoft.VisualBasic.DateAdd(DateInterval.Month, 3, dStart))
            Case 3 'year to date
                dStart = "1/1/" & Today.Year
                dEnd = Microsoft.VisualBasic.DateAdd(DateInterval.Second, -1, Microsoft.VisualBasic.DateAdd(DateInterval.Year, 1, dStart))
            Case 4 'last month 
                dStart = Microsoft.VisualBasic.DateAdd(DateInterval.Month, -1, CDate(Today.Month & "/1/" & Today.Year))
                dEnd = Microsoft.VisualBasic.DateAdd(DateInterval.Second, -1, Microsoft.VisualBasic.DateAdd(DateInterval.Month, 1, dStart))
            Case 5 'Last quarter 
                Dim m As Integer = 1
                m = GetCurrentQuarter(q1, q2, q3, q4)
                If m > 3 Then
                    m = m - 3
                Else
                    m = m + 9
                End If
                dStart = m & "/1/" & IIf(m > 10, Today.Year - 1, Today.Year)
                dEnd = Microsoft.VisualBasic.DateAdd(DateInterval.Second, -1, Microsoft.VisualBasic.DateAdd(DateInterval.Month, 3, dStart))
            Case 6 'last year
                dStart = Microsoft.VisualBasic.DateAdd(DateInterval.Year, -1, CDate("1/1/" & Today.Year))
                dEnd = Microsoft.VisualBasic.DateAdd(DateInterval.Second, -1, Microsoft.VisualBasic.DateAdd(DateInterval.Year, 1, dStart))
            Case 8 'year to date current years end
                dEnd = Today.ToShortDateString & " 11:59:59 PM"
            Case Else

        End Select
    End Sub
    ''' <summary>
    ''' Returns the first month of the quarter that holds today's month. With the 1, 4, 7, 10 starts
    ''' passed by ComputeDates, May gives 4 and December gives 10. A month before q1 is shifted up
    ''' by 12, so it is compared as part of the last quarter.
    ''' </summary>
    Private Function GetCurrentQuarter(ByVal q1 As Integer, ByVal q2 As Integer, ByVal q3 As Integer, ByVal q4 As Integer) As Integer
        Dim c As Integer = Today.Month
        If c < q1 Then
            c += 12
        End If
        If c >= q1 And c < q2 Then
            Return (q1 Mod 12)
        ElseIf c >= q2 And c < q3 Then
            Return (q2 Mod 12)
        ElseIf c >= q3 And c < q4 Then
            Return q3 Mod 12
        Else
            Return q4 Mod 12
        End If
    End Function
    ''' <summary>
    ''' Reorders the table rows by LotNumber: the rows are copied into a list and sorted with
    ''' LotDRSorter, then the table is cleared and rows are added back from their ItemArray values
    ''' in sorted order.
    ''' </summary>
    Private Sub SortDataTableByLotNumber(ByRef dt As DataTable)
        Dim drAL As ArrayList = New ArrayList
        For Each dr As DataRow In dt.Rows
            drAL.Add(dr)
        Next
        drAL.Sort(New LotDRSorter)
        dt.Rows.Clear()
        For Each nr As DataRow In drAL
            dt.Rows.Add(nr.ItemArray)
        Next
    End Sub
    Private Class LotDRSorter
        Implements IComparer(Of DataRow)
        ''' <summary>
        ''' Compares as integers when both LotNumber values are non-empty and parse, so 9 comes
        ''' before 10. Otherwise it compares only the strings that parsed, and an unparsed or empty
        ''' value counts as an empty string. So 12 against A compares "12" with "", which puts A
        ''' first, and two non-numeric values compare equal.
        ''' </summary>
        Public Function Compare(ByVal x As DataRow, ByVal y As DataRow) As Integer Implements IComparer(Of DataRow).Compare
            Dim bNum As Boolean = True
            Dim x1, y1 As Integer
            Dim sX As String = ""
            Dim sY As String = ""
            Try
                If x("LotNumber") <> "" Then
                    x1 = Integer.Parse(x("LotNumber"))
                    sX = x("LotNumber")
                Else
                    bNum = False
                End If
            Catch ex As Exception
                bNum = False
            End Try
            Try
                If y("LotNumber") <> "" Then
                    y1 = Integer.Parse(y("LotNumber"))
                    sY = y("LotNumber")
                Else
                    bNum = False
                End If
            Catch ex As Exception
                bNum = False
            End Try

            If bNum Then
                If x1 > y1 Then
                    Return 1
                ElseIf x1 < y1 Then
                    Return -1
                Else
                    Return 0
                End If
            ElseIf sX <> "" Or sY <> "" Then
                Return String.Compare(sX, sY)
            Else
                Return 0
            End If

        End Function
    End Class
    ''' <summary>
    ''' Fetches the client's header logo rows through GetClientHeaderLogo and fills the logo path
    ''' into mImageTags. It returns False when the lookup fails, when no table or row comes back,
    ''' when a row is not set to show on reports, when a download fails, or when no row had a bitmap
    ''' and the placeholder is still there.
    ''' </summary>
    Private Function GetClientLogoSettings() As Boolean
        Dim rt As ObjectTypes = ObjectTypes.Client
        Dim localdt As New DataSet
        Dim erMsg As String = ""

        Dim p As New ArrayList

        Dim iClientID As Integer = mClientID
        ' A negative client ID is sent as 0.
        If iClientID < 0 Then iClientID = 0
        p.Add(BuildParam(ParameterDirection.Input, "@ClientID", iClientID, OleDb.OleDbType.Integer))
        p.Add(BuildParam(ParameterDirection.Input, "@RefType", rt, OleDb.OleDbType.Integer))
        Dim params() As OleDb.OleDbParameter = p.ToArray(GetType(OleDb.OleDbParameter))
        If Not Globals.DT.ExecuteSPFill("[GetClientHeaderLogo]", params, "header", localdt, erMsg) Then Return False
        If Not localdt.Tables("header") Is Nothing Then
            If localdt.Tables("header").Rows.Count > 0 Then
                For Each dr As DataRow In localdt.Tables("header").Rows
                    Dim hl As CommonClasses.HeaderLogo = New CommonClasses.HeaderLogo(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dr)
                    If hl.ShowOnReports Then
                        If hl.HasBitmap Then
                            If Not hl.DownloadFileToTempFolder(erMsg) Then Return False
                            ' Replace consumes the placeholder, so the first row with a bitmap
                            ' decides the path; later bitmap rows are still downloaded.
                            mImageTags = mImageTags.Replace("[Filepath]", hl.FilePath)
                        End If
                    Else
                        Return False
                    End If
                Next
            Else
                Return False
            End If
        Else
            Return False
        End If
        If mImageTags.Contains("[Filepath]") Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Adds the logo CSS and image to HTML text and returns the result. Nothing, empty text, an
    ''' earlier placement or a failed logo lookup all return the text as given.
    ''' </summary>
    Private Function FormatHTML(ByVal sHTML As String) As String
        Try
            If Not sHTML Is Nothing Then
                If sHTML <> "" Then
                    If bPlacedLogo Then Return sHTML

                    Dim toReturn As Boolean = False
                    If Not GetClientLogoSettings() Then
                        toReturn = True
                    End If
                    If toReturn Then Return sHTML

                    ' String.Replace acts on every closing style tag, so the CSS and image follow
                    ' each one. For "<style>p{}</style><body>", the result has the logo rule
                    ' before the closing tag, then the image tag, then the body.
                    Dim s As String = sHTML.Replace("</style>", vbCrLf & mScriptTags & "</style>" & vbCrLf & mImageTags)
                    bPlacedLogo = True
                    Return s
                Else
                    Return ""
                End If
            Else
                Return sHTML
            End If
        Catch ex As Exception
            Return sHTML
        End Try
        Return sHTML
    End Function
    ''' <summary>
    ''' File version of FormatHTML, called from the URL and LocalFilePath getters. It skips Nothing
    ''' or empty paths, missing files, an earlier placement and failed logo lookups; otherwise it
    ''' has ReplaceLineTextFile put the CSS and image text in place of the closing style tag. A
    ''' failure is shown in a message box and leaves bPlacedLogo unset, so the next property read
    ''' tries again.
    ''' </summary>
    Private Sub FormatHTMLFile(ByVal sFilepath As String)
        Try
            If Not sFilepath Is Nothing AndAlso sFilepath <> "" Then
                If bPlacedLogo Then Return
                If Not IO.File.Exists(sFilepath) Then Return
                Dim sTF As New UtilityClasses.TextFileFunctions
                Dim toReturn As Boolean = False
                If Not GetClientLogoSettings() Then
                    toReturn = True
                End If
                If toReturn Then Return

                Dim erMsg As String = ""
                ' Holds the same text that FormatHTML substitutes: the CSS rule, the closing style
                ' tag and then the image tag.
                Dim s As String = vbCrLf & mScriptTags & "</style>" & vbCrLf & mImageTags
                If Not sTF.ReplaceLineTextFile("</style>", s, sFilepath, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Else
                    bPlacedLogo = True
                End If
            Else
                Return
            End If
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return
        End Try
    End Sub

End Class
