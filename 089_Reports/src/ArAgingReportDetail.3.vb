' Builds a full HTML page for an accounts-receivable aging detail report in a StringBuilder and
' hands it to the base report through AddHTML. Data comes from tables in mDS. The "groups" table
' drives section headers, and "total" holds one row per account with its balance. The "current",
' "late30", "late60" and "late90" tables hold the dated lines for each aging bucket, matched to an
' account by UnitAccountID. When a user report definition mURD is present, its columns, order,
' sort and owner options shape the table; otherwise a fixed eight-column layout is written. Both
' layouts end with a grand totals row, an optional posting code summary from mPostingCodeObjects,
' and an optional script that writes per-bucket account counts into the column headers.
#Region " Imports "

Imports System.Data

Imports System.Net

Imports System.Text

Imports AlmeVo.xNullFunctions
Imports Reports.UserReportDefinition


#End Region

#Region " ArAgingReportDetail "

Partial Public Class ArAgingReportDetail
    Inherits CommonClasses.ReportBase

#Region " Methods "


  ''' <summary>
  ''' Returns True after storing the page in AddHTML, or False with the exception message in erMsg.
  ''' CloseStream runs on both paths. AddHTML is assigned only at the very end, so a failed run
  ''' stores no partial page.
  ''' </summary>
  Public Function RunHTMLReportRental(ByRef erMsg As String) As Boolean

    Try

      Dim sBuf As New StringBuilder
      ' These counters are class fields, so they are zeroed here; otherwise a second run on the
      ' same instance would add to the first run's counts. They count accounts, not lines: an
      ' account adds one to a bucket the first time one of its lines in that bucket has a positive
      ' balance.
      countCurrent = 0
      count30 = 0
      count60 = 0
      count90 = 0

      'If we have a UserReportDefinition object use it, otherwise use default html code
      If Not mURD Is Nothing Then

        mURD.SortColumns() 'Sort the columns by CustomOrder field.

        'If the URD report name is not specified then leave current report's name (W/ Client)
        If Not mURD.ReportName = "" Then Me.ReportTitle = mURD.ReportName

        sBuf.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
        sBuf.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
        sBuf.Append("<head><title>")
        ' The page title uses ReportTitle, which has just been replaced by the definition's
        ' ReportName when that name is not empty.
        sBuf.Append(ReportTitle)
        sBuf.Append("</title>")
        ' fPrint hides the elements with ids lPrint and lClose, prints the window, then shows them
        ' again, so those controls stay off the printed page.
        sBuf.Append("<script language=""javascript"" type=""text/javascript""> ")
        sBuf.Append("function fPrint()")
        sBuf.Append("{")
        sBuf.Append(" document.all.lPrint.style.visibility = ""hidden"";")
        sBuf.Append(" document.all.lClose.style.visibility = ""hidden"";")
        sBuf.Append(" window.print();")
        sBuf.Append(" document.all.lPrint.style.visibility = ""visible"";")
        sBuf.Append(" document.all.lClose.style.visibility = ""visible"";")
        sBuf.Append("}")
        sBuf.Append("</script>")
        sBuf.Append("</head><body>")
        ' The cells below get class names built from ColumnTypes names: amount cells are prefixed
        ' with Amount, grand total amounts with amounttotal, and the Totals label with total.
        sBuf.Append(Functions.BuildStyleSection(mURD, True, 0))

        sBuf.Append("<table width = ""100%"" border = ""0"">")
        sBuf.Append(vbNewLine)
        sBuf.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding-left=""4""  border=""0"">")

        sBuf.Append("<thead>")
        ' Each title row spans VisibleColumnCount columns so that it stretches across every
        ' included column of the table.
        sBuf.Append("<tr><td class=""header"" colspan=""")
        sBuf.Append(mURD.VisibleColumnCount * 1)
        sBuf.Append(""">")
        sBuf.Append(ClientName)
        sBuf.Append("</td></tr>")
        sBuf.Append("<tr><td class=""header"" colspan=""")
        sBuf.Append(mURD.VisibleColumnCount * 1)
        sBuf.Append(""">")
        sBuf.Append(ReportTitle)
        sBuf.Append("</td></tr>")
        sBuf.Append("<tr><td class=""header"" colspan=""")
        sBuf.Append(mURD.VisibleColumnCount * 1)
        sBuf.Append(""">Period Through: ")
        sBuf.Append(mAsOfDate.ToShortDateString())
        sBuf.Append("</td></tr>")
        sBuf.Append("<tr><td>&nbsp;</td></tr>")

        'build the column headers, use the data type to set the class name
        sBuf.Append("<tr>")
        ' ct carries the type of the last non-blank included column, so a Blank spacer column's
        ' header takes its left neighbour's class. If the first included column is Blank, ct is
        ' still Blank and that header's class is Blank.
        Dim ct As ColumnTypes = ColumnTypes.Blank
        For Each cl As URDCol In mURD.URDColumns1

          ' Only included columns produce a header cell. For a Blank column, DisplayName is
          ' overwritten with &nbsp; on the URDCol object itself, so the change stays on mURD after
          ' this run.
          If cl.Include Then
            'set the column class to the data type. If blank use the last non blank datatype
            If Not cl.ColumnType = ColumnTypes.Blank Then ct = cl.ColumnType Else cl.DisplayName = "&nbsp;"
            'count columns to spane the account by and totals
            Select Case cl.ColumnType
              ' Each aging header gets an empty span with a fixed id (sCur, s30, s60, s90). The
              ' count script written at the end fills these spans, so these ids must match the
              ' ones used there.
              Case ColumnTypes.ARAgingDetailCurrentDue
                sBuf.Append("<th class=""")
                sBuf.Append(ct.ToString)
                sBuf.Append(""" align=""")
                sBuf.Append(cl.HeaderAlign)
                sBuf.Append(""">")
                sBuf.Append(cl.DisplayName)
                sBuf.Append("<span id=""sCur""></span></th>")
              Case ColumnTypes.ARAgingDetail30day
                sBuf.Append("<th class=""")
                sBuf.Append(ct.ToString)
                sBuf.Append(""" align=""")
                sBuf.Append(cl.HeaderAlign)
                sBuf.Append(""">")
                sBuf.Append(cl.DisplayName)
                sBuf.Append("<span id=""s30""></span></th>")
              Case ColumnTypes.ARAgingDetail60day
                sBuf.Append("<th class=""")
                sBuf.Append(ct.ToString)
                sBuf.Append(""" align=""")
                sBuf.Append(cl.HeaderAlign)
                sBuf.Append(""">")
                sBuf.Append(cl.DisplayName)
                sBuf.Append("<span id=""s60""></span></th>")
              Case ColumnTypes.ARAgingDetail90day
                sBuf.Append("<th class=""")
                sBuf.Append(ct.ToString)
                sBuf.Append(""" align=""")
                sBuf.Append(cl.HeaderAlign)
                sBuf.Append(""">")
                sBuf.Append(cl.DisplayName)
                sBuf.Append("<span id=""s90""></span></th>")
              Case Else
                sBuf.Append("<th class=""")
                sBuf.Append(ct.ToString)
                sBuf.Append(""" align=""")
                sBuf.Append(cl.HeaderAlign)
                sBuf.Append(""">")
                sBuf.Append(cl.DisplayName)
                sBuf.Append("</th>")
            End Select
          End If

        Next
        sBuf.Append("</tr>")
        sBuf.Append("</thead>")


        'build the databody, loop through all of the accounts and display the unit, if it has money dues.
        Dim currentDueTotal As Decimal = 0
        ' These are grand totals for the report. allDueTotal sums the balances of printed
        ' accounts. Each bucket total sums every detail line of a printed account, including lines
        ' that are not displayed.
        Dim thirtyDueTotal As Decimal = 0
        Dim sixtyDueTotal As Decimal = 0
        Dim ninetyDueTotal As Decimal = 0
        Dim allDueTotal As Decimal = 0
        ' Set only when sorting by unit number. That sort is done after the select with a custom
        ' sorter instead of a DataTable sort expression.
        Dim onceforlotonly As Boolean = False

        ' sSort1 becomes the DataTable sort expression for the account rows. Sorting by an aging
        ' bucket or by unit number, or by any column type not listed here, leaves it empty, so
        ' Select applies no sort expression.
        Dim sSort1 As String = ""
        Select Case mURD.SortColumn
          Case ColumnTypes.ARAgingDetail30day
            sSort1 = ""
          Case ColumnTypes.ARAgingDetail60day
            sSort1 = ""
          Case ColumnTypes.ARAgingDetail90day
            sSort1 = ""
          Case ColumnTypes.ARAgingDetailAccountNumber
            sSort1 = "AccountNumber"
          Case ColumnTypes.ARAgingDetailCurrentDue
            sSort1 = ""
          Case ColumnTypes.ARAgingDetailDisplayName
            sSort1 = "displayname"
          Case ColumnTypes.ARAgingDetailLastName1
            sSort1 = "lastname1"
          Case ColumnTypes.ARAgingDetailFirstName1
            sSort1 = "firstname1"
          Case ColumnTypes.ARAgingDetailTotalDue
            sSort1 = "balance"
          Case ColumnTypes.ARAgingDetailUnitNumber
            onceforlotonly = True
            sSort1 = ""
          Case ColumnTypes.ARAgingDetailUnitAddress
            sSort1 = "address1"
          Case ColumnTypes.ARAgingDetailPostingCode
            sSort1 = "postingcode"
          Case ColumnTypes.ARAgingDetailDelinquencyStatus
            sSort1 = "status"
          Case ColumnTypes.ARAgingDetailbyPCAlternateStatus
            sSort1 = "alt status"
          Case ColumnTypes.GroupCode
            sSort1 = "GroupCode"
          Case ColumnTypes.GroupName
            sSort1 = "GroupName"

        End Select


        'if the sort column has not been defined then don't add a
        'sort the data if specified
        If sSort1 <> "" Then
          ' A SortORder of ASC is treated as ascending. Any value other than ASC or DESC adds no
          ' direction, and a DataTable sort without a direction is ascending.
          If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
            sSort1 = sSort1 + " ASC"
          ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
            sSort1 = sSort1 + " DESC"
          End If
        End If

        ' This is the default label column for the posting code summary. It is later replaced by
        ' the last included non-amount column before the first amount column. It keeps this value
        ' only when the first included column is an amount column or no column is included.
        Dim tempColtypes As ColumnTypes = ColumnTypes.ARAgingTransactionAccount


        ' Account rows come from the total table with an empty filter, so every row is returned,
        ' ordered by sSort1 when it is set.
        Dim rows() As DataRow = mDS.Tables("total").Select("", sSort1)  'DETAIL TABLE

        If onceforlotonly = True Then

          ' The selected array is reordered in place. The sorter receives True only when SortORder
          ' is ASC, so any other sort order passes False.
          Array.Sort(rows, New Sorters.UnitLotNumberSorter(CBool(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False))))
        End If


        ' ct is reset here and not updated inside the account loop. As a result, the filler cells
        ' of the current, 30 and 60 day detail rows get the class Blank.
        ct = ColumnTypes.Blank

        ' AcctNumCol is the column whose cell holds each detail line's date and description, and
        ' it also holds the Totals label. It is chosen on the first printed account and kept for
        ' the rest of the report.
        Dim AcctNumCol As URDCol = Nothing
        ' The span width is recomputed before each bucket's detail rows, because each bucket ends
        ' the description span at its own amount column.
        Dim colSpanAcctNumCols = 0
        ' passedSort marks a column that lies inside the description span. Such a column's cell is
        ' skipped because the spanning cell already covers it.
        Dim passedSort As Boolean = False

        Dim oneTimeBreakHeader = True
        ' Accounts are listed group by group, and each group row rescans all account rows. An
        ' account therefore appears once for every groups row carrying its GroupID. An account
        ' whose group id does not match a non-zero groups id is never printed.
        For Each dr As DataRow In mDS.Tables("groups").Rows
          oneTimeBreakHeader = True
          For Each drActive As DataRow In rows
            If CBool(iNull(dr.Item("GroupID"), 0) <> 0 And iNull(dr.Item("GroupID"), 0) = iNull(drActive.Item("GroupID"), 0)) Then
              ' The group header is written on the first matching account, before the owner and
              ' balance tests. A group whose accounts are all filtered out still shows its header
              ' with no rows under it.
              If oneTimeBreakHeader Then
                '' Start the next section
                sBuf.Append("<tr><th colspan=""")
                sBuf.Append(mURD.VisibleColumnCount * 1)
                sBuf.Append(""" align=""left"">")
                sBuf.Append(WebUtility.HtmlEncode(sNull(dr.Item("GroupName"), 0)))
                sBuf.Append(" </th></tr>")
                sBuf.Append(vbNewLine)
                oneTimeBreakHeader = False
              End If

              '' Only write the row, if it has anything due.
            Else
              Continue For
            End If


            Dim bAddedCurrent As Boolean = False
            Dim bAdded30 As Boolean = False
            Dim bAdded60 As Boolean = False
            Dim bAdded90 As Boolean = False


            ' bIsNewOwner is taken from the row's PriorOwner value. The column is optional; when
            ' it is absent, every row is treated as a current-owner row.
            Dim bIsNewOwner As Boolean = False
            If drActive.Table.Columns.Contains("PriorOwner") Then
              bIsNewOwner = CBool(bNull(drActive.Item("PriorOwner"), 0))
            End If

            ' A row passes when it is a prior-owner row and prior owners are included, or a
            ' current-owner row and current owners are included. With both options off, no account
            ' is printed.
            If CBool((bIsNewOwner And mURD.IncludePriorOwners) Or (Not bIsNewOwner And mURD.IncludeCurrentOwners)) Then

              'only print the totals if something is due
              If decNull(drActive.Item("balance")) > 0 Then
                ' Accounts with a zero or negative balance are skipped together with their detail
                ' lines, so their lines never reach the bucket totals.
                allDueTotal += decNull(drActive.Item("balance"))

                'based on the sort column common to all dets we show the unit or lotnumber(lotnumber only for homeowners)
                'even though we sort by lotnumber we show the unitnumber field if there is data, good for rentals etc. 
                Dim unitnumberinuse As String = ""
                Dim lotnumberinuse As String = ""
                If sNull(drActive.Item("UnitNumber")) = "" Then
                  lotnumberinuse = sNull(drActive.Item("LotNumber"))
                Else
                  unitnumberinuse = sNull(drActive.Item("UnitNumber"))
                End If

                '' Start with the line/unit
                sBuf.Append("<tr>")
                ' This is the summary row for the account. Total due shows its value and Blank
                ' columns show a non-breaking space. The four bucket columns stay empty because
                ' their amounts appear on the detail lines below.
                For Each cl As URDCol In mURD.URDColumns1
                  If cl.Include Then
                    Select Case cl.ColumnType
                      Case ColumnTypes.ARAgingDetailTotalDue
                        sBuf.Append("<td class=""Amount")
                        sBuf.Append(cl.ColumnType.ToString)
                        sBuf.Append(""" align=""")
                        sBuf.Append(cl.TextAlign)
                        sBuf.Append(""">")
                        sBuf.Append(cl.GetColumnValue(drActive, mURD.PriorOwnerField, ColumnTypes.Blank))
                        sBuf.Append("</td>")

                      Case ColumnTypes.Blank
                        sBuf.Append("<td>&nbsp;</td>")
                      Case ColumnTypes.ARAgingDetail30day, ColumnTypes.ARAgingDetail60day, ColumnTypes.ARAgingDetail90day, ColumnTypes.ARAgingDetailCurrentDue
                        sBuf.Append("<td class=""")
                        sBuf.Append(cl.ColumnType.ToString)
                        sBuf.Append(""" align=""")
                        sBuf.Append(cl.TextAlign)
                        sBuf.Append("""></td>")
                      Case Else
                        sBuf.Append("<td class=""")
                        sBuf.Append(cl.ColumnType.ToString)
                        sBuf.Append(""" align=""")
                        sBuf.Append(cl.TextAlign)
                        sBuf.Append(""">")
                        sBuf.Append(cl.GetColumnValue(drActive, mURD.PriorOwnerField, ColumnTypes.Blank))
                        sBuf.Append("</td>")
                    End Select

                    '' Hold on to the first column with the charge code in it.
                    If AcctNumCol Is Nothing AndAlso (cl.ColumnType = ColumnTypes.ARAgingDetailAccountNumber Or cl.ColumnType = ColumnTypes.ARAgingDetailDisplayName Or cl.ColumnType = ColumnTypes.ARAgingDetailFirstName1 Or cl.ColumnType = ColumnTypes.ARAgingDetailLastName1 Or cl.ColumnType = ColumnTypes.ARAgingDetailUnitAddress Or cl.ColumnType = ColumnTypes.ARAgingDetailDelinquencyStatus Or cl.ColumnType = ColumnTypes.ARAgingDetailAlternateStatus) Then
                      ' The first included identifying column becomes AcctNumCol: account number,
                      ' display name, first or last name, unit address, delinquency status or
                      ' alternate status. Because the test requires AcctNumCol to be Nothing, no
                      ' later column replaces it.
                      AcctNumCol = cl
                    End If


                  End If
                Next

                sBuf.Append("</tr>")

                ' Fallback when none of those column types is included: the first included column
                ' hosts the descriptions instead.
                If AcctNumCol Is Nothing Then
                  For Each cl As URDCol In mURD.URDColumns1
                    If cl.Include Then
                      AcctNumCol = cl
                      Exit For
                    End If
                  Next
                End If

                '' Now, write all the current details
                colSpanAcctNumCols = 1
                ' Span width for current-due lines: count the included columns from AcctNumCol up
                ' to, but not including, the first CurrentDue or PostingCode column. Example:
                ' included columns are Unit, AccountNumber, DisplayName, TotalDue, CurrentDue, 30,
                ' 60 and 90, and AcctNumCol is AccountNumber. The count runs 1, then 2, 3 and 4,
                ' and stops at CurrentDue, so the span is 4 - 1 = 3, covering AccountNumber
                ' through TotalDue.
                passedSort = False
                For Each cl As URDCol In mURD.URDColumns1
                  If cl.Include Then
                    If cl Is AcctNumCol Then passedSort = True
                    If passedSort Then
                      Select Case cl.ColumnType
                        Case ColumnTypes.ARAgingDetailCurrentDue, ColumnTypes.ARAgingDetailPostingCode
                          ' PostingCode also ends the span, because each detail line writes its
                          ' own posting code in that column.
                          Exit For
                        Case Else
                          colSpanAcctNumCols += 1
                      End Select
                    End If
                  End If
                Next
                ' The count starts at 1 and also includes AcctNumCol itself, hence the
                ' subtraction. Math.Max keeps the width at 1 when AcctNumCol is itself the stop
                ' column.
                colSpanAcctNumCols = Math.Max(1, colSpanAcctNumCols - 1)


                ' Detail lines for this account are selected by UnitAccountID, using the value
                ' returned by iNull with 1 as its second argument.
                Dim currentDue As DataRow() = mDS.Tables("current").Select("UnitAccountID = " & (iNull(drActive.Item("UnitAccountID"), 1)))

                For Each drSub As DataRow In currentDue
                  ' passedSort is reset for each line, so columns left of AcctNumCol always get
                  ' filler cells.
                  passedSort = False
                  Dim curDueLine As Decimal = decNull(drSub.Item("Balance"))
                  ' Only lines with a positive balance produce a row. bAddedCurrent lets the
                  ' current count rise at most once per account.
                  If curDueLine > 0 Then
                    If Not bAddedCurrent Then
                      countCurrent += 1
                      bAddedCurrent = True
                    End If
                    ' With the eight-column example, this row has a filler for Unit and one cell
                    ' spanning 3 with the posting date and description. Then come the CurrentDue
                    ' amount and fillers for 30, 60 and 90: 1+3+1+3 = 8 cells, matching the
                    ' header.
                    sBuf.Append("<tr>")
                    For Each cl As URDCol In mURD.URDColumns1
                      If cl.Include Then
                        If cl Is AcctNumCol Then
                          sBuf.Append("<td colspan=""")
                          sBuf.Append(colSpanAcctNumCols.ToString)
                          sBuf.Append(""" class=""")
                          sBuf.Append(cl.ColumnType.ToString)
                          sBuf.Append(""" align=""")
                          sBuf.Append(cl.TextAlign)
                          sBuf.Append(""">")
                          sBuf.Append(CDate(dNull(drSub.Item("PostingDate"))).ToShortDateString)
                          sBuf.Append(" - ")
                          sBuf.Append(WebUtility.HtmlEncode(sNull(drSub.Item("Description"))))
                          sBuf.Append("</td>")
                          passedSort = True
                        Else
                          ' Reaching the CurrentDue column ends the span so its amount is written.
                          ' A PostingCode column writes the line's own code and also ends the
                          ' span; its case below is empty because that cell has already been
                          ' written.
                          If cl.ColumnType = ColumnTypes.ARAgingDetailCurrentDue Then passedSort = False
                          If cl.ColumnType = ColumnTypes.ARAgingDetailPostingCode Then
                            sBuf.Append("<td class=""")
                            sBuf.Append(cl.ColumnType.ToString)
                            sBuf.Append(""" align=""")
                            sBuf.Append(cl.TextAlign)
                            sBuf.Append(""">")
                            sBuf.Append(WebUtility.HtmlEncode(sNull(drSub.Item("PostingCode"))))
                            sBuf.Append("</td>")
                            passedSort = False
                          End If
                          If Not passedSort Then
                            Select Case cl.ColumnType
                              Case ColumnTypes.ARAgingDetailPostingCode
                              Case ColumnTypes.ARAgingDetailCurrentDue
                                sBuf.Append("<td class=""Amount")
                                sBuf.Append(cl.ColumnType.ToString)
                                sBuf.Append(""" align=""")
                                sBuf.Append(cl.TextAlign)
                                sBuf.Append(""">")
                                sBuf.Append(FormatCurrency(curDueLine, 2))
                                sBuf.Append("</td>")
                              Case Else
                                sBuf.Append("<td class=""")
                                sBuf.Append(ct.ToString)
                                sBuf.Append(""" align=""")
                                sBuf.Append(cl.TextAlign)
                                sBuf.Append(""">&nbsp;</td>")
                            End Select
                          End If
                        End If
                      End If
                    Next
                    sBuf.Append("</tr>")
                  End If
                  ' Added outside the positive test, so every line of a printed account counts.
                  ' For example, lines of 50.00 and -20.00 print one row but add 30.00 to the
                  ' current total.
                  currentDueTotal += curDueLine
                Next

                ''============================
                ''Current for 30+
                ''============================

                colSpanAcctNumCols = 1
                ' Same span calculation for 30-day lines, stopping at the 30-day or PostingCode
                ' column. The span now also covers CurrentDue: in the example it runs from
                ' AccountNumber through CurrentDue, width 5 - 1 = 4.
                passedSort = False
                For Each cl As URDCol In mURD.URDColumns1
                  If cl.Include Then
                    If cl Is AcctNumCol Then passedSort = True
                    If passedSort Then
                      Select Case cl.ColumnType
                        Case ColumnTypes.ARAgingDetail30day, ColumnTypes.ARAgingDetailPostingCode
                          Exit For
                        Case Else
                          colSpanAcctNumCols += 1
                      End Select
                    End If
                  End If
                Next
                colSpanAcctNumCols = Math.Max(1, colSpanAcctNumCols - 1)

                Dim late30 As DataRow() = mDS.Tables("late30").Select("UnitAccountID = " & (iNull(drActive.Item("UnitAccountID"), 1)))

                ' Rows are built as in the current section, but the amount lands in the 30-day
                ' column. In the example layout a row is a filler, a span of 4, the amount, and
                ' fillers for 60 and 90: 8 cells.
                For Each drSub As DataRow In late30
                  passedSort = False
                  Dim l30DueLine As Decimal = decNull(drSub.Item("Balance"))
                  If l30DueLine > 0 Then
                    If Not bAdded30 Then
                      count30 += 1
                      bAdded30 = True
                    End If
                    sBuf.Append("<tr>")
                    For Each cl As URDCol In mURD.URDColumns1
                      ' Continue For skips excluded columns, doing the same job as the Include
                      ' tests in the other sections.
                      If Not cl.Include Then Continue For
                      If cl Is AcctNumCol Then

                        sBuf.Append("<td colspan=""")
                        sBuf.Append(colSpanAcctNumCols.ToString)
                        sBuf.Append(""" class=""")
                        sBuf.Append(cl.ColumnType.ToString)
                        sBuf.Append(""" align=""")
                        sBuf.Append(cl.TextAlign)
                        sBuf.Append(""">")
                        sBuf.Append(CDate(dNull(drSub.Item("PostingDate"))).ToShortDateString)
                        sBuf.Append(" - ")
                        sBuf.Append(WebUtility.HtmlEncode(sNull(drSub.Item("Description"))))
                        sBuf.Append("</td>")

                        passedSort = True

                      Else
                        ' Only the 30-day column ends the span here; CurrentDue stays under the
                        ' description.
                        If cl.ColumnType = ColumnTypes.ARAgingDetail30day Then passedSort = False
                        If cl.ColumnType = ColumnTypes.ARAgingDetailPostingCode Then
                          sBuf.Append("<td class=""")
                          sBuf.Append(cl.ColumnType.ToString)
                          sBuf.Append(""" align=""")
                          sBuf.Append(cl.TextAlign)
                          sBuf.Append(""">")
                          sBuf.Append(WebUtility.HtmlEncode(sNull(drSub.Item("PostingCode"))))
                          sBuf.Append("</td>")
                          passedSort = False
                        End If
                        If Not passedSort Then
                          Select Case cl.ColumnType
                            Case ColumnTypes.ARAgingDetailPostingCode
                            Case ColumnTypes.ARAgingDetail30day
                              sBuf.Append("<td class=""Amount")
                              sBuf.Append(cl.ColumnType.ToString)
                              sBuf.Append(""" align=""")
                              sBuf.Append(cl.TextAlign)
                              sBuf.Append(""">")

                              sBuf.Append(FormatCurrency(l30DueLine, 2))
                              sBuf.Append("</td>")
                            Case Else
                              sBuf.Append("<td class=""")
                              sBuf.Append(ct.ToString)
                              sBuf.Append(""" align=""")
                              sBuf.Append(cl.TextAlign)
                              sBuf.Append(""">&nbsp;</td>")
                          End Select
                        End If
                      End If
                    Next
                    sBuf.Append("</tr>")
                  End If
                  ' As in the current section, every line's balance is added, whether it was shown
                  ' or not.
                  thirtyDueTotal += l30DueLine
                Next

                ''============================
                ''Current for 60+
                ''============================

                colSpanAcctNumCols = 1
                ' In this loop passedSort is set after the test, so AcctNumCol itself is not
                ' counted and the start value of 1 stands in for it. The result equals the other
                ' sections' count-then-subtract, and it cannot fall below 1. Example: 1, then 2 to
                ' 5 for DisplayName through 30-day, stopping at 60-day, gives a span of 5.
                passedSort = False
                For Each cl As URDCol In mURD.URDColumns1
                  If cl.Include Then
                    If passedSort Then
                      Select Case cl.ColumnType
                        Case ColumnTypes.ARAgingDetail60day, ColumnTypes.ARAgingDetailPostingCode
                          Exit For
                        Case Else
                          colSpanAcctNumCols += 1
                      End Select
                    End If
                  End If
                  If cl Is AcctNumCol Then passedSort = True
                Next

                Dim late60 As DataRow() = mDS.Tables("late60").Select("UnitAccountID = " & (iNull(drActive.Item("UnitAccountID"), 1)))

                For Each drSub As DataRow In late60
                  passedSort = False
                  Dim l60DueLine As Decimal = decNull(drSub.Item("Balance"))
                  If l60DueLine > 0 Then
                    If Not bAdded60 Then
                      count60 += 1
                      bAdded60 = True
                    End If
                    sBuf.Append("<tr>")
                    For Each cl As URDCol In mURD.URDColumns1
                      If cl.Include Then
                        If cl Is AcctNumCol Then

                          sBuf.Append("<td colspan=""")
                          sBuf.Append(colSpanAcctNumCols.ToString)
                          sBuf.Append(""" class=""")
                          sBuf.Append(cl.ColumnType.ToString)
                          sBuf.Append(""" align=""")
                          sBuf.Append(cl.TextAlign)
                          sBuf.Append(""">")
                          sBuf.Append(CDate(dNull(drSub.Item("PostingDate"))).ToShortDateString)
                          sBuf.Append(" - ")
                          sBuf.Append(WebUtility.HtmlEncode(sNull(drSub.Item("Description"))))
                          sBuf.Append("</td>")

                          passedSort = True

                        Else
                          ' The 60-day column ends the span; a PostingCode column writes the
                          ' line's code and ends it as well.
                          If cl.ColumnType = ColumnTypes.ARAgingDetail60day Then passedSort = False
                          If cl.ColumnType = ColumnTypes.ARAgingDetailPostingCode Then
                            sBuf.Append("<td class=""")
                            sBuf.Append(cl.ColumnType.ToString)
                            sBuf.Append(""" align=""")
                            sBuf.Append(cl.TextAlign)
                            sBuf.Append(""">")
                            sBuf.Append(WebUtility.HtmlEncode(sNull(drSub.Item("PostingCode"))))
                            sBuf.Append("</td>")
                            passedSort = False
                          End If
                          If Not passedSort Then
                            Select Case cl.ColumnType
                              Case ColumnTypes.ARAgingDetailPostingCode
                              Case ColumnTypes.ARAgingDetail60day
                                sBuf.Append("<td class=""Amount")
                                sBuf.Append(cl.ColumnType.ToString)
                                sBuf.Append(""" align=""")
                                sBuf.Append(cl.TextAlign)
                                sBuf.Append(""">")

                                sBuf.Append(FormatCurrency(l60DueLine, 2))
                                sBuf.Append("</td>")
                              Case Else
                                sBuf.Append("<td class=""")
                                sBuf.Append(ct.ToString)
                                sBuf.Append(""" align=""")
                                sBuf.Append(cl.TextAlign)
                                sBuf.Append(""">&nbsp;</td>")
                            End Select
                          End If
                        End If
                      End If
                    Next
                    sBuf.Append("</tr>")
                  End If
                  sixtyDueTotal += l60DueLine

                Next

                ''============================
                ''Current for 90+
                ''============================
                colSpanAcctNumCols = 1
                ' The 90-day span stops at the 90-day or PostingCode column. In the example it
                ' covers AccountNumber through the 60-day column, width 7 - 1 = 6, so each row is
                ' a filler, the span and the amount.
                passedSort = False
                For Each cl As URDCol In mURD.URDColumns1
                  If cl.Include Then
                    If cl Is AcctNumCol Then passedSort = True
                    If passedSort Then
                      Select Case cl.ColumnType
                        Case ColumnTypes.ARAgingDetail90day, ColumnTypes.ARAgingDetailPostingCode
                          Exit For
                        Case Else
                          colSpanAcctNumCols += 1
                      End Select
                    End If
                  End If
                Next
                colSpanAcctNumCols = Math.Max(1, colSpanAcctNumCols - 1)

                Dim late90 As DataRow() = mDS.Tables("late90").Select("UnitAccountID = " & (iNull(drActive.Item("UnitAccountID"), 1)))

                For Each drSub As DataRow In late90
                  passedSort = False
                  Dim l90DueLine As Decimal = decNull(drSub.Item("Balance"))
                  If l90DueLine > 0 Then
                    If Not bAdded90 Then
                      count90 += 1
                      bAdded90 = True
                    End If
                    sBuf.Append("<tr>")
                    For Each cl As URDCol In mURD.URDColumns1
                      If cl.Include Then
                        If cl Is AcctNumCol Then

                          sBuf.Append("<td colspan=""")
                          sBuf.Append(colSpanAcctNumCols.ToString)
                          sBuf.Append(""" class=""")
                          sBuf.Append(cl.ColumnType.ToString)
                          sBuf.Append(""" align=""")
                          sBuf.Append(cl.TextAlign)
                          sBuf.Append(""">")
                          sBuf.Append(CDate(dNull(drSub.Item("PostingDate"))).ToShortDateString)
                          sBuf.Append(" - ")
                          sBuf.Append(WebUtility.HtmlEncode(sNull(drSub.Item("Description"))))
                          sBuf.Append("</td>")

                          passedSort = True
                        Else
                          If cl.ColumnType = ColumnTypes.ARAgingDetail90day Then passedSort = False
                          If cl.ColumnType = ColumnTypes.ARAgingDetailPostingCode Then
                            sBuf.Append("<td class=""")
                            sBuf.Append(cl.ColumnType.ToString)
                            sBuf.Append(""" align=""")
                            sBuf.Append(cl.TextAlign)
                            sBuf.Append(""">")
                            sBuf.Append(WebUtility.HtmlEncode(sNull(drSub.Item("PostingCode"))))
                            sBuf.Append("</td>")
                            passedSort = False
                          End If
                          If Not passedSort Then
                            Select Case cl.ColumnType
                              Case ColumnTypes.ARAgingDetailPostingCode
                              Case ColumnTypes.ARAgingDetail90day
                                sBuf.Append("<td class=""Amount")
                                sBuf.Append(cl.ColumnType.ToString)
                                sBuf.Append(""" align=""")
                                sBuf.Append(cl.TextAlign)
                                sBuf.Append(""">")

                                sBuf.Append(FormatCurrency(l90DueLine, 2))
                                sBuf.Append("</td>")
                              Case Else
                                sBuf.Append("<td class=""")
                                ' Unlike the other sections, filler cells in 90-day rows take
                                ' their own column's type as class instead of ct.
                                sBuf.Append(cl.ColumnType.ToString().ToString())
                                sBuf.Append(""" align=""")
                                sBuf.Append(cl.TextAlign)
                                sBuf.Append(""">&nbsp;</td>")
                            End Select
                          End If
                        End If
                      End If
                    Next
                    sBuf.Append("</tr>")
                  End If
                  ninetyDueTotal += l90DueLine
                Next

                '' skip line to break next unit 
                sBuf.Append("<tr><td>&nbsp;</td></tr>")
              End If

            End If


          Next
        Next

        '' Write the totals for the account

        sBuf.Append("<tr>")
        ' Grand totals row in the user layout. The Totals label goes in AcctNumCol with colspan 1,
        ' so the columns the detail spans covered get their own cells here. If no account was
        ' printed, AcctNumCol is Nothing and no label is written.
        passedSort = False
        Dim tempColcss As String = ""
        For Each cl As URDCol In mURD.URDColumns1
          If cl.Include Then
            If cl Is AcctNumCol Then
              ' tempColcss already holds its own quotes and is reused for every non-amount cell.
              ' Cells before AcctNumCol is reached get it while it is still empty.
              tempColcss = """total" & cl.ColumnType.ToString & """"
              sBuf.Append("<td colspan=""1"" class=")
              sBuf.Append(tempColcss)
              sBuf.Append(""" align=""")
              sBuf.Append(cl.TextAlign)
              sBuf.Append(""">Totals: </td>")
              passedSort = True
            Else
              Select Case cl.ColumnType
                Case ColumnTypes.ARAgingDetail30day
                  ' Amount totals are aligned with HeaderAlign, whereas the detail cells use
                  ' TextAlign.
                  sBuf.Append("<td class=""amounttotal")
                  sBuf.Append(cl.ColumnType.ToString)
                  sBuf.Append(""" align=""")
                  sBuf.Append(cl.HeaderAlign)
                  sBuf.Append(""">")
                  sBuf.Append(FormatCurrency(thirtyDueTotal, 2))
                  sBuf.Append("</td>")

                Case ColumnTypes.ARAgingDetail60day
                  sBuf.Append("<td class=""amounttotal")
                  sBuf.Append(cl.ColumnType.ToString)
                  sBuf.Append(""" align=""")
                  sBuf.Append(cl.HeaderAlign)
                  sBuf.Append(""">")
                  sBuf.Append(FormatCurrency(sixtyDueTotal, 2))
                  sBuf.Append("</td>")
                Case ColumnTypes.ARAgingDetail90day
                  sBuf.Append("<td class=""amounttotal")
                  sBuf.Append(cl.ColumnType.ToString)
                  sBuf.Append(""" align=""")
                  sBuf.Append(cl.HeaderAlign)
                  sBuf.Append(""">")
                  sBuf.Append(FormatCurrency(ninetyDueTotal, 2))
                  sBuf.Append("</td>")
                Case ColumnTypes.ARAgingDetailCurrentDue
                  sBuf.Append("<td class=""amounttotal")
                  sBuf.Append(cl.ColumnType.ToString)
                  sBuf.Append(""" align=""")
                  sBuf.Append(cl.HeaderAlign)
                  sBuf.Append(""">")
                  sBuf.Append(FormatCurrency(currentDueTotal, 2))
                  sBuf.Append("</td>")
                Case ColumnTypes.ARAgingDetailTotalDue
                  sBuf.Append("<td class=""amounttotal")
                  sBuf.Append(cl.ColumnType.ToString)
                  sBuf.Append(""" align=""")
                  sBuf.Append(cl.HeaderAlign)
                  sBuf.Append(""">")
                  sBuf.Append(FormatCurrency(allDueTotal, 2))
                  sBuf.Append("</td>")
                Case Else
                  sBuf.Append("<td class=")
                  sBuf.Append(tempColcss)
                  sBuf.Append(">&nbsp;</td>")
              End Select
            End If
          End If
        Next
        sBuf.Append("</tr>")

        '' skip line before posting code summary (and account totals)
        sBuf.Append("<tr><td>&nbsp;</td></tr>")

        '' this is the start of the posting code summary 
        '' skip line before posting code summary (and account totals)
        If mBShowPostingCodeSummary Then
          ' The summary is a nested, right-aligned table inside one cell spanning all visible
          ' columns. Its rows walk the same column list, so each amount sits under a cell of the
          ' matching column type.
          sBuf.Append("<tr>")
          sBuf.Append("<td colspan=""")
          sBuf.Append(mURD.VisibleColumnCount)
          sBuf.Append(""" align=""right"">")
          sBuf.Append("<table class=""none"" border=""0"" align=""right"">")

          ' Five running totals for the codes shown below, by index: 0 = 30 day, 1 = 60 day, 2 =
          ' 90 day, 3 = current, 4 = total sum. Each starts as a Decimal zero, so the late-bound
          ' additions on these Object items stay Decimal.
          Dim pcTotalCurDue = New ArrayList
          Dim loopindex = 0
          While loopindex <= 4
            pcTotalCurDue.Add(0D)
            loopindex += 1
          End While

          ' Chooses the label column: tempColtypes becomes the type of the last included column
          ' before the first amount column. In the example layout it ends as DisplayName, so each
          ' posting code's name is written in that column.
          For Each cl As URDCol In mURD.URDColumns1
            If cl.Include Then
              Select Case cl.ColumnType
                Case ColumnTypes.ARAgingDetailTotalDue, ColumnTypes.ARAgingDetailCurrentDue, ColumnTypes.ARAgingDetail30day, ColumnTypes.ARAgingDetail60day, ColumnTypes.ARAgingDetail90day
                  Exit For
                Case Else
                  tempColtypes = cl.ColumnType
              End Select
            End If
          Next

          '' output each posting code 
          Dim currentPostingCode As PostingCodeTotals
          ' Only codes with a positive TotalSum get a row and feed the running totals. Codes that
          ' net to zero or to a credit are left out of this summary.
          For Each currentPostingCode In mPostingCodeObjects
            If currentPostingCode.TotalSum > 0 Then
              sBuf.Append("<tr>")
              If mBShowPostingCodeSummary Then
                '' fill in cells to align with 30 - 90 columns
                ct = ColumnTypes.Blank
                For Each cl As URDCol In mURD.URDColumns1
                  If cl.Include Then
                    If Not cl.ColumnType = ColumnTypes.Blank Then ct = cl.ColumnType
                    Select Case cl.ColumnType
                      ' Case tempColtypes is tested first, so every included column of that type
                      ' shows the label. If the chosen type is Blank, each Blank column gets it.
                      Case tempColtypes   '' fill in the posting code in the corresponding cell
                        sBuf.Append("<td class=""Amount")
                        sBuf.Append(cl.ColumnType.ToString)
                        sBuf.Append(""" align=""right"">")
                        sBuf.Append(WebUtility.HtmlEncode(currentPostingCode.PostingCode))
                        sBuf.Append(":&nbsp;</td>")
                      Case ColumnTypes.ARAgingDetail30day
                        sBuf.Append("<td class=""Amount")
                        sBuf.Append(cl.ColumnType.ToString)
                        sBuf.Append("""align=""right"">")
                        sBuf.Append(FormatCurrency(currentPostingCode.Total30, 2))
                        sBuf.Append("</td>")
                        pcTotalCurDue.Item(0) = pcTotalCurDue.Item(0) + currentPostingCode.Total30

                      Case ColumnTypes.ARAgingDetail60day
                        sBuf.Append("<td class=""Amount")
                        sBuf.Append(cl.ColumnType.ToString)
                        sBuf.Append("""align=""right"">")
                        sBuf.Append(FormatCurrency(currentPostingCode.Total60, 2))
                        sBuf.Append("</td>")
                        pcTotalCurDue.Item(1) = pcTotalCurDue.Item(1) + currentPostingCode.Total60

                      Case ColumnTypes.ARAgingDetail90day
                        sBuf.Append("<td class=""Amount")
                        sBuf.Append(cl.ColumnType.ToString)
                        sBuf.Append("""align=""right"">")
                        sBuf.Append(FormatCurrency(currentPostingCode.Total90, 2))
                        sBuf.Append("</td>")
                        pcTotalCurDue.Item(2) = pcTotalCurDue.Item(2) + currentPostingCode.Total90

                      Case ColumnTypes.ARAgingDetailCurrentDue
                        sBuf.Append("<td class=""Amount")
                        sBuf.Append(cl.ColumnType.ToString)
                        sBuf.Append("""align=""right"">")
                        sBuf.Append(FormatCurrency(currentPostingCode.TotalCurrent, 2))
                        sBuf.Append("</td>")
                        pcTotalCurDue.Item(3) = pcTotalCurDue.Item(3) + currentPostingCode.TotalCurrent

                      Case ColumnTypes.ARAgingDetailTotalDue
                        sBuf.Append("<td class=""Amount")
                        sBuf.Append(cl.ColumnType.ToString)
                        sBuf.Append("""align=""right"">")
                        sBuf.Append(FormatCurrency(currentPostingCode.TotalSum, 2))
                        sBuf.Append("</td>")
                        pcTotalCurDue.Item(4) = pcTotalCurDue.Item(4) + currentPostingCode.TotalSum

                      ' Other columns get empty cells so the nested rows keep one cell per
                      ' included column.
                      Case Else
                        sBuf.Append("<td class=""")
                        sBuf.Append(cl.ColumnType.ToString)
                        sBuf.Append("""></td>")
                    End Select
                  End If
                Next
              End If
              sBuf.Append("</tr>")
            End If
          Next

          '' Special case for posting codes, need to write out the totals for the columns that might be set in the account details columns so
          '' they line up (30 - totalsum)
          '' need to write out the count of blank columns after we finish the definitions
          sBuf.Append("<tr>")
          ' Summary totals row: each amount column shows its running total from pcTotalCurDue, and
          ' Blank columns take the class of the last non-blank column to their left through ct.
          ct = ColumnTypes.Blank
          For Each cl As URDCol In mURD.URDColumns1
            If cl.Include Then
              If Not cl.ColumnType = ColumnTypes.Blank Then ct = cl.ColumnType
              Select Case cl.ColumnType
                Case ColumnTypes.ARAgingDetail30day
                  sBuf.Append("<td class=""amounttotal")
                  sBuf.Append(cl.ColumnType.ToString)
                  sBuf.Append("""align=""right"">")
                  sBuf.Append(FormatCurrency(pcTotalCurDue.Item(0), 2))
                  sBuf.Append("</td>")
                Case ColumnTypes.ARAgingDetail60day
                  sBuf.Append("<td class=""amounttotal")
                  sBuf.Append(cl.ColumnType.ToString)
                  sBuf.Append("""align=""right"">")
                  sBuf.Append(FormatCurrency(pcTotalCurDue.Item(1), 2))
                  sBuf.Append("</td>")
                Case ColumnTypes.ARAgingDetail90day
                  sBuf.Append("<td class=""amounttotal")
                  sBuf.Append(cl.ColumnType.ToString)
                  sBuf.Append("""align=""right"">")
                  sBuf.Append(FormatCurrency(pcTotalCurDue.Item(2), 2))
                  sBuf.Append("</td>")
                Case ColumnTypes.ARAgingDetailCurrentDue
                  sBuf.Append("<td class=""amounttotal")
                  sBuf.Append(cl.ColumnType.ToString)
                  sBuf.Append("""align=""right"">")
                  sBuf.Append(FormatCurrency(pcTotalCurDue.Item(3), 2))
                  sBuf.Append("</td>")
                Case ColumnTypes.ARAgingDetailTotalDue
                  sBuf.Append("<td class=""amounttotal")
                  sBuf.Append(cl.ColumnType.ToString)
                  sBuf.Append(""" align=""right"">")
                  sBuf.Append(FormatCurrency(pcTotalCurDue.Item(4), 2))
                  sBuf.Append("</td>")
                Case ColumnTypes.Blank
                  sBuf.Append("<td class=""")
                  sBuf.Append(ct.ToString)
                  sBuf.Append(""" align=""right"">&nbsp;</td>")
                Case Else
                  sBuf.Append("<td class=""")
                  sBuf.Append(cl.ColumnType.ToString)
                  sBuf.Append("""></td>")
              End Select
            End If
          Next
          sBuf.Append("</tr>")
          sBuf.Append("</table>")
          sBuf.Append("</td>")
          sBuf.Append("</tr>")
        End If
        sBuf.Append("</td></tr></table>")
        sBuf.Append("</table>")
        sBuf.Append(vbNewLine)

        '' append the javascript to update counts if show counts is set; it skips any span
        '' that was not written
        If ShowCounts Then
          ' The script follows the body content, so when it runs every header span that was
          ' written is already in the document.
          sBuf.Append("</body>")
          sBuf.Append("<script type=""text/javascript"" language=""javascript"">")

          ' Each header gains the text ' (n)', where n is the number of accounts with at least one
          ' positive line in that bucket. For example, three such 30-day accounts add ' (3)' to
          ' the 30-day header.
          sBuf.Append("   if (document.getElementById('sCur')) document.getElementById('sCur').innerText = ' (")
          sBuf.Append(countCurrent)
          sBuf.Append(")';")

          sBuf.Append("   if (document.getElementById('s30')) document.getElementById('s30').innerText = ' (")
          sBuf.Append(count30)
          sBuf.Append(")';")

          sBuf.Append("   if (document.getElementById('s60')) document.getElementById('s60').innerText = ' (")
          sBuf.Append(count60)
          sBuf.Append(")';")

          sBuf.Append("   if (document.getElementById('s90')) document.getElementById('s90').innerText = ' (")
          sBuf.Append(count90)
          sBuf.Append(")';")

          sBuf.Append("</script>")
          sBuf.Append("</html>")


        Else
          sBuf.Append("</body></html>")
        End If

      Else  'use default layout

        ' Fixed layout used when no definition is set. It has eight columns: Unit, Account Number
        ' spanning two, Total Due, Current, 30, 60 and 90 Days. Every title and group header
        ' therefore spans 8.
        sBuf.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
        sBuf.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
        sBuf.Append("<head><title>")
        sBuf.Append("AR Aging Detail Report")
        sBuf.Append("</title>")
        sBuf.Append("<script language=""javascript"" type=""text/javascript""> ")
        sBuf.Append("function fPrint()")
        sBuf.Append("{")
        sBuf.Append(" document.all.lPrint.style.visibility = ""hidden"";")
        sBuf.Append(" document.all.lClose.style.visibility = ""hidden"";")
        sBuf.Append(" window.print();")
        sBuf.Append(" document.all.lPrint.style.visibility = ""visible"";")
        sBuf.Append(" document.all.lClose.style.visibility = ""visible"";")
        sBuf.Append("}")
        sBuf.Append("</script></head><body>")
        ' The style block is written inline after the body opens. Its classes bodyStyle, header,
        ' desc and total are the ones this fixed layout uses.
        sBuf.Append("<style type=""text/css"">")

        sBuf.Append("table.bodyStyle {")
        sBuf.Append(vbNewLine)
        sBuf.Append("background-color: white;")
        sBuf.Append(vbNewLine)
        sBuf.Append("cellpadding:0;cellspacing:0;")
        sBuf.Append("}")
        sBuf.Append(vbNewLine)

        sBuf.Append("table.bodyStyle th {")
        sBuf.Append(vbNewLine)
        sBuf.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
        sBuf.Append("cellpadding:0;cellspacing:0;")
        sBuf.Append("border-style:groove;")
        sBuf.Append(vbNewLine)
        sBuf.Append("border-bottom-width:2px;")
        sBuf.Append(vbNewLine)
        sBuf.Append("border-top-width:0px;")
        sBuf.Append(vbNewLine)
        sBuf.Append("border-right-width:0px;")
        sBuf.Append(vbNewLine)
        sBuf.Append("border-left-width:0px;}")
        sBuf.Append(vbNewLine)

        sBuf.Append("table.bodyStyle td.header {")
        sBuf.Append(vbNewLine)
        sBuf.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
        sBuf.Append("}")
        sBuf.Append(vbNewLine)

        sBuf.Append("table.bodyStyle td.desc {")
        sBuf.Append(vbNewLine)
        sBuf.Append("font-family:Arial;font-size:8pt;font-style:italic;")
        sBuf.Append("}")
        sBuf.Append(vbNewLine)

        sBuf.Append("table.bodyStyle td {")
        sBuf.Append(vbNewLine)
        sBuf.Append("font-family:Arial;font-size:8pt;")
        ' mso-number-format:\@ marks the cells as text when the page is opened in Excel.
        sBuf.Append("mso-number-format:\@;")
        sBuf.Append(vbNewLine)
        sBuf.Append("}")

        sBuf.Append("table.bodyStyle td.total {")
        sBuf.Append(vbNewLine)
        sBuf.Append("font-family:Arial;font-size:8pt;font-weight:bold;text-align:right;")
        sBuf.Append("cellpadding:0;")
        sBuf.Append("border-style:groove;")
        sBuf.Append(vbNewLine)
        sBuf.Append("border-bottom-width:0px;")
        sBuf.Append(vbNewLine)
        sBuf.Append("border-top-width:1px;")
        sBuf.Append(vbNewLine)
        sBuf.Append("border-right-width:0px;")
        sBuf.Append(vbNewLine)
        sBuf.Append("border-left-width:0px;}")

        ' During printing, display: table-header-group repeats the thead rows at the top of each
        ' printed page.
        sBuf.Append("@media print {")
        sBuf.Append("thead {display: table-header-group;}")
        sBuf.Append("}")

        sBuf.Append(vbNewLine)
        sBuf.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
        sBuf.Append("</style>")

        sBuf.Append(vbNewLine)

        sBuf.Append("<table width = ""100%"" border = ""0"">")
        sBuf.Append(vbNewLine)
        sBuf.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

        sBuf.Append("<thead>")
        sBuf.Append("<tr><td class=""header"" colspan=""8"">")
        sBuf.Append(ClientName)
        sBuf.Append("</td></tr>")
        sBuf.Append("<tr><td class=""header"" colspan=""8"">")
        sBuf.Append(ReportTitle)
        sBuf.Append("</td></tr>")
        sBuf.Append("<tr><td class=""header"" colspan=""8"">Period Through: ")
        sBuf.Append(mAsOfDate.ToShortDateString())
        sBuf.Append("</td></tr>")
        sBuf.Append("<tr><td>&nbsp;</td></tr>")

        sBuf.Append("<tr>")
        sBuf.Append("<th align=""left"">Unit</th>")
        sBuf.Append("<th align=""left"" colspan=""2"">Account Number</th>")
        sBuf.Append("<th align=""right"">Total Due</th>")
        ' All four count spans are always written in this layout, which is why the closing script
        ' can address them without existence checks.
        sBuf.Append("<th align=""right"">Current<span id=""sCur""></span></th>")
        sBuf.Append("<th align=""right"">30 Days<span id=""s30""></span></th>")
        sBuf.Append("<th align=""right"">60 Days<span id=""s60""></span></th>")
        sBuf.Append("<th align=""right"">90 Days<span id=""s90""></span></th>")
        sBuf.Append("</tr>")
        sBuf.Append("</thead>")

        'build the databody, loop through all of the accounts and display the account, if it has money dues.

        Dim currentDueTotal As Decimal = 0
        Dim thirtyDueTotal As Decimal = 0
        Dim sixtyDueTotal As Decimal = 0
        Dim ninetyDueTotal As Decimal = 0
        Dim allDueTotal As Decimal = 0
        Dim oneTimeBreakHeader = True
        ' Same group-by-group scan as the user layout, but over the total table's rows in their
        ' stored order, with no sort and no prior/current owner filter.
        For Each dr As DataRow In mDS.Tables("groups").Rows
          oneTimeBreakHeader = True
          For Each drActive As DataRow In mDS.Tables("total").Rows
            If CBool(iNull(dr.Item("GroupID"), 0) <> 0 And iNull(dr.Item("GroupID"), 0) = iNull(drActive.Item("GroupID"), 0)) Then
              If oneTimeBreakHeader Then
                '' Start the next section
                sBuf.Append("<tr><th colspan=""8"" align=""left"">")
                sBuf.Append(WebUtility.HtmlEncode(sNull(dr.Item("GroupName"), 0)))
                sBuf.Append(" </th></tr>")
                sBuf.Append(vbNewLine)
                oneTimeBreakHeader = False
              End If

              '' Only write the row, if it has anything due.
            Else
              Continue For
            End If


            'only print the totals if something is due
            If decNull(drActive.Item("balance")) > 0 Then
              ' Zero and negative balances are skipped together with their detail lines, as in the
              ' user layout.
              allDueTotal += decNull(drActive.Item("balance"))

              '' Write the header row for the bulding, and a parameter row for each account

              Dim bAddedCurrent As Boolean = False
              Dim bAdded30 As Boolean = False
              Dim bAdded60 As Boolean = False
              Dim bAdded90 As Boolean = False

              '' Start with the line/unit
              sBuf.Append("<tr>")

              'based on the sort column common to all dets we show the unit or lotnumber(lotnumber only for homeowners)
              'even though we sort by lotnumber we show the unitnumber field if there is data, good for rentals etc. 
              Dim numberinuse As String = ""
              ' The Unit column shows UnitNumber, falling back to LotNumber when the unit number
              ' is empty.
              If sNull(drActive.Item("UnitNumber")) = "" Then
                numberinuse = sNull(drActive.Item("LotNumber"))
              Else
                numberinuse = sNull(drActive.Item("UnitNumber"))
              End If

              sBuf.Append("<td>")
              sBuf.Append(WebUtility.HtmlEncode(numberinuse))
              sBuf.Append("</td>")

              sBuf.Append("<td colspan=""2"">")
              sBuf.Append(WebUtility.HtmlEncode(sNull(drActive.Item("AccountNumber"))))
              sBuf.Append("</td>")

              sBuf.Append("<td align=""right"">")
              sBuf.Append(FormatCurrency(decNull(drActive.Item("balance")), 2))
              sBuf.Append("</td>")

              ' Four empty cells fill Current through 90 Days; the amounts sit on the detail rows.
              sBuf.Append("<td></td>")
              sBuf.Append("<td></td>")
              sBuf.Append("<td></td>")
              sBuf.Append("<td></td>")
              sBuf.Append("</tr>")

              '' Now, write all the current details, note the left hand columns in blank
              Dim currentDue As DataRow() = mDS.Tables("current").Select("UnitAccountID = " & (iNull(drActive.Item("UnitAccountID"), 1)))
              ' Detail rows place the amount by position: a blank Unit cell, the date and
              ' description over the two Account Number columns, then blanks up to the bucket's
              ' own column. A current row is 1+2+1+1+3 = 8 cells.
              For Each drSub As DataRow In currentDue
                Dim drCurrent As Decimal = decNull(drSub.Item("Balance"))

                If drCurrent > 0 Then
                  If Not bAddedCurrent Then
                    countCurrent += 1
                    bAddedCurrent = True
                  End If

                  '' Start with the line/unit

                  sBuf.Append("<tr>")
                  sBuf.Append("<td></td>")  '' unit 
                  sBuf.Append("<td colspan=""2"" class=""desc"">")
                  ' This layout separates the date and description with a space; the user layout
                  ' uses ' - '.
                  sBuf.Append(CDate(dNull(drSub.Item("PostingDate"))).ToShortDateString)
                  sBuf.Append(" ")
                  sBuf.Append(WebUtility.HtmlEncode(sNull(drSub.Item("Description"))))
                  sBuf.Append("</td>")
                  'code used to blank 
                  sBuf.Append("<td></td>")
                  sBuf.Append("<td align=""right"">")
                  sBuf.Append(FormatCurrency(drCurrent, 2))
                  sBuf.Append("</td>")
                  sBuf.Append("<td></td>")
                  sBuf.Append("<td></td>")
                  sBuf.Append("<td></td>")
                  sBuf.Append("</tr>")
                End If
                ' Every line is added whether it was shown or not, matching the user layout.
                currentDueTotal += drCurrent
              Next

              ''
              ''Current For Rent 30+

              Dim late30 As DataRow() = mDS.Tables("late30").Select("UnitAccountID = " & (iNull(drActive.Item("UnitAccountID"), 1)))
              For Each drSub As DataRow In late30
                Dim dr30 As Decimal = decNull(drSub.Item("Balance"))

                If dr30 > 0 Then
                  If Not bAdded30 Then
                    Me.count30 += 1
                    bAdded30 = True
                  End If
                  '' Start with the line/unit

                  sBuf.Append("<tr>")
                  sBuf.Append("<td></td>")  '' unit 
                  sBuf.Append("<td colspan=""2"" class=""desc"">")
                  sBuf.Append(CDate(dNull(drSub.Item("PostingDate"))).ToShortDateString)
                  sBuf.Append(" ")
                  sBuf.Append(WebUtility.HtmlEncode(sNull(drSub.Item("Description"))))
                  sBuf.Append("</td>")
                  'code used to blank 
                  sBuf.Append("<td></td>")
                  sBuf.Append("<td></td>")
                  sBuf.Append("<td align=""right"">")
                  ' Here FormatCurrency gets -1 digits, meaning the regional default, rather than
                  ' the fixed 2 used for current amounts. The 60 and 90 day lines do the same.
                  sBuf.Append(FormatCurrency(dr30, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                  'this is beginning of the next layer down on a row-- so you can see the detail-- closing off and readying for new td 
                  sBuf.Append("</td>")
                  sBuf.Append("<td></td>")
                  sBuf.Append("<td></td>")
                  sBuf.Append("</tr>")
                End If

                thirtyDueTotal += dr30
              Next

              ''
              ''Current For Rent 60+
              ''
              Dim late60 As DataRow() = mDS.Tables("late60").Select("UnitAccountID = " & (iNull(drActive.Item("UnitAccountID"), 1)))
              For Each drSub As DataRow In late60
                Dim dr60 As Decimal = decNull(drSub.Item("Balance"))

                If dr60 > 0 Then
                  If Not bAdded60 Then
                    count60 += 1
                    bAdded60 = True
                  End If

                  '' Start with the line/unit
                  sBuf.Append("<tr>")
                  sBuf.Append("<td></td>")  '' unit 
                  sBuf.Append("<td colspan=""2"" class=""desc"">")
                  sBuf.Append(CDate(dNull(drSub.Item("PostingDate"))).ToShortDateString)
                  sBuf.Append(" ")
                  sBuf.Append(WebUtility.HtmlEncode(sNull(drSub.Item("Description"))))
                  sBuf.Append("</td>")
                  'code used to blank 
                  sBuf.Append("<td></td>")
                  sBuf.Append("<td></td>")
                  sBuf.Append("<td></td>")
                  sBuf.Append("<td align=""right"">")
                  sBuf.Append(FormatCurrency(dr60, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                  'this is beginning of the next layer down on a row-- so you can see the detail-- closing off and readying for new td 
                  sBuf.Append("</td>")
                  sBuf.Append("<td></td>")
                  sBuf.Append("</tr>")
                End If

                sixtyDueTotal += dr60
              Next

              ''
              ''Current For Rent 90+
              ''
              Dim late90 As DataRow() = mDS.Tables("late90").Select("UnitAccountID = " & (iNull(drActive.Item("UnitAccountID"), 1)))
              For Each drSub As DataRow In late90
                Dim dr90 As Decimal = decNull(drSub.Item("Balance"))

                If dr90 > 0 Then
                  If Not bAdded90 Then
                    count90 += 1
                    bAdded90 = True
                  End If

                  '' Start with the line/unit
                  sBuf.Append("<tr>")
                  sBuf.Append("<td></td>")  '' unit 
                  sBuf.Append("<td colspan=""2"" class=""desc"">")
                  sBuf.Append(CDate(dNull(drSub.Item("PostingDate"))).ToShortDateString)
                  sBuf.Append(" ")
                  sBuf.Append(WebUtility.HtmlEncode(sNull(drSub.Item("Description"))))
                  sBuf.Append("</td>")
                  'code used to blank 
                  sBuf.Append("<td></td>")
                  sBuf.Append("<td></td>")
                  sBuf.Append("<td></td>")
                  sBuf.Append("<td></td>")
                  sBuf.Append("<td align=""right"">")
                  sBuf.Append(FormatCurrency(dr90, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
                  sBuf.Append("</td>")
                  sBuf.Append("</tr>")

                End If

                ninetyDueTotal += dr90
              Next

            End If
          Next
        Next

        ' The totals row keeps the eight-column positions: a blank Unit cell, the label over
        ' Account Number, then Total Due and the four buckets.
        sBuf.Append("<tr><td>&nbsp;</td></tr>")
        sBuf.Append("<tr>")
        sBuf.Append("<td class=""total""></td>")
        sBuf.Append("<td class=""total"" colspan=""2"" align=""right"">Totals:</td>")
        sBuf.Append("<td class=""total"" align=""right"">")
        sBuf.Append(FormatCurrency(allDueTotal, 2))
        sBuf.Append("</td>")
        sBuf.Append("<td class=""total"" align=""right"">")
        sBuf.Append(FormatCurrency(currentDueTotal, 2))
        sBuf.Append("</td>")
        sBuf.Append("<td class=""total"">")
        sBuf.Append(FormatCurrency(thirtyDueTotal, 2))
        sBuf.Append("</td>")
        sBuf.Append("<td class=""total"">")
        sBuf.Append(FormatCurrency(sixtyDueTotal, 2))
        sBuf.Append("</td>")
        sBuf.Append("<td class=""total"">")
        sBuf.Append(FormatCurrency(ninetyDueTotal, 2))
        sBuf.Append("</td>")
        sBuf.Append("</tr>")
        sBuf.Append("<tr><td>&nbsp;</td></tr>")

        '' this is the start of the posting code summary 
        '' skip line before posting code summary (and account totals)
        If mBShowPostingCodeSummary Then

          ' Running totals indexed as in the user layout: 0 = 30 day, 1 = 60 day, 2 = 90 day, 3 =
          ' current, 4 = total sum.
          Dim OverallTotalCurDue = New ArrayList
          Dim loopindex = 0
          While loopindex <= 4
            OverallTotalCurDue.Add(0D)
            loopindex += 1
          End While


          '' output each posting code 
          Dim currentPostingCode As PostingCodeTotals
          For Each currentPostingCode In mPostingCodeObjects
            'Was a greater than but we are dealing with net positive credit balances
            If Convert.ToBoolean(currentPostingCode.TotalSum) Then
              ' Convert.ToBoolean is True for any non-zero TotalSum, so codes with a net credit
              ' are listed and summed here, while the user layout lists only positive ones.
              sBuf.Append("<tr>")
              'fill the array storage with the current net codes
              OverallTotalCurDue.Item(0) = OverallTotalCurDue.Item(0) + currentPostingCode.Total30
              OverallTotalCurDue.Item(1) = OverallTotalCurDue.Item(1) + currentPostingCode.Total60
              OverallTotalCurDue.Item(2) = OverallTotalCurDue.Item(2) + currentPostingCode.Total90
              OverallTotalCurDue.Item(3) = OverallTotalCurDue.Item(3) + currentPostingCode.TotalCurrent
              OverallTotalCurDue.Item(4) = OverallTotalCurDue.Item(4) + currentPostingCode.TotalSum

              '' first, blank out cells to align with total columns
              sBuf.Append("<td colspan=""3"" align=""right""><b>")
              ' The code label spans Unit and Account Number, three columns, so the amounts line
              ' up under Total Due and the bucket columns.
              sBuf.Append(WebUtility.HtmlEncode(currentPostingCode.PostingCode))
              sBuf.Append(":</b></td>")

              sBuf.Append("<td align=""right"">")
              sBuf.Append(FormatCurrency(currentPostingCode.TotalSum, 2))
              sBuf.Append("</td>")

              sBuf.Append("<td align=""right"">")
              sBuf.Append(FormatCurrency(currentPostingCode.TotalCurrent, 2))
              sBuf.Append("</td>")

              sBuf.Append("<td align=""right"">")
              sBuf.Append(FormatCurrency(currentPostingCode.Total30, 2))
              sBuf.Append("</td>")

              sBuf.Append("<td align=""right"">")
              sBuf.Append(FormatCurrency(currentPostingCode.Total60, 2))
              sBuf.Append("</td>")

              sBuf.Append("<td align=""right"">")
              sBuf.Append(FormatCurrency(currentPostingCode.Total90, 2))
              sBuf.Append("</td>")


              sBuf.Append("</tr>")
            End If
          Next

          '' Posting Code Section show Totals From Array For pcTotalCurDue
          sBuf.Append("<tr>")
          ' Totals are read in the order 4, 3, 0, 1, 2 so they match the column order Total Due,
          ' Current, 30, 60, 90.
          sBuf.Append("<td class=""total"" colspan=""3"" align=""right""><b></b></td>")
          sBuf.Append("<td align=""right"" class=""total"">")
          sBuf.Append(FormatCurrency(OverallTotalCurDue.Item(4), 2))
          sBuf.Append("</td>")
          sBuf.Append("<td align=""right"" class=""total"">")
          sBuf.Append(FormatCurrency(OverallTotalCurDue.Item(3), 2))
          sBuf.Append("</td>")
          sBuf.Append("<td align=""right"" class=""total"">")
          sBuf.Append(FormatCurrency(OverallTotalCurDue.Item(0), 2))
          sBuf.Append("</td>")
          sBuf.Append("<td align=""right"" class=""total"">")
          sBuf.Append(FormatCurrency(OverallTotalCurDue.Item(1), 2))
          sBuf.Append("</td>")
          sBuf.Append("<td align=""right"" class=""total"">")
          sBuf.Append(FormatCurrency(OverallTotalCurDue.Item(2), 2))
          sBuf.Append("</td>")

          sBuf.Append("</tr>")
        End If


        sBuf.Append("</td></tr></table>")
        sBuf.Append("</table>")
        sBuf.Append(vbNewLine)

        '' append the javascript to update counts if show counts is set
        If ShowCounts Then
          sBuf.Append("</body>")

          sBuf.Append("<script type=""text/javascript"" language=""javascript"">")

          ' The spans are addressed through their ids as global script names, with no existence
          ' check.
          sBuf.Append("   sCur.innerText = ' (")
          sBuf.Append(countCurrent)
          sBuf.Append(")';")

          sBuf.Append("   s30.innerText = ' (")
          sBuf.Append(count30)
          sBuf.Append(")';")

          sBuf.Append("   s60.innerText = ' (")
          sBuf.Append(count60)
          sBuf.Append(")';")

          sBuf.Append("   s90.innerText = ' (")
          sBuf.Append(count90)
          sBuf.Append(")';")

          sBuf.Append("</script>")
          sBuf.Append("</html>")


        Else
          sBuf.Append("</body></html>")
        End If

      End If
      ' The finished page reaches the base class through AddHTML only when every step above
      ' succeeded.
      Me.AddHTML = sBuf.ToString


    Catch ex As Exception
      ' On any exception the message is passed back through erMsg and the partly built page is
      ' dropped.
      erMsg = ex.Message
      Me.CloseStream()
      Return False
    End Try
    Me.CloseStream()
    Return True
  End Function

#End Region

End Class

#End Region
