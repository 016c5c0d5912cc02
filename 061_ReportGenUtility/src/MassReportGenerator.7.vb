' Report-building helpers for MassReportGenerator: looking up report parameters, naming months,
' merging PDF files with EO.Pdf, and releasing the application object held in mApp. Several small
' data holders describe report files and report-group entries. WKHTMLPDFConverter converts HTML
' into a PDF by running an external wkhtmltopdf executable. Each timed method follows the same
' pattern: MethodTimeLogger.Enter, a Stopwatch, Fault plus rethrow on error, and Log with the
' elapsed milliseconds in Finally.
Imports System.IO
Imports System.Reflection
Imports DevExpress.XtraEditors
Imports EO.Pdf
Imports CaliberData.GridLayoutObjects
Imports CaliberData.ProjectLookupTableObjects
Imports Caliber.GridLayoutObjects
Imports CommonObjects.ClientFunctions
Imports CommonClasses.ProjectFunctions
Imports CommonObjects.MassEmails
Imports CommonObjects.QuestionObjects
Imports Reports.ReportParam
Imports Word = Microsoft.Office.Interop.Word
Imports CommonObjects.ClientSiteFunctions
Imports CaliberData.ProjectAllocationObjects
Imports CaliberPrinting
Imports SharedObjects.ClientObjects

Imports CommonObjects.AllocationFunctions


Imports CommonObjects.ProjectFunctions
Imports LoggingService

