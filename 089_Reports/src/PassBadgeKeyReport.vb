' Builds an HTML report of issued items (type, serial number, holder, owner flag, issue and expiry
' dates) grouped by unit address for one client. RunReport fills the PBK table of a new DataSet
' from a stored procedure using the client ID and type, then calls RunHTMLReport to render it into
' mHTML. RunHTMLReport takes one of two paths. When a UserReportDefinition was given to the
' constructor, it supplies the columns, the sort and a current/prior-owner filter. Otherwise fixed
' columns are written with inline styles, and consecutive rows for the same unit share one address
' block. mDS is the state the two methods share, so rendering only works after RunReport has
' filled it.
Imports CommonClasses
Imports CaliberData
Imports AlmeVo
Imports Reports.Sorters
Imports System.Text
Imports System.Reflection
Imports System.Net
Imports LoggingService

Public Class PassBadgeKeyReport
  Inherits CommonClasses.ReportBase

  ''' <summary>
  ''' Passed as the second argument of the stored procedure; stays 0 unless a constructor sets it.
  ''' </summary>
  Dim mTypeID As Integer = 0
  ''' <summary>
  ''' Filled only by RunReport. RunHTMLReport reads it, so calling RunHTMLReport first finds Nothing
  ''' here, and the resulting exception becomes a False return with its message in erMsg.
  ''' </summary>
  Dim mDS As DataSet
  ''' <summary>
  ''' When set, RunHTMLReport uses the configurable layout; Nothing selects the fixed layout.
  ''' </summary>
  Dim mURD As UserReportDefinition = Nothing

  ''' <summary>
  ''' Leaves mURD as Nothing, so this report always renders with the fixed column layout.
  ''' </summary>
  Public Sub New(ByVal _cp As ConnectionParameters, ByVal ReportName As String, ByVal ClientName As String, ByVal iClientID As Integer, ByVal pbkType As Integer)
    MyBase.New(_cp, AlmeVo.Enums.ReportTypes.PassBadgeKey)
    ReportTitle = ReportName
    MyBase.ClientName = ClientName
    ClientID = iClientID
    mTypeID = pbkType
  End Sub
  ''' <summary>
  ''' Columns, sort order and owner filter come from urd; passing Nothing here behaves like the
  ''' other constructor.
  ''' </summary>
  Public Sub New(ByVal _cp As ConnectionParameters, ByVal sReportName As String, ByVal sClientName As String, ByVal iClientID As Integer, ByVal pbkType As Integer, ByVal urd As UserReportDefinition)
    MyBase.New(_cp, AlmeVo.Enums.ReportTypes.PassBadgeKey)
    ReportTitle = sReportName
    ClientName = sClientName
    ClientID = iClientID
    mTypeID = pbkType
    mURD = urd
  End Sub
  ''' <summary>
  ''' Returns a constant identifier, independent of the title passed to the constructors.
  ''' </summary>
  Public Overrides ReadOnly Property ReportName() As String
    Get
      Return "PassBadgeKeyReport"
    End Get
  End Property
  ''' <summary>
  ''' Any exception raised while building the page is caught by the inner Try, its message goes to
  ''' erMsg, and False is returned. The outer Finally still runs on every return, so each call is
  ''' logged with its elapsed milliseconds.
  ''' </summary>
  Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
    MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
    Dim sw As Stopwatch = Stopwatch.StartNew()

    Try
      Try


        Dim sb As StringBuilder


        If (Not mURD Is Nothing) Then
          mURD.SortColumns()
          ' Both branches begin with the same head and an fPrint script that hides the elements
          ' lPrint and lClose while the browser prints, then shows them again.
          sb = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
          sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
          sb.Append("<head><title>")
          sb.Append(WebUtility.HtmlEncode(Me.ReportTitle))
          sb.Append("</title>")
          sb.Append("<script language=""javascript"" type=""text/javascript""> ")
          sb.Append("function fPrint()")
          sb.Append("{")
          sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
          sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
          sb.Append(" window.print();")
          sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
          sb.Append(" document.all.lClose.style.visibility = ""visible"";")
          sb.Append("}")
          sb.Append("</script>")
          sb.Append("</head><body>")
          ' Styles in this branch come from BuildStyleSection with the report definition, not from
          ' the inline block used by the fixed layout.
          sb.Append(BuildStyleSection(mURD, True, 0))


          sb.Append("<table width = ""100%"" border = ""0"">") : sb.Append(ControlChars.NewLine)
          sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")

          ' Used as the colspan of the client, title and total rows, so they stretch across every
          ' included column.
          Dim iColumnCount As Integer = mURD.VisibleColumnCount

          sb.Append("<thead>")
          sb.Append("<tr><td class=""header"" colspan=""") : sb.Append(iColumnCount.ToString()) : sb.Append(""">")
          sb.Append(WebUtility.HtmlEncode(ClientName))
          sb.Append("</td></tr>")
          sb.Append("<tr><td class=""header"" colspan=""") : sb.Append(iColumnCount.ToString()) : sb.Append(""">")
          sb.Append(WebUtility.HtmlEncode(ReportTitle))
          sb.Append("</td></tr>")
          sb.Append("<tr><td>&nbsp;</td></tr>")

          sb.Append("<tr>")
          ' ct carries the type of the last non-Blank column, so a Blank column takes its left
          ' neighbour's CSS class. If the first included column is Blank, its class is Blank.
          Dim ct As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
          For Each item As UserReportDefinition.URDCol In mURD.URDColumns1
            If item.Include Then
              If item.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                ct = item.ColumnType
              Else
                ' Writes back into the definition's column item. Display names are appended
                ' without HTML encoding, so this entity renders as an empty heading.
                item.DisplayName = "&nbsp;"
              End If
              sb.Append("<th class=""") : sb.Append(ct.ToString()) : sb.Append(""" align=""")
              sb.Append(item.HeaderAlign) : sb.Append(""">")
              sb.Append(item.DisplayName)
              sb.Append("</th>")
            End If
          Next
          sb.Append("</tr>")
          sb.Append("</thead>")


          ' Maps the chosen sort column to a column name of the PBK table. Any other column type
          ' leaves sSort empty, and rows keep the table's own order.
          Dim sSort As String = ""
          Dim bUseLot As Boolean = False
          Dim bUseAddress As Boolean = False
          Select Case mURD.SortColumn
            Case UserReportDefinition.ColumnTypes.PBKAddress
              sSort = "Address"
            Case UserReportDefinition.ColumnTypes.PBKExpires
              sSort = "Expires"
            Case UserReportDefinition.ColumnTypes.PBKIsOwner
              sSort = "IsOwner"
            Case UserReportDefinition.ColumnTypes.PBKIssued
              sSort = "IssuedDate"
            Case UserReportDefinition.ColumnTypes.PBKIssuedTo
              sSort = "IssuedTo"
            Case UserReportDefinition.ColumnTypes.PBKLotNumber
              sSort = "LotNumber"
              bUseLot = True
            Case UserReportDefinition.ColumnTypes.PBKOwner
              sSort = "PrimaryOwner"
            Case UserReportDefinition.ColumnTypes.PBKSerialNumber
              sSort = "SerialNumber"
            Case UserReportDefinition.ColumnTypes.PBKType
              sSort = "PBKType"
            Case Else
          End Select

          ' Direction is appended only when there is a column to sort by. An order that is neither
          ' ASC nor DESC leaves the bare name, which DataTable sorts ascending.
          If sSort <> "" Then
            If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then sSort &= " ASC"
            If mURD.SortORder = UserReportDefinition.SortOrders.DESC Then sSort &= " DESC"
          End If

          ' An empty filter selects every row; a sort string such as "SerialNumber DESC" orders
          ' them.
          Dim rows() As DataRow = mDS.Tables("PBK").Select("", sSort)


          ' Lot numbers get a second sort with UnitLotNumberSorter after the DataTable sort,
          ' passing True only when the definition's order is ASC.
          If bUseLot Then
            Array.Sort(rows, New UnitLotNumberSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
          ElseIf bUseAddress Then
            Array.Sort(rows, New AddressSorter(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, True, False)))
          End If
          Dim sList As New ArrayList
          ' Adds a Used column to the live PBK table each time a render runs. A second render of
          ' the same DataSet fails here on the duplicate name, and that exception becomes a False
          ' return.
          mDS.Tables("PBK").Columns.Add("Used", GetType(String))
          Dim iTotal As Integer = 0


          ' With both IncludeCurrentOwners and IncludePriorOwners set, every row is used; with
          ' neither set, none is. Otherwise only rows whose IsCurrent matches the chosen kind are
          ' used. iTotal counts the rows that pass.
          For Each row As DataRow In rows
            Dim bUse As Boolean = False
            If mURD.IncludeCurrentOwners = True And bNull(row("IsCurrent"), 0, True) = True Then bUse = True
            If mURD.IncludePriorOwners = True And Not bNull(row("IsCurrent"), 0, True) = True Then bUse = True
            If bUse Then
              iTotal += 1

              If Not sList.Contains(iNull(row("PBKID"), 0, True)) Then
                sb.Append("<tr>")
                ' Reset for each row so the Blank-column class inheritance starts fresh, matching
                ' the header loop.
                ct = UserReportDefinition.ColumnTypes.Blank

                For Each item As UserReportDefinition.URDCol In mURD.URDColumns1
                  If item.Include Then
                    If item.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then ct = item.ColumnType
                    ' Every included column except the expiry column writes GetColumnValue's text
                    ' as returned; the expiry column gets its own date check.
                    If item.ColumnType <> UserReportDefinition.ColumnTypes.PBKExpires Then
                      sb.Append("<td class=""") : sb.Append(ct.ToString()) : sb.Append(""" align=""")
                      sb.Append(item.TextAlign) : sb.Append(""">")
                      sb.Append(item.GetColumnValue(row, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                      sb.Append("</td>")
                    Else
                      ' An expiry is shown only when the column's value, converted by dNull, is
                      ' later than 1 Jan 2000. For example, 2005-06-30 prints as a short date,
                      ' while 1999-12-31 gives an empty cell. The printed date is read from the
                      ' row's Expires field directly.
                      If dNull(item.GetColumnValue(row, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank), 0, True) > New Date(2000, 1, 1) Then
                        sb.Append("<td class=""") : sb.Append(ct.ToString()) : sb.Append(""" align=""")
                        sb.Append(item.TextAlign) : sb.Append(""">")
                        sb.Append(CDate(dNull(row("Expires"), 0, True)).ToShortDateString)
                        sb.Append("</td>")
                      Else
                        sb.Append("<td class=""") : sb.Append(ct.ToString()) : sb.Append(""" align=""")
                        sb.Append(item.TextAlign) : sb.Append(""">&nbsp;</td>")
                      End If
                    End If
                  End If

                Next
                sb.Append("</tr>")
              End If
            End If
          Next

          ' Total row spans all visible columns and reports how many rows passed the owner filter.
          sb.Append("<tr><td class=""customfooter"" colspan=""") : sb.Append(iColumnCount.ToString()) : sb.Append(""">Total: ")
          sb.Append(iTotal.ToString()) : sb.Append("</td></tr>")
          sb.Append("<tr><td>&nbsp;</td></tr>")
          ' Closes the inner table together with the outer cell and row that wrap it; the outer
          ' table is closed next.
          sb.Append("</td></tr></table>")


          sb.Append("</table>") : sb.Append(ControlChars.NewLine)
          sb.Append("</body></html>")

          ' The page is left in mHTML for the caller; the Boolean only signals success.
          mHTML = sb.ToString()
        Else

          ' Fixed layout: same head and print script, but styles are written inline and the
          ' columns are hard-coded.
          sb = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
          sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
          sb.Append("<head><title>")
          sb.Append(WebUtility.HtmlEncode(Me.ReportTitle))
          sb.Append("</title>")
          sb.Append("<script language=""javascript"" type=""text/javascript""> ")
          sb.Append("function fPrint()")
          sb.Append("{")
          sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
          sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
          sb.Append(" window.print();")
          sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
          sb.Append(" document.all.lClose.style.visibility = ""visible"";")
          sb.Append("}")
          sb.Append("</script> ")
          sb.Append("<style type=""text/css"">")


          sb.Append("table.bodyStyle {")
          sb.Append(ControlChars.NewLine)
          sb.Append("background-color: white;")
          sb.Append(ControlChars.NewLine)
          sb.Append("cellpadding:0;cellspacing:0;")
          sb.Append("}")
          sb.Append(ControlChars.NewLine)
          sb.Append("table.bodyStyle th {")
          sb.Append(ControlChars.NewLine)
          sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
          sb.Append("cellpadding:0;cellspacing:0;")
          sb.Append("border-style:groove;")
          sb.Append(ControlChars.NewLine)
          sb.Append("border-bottom-width:2px;")
          sb.Append(ControlChars.NewLine)
          sb.Append("border-top-width:0px;")
          sb.Append(ControlChars.NewLine)
          sb.Append("border-right-width:0px;")
          sb.Append(ControlChars.NewLine)
          sb.Append("border-left-width:0px;}")
          sb.Append(ControlChars.NewLine)
          sb.Append("table.bodyStyle td.header {")
          sb.Append(ControlChars.NewLine)
          sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
          sb.Append("}")
          sb.Append(ControlChars.NewLine)
          sb.Append("table.bodyStyle td.headerSec {")
          sb.Append(ControlChars.NewLine)
          sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
          sb.Append("}")
          sb.Append(ControlChars.NewLine)


          sb.Append("table.bodyStyle td {")
          sb.Append(ControlChars.NewLine)
          sb.Append("font-family:Arial;font-size:8pt;")
          ' The mso-number-format value \@ asks spreadsheet applications that honor mso-
          ' properties to treat cell values as text.
          sb.Append("mso-number-format:\@;")
          sb.Append(ControlChars.NewLine)


          sb.Append("}")
          sb.Append("table.bodyStyle td.footer {")
          sb.Append(ControlChars.NewLine)
          sb.Append("font-family:Arial;font-size:8pt;font-weight:bold;")
          sb.Append("cellpadding:0;text-align:left;")
          sb.Append("border-style:groove;")
          sb.Append(ControlChars.NewLine)
          sb.Append("border-bottom-width:0px;")
          sb.Append(ControlChars.NewLine)
          sb.Append("border-top-width:1px;")
          sb.Append(ControlChars.NewLine)
          sb.Append("border-right-width:0px;")
          sb.Append(ControlChars.NewLine)
          sb.Append("border-left-width:0px;}")
          sb.Append("table.bodyStyle td.total {")
          sb.Append(ControlChars.NewLine)
          sb.Append("font-family:Arial;font-size:8pt;")
          sb.Append("cellpadding:0;")
          sb.Append("border-style:groove;")
          sb.Append(ControlChars.NewLine)
          sb.Append("border-bottom-width:0px;")
          sb.Append(ControlChars.NewLine)
          sb.Append("border-top-width:1px;")
          sb.Append(ControlChars.NewLine)
          sb.Append("border-right-width:0px;")
          sb.Append(ControlChars.NewLine)
          sb.Append("border-left-width:0px;}")


          ' When printing, the thead rows (client, title, column headings) repeat at the top of
          ' each page.
          sb.Append("@media print {")
          sb.Append("thead {display: table-header-group;}")
          sb.Append("}")
          sb.Append(ControlChars.NewLine)
          sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
          sb.Append("</style>")
          sb.Append(ControlChars.NewLine)
          sb.Append("</head><body>")

          sb.Append("<table width = ""100%"" border = ""0"">") : sb.Append(ControlChars.NewLine)
          sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")

          ' Starts at 10 columns and drops to 9 when no row has a non-empty LotNumber. In that
          ' case bhasUnitLot also removes the Lot # heading and the lot cells.
          Dim iColumnCount As Integer = 10
          Dim bhasUnitLot As Boolean = True
          If mDS.Tables("PBK").Select("LotNumber <> ''").Count = 0 Then
            iColumnCount = 9
            bhasUnitLot = False
          End If

          sb.Append("<thead>")
          sb.Append("<tr><td class=""header"" colspan=""") : sb.Append(iColumnCount.ToString()) : sb.Append(""">")
          sb.Append(WebUtility.HtmlEncode(ClientName))
          sb.Append("</td></tr>")
          sb.Append("<tr><td class=""header"" colspan=""") : sb.Append(iColumnCount.ToString()) : sb.Append(""">")
          sb.Append(WebUtility.HtmlEncode(ReportTitle))
          sb.Append("</td></tr>")
          sb.Append("<tr><td>&nbsp;</td></tr>")

          sb.Append("<tr>")
          sb.Append("<th align=""left"">Address</th>")
          If bhasUnitLot Then sb.Append("<th align=""left"">Lot #</th>")
          sb.Append("<th align=""left"">Primary Owner</th>")
          sb.Append("<th align=""left"">Type</th>")
          sb.Append("<th align=""left"">Serial #</th>")
          sb.Append("<th align=""left"">Issued To</th>")
          sb.Append("<th align=""center"">Is Owner</th>")
          sb.Append("<th align=""left"">Issued</th>")
          sb.Append("<th align=""left"">Expires</th>")
          sb.Append("</tr>")
          sb.Append("</thead>")

          ' Remembers the previous row's unit, so the address, lot and owner are written only when
          ' the unit changes.
          Dim iUnitID As Integer = 0
          Dim sList As New ArrayList
          ' Same Used column as in the configurable layout, with the same one-render-per-DataSet
          ' rule.
          mDS.Tables("PBK").Columns.Add("Used", GetType(String))
          Dim iTotal As Integer = 0


          ' Rows are written in the order the stored procedure returned them; this layout applies
          ' no sort.
          For Each row As DataRow In mDS.Tables("PBK").Rows
            If Not sList.Contains(iNull(row("PBKID"), 0, True)) Then
              sb.Append("<tr>")
              iTotal += 1
              ' Grouping relies on rows for one unit being consecutive. UnitIDs 5, 5, 7 print the
              ' address block on the first and third rows and blank cells on the second, while 5,
              ' 7, 5 print it three times. Because iUnitID starts at 0, a first row whose UnitID
              ' reads as 0 also gets blank cells.
              If iUnitID <> iNull(row("UnitID"), 0, True) Then
                iUnitID = iNull(row("UnitID"), 0, True)
                sb.Append("<td>")
                sb.Append(WebUtility.HtmlEncode(sNull(row("Address"), 0, True)))
                sb.Append("</td>")

                If bhasUnitLot Then
                  sb.Append("<td>")
                  sb.Append(WebUtility.HtmlEncode(sNull(row("LotNumber"), 0, True)))
                  sb.Append("</td>")
                End If

                sb.Append("<td>")
                ' A leading asterisk marks an owner whose IsCurrent flag is false.
                sb.Append(IIf(bNull(row("IsCurrent"), 0, True) = True, "", "*"))
                sb.Append(WebUtility.HtmlEncode(sNull(row("PrimaryOwner"), 0, True)))
                sb.Append("</td>")
              Else
                ' Blank cells keep the row aligned with the headings: one for the lot when shown,
                ' plus one each for address and owner.
                If bhasUnitLot Then sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>&nbsp;</td>")
              End If
              sb.Append("<td>")
              sb.Append(WebUtility.HtmlEncode(sNull(row("PBKType"), 0, True)))
              sb.Append("</td>")


              sb.Append("<td>")
              sb.Append(WebUtility.HtmlEncode(sNull(row("SerialNumber"), 0, True)))
              sb.Append("</td>")


              sb.Append("<td>")
              sb.Append(WebUtility.HtmlEncode(sNull(row("IssuedTo"), 0, True)))
              sb.Append("</td>")

              sb.Append("<td align=""center"">")
              ' IsOwner renders as Yes or No, centered to match its heading.
              sb.Append(IIf(bNull(row("IsOwner"), 0, True) = True, "Yes", "No"))


              sb.Append("</td>")
              sb.Append("<td>")
              ' ToShortDateString formats with the current thread culture, so the date text
              ' depends on the running culture settings.
              sb.Append(CDate(dNull(row("IssuedDate"), 0, True)).ToShortDateString)


              sb.Append("</td>")
              ' The cutoff here is 1 Jan 2001, not the configurable layout's 1 Jan 2000. An expiry
              ' of 2000-06-01 is left blank in this layout but printed in the other.
              If dNull(row("Expires"), 0, True) > New Date(2001, 1, 1) Then
                sb.Append("<td>")
                sb.Append(CDate(dNull(row("Expires"), 0, True)).ToShortDateString)


                sb.Append("</td>")
              Else
                sb.Append("<td>&nbsp;</td>")
              End If
              sb.Append("</tr>")
            End If


          Next

          ' Uses the footer class defined in the inline styles above; iTotal counts every row
          ' written.
          sb.Append("<tr><td class=""footer"" colspan=""") : sb.Append(iColumnCount.ToString()) : sb.Append(""">Total: ")
          sb.Append(iTotal.ToString()) : sb.Append("</td></tr>")
          sb.Append("<tr><td>&nbsp;</td></tr>")
          sb.Append("</td></tr></table>")


          sb.Append("</table>") : sb.Append(ControlChars.NewLine)
          sb.Append("</body></html>")


          mHTML = sb.ToString()
        End If
      Catch ex As Exception
        ' Expected failures end here as a False return, so the outer Catch only sees faults that
        ' escape this handler.
        erMsg = ex.Message
        Return False
      End Try

      Return True
    Catch fault As Exception
      ' Logs the fault and rethrows it unchanged to the caller.
      MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), fault)
      Throw
    Finally
      ' Runs on success, on False returns and on rethrown faults, so every call is timed.
      sw.Stop()
      MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
    End Try
  End Function

  ''' <summary>
  ''' Loads the data, then renders it. Each call starts with a new DataSet, which is what lets a
  ''' repeated run add the Used column again without a duplicate.
  ''' </summary>
  Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

    MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
    Dim sw As Stopwatch = Stopwatch.StartNew()

    Try
      Try


        mDS = New DataSet

        ' Both values are Integers, so the command text is the procedure name followed by two
        ' numbers; client 42 and type 3 give "... 42, 3". erMsg is passed by reference to
        ' SelectFill, and when the fill returns False this method returns False without changing
        ' it.
        If Not DT.SelectFill("EXEC [GetPassBadgeKeyReportDataByType] " & xNullFunctions.iNull(ClientID, 1, True) & ", " & xNullFunctions.iNull(mTypeID, 1, True), "PBK", mDS, erMsg) Then Return False

        ' Rendering runs only after a successful fill, the order RunHTMLReport needs for mDS.
        If Not RunHTMLReport(erMsg) Then Return False


      Catch ex As Exception
        erMsg = ex.Message
        Return False
      End Try

      Return True
    Catch fault As Exception
      MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), fault)
      Throw
    Finally
      ' Timed like RunHTMLReport. Because RunReport calls that method, one full run logs two
      ' timing entries.
      sw.Stop()
      MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
    End Try
  End Function
End Class
