' Builds an HTML homeowner listing from a user report definition and a dataset loaded by a stored
' procedure. RunReport fills mDS, optionally rewrites account numbers with the TAcctID, then calls
' RunHTMLReport, which reads mDS, so RunHTMLReport depends on RunReport having run first.
' RunHTMLReport drops duplicate phone and email columns, writes the header row, and sorts the
' rows. Most columns are sorted by a DataTable.Select sort expression; account, unit, lot, address
' and custom-field columns are sorted afterwards by comparers. Rows are then filtered by current
' or prior status, opt-out and vacancy, and written as table cells into AddHTML.
Imports System.Text
Imports CaliberData
Imports AlmeVo

''' <summary>
''' Report type that turns one UserReportDefinition into HTML, using the ReportBase members
''' ReportTitle, ClientName, ClientID, AddHTML and CloseStream.
''' </summary>
Public Class HomeownerReport
    Inherits CommonClasses.ReportBase

#Region "Private variables"

    ''' <summary>
    ''' Definition that supplies columns, sort settings and properties; RunHTMLReport removes
    ''' columns from it and overwrites blank column display names, so those changes persist on the
    ''' caller's object.
    ''' </summary>
    Private mURD As UserReportDefinition
    ''' <summary>
    ''' Set from the IncludeVacant property in the constructor; stays True when that property is
    ''' absent.
    ''' </summary>
    Private mIncludeVacant As Boolean = True
    ''' <summary>
    ''' Set from the OverridePhoneEmail property and passed as the second argument to the stored
    ''' procedure in RunReport.
    ''' </summary>
    Private mOverridePhoneEmail As Boolean = False
    ''' <summary>
    ''' When True, rows whose OptOut column is true are left out of the output.
    ''' </summary>
    Private mExcludeOptOut As Boolean = False
    ''' <summary>
    ''' Only created and filled in RunReport; RunHTMLReport reads its Homeowners table.
    ''' </summary>
    Private mDS As DataSet

#End Region

#Region "Mock sort class"
    ''' <summary>Comparer to sort for primary combined with
    ''' base account number</summary>
    ''' <remarks></remarks>
    Friend Class AccountNumSorter
        Implements IComparer(Of DataRow)
        ''' <summary>
        ''' Direction read in Compare; DESC negates the result so the same comparison serves both
        ''' orders.
        ''' </summary>
        Private mSortOrder As UserReportDefinition.SortOrders
        ''' <summary>Constuctor</summary>
        ''' <param name="so"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal so As UserReportDefinition.SortOrders)
            mSortOrder = so
        End Sub
        ''' <summary>Compares account/taccts for 2 datarows</summary>
        ''' <param name="x"></param>
        ''' <param name="y"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Compare(ByVal x As System.Data.DataRow, _
                                ByVal y As System.Data.DataRow) As Integer _
                            Implements IComparer(Of DataRow).Compare
            ' Rows are ordered by AccountNumber as an integer, and TAcctID breaks ties; for
            ' example 1001/2 sorts before 1001/5, and both sort before 1002/1.
            Dim i As Integer = 0
            Try
                Dim iX As Integer = 0
                Dim iY As Integer = 0
                iX = iNull(x("AccountNumber"), 0, True)
                iY = iNull(y("AccountNumber"), 0, True)
                If iX > iY Then
                    i = 1
                ElseIf iX < iY Then
                    i = -1
                Else
                    i = 0
                End If
                ' TAcctID is consulted only when the account numbers are equal.
                If i = 0 Then
                    If iNull(x("TAcctID"), 0, True) > iNull(y("TAcctID"), 0, True) Then
                        i = 1
                    ElseIf iNull(x("TAcctID"), 0, True) < iNull(y("TAcctID"), 0, True) Then
                        i = -1
                    Else
                        i = 0
                    End If
                End If
                ' Negation happens after both keys are compared, so DESC reverses the account
                ' order and the TAcctID tie order together.
                If mSortOrder = UserReportDefinition.SortOrders.DESC Then
                    i = i * -1
                End If
            Catch ex As Exception
                ' Any exception while reading either row makes the pair compare as equal instead
                ' of stopping the sort.
                Return 0
            End Try
            Return i
        End Function
    End Class

    ''' <summary>Comparer to sort for custom fields</summary>
    ''' <remarks></remarks>
    Friend Class CustomFieldSorter
        Implements IComparer(Of DataRow)
        ''' <summary>
        ''' Direction applied after the type-specific comparison, as in AccountNumSorter.
        ''' </summary>
        Private mSortOrder As UserReportDefinition.SortOrders
        ''' <summary>
        ''' Column name in the row that holds the custom field value.
        ''' </summary>
        Private mSortName As String = ""
        ''' <summary>
        ''' Chooses how the column value is read and compared; a type not listed in Compare leaves
        ''' the result at 0, so the rows keep whatever relative order Array.Sort gives them.
        ''' </summary>
        Private mFieldType As AlmeVo.Enums.CustomFieldTypes

        ''' <summary>Constructor</summary>
        ''' <param name="so"></param>
        ''' <param name="sortName"></param>
        ''' <param name="cft"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal so As UserReportDefinition.SortOrders,
                       ByVal sortName As String,
                       ByVal cft As AlmeVo.Enums.CustomFieldTypes)
            mSortOrder = so
            mSortName = sortName
            mFieldType = cft
        End Sub
        ''' <summary>Compares 2 datarows based on custom field</summary>
        ''' <param name="x"></param>
        ''' <param name="y"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function Compare(ByVal x As System.Data.DataRow, _
                                ByVal y As System.Data.DataRow) As Integer _
                            Implements IComparer(Of DataRow).Compare
            Dim i As Integer = 0

            Try

                ' Each branch sets i to -1, 0 or 1 before the shared DESC negation below.
                Select Case mFieldType
                    Case AlmeVo.Enums.CustomFieldTypes.CheckBox
                        ' Checked sorts after unchecked in ascending order; two equal flags
                        ' compare as 0.
                        Dim bX As Boolean = bNull(x.Item(mSortName), 0, True)
                        Dim bY As Boolean = bNull(y.Item(mSortName), 0, True)
                        If bX = True And bY = False Then
                            i = 1
                        ElseIf bX = False And bY = True Then
                            i = -1
                        Else
                            i = 0
                        End If
                    Case AlmeVo.Enums.CustomFieldTypes.DateBox
                        ' DateTime.Compare returns a value whose sign alone matters to Array.Sort.
                        Dim dX As DateTime = dNull(x.Item(mSortName), 0, True)
                        Dim dY As DateTime = dNull(y.Item(mSortName), 0, True)
                        i = DateTime.Compare(dX, dY)
                    Case AlmeVo.Enums.CustomFieldTypes.Integer
                        Dim iX As Integer = iNull(x.Item(mSortName), 0, True)
                        Dim iY As Integer = iNull(y.Item(mSortName), 0, True)
                        If iX > iY Then
                            i = 1
                        ElseIf iX < iY Then
                            i = -1
                        Else
                            i = 0
                        End If
                    Case AlmeVo.Enums.CustomFieldTypes.Text
                        '#########################################
                        'Handle as custom field with numeric text
                        '#########################################
                        Dim nX As Decimal = 0
                        ' A text value splits into a leading numeric part and the remaining text,
                        ' so values sort by number first and text second.
                        Dim enX As String = ""
                        Dim nY As Decimal = 0
                        Dim enY As String = ""
                        Dim sX As String = ""
                        Dim sY As String = ""
                        sX = sNull(x.Item(mSortName), 0, True)
                        sY = sNull(y.Item(mSortName), 0, True)
                        ' A value that IsNumeric accepts as a whole becomes the number, and its
                        ' text part stays empty.
                        If IsNumeric(sX) Then
                            nX = CType(sX, Decimal)
                        Else
                            ' The prefix grows one character at a time, and nX keeps the last
                            ' prefix that was numeric; for example "12B" gives "1" and then "12",
                            ' then stops at "12B".
                            For il As Integer = 1 To sX.Length
                                Dim stst As String = sX.Substring(0, il)
                                If IsNumeric(stst) Then
                                    nX = CType(stst, Decimal)
                                Else
                                    ' The text part starts at the first character that made the
                                    ' prefix non-numeric; "12B" gives nX = 12 and enX = "B", and
                                    ' "A5" gives nX = 0 and enX = "A5". An empty string gives 0
                                    ' and "".
                                    enX = sX.Substring(il - 1)
                                    Exit For
                                End If
                            Next
                        End If
                        If IsNumeric(sY) Then
                            nY = CType(sY, Decimal)
                        Else
                            For il As Integer = 1 To sY.Length
                                Dim stst As String = sY.Substring(0, il)
                                If IsNumeric(stst) Then
                                    nY = CType(stst, Decimal)
                                Else
                                    enY = sY.Substring(il - 1)
                                    Exit For
                                End If
                            Next
                        End If
                        ' Numbers decide first: "12B" against "9A" is 12 > 9, so 1. Equal numbers
                        ' fall back to the text parts: "12B" against "12A" compares "B" with "A",
                        ' so 1.
                        If nX > nY Then
                            i = 1
                        ElseIf nX < nY Then
                            i = -1
                        ElseIf enX > enY Then
                            i = 1
                        ElseIf enX < enY Then
                            i = -1
                        Else
                            i = 0
                        End If
                    Case AlmeVo.Enums.CustomFieldTypes.Telephone
                        Dim phoneX As String = sNull(x.Item(mSortName), 0, True)
                        Dim phoneY As String = sNull(y.Item(mSortName), 0, True)
                        ' Ordinal compare of the raw phone text, reduced by Math.Sign to -1, 0 or
                        ' 1 like the other branches.
                        i = Math.Sign(String.Compare(phoneX, phoneY, StringComparison.Ordinal))
                End Select

                ' Applied to every field type, including the cases that leave i at 0.
                If mSortOrder = UserReportDefinition.SortOrders.DESC Then
                    i = i * -1
                End If
            Catch ex As Exception
                ' A failed read or conversion, such as CType on a numeric-looking string, makes
                ' the two rows compare as equal.
                Return 0
            End Try
            Return i
        End Function
    End Class

