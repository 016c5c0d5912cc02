''' <summary>
''' Constants the HTML builders use: QUOTE is the double-quote character written around attribute
''' values; UNDEFINED is the xNullFunctions direction that reads a database value (0);
''' ReportHTMLHeader is the document type line.
''' </summary>
Public Module ReportTextConstants
    Public Const QUOTE As String = """"
    Public Const UNDEFINED As Integer = 0
    ''' <summary>The document type line each report's HTML starts with.</summary>
    Public Const ReportHTMLHeader As String = "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">"
End Module
