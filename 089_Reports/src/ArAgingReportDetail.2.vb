' Builds the whole HTML page for the accounts receivable aging detail report and stores it in
' AddHTML, returning False with the exception message in erMsg when building fails. When a user
' report definition (mURD) is present, its included columns, sort order and owner filters shape
' the page; otherwise a fixed eight-column layout is written. In both layouts each account in the
' "total" table with a positive balance gets a summary row, followed by its detail lines from the
' "current", "late30", "late60" and "late90" tables, matched on UnitAccountID. Bucket totals and
' the per-bucket account counts (countCurrent, count30, count60, count90) are gathered while rows
' are written. For that reason the totals row, the optional posting code summary and the count
' script must all come after the account loop.
Imports System.Data.SqlClient
Imports System.Net
Imports System.Text
Imports CommonClasses
Imports AlmeVo.xNullFunctions
Imports Microsoft.VisualBasic
Imports DataCore.Opt
Imports SharedObjects

Partial Public Class ArAgingReportDetail
  Inherits CommonClasses.ReportBase

#Region " Public and Private Methods and Functions "

#Region " Public and Private Methods and Functions "

#Region "Run Reports"

#Region "HTML"
  ''' <summary>
  ''' Returns True once the page is stored in AddHTML. Any exception in the inner Try returns False
  ''' with erMsg set, and CloseStream is called on both paths. The outer Try only adds timing and
  ''' fault logging, and rethrows whatever escapes the inner handler.
  ''' </summary>
  Public Overloads Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
    ' Logs entry first. The Finally block at the end pairs it with the elapsed milliseconds under
    ' the same category, whether the method returns or throws.
    LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
    Dim sw As Stopwatch = Stopwatch.StartNew()
    Try
      Dim sHTML As StringBuilder
      Dim decTotalBalance As Decimal
      Dim decTotal30day As Decimal
      Dim decTotal60day As Decimal
      Dim decTotal90day As Decimal
      Dim decTotalCurrent As Decimal
      Dim sSortColumn As String
      Dim bUnitSort As Boolean

      Dim rowSort() As DataRow
      Dim idpGroupColumn As UserReportDefinition.ColumnTypes

      Dim ucT As UserReportDefinition.URDCol

      Try

        sHTML = New StringBuilder
        ' The four counters are class fields, so they must be reset on every run; otherwise counts
        ' from an earlier run would carry over. Each one ends up holding the number of accounts
        ' that have at least one positive line in that bucket.
        countCurrent = 0
        count30 = 0
        count60 = 0
        count90 = 0
        If Not mURD Is Nothing Then
          ' Called before URDColumns1 is walked. The header, data, totals and summary rows below
          ' all walk that list in the same order, which is what keeps their cells lined up under
          ' one another.
          mURD.SortColumns()
          ' An empty report name leaves the ReportTitle already set on the class unchanged.
          If mURD.ReportName <> "" Then
            ReportTitle = mURD.ReportName
          End If

          sHTML.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
          sHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
          sHTML.Append("<head><title>")
          sHTML.Append(WebUtility.HtmlEncode(ReportTitle))
          sHTML.Append("</title>")
          ' fPrint hides the lPrint and lClose elements through document.all, prints the window
          ' and then makes them visible again.
          sHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
          sHTML.Append("function fPrint()")
          sHTML.Append("{")
          sHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
          sHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
          sHTML.Append(" window.print();")
          sHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
          sHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
          sHTML.Append("}")
          sHTML.Append("</script>")
          sHTML.Append("</head><body>")

          ' Style rules come from Functions.BuildStyleSection for this definition. Cells below
          ' carry class names built from column type names, either alone or prefixed with Amount,
          ' amounttotal or total.
          sHTML.Append(Functions.BuildStyleSection(mURD, True, 0))

          sHTML.Append("<table width = ""100%"" border = ""0"">")
          sHTML.Append(vbNewLine)
          sHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""4""  border=""0"">")
          sHTML.Append("<thead>")
          sHTML.Append("<tr><td class=""header"" colspan=""")
          ' Each title row spans VisibleColumnCount cells (the multiplier is 1), so it covers the
          ' full width of the column table below.
          sHTML.Append((mURD.VisibleColumnCount * 1).ToString)
          sHTML.Append(""">")
          sHTML.Append(WebUtility.HtmlEncode(ClientName))
          sHTML.Append("</td></tr>")
          sHTML.Append("<tr><td class=""header"" colspan=""")
          sHTML.Append((mURD.VisibleColumnCount * 1).ToString)
          sHTML.Append(""">")
          sHTML.Append(WebUtility.HtmlEncode(ReportTitle))
          sHTML.Append("</td></tr>")
          sHTML.Append("<tr><td class=""header"" colspan=""")
          sHTML.Append((mURD.VisibleColumnCount * 1).ToString)
          sHTML.Append(""">Period Through: ")
          ' ToShortDateString formats the date with the current culture.
          sHTML.Append(mAsOfDate.ToShortDateString)
          sHTML.Append("</td></tr>")
          sHTML.Append("<tr><td>&nbsp;</td></tr>")
          sHTML.Append("<tr>")

          ' tmpColumnTypes carries the last non-blank column type seen. A Blank column's header
          ' therefore takes the class of the included column before it, and a Blank column that
          ' comes first gets class Blank.
          Dim tmpColumnTypes As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
          For Each ucT In mURD.URDColumns1
            If ucT.Include = True Then
              If ucT.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                tmpColumnTypes = ucT.ColumnType
              Else
                ' This sets the property on the column object itself, so the spacer text stays on
                ' the definition after this call. DisplayName is written without HTML encoding,
                ' which is what lets &nbsp; render as a space.
                ucT.DisplayName = "&nbsp;"
              End If

              ' Each header shows its display name with the class held in tmpColumnTypes rather
              ' than its own type. Only the four bucket headers also get an empty span with a
              ' fixed id.
              Select Case ucT.ColumnType
                Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                  sHTML.Append("<th class=""" & tmpColumnTypes.ToString & """ align=""" & ucT.HeaderAlign & """>" & ucT.DisplayName & "<span id=""sCur""></span></th>")
                Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                  sHTML.Append("<th class=""" & tmpColumnTypes.ToString & """ align=""" & ucT.HeaderAlign & """>" & ucT.DisplayName & "<span id=""s30""></span></th>")
                Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                  sHTML.Append("<th class=""" & tmpColumnTypes.ToString & """ align=""" & ucT.HeaderAlign & """>" & ucT.DisplayName & "<span id=""s60""></span></th>")
                Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                  sHTML.Append("<th class=""" & tmpColumnTypes.ToString & """ align=""" & ucT.HeaderAlign & """>" & ucT.DisplayName & "<span id=""s90""></span></th>")
                Case Else
                  sHTML.Append("<th class=""" & tmpColumnTypes.ToString & """ align=""" & ucT.HeaderAlign & """>" & ucT.DisplayName & "</th>")
              End Select
            End If
          Next
          sHTML.Append("</tr>")
          sHTML.Append("</thead>")
          decTotalBalance = 0
          decTotal30day = 0
          decTotal60day = 0
          decTotal90day = 0
          decTotalCurrent = 0
          sSortColumn = ""
          bUnitSort = False

          ' Maps the chosen sort column to a column name in the "total" table. Aging bucket
          ' columns map to an empty string, so they get no sort expression. Unit number also gets
          ' none here and is sorted later through bUnitSort. Any column type not listed leaves
          ' sSortColumn empty.
          Select Case mURD.SortColumn
            Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
              sSortColumn = ""
            Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
              sSortColumn = ""
            Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
              sSortColumn = ""
            Case UserReportDefinition.ColumnTypes.ARAgingDetailAccountNumber
              sSortColumn = "AccountNumber"
            Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
              sSortColumn = ""
            Case UserReportDefinition.ColumnTypes.ARAgingDetailDisplayName
              sSortColumn = "displayname"
            Case UserReportDefinition.ColumnTypes.ARAgingDetailLastName1
              sSortColumn = "lastname1"
            Case UserReportDefinition.ColumnTypes.ARAgingDetailFirstName1
              sSortColumn = "firstname1"
            Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
              sSortColumn = "balance"
            Case UserReportDefinition.ColumnTypes.ARAgingDetailUnitNumber
              bUnitSort = True
              sSortColumn = ""
            Case UserReportDefinition.ColumnTypes.ARAgingDetailUnitAddress
              sSortColumn = "address1"
            Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
              sSortColumn = "postingcode"
            Case UserReportDefinition.ColumnTypes.ARAgingDetailDelinquencyStatus
              sSortColumn = "status"
            Case UserReportDefinition.ColumnTypes.ARAgingDetailbyPCAlternateStatus
              sSortColumn = "alt status"
            Case UserReportDefinition.ColumnTypes.GroupCode
              sSortColumn = "GroupCode"
            Case UserReportDefinition.ColumnTypes.GroupName
              sSortColumn = "GroupName"
          End Select

          ' A direction is added only for ASC or DESC; with neither, the expression has no
          ' direction and the DataTable sorts ascending. Example: TotalDue with DESC gives
          ' "balance DESC".
          If sSortColumn <> "" Then
            If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
              sSortColumn &= " ASC"
            ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
              sSortColumn &= " DESC"
            End If
          End If
          ' Default label column for the posting code summary. The summary code replaces it with
          ' the last included column that comes before the first amount column.
          idpGroupColumn = UserReportDefinition.ColumnTypes.ARAgingTransactionAccount

          ' Select with an empty filter returns every row of "total", ordered by sSortColumn when
          ' that is not empty.
          rowSort = mDS.Tables("total").Select("", sSortColumn)
          If bUnitSort = True Then
            ' Unit sorting is done in memory over the rows already selected. UnitLotNumberSorter
            ' gets True for ascending and False for any other sort order.
            System.Array.Sort(rowSort, New Sorters.UnitLotNumberSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
          End If
          tmpColumnTypes = UserReportDefinition.ColumnTypes.Blank
          ' ucLast is the column that holds each detail line's date and description and the Totals
          ' label. It is chosen once, on the first account row written, and kept for every later
          ' row.
          Dim ucLast As UserReportDefinition.URDCol = Nothing
          Dim colSpan As Integer = 0
          Dim bFound As Boolean = False
          Dim rowLevel1 As DataRow
          Dim rowLevel As DataRow
          For Each rowLevel1 In rowSort
            ' These flags are declared inside the loop, so they start False for each account. They
            ' make an account count at most once per bucket, however many lines it has.
            Dim bIsPriorOwnerTx As Boolean = False
            Dim bAddLate30 As Boolean = False
            Dim bAddLate60 As Boolean = False
            Dim bAddLate90 As Boolean = False
            Dim bAddCurrent As Boolean = False

            ' When "total" has no PriorOwner column, the row is treated as a current owner's
            ' account.
            If rowLevel1.Table.Columns.Contains("PriorOwner") Then bIsPriorOwnerTx = bNull(rowLevel1("PriorOwner"), 0, True)

            ' Keeps the row only if its owner kind is turned on in the definition: prior owners
            ' need IncludePriorOwners, and current owners need IncludeCurrentOwners. With both
            ' turned off, no account is written.
            If (bIsPriorOwnerTx = True And mURD.IncludePriorOwners = True) Or (bIsPriorOwnerTx = False And mURD.IncludeCurrentOwners = True) Then

              ' Only accounts with a positive balance are written. Accounts with a zero or credit
              ' balance are skipped whole, so their detail lines add nothing to the bucket totals
              ' or counts either.
              If decNull(rowLevel1("balance"), 0, True) > 0 Then
                decTotalBalance += decNull(rowLevel1("balance"), 0, True)
                If sNull(rowLevel1("UnitNumber"), 0, True) = "" Then
                  sNull(rowLevel1("LotNumber"), 0, True)
                Else
                  sNull(rowLevel1("UnitNumber"), 0, True)
                End If

                ' Account summary row: every included column gets exactly one cell, so the row has
                ' as many cells as the header.
                sHTML.Append("<tr>")
                For Each ucT In mURD.URDColumns1
                  If ucT.Include = True Then
                    Select Case ucT.ColumnType
                      Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                        sHTML.Append("<td class=""Amount" & ucT.ColumnType.ToString & """ align=""" & ucT.TextAlign & """>")
                        sHTML.Append(ucT.GetColumnValue(rowLevel1, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                        sHTML.Append("</td>")
                      Case UserReportDefinition.ColumnTypes.Blank
                        sHTML.Append("<td>&nbsp;</td>")
                      Case Else
                        If ucT.ColumnType = UserReportDefinition.ColumnTypes.GroupCode _
                          Or ucT.ColumnType = UserReportDefinition.ColumnTypes.GroupName _
                          Or ucT.ColumnType = UserReportDefinition.ColumnTypes.ARAgingMonitoringGroupCode _
                          Or ucT.ColumnType = UserReportDefinition.ColumnTypes.ARAgingMonitoringGroupName Then

                          ' Group code and group name columns are left empty on account rows.
                          sHTML.Append("<td class=""" & ucT.ColumnType.ToString & """ align=""" & ucT.TextAlign & """></td>")
                        Else
                          sHTML.Append("<td class=""" & ucT.ColumnType.ToString & """ align=""" & ucT.TextAlign & """>")
                          sHTML.Append(ucT.GetColumnValue(rowLevel1, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                          sHTML.Append("</td>")
                        End If
                    End Select
                    ' Picks the first included column whose type is one of these name-like types.
                    ' Because ucLast is never reset, every later row keeps this choice.
                    If ucLast Is Nothing Then
                      If ucT.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailAccountNumber Or _
                          ucT.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailDisplayName Or _
                          ucT.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailFirstName1 Or _
                          ucT.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailLastName1 Or _
                          ucT.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailUnitAddress Or _
                          ucT.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailDelinquencyStatus Or _
                          ucT.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailAlternateStatus Then
                        ucLast = ucT
                      End If
                    End If
                  End If
                Next
                sHTML.Append("</tr>")
                ' If no name-like column is included, the first included column takes the role.
                If ucLast Is Nothing Then
                  For Each ucT In mURD.URDColumns1
                    If ucT.Include = True Then
                      ucLast = ucT
                      Exit For
                    End If
                  Next
                End If

                ' Span of the description cell on current lines. It counts included columns from
                ' ucLast up to, but not including, the first CurrentDue or PostingCode column
                ' after it, so those cells stay visible. colSpan starts at 1 and counts ucLast
                ' too, hence the minus one. Example: AccountNumber, DisplayName, UnitAddress,
                ' TotalDue, CurrentDue with ucLast AccountNumber gives 1 + 4 = 5, minus 1 = 4.
                colSpan = 1
                bFound = False
                For Each ucT In mURD.URDColumns1
                  If ucT.Include = True Then
                    If ucT Is ucLast Then
                      bFound = True
                    End If
                    If bFound = True Then
                      Select Case ucT.ColumnType
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue, UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                          Exit For
                        Case Else
                          colSpan += 1
                      End Select
                    End If
                  End If
                Next
                ' Math.Max keeps the span at 1 or more when ucLast is itself a stop column.
                colSpan = Math.Max(1, colSpan - 1)

                'CURRENT
                For Each rowLevel In mDS.Tables("current").Select("UnitAccountID = " & iNull(rowLevel1("UnitAccountID"), 1, True))
                  ' Within a line, bFound means inside the span. After the ucLast cell, columns
                  ' write nothing until the bucket column or a PostingCode column turns it off
                  ' again.
                  bFound = False
                  Dim decBalance As Decimal = decNull(rowLevel("Balance"), 0, True)

                  ' Lines that are zero or negative are not printed, but they are still added to
                  ' decTotalCurrent after this block. Example: lines of 100 and -30 show one row
                  ' of 100 and add 70 to the current total.
                  If decBalance > 0 Then

                    ' bAddCurrent makes each account count once in countCurrent, however many
                    ' positive current lines it has.
                    If bAddCurrent = False Then
                      countCurrent += 1
                      bAddCurrent = True
                    End If
                    ' In the span example, the line row has a 4-wide cell covering AccountNumber
                    ' through TotalDue, then the amount under CurrentDue, then one filler cell for
                    ' each remaining column.
                    sHTML.Append("<tr>")
                    For Each ucT In mURD.URDColumns1
                      If ucT.Include = True Then
                        ' The spanned cell shows the posting date and the encoded description,
                        ' joined by a hyphen.
                        If ucT Is ucLast Then
                          sHTML.Append("<td colspan=""" & colSpan.ToString & """ class=""" & ucT.ColumnType.ToString & """ align=""" & ucT.TextAlign & """>")
                          sHTML.Append(CDate(dNull(rowLevel("PostingDate"), 0, True)).ToShortDateString)
                          sHTML.Append(" - ")
                          sHTML.Append(WebUtility.HtmlEncode(sNull(rowLevel("Description"), 0, True)))
                          sHTML.Append("</td>")
                          bFound = True
                        Else
                          ' Reaching the bucket column ends the span, so that column gets the
                          ' amount cell written below.
                          If ucT.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue Then
                            bFound = False
                          End If
                          ' A PostingCode column always gets its own cell with the line's posting
                          ' code, and it also ends the span.
                          If ucT.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode Then
                            sHTML.Append("<td class=""" & ucT.ColumnType.ToString & """ align=""" & ucT.TextAlign & """>")
                            sHTML.Append(WebUtility.HtmlEncode(sNull(rowLevel("PostingCode"), 0, True)))
                            sHTML.Append("</td>")
                            bFound = False
                          End If
                          ' Outside the span, the PostingCode case is empty because that cell was
                          ' already written above. CurrentDue gets the amount, and every other
                          ' column gets a filler cell.
                          If bFound = False Then
                            Select Case ucT.ColumnType
                              Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                              Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                                sHTML.Append("<td class=""Amount" & ucT.ColumnType.ToString & """ align=""" & ucT.TextAlign & """>")
                                sHTML.Append(FormatCurrency(decBalance, 2))
                                sHTML.Append("</td>")
                              Case Else
                                ' tmpColumnTypes is still Blank from before the account loop, so
                                ' these filler cells carry class Blank.
                                sHTML.Append("<td class=""" & tmpColumnTypes.ToString & """ align=""" & ucT.TextAlign & """>&nbsp;</td>")
                            End Select
                          End If
                        End If
                      End If
                    Next
                    sHTML.Append("</tr>")
                  End If
                  decTotalCurrent += decBalance
                Next

                'LATE30
                colSpan = 1
                ' Same span rule as for current lines, but it stops at the 30 day column, so the
                ' span now also covers CurrentDue. In the example, AccountNumber through
                ' CurrentDue gives 5.
                bFound = False
                For Each ucT In mURD.URDColumns1
                  If ucT.Include = True Then
                    If ucT Is ucLast Then
                      bFound = True
                    End If
                    If bFound = True Then
                      Select Case ucT.ColumnType
                        Case UserReportDefinition.ColumnTypes.ARAgingDetail30day, UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                          Exit For
                        Case Else
                          colSpan += 1
                      End Select
                    End If
                  End If
                Next
                colSpan = Math.Max(1, colSpan - 1)

                ' Thirty day lines use the same layout as current lines, with the amount under the
                ' 30 day column and the account counted once in count30.
                For Each rowLevel In mDS.Tables("late30").Select("UnitAccountID = " & iNull(rowLevel1("UnitAccountID"), 1, True))
                  bFound = False
                  Dim decBalance As Decimal = decNull(rowLevel("Balance"), 0, True)

                  If decBalance > 0 Then

                    If bAddLate30 = False Then
                      count30 += 1
                      bAddLate30 = True
                    End If

                    sHTML.Append("<tr>")
                    For Each ucT In mURD.URDColumns1
                      If ucT.Include = True Then
                        If ucT Is ucLast Then
                          sHTML.Append("<td colspan=""" & colSpan.ToString & """ class=""" & ucT.ColumnType.ToString & """ align=""" & ucT.TextAlign & """>")
                          sHTML.Append(CDate(dNull(rowLevel("PostingDate"), 0, True)).ToShortDateString)
                          sHTML.Append(" - ")
                          sHTML.Append(WebUtility.HtmlEncode(sNull(rowLevel("Description"), 0, True)))
                          sHTML.Append("</td>")
                          bFound = True
                        Else
                          If ucT.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetail30day Then
                            bFound = False
                          End If
                          If ucT.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode Then
                            sHTML.Append("<td class=""" & ucT.ColumnType.ToString & """ align=""" & ucT.TextAlign & """>")
                            sHTML.Append(WebUtility.HtmlEncode(sNull(rowLevel("PostingCode"), 0, True)))
                            sHTML.Append("</td>")
                            bFound = False
                          End If
                          If bFound = False Then
                            Select Case ucT.ColumnType
                              Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                              Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                                sHTML.Append("<td class=""Amount" & ucT.ColumnType.ToString & """ align=""" & ucT.TextAlign & """>")
                                sHTML.Append(FormatCurrency(decBalance, 2))
                                sHTML.Append("</td>")
                              Case Else
                                sHTML.Append("<td class=""" & tmpColumnTypes.ToString & """ align=""" & ucT.TextAlign & """>&nbsp;</td>")
                            End Select
                          End If
                        End If
                      End If
                    Next
                    sHTML.Append("</tr>")
                  End If
                  ' As with current lines, every line adds to decTotal30day, whether or not it was
                  ' printed.
                  decTotal30day += decBalance
                Next

                'LATE60
                colSpan = 1
                ' This loop sets bFound only after testing a column, so ucLast itself is not
                ' counted. Starting at 1 and counting the columns after it gives the span
                ' directly, with no minus one. When ucLast is not itself a stop column this
                ' matches the other buckets: in the example, AccountNumber through the 30 day
                ' column gives 6.
                bFound = False
                For Each ucT In mURD.URDColumns1
                  If ucT.Include = True Then
                    If bFound = True Then
                      Select Case ucT.ColumnType
                        Case UserReportDefinition.ColumnTypes.ARAgingDetail60day, UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                          Exit For
                        Case Else
                          colSpan += 1
                      End Select
                    End If
                  End If
                  If ucT Is ucLast Then
                    bFound = True
                  End If
                Next

                ' Sixty day lines, with the amount under the 60 day column and the account counted
                ' once in count60.
                For Each rowLevel In mDS.Tables("late60").Select("UnitAccountID = " & iNull(rowLevel1("UnitAccountID"), 1, True))
                  bFound = False
                  Dim decBalance As Decimal = decNull(rowLevel("Balance"), 0, True)

                  If decBalance > 0 Then

                    If bAddLate60 = False Then
                      count60 += 1
                      bAddLate60 = True
                    End If

                    sHTML.Append("<tr>")
                    For Each ucT In mURD.URDColumns1
                      If ucT.Include = True Then
                        If ucT Is ucLast Then
                          sHTML.Append("<td colspan=""" & colSpan.ToString & """ class=""" & ucT.ColumnType.ToString & """ align=""" & ucT.TextAlign & """>")
                          sHTML.Append(CDate(dNull(rowLevel("PostingDate"), 0, True)).ToShortDateString)
                          sHTML.Append(" - ")
                          sHTML.Append(WebUtility.HtmlEncode(sNull(rowLevel("Description"), 0, True)))
                          sHTML.Append("</td>")
                          bFound = True
                        Else
                          If ucT.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetail60day Then
                            bFound = False
                          End If
                          If ucT.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode Then
                            sHTML.Append("<td class=""" & ucT.ColumnType.ToString & """ align=""" & ucT.TextAlign & """>")
                            sHTML.Append(WebUtility.HtmlEncode(sNull(rowLevel("PostingCode"), 0, True)))
                            sHTML.Append("</td>")
                            bFound = False
                          End If
                          If bFound = False Then
                            Select Case ucT.ColumnType
                              Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                              Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                                sHTML.Append("<td class=""Amount" & ucT.ColumnType.ToString & """ align=""" & ucT.TextAlign & """>")
                                sHTML.Append(FormatCurrency(decBalance, 2))
                                sHTML.Append("</td>")
                              Case Else
                                sHTML.Append("<td class=""" & tmpColumnTypes.ToString & """ align=""" & ucT.TextAlign & """>&nbsp;</td>")
                            End Select
                          End If
                        End If
                      End If
                    Next
                    sHTML.Append("</tr>")
                  End If
                  decTotal60day += decBalance
                Next

                'LATE90
                colSpan = 1
                ' Stops at the 90 day column or a PostingCode column; in the example the span is
                ' 7.
                bFound = False
                For Each ucT In mURD.URDColumns1
                  If ucT.Include = True Then
                    If ucT Is ucLast Then
                      bFound = True
                    End If
                    If bFound = True Then
                      Select Case ucT.ColumnType
                        Case UserReportDefinition.ColumnTypes.ARAgingDetail90day, UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                          Exit For
                        Case Else
                          colSpan += 1
                      End Select
                    End If
                  End If
                Next
                colSpan = Math.Max(1, colSpan - 1)

                ' Ninety day lines, with the amount under the 90 day column and the account
                ' counted once in count90.
                For Each rowLevel In mDS.Tables("late90").Select("UnitAccountID = " & iNull(rowLevel1("UnitAccountID"), 1, True))
                  bFound = False
                  Dim decBalance As Decimal = decNull(rowLevel("Balance"), 0, True)

                  If decBalance > 0 Then

                    If bAddLate90 = False Then
                      count90 += 1
                      bAddLate90 = True
                    End If

                    sHTML.Append("<tr>")
                    For Each ucT In mURD.URDColumns1
                      If ucT.Include = True Then
                        If ucT Is ucLast Then
                          sHTML.Append("<td colspan=""" & colSpan.ToString & """ class=""" & ucT.ColumnType.ToString & """ align=""" & ucT.TextAlign & """>")
                          sHTML.Append(CDate(dNull(rowLevel("PostingDate"), 0, True)).ToShortDateString)
                          sHTML.Append(" - ")
                          sHTML.Append(WebUtility.HtmlEncode(sNull(rowLevel("Description"), 0, True)))
                          sHTML.Append("</td>")
                          bFound = True
                        Else
                          If ucT.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetail90day Then
                            bFound = False
                          End If
                          If ucT.ColumnType = UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode Then
                            sHTML.Append("<td class=""" & ucT.ColumnType.ToString & """ align=""" & ucT.TextAlign & """>")
                            sHTML.Append(WebUtility.HtmlEncode(sNull(rowLevel("PostingCode"), 0, True)))
                            sHTML.Append("</td>")
                            bFound = False
                          End If
                          If bFound = False Then
                            Select Case ucT.ColumnType
                              Case UserReportDefinition.ColumnTypes.ARAgingDetailPostingCode
                              Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                                sHTML.Append("<td class=""Amount" & ucT.ColumnType.ToString & """ align=""" & ucT.TextAlign & """>")
                                sHTML.Append(FormatCurrency(decBalance, 2))
                                sHTML.Append("</td>")
                              Case Else
                                ' Filler cells for 90 day lines take the column's own type as
                                ' their class, while the other buckets use tmpColumnTypes.
                                sHTML.Append("<td class=""" & ucT.ColumnType.ToString.ToString & """ align=""" & ucT.TextAlign & """>&nbsp;</td>")
                            End Select
                          End If
                        End If
                      End If
                    Next
                    sHTML.Append("</tr>")
                  End If
                  ' Every 90 day line adds to decTotal90day, printed or not.
                  decTotal90day += decBalance
                Next
                ' An empty row separates one account's block from the next.
                sHTML.Append("<tr><td>&nbsp;</td></tr>")
              End If
            End If
          Next

          ' Totals row: ucLast holds the label, and each amount column holds its running total. If
          ' no account was written, ucLast is Nothing, so no label cell appears. tdClass is only
          ' set at ucLast, so filler cells before it get an empty class.
          sHTML.Append("<tr>")
          bFound = False
          Dim tdClass As String = ""
          For Each ucT In mURD.URDColumns1
            If ucT.Include = True Then
              If ucT Is ucLast Then
                tdClass = """total" & ucT.ColumnType.ToString & """"
                sHTML.Append("<td colspan=""1"" class=" & tdClass & """ align=""" & ucT.TextAlign & """>Totals: </td>")
                bFound = True
              Else
                Select Case ucT.ColumnType
                  Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                    ' Totals use HeaderAlign, so they line up with the column headings rather than
                    ' with the detail cells.
                    sHTML.Append("<td class=""amounttotal" & ucT.ColumnType.ToString & """ align=""" & ucT.HeaderAlign & """>")
                    sHTML.Append(FormatCurrency(decTotal30day, 2))
                    sHTML.Append("</td>")
                  Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                    sHTML.Append("<td class=""amounttotal" & ucT.ColumnType.ToString & """ align=""" & ucT.HeaderAlign & """>")
                    sHTML.Append(FormatCurrency(decTotal60day, 2))
                    sHTML.Append("</td>")
                  Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                    sHTML.Append("<td class=""amounttotal" & ucT.ColumnType.ToString & """ align=""" & ucT.HeaderAlign & """>")
                    sHTML.Append(FormatCurrency(decTotal90day, 2))
                    sHTML.Append("</td>")
                  Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                    sHTML.Append("<td class=""amounttotal" & ucT.ColumnType.ToString & """ align=""" & ucT.HeaderAlign & """>")
                    sHTML.Append(FormatCurrency(decTotalCurrent, 2))
                    sHTML.Append("</td>")
                  Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                    sHTML.Append("<td class=""amounttotal" & ucT.ColumnType.ToString & """ align=""" & ucT.HeaderAlign & """>")
                    sHTML.Append(FormatCurrency(decTotalBalance, 2))
                    sHTML.Append("</td>")
                  Case Else
                    sHTML.Append("<td class=" & tdClass & ">&nbsp;</td>")
                End Select
              End If
            End If
          Next
          sHTML.Append("</tr>")
          sHTML.Append("<tr><td>&nbsp;</td></tr>")

          ' The posting code summary sits in a nested table, aligned right, inside one row that
          ' spans all visible columns.
          If mBShowPostingCodeSummary = True Then

            sHTML.Append("<tr>")
            sHTML.Append("<td colspan=""" & mURD.VisibleColumnCount & """ align=""right"">")
            sHTML.Append("<table class=""none"" border=""0"" align=""right"">")

            ' Five running sums, by index: 0 is 30 day, 1 is 60 day, 2 is 90 day, 3 is current and
            ' 4 is total due. They are boxed Decimals in an ArrayList, so the += below is late
            ' bound.
            Dim PCTotals_Total As New ArrayList
            For x As Integer = 0 To 4
              PCTotals_Total.Add(0D)
            Next
            ' Finds the label column: the last included column before the first amount column.
            ' Example: AccountNumber, DisplayName, TotalDue gives DisplayName. If an amount column
            ' comes first, ARAgingTransactionAccount is kept, and a label cell appears only if
            ' that column type is included.
            For Each ucT In mURD.URDColumns1
              If ucT.Include Then
                Select Case ucT.ColumnType
                  Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue, UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue, UserReportDefinition.ColumnTypes.ARAgingDetail30day,
                        UserReportDefinition.ColumnTypes.ARAgingDetail60day, UserReportDefinition.ColumnTypes.ARAgingDetail90day
                    Exit For
                  Case Else
                    idpGroupColumn = ucT.ColumnType
                End Select
              End If
            Next

            ' Only posting codes with a positive TotalSum get a row and are added to the summary
            ' sums.
            For Each objPostingCode As PostingCodeTotals In mPostingCodeObjects
              If objPostingCode.TotalSum > 0 Then
                sHTML.Append("<tr>")
                If mBShowPostingCodeSummary Then
                  tmpColumnTypes = UserReportDefinition.ColumnTypes.Blank
                  For Each ucT In mURD.URDColumns1
                    If ucT.Include = True Then
                      If ucT.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                        tmpColumnTypes = ucT.ColumnType
                      End If
                      Select Case ucT.ColumnType
                        ' Select Case compares each column at run time with the label column
                        ' chosen above; that cell shows the encoded posting code followed by a
                        ' colon.
                        Case idpGroupColumn
                          sHTML.Append("<td class=""Amount" & ucT.ColumnType.ToString & """ align=""" & "right" & """>")
                          sHTML.Append(WebUtility.HtmlEncode(objPostingCode.PostingCode) & ":&nbsp;")
                          sHTML.Append("</td>")
                        Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                          sHTML.Append("<td class=""Amount" & ucT.ColumnType.ToString & """" & "align=""right"">")
                          sHTML.Append(FormatCurrency(objPostingCode.Total30, 2))
                          sHTML.Append("</td>")
                          PCTotals_Total(0) += objPostingCode.Total30
                        Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                          sHTML.Append("<td class=""Amount" & ucT.ColumnType.ToString & """" & "align=""right"">")
                          sHTML.Append(FormatCurrency(objPostingCode.Total60, 2))
                          sHTML.Append("</td>")
                          PCTotals_Total(1) += objPostingCode.Total60
                        Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                          sHTML.Append("<td class=""Amount" & ucT.ColumnType.ToString & """" & "align=""right"">")
                          sHTML.Append(FormatCurrency(objPostingCode.Total90, 2))
                          sHTML.Append("</td>")
                          PCTotals_Total(2) += objPostingCode.Total90
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                          sHTML.Append("<td class=""Amount" & ucT.ColumnType.ToString & """" & "align=""right"">")
                          sHTML.Append(FormatCurrency(objPostingCode.TotalCurrent, 2))
                          sHTML.Append("</td>")
                          PCTotals_Total(3) += objPostingCode.TotalCurrent
                        Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                          sHTML.Append("<td class=""Amount" & ucT.ColumnType.ToString & """" & "align=""right"">")
                          sHTML.Append(FormatCurrency(objPostingCode.TotalSum, 2))
                          sHTML.Append("</td>")
                          PCTotals_Total(4) += objPostingCode.TotalSum
                        Case Else
                          sHTML.Append("<td class=""" & ucT.ColumnType.ToString & """>")
                          sHTML.Append("</td>")
                      End Select
                    End If
                  Next
                End If
                sHTML.Append("</tr>")
              End If
            Next

            ' Summary totals row. As in the header, a Blank column takes the class of the last
            ' non-blank column before it.
            sHTML.Append("<tr>")
            tmpColumnTypes = UserReportDefinition.ColumnTypes.Blank
            For Each ucT In mURD.URDColumns1
              If ucT.Include = True Then
                If ucT.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                  tmpColumnTypes = ucT.ColumnType
                End If
                Select Case ucT.ColumnType
                  Case UserReportDefinition.ColumnTypes.ARAgingDetail30day
                    sHTML.Append("<td class=""amounttotal" & ucT.ColumnType.ToString & """" & "align=""right"">")
                    sHTML.Append(FormatCurrency(PCTotals_Total(0), 2))
                    sHTML.Append("</td>")
                  Case UserReportDefinition.ColumnTypes.ARAgingDetail60day
                    sHTML.Append("<td class=""amounttotal" & ucT.ColumnType.ToString & """" & "align=""right"">")
                    sHTML.Append(FormatCurrency(PCTotals_Total(1), 2))
                    sHTML.Append("</td>")
                  Case UserReportDefinition.ColumnTypes.ARAgingDetail90day
                    sHTML.Append("<td class=""amounttotal" & ucT.ColumnType.ToString & """" & "align=""right"">")
                    sHTML.Append(FormatCurrency(PCTotals_Total(2), 2))
                    sHTML.Append("</td>")
                  Case UserReportDefinition.ColumnTypes.ARAgingDetailCurrentDue
                    sHTML.Append("<td class=""amounttotal" & ucT.ColumnType.ToString & """" & "align=""right"">")
                    sHTML.Append(FormatCurrency(PCTotals_Total(3), 2))
                    sHTML.Append("</td>")
                  Case UserReportDefinition.ColumnTypes.ARAgingDetailTotalDue
                    sHTML.Append("<td class=""amounttotal" & ucT.ColumnType.ToString & """ align=""right"">")
                    sHTML.Append(FormatCurrency(PCTotals_Total(4), 2))
                    sHTML.Append("</td>")
                  Case UserReportDefinition.ColumnTypes.Blank
                    sHTML.Append("<td class=""" & tmpColumnTypes.ToString & """ align=""right"">&nbsp;</td>")
                  Case Else
                    sHTML.Append("<td class=""" & ucT.ColumnType.ToString & """>")
                    sHTML.Append("</td>")
                End Select
              End If
            Next
            sHTML.Append("</tr>")
            sHTML.Append("</table>")
            sHTML.Append("</td>")
            sHTML.Append("</tr>")
          End If

          ' Closes the inner column table, its outer cell and row, and then the outer layout
          ' table.
          sHTML.Append("</td></tr></table>")
          sHTML.Append("</table>")
          sHTML.Append(vbNewLine)

          ' The counts are only known after every account has been written, so they cannot go into
          ' the header when it is built. Instead this script fills the empty sCur, s30, s60 and
          ' s90 spans written in the header, skipping any that was not written. The ids must stay
          ' identical in both places.
          If Me.ShowCounts Then
            sHTML.Append("</body>")
            sHTML.Append("<script type=""text/javascript"" language=""javascript"">")
            sHTML.Append("   if (document.getElementById('sCur')) document.getElementById('sCur').innerText = ' (")
            sHTML.Append(countCurrent)
            sHTML.Append(")';")
            sHTML.Append("   if (document.getElementById('s30')) document.getElementById('s30').innerText = ' (")
            sHTML.Append(count30)
            sHTML.Append(")';")
            sHTML.Append("   if (document.getElementById('s60')) document.getElementById('s60').innerText = ' (")
            sHTML.Append(count60)
            sHTML.Append(")';")
            sHTML.Append("   if (document.getElementById('s90')) document.getElementById('s90').innerText = ' (")
            sHTML.Append(count90)
            sHTML.Append(")';")
            sHTML.Append("</script>")
            sHTML.Append("</html>")
          Else
            sHTML.Append("</body></html>")
          End If

        Else
          ' Without a definition, a fixed layout is written: Unit, Account Number spanning two
          ' cells, Total Due and the four buckets. That is eight cells in all, which is why the
          ' title rows use colspan 8.
          sHTML.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
          sHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
          sHTML.Append("<head><title>")
          sHTML.Append("AR Aging Detail Report")
          sHTML.Append("</title>")
          sHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
          sHTML.Append("function fPrint()")
          sHTML.Append("{")
          sHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
          sHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
          sHTML.Append(" window.print();")
          sHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
          sHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
          sHTML.Append("}")
          sHTML.Append("</script>")
          sHTML.Append("</head><body>")
          ' Styles are written inline here, because there is no definition to pass to
          ' BuildStyleSection.
          sHTML.Append("<style type=""text/css"">")
          sHTML.Append("table.bodyStyle {")
          sHTML.Append(vbNewLine)
          sHTML.Append("background-color: white;")
          sHTML.Append(vbNewLine)
          sHTML.Append("cellpadding:0;cellspacing:0;")
          sHTML.Append("}")
          sHTML.Append(vbNewLine)
          sHTML.Append("table.bodyStyle th {")
          sHTML.Append(vbNewLine)
          sHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
          sHTML.Append("cellpadding:0;cellspacing:0;")
          sHTML.Append("border-style:groove;")
          sHTML.Append(vbNewLine)
          sHTML.Append("border-bottom-width:2px;")
          sHTML.Append(vbNewLine)
          sHTML.Append("border-top-width:0px;")
          sHTML.Append(vbNewLine)
          sHTML.Append("border-right-width:0px;")
          sHTML.Append(vbNewLine)
          sHTML.Append("border-left-width:0px;}")
          sHTML.Append(vbNewLine)
          sHTML.Append("table.bodyStyle td.header {")
          sHTML.Append(vbNewLine)
          sHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
          sHTML.Append("}")
          sHTML.Append(vbNewLine)
          sHTML.Append("table.bodyStyle td.desc {")
          sHTML.Append(vbNewLine)
          sHTML.Append("font-family:Arial;font-size:8pt;font-style:italic;")
          sHTML.Append("}")
          sHTML.Append(vbNewLine)
          sHTML.Append("table.bodyStyle td {")
          sHTML.Append(vbNewLine)
          sHTML.Append("font-family:Arial;font-size:8pt;")
          ' An Office-specific CSS property asking that cell contents be read as text when the
          ' HTML is opened in a spreadsheet.
          sHTML.Append("mso-number-format:\@;")
          sHTML.Append(vbNewLine)
          sHTML.Append("}")
          sHTML.Append("table.bodyStyle td.total {")
          sHTML.Append(vbNewLine)
          sHTML.Append("font-family:Arial;font-size:8pt;font-weight:bold;text-align:right;")
          sHTML.Append("cellpadding:0;")
          sHTML.Append("border-style:groove;")
          sHTML.Append(vbNewLine)
          sHTML.Append("border-bottom-width:0px;")
          sHTML.Append(vbNewLine)
          sHTML.Append("border-top-width:1px;")
          sHTML.Append(vbNewLine)
          sHTML.Append("border-right-width:0px;")
          sHTML.Append(vbNewLine)
          sHTML.Append("border-left-width:0px;}")
          ' Showing thead as a table-header-group makes the headings repeat on each printed page.
          sHTML.Append("@media print {")
          sHTML.Append("thead {display: table-header-group;}")
          sHTML.Append("}")
          sHTML.Append(vbNewLine)
          sHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
          sHTML.Append("</style>")
          sHTML.Append(vbNewLine)
          sHTML.Append("<table width = ""100%"" border = ""0"">")
          sHTML.Append(vbNewLine)
          sHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
          sHTML.Append("<thead>")
          sHTML.Append("<tr><td class=""header"" colspan=""8"">")
          sHTML.Append(WebUtility.HtmlEncode(ClientName))
          sHTML.Append("</td></tr>")
          sHTML.Append("<tr><td class=""header"" colspan=""8"">")
          sHTML.Append(WebUtility.HtmlEncode(ReportTitle))
          sHTML.Append("</td></tr>")
          sHTML.Append("<tr><td class=""header"" colspan=""8"">Period Through: ")
          sHTML.Append(mAsOfDate.ToShortDateString)
          sHTML.Append("</td></tr>")
          sHTML.Append("<tr><td>&nbsp;</td></tr>")
          sHTML.Append("<tr>")
          sHTML.Append("<th align=""left"">Unit</th>")
          sHTML.Append("<th align=""left"" colspan=""2"">Account Number</th>")
          sHTML.Append("<th align=""right"">Total Due</th>")
          sHTML.Append("<th align=""right"">Current<span id=""sCur""></span></th>")
          sHTML.Append("<th align=""right"">30 Days<span id=""s30""></span></th>")
          sHTML.Append("<th align=""right"">60 Days<span id=""s60""></span></th>")
          sHTML.Append("<th align=""right"">90 Days<span id=""s90""></span></th>")
          sHTML.Append("</tr>")
          sHTML.Append("</thead>")

          Dim decTotal As Decimal
          Dim dec30 As Decimal
          Dim dec60 As Decimal
          Dim dec90 As Decimal
          Dim decCurrent As Decimal

          ' This layout reads "total" in table order, with no sort and no prior or current owner
          ' filter; the same positive-balance rule still applies.
          For Each row As DataRow In mDS.Tables("total").Rows

            If decNull(row("balance"), 0, True) > 0 Then

              decTotal += decNull(row("balance"), 0, True)
              Dim made30 As Boolean = False
              Dim made60 As Boolean = False
              Dim made90 As Boolean = False
              Dim madecurrent As Boolean = False

              sHTML.Append("<tr>")
              ' The lot number stands in when UnitNumber is empty.
              Dim unit2display As String = ""
              If sNull(row("UnitNumber"), 0, True) = "" Then
                unit2display = sNull(row("LotNumber"), 0, True)
              Else
                unit2display = sNull(row("UnitNumber"), 0, True)
              End If
              sHTML.Append("<td>")
              sHTML.Append(WebUtility.HtmlEncode(unit2display))
              sHTML.Append("</td>")
              sHTML.Append("<td colspan=""2"">")
              sHTML.Append(WebUtility.HtmlEncode(sNull(row("AccountNumber"), 0, True)))
              sHTML.Append("</td>")
              sHTML.Append("<td align=""right"">")
              sHTML.Append(FormatCurrency(decNull(row("balance"), 0, True), 2))
              sHTML.Append("</td>")
              ' Four empty cells keep the four bucket columns in place on the account row.
              sHTML.Append("<td></td>")
              sHTML.Append("<td></td>")
              sHTML.Append("<td></td>")
              sHTML.Append("<td></td>")
              sHTML.Append("</tr>")

              ' Each detail row places its amount by the number of empty cells before it, always
              ' eight cells in all. Example current row: 1 + 2 + 1 cells, then the amount, then 3
              ' empty cells; each later bucket moves the amount one cell to the right.
              For Each CurrentLevel As DataRow In mDS.Tables("current").Select("UnitAccountID = " & iNull(row("UnitAccountID"), 1, True))
                'current
                Dim decBalance As Decimal = decNull(CurrentLevel("Balance"), 0, True)
                If decBalance > 0 Then
                  If Not madecurrent Then
                    countCurrent += 1
                    madecurrent = True
                  End If
                  sHTML.Append("<tr>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("<td colspan=""2"" class=""desc"">")
                  sHTML.Append(CDate(dNull(CurrentLevel("PostingDate"), 0, True)).ToShortDateString)
                  sHTML.Append(" ")
                  sHTML.Append(WebUtility.HtmlEncode(sNull(CurrentLevel("Description"), 0, True)))
                  sHTML.Append("</td>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("<td align=""right"">")
                  sHTML.Append(FormatCurrency(decBalance, 2))
                  sHTML.Append("</td>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("</tr>")
                End If
                ' Every line adds to the bucket total, including zero or negative lines that are
                ' not printed.
                decCurrent += decBalance
              Next

              For Each Late30 As DataRow In mDS.Tables("late30").Select("UnitAccountID = " & iNull(row("UnitAccountID"), 1, True))
                Dim decBalance As Decimal = decNull(Late30("Balance"), 0, True)
                If decBalance > 0 Then
                  If Not made30 Then
                    count30 += 1
                    made30 = True
                  End If
                  sHTML.Append("<tr>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("<td colspan=""2"" class=""desc"">")
                  sHTML.Append(CDate(dNull(Late30("PostingDate"), 0, True)).ToShortDateString)
                  sHTML.Append(" ")
                  sHTML.Append(WebUtility.HtmlEncode(sNull(Late30("Description"), 0, True)))
                  sHTML.Append("</td>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("<td align=""right"">")
                  ' Passing -1 as the digits argument means the regional default number of
                  ' decimals, while current lines and all totals use 2.
                  sHTML.Append(FormatCurrency(decBalance, -1))
                  sHTML.Append("</td>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("</tr>")
                End If
                dec30 += decBalance
              Next

              For Each Late60 As DataRow In mDS.Tables("late60").Select("UnitAccountID = " & iNull(row("UnitAccountID"), 1, True))
                Dim decBalance As Decimal = decNull(Late60("Balance"), 0, True)
                If decBalance > 0 Then
                  If Not made60 Then
                    count60 += 1
                    made60 = True
                  End If
                  sHTML.Append("<tr>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("<td colspan=""2"" class=""desc"">")
                  sHTML.Append(CDate(dNull(Late60("PostingDate"), 0, True)).ToShortDateString)
                  sHTML.Append(" ")
                  sHTML.Append(WebUtility.HtmlEncode(sNull(Late60("Description"), 0, True)))
                  sHTML.Append("</td>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("<td align=""right"">")
                  sHTML.Append(FormatCurrency(decBalance, -1))
                  sHTML.Append("</td>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("</tr>")
                End If
                dec60 += decBalance
              Next

              For Each Late90 As DataRow In mDS.Tables("late90").Select("UnitAccountID = " & iNull(row("UnitAccountID"), 1, True))
                Dim decBalance As Decimal = decNull(Late90("Balance"), 0, True)
                If decBalance > 0 Then
                  If Not made90 Then
                    count90 += 1
                    made90 = True
                  End If
                  sHTML.Append("<tr>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("<td colspan=""2"" class=""desc"">")
                  sHTML.Append(CDate(dNull(Late90("PostingDate"), 0, True)).ToShortDateString)
                  sHTML.Append(" ")
                  sHTML.Append(WebUtility.HtmlEncode(sNull(Late90("Description"), 0, True)))
                  sHTML.Append("</td>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("<td></td>")
                  sHTML.Append("<td align=""right"">")
                  sHTML.Append(FormatCurrency(decBalance, -1))
                  sHTML.Append("</td>")
                  sHTML.Append("</tr>")
                End If
                dec90 += decBalance
              Next

            End If
          Next

          ' Totals row in the same eight-cell order, with the label spanning the two Account
          ' Number cells.
          sHTML.Append("<tr><td>&nbsp;</td></tr>")
          sHTML.Append("<tr>")
          sHTML.Append("<td class=""total""></td>")
          sHTML.Append("<td class=""total"" colspan=""2"" align=""right"">Totals:</td>")
          sHTML.Append("<td class=""total"" align=""right"">")
          sHTML.Append(FormatCurrency(decTotal, 2))
          sHTML.Append("</td>")
          sHTML.Append("<td class=""total"" align=""right"">")
          sHTML.Append(FormatCurrency(decCurrent, 2))
          sHTML.Append("</td>")
          sHTML.Append("<td class=""total"">")
          sHTML.Append(FormatCurrency(dec30, 2))
          sHTML.Append("</td>")
          sHTML.Append("<td class=""total"">")
          sHTML.Append(FormatCurrency(dec60, 2))
          sHTML.Append("</td>")
          sHTML.Append("<td class=""total"">")
          sHTML.Append(FormatCurrency(dec90, 2))
          sHTML.Append("</td>")
          sHTML.Append("</tr>")
          sHTML.Append("<tr><td>&nbsp;</td></tr>")

          If mBShowPostingCodeSummary = True Then

            Dim PCTotals_Total As New ArrayList
            For x As Integer = 0 To 4
              PCTotals_Total.Add(0D)
            Next

            For Each objPostingCode As PostingCodeTotals In mPostingCodeObjects

              ' Converting a Decimal to Boolean gives True for any nonzero value, so here any
              ' nonzero TotalSum, negative as well, gets a row and is added to the sums.
              If CType(objPostingCode.TotalSum, Boolean) Then
                sHTML.Append("<tr>")
                PCTotals_Total(0) += objPostingCode.Total30
                PCTotals_Total(1) += objPostingCode.Total60
                PCTotals_Total(2) += objPostingCode.Total90
                PCTotals_Total(3) += objPostingCode.TotalCurrent
                PCTotals_Total(4) += objPostingCode.TotalSum
                ' Summary columns follow the fixed header order of total, current, 30, 60 and 90,
                ' so the sums are read at indexes 4, 3, 0, 1, 2.
                sHTML.Append("<td colspan=""3"" align=""right""><b>" & WebUtility.HtmlEncode(objPostingCode.PostingCode) & ":</b></td>")
                sHTML.Append("<td align=""right"">")
                sHTML.Append(FormatCurrency(objPostingCode.TotalSum, 2))
                sHTML.Append("</td>")
                sHTML.Append("<td align=""right"">")
                sHTML.Append(FormatCurrency(objPostingCode.TotalCurrent, 2))
                sHTML.Append("</td>")
                sHTML.Append("<td align=""right"">")
                sHTML.Append(FormatCurrency(objPostingCode.Total30, 2))
                sHTML.Append("</td>")
                sHTML.Append("<td align=""right"">")
                sHTML.Append(FormatCurrency(objPostingCode.Total60, 2))
                sHTML.Append("</td>")
                sHTML.Append("<td align=""right"">")
                sHTML.Append(FormatCurrency(objPostingCode.Total90, 2))
                sHTML.Append("</td>")
                sHTML.Append("</tr>")
              End If
            Next
            sHTML.Append("<tr>")
            sHTML.Append("<td class=""total"" colspan=""3"" align=""right""><b></b></td>")
            sHTML.Append("<td align=""right"" class=""total"">")
            sHTML.Append(FormatCurrency(PCTotals_Total(4), 2))
            sHTML.Append("</td>")
            sHTML.Append("<td align=""right"" class=""total"">")
            sHTML.Append(FormatCurrency(PCTotals_Total(3), 2))
            sHTML.Append("</td>")
            sHTML.Append("<td align=""right"" class=""total"">")
            sHTML.Append(FormatCurrency(PCTotals_Total(0), 2))
            sHTML.Append("</td>")
            sHTML.Append("<td align=""right"" class=""total"">")
            sHTML.Append(FormatCurrency(PCTotals_Total(1), 2))
            sHTML.Append("</td>")
            sHTML.Append("<td align=""right"" class=""total"">")
            sHTML.Append(FormatCurrency(PCTotals_Total(2), 2))
            sHTML.Append("</td>")
            sHTML.Append("</tr>")
          End If

          sHTML.Append("</td></tr></table>")
          sHTML.Append("</table>")
          sHTML.Append(vbNewLine)
          ' This fixed header always writes all four count spans, and the script sets them through
          ' their ids as global names without testing for them first.
          If Me.ShowCounts Then
            sHTML.Append("</body>")
            sHTML.Append("<script type=""text/javascript"" language=""javascript"">")
            sHTML.Append("   sCur.innerText = ' (")
            sHTML.Append(countCurrent)
            sHTML.Append(")';")
            sHTML.Append("   s30.innerText = ' (")
            sHTML.Append(count30)
            sHTML.Append(")';")
            sHTML.Append("   s60.innerText = ' (")
            sHTML.Append(count60)
            sHTML.Append(")';")
            sHTML.Append("   s90.innerText = ' (")
            sHTML.Append(count90)
            sHTML.Append(")';")
            sHTML.Append("</script>")
            sHTML.Append("</html>")
          Else
            sHTML.Append("</body></html>")
          End If
        End If

        ' AddHTML is set only when the whole page was built; on failure the catch below returns
        ' before reaching this line.
        Me.AddHTML = sHTML.ToString
      Catch ex As Exception
        ' The inner handler turns any build failure into a False result with the message. The
        ' outer catch therefore only sees what escapes from here or from CloseStream.
        erMsg = ex.Message
        CloseStream()
        Return (False)
      End Try
      ' CloseStream runs on the success path as well as in the catch above.
      CloseStream()
      Return (True)

    Catch exLog As Exception
      ' Logs the fault and rethrows it with its original stack.
      LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), exLog)
      Throw
    Finally
      ' Stop and Log run on every exit, including the early Return False.
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
    End Try

  End Function

#End Region

#End Region

#End Region

#End Region


End Class
