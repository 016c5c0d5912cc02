' Builds an HTML report listing each account whose open balance is positive, alongside its prepaid
' balance, for one client as of a given day. RunReport runs two stored procedures into mDS and
' merges them into a single "total" table, then calls RunHTMLReport, which reads that table and
' writes the page into mHTML. RunReport must therefore run first, and it also moves mASOfDate to
' 23:59:59 before querying. When a UserReportDefinition was supplied, no HTML is produced. The
' nested comparers order rows by unit and lot number or by parsed street address.
Imports System.Collections.Generic
Imports Reports.clsGeneral
Imports CommonClasses
Imports CaliberData
Imports AlmeVo
Imports System.Text
Imports System.Math
Imports System.Text.RegularExpressions
Imports Reports.Reports.CommonPostingCode

Public Class PrepaidAndAR
  Inherits CommonClasses.ReportBase

  ''' <summary>
  ''' Holds the two query results during RunReport; afterwards it holds only the merged table, which
  ''' is also named "total".
  ''' </summary>
  Private mDS As DataSet
  ''' <summary>
  ''' Date passed to both procedures and printed in the header; RunReport pushes it to the last
  ''' second of its day.
  ''' </summary>
  Private mASOfDate As System.DateTime
  ''' <summary>
  ''' Passed to both procedures as bit flags. The five-argument constructor forces both to True; the
  ''' other copies them from the definition.
  ''' </summary>
  Private mIncludePrior As Boolean = True
  Private mIncludeCurrent As Boolean = True

  Private mTotalCount As Integer = 0
  Private mTotalSum As Decimal = 0
  Private mCurrSum As Decimal = 0
  Private m30Sum As Decimal = 0
  Private m60Sum As Decimal = 0
  Private m90Sum As Decimal = 0

  Private mPostingCodeObjects As ArrayList
  ''' <summary>
  ''' When not Nothing, RunHTMLReport returns success without building any HTML.
  ''' </summary>
  Private mURD As UserReportDefinition


  Public Overrides ReadOnly Property ReportName() As String
    Get
      Return "PrepaidAndAR"
    End Get
  End Property

  ''' <summary>
  ''' Includes both prior and current owners and stores no definition, so RunReport ends by
  ''' producing HTML.
  ''' </summary>
  Public Sub New(ByVal _cp As ConnectionParameters,
                 ByVal iClientID As Integer,
                 ByVal sReportName As String,
                 ByVal sClientName As String,
                 ByVal dAsOfDate As Date)
    MyBase.New(_cp, AlmeVo.Enums.ReportTypes.AmountReceivable)

    ClientID = iClientID
    ReportTitle = sReportName
    ClientName = sClientName

    mIncludePrior = True
    mIncludeCurrent = True
    mASOfDate = dAsOfDate

  End Sub
  ''' <summary>
  ''' udr must not be Nothing, because its owner flags are read here; storing it makes RunHTMLReport
  ''' skip page generation.
  ''' </summary>
  Public Sub New(ByVal _cp As ConnectionParameters,
                 ByVal iClientID As Integer,
                 ByVal sReportName As String,
                 ByVal sClientName As String,
                 ByVal dAsOfDate As Date,
                 ByVal udr As UserReportDefinition,
                 ByVal byCostCenter As Boolean)
    MyBase.New(_cp, AlmeVo.Enums.ReportTypes.AmountReceivable)

    ClientID = iClientID
    ReportTitle = sReportName
    ClientName = sClientName
    mASOfDate = dAsOfDate

    mURD = udr
    mIncludePrior = udr.IncludePriorOwners
    mIncludeCurrent = udr.IncludeCurrentOwners
  End Sub

  ''' <summary>
  ''' The inner Try turns any failure into erMsg plus a False result. The Finally block logs the
  ''' elapsed time on every exit path, including early returns.
  ''' </summary>
  Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
    LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, "Shared.Report Execution", True)
    Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew

    Try
      Try

        Dim SQL As String = ""

        'set asofdate to entire day
        mASOfDate = New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59)
        ' A fresh DataSet on every run keeps tables from an earlier run from colliding with the
        ' new "total" and "prepaid" fills.
        mDS = New DataSet
        'fill with main recordset
        SQL = "EXEC [GetLateClientOpenBalancesByTAcct] " &
              xNullFunctions.iNull(ClientID, 0, True) & "," &
              xNullFunctions.bNull(mIncludePrior, 1, True) & "," &
              xNullFunctions.bNull(mIncludeCurrent, 1, True) & "," &
              xNullFunctions.dNull(mASOfDate, 1) & ", " &
              xNullFunctions.bNull(False, 1, True)
        ' The open-balance procedure is called with ClientID, the prior flag, the current flag,
        ' the date and a constant False, and its rows are loaded as "total".
        If Not DT.SelectFill(SQL, "total", mDS, erMsg) Then
          Return False
        End If

        ' This procedure takes the current-owner flag before the prior-owner flag, the reverse of
        ' the first call, so keep this order when editing either call.
        SQL = "EXEC  [GetPrepaidAccountBalances] " & xNullFunctions.iNull(ClientID, 0, True) & ", " & xNullFunctions.bNull(
          mIncludeCurrent, 1, True) & "," & xNullFunctions.bNull(mIncludePrior, 1, True) & "," & xNullFunctions.dNull(mASOfDate, 1)

        If Not DT.SelectFill(SQL, "prepaid", mDS, erMsg) Then
          Return False
        End If

        'join these tables together
        mDS.Tables("total").Columns.Add("PrepaidBalance", GetType(Decimal))
        ' PrepaidBalance is added before Clone so the cloned schema carries the column as well.
        Dim newTab As DataTable
        newTab = mDS.Tables("total").Clone
        Dim dr1, dr2 As DataRow
        ' For each open-balance row, only the first prepaid row with a nonzero Balance and the
        ' same UnitAccountID is kept. For example, matches with balances 0 and -50 yield -50. A
        ' row with no nonzero match is never copied and drops out of the report.
        For Each dr1 In mDS.Tables("total").Rows
          Dim arr() As DataRow = mDS.Tables("prepaid").Select("Balance <> 0 AND UnitAccountID = " & xNullFunctions.iNull(dr1("UnitAccountID"), 1, True))

          For i As Integer = 0 To arr.Length - 1
            dr2 = arr(i)
            dr1("PrepaidBalance") = dr2("Balance")

            ' ItemArray copies the row's values, so the new row belongs to newTab rather than the
            ' original table.
            newTab.Rows.Add(dr1.ItemArray)
            newTab.Rows(newTab.Rows.Count - 1).Item("PrepaidBalance") = dr2("Balance")

            Exit For
          Next
        Next

        ' Both source tables are discarded, and the merged table is put under the name "total",
        ' which RunHTMLReport looks up.
        mDS.Tables.Clear()
        mDS.Tables.Add(newTab)
        newTab.TableName = "total"
        'execute main 
        If Not RunHTMLReport(erMsg) Then Return False


      Catch ex As Exception
        erMsg = ex.Message
        Return False
      End Try
      Return True

    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds,
                                          "Shared.Report Execution")
    End Try
  End Function

  ''' <summary>
  ''' Builds an XHTML page in a StringBuilder and assigns it to mHTML only after the whole page has
  ''' been built; on an exception erMsg is set and mHTML keeps its previous value.
  ''' </summary>
  Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
    LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, "Shared.Report Execution", True)
    Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew

    Try
      ' Report definitions are handled by other code, so this path succeeds without touching
      ' mHTML.
      If mURD IsNot Nothing Then
        Return True
      End If

      Try
        Dim sb As StringBuilder = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")

        sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
        sb.Append("<head><title>")
        ' Client name and title come from callers, so they are HTML-encoded before insertion; the
        ' date and currency text is not.
        sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
        sb.Append("</title>")

        ' fPrint hides the elements with ids lPrint and lClose, prints, then shows them again so
        ' they stay out of the printout.
        sb.Append("<script language=""javascript"" type=""text/javascript""> ")
        sb.Append("function fPrint()")
        sb.Append("{")
        sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
        sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
        sb.Append(" window.print();")
        sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
        sb.Append(" document.all.lClose.style.visibility = ""visible"";")
        sb.Append("}")
        sb.Append("</script> </head><body>")
        sb.Append("<style type=""text/css"">")
        sb.Append("table.bodyStyle {")
        sb.Append(vbCrLf)
        sb.Append("background-color: white;")
        sb.Append(vbCrLf)
        sb.Append("cellpadding:0;cellspacing:0;")
        sb.Append("}")
        sb.Append(vbCrLf)
        sb.Append("table.bodyStyle th {")
        sb.Append(vbCrLf)
        sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
        sb.Append("cellpadding:0;cellspacing:0;")
        sb.Append("border-style:groove;")
        sb.Append(vbCrLf)
        sb.Append("border-bottom-width:2px;")
        sb.Append(vbCrLf)
        sb.Append("border-top-width:0px;")
        sb.Append(vbCrLf)
        sb.Append("border-right-width:0px;")
        sb.Append(vbCrLf)
        sb.Append("border-left-width:0px;}")
        sb.Append(vbCrLf)
        sb.Append("table.bodyStyle td.header {")
        sb.Append(vbCrLf)
        sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
        sb.Append("}")
        sb.Append(vbCrLf)
        sb.Append("table.bodyStyle td {")
        sb.Append(vbCrLf)
        sb.Append("font-family:Arial;font-size:8pt;")
        sb.Append("mso-number-format:\@;") 'force text format
        sb.Append(vbCrLf)
        sb.Append("}")
        sb.Append("table.bodyStyle td.total {")
        sb.Append(vbCrLf)
        sb.Append("font-family:Arial;font-size:8pt;")
        sb.Append("cellpadding:0;")
        sb.Append("border-style:groove;")
        sb.Append(vbCrLf)
        sb.Append("border-bottom-width:0px;")
        sb.Append(vbCrLf)
        sb.Append("border-top-width:1px;")
        sb.Append(vbCrLf)
        sb.Append("border-right-width:0px;")
        sb.Append(vbCrLf)
        sb.Append("border-left-width:0px;}")

        ' Makes the thead block (client, title, date and column headings) repeat at the top of
        ' each printed page.
        sb.Append("@media print {")
        sb.Append("thead {display: table-header-group;}")
        sb.Append("}")

        sb.Append(vbCrLf)

        sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
        sb.Append("</style>")

        sb.Append(vbCrLf)
        sb.Append("<table width = ""100%"" border = ""0"">")

        sb.Append(vbCrLf)
        sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
        sb.Append("<thead>")

        sb.Append("<tr><td class=""header"" colspan=""9"">")
        sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
        sb.Append("</td></tr>")

        sb.Append("<tr><td class=""header"" colspan=""9"">")
        sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
        sb.Append("</td></tr>")

        ' Only the date part is shown, even though mASOfDate carries 23:59:59.
        sb.Append("<tr><td class=""header"" colspan=""9"">Period Through: ")
        sb.Append(mASOfDate.ToShortDateString)
        sb.Append("</td></tr>")

        sb.Append("<tr><td>&nbsp;</td></tr>")
        sb.Append("<tr>")
        sb.Append("<th align=""left"">Unit</th>")
        sb.Append("<th align=""left"">Account Number</th>")
        sb.Append("<th align=""left"">Homeowner</th>")
        sb.Append("<th align=""left"">Address</th>")

        sb.Append("<th align=""right"">Total Due</th>")
        sb.Append("<th align=""right"">Total Prepaid</th>")
        sb.Append("</tr>")
        sb.Append("</thead>")

        ' show detailed Unit Assessments
        Dim totalnum As Decimal = 0
        ' Totals cover only the rows printed below. Prepaid amounts are summed as absolute values,
        ' so -50 and -20 add up to 70.
        Dim prepaidnum As Decimal = 0
        Dim dr As DataRow

        ' An empty filter selects every row, here sorted by Balance from largest to smallest.
        For Each dr In mDS.Tables("total").Select("", "Balance DESC")
          ' Rows with zero or negative balance are skipped entirely, so their prepaid amounts are
          ' left out of the totals too.
          If xNullFunctions.decNull(dr("balance")) > 0 Then
            totalnum += xNullFunctions.decNull(dr("balance"))
            prepaidnum += Abs(xNullFunctions.decNull(dr("prepaidbalance")))
            sb.Append("<tr>")
            Dim strV As String = ""
            ' The Unit column falls back to LotNumber when UnitNumber is empty, and a resulting
            ' "0" is shown blank.
            If xNullFunctions.sNull(dr("UnitNumber")) = "" Then
              strV = xNullFunctions.sNull(dr("LotNumber"))
            Else
              strV = xNullFunctions.sNull(dr("UnitNumber"))
            End If
            If strV = "0" Then
              strV = ""
            End If
            sb.Append("<td>")
            sb.Append(System.Net.WebUtility.HtmlEncode(strV))
            sb.Append("</td>")
            Dim acct As String = ""

            ' The Contains check lets this run when the procedure returns no PriorOwner column; a
            ' true flag prefixes the account with " * ".
            acct = xNullFunctions.sNull(dr("AccountNumber"))

            'Prior Owner Indicator
            If dr.Table.Columns.Contains("PriorOwner") AndAlso xNullFunctions.bNull(dr("PriorOwner"), 0, True) = True Then
              acct = " * " & xNullFunctions.sNull(dr("AccountNumber"))
            End If

            sb.Append("<td>")
            sb.Append(System.Net.WebUtility.HtmlEncode(acct))
            sb.Append("</td>")

            sb.Append("<td>")
            sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("DisplayName"))))
            sb.Append("</td>")

            sb.Append("<td>")
            sb.Append(System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(dr("Address1"))))
            sb.Append("</td>")

            sb.Append("<td align=""right"">")
            ' Zero amounts render as empty cells. Balances reaching here are always positive, so
            ' this cell is always formatted.
            sb.Append(IIf(xNullFunctions.decNull(dr("balance")) <> 0,
                          FormatCurrency(xNullFunctions.decNull(dr("balance"))), ""))
            sb.Append("</td>")
            sb.Append("<td align=""right"">")
            ' Prepaid is shown as its absolute value, so a stored -50 prints as a positive
            ' currency amount.
            sb.Append(IIf(xNullFunctions.decNull(dr("PrepaidBalance")) <> 0, FormatCurrency(Abs(xNullFunctions.decNull(
                                                                                                           dr("PrepaidBalance"))
                                                                                                     )), ""))
            sb.Append("</td>")
            sb.Append("</tr>")

          End If
        Next

        sb.Append("<tr><td>&nbsp;</td></tr>")

        ' Write the total line.
        sb.Append("<tr>")
        ' The label spans the four text columns so the two sums line up under Total Due and Total
        ' Prepaid.
        sb.Append("<td colspan=""4"" align=""right""><b>Totals:</b></td>")
        sb.Append("<td class=""total"" align=""right"">")
        sb.Append(FormatCurrency(totalnum))
        sb.Append("</td>")
        sb.Append("<td class=""total"" align=""right"">")
        sb.Append(FormatCurrency(prepaidnum))
        sb.Append("</td>")
        sb.Append("</tr>")

        sb.Append("<tr><td>&nbsp;</td></tr>")

        Dim totalArr As New ArrayList
        For i As Integer = 0 To 4
          totalArr.Add(0D)
        Next

        ' Closes the inner table, its wrapping cell and row, and then the outer layout table
        ' opened before the thead.
        sb.Append("</td></tr></table>")
        sb.Append("</table>")

        sb.Append(vbCrLf)
        sb.Append("</body></html>")

        mHTML = sb.ToString

      Catch ex As Exception
        erMsg = ex.Message
        Return False
      End Try
      Return True

    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds,
                                          "Shared.Report Execution")
    End Try
  End Function

  Private Function GetAddress(ByVal dr As DataRow) As String
    Dim ret As String = ""
    If xNullFunctions.sNull(dr("Address1")) <> "" Then
      ret = ret & xNullFunctions.sNull(dr("Address1"))
    End If

    If xNullFunctions.sNull(dr("Address1")) <> "" Then
      ret = ret & IIf(ret = "", "", " ") & xNullFunctions.sNull(
        dr("Address1"))
    End If

    Return ret

  End Function

#Region "Sort Classes"
  ''' <summary>
  ''' Orders unit rows by unit number ascending through DataCore.Units.Sorter and falls back to lot
  ''' number ascending when unit numbers compare equal.
  ''' </summary>
  Public Class UnitNumberSorter
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
      ' compares two units by unit number, then lot number

      Dim ret As Integer = 0
      'compare values
      ret = (New DataCore.Units.Sorter(DataCore.Units.Sorter.SortColumns.UnitNumber,
                  DataCore.Units.Sorter.SortDirections.ASC, False)).Compare(x, y)
      If ret = 0 Then
        ret = (New DataCore.Units.Sorter(DataCore.Units.Sorter.SortColumns.LotNumber,
                  DataCore.Units.Sorter.SortDirections.ASC, False)).Compare(x, y)
      End If

      Return ret
    End Function
  End Class

  ''' <summary>
  ''' Orders rows by their Address1 value: street name first, then direction, then house number
  ''' compared as an integer. Passing False to the constructor reverses the order.
  ''' </summary>
  Public Class AddressSorter
    Implements IComparer

    Private mASC As Boolean = True
    Public Enum LastSortTypes
      UnitNumber = 0
      LotNumber = 1
      None = 2
    End Enum

    Public Sub New(ByVal asc As Boolean)
      mASC = asc
    End Sub

    ''' <summary>
    ''' Each address is parsed by the same regex. For "123 Main St", the lazy Dir group grows until
    ''' a space follows, giving Dir "Main" and StreetName "St". "Main" is not a direction, so it is
    ''' folded back, leaving StreetName "Main St" and Dir "".
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
      'Compares Addresses - puts leading numbers together, then compares street name

      Dim ret As Integer = 0
      Dim lowerBound As Integer = 0 'x is the lowerbound of the range
      Dim upperBound As Integer = 0 'y is the upper bound of the range

      Dim xStreetName As String = ""
      Dim xDir As String = ""
      Dim yStreetName As String = ""
      Dim yDir As String = ""

      Dim m = Regex.Match(x("Address1"), "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")

      ' Holds x's house number, which is used only as the final tie-breaker.
      lowerBound = CType(xNullFunctions.iNull(m.Groups("StreetNum").Value, 0, True), Integer)
      xDir = m.Groups("Dir").Value
      xStreetName = m.Groups("StreetName").Value
      ' A recognised compass token, such as "N" in "5 N Oak Rd", stays as the direction. Any other
      ' token is prefixed back onto the street name.
      Select Case xDir.Trim.ToLower
        Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
        Case Else
          xStreetName = xDir & " " & xStreetName
          xDir = ""
      End Select


      ' Same parsing for y, whose house number goes into upperBound.
      m = Regex.Match(y("Address1"), "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")

      upperBound = CType(xNullFunctions.iNull(m.Groups("StreetNum").Value, 0, True), Integer)
      yDir = m.Groups("Dir").Value
      yStreetName = m.Groups("StreetName").Value
      Select Case yDir.Trim.ToLower
        Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
        Case Else
          yStreetName = yDir & " " & yStreetName
          yDir = ""
      End Select

      ' String.Compare here is case-sensitive and culture-aware. Direction is compared only when
      ' street names are equal.
      ret = String.Compare(xStreetName, yStreetName)

      If ret = 0 Then

        ret = String.Compare(xDir, yDir)


        If ret = 0 Then
          ' House numbers compare as integers, so "9 Main St" sorts before "10 Main St", which a
          ' plain string comparison would reverse.
          If lowerBound > upperBound Then
            ret = 1
          ElseIf lowerBound < upperBound Then
            ret = -1
          Else
            ret = 0
          End If
        End If

      End If

      ' Descending order negates the result, so 1 becomes -1 and ties stay 0.
      If mASC Then
        Return ret
      Else
        Return ret * -1
      End If


    End Function

  End Class
#End Region

End Class
