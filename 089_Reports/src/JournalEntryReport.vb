' RunHTMLReport reads the grid once through GetGridLines and writes the client and title rows.
' AppendSection then writes the posting-date block. When mAutoReverse is set, a second block is
' built from the same lines by GetReversalLines. All blocks share one five-column table, so every
' header and total row spans or fills five cells. Failures return False with the exception's
' message in erMsg.
Imports System.Text

''' <summary>
''' The journal entry listing: the rows of the entry grid (General Ledger Account, Debit, Credit,
''' Description, Cost Center) under the client and posting date, with debit and credit totals.
''' With auto-reverse on, the reversing entries follow, dated the reverse date: the posted reversal
''' list where the list constructor gave one, else the grid rows with debit and credit swapped.
''' </summary>
Partial Public Class JournalEntryReport

    ''' <summary>
    ''' One normalized entry row. Its strings default to empty, and GLID is the key a posted
    ''' reversal uses to find its grid row.
    ''' </summary>
    Private Class EntryLine
        Public Account As String = ""
        Public Debit As Decimal
        Public Credit As Decimal
        Public Description As String = ""
        Public CostCenter As String = ""
        Public GLID As Integer
    End Class

    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Try
            ' The reversing section is built from this same list, so a row dropped here is absent
            ' from both sections.
            Dim lines As List(Of EntryLine) = GetGridLines()
            Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml""><head><title>").Append(Net.WebUtility.HtmlEncode(ReportTitle)).Append("</title>")
            sb.Append("<style type=""text/css"">table.bodyStyle td, table.bodyStyle th {font-family:Arial;font-size:8pt;} td.header {font-family:Arial;font-size:10pt;font-weight:bold;text-align:center;} td.total {border-top:1px solid black;font-weight:bold;}</style></head><body>")
            sb.Append("<table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")
            sb.Append("<tr><td class=""header"" colspan=""5"">").Append(Net.WebUtility.HtmlEncode(ClientName)).Append("</td></tr>")
            sb.Append("<tr><td class=""header"" colspan=""5"">").Append(Net.WebUtility.HtmlEncode(ReportTitle)).Append("</td></tr>")
            AppendSection(sb, "Posting Date: " & mPostingDate.ToShortDateString, lines)
            If mAutoReverse Then
                AppendSection(sb, "Reversing Entries - Posting Date: " & mReverseDate.ToShortDateString, GetReversalLines(lines))
            End If
            sb.Append("</table></body></html>")
            mHTML = sb.ToString
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>The entry rows of the grid the report was made from; rows with no account and no amount are left out.</summary>
    Private Function GetGridLines() As List(Of EntryLine)
        Dim lines As New List(Of EntryLine)
        ' With the Microsoft version the DataGridView mDG is read by column name. Otherwise mGV is
        ' read by row index from 0 to RowCount - 1.
        If mVersion = ReportVersion.Microsoft Then
            If mDG Is Nothing Then Return lines
            For Each row As DataGridViewRow In mDG.Rows
                ' The grid's blank new-row placeholder would otherwise add an empty line.
                If row.IsNewRow Then Continue For
                ' A column the grid lacks reads as Nothing, so a grid without, say, "Cost Center"
                ' still yields lines.
                Dim cell = Function(name As String) As Object
                               Return If(mDG.Columns.Contains(name), row.Cells(name).Value, Nothing)
                           End Function
                AddLine(lines, cell("General Ledger Account"), cell("Debit"), cell("Credit"), cell("Description"), cell("Cost Center"), cell("GLID"))
            Next
        ElseIf mGV IsNot Nothing Then
            For i As Integer = 0 To mGV.RowCount - 1
                AddLine(lines, mGV.GetRowCellValue(i, "General Ledger Account"), mGV.GetRowCellValue(i, "Debit"), mGV.GetRowCellValue(i, "Credit"),
                        mGV.GetRowCellValue(i, "Description"), mGV.GetRowCellValue(i, "Cost Center"), mGV.GetRowCellValue(i, "GLID"))
            Next
        End If
        Return lines
    End Function

    Private Shared Sub AddLine(lines As List(Of EntryLine), account As Object, debit As Object, credit As Object, description As Object, costCenter As Object, glID As Object)
        Dim l As New EntryLine With {
            .Account = AlmeVo.xNullFunctions.sNull(account),
            .Debit = AlmeVo.xNullFunctions.decNull(debit),
            .Credit = AlmeVo.xNullFunctions.decNull(credit),
            .Description = AlmeVo.xNullFunctions.sNull(description),
            .CostCenter = AlmeVo.xNullFunctions.sNull(costCenter),
            .GLID = AlmeVo.xNullFunctions.iNull(glID)}
        ' A row with a blank account and zero debit and credit is dropped. A blank account with a
        ' debit of 50 is kept.
        If l.Account.Trim = "" AndAlso l.Debit = 0 AndAlso l.Credit = 0 Then Return
        lines.Add(l)
    End Sub

    ''' <summary>
    ''' The reversing entries: from the posted reversal list (accounts named as in the grid row of
    ''' the same GL account), or else each grid line with its debit and credit swapped.
    ''' </summary>
    Private Function GetReversalLines(lines As List(Of EntryLine)) As List(Of EntryLine)
        Dim result As New List(Of EntryLine)
        ' The posted list is used only in the Lists version and only when it exists. Every other
        ' case mirrors the grid lines.
        If mVersion = ReportVersion.Lists AndAlso mGLReversals IsNot Nothing Then
            For Each e As CaliberData.GeneralLedgerEntry In mGLReversals
                ' The GLID <> 0 test stops a grid line whose GLID read as 0 from matching an entry
                ' whose AccountID is 0.
                Dim match As EntryLine = lines.Find(Function(l) l.GLID = e.AccountID AndAlso l.GLID <> 0)
                ' The side comes from e.Debit: an Amount of 100 with Debit True gives debit 100
                ' and credit 0. With no matching row, the account shows the AccountID number and
                ' the cost center is blank.
                result.Add(New EntryLine With {
                    .Account = If(match Is Nothing, e.AccountID.ToString, match.Account),
                    .Debit = If(e.Debit, e.Amount, 0D), .Credit = If(e.Debit, 0D, e.Amount),
                    .Description = If(e.Description, ""), .CostCenter = If(match Is Nothing, "", match.CostCenter), .GLID = e.AccountID})
            Next
        Else
            For Each l As EntryLine In lines
                ' A line of debit 200 and credit 0 becomes debit 0 and credit 200, so the
                ' section's two totals trade places.
                result.Add(New EntryLine With {.Account = l.Account, .Debit = l.Credit, .Credit = l.Debit, .Description = l.Description, .CostCenter = l.CostCenter, .GLID = l.GLID})
            Next
        End If
        Return result
    End Function

    Private Shared Sub AppendSection(sb As StringBuilder, heading As String, lines As List(Of EntryLine))
        sb.Append("<tr><td class=""header"" colspan=""5"">").Append(Net.WebUtility.HtmlEncode(heading)).Append("</td></tr>")
        sb.Append("<tr><th align=""left"">General Ledger Account</th><th align=""right"">Debit</th><th align=""right"">Credit</th><th align=""left"">Description</th><th align=""left"">Cost Center</th></tr>")
        Dim totalDebit As Decimal = 0, totalCredit As Decimal = 0
        For Each l As EntryLine In lines
            sb.Append("<tr><td>").Append(Net.WebUtility.HtmlEncode(l.Account)).Append("</td>")
            ' A zero amount shows as a blank cell rather than a formatted zero.
            sb.Append("<td align=""right"">").Append(If(l.Debit = 0, "&nbsp;", FormatCurrency(l.Debit))).Append("</td>")
            sb.Append("<td align=""right"">").Append(If(l.Credit = 0, "&nbsp;", FormatCurrency(l.Credit))).Append("</td>")
            sb.Append("<td>").Append(Net.WebUtility.HtmlEncode(l.Description)).Append("</td>")
            sb.Append("<td>").Append(Net.WebUtility.HtmlEncode(l.CostCenter)).Append("</td></tr>")
            totalDebit += l.Debit
            totalCredit += l.Credit
        Next
        ' The totals sum the lines of this section only. "Total:" sits in the account column, and
        ' a spanning empty cell fills the last two columns.
        sb.Append("<tr><td class=""total"" align=""right"">Total:</td><td class=""total"" align=""right"">").Append(FormatCurrency(totalDebit))
        sb.Append("</td><td class=""total"" align=""right"">").Append(FormatCurrency(totalCredit)).Append("</td><td colspan=""2"">&nbsp;</td></tr>")
    End Sub
End Class
