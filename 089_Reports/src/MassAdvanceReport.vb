' Renders an HTML report of a mass advance run, listing which violations advanced successfully and
' which failed along with their error messages. RunReport is the entry point: it rejects an empty
' list, scans the violations to set two presence flags, then calls RunHTMLReport and finally
' CloseStream. RunHTMLReport reads those flags to decide which sections to emit, so calling it
' without RunReport first produces only the title header. Markup is handed to the base class
' through repeated assignments to AddHTML, in the order it must appear in the page.
Imports System.Reflection
Imports CommonClasses
Imports Common_Objects

Public Class MassAdvanceReport
    Inherits ReportBase
    ''' <summary>
    ''' Violations supplied by the caller; each one's AdvResults.Successful flag decides which
    ''' section of the report it appears in.
    ''' </summary>
    Dim mViolations As List(Of Violation) = Nothing
    ''' <summary>
    ''' Set only by RunReport and never reset to False, so a second run on the same instance keeps
    ''' any flag raised by the first.
    ''' </summary>
    Dim mHasSuccessful As Boolean = False
    Dim mHasFailures As Boolean = False

    ''' <summary>
    ''' Stores the list as given; nothing is read until RunReport runs.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, _
                   ByVal lViolations As List(Of Violation))
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.MassAdvance)
        mViolations = lViolations
    End Sub

    Public Overrides ReadOnly Property ReportName() As String

        Get
            Return "MassAdvanceReport"
        End Get

    End Property

    ''' <summary>
    ''' Builds the page in a fixed order: style block, a two-column title header, an optional
    ''' Successful table, an optional Failures table, then closing tags. Any exception while
    ''' building is turned into erMsg and a False result rather than being thrown.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Dim currentMethod As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(currentMethod, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                '*******BEGIN STYLING********************************************
                AddHTML = "<!DOCTYPE html>"
                AddHTML = "<html xmlns=""http://www.w3.org/1999/xhtml"">"
                AddHTML = "<head><title>" & ReportTitle & "</title><script language=""javascript"" type=""text/javascript""> function fPrint(){ document.all.lPrint.style.visibility = ""hidden""; document.all.lClose.style.visibility = ""hidden""; window.print(); document.all.lPrint.style.visibility = ""visible""; document.all.lClose.style.visibility = ""visible"";}"
                AddHTML = "</script> "
                AddHTML = "<style type=""text/css"">"
                AddHTML = "table.bodyStyle {" & vbCrLf & _
                        "background-color: white;" & vbCrLf & _
                        "cellpadding:0;cellspacing:0;}" & vbCrLf & _
                        "table.bodyStyle th {" & vbCrLf & _
                        "font-family:Arial;font-size:8pt; font-weight:bold;cellpadding:0;cellspacing:0;border-style:groove;" & vbCrLf & _
                        "border-bottom-width:2px;" & vbCrLf & _
                        "border-top-width:0px;" & vbCrLf & _
                        "border-right-width:0px;" & vbCrLf & _
                        "border-left-width:0px;}" & vbCrLf & _
                        "table.bodyStyle td.header {" & vbCrLf & _
                        "font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;}" & vbCrLf & _
                        "table.bodyStyle td {" & vbCrLf & _
                        "font-family:Arial;font-size:8pt;mso-number-format:\@;" & vbCrLf & _
                        "}" & vbCrLf
                AddHTML = "@media print {thead {display: table-header-group;}}" & vbCrLf
                AddHTML = "p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}"
                AddHTML = "</style>" & vbCrLf
                AddHTML = "</head><body>"
                '*************BEGIN MAIN TABLE********************************
                AddHTML = "<table width = ""100%"" border = ""0"">"
                '*************BEGIN HEADER****************************************
                AddHTML = "<tr><td><table width=""100%"" class=""bodystyle"" " & _
                        "cellspacing=""0"" cellpadding=""2"" border=""0""" & ">"
                ' Matches the two columns of the Successful table (a blank indent cell plus the
                ' violation number).
                Dim colspan As Integer = 2
                AddHTML = "<thead>"
                AddHTML = "<tr><th class=""header"" " & _
                        "align=""center"" colspan=""" & colspan.ToString & """>" & _
                        ReportTitle & "</th></tr>"
                AddHTML = "<tr><th class=""header"" " & _
                         "align=""center"" colspan=""" & colspan.ToString & """>" & _
                         Date.Today.ToString("MM/dd/yyyy") & "</th></tr>"
                AddHTML = "<tr><th class=""header"" " & _
                         "align=""center"" colspan=""" & "2" & """>" & "&nbsp;" & "</th></tr>"
                AddHTML = "</thead>"
                AddHTML = "</table></td></tr>"
                ' Emitted only when RunReport found at least one violation whose advance
                ' succeeded.
                If mHasSuccessful = True Then
                    AddHTML = "<tr><td><table width=""100%"" class=""bodystyle"" " & _
                            "cellspacing=""0"" cellpadding=""2"" border=""0""" & ">"
                    AddHTML = "<thead>"
                    AddHTML = "<tr>"
                    AddHTML = "<th align=""left"">Successful:</th>"
                    AddHTML = "<th>&nbsp;</th>"
                    AddHTML = "</tr>"
                    AddHTML = "</thead>"
                    ' Each successful violation becomes one row: an empty indent cell followed by
                    ' its number.
                    For Each item As Violation In mViolations.FindAll(Function(c As Violation) c.AdvResults.Successful)
                        AddHTML = "<tr>"
                        AddHTML = "<td>&nbsp;</td>"
                        AddHTML = "<td>" & item.ViolationNumber & "</td>"
                        AddHTML = "</tr>"
                    Next
                    AddHTML = "</table></td></tr>"

                End If
                ' Emitted only when RunReport found at least one violation whose advance did not
                ' succeed; this table has three columns.
                If mHasFailures = True Then
                    AddHTML = "<tr><td><table width=""100%"" class=""bodystyle"" " & _
                           "cellspacing=""0"" cellpadding=""2"" border=""0""" & ">"
                    AddHTML = "<thead>"
                    AddHTML = "<tr>"
                    AddHTML = "<th align=""left"">Failures:</th>"
                    AddHTML = "<th align=""left"">Violation Number:</th>"
                    AddHTML = "<th align=""left"">Error:</th>"
                    AddHTML = "</tr>"
                    AddHTML = "</thead>"
                    ' Each failed violation produces a number row followed by its error rows; for
                    ' example, a failure carrying two errors produces three rows in total.
                    For Each item As Violation In mViolations.FindAll(Function(c As Violation) Not c.AdvResults.Successful)
                        AddHTML = "<tr>"
                        AddHTML = "<td>&nbsp;</td>"
                        AddHTML = "<td align=""left"">" & item.ViolationNumber & "</td>"
                        AddHTML = "<td>&nbsp;</td>"
                        AddHTML = "</tr>"
                        'Add error to outcome
                        If item.AdvResults.Errors.Count > 0 Then
                            For Each strError As String In item.AdvResults.Errors
                                AddHTML = "<tr>"
                                AddHTML = "<td>&nbsp;</td>"
                                AddHTML = "<td>&nbsp;</td>"
                                AddHTML = "<td align=""left"">" & strError & "</td>"
                                AddHTML = "</tr>"
                            Next
                        Else
                            ' An empty error list still gets one row, so every failure shows some
                            ' reason.
                            AddHTML = "<tr>"
                            AddHTML = "<td>&nbsp;</td>"
                            AddHTML = "<td>&nbsp;</td>"
                            AddHTML = "<td align=""left"">Generic Error</td>"
                            AddHTML = "</tr>"
                        End If
                    Next
                    AddHTML = "</table></td></tr>"
                End If


                AddHTML = "</table>"
                AddHTML = "</body></html>"

            Catch ex As Exception
                erMsg = ex.ToString
                Return False
            End Try

            Return True
        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(currentMethod, logEx)
            Throw
        Finally
            ' Runs on every exit path, including the early False returns, so elapsed time is
            ' always logged.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(currentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Entry point: validates input, sets the section flags, renders, then closes the output
    ''' stream. Returns False with erMsg set on an empty list or on a rendering failure.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Dim currentMethod As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(currentMethod, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                ' An empty list stops the run with "No data." and no HTML is produced; a null list
                ' throws here, and the catch below turns that into erMsg.
                If mViolations.Count > 0 Then
                    ReportTitle = "Mass Advance Report"
                    'Load Successful Items
                    If mViolations.Find(Function(c As Violation) c.AdvResults.Successful) IsNot Nothing Then
                        mHasSuccessful = True
                    End If
                    'Load Failure Items
                    If mViolations.Find(Function(c As Violation) Not c.AdvResults.Successful) IsNot Nothing Then
                        mHasFailures = True
                    End If
                    'run HTML Report
                    If Not RunHTMLReport(erMsg) Then
                        Return False
                    End If
                    ' Reached only after rendering succeeds; a failed render returns before the
                    ' stream is closed.
                    CloseStream()
                Else
                    erMsg = "No data."
                    Return False
                End If
            Catch ex As Exception
                erMsg = ex.ToString
                Return False
            End Try

            Return True
        Catch logEx As Exception
            LoggingService.MethodTimeLogger.Fault(currentMethod, logEx)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(currentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
End Class
