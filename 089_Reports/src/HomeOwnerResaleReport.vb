' Builds a homeowner resale listing as one HTML page from a dataset that a stored procedure fills
' for one client and date range. RunReport fills mDS through RPT_LoadHomeownerResaleReportData and
' then calls RunHTMLReport, which reads mDS. RunHTMLReport removes duplicate contact columns from
' the shared report definition, sorts the rows, filters them by owner status, opt-out and vacancy,
' and writes one table row for each row it keeps. The finished markup goes to the base report
' through AddHTML before the stream is closed. Two nested comparers supply the account-number and
' custom-field orders that a DataTable sort expression cannot express.
Imports DataCore.Units
Imports System.Text
Imports CommonClasses

Imports AlmeVo
Imports System.Data.OleDb

Public Class HomeOwnerResaleReport
    Inherits ReportBase


    ''' <summary>
    ''' Column layout, sort settings and owner filters for the report. RunHTMLReport removes
    ''' duplicate contact columns from this object in place, so the caller's definition has changed
    ''' after a run.
    ''' </summary>
    Private mURD As UserReportDefinition
    ''' <summary>
    ''' When True (the default), a vacant unit is shown even if the owner-status or opt-out checks
    ''' rejected it. When False, vacant units are never shown.
    ''' </summary>
    Private mIncludeVacant As Boolean = True
    Private mOverridePhoneEmail As Boolean = False
    ''' <summary>
    ''' When True, rows whose OptOut flag reads True are dropped after the owner-status check.
    ''' </summary>
    Private mExcludeOptOut As Boolean = False
    ''' <summary>
    ''' Start and end of the date range. Both are passed to the stored procedure and printed in the
    ''' page heading.
    ''' </summary>
    Private mStart As DateTime
    Private mEnd As DateTime
    Private mbUseProcessDateInstead As Boolean = False
    ''' <summary>
    ''' Filled by RunReport and read by RunHTMLReport. If RunHTMLReport runs without a prior fill,
    ''' it reaches a null dataset, and its handler turns that into a False result with a message.
    ''' </summary>
    Private mDS As DataSet

    ''' <summary>
    ''' Stores the arguments only, and no data is loaded until RunReport. The report type tells the
    ''' base class which report this is, while sReportName becomes the title shown on the page.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal URD As UserReportDefinition, ByVal sReportName As String, ByVal sClientName As String, ByVal iClientID As Integer, ByVal dStartDate As DateTime, ByVal dEndDate As DateTime, bUseProcessDateInstead As Boolean)

        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.HomeOwnerResaleReport)
        mURD = URD

        MyBase.ReportTitle = sReportName
        MyBase.ClientName = sClientName
        MyBase.ClientID = iClientID

        mStart = dStartDate
        mEnd = dEndDate

        mbUseProcessDateInstead = bUseProcessDateInstead

    End Sub

    ''' <summary>
    ''' Fixed name for this report type, kept apart from ReportTitle, which comes from the
    ''' constructor and is what the page heading shows.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "Homeowner Resale Report"
        End Get
    End Property

    ''' <summary>
    ''' Writes the whole page into a StringBuilder in order: a head with the title, print script and
    ''' styles, a heading block, the column headers, and then one row for each data row that passes
    ''' the filters.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' Looks the method up by its ByRef String parameter, so the timing logger is given this
        ' exact overload.
        Dim timedMethod As System.Reflection.MethodBase = GetType(HomeOwnerResaleReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()})
        LoggingService.MethodTimeLogger.Enter(timedMethod, "Shared.Report Execution", True)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        ' The inner Try turns any exception during page building into erMsg and False. The Finally
        ' logs the elapsed time on every exit, including those returns.
        Try
            Try
                Dim bEmail As Boolean = False
                Dim bPhone1 As Boolean = False
                Dim bPhone2 As Boolean = False

                ' Sorting the columns first means that "first" in the duplicate check below
                ' follows the sorted column order.
                mURD.SortColumns()

                ' Collects columns to drop so that only the first email column, the first owner
                ' contact phone and the first renter phone remain. Each group has its own flag.
                ' For example, with owner phones in the order home, cell, work, the cell and work
                ' columns are removed.
                Dim al As New ArrayList
                For Each C As UserReportDefinition.URDCol In mURD.URDColumns1
                    '== Setup for filtering out duplicate phones
                    Select Case C.ColumnType
                        Case UserReportDefinition.ColumnTypes.HomeOwnerEmail1
                            If bEmail Then
                                al.Add(C)
                            End If
                            bEmail = True
                        Case UserReportDefinition.ColumnTypes.HomeOwnerEmail2
                            If bEmail Then
                                al.Add(C)
                            End If
                            bEmail = True
                        Case UserReportDefinition.ColumnTypes.HomeownerContactCellPhone
                            If bPhone1 Then
                                al.Add(C)
                            End If
                            bPhone1 = True
                        Case UserReportDefinition.ColumnTypes.HomeownerContactHomePhone
                            If bPhone1 Then
                                al.Add(C)
                            End If
                            bPhone1 = True
                        Case UserReportDefinition.ColumnTypes.HomeownerContactWorkPhone
                            If bPhone1 Then
                                al.Add(C)
                            End If
                            bPhone1 = True
                        Case UserReportDefinition.ColumnTypes.HomeownerRenterCellPhone
                            If bPhone2 Then
                                al.Add(C)
                            End If
                            bPhone2 = True
                        Case UserReportDefinition.ColumnTypes.HomeownerRenterHomePhone
                            If bPhone2 Then
                                al.Add(C)
                            End If
                            bPhone2 = True
                        Case UserReportDefinition.ColumnTypes.HomeownerRenterWorkPhone
                            If bPhone2 Then
                                al.Add(C)
                            End If
                            bPhone2 = True
                    End Select
                Next

                ' Removal waits until after the scan, because changing a collection inside a For
                ' Each over that same collection throws.
                For Each C As UserReportDefinition.URDCol In al
                    mURD.URDColumns1.Remove(C)
                Next

                Dim sb As New StringBuilder

                sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(MyBase.ReportTitle)
                sb.Append("</title>")

                ' fPrint hides the lPrint and lClose elements, prints, and then shows them again,
                ' so those elements do not appear on paper.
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

                sb.Append(BuildStyleSection(mURD, True, 2))

                sb.Append("</head><body>")

                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbCrLf)
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")
                sb.Append("<thead>")
                ' Each heading row spans every visible column. Multiplying by one leaves the count
                ' unchanged.
                sb.Append("<tr><td class=""header"" colspan=""" & (mURD.VisibleColumnCount * 1).ToString & """>")
                sb.Append(MyBase.ClientName)
                sb.Append("</td></tr>")

                sb.Append("<tr><td class=""header"" colspan=""" & (mURD.VisibleColumnCount * 1).ToString & """>")
                sb.Append(MyBase.ReportTitle)
                sb.Append("</td></tr>")

                sb.Append("<tr><td class=""header"" colspan=""" & (mURD.VisibleColumnCount * 1).ToString & """>")
                ' The same flag is passed to the stored procedure, so the label names the date
                ' that the data was requested by.
                sb.Append(IIf(mbUseProcessDateInstead, "Process Date: ", "Escrow Date: "))
                sb.Append(mStart.ToShortDateString)
                sb.Append("-")
                sb.Append(mEnd.ToShortDateString)
                sb.Append("</td></tr>")

                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""" & (mURD.VisibleColumnCount * 1).ToString & """>")
                sb.Append(Date.Today.ToShortDateString)
                sb.Append("</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("<tr>")

                ' A Blank column has no class of its own, so it takes the class of the nearest
                ' non-blank column before it. A Blank column that comes first in the list gets the
                ' class Blank. Its header text becomes a non-breaking space so that it shows as
                ' empty.
                Dim lastColumnType As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                For Each C As UserReportDefinition.URDCol In mURD.URDColumns1
                    If C.Include Then
                        If C.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            lastColumnType = C.ColumnType
                        Else
                            C.DisplayName = "&nbsp;"
                        End If
                        sb.Append("<th class=""")
                        sb.Append(lastColumnType.ToString)
                        sb.Append(""" align=""")
                        sb.Append(C.HeaderAlign)
                        sb.Append(""">")
                        sb.Append(C.DisplayName)
                        sb.Append("</th>")
                    End If
                Next

                sb.Append("</tr>")
                sb.Append("</thead>")

                ' Most sort columns map to a DataTable.Select sort expression. Account number, lot
                ' address 1, lot number, unit number and custom fields instead set a flag and
                ' leave sSort empty, and a comparer sorts those rows after the Select.
                Dim sSort As String = ""
                Dim bAddress1Sort As Boolean = False
                Dim bUnitNumber As Boolean = False
                Dim bAcctSort As Boolean = False
                Dim blotnumSort As Boolean = False
                Dim bCustomFieldSort As Boolean = False

                Select Case mURD.SortColumn
                    Case UserReportDefinition.ColumnTypes.HomeownerUnitAccountNumber
                        sSort = "AccountNumber, TAcctID"
                        bAcctSort = True
                        sSort = ""

                    Case UserReportDefinition.ColumnTypes.HomeownerBillableSQFT
                        sSort = "BillableSQFT"

                    Case UserReportDefinition.ColumnTypes.HomeownerGroupName
                        sSort = "GroupName"

                    Case UserReportDefinition.ColumnTypes.HomeownerLotAddress1
                        bAddress1Sort = True
                        sSort = ""
                    Case UserReportDefinition.ColumnTypes.HomeownerLotAddress2
                        sSort = "Address2"
                    Case UserReportDefinition.ColumnTypes.HomeownerLotCity
                        sSort = "City"
                    Case UserReportDefinition.ColumnTypes.HomeownerLotCountry
                        sSort = "Country"
                    Case UserReportDefinition.ColumnTypes.HomeownerLotNumber
                        blotnumSort = True
                        sSort = ""
                    Case UserReportDefinition.ColumnTypes.HomeownerLotState
                        sSort = "State"

                    Case UserReportDefinition.ColumnTypes.HomeownerLotZipCode
                        sSort = "ZipCode"

                    Case UserReportDefinition.ColumnTypes.HomeownerParcelNumber
                        sSort = "Parcelnumber"

                    Case UserReportDefinition.ColumnTypes.HomeownerPercentOwnership
                        sSort = "PercentOwnership"

                    Case UserReportDefinition.ColumnTypes.HomeownerPriorAccountNumber
                        sSort = "PriorAccountNumber"

                    Case UserReportDefinition.ColumnTypes.HomeownerUnitNumber
                        sSort = "UnitNumber"
                        bUnitNumber = True
                        sSort = ""

                    Case UserReportDefinition.ColumnTypes.HomeownerContactCellPhone
                        sSort = "CellPhone"

                    Case UserReportDefinition.ColumnTypes.HomeownerContactDisplayName
                        sSort = "DisplayName"

                    Case UserReportDefinition.ColumnTypes.HomeownerContactFirstName1
                        sSort = "FirstName"

                    Case UserReportDefinition.ColumnTypes.HomeownerContactFirstName2
                        sSort = "FirstName2"

                    Case UserReportDefinition.ColumnTypes.HomeownerContactHomePhone
                        sSort = "HomePhone"

                    Case UserReportDefinition.ColumnTypes.HomeownerContactLastName1
                        sSort = "LastName"

                    Case UserReportDefinition.ColumnTypes.HomeownerContactLastName2
                        sSort = "LastName2"

                    Case UserReportDefinition.ColumnTypes.HomeownerContactMailingAddress1
                        sSort = "MailingAddress1"

                    Case UserReportDefinition.ColumnTypes.HomeownerContactMailingAddress2
                        sSort = "MailingAddress2"

                    Case UserReportDefinition.ColumnTypes.HomeownerContactMailingCity
                        sSort = "MailingCity"

                    Case UserReportDefinition.ColumnTypes.HomeownerContactMailingState
                        sSort = "MailingState"

                    Case UserReportDefinition.ColumnTypes.HomeownerContactMailingZipCode
                        sSort = "MailingZipCode"

                    Case UserReportDefinition.ColumnTypes.HomeownerContactMailingCountry
                        sSort = "MailingCountry"

                    Case UserReportDefinition.ColumnTypes.HomeownerContactWorkPhone
                        sSort = "WorkPhone"

                    Case UserReportDefinition.ColumnTypes.HomeOwnerEmail1
                        sSort = "Email"

                    Case UserReportDefinition.ColumnTypes.HomeOwnerEmail2
                        sSort = "Email"

                    Case UserReportDefinition.ColumnTypes.HomeOwnerCurrentAccountBalance
                        sSort = "CurrentAccountBalance"

                    Case UserReportDefinition.ColumnTypes.HomeOwnerRenterDisplayName
                        sSort = "RenterDisplayName"

                    Case UserReportDefinition.ColumnTypes.HomeOwnerIsRenter1
                        sSort = "HasRenter"

                    Case UserReportDefinition.ColumnTypes.HomeOwnerRenterFName
                        sSort = "RenterFirstName"

                    Case UserReportDefinition.ColumnTypes.HomeOwnerRenterLName
                        sSort = "RenterLastName"

                    ' The custom field's column name and type come from the definition and are
                    ' handed to CustomFieldSorter below.
                    Case UserReportDefinition.ColumnTypes.HomeOwnerCF
                        bCustomFieldSort = True
                        Dim sFieldName As String = mURD.CFSortFieldName
                        Dim cft As AlmeVo.Enums.CustomFieldTypes = mURD.CFSortFieldType
                        sSort = ""

                    Case UserReportDefinition.ColumnTypes.UnitNextDuesAmount
                        sSort = "NextDuesAmount"

                    Case UserReportDefinition.ColumnTypes.HomeownerBirthDate
                        sSort = "DOBSort"

                    Case UserReportDefinition.ColumnTypes.UnitAnnexationDate
                        sSort = "AnnexDate"
                    Case UserReportDefinition.ColumnTypes.HomeownerResaleEscrowDate
                        sSort = "EscrowDate"
                    Case UserReportDefinition.ColumnTypes.HomeownerResaleProcessDate
                        sSort = "ProcessDate"
                End Select


                ' An empty expression falls back to DisplayName, which is also the starting order
                ' for the comparer-based sorts. For example, sorting on LotNumber with DESC gives
                ' "DisplayName DESC" for the Select, and then the lot number comparer sorts the
                ' rows again in descending order.
                If sSort = "" Then
                    sSort = "DisplayName"
                End If

                If sSort <> "" Then
                    ' An order value of ASC is treated as ascending. Any value other than ASC or DESC
                    ' adds no direction, and Select then sorts ascending.
                    If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                        sSort = sSort & " ASC"
                    ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                        sSort = sSort & " DESC"
                    End If
                End If

                ' DataTable name lookup ignores case when only one table matches, so "Homeowners"
                ' finds the table that was filled as HomeOwners.
                Dim Rows() As DataRow = mDS.Tables("Homeowners").Select("", sSort)
                ' For these comparer sorts, any order other than ASC gives descending, unlike the
                ' Select expression above. Array.Sort is not a stable sort, so rows that compare
                ' equal need not keep their DisplayName order.
                If bAddress1Sort Then
                    Array.Sort(Rows, New DataCore.Units.Sorter(Sorter.SortColumns.FullAddress, IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, Sorter.SortDirections.Ascending, Sorter.SortDirections.Descending), False))
                End If

                If bUnitNumber Then
                    Array.Sort(Rows, New DataCore.Units.Sorter(Sorter.SortColumns.UnitNum, IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, Sorter.SortDirections.Ascending, Sorter.SortDirections.Descending), False))
                End If

                If bAcctSort Then
                    ' Orders rows by AccountNumber and then by TAcctID, both read as integers.
                    Array.Sort(Rows, New HomeOwnerResaleReport.AccountNumSorter(mURD.SortORder))
                End If

                If blotnumSort Then
                    Array.Sort(Rows, New DataCore.Units.Sorter(Sorter.SortColumns.LotNum, IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, Sorter.SortDirections.Ascending, Sorter.SortDirections.Descending), False))
                End If

                If bCustomFieldSort Then
                    ' Orders rows by the chosen custom field column, read according to its field
                    ' type.
                    Array.Sort(Rows, New HomeOwnerResaleReport.CustomFieldSorter(mURD.SortORder, mURD.CFSortFieldName, mURD.CFSortFieldType))
                End If

                Dim bAdd As Boolean = True
                lastColumnType = UserReportDefinition.ColumnTypes.Blank
                For Each R As DataRow In Rows
                    ' Each row starts excluded. Either owner-status check can let it in: prior
                    ' owners when IncludePriorOwners is set and IsCurrent reads False, and current
                    ' owners when IncludeCurrentOwners is set and IsCurrent reads True. With both
                    ' options set, every row passes this step.
                    bAdd = False
                    If Not bAdd AndAlso (mURD.IncludePriorOwners And xNullFunctions.bNull(R.Item("IsCurrent"), 0, True) = False) Then
                        bAdd = True
                    End If
                    If Not bAdd AndAlso (mURD.IncludeCurrentOwners And xNullFunctions.bNull(R.Item("IsCurrent"), 0, True) = True) Then
                        bAdd = True
                    End If

                    '== We've filtered, but letme check opt-outs real quick...
                    If (bAdd And mExcludeOptOut) Then
                        If (xNullFunctions.bNull(R.Item("OptOut"), 0, True) = True) Then
                            bAdd = False
                        End If
                    End If

                    'filter out vacant units.
                    If Not mIncludeVacant And xNullFunctions.bNull(R.Item("Vacant"), 0, True) Then
                        ' Vacancy is checked last, so it overrides the earlier checks in both
                        ' directions. Non-vacant rows keep whatever result the owner and opt-out
                        ' checks gave them.
                        bAdd = False
                    ElseIf mIncludeVacant And xNullFunctions.bNull(R.Item("Vacant"), 0, True) Then
                        bAdd = True
                    End If

                    If bAdd Then
                        sb.Append("<tr>")
                        ' Cells follow the same column loop as the header, so each value lands
                        ' under its heading. lastColumnType is not reset for each row, so a Blank
                        ' column at the start of a row takes the class of the previous row's last
                        ' non-blank column, or Blank on the first row.
                        For Each C As UserReportDefinition.URDCol In mURD.URDColumns1
                            If C.Include Then
                                If C.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                    lastColumnType = C.ColumnType
                                Else
                                    lastColumnType = lastColumnType
                                End If
                                sb.Append("<td class=""")
                                sb.Append(lastColumnType.ToString)
                                sb.Append(""" align=""")
                                sb.Append(C.TextAlign)
                                sb.Append(""">")
                                ' The cell text comes from the column definition, given the row
                                ' and the definition's prior-owner field, and is appended as it is
                                ' returned.
                                sb.Append(C.GetColumnValue(R, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                sb.Append("</td>")
                            End If
                        Next
                        sb.Append("</tr>")
                    End If
                Next
                ' Closes the inner table and the cell and row that wrap it, and then closes the
                ' outer table.
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("</td></tr></table>")
                sb.Append("</table>")
                sb.Append(vbCrLf)
                sb.Append("</body></html>")
                ' Hands the finished page to the base report. RunReport closes the stream after
                ' this.
                MyBase.AddHTML = sb.ToString

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(timedMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, timer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Loads the data and then builds the page. It returns False with erMsg set if either the fill
    ''' or the page build fails, and in that case it skips closing the stream.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
      Dim timedMethod As System.Reflection.MethodBase = GetType(HomeOwnerResaleReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()})
      LoggingService.MethodTimeLogger.Enter(timedMethod, "Shared.Report Execution", True)
      Dim timer As Stopwatch = Stopwatch.StartNew()
      Try

         Try

            ' A new DataSet on each run keeps rows from an earlier run from mixing in.
            mDS = New DataSet

            ' OleDb passes parameters by position, so this order must match the stored procedure's
            ' parameter list. The names are only labels.
            Dim params() As OleDbParameter = _
                (New System.Collections.ArrayList From {
                    BuildParam.BuildParam(OleDbType.Integer, MyBase.ClientID, "@ClientID", ParameterDirection.Input, 0),
                    BuildParam.BuildParam(OleDbType.Date, mStart, "@StartDate", ParameterDirection.Input, 0),
                    BuildParam.BuildParam(OleDbType.Date, mEnd, "@EndDate", ParameterDirection.Input, 0),
                    BuildParam.BuildParam(OleDbType.Boolean, mbUseProcessDateInstead, "@UseProcessDateInstead", ParameterDirection.Input, 0)
                        }).ToArray(GetType(OleDbParameter))

            ' Fills the HomeOwners table. On failure the message comes back through erMsg, and the
            ' method returns without building the page.
            Dim bOK As Boolean = DT.ExecuteSPFill("RPT_LoadHomeownerResaleReportData", params, "HomeOwners", mDS, erMsg)

            If Not bOK Then
               Return False
            End If

            If Not RunHTMLReport(erMsg) Then
               Return False
            End If

            ' Runs only after the page has been handed to the base report.
            MyBase.CloseStream()

         Catch ex As Exception
            erMsg = ex.Message
            Return False
         End Try
         Return True
      Catch ex As Exception
         LoggingService.MethodTimeLogger.Fault(timedMethod, ex)
         Throw
      Finally
         timer.Stop()
         LoggingService.MethodTimeLogger.Log(timedMethod, timer.ElapsedMilliseconds, "Shared.Report Execution")
      End Try
   End Function

   ''' <summary>
   ''' Comparer for the account-number sort. It compares AccountNumber as an integer, breaks ties on
   ''' TAcctID, and negates the result for DESC. For example, two rows with account 12 and TAcctID 5
   ''' and 3 give 1 ascending and -1 descending. If any exception occurs, the pair compares as
   ''' equal.
   ''' </summary>
   Friend Class AccountNumSorter
        Implements System.Collections.Generic.IComparer(Of DataRow)
        ''' <summary>
        ''' Only DESC reverses the order. Every other value sorts ascending.
        ''' </summary>
        Private mSortOrder As UserReportDefinition.SortOrders

        Public Sub New(ByVal so As UserReportDefinition.SortOrders)
            mSortOrder = so
        End Sub

        Public Function Compare(ByVal x As System.Data.DataRow, _
            ByVal y As System.Data.DataRow) As Integer _
            Implements System.Collections.Generic.IComparer(Of System.Data.DataRow).Compare

            Dim iReturn As Integer
            Try
                iReturn = 0

                Dim i As Integer = 0
                Dim i2 As Integer = 0

                i = xNullFunctions.iNull(x("AccountNumber"), 0, True)
                i2 = xNullFunctions.iNull(y("AccountNumber"), 0, True)
                If i > i2 Then
                    iReturn = 1
                ElseIf i < i2 Then
                    iReturn = -1
                Else
                    iReturn = 0
                End If

                If iReturn = 0 Then
                    If xNullFunctions.iNull(x("TAcctID"), 0, True) > xNullFunctions.iNull(y("TAcctID"), 0, True) Then
                        iReturn = 1
                    ElseIf xNullFunctions.iNull(x("TAcctID"), 0, True) < xNullFunctions.iNull(y("TAcctID"), 0, True) Then
                        iReturn = -1
                    Else
                        iReturn = 0
                    End If
                End If


                If mSortOrder = UserReportDefinition.SortOrders.DESC Then
                    iReturn = iReturn * -1
                End If

            Catch ex As Exception
                Return 0
            End Try
            Return iReturn
        End Function
    End Class

    ''' <summary>
    ''' Comparer for custom-field sorts. The field type decides how the named column is read and
    ''' compared, and DESC negates the result. A field type not listed here leaves every pair equal,
    ''' and an exception also makes the pair compare as equal.
    ''' </summary>
    Friend Class CustomFieldSorter
        Implements System.Collections.Generic.IComparer(Of DataRow)
        Private mSortOrder As UserReportDefinition.SortOrders
        ''' <summary>
        ''' Name of the row column that holds the custom field's value.
        ''' </summary>
        Private mSortName As String = ""
        Private mFieldType As AlmeVo.Enums.CustomFieldTypes

        Public Sub New(ByVal so As UserReportDefinition.SortOrders, ByVal sortName As String, ByVal cft As AlmeVo.Enums.CustomFieldTypes)
            mSortOrder = so
            mSortName = sortName
            mFieldType = cft
        End Sub

        Public Function Compare(ByVal x As System.Data.DataRow, ByVal y As System.Data.DataRow) As Integer Implements System.Collections.Generic.IComparer(Of System.Data.DataRow).Compare
            Dim iReturn As Integer
            Try
                iReturn = 0

                Select Case mFieldType

                    ' In ascending order, True sorts after False.
                    Case Enums.CustomFieldTypes.CheckBox
                        Dim bVal1 As Boolean = xNullFunctions.bNull(x(mSortName), 0, True)
                        Dim bVal2 As Boolean = xNullFunctions.bNull(y(mSortName), 0, True)

                        If bVal1 = True And bVal2 = False Then
                            iReturn = 1
                        ElseIf bVal1 = False And bVal2 = True Then
                            iReturn = -1
                        Else
                            iReturn = 0
                        End If

                    Case Enums.CustomFieldTypes.Date
                        Dim dvalue1 As Date = xNullFunctions.dNull(x(mSortName), 0, True)
                        Dim dvalue2 As Date = xNullFunctions.dNull(y(mSortName), 0, True)

                        ' Date.Compare returns the sign of the difference, so it fits the comparer
                        ' contract without mapping.
                        iReturn = Date.Compare(dvalue1, dvalue2)

                    Case Enums.CustomFieldTypes.Integer

                        Dim i As Integer = 0
                        Dim i2 As Integer = 0

                        i = xNullFunctions.iNull(x(mSortName), 0, True)
                        i2 = xNullFunctions.iNull(y(mSortName), 0, True)


                        If i > i2 Then
                            iReturn = 1
                        ElseIf i < i2 Then
                            iReturn = -1
                        Else
                            iReturn = 0
                        End If


                    ' Splits each value into a leading number and the rest by growing a prefix one
                    ' character at a time while it stays numeric. For example, "12B" gives 12 and
                    ' "B", "A5" gives 0 and "A5", and "7" gives 7 with an empty rest. The numbers
                    ' are compared first, and then the rest.
                    Case Enums.CustomFieldTypes.Text

                        Dim iNum1 As Decimal = 0
                        Dim sName1 As String = ""

                        Dim iNum2 As Decimal = 0
                        Dim sName2 As String = ""

                        Dim s1 As String = ""
                        Dim s2 As String = ""

                        s1 = xNullFunctions.sNull(x(mSortName), 0, True)
                        s2 = xNullFunctions.sNull(y(mSortName), 0, True)

                        ' An empty value fails IsNumeric and skips the loop, so it compares as 0
                        ' with an empty rest, which places it ahead of any positive number.
                        If IsNumeric(s1) Then
                            iNum1 = s1
                        Else
                            For i As Integer = 1 To s1.Length
                                Dim s As String = s1.Substring(0, i)
                                If IsNumeric(s) Then
                                    iNum1 = s
                                Else
                                    ' Substring(i - 1) keeps the character that ended the numeric
                                    ' prefix, so the rest starts at that character.
                                    sName1 = s1.Substring(i - 1)
                                    Exit For
                                End If
                            Next
                        End If

                        If IsNumeric(s2) Then
                            iNum2 = s2
                        Else
                            For i As Integer = 1 To s2.Length
                                Dim s As String = s2.Substring(0, i)
                                If IsNumeric(s) Then
                                    iNum2 = s
                                Else
                                    sName2 = s2.Substring(i - 1)
                                    Exit For
                                End If
                            Next
                        End If

                        ' The rest is compared with the VB string operators, which follow the
                        ' project's Option Compare setting.
                        If iNum1 > iNum2 Then
                            iReturn = 1
                        ElseIf iNum1 < iNum2 Then
                            iReturn = -1
                        ElseIf sName1 > sName2 Then
                            iReturn = 1
                        ElseIf sName1 < sName2 Then
                            iReturn = -1
                        Else
                            iReturn = 0
                        End If

                    ' String.Compare here is culture-sensitive and case-sensitive, unlike the Text
                    ' branch above.
                    Case Enums.CustomFieldTypes.OptionList
                        Dim svalue1 As String = xNullFunctions.sNull(x(mSortName), 0, True)
                        Dim svalue2 As String = xNullFunctions.sNull(y(mSortName), 0, True)

                        iReturn = String.Compare(svalue1, svalue2)

                End Select

                ' Negating swaps 1 and -1 and leaves ties at 0.
                If mSortOrder = UserReportDefinition.SortOrders.DESC Then
                    iReturn = iReturn * -1
                End If

            Catch ex As Exception
                Return 0
            End Try
            Return iReturn
        End Function
    End Class


End Class