Partial Public Class MassReportGenerator
    Implements IDisposable

    ''' <summary>
    ''' Returns the ParamValue of the first entry whose ParamType matches, so later duplicates are
    ''' ignored. An empty list yields defaultValue. Every element must be a Reports.ReportParam, or
    ''' the For Each cast throws; that error is logged and rethrown.
    ''' </summary>
    Private Function FindReportParam(reportParams As ArrayList, type As Reports.ReportParam.ParamTypes, defaultValue As Object) As Object
        Dim currentMethod As MethodBase = MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(currentMethod, "Reports.Run Report Group", False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            For Each rParam As Reports.ReportParam In reportParams
                If rParam.ParamType = type Then
                    Return rParam.ParamValue
                End If
            Next
            ' Reached only when no entry matched.
            Return defaultValue
        Catch ex As Exception
            MethodTimeLogger.Fault(currentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(currentMethod, methodTimer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Function

    ''' <summary>
    ''' Maps 1 to 12 to English month names, for example 3 gives "March".
    ''' </summary>
    Private Function GetMonth(ByVal Month As Integer) As String
        Dim currentMethod As MethodBase = MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(currentMethod, "Reports.Run Report Group", False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Select Case Month
                Case 1
                    Return "January"
                Case 2
                    Return "February"
                Case 3
                    Return "March"
                Case 4
                    Return "April"
                Case 5
                    Return "May"
                Case 6
                    Return "June"
                Case 7
                    Return "July"
                Case 8
                    Return "August"
                Case 9
                    Return "September"
                Case 10
                    Return "October"
                Case 11
                    Return "November"
                Case 12
                    Return "December"
                ' Any out-of-range value, such as 0 or 13, gives an empty string instead of an
                ' error.
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            MethodTimeLogger.Fault(currentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(currentMethod, methodTimer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Function

    ''' <summary>
    ''' Loads each path as a PdfDocument in list order, merges them in that same order and saves the
    ''' result to mergeDocPath. Load, merge and save failures do not propagate. They set erMsg and
    ''' return False, so callers must check the return value.
    ''' </summary>
    Public Function CombinePages(arPaths As ArrayList, mergeDocPath As String, ByRef erMsg As String) As Boolean
        Dim currentMethod As MethodBase = MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(currentMethod, "Reports.Run Report Group", False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' The array is sized to the list count, so page order in the merged file follows
                ' arPaths exactly.
                Dim arDocs(arPaths.Count - 1) As PdfDocument
                For i As Integer = 0 To arPaths.Count - 1
                    Dim PdfDoc As New PdfDocument(CStr(arPaths(i)))
                    arDocs(i) = PdfDoc
                Next
                Dim docMerged As PdfDocument = PdfDocument.Merge(arDocs)
                docMerged.Save(mergeDocPath)
            Catch ex As Exception
                ' Only the exception message is kept for the caller. The exception itself is not
                ' logged through MethodTimeLogger here.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(currentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(currentMethod, methodTimer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Function


    ''' <summary>
    ''' Quits mApp only on an explicit Dispose call and swallows any error from Quit, so disposal
    ''' cannot throw from here. disposedValue is set either way, so a second call does nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            If disposing Then
                If Not mApp Is Nothing Then
                    Try
                        mApp.Quit()
                    Catch
                    End Try
                    Try
                        mApp = Nothing
                    Catch ex As Exception

                    End Try
                End If
            End If
        End If
        ' Set outside the disposing check, so a call with disposing False also marks the object as
        ' disposed.
        disposedValue = True
    End Sub

    ''' <summary>
    ''' Runs the managed cleanup, then tells the GC that no finalizer pass is needed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class

''' <summary>
''' Describes one generated PDF: the file on disk, its report name and the page number it starts on.
''' </summary>
Public Class PDFReportObject
    Private mFilename As String
    Private mReportName As String
    Private mStartingPageNumber As Integer

    Public Property Filename As String
        Get
            Return mFilename
        End Get
        Set(value As String)
            mFilename = value
        End Set
    End Property

    Public Property ReportName As String
        Get
            Return mReportName
        End Get
        Set(value As String)
            mReportName = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 0 and is not set by either constructor, so the caller must assign it.
    ''' </summary>
    Public Property StartingPageNumber As Integer
        Get
            Return mStartingPageNumber
        End Get
        Set(value As Integer)
            mStartingPageNumber = value
        End Set
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Leaves StartingPageNumber at 0.
    ''' </summary>
    Public Sub New(fName As String, rName As String)
        mFilename = fName
        mReportName = rName
    End Sub
End Class

''' <summary>
''' Pairs a report-group entry ID with a report ID. Both default to 0 when the parameterless
''' constructor is used.
''' </summary>
Public Class ReportListObject
    Private mReportGroupReportsID As Integer = 0
    Private mReportID As Integer = 0

    Public Property ReportGroupReportID As Integer
        Get
            Return mReportGroupReportsID
        End Get
        Set(value As Integer)
            mReportGroupReportsID = value
        End Set
    End Property

    Public Property ReportID As Integer
        Get
            Return mReportID
        End Get
        Set(value As Integer)
            mReportID = value
        End Set
    End Property

    Public Sub New()

    End Sub

    Public Sub New(iReportGroupReportsID As Integer, iReportID As Integer)
        mReportGroupReportsID = iReportGroupReportsID
        mReportID = iReportID
    End Sub
End Class


''' <summary>
''' Converts HTML to PDF by shelling out to wkhtmltopdf.
''' </summary>
Public Class WKHTMLPDFConverter
    ''' <summary>
    ''' Writes the HTML string to a .html file named after a fresh temp file, then converts it. The
    ''' htmlData argument is read but never reassigned.
    ''' </summary>
    Public Shared Sub HTMLToPdf(ByRef htmlData As String, pdfFilePath As String)
        Dim currentMethod As MethodBase = MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(currentMethod, "Reports.Run Report Group", False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' GetTempFileName creates an empty file. Only its name is reused, with ".html"
                ' appended, so two files exist at this point.
                Dim tempBaseFilePath As String = Path.GetTempFileName
                Dim htmlFilePath As String = tempBaseFilePath & ".html"
                Try
                    File.WriteAllText(htmlFilePath, htmlData)
                    HTMLToPdf(htmlFilePath, pdfFilePath, True)
                Finally
                    ' Removes the empty reserved temp file. The .html file is deleted by the inner
                    ' overload because True is passed to it.
                    File.Delete(tempBaseFilePath)
                End Try
            Catch ex As Exception
                Throw
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(currentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(currentMethod, methodTimer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Sub

    ''' <summary>
    ''' Runs wkhtmltopdf on an existing HTML file and waits for it without any timeout. A non-zero
    ''' exit code becomes an exception. The temp output is moved to pdfFilePath on success.
    ''' </summary>
    Public Shared Sub HTMLToPdf(htmlFilePath As String, pdfFilePath As String, eraseHtmlFileAfterConversion As Boolean)
        Dim currentMethod As MethodBase = MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(currentMethod, "Reports.Run Report Group", False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim tempPdfReservedPath As String = Nothing
            Try
                Using p As New Process()
                Dim appPath As String = "wkhtml\"
                ' The subfolder follows the operating system's bitness, not the process's, so a
                ' 32-bit process on 64-bit Windows still runs the 64 build. The path is relative.
                If Environment.Is64BitOperatingSystem = True Then
                    appPath &= "64\"
                Else
                    appPath &= "32\"
                End If
                appPath &= "wkhtmltopdf.exe"
                tempPdfReservedPath = Path.GetTempFileName
                ' Only the file name of the reserved temp file is used, so wkhtmltopdf writes its
                ' output relative to the working directory. The reserved file itself stays in the
                ' temp folder.
                Dim tempPdfOutputFilePath As String = Path.GetFileName(tempPdfReservedPath)
                p.StartInfo.FileName = appPath
                ' Local file access lets the page load images and styles from disk. Both paths are
                ' quoted so spaces survive.
                p.StartInfo.Arguments = String.Format("--enable-local-file-access --page-size Letter ""{0}"" ""{1}""", htmlFilePath, tempPdfOutputFilePath)
                p.StartInfo.UseShellExecute = False
                p.StartInfo.RedirectStandardOutput = False
                p.StartInfo.RedirectStandardError = False
                p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                p.StartInfo.CreateNoWindow = True

                p.Start()
                p.WaitForExit()

                ' Any non-zero exit code is treated as a failure. The exception text carries only
                ' the code, because output is not redirected.
                If p.ExitCode <> 0 Then
                    Throw New Exception(String.Format("Error: Exit Code - {0}", p.ExitCode))
                End If

                ' File.Move fails if pdfFilePath already exists.
                File.Move(tempPdfOutputFilePath, pdfFilePath)
                End Using
            Catch ex As Exception
                Throw
            Finally
                ' Runs on success or failure, so the HTML file is removed even when conversion
                ' fails, if erasing was requested.
                If eraseHtmlFileAfterConversion Then
                    File.Delete(htmlFilePath)
                End If
                ' This can still be Nothing if the failure happened before the temp file was
                ' reserved.
                If tempPdfReservedPath IsNot Nothing Then
                    File.Delete(tempPdfReservedPath)
                End If
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(currentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(currentMethod, methodTimer.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Sub
End Class