#End Region

    ''' <summary>
    ''' Stores the definition and client identity, then reads the two boolean report properties the
    ''' HTML step needs.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, _
                   ByVal URD As UserReportDefinition, _
                   ByVal sReportName As String, _
                   ByVal sClientName As String, _
                   ByVal iClientID As Integer, _
                   ByVal bExcludeOptOut As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.Homeowner)
        mURD = URD
        ReportTitle = sReportName
        ClientName = sClientName
        ClientID = iClientID
        mExcludeOptOut = bExcludeOptOut
        ' The property list is loaded on demand so the loops below can read it.
        If mURD.PropertyList Is Nothing Then
            mURD.LoadProperties()
        End If
        ' The first IncludeVacant property found wins because of Exit For; without one,
        ' mIncludeVacant keeps its default of True.
        For Each p As UserReportProperty In mURD.PropertyList
            If p.PropertyType = UserReportDefinition.ReportProperties.IncludeVacant Then
                mIncludeVacant = CType(bNull(p.PropertyValue, 0, True), Boolean)
                Exit For
            End If
        Next
        ' Same pattern for OverridePhoneEmail, whose default is False.
        For Each p As UserReportProperty In mURD.PropertyList
            If p.PropertyType = UserReportDefinition.ReportProperties.OverridePhoneEmail Then
                mOverridePhoneEmail = CType(bNull(p.PropertyValue, 0, True), Boolean)
                Exit For
            End If
        Next
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "HomeownerReport"
        End Get
    End Property

    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

        ' The parameter type array picks the overload with a ByRef String argument, so the timing
        ' logger gets this exact method.
        Dim timedMethod As Reflection.MethodBase = GetType(HomeownerReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()})
        LoggingService.MethodTimeLogger.Enter(timedMethod, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' The inner Try turns failures in building the report into a False result with erMsg
            ' set. The outer Try logs a fault for anything that escapes and rethrows it, and
            ' Finally logs the elapsed time on every exit.
            Try

                Dim includeAccountNumbers As Boolean = False
                Dim includeUnitNumbers As Boolean = False
                Dim includeCustomField As Boolean = False
                '__________________
                'Contact one phone
                Dim onephoneone As Boolean = False
                Dim onephonetwo As Boolean = False
                '__________________
                'Contact one phone
                Dim onephone2one As Boolean = False
                Dim onephone2two As Boolean = False
                '__________________
                'Contact one email
                Dim oneEmail1 As Boolean = False
                Dim oneEmail2 As Boolean = False
                '__________________
                'Contact two email
                Dim twoEmail1 As Boolean = False
                Dim twoEmail2 As Boolean = False
                Dim onlyUnitNumber As Boolean = False
                Dim includeRenterDisplayName As Boolean = False
                '_________________________________________________________
                'If we included both of these 3 phone types then move them
                '_________________________________________________________
                mURD.SortColumns()
                ' Duplicates are collected here and removed after the scan, so URDColumns1 is not
                ' changed while it is being enumerated.
                Dim removeThese As New ArrayList
                For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                    Select Case col.ColumnType
                        ' Email1 and Email2 share the oneEmail1 flag, so whichever comes first is
                        ' kept and the other is removed.
                        Case UserReportDefinition.ColumnTypes.HomeOwnerEmail1
                            If oneEmail1 Then
                                removeThese.Add(col)
                            End If
                            oneEmail1 = True
                        Case UserReportDefinition.ColumnTypes.HomeOwnerEmail2
                            If oneEmail1 Then
                                removeThese.Add(col)
                            End If
                            oneEmail1 = True
                        ' The three contact phone types share one flag; only the first of cell,
                        ' home and work phone in column order stays.
                        Case UserReportDefinition.ColumnTypes.HomeownerContactCellPhone
                            If onephoneone Then
                                removeThese.Add(col)
                            End If
                            onephoneone = True
                        Case UserReportDefinition.ColumnTypes.HomeownerContactHomePhone
                            If onephoneone Then
                                removeThese.Add(col)
                            End If
                            onephoneone = True
                        Case UserReportDefinition.ColumnTypes.HomeownerContactWorkPhone
                            If onephoneone Then
                                removeThese.Add(col)
                            End If
                            onephoneone = True
                        ' The renter phone types share a separate flag, so one renter phone can
                        ' stay next to one contact phone.
                        Case UserReportDefinition.ColumnTypes.HomeownerRenterCellPhone
                            If onephone2one Then
                                removeThese.Add(col)
                            End If
                            onephone2one = True
                        Case UserReportDefinition.ColumnTypes.HomeownerRenterHomePhone
                            If onephone2one Then
                                removeThese.Add(col)
                            End If
                            onephone2one = True
                        Case UserReportDefinition.ColumnTypes.HomeownerRenterWorkPhone
                            If onephone2one Then
                                removeThese.Add(col)
                            End If
                            onephone2one = True
                    End Select
                Next
                ' After this, the visible and hidden column set comes from the trimmed list, for
                ' both the header and the rows.
                For Each col As UserReportDefinition.URDCol In removeThese
                    mURD.URDColumns1.Remove(col)
                Next

                Dim sb As New StringBuilder

                ' The page head includes a print script that hides the elements with ids lPrint
                ' and lClose while window.print runs, then shows them again.
                sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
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

                ' The style section comes from the definition and supplies the CSS classes named
                ' after column types that the th and td elements use.
                sb.Append(Functions.BuildStyleSection(mURD, True, 0))
                sb.Append("</head><body>")
                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbCrLf)

                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")
                sb.Append("<thead>")
                ' The client and title rows span VisibleColumnCount cells; ClientName and
                ' ReportTitle are HTML-encoded, but column display names are written as they are.
                sb.Append("<tr><td class=""header"" colspan=""" & (mURD.VisibleColumnCount * 1).ToString & """>")
                sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""" & (mURD.VisibleColumnCount * 1).ToString & """>")
                sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                sb.Append("</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")

                sb.Append("<tr>")
                ' Header class tracking starts at Blank, which is why a leading spacer column
                ' keeps that class.
                Dim lastcolumn As UserReportDefinition.ColumnTypes = UserReportDefinition.ColumnTypes.Blank
                ' A blank spacer column gets "&nbsp;" as its header and the class of the nearest
                ' non-blank column to its left. A leading blank keeps the class "Blank".
                ' DisplayName is overwritten on the shared definition.
                For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                    If col.Include Then
                        If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                            lastcolumn = col.ColumnType
                        Else
                            col.DisplayName = "&nbsp;"
                        End If
                        sb.Append("<th class=""" & lastcolumn.ToString & """ align=""" & col.HeaderAlign & """>")
                        sb.Append(col.DisplayName)
                        sb.Append("</th>")
                    End If
                Next
                sb.Append("</tr>")
                sb.Append("</thead>")

                ' An empty orderBy leaves the Select in table order; the columns that set a
                ' reverse flag instead clear orderBy and are sorted by a comparer after the
                ' Select.
                Dim orderBy As String = ""
                Dim reverseAddress As Boolean = False
                Dim reverseUnit As Boolean = False
                Dim reverseLot As Boolean = False
                Dim reverseAcct As Boolean = False
                Dim reverseCF As Boolean = False
                ' Each case maps the chosen sort column to the dataset column used in the sort
                ' expression; a column type not listed leaves the rows unsorted.
                Select Case mURD.SortColumn
                    ' The account case sets a sort expression and then clears it, so account order
                    ' comes only from AccountNumSorter.
                    Case UserReportDefinition.ColumnTypes.HomeownerUnitAccountNumber
                        orderBy = "AccountNumber, TAcctID"
                        reverseAcct = True
                        orderBy = ""
                    Case UserReportDefinition.ColumnTypes.HomeownerBillableSQFT
                        orderBy = "BillableSQFT"
                    Case UserReportDefinition.ColumnTypes.HomeownerBirthDate2
                        orderBy = "BirthDate2"
                    Case UserReportDefinition.ColumnTypes.HomeownerRenterStartDate
                        orderBy = "RenterStartDate"
                    Case UserReportDefinition.ColumnTypes.HomeownerRenterEndDate
                        orderBy = "RenterEndDate"
                    Case UserReportDefinition.ColumnTypes.HomeownerRenterBirthDate
                        orderBy = "RenterBirthDate"
                    Case UserReportDefinition.ColumnTypes.HomeownerClientCode
                        orderBy = "ClientCode"
                    Case UserReportDefinition.ColumnTypes.HomeownerRenterEmail
                        orderBy = "RenterEmail"
                    Case UserReportDefinition.ColumnTypes.HomeownerGroupName
                        orderBy = "GroupName"
                    Case UserReportDefinition.ColumnTypes.EntityName
                        orderBy = "Entity"
                    Case UserReportDefinition.ColumnTypes.FamilyMember1
                        orderBy = "FamilyMember1"
                    Case UserReportDefinition.ColumnTypes.FamilyMember2
                        orderBy = "FamilyMember2"
                    ' Address 1, lot number and unit number are sorted by DataCore.Units.Sorter
                    ' instead of the sort expression.
                    Case UserReportDefinition.ColumnTypes.HomeownerLotAddress1
                        reverseAddress = True
                        orderBy = ""
                    Case UserReportDefinition.ColumnTypes.HomeownerLotAddress2
                        orderBy = "Address2"
                    Case UserReportDefinition.ColumnTypes.HomeownerLotCity
                        orderBy = "City"
                    Case UserReportDefinition.ColumnTypes.HomeownerLotCountry
                        orderBy = "Country"
                    Case UserReportDefinition.ColumnTypes.HomeownerLotNumber
                        reverseLot = True
                        orderBy = ""
                    Case UserReportDefinition.ColumnTypes.HomeownerLotState
                        orderBy = "State"
                    Case UserReportDefinition.ColumnTypes.HomeownerLotZipCode
                        orderBy = "ZipCode"
                    Case UserReportDefinition.ColumnTypes.HomeownerParcelNumber
                        orderBy = "Parcelnumber"
                    Case UserReportDefinition.ColumnTypes.HomeownerPercentOwnership
                        orderBy = "PercentOwnership"
                    Case UserReportDefinition.ColumnTypes.HomeownerPriorAccountNumber
                        orderBy = "PriorAccountNumber"
                    Case UserReportDefinition.ColumnTypes.HomeownerUnitNumber
                        orderBy = "UnitNumber"
                        reverseUnit = True
                        orderBy = ""
                    Case UserReportDefinition.ColumnTypes.HomeownerContactCellPhone
                        orderBy = "CellPhone"
                    Case UserReportDefinition.ColumnTypes.HomeownerContactDisplayName
                        orderBy = "DisplayName"
                    Case UserReportDefinition.ColumnTypes.HomeownerContactFirstName1
                        orderBy = "FirstName"
                    Case UserReportDefinition.ColumnTypes.HomeownerContactFirstName2
                        orderBy = "FirstName2"
                    Case UserReportDefinition.ColumnTypes.HomeownerContactHomePhone
                        orderBy = "HomePhone"
                    Case UserReportDefinition.ColumnTypes.HomeownerContactLastName1
                        orderBy = "LastName"
                    Case UserReportDefinition.ColumnTypes.HomeownerContactLastName2
                        orderBy = "LastName2"
                    Case UserReportDefinition.ColumnTypes.HomeownerContactMailingAddress1
                        orderBy = "MailingAddress1"
                    Case UserReportDefinition.ColumnTypes.HomeownerContactMailingAddress2
                        orderBy = "MailingAddress2"
                    Case UserReportDefinition.ColumnTypes.HomeownerContactMailingCity
                        orderBy = "MailingCity"
                    Case UserReportDefinition.ColumnTypes.HomeownerContactMailingState
                        orderBy = "MailingState"
                    Case UserReportDefinition.ColumnTypes.HomeownerContactMailingZipCode
                        orderBy = "MailingZipCode"
                    Case UserReportDefinition.ColumnTypes.HomeownerContactMailingCountry
                        orderBy = "MailingCountry"
                    Case UserReportDefinition.ColumnTypes.HomeownerContactWorkPhone
                        orderBy = "WorkPhone"
                    Case UserReportDefinition.ColumnTypes.HomeOwnerEmail1
                        orderBy = "Email"
                    ' Both email columns sort on the same Email field.
                    Case UserReportDefinition.ColumnTypes.HomeOwnerEmail2
                        orderBy = "Email"
                    Case UserReportDefinition.ColumnTypes.HomeOwnerCurrentAccountBalance
                        orderBy = "CurrentAccountBalance"
                    Case UserReportDefinition.ColumnTypes.HomeOwnerRenterDisplayName
                        orderBy = "RenterDisplayName"
                    Case UserReportDefinition.ColumnTypes.HomeOwnerIsRenter1
                        orderBy = "HasRenter"
                    Case UserReportDefinition.ColumnTypes.HomeOwnerRenterFName
                        orderBy = "RenterFirstName"
                    Case UserReportDefinition.ColumnTypes.HomeOwnerRenterLName
                        orderBy = "RenterLastName"
                    ' The field name and type read here are passed straight to CustomFieldSorter
                    ' below.
                    Case UserReportDefinition.ColumnTypes.HomeOwnerCF
                        reverseCF = True
                        Dim sName As String = mURD.CFSortFieldName
                        Dim sType As AlmeVo.Enums.CustomFieldTypes = mURD.CFSortFieldType
                        orderBy = ""
                    Case UserReportDefinition.ColumnTypes.UnitNextDuesAmount
                        orderBy = "NextDuesAmount"
                    Case UserReportDefinition.ColumnTypes.HomeownerBirthDate
                        ' Birth date sorts on the DOBSort column, not on a column named after the
                        ' displayed value.
                        orderBy = "DOBSort"

                    Case UserReportDefinition.ColumnTypes.UnitAnnexationDate
                        orderBy = "AnnexDate"

                    Case UserReportDefinition.ColumnTypes.HomeOwnerStartDate
                        orderBy = "StartDate"
                    Case UserReportDefinition.ColumnTypes.ContactCAOptOut
                        orderBy = "OptOut"
                    Case UserReportDefinition.ColumnTypes.PreferredLanguage
                        orderBy = "PreferredLanguage"
                End Select
                ' A direction is appended only for ASC or DESC; any other value leaves the
                ' expression without one, and DataTable.Select then sorts ascending.
                If orderBy <> "" Then
                    If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                        orderBy += " ASC"
                    ElseIf mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                        orderBy += " DESC"
                    End If

                End If

                '_______________________________________________________
                Dim drs() As DataRow = mDS.Tables("Homeowners").Select("", orderBy)
                ' At most one reverse flag is set by the Select Case, so at most one of these
                ' Array.Sort calls runs. Array.Sort is not stable, so rows that compare equal may
                ' come out in any order.
                If reverseAddress Then
                    Array.Sort(drs, New DataCore.Units.Sorter(DataCore.Units.Sorter.SortColumns.Address, _
                                                       IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, _
                                                           DataCore.Units.Sorter.SortDirections.Ascending, _
                                                           DataCore.Units.Sorter.SortDirections.Descending), _
                                                       False))
                End If
                If reverseUnit Then
                    Array.Sort(drs, New DataCore.Units.Sorter(DataCore.Units.Sorter.SortColumns.UnitNumber, _
                                                       IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, _
                                                           DataCore.Units.Sorter.SortDirections.Ascending, _
                                                           DataCore.Units.Sorter.SortDirections.Descending), _
                                                       False))
                End If
                ' AccountNumSorter negates its result itself for DESC, so it gets the definition's
                ' sort order directly.
                If reverseAcct Then
                    Array.Sort(Of DataRow)(drs, New HomeownerReport.AccountNumSorter(mURD.SortORder))
                End If
                If reverseLot Then
                    Array.Sort(drs, New DataCore.Units.Sorter(DataCore.Units.Sorter.SortColumns.LotNumber, _
                                                       IIf(mURD.SortORder = UserReportDefinition.SortOrders.ASC, _
                                                           DataCore.Units.Sorter.SortDirections.Ascending, _
                                                           DataCore.Units.Sorter.SortDirections.Descending), _
                                                       False))
                End If
                ' The custom field's name and type choose which column is read and how it is
                ' compared.
                If reverseCF Then
                    'Custom field sort is handled manually
                    Array.Sort(Of DataRow)(drs, New HomeownerReport.CustomFieldSorter(mURD.SortORder, mURD.CFSortFieldName, mURD.CFSortFieldType))
                End If

                ' lastcolumn is reset once before the row loop, not for each row, so a Blank
                ' column at the start of a row takes the class left over from the previous row.
                Dim isOK As Boolean = True
                Dim bIsPrior As Boolean
                lastcolumn = UserReportDefinition.ColumnTypes.Blank

                For Each dr As DataRow In drs
                    ' Each row starts out excluded and must match at least one of the owner
                    ' filters below.
                    isOK = False

                    ' In VB, = binds tighter than And, so this reads as "IncludePriorOwners and
                    ' the row is not current".
                    If Not isOK AndAlso CType(mURD.IncludePriorOwners And bNull(dr("IsCurrent"), 0, True) = False, Boolean) Then
                        isOK = True
                    End If
                    ' Current-owner rows pass only when current owners are included; a row
                    ' matching neither filter is skipped.
                    If Not isOK AndAlso CType(mURD.IncludeCurrentOwners And bNull(dr("IsCurrent"), 0, True) = True, Boolean) Then
                        isOK = True
                    End If
                    ' The opt-out filter can only remove a row that passed the owner filters.
                    If isOK And mExcludeOptOut Then
                        If bNull(dr("OptOut"), 0, True) = True Then
                            isOK = False
                        End If
                    End If
                    ' Vacant rows are removed only when mIncludeVacant is False; otherwise the
                    ' earlier decision stands.
                    If isOK Then       '_____________________________  
                        If Not mIncludeVacant And bNull(dr("Vacant"), 0, True) Then
                            isOK = False
                        ElseIf mIncludeVacant And bNull(dr("Vacant"), 0, True) Then
                            isOK = True
                        End If
                    End If
                    If isOK Then
                        sb.Append("<tr>")
                        ' Cells follow the same column list and Include flags as the header, so
                        ' each row has as many cells as there are header columns.
                        For Each col As UserReportDefinition.URDCol In mURD.URDColumns1
                            If col.Include Then
                                If col.ColumnType <> UserReportDefinition.ColumnTypes.Blank Then
                                    lastcolumn = col.ColumnType
                                Else
                                    lastcolumn = lastcolumn
                                End If
                                ' A Blank spacer cell gets the class of the most recent non-blank
                                ' column, matching the header for the same column.
                                sb.Append("<td class=""" & lastcolumn.ToString & """ align=""" & col.TextAlign & """>")

                                ' The cell text from GetColumnValue is appended without HTML
                                ' encoding here; the prior-owner field from the definition goes
                                ' into that call.
                                sb.Append(col.GetColumnValue(dr, mURD.PriorOwnerField, UserReportDefinition.ColumnTypes.Blank))
                                sb.Append("</td>")

                            End If
                        Next
                        sb.Append("</tr>")
                    End If
                Next

                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("</td></tr></table>")
                sb.Append("</table>")
                sb.Append(vbCrLf)
                sb.Append("</body></html>")

                ' The finished page is stored in AddHTML for the base class; nothing reaches it if
                ' an exception occurs earlier.
                AddHTML = sb.ToString

            Catch ex As Exception
                ' Failures become a False return with the exception message in erMsg, and nothing
                ' is rethrown.
                erMsg = ex.Message
                Return False
            End Try

            Return True

        Catch ex As Exception
            ' Faults are logged before rethrowing; the Finally block below still records the
            ' duration.
            LoggingService.MethodTimeLogger.Fault(timedMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Loads the data, adjusts account numbers when needed, renders the HTML and closes the stream,
    ''' in that order.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        Dim timedMethod As Reflection.MethodBase = GetType(HomeownerReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()})
        LoggingService.MethodTimeLogger.Enter(timedMethod, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            Try
                ' A new DataSet on each run means data from an earlier run is never reused.
                mDS = New DataSet
                ' The stored procedure gets the client id and the phone and email override flag,
                ' joined into the EXEC text.
                Dim sql As String = "EXEC [LoadHomeownerReportData] " & iNull(ClientID, 1, True) & ", " & bNull(mOverridePhoneEmail, 1, True)
                ' The table is filled as "HomeOwners" and read later as "Homeowners"; DataSet
                ' table lookup ignores case when only one table matches.
                If Not Globals.DT.SelectFill(sql, "HomeOwners", mDS, erMsg) Then
                    Return False
                End If
                ' With TAcctID included, AccountNumber is rewritten in place before sorting and
                ' rendering, so the account sort and the displayed value both see the combined
                ' number.
                If mURD.IncludeTAcct Then
                    For Each dr As DataRow In mDS.Tables("Homeowners").Rows
                        ' When AccountNumbersRun is set, the TAcctID is appended directly; for
                        ' example account 1001 with TAcctID 3 becomes 10013.
                        If bNull(dr("AccountNumbersRun"), 0, True) Then
                            dr("AccountNumber") = sNull(dr("AccountNumber"), 0, True) & iNull(dr("TAcctID"), 0, True)
                        Else
                            ' Otherwise a hyphen and the TAcctID passed through Ensure2Digits are
                            ' appended to the account number.
                            dr("AccountNumber") = sNull(dr("AccountNumber"), 0, True) & "-" & xNullFunctions.Ensure2Digits(CType(iNull(dr("TAcctID"), 0, True), Integer))
                        End If
                    Next
                End If
                ' Rendering needs mDS, so it runs only after the fill and the account rewrite.
                If Not RunHTMLReport(erMsg) Then
                    Return False
                End If

                ' The stream is closed only after rendering succeeds; an early return False skips
                ' it.
                CloseStream()

            Catch ex As Exception
                ' Errors from loading or rendering come back as False with the message in erMsg.
                erMsg = ex.Message
                Return False
            End Try

            Return True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(timedMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function


End Class
