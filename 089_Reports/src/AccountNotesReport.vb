' The constructor only stores the column list, dataset and table name; all work happens in
' RunHTMLReport, which RunReport calls. RunHTMLReport builds the whole page in one StringBuilder:
' a head with print styles, a title row spanning every chosen column, one header cell for each
' column, then one row for each shown note. Every text taken from the data is HTML-encoded. The
' finished page goes to mHTML only on success; any failure returns False with its message in
' erMsg.
Imports System.Text
Imports CommonClasses

''' <summary>
''' The account notes list (005 frmSelectAccountNotesReportOptions): one row for each note of the
''' table named tableName whose Display column is True (all rows when there is no such column),
''' showing the chosen columns in their order. A column is read from the data column of its name,
''' or of its name without spaces ("Note Date" reads NoteDate). Only the columns in WrapColumn wrap
''' their text; with UseAltColors every second row is shaded.
''' </summary>
Public Class AccountNotesReport
    Inherits ReportBase

    ''' <summary>
    ''' The order of this list gives the order of both the header cells and each row's cells, and
    ''' its count sets the colspan of the title row.
    ''' </summary>
    Private ReadOnly mColumns As List(Of String)
    Private ReadOnly mDS As DataSet
    Private ReadOnly mTableName As String

    ''' <summary>
    ''' Entries are matched against the column's display name with a case-sensitive Contains. "Note
    ''' Date" makes that column wrap, but "NoteDate" does not, even when that is the data column it
    ''' reads.
    ''' </summary>
    Public Property WrapColumn As New List(Of String)
    Public Property UseAltColors As Boolean

    Public Sub New(_cp As CaliberData.ConnectionParameters, columns As List(Of String), ds As DataSet, tableName As String)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.AccountNotesReport)
        mColumns = columns
        mDS = ds
        mTableName = tableName
        ReportTitle = "Account Notes Report"
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return Functions.FilterFilename(ReportTitle)
        End Get
    End Property

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Return RunHTMLReport(erMsg)
    End Function

    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Try
            ' DataSet.Tables(name) returns Nothing for an unknown name, so a missing table gives a
            ' message rather than an exception.
            Dim table As DataTable = mDS.Tables(mTableName)
            If table Is Nothing Then
                erMsg = "No notes were loaded."
                Return False
            End If

            Dim sb As New StringBuilder("<html><head><title>")
            sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
            sb.Append("</title><style type=""text/css"">table.bodyStyle th {font-family:Arial;font-size:8pt;font-weight:bold;text-align:left;border-bottom:2px groove;} ")
            sb.Append("table.bodyStyle td {font-family:Arial;font-size:8pt;vertical-align:top;} td.header {font-size:10pt;font-weight:bold;text-align:center;} ")
            ' Showing thead as a table-header-group repeats the title and header rows at the top
            ' of each printed page.
            sb.Append("tr.alt {background-color:#EEEEEE;} @media print {thead {display: table-header-group;}}</style></head><body>")
            sb.Append("<table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0""><thead><tr><td class=""header"" colspan=""")
            sb.Append(mColumns.Count)
            sb.Append(""">")
            sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
            sb.Append("</td></tr><tr>")
            For Each col As String In mColumns
                sb.Append("<th>").Append(System.Net.WebUtility.HtmlEncode(col)).Append("</th>")
            Next
            sb.Append("</tr></thead>")

            Dim showAll As Boolean = Not table.Columns.Contains("Display")
            Dim rowIndex As Integer = 0
            For Each dr As DataRow In table.Rows
                ' Rows whose Display value does not read as True are skipped before rowIndex
                ' moves, so the shading alternates among the shown rows only.
                If Not showAll AndAlso Not AlmeVo.xNullFunctions.bNull(dr("Display"), 0, True) Then Continue For
                ' The first shown row (index 0) is plain, the second (index 1) is shaded, the
                ' third is plain, and so on.
                sb.Append(If(UseAltColors AndAlso rowIndex Mod 2 = 1, "<tr class=""alt"">", "<tr>"))
                For Each col As String In mColumns
                    ' "Note Date" reads column "Note Date" if the table has one, otherwise
                    ' "NoteDate". When neither exists the cell is left empty, so every row still
                    ' has one cell for each header.
                    Dim dataColumn As String = If(table.Columns.Contains(col), col, col.Replace(" ", ""))
                    Dim value As String = If(table.Columns.Contains(dataColumn), AlmeVo.xNullFunctions.sNull(dr(dataColumn), 0, True), "")
                    ' Cells are unwrapped by default.
                    sb.Append(If(WrapColumn.Contains(col), "<td>", "<td nowrap=""nowrap"">"))
                    sb.Append(System.Net.WebUtility.HtmlEncode(value))
                    sb.Append("</td>")
                Next
                sb.Append("</tr>")
                rowIndex += 1
            Next
            sb.Append("</table></body></html>")
            mHTML = sb.ToString()
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

End Class
