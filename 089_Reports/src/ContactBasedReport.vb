' Builds a printable HTML contact list for one client. RunReport loads the client's homeowner and
' contact rows into a new DataSet by executing a stored procedure, then calls RunHTMLReport, which
' turns those rows into an XHTML page held in mHTML. The UserReportDefinition passed to the
' constructor supplies the columns, the sort column and direction, and which kinds of contact to
' include. Rows are ordered either by DataTable.Select with a field name or, for lot and unit
' numbers, by a Sorter comparer. They are then filtered by owner, renter and current flags before
' each included column is written. Both methods report ordinary failures through erMsg and a False
' result, log their timing, and rethrow only what escapes their inner handlers.
Imports System.Text
Imports System.Web
Imports CaliberData.ConnectionParameters
Imports DataCore.Units
Imports CommonClasses
Imports AlmeVo
Imports HtmlToOpenXml = DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging

''' <summary>
''' RunReport replaces mDS on every call and RunHTMLReport only reads it, so on a given instance the
''' data load must come before the HTML build.
''' </summary>
Public Class ContactBasedReport
    Inherits ReportBase

    ''' <summary>
    ''' Supplies the columns, sort settings and inclusion flags. The header loop also overwrites the
    ''' DisplayName of Blank columns with a non-breaking space.
    ''' </summary>
    Private mURD As UserReportDefinition
    ''' <summary>
    ''' Set only in RunReport and stays Nothing until then, so calling RunHTMLReport on its own
    ''' fails when it reaches the Select on the Homeowners table.
    ''' </summary>
    Private mDS As DataSet

    ''' <summary>
    ''' The base class gets the connection parameters and the report type. Title, client name and
    ''' client id are kept for the page header and for the data load.
    ''' </summary>
    Sub New(_cp As CaliberData.ConnectionParameters, URD As UserReportDefinition, sReportName As String, ByVal sClientName As String, ByVal iClientID As Integer)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ContactBasedReport)
        mURD = URD
        ReportTitle = sReportName
        ClientName = sClientName
        ClientID = iClientID
    End Sub

    ''' <summary>
    ''' Reads the rows already loaded into mDS and builds the whole page in one StringBuilder: head
    ''' with print script and styles, a header row per included column, then one row per included
    ''' contact. The page is stored in mHTML only when every step succeeds.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            ' The inner block turns any exception raised while building into a False result with
            ' its message in erMsg. The outer Catch therefore only sees exceptions thrown outside
            ' it, while the Finally logs elapsed time on every exit path.
            Try
                Dim sbHTML As StringBuilder
                Dim t As UserReportDefinition.ColumnTypes


                ' Called once before both column loops, so the header row and every data row walk
                ' URDColumns1 in the same state.
                mURD.SortColumns()
                sbHTML = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sbHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sbHTML.Append("<head><title>")
                sbHTML.Append(ReportTitle)
                sbHTML.Append("</title>")
                sbHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                sbHTML.Append("function fPrint()")
                sbHTML.Append("{")
                sbHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sbHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sbHTML.Append(" window.print();")
                sbHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sbHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
                sbHTML.Append("}")
                sbHTML.Append("</script> ")
                ' Styles are generated from the report definition. The th and td elements below
                ' refer to them through class names taken from column types.
                sbHTML.Append(Functions.BuildStyleSection(mURD, True, 0))
                sbHTML.Append("</head><body>")
                sbHTML.Append("<table width = ""100%"" border = ""0"">")
                sbHTML.Append(vbCrLf)

                sbHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")
                'Print Headers
                sbHTML.Append("<thead>")
                sbHTML.Append("<tr><td class=""header"" colspan=""")
                sbHTML.Append(mURD.URDColumns1.Count * 1)
                sbHTML.Append(""">")
                sbHTML.Append(ClientName)
                sbHTML.Append("</td></tr>")
                sbHTML.Append("<tr><td class=""header"" colspan=""")
                sbHTML.Append(mURD.URDColumns1.Count * 1)
                sbHTML.Append(""">")
                sbHTML.Append(ReportTitle)
                sbHTML.Append("</td></tr>")
                sbHTML.Append("<tr><td>&nbsp;</td></tr>")
                sbHTML.Append("<tr>")
                ' t carries the last non-Blank column type forward, so a Blank column takes the
                ' class of the column before it. For example, columns LastName, Blank, City get
                ' the classes HomeownerContactLastName1, HomeownerContactLastName1 and
                ' HomeownerLotCity, while a Blank column at the very start keeps the class Blank.
                t = UserReportDefinition.ColumnTypes.Blank
                For Each URDCOl As UserReportDefinition.URDCol In mURD.URDColumns1
                    If URDCOl.Include Then
                        If URDCOl.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            t = URDCOl.ColumnType
                        Else
                            URDCOl.DisplayName = "&nbsp;"
                        End If
                        sbHTML.Append("<th class=""")
                        sbHTML.Append(t.ToString)
                        sbHTML.Append(""" align=""")
                        sbHTML.Append(URDCOl.HeaderAlign)
                        sbHTML.Append(""">")
                        sbHTML.Append(URDCOl.DisplayName)
                        sbHTML.Append("</th>")
                    End If
                Next
                sbHTML.Append("</tr>")
                sbHTML.Append("</thead>")

                Dim sOrderBy As String = ""
                Dim bOrderGroup As Boolean = False
                Dim bUnit As Boolean = False

                ' Maps the chosen sort column to a field name in the loaded table. Lot number and
                ' unit number leave the name empty and set a flag so that a Sorter orders those
                ' rows instead.
                Select Case mURD.SortColumn
                    Case UserReportDefinition.ColumnTypes.HomeownerUnitAccountNumber
                        sOrderBy = "AccountNumber"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerBillableSQFT
                        sOrderBy = "BillableSQFT"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerGroupName
                        sOrderBy = "GroupName"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerLotAddress1
                        sOrderBy = "Address1"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerLotAddress2
                        sOrderBy = "Address2"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerLotCity
                        sOrderBy = "City"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerLotCountry
                        sOrderBy = "Country"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerLotNumber
                        sOrderBy = ""
                        bOrderGroup = True
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerLotState
                        sOrderBy = "State"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerLotZipCode
                        sOrderBy = "ZipCode"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerParcelNumber
                        sOrderBy = "Parcelnumber"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerPercentOwnership
                        sOrderBy = "PercentOwnership"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerPriorAccountNumber
                        sOrderBy = "PriorAccountNumber"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerUnitNumber
                        sOrderBy = ""
                        bUnit = True
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeOwnerReportVacant1
                        sOrderBy = "Vacant"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeOwnerDistrictNumber
                        sOrderBy = "DistrictNumber"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerContactCellPhone
                        sOrderBy = "CellPhone"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerContactDisplayName
                        sOrderBy = "DisplayName"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerContactFirstName1
                        sOrderBy = "FirstName"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerContactFirstName2
                        sOrderBy = "FirstName2"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerContactHomePhone
                        sOrderBy = "HomePhone"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerContactLastName1
                        sOrderBy = "LastName"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerContactMailingAddress1
                        sOrderBy = "MailingAddress1"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerContactMailingAddress2
                        sOrderBy = "MailingAddress2"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerContactMailingCity
                        sOrderBy = "MailingCity"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerContactMailingState
                        sOrderBy = "MailingState"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerContactMailingZipCode
                        sOrderBy = "MailingZipCode"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerContactMailingCountry
                        sOrderBy = "MailingCountry"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeownerContactWorkPhone
                        sOrderBy = "WorkPhone"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeOwnerEmail1
                        sOrderBy = "Email1"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeOwnerEmail2
                        sOrderBy = "Email2"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.HomeOwnerCurrentAccountBalance
                        sOrderBy = "CurrentAccountBalance"
                        Exit Select
                    Case UserReportDefinition.ColumnTypes.ContactCAOptOut
                        sOrderBy = "OptOut"
                        Exit Select
                    ' Any other sort column leaves sOrderBy empty, so rows keep the order in which
                    ' the table holds them.
                    Case Else
                End Select
                ' A direction that is neither ASC nor DESC appends no suffix, and DataTable.Select
                ' then sorts the named field ascending. For example, AccountNumber with DESC
                ' becomes "AccountNumber DESC".
                If sOrderBy <> "" Then
                    If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                        sOrderBy = sOrderBy & " ASC"
                    ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                        sOrderBy = sOrderBy & " DESC"
                    End If
                End If
                ' The empty filter returns every row. The table was filled under the name
                ' HomeOwners, and the DataSet table lookup still finds it because names differ
                ' only in case and no other table matches.
                Dim drArr As DataRow() = mDS.Tables("Homeowners").Select("", sOrderBy)
                ' For lot or unit ordering the rows come back from Select unsorted and are
                ' reordered in place by a Sorter. Array.Sort is not stable, so rows the Sorter
                ' ranks equal may end up in any relative order.
                If bOrderGroup Then
                    sOrderBy = ""
                    Array.Sort(drArr, New Sorter(Sorter.SortColumns.ByGrouping, CInt(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, Sorter.SortDirections.Ascending, Sorter.SortDirections.Descending)), False))
                ElseIf bUnit Then
                    sOrderBy = ""
                    Array.Sort(drArr, New Sorter(Sorter.SortColumns.ByUnit, CInt(IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, Sorter.SortDirections.Ascending, Sorter.SortDirections.Descending)), False))
                Else
                End If
                ' Each row is tested against four inclusion rules in turn, and a later rule runs
                ' only when the earlier ones have not already included the row.
                Dim bInclude As Boolean = True
                For Each dr As DataRow In drArr
                    bInclude = False
                    ' Prior owners are rows marked as owner but not current.
                    If bInclude = False AndAlso mURD.IncludePriorOwners AndAlso
                  (xNullFunctions.bNull(dr.Item("IsCurrent"), 0, True) = False And
                  xNullFunctions.bNull(dr.Item("IsOwner"), 0, True)) Then
                        bInclude = True
                    End If
                    ' Current owners need both the owner and the current flags set.
                    If bInclude = False AndAlso mURD.IncludeCurrentOwners AndAlso
                          (xNullFunctions.bNull(dr.Item("IsCurrent"), 0, True) = True And
                          xNullFunctions.bNull(dr.Item("IsOwner"), 0, True)) Then
                        bInclude = True
                    End If
                    ' Renters are included only when current. A row with IsRenter True, IsOwner
                    ' False and IsCurrent False therefore fails this test and also the
                    ' other-contacts test, so it is never shown.
                    If bInclude = False AndAlso (mURD.IncludeRenters And
                  xNullFunctions.bNull(dr.Item("IsRenter"), 0, True) And
                  xNullFunctions.bNull(dr.Item("IsCurrent"), 0, True)) Then
                        bInclude = True
                    End If
                    ' Other contacts are rows that are neither owner nor renter, whatever their
                    ' current flag.
                    If bInclude = False AndAlso
                  (mURD.IncludeOtherContacts And
                  xNullFunctions.bNull(dr.Item("IsOwner"), 0, True) = False And
                  xNullFunctions.bNull(dr.Item("IsRenter"), 0, True) = False) Then
                        bInclude = True
                    End If
                    If bInclude Then
                        sbHTML.Append("<tr>")
                        ' Reset for each row so that the carry-forward of column types matches the
                        ' header row exactly.
                        t = UserReportDefinition.ColumnTypes.Blank
                        For Each URDCol As UserReportDefinition.URDCol In mURD.URDColumns1
                            If URDCol.Include Then
                                If URDCol.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then t = URDCol.ColumnType

                                ' Because of the carry-forward, a Blank column that follows an
                                ' email column is also rendered from the Email field.
                                If t = UserReportDefinition.ColumnTypes.HomeOwnerEmail1 Then
                                    If xNullFunctions.sNull(dr.Item("Email"), 0, True) <> "" Then
                                        Dim sEmail() As String = xNullFunctions.sNull(dr.Item("Email"), 0, True).Split(";"c)
                                        If sEmail(0) IsNot Nothing Then
                                            sbHTML.Append("<td class=""")
                                            sbHTML.Append(t.ToString)
                                            sbHTML.Append(""" align=""")
                                            sbHTML.Append(URDCol.TextAlign)
                                            sbHTML.Append(""">")
                                            sbHTML.Append("<font size=""-2"">")
                                            sbHTML.Append(HttpUtility.HtmlEncode(sEmail(0)))
                                            sbHTML.Append("</font>")
                                            sbHTML.Append("</td>")
                                        Else
                                            sbHTML.Append("<td class=""")
                                            sbHTML.Append(t.ToString)
                                            sbHTML.Append(""" align=""")
                                            sbHTML.Append(URDCol.TextAlign)
                                            sbHTML.Append(""">")
                                            sbHTML.Append("<font size=""-2"">")
                                            sbHTML.Append("")
                                            sbHTML.Append("</font>")
                                            sbHTML.Append("</td>")
                                        End If
                                    Else
                                        sbHTML.Append("<td class=""")
                                        sbHTML.Append(t.ToString)
                                        sbHTML.Append(""" align=""")
                                        sbHTML.Append(URDCol.TextAlign)
                                        sbHTML.Append(""">")
                                        sbHTML.Append("<font size=""-2"">")
                                        sbHTML.Append("")
                                        sbHTML.Append("</font>")
                                        sbHTML.Append("</td>")
                                    End If
                                Else
                                    ' All other columns get their cell text from GetColumnValue,
                                    ' which receives the row and the definition's PriorOwnerField.
                                    sbHTML.Append("<td class=""")
                                    sbHTML.Append(t.ToString)
                                    sbHTML.Append(""" align=""")
                                    sbHTML.Append(URDCol.TextAlign)
                                    sbHTML.Append(""">")
                                    sbHTML.Append(URDCol.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                    sbHTML.Append("</td>")
                                End If
                            End If
                        Next
                        sbHTML.Append("</tr>")
                    End If
                Next
                sbHTML.Append("<tr><td>&nbsp;</td></tr>")
                sbHTML.Append("</td></tr></table>")
                sbHTML.Append("</table>")
                sbHTML.Append(vbCrLf)
                sbHTML.Append("</body></html>")
                ' The caller reads mHTML after a True result, and a failed build leaves its
                ' previous value in place.
                mHTML = sbHTML.ToString()

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True

        Catch exFault As Exception
            ' Logs the fault and rethrows the same exception with Throw, keeping its stack trace.
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), exFault)
            Throw
        Finally
            ' Runs on success, on a False return and on a rethrow, so every call is timed.
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
    ''' <summary>
    ''' Loads the client's rows and then builds the HTML. When the load fails, the message
    ''' SelectFill put in erMsg is returned unchanged with False.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' A new DataSet on each run keeps rows from an earlier run out of this report.
                mDS = New DataSet
                ' The client id is concatenated into the EXEC text after passing through iNull,
                ' and the result set lands in a table named HomeOwners inside mDS.
                If Not Globals.DT.SelectFill("EXEC [LoadContactHomeownerReportData] " & xNullFunctions.iNull(ClientID, 1, True), "HomeOwners", mDS, erMsg) Then Return False

                ' Must follow the fill, because RunHTMLReport reads mDS and does no loading of its
                ' own.
                If Not RunHTMLReport(erMsg) Then Return False

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod(), exFault)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod(), watch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' A fixed name, unlike DataTableReport, which derives its name from the title.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "ContactBasedReport"
        End Get
    End Property

End Class
