' Builds an HTML sign-in sheet listing owners or units for one client, with rows grouped, numbered
' and broken into printable pages. RunReport calls GenerateSignInSheet, which runs a stored
' procedure, filters and orders the rows, and turns each row into a SignInSheetItem in
' arSignInItems. It then sorts that list with a sorter for the chosen sort type and may merge
' several owners into one row. Finally it calls RunHTMLReport, which reads arSignInItems and the
' settings fields and writes the whole page into mHTML. RunHTMLReport relies on
' GenerateSignInSheet having filled arSignInItems first.
Imports System.Net
Imports System.Text
Imports CommonClasses
Imports AlmeVo
Imports CaliberData
Imports CommonObjects

Public Class SignInSheet
    Inherits ReportBase

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "SignInSheet"
        End Get
    End Property


    ''' <summary>
    ''' Report settings. They are given defaults here and then overwritten by the constructor, which
    ''' is the only place in this class that sets them.
    ''' </summary>
    Private mShowClientName As Boolean = True
    Private mShowTitle As Boolean = True
    Private mTitle As String = "Annual Meeting"
    Private mShowDate As Boolean = True
    Private mDateType As Enums.DateTypes = Enums.DateTypes.DateSelected
    Private mSortBy As Enums.SortByTypes = Enums.SortByTypes.ByUnitAddress
    Private mGroupNames As Boolean = False
    Private mShowLastNameFirst As Boolean = False
    ''' <summary>
    ''' Maximum number of numbered rows per page section. When the line counter in RunHTMLReport
    ''' passes this value, a new section with a page break is started.
    ''' </summary>
    Private mRowsCount As Integer = 10
    ''' <summary>
    ''' Number of "&lt;br /&gt;" tags placed above the line in each signature cell, which sets how
    ''' tall that cell is.
    ''' </summary>
    Private mGapCount As Integer = 3
    Private mFontSize As Integer = 9
    Private mPrefix As Boolean = False
    ''' <summary>
    ''' Any value above zero puts GroupID first in the sort and lets RunHTMLReport start a new
    ''' titled section whenever the group changes.
    ''' </summary>
    Private mSplitByGroup As Integer = 0
    Private mSortByName As Boolean = False
    Private mSelectedDate As Date = CDate(xNullFunctions.dNull(Nothing))

    ''' <summary>
    ''' Column names chosen by the caller. RunHTMLReport matches them as exact strings in Select
    ''' Case, and it writes them in list order; a name that matches no case produces no cell.
    ''' </summary>
    Private mColumns As ArrayList = Nothing
    ''' <summary>
    ''' When set, its Text limits the loaded rows to one district and is shown under each section
    ''' title.
    ''' </summary>
    Private mDistrict As SharedObjects.ComboObj = Nothing

    ''' <summary>
    ''' Working list of SignInSheetItem objects. GenerateSignInSheet replaces and fills it, and
    ''' RunHTMLReport reads it.
    ''' </summary>
    Private arSignInItems As ArrayList = Nothing

    Private mHideCreditBalances As Boolean = True
    Private mPageBreakLastName As Boolean = False

    Private mActualDelinqPrefix As Boolean = False

    ''' <summary>
    ''' Only stores the settings and the client identity. Nothing is loaded until RunReport is
    ''' called. The base class gets the report type, and the report title is always "Sign-In Sheet",
    ''' whatever sTitle holds.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal bShowClientName As Boolean, ByVal bShowTitle As Boolean, ByVal sTitle As String, _
                   ByVal bShowDate As Boolean, ByVal eDateType As Enums.DateTypes, ByVal eSortBy As Enums.SortByTypes, _
                   ByVal bGroupNames As Boolean, ByVal bShowLastNameFirst As Boolean, ByVal iRows As Integer, _
                   ByVal iGap As Integer, ByVal iFontSize As Integer, ByVal bPrefix As Boolean, ByVal iSplitByGroup As Integer, _
                   ByVal bSortByName As Boolean, ByVal arColumns As ArrayList, ByVal oDistrict As SharedObjects.ComboObj, _
                   ByVal dSelectedDate As Date, ByVal iClientID As Integer, ByVal sClientName As String, _
                   ByVal bHideCreditBalances As Boolean, ByVal bPageBreakLastName As Boolean, ByVal bActualDelinqPrefix As Boolean)
        MyBase.New(_cp, Enums.ReportTypes.SignInSheet)

        mShowClientName = bShowClientName
        mShowTitle = bShowTitle
        mTitle = sTitle

        mShowDate = bShowDate
        mDateType = eDateType
        mSortBy = eSortBy

        mGroupNames = bGroupNames
        mShowLastNameFirst = bShowLastNameFirst
        mRowsCount = iRows
        mGapCount = iGap
        mFontSize = iFontSize
        mPrefix = bPrefix

        mSplitByGroup = iSplitByGroup
        mSortByName = bSortByName
        mColumns = arColumns
        mDistrict = oDistrict

        mSelectedDate = dSelectedDate

        MyBase.ClientID = iClientID
        MyBase.ClientName = sClientName
        MyBase.ReportTitle = "Sign-In Sheet"

        mHideCreditBalances = bHideCreditBalances

        mPageBreakLastName = bPageBreakLastName

        mActualDelinqPrefix = bActualDelinqPrefix
    End Sub

    ''' <summary>
    ''' Merges items that follow each other and share the same address text into one row. This only
    ''' works because the list has already been sorted, so matching addresses sit next to each
    ''' other.
    ''' </summary>
    Private Sub GroupNames()
        If mGroupNames = True Then
            Dim prevSignIn As SignInSheetItem = Nothing
            Dim removedNames As ArrayList = New ArrayList
            For Each i As SignInSheetItem In arSignInItems
                If prevSignIn Is Nothing Then
                    prevSignIn = i
                Else
                    ' Compares "Address, UnitNumber", or just Address when there is no unit
                    ' number. For example, two items both reading "12 Oak St, 3" in a row become
                    ' one item whose Name is "first<br />second". A third item at "14 Oak St"
                    ' starts a new group.
                    If prevSignIn.Address & IIf(prevSignIn.UnitNumber <> "", ", " & prevSignIn.UnitNumber, "") <> i.Address & IIf(i.UnitNumber <> "", ", " & i.UnitNumber, "") Then
                        prevSignIn = i
                    Else
                        ' Name is already HTML-encoded when it is built, so the "<br />" added
                        ' here stays as real markup between the encoded names.
                        prevSignIn.Name &= "<br />" & i.Name
                        removedNames.Add(i)
                    End If
                End If
            Next

            ' Items are removed in a second pass because an ArrayList cannot be changed while a
            ' For Each loop is running over it.
            For Each i As SignInSheetItem In removedNames
                arSignInItems.Remove(i)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Loads and prepares the items, then renders them. It returns False with erMsg set if the load
    ''' fails, an exception occurs or rendering fails.
    ''' </summary>
    Private Function GenerateSignInSheet(ByRef erMsg As String) As Boolean
        Dim sql As String = ""
        Dim ds As New DataSet
        arSignInItems = New ArrayList
        Dim sb As StringBuilder = Nothing

        Try
            ' Builds the sort expression for DataTable.Select. For example, with a group split,
            ' ByUnitAddress and a last-name-first name sort, it becomes "GroupID, Address,
            ' LastName ASC".
            If mSplitByGroup > 0 Then
                sb = New StringBuilder("GroupID, ")
            Else
                sb = New StringBuilder("")
            End If
            If mSortBy = Enums.SortByTypes.ByUnitAddress Then
                sb.Append("Address")
            ElseIf mSortBy = Enums.SortByTypes.ByUnitLotNumber Then
                sb.Append("LotNumber")
            End If

            If mSortBy = Enums.SortByTypes.ByMailingAddress Then
                sb.Append("MailingAddress")
            End If

            ' A name column is added without a leading comma only when nothing but the optional
            ' "GroupID, " prefix is in the builder so far.
            If mSortByName And mShowLastNameFirst Then
                If sb.ToString = "GroupID, " Or sb.ToString = "" Then
                    sb.Append("LastName")
                Else
                    sb.Append(", LastName")
                End If
            ElseIf mSortByName And Not mShowLastNameFirst Then
                If sb.ToString = "GroupID, " Or sb.ToString = "" Then
                    sb.Append("FirstName")
                Else
                    sb.Append(", FirstName")
                End If
            End If

            ' Trims a leftover trailing comma, as in "GroupID, " becoming "GroupID ASC" when no
            ' other column was added. An empty builder stays empty, which means no ordering.
            If sb.ToString.Length > 0 Then
                If sb.ToString.Substring(sb.Length - 2) = ", " Then
                    sb.Remove(sb.Length - 2, 2)
                End If
                sb.Append(" ASC")
            End If

            ' The stored procedure receives the client ID and the two flag settings that control
            ' the non-compliant and actually-delinquent markers.
            sql = "EXEC [LoadSignInSheetData] " & xNullFunctions.iNull(MyBase.ClientID, 1, True) & ", " & xNullFunctions.bNull(mPrefix, 1, True) & ", " & xNullFunctions.bNull(mActualDelinqPrefix)

            ' If the load fails, the report ends here and returns False.
            If DT.SelectFill(sql, "data", ds, erMsg) = False Then
                Return False
            End If

            ' An empty filter string lets Select return every row.
            Dim sFilter As String = ""

            If mDistrict IsNot Nothing Then
                sFilter = "DistrictNumber = " & xNullFunctions.sNull(mDistrict.Text, 1, True)
            End If

            For Each dr As DataRow In ds.Tables("data").Select(sFilter, sb.ToString)
                Dim i As New SignInSheetItem
                i.UnitAccountID = xNullFunctions.iNull(dr("UnitAccountID"))
                i.GroupID = xNullFunctions.iNull(dr("GroupID"))
                i.Address = xNullFunctions.sNull(dr("Address"))
                i.UnitNumber = xNullFunctions.sNull(dr("UnitNumber"))
                i.LotNumber = xNullFunctions.sNull(dr("LotNumber"))
                i.PercentageOwnership = xNullFunctions.decNull(dr("PercentOwnership"))
                i.Block = xNullFunctions.sNull(dr("Block"))
                i.Email = xNullFunctions.sNull(dr("Email"))
                i.Phone = xNullFunctions.sNull(dr("Phone"))
                ' Balance is kept as a formatted currency string, so later code only displays it.
                i.Balance = FormatCurrency(xNullFunctions.decNull(dr("Balance")))
                i.StartDate = xNullFunctions.dNull(dr("StartDate"))
                i.MailingAddress = xNullFunctions.sNull(dr("MailingAddress"))
                i.MailingUnitNumber = xNullFunctions.sNull(dr("MailingUnitNumber"))
                ' When credit balances are hidden, a zero or negative balance is shown as a
                ' formatted zero.
                If mHideCreditBalances = True Then
                    If xNullFunctions.decNull(dr("Balance")) <= 0 Then
                        i.Balance = FormatCurrency(0)
                    End If
                End If
                ' FirstLetterLastName holds the letter that RunHTMLReport uses to start a new
                ' section. With first-name order, it falls back to Entity when FirstName is empty.
                ' It stays unset when the name sort is off.
                If mSortByName And mShowLastNameFirst Then
                    If xNullFunctions.sNull(dr("LastName")) <> "" Then
                        i.FirstLetterLastName = xNullFunctions.sNull(dr("LastName")).First
                    End If
                ElseIf mSortByName And Not mShowLastNameFirst Then
                    If xNullFunctions.sNull(dr("FirstName")) <> "" Then
                        i.FirstLetterLastName = xNullFunctions.sNull(dr("FirstName")).First
                    Else
                        If xNullFunctions.sNull(dr("Entity")) <> "" Then
                            i.FirstLetterLastName = xNullFunctions.sNull(dr("Entity")).First
                        End If
                    End If
                End If
                ' If UseDisplayName is set, DisplayName is used as it is. Otherwise, for Last
                ' "Lee", First "Ann", Middle "B", this branch gives "Lee, Ann, B" and the other
                ' branch gives "Ann B Lee". The result is trimmed and then HTML-encoded once here.
                If mSortByName And mShowLastNameFirst Then
                    i.Name = WebUtility.HtmlEncode(CStr(IIf(xNullFunctions.bNull(dr("UseDisplayName")), xNullFunctions.sNull(dr("DisplayName")), _
                                 CType(xNullFunctions.sNull(dr("LastName")) & ", " & xNullFunctions.sNull(dr("FirstName")) & _
                                 IIf(xNullFunctions.sNull(dr("MiddleInitial")) <> "", ", " & xNullFunctions.sNull(dr("MiddleInitial")) _
                                 , ""), String).ToString.Trim)))
                Else
                    i.Name = WebUtility.HtmlEncode(CStr(IIf(xNullFunctions.bNull(dr("UseDisplayName")), xNullFunctions.sNull(dr("DisplayName")), _
                                 CType(xNullFunctions.sNull(dr("FirstName")) & " " & _
                                 IIf(xNullFunctions.sNull(dr("MiddleInitial")) <> "", xNullFunctions.sNull(dr("MiddleInitial")) & " ", "") _
                                 & xNullFunctions.sNull(dr("LastName")), String).ToString.Trim)))
                End If

                i.IsNonCompliant = xNullFunctions.bNull(dr("IsNonCompliant"))
                ' SetFlag is only ever turned on, never off, so either condition is enough to put
                ' an asterisk before the name.
                If i.IsNonCompliant And mPrefix Then i.SetFlag = True

                i.IsActuallyDelinquent = xNullFunctions.bNull(dr("IsActuallyDelinquent"))
                If i.IsActuallyDelinquent And mActualDelinqPrefix Then i.SetFlag = True

                i.IsPrimary = xNullFunctions.bNull(dr("IsPrimary"))
                ' DistrictNumber is read only when the result set has that column, so a missing
                ' column leaves the item's value unset instead of throwing.
                If dr.Table.Columns.Contains("DistrictNumber") Then i.DistrictNumber = xNullFunctions.sNull(dr("DistrictNumber"))
                arSignInItems.Add(i)
            Next

            ' The in-memory sorters decide the final order for these sort types. The DataTable
            ' order above matters only where a sorter leaves items equal, or for sort types that
            ' have no sorter.
            If mSortBy = Enums.SortByTypes.ByUnitAddress Then
                Dim sorter As New AddressSorter(mSplitByGroup)
                arSignInItems.Sort(sorter)
                GroupNames()
            ElseIf mSortBy = Enums.SortByTypes.ByMailingAddress Then
                Dim sorter As New MailingAddressSorter(mSplitByGroup)
                arSignInItems.Sort(sorter)
                GroupNames()
            ElseIf mSortBy = Enums.SortByTypes.ByUnitLotNumber Then
                Dim sorter As New LotSorter
                arSignInItems.Sort(sorter)
                GroupNames()
            ElseIf mSortBy = Enums.SortByTypes.ByStartDate Then
                Dim sorter As New StartDateSorter
                arSignInItems.Sort(sorter)
                GroupNames()
            ElseIf mSortBy = Enums.SortByTypes.ByMailingAddress Then
                Dim sorter As New MailingAddressSorter(mSplitByGroup)
                arSignInItems.Sort(sorter)
                GroupNames()
            Else
                ' Groups the other owners of a unit under its primary owner.
                If mGroupNames Then
                    Dim ar As New ArrayList
                    Dim ar2 As New ArrayList
                    For Each ou As SignInSheetItem In arSignInItems
                        If ou.IsPrimary Then
                            ar.Add(ou)
                        Else
                            ar2.Add(ou)
                        End If
                    Next
                    ' Each non-primary is appended to the first primary with the same
                    ' UnitAccountID. A non-primary with no such primary is kept as its own row where
                    ' it stands, and later owners of that unit are appended to it.
                    For Each ou2 As SignInSheetItem In ar2
                        Dim bMatched As Boolean = False
                        For Each ou As SignInSheetItem In ar
                            If ou.UnitAccountID = ou2.UnitAccountID Then
                                ou.Name &= "<br />" & ou2.Name
                                bMatched = True
                                Exit For
                            End If
                        Next
                        ' Removing ou2 from arSignInItems is allowed here because the loop runs
                        ' over ar2, not over arSignInItems. Adding an unmatched item to ar lets
                        ' later owners of the same unit be merged into it.
                        If bMatched Then arSignInItems.Remove(ou2) Else ar.Add(ou2)
                    Next

                End If
            End If

            ' Rendering uses the arSignInItems list that was just built.
            If RunHTMLReport(erMsg) = False Then Return False

            Return True
        Catch ex As Exception
            ' Any exception while loading or building items is returned as a message with False.
            erMsg = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns True as soon as two items next to each other have different GroupIDs, after at least
    ''' one positive GroupID has been seen. For example, 0,5,5 gives False and 5,5,7 gives True. It
    ''' only compares neighbours, so it depends on the list being ordered by group.
    ''' </summary>
    Private Function MoreThanOneGroupID(ByVal ar As ArrayList) As Boolean
        Dim lastGroupId As Integer = 0
        For Each item As SignInSheetItem In ar
            If item.GroupID <> lastGroupId And lastGroupId > 0 Then Return True
            lastGroupId = item.GroupID
        Next
        Return False
    End Function
    ''' <summary>
    ''' Adds a CSS rule that forces a page break before any table row with the class breakhere.
    ''' </summary>
    Private Sub AddStyleSheet(ByRef sb As StringBuilder)
        sb.AppendLine("<style type=""text/css""> " & vbCrLf)
        sb.AppendLine("tr.breakhere {page-break-before:always}")
        sb.AppendLine("</style>" & vbCrLf)
    End Sub

    ''' <summary>
    ''' Writes the full HTML page from arSignInItems into mHTML. The inner Try turns errors into
    ''' erMsg and False. The outer block records a fault on any exception that gets out, and logs
    ''' the elapsed time either way.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim watch As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try
                Dim sql As String = ""
                Dim sec As New StringBuilder("")
                Dim sTitle As String = ""
                Dim j As Integer = 0

                Dim breakSection As New StringBuilder("")
                Dim nonBreakSectionCount As Integer = 0
                ' nonBreakSectionCount below holds the GroupID of the current section, not a
                ' count, and is compared with each item's GroupID.
                Dim bMultipleGroups As Boolean = MoreThanOneGroupID(arSignInItems)
                Dim temp As String = ""
                Dim groupName As String = ""
                Dim sTitleTemp As String = ""
                Dim sSectionTitle As String = ""

                ' Group sections are only used when splitting by group was requested, even if the
                ' items do belong to several groups.
                If mSplitByGroup <= 0 Then bMultipleGroups = False

                ' For example, a gap of 3 gives "<br /><br /><br />", which sits above the
                ' signature line in every row.
                For i As Integer = 1 To mGapCount
                    breakSection.Append("<br />")
                Next

                If mDistrict IsNot Nothing Then
                    sSectionTitle = "<br />District #:&nbsp;&nbsp;" & WebUtility.HtmlEncode(mDistrict.Text)
                End If

                ' The first group's name is looked up before the first heading, because that
                ' heading is written before the row loop starts.
                If bMultipleGroups And arSignInItems.Count > 0 Then
                    Dim osi As SignInSheetItem = arSignInItems(0)
                    sql = "EXEC GetGroupNameString " & xNullFunctions.iNull(osi.GroupID, 1, True)
                    DT.SelectScalarString(sql, groupName, temp)
                    nonBreakSectionCount = osi.GroupID
                End If

                If mShowClientName Then
                    ' The "|" marks where the group name goes. Each heading later replaces it with
                    ' " (name)" or removes it, so the marker never appears on the page.
                    sTitle = sTitle & WebUtility.HtmlEncode(ClientName) & "|<br />" & vbCrLf
                End If
                If mShowTitle Then sTitle = sTitle & WebUtility.HtmlEncode(mTitle)
                If mShowDate Then
                    If mDateType = Enums.DateTypes.DateSelected Then
                        ' " - " is added only when the title is shown. The selected-date type uses
                        ' the long date format, and every other type uses the short date format.
                        sTitle = sTitle & IIf(mShowTitle, " - ", "") & mSelectedDate.ToLongDateString
                    Else
                        sTitle = sTitle & IIf(mShowTitle, " - ", "") & mSelectedDate.ToShortDateString
                    End If
                End If

                sTitleTemp = sTitle

                sec.Append("<!DOCTYPE HTML>" & vbCrLf)
                sec.AppendLine("<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
                sec.AppendLine("<title>" & WebUtility.HtmlEncode(mTitle) & "</title>" & vbCrLf)

                AddStyleSheet(sec)

                sec.AppendLine("<body style=""font-family: Arial, Helvetica, sans-serif"">")

                If groupName <> "" Then
                    sTitle = sTitleTemp.Replace("|", " (" & WebUtility.HtmlEncode(groupName) & ")")
                Else
                    sTitle = sTitleTemp.Replace("|", "")
                End If

                sec.AppendLine("<table style=""width:700px;""><tr><td width='150' height='50'></td><td colspan='11'>")
                sec.AppendLine("<h2 style='margin-top: 0px;'>" & sTitle & "</h2>" & sSectionTitle & vbCrLf)
                sec.AppendLine("</td></tr></table>")
                sec.AppendLine("<table cellspacing=""0"" cellpadding=""5"" style=""font-size: " & mFontSize & "pt; border: 1px solid #000000; width:700px;"">" & vbCrLf)
                sec.AppendLine("<tr>" & vbCrLf)
                ' Header cells follow the order of mColumns. The same block is written again for
                ' every new section so that each printed page has its own header.
                For i As Integer = 0 To mColumns.Count - 1
                    Select Case mColumns(i)
                        Case "Line Numbers"
                            sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">&nbsp;</td>" & vbCrLf)
                        Case "Owner Name"
                            sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000; width:200px;"">Owner</td>" & vbCrLf)
                        Case "Unit Address"
                            sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000; width:200px;"">Address</td>" & vbCrLf)
                        Case "Mailing Address"
                            sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000; width:200px;"">Mailing Address</td>" & vbCrLf)
                        Case "Lot Number"
                            sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000; width:200px;"">Lot #</td>" & vbCrLf)
                        Case "Signature Line"
                            sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000; width:200px;"">Signature</td>" & vbCrLf)
                        Case "Proxy Votes Box"
                            sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">Proxy Votes</td>" & vbCrLf)
                        Case "District #"
                            sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">District #</td>" & vbCrLf)
                        Case "Percent Ownership"
                            sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">Percent Ownership</td>" & vbCrLf)
                        Case "Block"
                            sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">Block</td>" & vbCrLf)
                        Case "Email"
                            sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">Email</td>" & vbCrLf)
                        Case "Phone"
                            sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">Phone</td>" & vbCrLf)
                        Case "Balance"
                            sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">Balance</td>" & vbCrLf)
                        Case "Start Date"
                            sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">Start Date</td>" & vbCrLf)
                    End Select
                Next

                sec.AppendLine("</tr>" & vbCrLf)

                Dim bFirstSectionOnPage As Boolean = True
                Dim lastLetter As String = ""

                ' j is the line number shown on each row, and it restarts from 1 in each section.
                ' For example, with 10 rows per page, the 11th item pushes j to 11, which resets
                ' it to 0. That closes the table, starts a new heading with a page break, and
                ' numbers the row 1.
                For Each i As SignInSheetItem In arSignInItems

                    j = j + 1

                    ' lastLetter starts as the first item's letter, so the first row never counts
                    ' as a change of letter.
                    If lastLetter = "" Then lastLetter = i.FirstLetterLastName

                    ' When sorting by name with a break per letter, a new non-empty first letter
                    ' resets j, which forces a new section for that letter.
                    If mSortByName And mPageBreakLastName Then
                        If lastLetter <> i.FirstLetterLastName And i.FirstLetterLastName <> "" Then
                            lastLetter = i.FirstLetterLastName
                            sec.AppendLine("<tr>&nbsp;</tr>" & vbCrLf)
                            j = 0
                        End If
                    End If

                    If j > mRowsCount Then
                        j = 0
                    End If

                    ' Stays True until some row gets a positive j. This stops a new section from
                    ' being opened before anything has been written on the first page.
                    If bFirstSectionOnPage And j > 0 Then bFirstSectionOnPage = False

                    ' A new section starts when the row count or a letter change has reset j, or
                    ' when the group changes while group sections are on.
                    If (j = 0 And Not bFirstSectionOnPage) Or (Not (nonBreakSectionCount = i.GroupID) And bMultipleGroups) Then

                        ' A change of group always restarts the numbering and fetches the new
                        ' group's name for the heading.
                        If Not (nonBreakSectionCount = i.GroupID) And bMultipleGroups Then
                            j = 0

                            sql = "EXEC [GetGroupNameString] " & xNullFunctions.iNull(i.GroupID, 1, True)
                            DT.SelectScalarString(sql, groupName, temp)
                            nonBreakSectionCount = i.GroupID
                        End If

                        sec.AppendLine("</table>" & vbCrLf)

                        If groupName <> "" Then
                            sTitle = sTitleTemp.Replace("|", " (" & WebUtility.HtmlEncode(groupName) & ")")
                        Else
                            sTitle = sTitleTemp.Replace("|", "")
                        End If

                        sec.AppendLine("<table style=""width:700px;""><tr><td colspan='14'>")
                        ' page-break-before on the heading makes each new section start on a new
                        ' printed page.
                        sec.AppendLine("<h2 style=""page-break-before:always"">" & sTitle & "</h2>" & sSectionTitle & vbCrLf)
                        sec.AppendLine("</td></tr></table>")
                        sec.AppendLine("<table cellspacing=""0"" cellpadding=""5"" style=""font-size: " & mFontSize & "pt; border: 1px solid #000000; width:700px;"">" & vbCrLf)
                        sec.AppendLine("<tr>" & vbCrLf)
                        For t As Integer = 0 To mColumns.Count - 1
                            Select Case mColumns(t)
                                Case "Line Numbers"
                                    sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">&nbsp;</td>" & vbCrLf)
                                Case "Owner Name"
                                    sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000; width:200px;"">Owner</td>" & vbCrLf)
                                Case "Unit Address"
                                    sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000; width:200px;"">Address</td>" & vbCrLf)
                                Case "Mailing Address"
                                    sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000; width:200px;"">Mailing Address</td>" & vbCrLf)
                                Case "Lot Number"
                                    sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000; width:200px;"">Lot #</td>" & vbCrLf)
                                Case "Signature Line"
                                    sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000; width:200px;"">Signature</td>" & vbCrLf)
                                Case "Proxy Votes Box"
                                    sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">Proxy Votes</td>" & vbCrLf)
                                Case "District #"
                                    sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">District #</td>" & vbCrLf)
                                Case "Percent Ownership"
                                    sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">Percent Ownership</td>" & vbCrLf)
                                Case "Block"
                                    sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">Block</td>" & vbCrLf)
                                Case "Email"
                                    sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">Email</td>" & vbCrLf)
                                Case "Phone"
                                    sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">Phone</td>" & vbCrLf)
                                Case "Balance"
                                    sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">Balance</td>" & vbCrLf)
                                Case "Start Date"
                                    sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">Start Date</td>" & vbCrLf)
                            End Select
                        Next
                        sec.AppendLine("</tr>" & vbCrLf)
                    End If

                    sec.AppendLine("<tr>" & vbCrLf)
                    ' A reset counter becomes 1, so the first row of a section is numbered 1, not
                    ' 0.
                    If j = 0 Then j += 1

                    For t As Integer = 0 To mColumns.Count - 1
                        Select Case mColumns(t)
                            Case "Line Numbers"
                                sec.AppendLine("<td valign=""top"" align=""center"" nowrap=""nowrap"" style=""border: 1px solid #000000;"">" & j & "</td>" & vbCrLf)
                            Case "Owner Name"
                                ' Name is written without encoding because it was encoded when
                                ' built and may contain "<br />" from merged owners.
                                sec.AppendLine("<td valign=""top"" nowrap=""nowrap"" style=""border: 1px solid #000000; width:200px;"">" & IIf(i.SetFlag, "*", "") & i.Name & "</td>" & vbCrLf)
                            Case "Unit Address"
                                sec.AppendLine("<td valign=""top"" nowrap=""nowrap"" style=""border: 1px solid #000000; width:200px;"">" & WebUtility.HtmlEncode(i.Address) & IIf(i.UnitNumber <> "", ", " & WebUtility.HtmlEncode(i.UnitNumber), "") & "</td>" & vbCrLf)
                            Case "Mailing Address"
                                sec.AppendLine("<td valign=""top"" nowrap=""nowrap"" style=""border: 1px solid #000000; width:200px;"">" & WebUtility.HtmlEncode(i.MailingAddress) & "</td>" & vbCrLf)
                            Case "Lot Number"
                                sec.AppendLine("<td valign=""top"" nowrap=""nowrap"" style=""border: 1px solid #000000; width:200px;"">" & WebUtility.HtmlEncode(i.LotNumber) & "</td>" & vbCrLf)
                            Case "Signature Line"
                                sec.AppendLine("<td nowrap=""nowrap"" align=""center"" valign=""bottom"" style=""border: 1px solid #000000; width:200px;"">" & breakSection.ToString & "<table borders=""0"" width=""180px"" style=""font-size: 1pt""><tr><td style=""border-bottom: 1px solid #000000"">&nbsp;</td></tr></table></td>" & vbCrLf)
                            Case "Proxy Votes Box"
                                sec.AppendLine("<td nowrap=""nowrap"" style=""border: 1px solid #000000;"">&nbsp;</td>" & vbCrLf)
                            Case "District #"
                                sec.AppendLine("<td valign=""top"" nowrap=""nowrap"" style=""border: 1px solid #000000; width:200px;"">" & IIf(i.DistrictNumber <> "", WebUtility.HtmlEncode(i.DistrictNumber), "&nbsp;") & "</td>" & vbCrLf)
                            Case "Percent Ownership"
                                ' A percentage of zero or less shows as an empty cell.
                                sec.AppendLine("<td valign=""top"" nowrap=""nowrap"" style=""border: 1px solid #000000;"">" & IIf(i.PercentageOwnership <= 0, "&nbsp;", i.PercentageOwnership.ToString & "%") & "</td>" & vbCrLf)
                            Case "Block"
                                sec.AppendLine("<td valign=""top"" nowrap=""nowrap"" style=""border: 1px solid #000000;"">" & IIf(i.Block = "", "&nbsp;", WebUtility.HtmlEncode(i.Block)) & "</td>" & vbCrLf)
                            Case "Email"
                                sec.AppendLine("<td valign=""top"" nowrap=""nowrap"" style=""border: 1px solid #000000;"">" & IIf(i.Email = "", "&nbsp;", WebUtility.HtmlEncode(i.Email)) & "</td>" & vbCrLf)
                            Case "Phone"
                                sec.AppendLine("<td valign=""top"" nowrap=""nowrap"" style=""border: 1px solid #000000;"">" & IIf(i.Phone = "", "&nbsp;", WebUtility.HtmlEncode(i.Phone)) & "</td>" & vbCrLf)
                            Case "Balance"
                                sec.AppendLine("<td valign=""top"" nowrap=""nowrap"" style=""border: 1px solid #000000;"">" & IIf(i.Balance = "", "&nbsp;", WebUtility.HtmlEncode(i.Balance)) & "</td>" & vbCrLf)
                            Case "Start Date"
                                ' A start date of 1/1/1901 shows as an empty cell, and any other
                                ' date is written as MM/dd/yyyy.
                                sec.AppendLine("<td valign=""top"" nowrap=""nowrap"" style=""border: 1px solid #000000;"">" & IIf(i.StartDate = #1/1/1901#, "&nbsp;", i.StartDate.ToString("MM/dd/yyyy")) & "</td>" & vbCrLf)
                        End Select
                    Next
                    sec.AppendLine("</tr>" & vbCrLf)
                Next

                sec.AppendLine("</table>" & vbCrLf)
                sec.AppendLine("</body>" & vbCrLf)
                sec.AppendLine("</html>")

                ' The finished page is stored in mHTML, which is where this method leaves its
                ' result.
                mHTML = sec.ToString

                Return True
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Entry point for the report. It logs timing and faults around GenerateSignInSheet and returns
    ''' its result, so a False carries that method's erMsg.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim watch As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If GenerateSignInSheet(erMsg) = False Then Return False
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), watch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
