' Builds an HTML unit report whose columns, headings, alignment and sort order come from a user
' report definition. RunReport loads a "Units" table into mDS and then calls RunHTMLReport, which
' must run after it. RunHTMLReport writes a heading row from the definition's included columns and
' orders the rows when the definition sorts by address or lot number. It then writes one cell per
' included column for each row and leaves the page in the inherited mHTML. Failures come back as
' False with the message in erMsg.
Option Explicit On
Imports System.Text
Imports AlmeVo
Imports CommonClasses
Imports LoggingService

Public Class UnitReport
  Inherits ReportBase

  ''' <summary>
  ''' Supplies the columns and sort settings. RunHTMLReport also changes it by overwriting the
  ''' DisplayName of blank columns.
  ''' </summary>
  Private mURD As UserReportDefinition
  Private mDS As DataSet

  Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal URD As UserReportDefinition, ByVal sReportName As String, ByVal sClientName As String, ByVal iClientID As Integer)
    MyBase.New(_cp, Enums.ReportTypes.Unit)
    mURD = URD
    ReportTitle = sReportName
    ClientName = sClientName
    ClientID = iClientID
  End Sub
  Public Overrides ReadOnly Property ReportName As String
    Get
      Return "UnitReport"
    End Get

  End Property
  Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
    MethodTimeLogger.Enter(GetType(UnitReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
    Dim swReport As Stopwatch = Stopwatch.StartNew()

    Try
      Try
        mURD.SortColumns()
        Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
        Dim eColType As UserReportDefinition.ColumnTypes
        sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
        sb.Append("<head><title>")
        sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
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
        ' Unlike the fixed CSS in the photo report, the style block here is produced from the
        ' definition.
        sb.Append(Functions.BuildStyleSection(mURD, True, 0))
        sb.Append("</head><body>")
        sb.Append("<table width = ""100%"" border = ""0"">")
        sb.Append(vbNewLine)
        sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")
        sb.Append("<thead>")
        sb.Append("<tr><td class=""header"" colspan=""")
        ' Title rows span the definition's visible column count so they stretch across every
        ' heading cell; multiplying by one leaves the count unchanged.
        sb.Append((mURD.VisibleColumnCount * 1).ToString)
        sb.Append(""">")
        sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
        sb.Append("</td></tr>")
        sb.Append("<tr><td class=""header"" colspan=""")
        sb.Append((mURD.VisibleColumnCount * 1).ToString)
        sb.Append(""">")
        sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
        sb.Append("</td></tr>")
        sb.Append("<tr><td>&nbsp;</td></tr>")
        sb.Append("<tr>")

        ' A blank column's heading takes the class of the nearest non-blank included column to its
        ' left. For example, included columns UnitAddress1, Blank, UnitLotNumber give classes
        ' UnitAddress1, UnitAddress1, UnitLotNumber, and a leading blank column gets Blank.
        eColType = UserReportDefinition.ColumnTypes.Blank
        For Each oCol As UserReportDefinition.URDCol In mURD.URDColumns1
          If oCol.Include Then
            If oCol.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
              eColType = oCol.ColumnType
            Else
              ' Writes into the definition's column object, so a blank column keeps this
              ' placeholder as its DisplayName after the report has run.
              oCol.DisplayName = "&nbsp;"
            End If
            sb.Append("<th class=""" & eColType.ToString & """ align=""" & oCol.HeaderAlign & """>")
            ' DisplayName is written as raw markup, which lets the &nbsp; placeholder render as a
            ' space.
            sb.Append(oCol.DisplayName)
            sb.Append("</th>")
          End If
        Next
        sb.Append("</tr>")
        sb.Append("</thead>")


        Dim sSort As String = ""
        Dim bSortAddress1 As Boolean = False
        Dim bSortLotNum As Boolean = False
        ' Only sorting by UnitAddress1 or UnitLotNumber sets a flag; any other sort column leaves
        ' the rows in the order Select returns them.
        Select Case mURD.SortColumn
          Case UserReportDefinition.ColumnTypes.UnitAddress1
            bSortAddress1 = True
            sSort = ""
          Case UserReportDefinition.ColumnTypes.UnitLotNumber
            sSort = ""
            bSortLotNum = True
        End Select

        ' sSort is empty after both branches above, so no direction is appended and Select gets no
        ' sort expression; ordering comes only from the Array.Sort calls below.
        If sSort <> "" Then
          If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
            sSort += " ASC"
          ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
            sSort += " DESC"
          End If
        End If

        Dim drAL() As DataRow
        drAL = mDS.Tables("Units").Select("", sSort)

        If (bSortAddress1) Then
          ' ASC maps to Ascending and every other SortORder value maps to Descending. IIf returns
          ' Object, hence the CInt.
          Array.Sort(drAL, New DataCore.Units.Sorter(DataCore.Units.Sorter.SortColumns.Address,
                                          CInt(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, DataCore.Units.Sorter.SortDirections.Ascending, DataCore.Units.Sorter.SortDirections.Descending)), False))
        End If
        If (bSortLotNum) Then
          If (bSortLotNum) Then
            Array.Sort(drAL, New DataCore.Units.Sorter(DataCore.Units.Sorter.SortColumns.LotNumber,
                                            CInt(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, DataCore.Units.Sorter.SortDirections.Ascending, DataCore.Units.Sorter.SortDirections.Descending)), False))
          End If
        End If

        ' Cells follow the same class rule as the headers. eColType is reset per row, so a
        ' row's leading blank cell gets "Blank".
        eColType = UserReportDefinition.ColumnTypes.Blank
        ' One table row per sorted DataRow. The inner loop uses the same Include test and column
        ' order as the heading loop, so each cell lines up under its heading.
        For Each dr2 As DataRow In drAL
          sb.Append("<tr>")
          eColType = UserReportDefinition.ColumnTypes.Blank
          For Each oCol As UserReportDefinition.URDCol In mURD.URDColumns1
            If oCol.Include Then
              If oCol.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                eColType = oCol.ColumnType
              Else
                eColType = eColType
              End If
              sb.Append("<td class=""" & eColType.ToString & """ align=""" & oCol.TextAlign & """>")
              ' Each included column renders its own value from the row, given the definition's
              ' PriorOwnerField and Blank as the last argument.
              sb.Append(oCol.GetColumnValue(dr2, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))

              sb.Append("</td>")
            End If
          Next
          sb.Append("</tr>")
        Next

        sb.Append("<tr><td>&nbsp;</td></tr>")

        sb.Append("</td></tr></table>") 'main table
        sb.Append("</table>")
        sb.Append(vbNewLine)
        sb.Append("</body></html>")

        ' mHTML is replaced only once the whole page is built.
        mHTML = sb.ToString
      Catch ex As Exception
        erMsg = ex.Message
        Return False
      End Try

      Return True
    Catch exFault As Exception
      MethodTimeLogger.Fault(GetType(UnitReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), exFault)
      Throw
    Finally
      swReport.Stop()
      MethodTimeLogger.Log(GetType(UnitReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), swReport.ElapsedMilliseconds, "Shared.Report Execution")
    End Try
  End Function
  Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
    MethodTimeLogger.Enter(GetType(UnitReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
    Dim swReport As Stopwatch = Stopwatch.StartNew()

    Try
      Try
        mDS = New DataSet
        ' This procedure takes only the client ID. Its result must land in a table named "Units"
        ' because RunHTMLReport reads it by that name, and a False result returns before any HTML
        ' is built.
        If Not DT.SelectFill("EXEC [LoadUnitReportData] " & iNull(ClientID, 1, True), "Units", mDS, erMsg) Then Return False
        If Not RunHTMLReport(erMsg) Then Return False
      Catch ex As Exception
        erMsg = ex.Message
        Return False
      End Try
      Return True
    Catch exFault As Exception
      MethodTimeLogger.Fault(GetType(UnitReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), exFault)
      Throw
    Finally
      ' Runs on every exit, so timing is logged for the early returns too.
      swReport.Stop()
      MethodTimeLogger.Log(GetType(UnitReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), swReport.ElapsedMilliseconds, "Shared.Report Execution")
    End Try

  End Function


End Class
