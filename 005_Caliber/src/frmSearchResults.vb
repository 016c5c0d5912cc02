' Shows a list of search hits in a grid whose column headings, visibility and alignment depend on
' the kind of search, and sends the user from a chosen hit to the matching dashboard, form or tree
' node. LoadForm stores the search kind and the DataRow list, SetupDataGridView lays out the
' columns, and LoadDataGrid then fills one grid row per DataRow and keeps that DataRow in the
' row's Tag. SelectItem and AlertOpen share the global search flags and route, by search kind or
' by object type, to the Open helpers that select tree nodes or show modal forms. A custom
' SortCompare handler orders lot numbers, addresses, dates and amounts. A toolbar toggle hides
' rows whose IsCurrent flag is false and saves that choice in per-form settings.
Imports CaliberData, CommonClasses
Imports AP, AP___Vendor_Management, AP___Invoice_Entry
Imports CommonObjects.Enums
Imports CaliberPrinting
Imports AlmeVo.Enums
Imports SharedObjects
Imports DataCore.Core

Public Class frmSearchResults
    ''' <summary>
    ''' Chosen search kind. SetupDataGridView, LoadDataGrid and SelectItem each branch on it, so
    ''' their three Select Case lists must stay in step: a kind missing from one of them leaves its
    ''' columns hidden, gives rows with no values, or makes selecting do nothing.
    ''' </summary>
    Private mSearchType As SearchTypes
    ''' <summary>
    ''' Hit rows to show. LoadDataGrid casts every element to DataRow, so the list must hold DataRow
    ''' objects only; LoadForm points this field at the caller's list.
    ''' </summary>
    Private arRows As New ArrayList
    ''' <summary>
    ''' Heading that LoadDataGrid puts on col6 for CFData searches, taken from LoadForm's SearchName
    ''' argument.
    ''' </summary>
    Private mSearchName As String = ""
    ''' <summary>
    ''' Per-form settings object. LoadDataGrid loads it before filling the grid, and the
    ''' prior-owners toggle writes to it and saves it.
    ''' </summary>
    Private fSettings As New Settings
    ''' <summary>
    ''' Designer name of the column holding lot numbers, used as a Cells key by the address sort to
    ''' break ties between rows on the same street. It stays empty for layouts that do not set it,
    ''' which turns that tie-break off.
    ''' </summary>
    Private lotNumberColumnName As String = ""
    ''' <summary>
    ''' Designer name of the unit-number column for the same tie-break; the UnitNumber layout is the
    ''' only one that sets it, to col3.
    ''' </summary>
    Private unitNumberColumnName As String = ""

    ''' <summary>
    ''' Entry point: the caller passes the search kind, the hit rows, the caption for lblText and
    ''' the name used as the CFData heading. Columns are laid out before the grid is filled because
    ''' CreateCells clones each column's cell template, so alignments set afterwards would not reach
    ''' rows already created, and the value order in LoadDataGrid follows the column order fixed
    ''' here.
    ''' </summary>
    Public Sub LoadForm(ByVal srcType As SearchTypes, ByVal ar As ArrayList, ByVal str As String, ByVal SearchName As String)
        lblText.Text = str
        mSearchType = srcType
        arRows = ar
        mSearchName = SearchName

        SetupDataGridView()
        LoadDataGrid()

    End Sub

    ''' <summary>
    ''' Lays out col0 to col6 for the current search kind: headings, visibility, and header and cell
    ''' alignment. Lot numbers are centred, money is right-aligned and everything else is
    ''' left-aligned, and the matching cases in LoadDataGrid must pass values in this same column
    ''' order.
    ''' </summary>
    Private Sub SetupDataGridView()
        col6.Visible = False
        ' Every grid column is hidden first, so a case that turns on only col0 to col5, or fewer,
        ' still leaves the rest hidden, and a search kind with no case here shows no columns at
        ' all.
        For Each gc As DataGridViewColumn In dgMain.Columns
            gc.Visible = False
        Next

        Select Case mSearchType
            ' Custom field hits: the first six columns show unit data, and col6 shows the custom
            ' field value, whose heading LoadDataGrid sets from the search name instead of here.
            Case SearchTypes.CFData
                col0.HeaderText = "Division"
                col1.HeaderText = "Client"
                col2.HeaderText = "Contact Name"
                col3.HeaderText = "Unit Address"
                col4.HeaderText = "Lot Number"
                col5.HeaderText = "Account #"

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = True
                col6.Visible = True

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' In this layout lot numbers sit in col4, so the address sort reads its lot
                ' tie-break from there.
                lotNumberColumnName = "col4"
                Exit Sub

            ' The owner-based searches share one layout: division, client, group, contact, unit
            ' address, lot number centred in col5, and account number. LoadDataGrid fills the same
            ' seven fields in the same order for this same list of kinds.
            Case SearchTypes.Divisions, SearchTypes.Clients, SearchTypes.Group, SearchTypes.CaptiveInsurer, SearchTypes.SubClients, SearchTypes.CorporateCaptive, SearchTypes.ContactFirstName, SearchTypes.Entity, SearchTypes.PreferredLanguage
                col0.HeaderText = "Division"
                col1.HeaderText = "Client"
                col2.HeaderText = "Group"
                col3.HeaderText = "Contact Name"
                col4.HeaderText = "Unit Address"
                col5.HeaderText = "Lot Number"
                col6.HeaderText = "Account #"

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = True
                col6.Visible = True

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                col6.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                col6.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' Lot numbers are in col5 here, which the address sort uses when street name,
                ' direction and number tie.
                lotNumberColumnName = "col5"
                Exit Sub

            ' Address search moves the unit address to col3, ahead of the contact name; the lot
            ' number stays in col5, matching the value order in LoadDataGrid.
            Case SearchTypes.UnitAddress
                col0.HeaderText = "Division"
                col1.HeaderText = "Client"
                col2.HeaderText = "Group"
                col3.HeaderText = "Unit Address"
                col4.HeaderText = "Contact Name"
                col5.HeaderText = "Lot Number"
                col6.HeaderText = "Account #"

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = True
                col6.Visible = True

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                col6.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                col6.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                lotNumberColumnName = "col5"
                Exit Sub

            ' Lot-number search puts the searched lot number in col3, centred, and its heading
            ' "Lot Number" also selects the numeric-prefix sort for that column.
            Case SearchTypes.LotNumber
                col0.HeaderText = "Division"
                col1.HeaderText = "Client"
                col2.HeaderText = "Group"
                col3.HeaderText = "Lot Number"
                col4.HeaderText = "Contact Name"
                col5.HeaderText = "Unit Address"
                col6.HeaderText = "Account #"

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = True
                col6.Visible = True

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' The lot column is col3 in this layout, so the address sort looks there.
                lotNumberColumnName = "col3"
                Exit Sub

            ' Block search shows the block in col3. This case records no lot or unit column name,
            ' so under the address sort two rows with the same street name compare as equal.
            Case SearchTypes.Block
                col0.HeaderText = "Division"
                col1.HeaderText = "Client"
                col2.HeaderText = "Group"
                col3.HeaderText = "Block"
                col4.HeaderText = "Contact Name"
                col5.HeaderText = "Unit Address"
                col6.HeaderText = "Account #"

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = True
                col6.Visible = True

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Unit-number search: col3 holds the unit number, and its heading "Unit Number" also
            ' turns on the numeric-prefix sort for that column.
            Case SearchTypes.UnitNumber
                col0.HeaderText = "Division"
                col1.HeaderText = "Client"
                col2.HeaderText = "Group"
                col3.HeaderText = "Unit Number"
                col4.HeaderText = "Contact Name"
                col5.HeaderText = "Unit Address"
                col6.HeaderText = "Account #"

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = True
                col6.Visible = True

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                ' This is the only layout that records a unit-number column, so only here do rows
                ' with the same street name, direction and street number get ordered by unit
                ' number.
                unitNumberColumnName = "col3"
                Exit Sub

            ' Account-number search puts the account number in col3 and moves the lot number to
            ' col6, centred.
            Case SearchTypes.AccountNumber
                col0.HeaderText = "Division"
                col1.HeaderText = "Client"
                col2.HeaderText = "Group"
                col3.HeaderText = "Account #"
                col4.HeaderText = "Contact Name"
                col5.HeaderText = "Unit Address"
                col6.HeaderText = "Lot Number"

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = True
                col6.Visible = True

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                lotNumberColumnName = "col6"
                Exit Sub

            ' Mailing-address and pending-activation searches show the full mailing address in
            ' col4; the heading "Mailing Address" makes the address sort apply to that column.
            Case SearchTypes.MailingAddress, SearchTypes.PendingActivations
                col0.HeaderText = "Division"
                col1.HeaderText = "Client"
                col2.HeaderText = "Group"
                col3.HeaderText = "Contact Name"
                col4.HeaderText = "Mailing Address"
                col5.HeaderText = "Lot Number"
                col6.HeaderText = "Account #"

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = True
                col6.Visible = True

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                col6.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                col6.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                lotNumberColumnName = "col5"
                Exit Sub

            ' Division master search shows only the division name; col1 to col5 are cleared and
            ' hidden, and col6 stays hidden from the first loop.
            Case SearchTypes.Divisions_Master
                col0.HeaderText = "Division"
                col1.HeaderText = ""
                col2.HeaderText = ""
                col3.HeaderText = ""
                col4.HeaderText = ""
                col5.HeaderText = ""

                col0.Visible = True
                col1.Visible = False
                col2.Visible = False
                col3.Visible = False
                col4.Visible = False
                col5.Visible = False

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Client searches show division, client and client code; the empty headings belong to
            ' columns that stay hidden.
            Case SearchTypes.Clients_And_SubClients, SearchTypes.Client_Master
                col0.HeaderText = "Division"
                col1.HeaderText = "Client"
                col2.HeaderText = "Client Code"
                col3.HeaderText = ""
                col4.HeaderText = ""
                col5.HeaderText = ""

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = False
                col4.Visible = False
                col5.Visible = False

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Group and client-contact-email searches show division, client, group and group code.
            Case SearchTypes.Groups_And_CorpCaptives, SearchTypes.ClientContactsEmail
                col0.HeaderText = "Division"
                col1.HeaderText = "Client"
                col2.HeaderText = "Group"
                col3.HeaderText = "Group Code"
                col4.HeaderText = ""
                col5.HeaderText = ""

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = False
                col5.Visible = False

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Invoice search: the headings "Amount" and "Invoice Date" select the amount and date
            ' sorts, and the amount column is right-aligned.
            Case SearchTypes.Invoices
                col0.HeaderText = "Client"
                col1.HeaderText = "Invoice #"
                col2.HeaderText = "Payee"
                col3.HeaderText = "Amount"
                col4.HeaderText = "Invoice Date"
                col5.HeaderText = ""

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = False

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' AP check search mirrors the invoice layout; "Check #" and "Amount" both select the
            ' sort that turns the shown text back into a decimal.
            Case SearchTypes.CheckNumber_AP
                col0.HeaderText = "Client"
                col1.HeaderText = "Check #"
                col2.HeaderText = "Payee"
                col3.HeaderText = "Amount"
                col4.HeaderText = "Payment Date"
                col5.HeaderText = ""

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = False

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' AR check search shows seven columns with the amount last and right-aligned. Its
            ' address column is headed "Address", which matches neither heading the address sort
            ' looks for.
            Case SearchTypes.CheckNumber_AR
                col0.HeaderText = "Division"
                col1.HeaderText = "Client"
                col2.HeaderText = "Contact Name"
                col3.HeaderText = "Address"
                col4.HeaderText = "Ref #"
                col5.HeaderText = "Payment Date"
                col6.HeaderText = "Amount"

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = True
                col6.Visible = True

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Violation search sets six headings, but col5 and col6 are hidden, so the violation
            ' date that LoadDataGrid puts in col5 is stored but not shown.
            Case SearchTypes.Violations
                col0.HeaderText = "Client"
                col1.HeaderText = "Group"
                col2.HeaderText = "Contact Name"
                col3.HeaderText = "Address"
                col4.HeaderText = "Violation #"
                col5.HeaderText = "Violation Date"
                col6.HeaderText = ""

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = False
                col6.Visible = False

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Maintenance search shows work orders; the heading "Work Order Date" selects the date
            ' sort.
            Case SearchTypes.Maintenance
                col0.HeaderText = "Client"
                col1.HeaderText = "Work Order #"
                col2.HeaderText = "Vendor"
                col3.HeaderText = "Work Order Date"
                col4.HeaderText = "Location"
                col5.HeaderText = ""

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = False

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Vendor management search shows only the vendor, location and primary contact.
            Case SearchTypes.Vendors_Manage
                col0.HeaderText = "Vendor"
                col1.HeaderText = "Location"
                col2.HeaderText = "Primary Contact"
                col3.HeaderText = ""
                col4.HeaderText = ""
                col5.HeaderText = ""

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = False
                col4.Visible = False
                col5.Visible = False

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Code search puts the security code in col3 and the lot number in col6, which is
            ' recorded for the address tie-break.
            Case SearchTypes.CodeNumber
                col0.HeaderText = "Division"
                col1.HeaderText = "Client"
                col2.HeaderText = "Group"
                col3.HeaderText = "Code"
                col4.HeaderText = "Contact Name"
                col5.HeaderText = "Unit Address"
                col6.HeaderText = "Lot Number"

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = True
                col6.Visible = True

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                lotNumberColumnName = "col6"
                Exit Sub

            ' Prior-account search uses the same shape as the code search, with the prior account
            ' number in col3.
            Case SearchTypes.PriorAccountNumber
                col0.HeaderText = "Division"
                col1.HeaderText = "Client"
                col2.HeaderText = "Group"
                col3.HeaderText = "Prior Acct #"
                col4.HeaderText = "Contact Name"
                col5.HeaderText = "Unit Address"
                col6.HeaderText = "Lot Number"

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = True
                col6.Visible = True

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                lotNumberColumnName = "col6"
                Exit Sub

            ' Serial-number search uses the same shape, with the serial number in col3.
            Case SearchTypes.SerialNumber
                col0.HeaderText = "Division"
                col1.HeaderText = "Client"
                col2.HeaderText = "Group"
                col3.HeaderText = "Serial Number"
                col4.HeaderText = "Contact Name"
                col5.HeaderText = "Unit Address"
                col6.HeaderText = "Lot Number"

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = True
                col6.Visible = True

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                lotNumberColumnName = "col6"
                Exit Sub

            ' Plate search uses the same shape, with the plate in col3.
            Case SearchTypes.PlateNumber
                col0.HeaderText = "Division"
                col1.HeaderText = "Client"
                col2.HeaderText = "Group"
                col3.HeaderText = "Plate #"
                col4.HeaderText = "Contact Name"
                col5.HeaderText = "Unit Address"
                col6.HeaderText = "Lot Number"

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = True
                col6.Visible = True

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                lotNumberColumnName = "col6"
                Exit Sub

            ' Parking-space search keeps the account number in col6 and records no lot column, so
            ' its address sort stops at the street name.
            Case SearchTypes.ParkingSpaces
                col0.HeaderText = "Division"
                col1.HeaderText = "Client"
                col2.HeaderText = "Group"
                col3.HeaderText = "Parking Spaces"
                col4.HeaderText = "Contact Name"
                col5.HeaderText = "Unit Address"
                col6.HeaderText = "Account #"

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = True
                col6.Visible = True

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                Exit Sub

            ' Second-account-number search uses the same shape as the code search, with the second
            ' account number in col3.
            Case SearchTypes.AdditionalAcctNumber
                col0.HeaderText = "Division"
                col1.HeaderText = "Client"
                col2.HeaderText = "Group"
                col3.HeaderText = "Account # 2"
                col4.HeaderText = "Contact Name"
                col5.HeaderText = "Unit Address"
                col6.HeaderText = "Lot Number"

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = True
                col6.Visible = True

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col6.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                lotNumberColumnName = "col6"
                Exit Sub

            ' Client email search fills col0 to col5, with the email last; col6 stays hidden.
            Case SearchTypes.ClientEmail
                col0.HeaderText = "Division"
                col1.HeaderText = "Client"
                col2.HeaderText = "Group"
                col3.HeaderText = "Contact Name"
                col4.HeaderText = "Mailing Address"
                col5.HeaderText = "Email"

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True
                col5.Visible = True

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Client contact search uses five columns ending with the phone number; col5 and col6
            ' stay hidden.
            Case SearchTypes.ClientContacts
                col0.HeaderText = "Client"
                col1.HeaderText = "Group"
                col2.HeaderText = "Contact Name"
                col3.HeaderText = "Mailing Address"
                col4.HeaderText = "Phone Number"

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = True
                col4.Visible = True

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Vendor tax ID search shows the tax ID, vendor and location. col3 gets a heading but
            ' stays hidden, although LoadDataGrid fills it with the primary contact.
            Case SearchTypes.TaxID_Vendors
                col0.HeaderText = "Tax ID #"
                col1.HeaderText = "Vendor"
                col2.HeaderText = "Location"
                col3.HeaderText = "Primary Contact"
                col4.HeaderText = ""
                col5.HeaderText = ""

                col0.Visible = True
                col1.Visible = True
                col2.Visible = True
                col3.Visible = False
                col4.Visible = False
                col5.Visible = False

                col0.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

                col0.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col1.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col2.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col3.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col4.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                col5.CellTemplate.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from arRows, creating one DataGridViewRow per DataRow. Values are read
    ''' through the xNullFunctions helpers and passed to CreateCells in the column order
    ''' SetupDataGridView chose for the search kind. Money goes through FormatCurrency and dates
    ''' through ToShortDateString, so the sort handler later has to parse that text back.
    ''' </summary>
    Private Sub LoadDataGrid()
        Dim i As Integer = 0
        Dim newRow As DataGridViewRow

        ' The stored prior-owner choice is loaded first, so the toggle's Checked state is correct
        ' before the loop below uses it to hide rows.
        LoadFormSettings()

        ' Clearing first means calling this again replaces the rows instead of appending to them.
        dgMain.Rows.Clear()

        ' The prior-owner toggle is enabled only when the hits carry an IsCurrent column. Only the
        ' first row's table is checked, and an empty list leaves the toggle disabled.
        tsbShowPriorOwners.Enabled = False
        If arRows.Count > 0 Then
            If CType(arRows(0), DataRow).Table.Columns.Contains("IsCurrent") Then
                tsbShowPriorOwners.Enabled = True
            End If
        End If

        ' Each element is cast to DataRow here, so anything else in the list would throw.
        For Each dr As DataRow In arRows
            newRow = New DataGridViewRow
            ' The source DataRow is kept in Tag so that SelectItem and the prior-owner toggle read
            ' the original fields back instead of the formatted cell text.
            newRow.Tag = dr
            Select Case mSearchType
                Case SearchTypes.CFData
                    ' The custom field heading is applied inside the loop, so with an empty list
                    ' col6 keeps whatever heading it already had.
                    dgMain.Columns(dgMain.Columns.IndexOf(col6)).HeaderText = mSearchName
                    ' CreateCells fills the cells by column index, so these seven values must stay
                    ' in col0 to col6 order; CFValue lands in col6 under the search name.
                    newRow.CreateCells(dgMain, _
                    xNullFunctions.sNull(dr("DivisionName")), _
                    xNullFunctions.sNull(dr("ClientName")), _
                    xNullFunctions.sNull(dr("Owner")), _
                    xNullFunctions.sNull(dr("Address")), _
                    xNullFunctions.sNull(dr("LotNumber")), _
                    xNullFunctions.sNull(dr("AccountNumber")), _
                    xNullFunctions.sNull(dr("CFValue")))

                Case SearchTypes.Divisions, SearchTypes.Clients, SearchTypes.Group, SearchTypes.CaptiveInsurer, SearchTypes.SubClients, SearchTypes.CorporateCaptive, SearchTypes.ContactFirstName, SearchTypes.Entity, SearchTypes.PreferredLanguage
                    newRow.CreateCells(dgMain, _
                    xNullFunctions.sNull(dr("DivisionName")), _
                    xNullFunctions.sNull(dr("ClientName")), _
                    xNullFunctions.sNull(dr("GroupName")), _
                    xNullFunctions.sNull(dr("Owner")), _
                    xNullFunctions.sNull(dr("Address")), _
                    xNullFunctions.sNull(dr("LotNumber")), _
                    xNullFunctions.sNull(dr("AccountNumber")))

                Case SearchTypes.UnitAddress
                    newRow.CreateCells(dgMain, _
                    xNullFunctions.sNull(dr("DivisionName")), _
                    xNullFunctions.sNull(dr("ClientName")), _
                    xNullFunctions.sNull(dr("GroupName")), _
                    xNullFunctions.sNull(dr("Address")), _
                    xNullFunctions.sNull(dr("Owner")), _
                    xNullFunctions.sNull(dr("LotNumber")), _
                    xNullFunctions.sNull(dr("AccountNumber")))

                ' The mailing address is built from its parts, and each part is added only when it
                ' is not empty. Address A, City C, State S and ZipCode Z with no Country give "A,
                ' C, S  Z": two spaces before the zip code and commas everywhere else.
                Case SearchTypes.MailingAddress, SearchTypes.PendingActivations
                    newRow.CreateCells(dgMain, _
                    xNullFunctions.sNull(dr("DivisionName")), _
                    xNullFunctions.sNull(dr("ClientName")), _
                    xNullFunctions.sNull(dr("GroupName")), _
                    xNullFunctions.sNull(dr("Owner")), _
                    xNullFunctions.sNull(dr("Address")) & _
                    IIf(xNullFunctions.sNull(dr("City")) <> "", ", " & xNullFunctions.sNull(dr("City")), "") & _
                    IIf(xNullFunctions.sNull(dr("State")) <> "", ", " & xNullFunctions.sNull(dr("State")), "") & _
                    IIf(xNullFunctions.sNull(dr("ZipCode")) <> "", "  " & xNullFunctions.sNull(dr("ZipCode")), "") & _
                    IIf(xNullFunctions.sNull(dr("Country")) <> "", ", " & xNullFunctions.sNull(dr("Country")), ""), _
                    xNullFunctions.sNull(dr("LotNumber")), _
                    xNullFunctions.sNull(dr("AccountNumber")))

                Case SearchTypes.LotNumber
                    newRow.CreateCells(dgMain, _
                    xNullFunctions.sNull(dr("DivisionName")), _
                    xNullFunctions.sNull(dr("ClientName")), _
                    xNullFunctions.sNull(dr("GroupName")), _
                    xNullFunctions.sNull(dr("LotNumber")), _
                    xNullFunctions.sNull(dr("Owner")), _
                    xNullFunctions.sNull(dr("Address")), _
                    xNullFunctions.sNull(dr("AccountNumber")))

                Case SearchTypes.Block
                    newRow.CreateCells(dgMain, _
                xNullFunctions.sNull(dr("DivisionName")), _
                xNullFunctions.sNull(dr("ClientName")), _
                xNullFunctions.sNull(dr("GroupName")), _
                xNullFunctions.sNull(dr("Block")), _
                xNullFunctions.sNull(dr("Owner")), _
                xNullFunctions.sNull(dr("Address")), _
                xNullFunctions.sNull(dr("AccountNumber")))

                ' UnitNumber is read with iNull, so this cell holds a number rather than text; the
                ' sort handler turns it back into a string when it compares.
                Case SearchTypes.UnitNumber
                    newRow.CreateCells(dgMain, _
                xNullFunctions.sNull(dr("DivisionName")), _
                xNullFunctions.sNull(dr("ClientName")), _
                xNullFunctions.sNull(dr("GroupName")), _
                xNullFunctions.iNull(dr("UnitNumber")), _
                xNullFunctions.sNull(dr("Owner")), _
                xNullFunctions.sNull(dr("Address")), _
                xNullFunctions.sNull(dr("AccountNumber")))

                Case SearchTypes.AccountNumber
                    newRow.CreateCells(dgMain, _
                    xNullFunctions.sNull(dr("DivisionName")), _
                    xNullFunctions.sNull(dr("ClientName")), _
                    xNullFunctions.sNull(dr("GroupName")), _
                    xNullFunctions.sNull(dr("AccountNumber")), _
                    xNullFunctions.sNull(dr("Owner")), _
                    xNullFunctions.sNull(dr("Address")), _
                    xNullFunctions.sNull(dr("LotNumber")))

                ' Only one value is passed, so the other cells stay empty.
                Case SearchTypes.Divisions_Master
                    newRow.CreateCells(dgMain, _
                    xNullFunctions.sNull(dr("DivisionName")))

                Case SearchTypes.Clients_And_SubClients, SearchTypes.Client_Master
                    newRow.CreateCells(dgMain, _
                    xNullFunctions.sNull(dr("DivisionName")), _
                    xNullFunctions.sNull(dr("ClientName")), _
                    xNullFunctions.sNull(dr("ClientCode")))

                Case SearchTypes.Groups_And_CorpCaptives, SearchTypes.ClientContactsEmail
                    newRow.CreateCells(dgMain, _
                    xNullFunctions.sNull(dr("DivisionName")), _
                    xNullFunctions.sNull(dr("ClientName")), _
                    xNullFunctions.sNull(dr("GroupName")), _
                    xNullFunctions.sNull(dr("GroupCode")))
                ' FormatCurrency writes the amount in the current culture's currency format; the
                ' amount sort later parses that text back by stripping "$" and the parentheses.
                Case SearchTypes.Invoices
                    With newRow
                        .CreateCells(dgMain, _
                        xNullFunctions.sNull(dr("ClientName")), _
                        xNullFunctions.sNull(dr("InvoiceNumber")), _
                        xNullFunctions.sNull(dr("Payee")), _
                        FormatCurrency(xNullFunctions.decNull(dr("Amount"))), _
                        CDate(xNullFunctions.dNull(dr("InvoiceDate"))).ToShortDateString)
                    End With

                Case SearchTypes.CheckNumber_AP
                    With newRow
                        .CreateCells(dgMain, _
                        xNullFunctions.sNull(dr("ClientName")), _
                        xNullFunctions.sNull(dr("CheckNumber")), _
                        xNullFunctions.sNull(dr("PayeeName")), _
                        FormatCurrency(xNullFunctions.decNull(dr("Amount"))), _
                        CDate(xNullFunctions.dNull(dr("PaymentDate"))).ToShortDateString)
                    End With

                ' The AR amount is shown as an absolute value, so a negative and a positive
                ' payment of the same size look alike and sort together.
                Case SearchTypes.CheckNumber_AR
                    With newRow
                        .CreateCells(dgMain, _
                        xNullFunctions.sNull(dr("DivisionName")), _
                        xNullFunctions.sNull(dr("ClientName")), _
                        xNullFunctions.sNull(dr("DisplayName")), _
                        xNullFunctions.sNull(dr("Address")), _
                        xNullFunctions.sNull(dr("ReferenceNumber")), _
                        CDate(xNullFunctions.dNull(dr("PaymentDate"))).ToShortDateString, _
                        FormatCurrency(Math.Abs(xNullFunctions.decNull(dr("Amount")))))
                    End With
                ' Six values fill col0 to col5, so the violation date ends up in col5, which this
                ' layout hides.
                Case SearchTypes.Violations
                    newRow.CreateCells(dgMain, _
                    xNullFunctions.sNull(dr("ClientName")), _
                    xNullFunctions.sNull(dr("GroupName")), _
                    xNullFunctions.sNull(dr("Owner")), _
                    xNullFunctions.sNull(dr("Address")), _
                    xNullFunctions.sNull(dr("ViolationNumber")), _
                    CDate(xNullFunctions.dNull(dr("ViolationDate"))).ToShortDateString)

                ' The work order date shown comes from the ProblemDate field.
                Case SearchTypes.Maintenance
                    newRow.CreateCells(dgMain, _
                    xNullFunctions.sNull(dr("ClientName")), _
                    xNullFunctions.sNull(dr("WorkOrderNumber")), _
                    xNullFunctions.sNull(dr("Vendor")), _
                    CDate(xNullFunctions.dNull(dr("ProblemDate"))).ToShortDateString, _
                    xNullFunctions.sNull(dr("Location")))

                ' The vendor name gets " (dba: Y)" only when the DBA name Y is not empty and
                ' differs from the company name. Company X with DBA Y shows "X (dba: Y)"; company
                ' X with DBA X shows just "X".
                Case SearchTypes.Vendors_Manage
                    newRow.CreateCells(dgMain, _
                    xNullFunctions.sNull(dr("CompanyName")) & IIf(xNullFunctions.sNull(dr("DBA")) <> "" And xNullFunctions.sNull(dr("DBA")) <> xNullFunctions.sNull(dr("CompanyName")), " (dba: " & xNullFunctions.sNull(dr("DBA")) & ")", ""), _
                    xNullFunctions.sNull(dr("Location")), _
                    xNullFunctions.sNull(dr("PrimaryContactName")))

                Case SearchTypes.CodeNumber
                    newRow.CreateCells(dgMain, _
                    xNullFunctions.sNull(dr("DivisionName")), _
                    xNullFunctions.sNull(dr("ClientName")), _
                    xNullFunctions.sNull(dr("GroupName")), _
                    xNullFunctions.sNull(dr("SecurityCode")), _
                    xNullFunctions.sNull(dr("Owner")), _
                    xNullFunctions.sNull(dr("Address")), _
                    xNullFunctions.sNull(dr("LotNumber")))

                Case SearchTypes.PriorAccountNumber
                    newRow.CreateCells(dgMain, _
                    xNullFunctions.sNull(dr("DivisionName")), _
                    xNullFunctions.sNull(dr("ClientName")), _
                    xNullFunctions.sNull(dr("GroupName")), _
                    xNullFunctions.sNull(dr("PriorAccountNumber")), _
                    xNullFunctions.sNull(dr("Owner")), _
                    xNullFunctions.sNull(dr("Address")), _
                    xNullFunctions.sNull(dr("LotNumber")))

                Case SearchTypes.SerialNumber
                    newRow.CreateCells(dgMain, _
                    xNullFunctions.sNull(dr("DivisionName")), _
                    xNullFunctions.sNull(dr("ClientName")), _
                    xNullFunctions.sNull(dr("GroupName")), _
                    xNullFunctions.sNull(dr("SerialNumber")), _
                    xNullFunctions.sNull(dr("Owner")), _
                    xNullFunctions.sNull(dr("Address")), _
                    xNullFunctions.sNull(dr("LotNumber")))

                Case SearchTypes.PlateNumber
                    newRow.CreateCells(dgMain, _
                    xNullFunctions.sNull(dr("DivisionName")), _
                    xNullFunctions.sNull(dr("ClientName")), _
                    xNullFunctions.sNull(dr("GroupName")), _
                    xNullFunctions.sNull(dr("Plate")), _
                    xNullFunctions.sNull(dr("Owner")), _
                    xNullFunctions.sNull(dr("Address")), _
                    xNullFunctions.sNull(dr("LotNumber")))

                Case SearchTypes.ParkingSpaces
                    newRow.CreateCells(dgMain, _
                xNullFunctions.sNull(dr("DivisionName")), _
                xNullFunctions.sNull(dr("ClientName")), _
                xNullFunctions.sNull(dr("GroupName")), _
                xNullFunctions.sNull(dr("ParkingSpaces")), _
                xNullFunctions.sNull(dr("Owner")), _
                xNullFunctions.sNull(dr("Address")), _
                xNullFunctions.sNull(dr("AccountNumber")))

                Case SearchTypes.AdditionalAcctNumber
                    newRow.CreateCells(dgMain, _
                xNullFunctions.sNull(dr("DivisionName")), _
                xNullFunctions.sNull(dr("ClientName")), _
                xNullFunctions.sNull(dr("GroupName")), _
                xNullFunctions.sNull(dr("AccountNumber2")), _
                xNullFunctions.sNull(dr("Owner")), _
                xNullFunctions.sNull(dr("Address")), _
                xNullFunctions.sNull(dr("LotNumber")))

                ' Six values fill col0 to col5 to match the client email layout, with the email
                ' last.
                Case SearchTypes.ClientEmail
                    newRow.CreateCells(dgMain, _
                    xNullFunctions.sNull(dr("DivisionName")), _
                    xNullFunctions.sNull(dr("ClientName")), _
                    xNullFunctions.sNull(dr("GroupName")), _
                    xNullFunctions.sNull(dr("Owner")), _
                    xNullFunctions.sNull(dr("Address")), _
            xNullFunctions.sNull(dr("Email")))

                ' The phone number is trimmed, so padding neither shows nor affects ordering.
                Case SearchTypes.ClientContacts
                    newRow.CreateCells(dgMain, _
                    xNullFunctions.sNull(dr("ClientName")), _
                xNullFunctions.sNull(dr("GroupName")), _
                xNullFunctions.sNull(dr("Owner")), _
                xNullFunctions.sNull(dr("Address")), _
                        xNullFunctions.sNull(dr("PhoneNumber")).Trim)

                ' Uses the same vendor naming as the vendor management search, shifted one column
                ' right by the tax ID.
                Case SearchTypes.TaxID_Vendors
                    newRow.CreateCells(dgMain, _
                        xNullFunctions.sNull(dr("TaxID")), _
                    xNullFunctions.sNull(dr("CompanyName")) & IIf(xNullFunctions.sNull(dr("DBA")) <> "" And xNullFunctions.sNull(dr("DBA")) <> xNullFunctions.sNull(dr("CompanyName")), " (dba: " & xNullFunctions.sNull(dr("DBA")) & ")", ""), _
                    xNullFunctions.sNull(dr("Location")), _
                    xNullFunctions.sNull(dr("PrimaryContactName")))

            End Select

            ' The row is added to the grid first, and its visibility is set on the added row
            ' afterwards.
            dgMain.Rows.Add(newRow)

            ' Rows from tables with no IsCurrent column stay visible.
            If dr.Table.Columns.Contains("IsCurrent") Then
                Try
                    ' A row shows when prior owners are toggled on or when its IsCurrent flag is
                    ' true. If reading the flag throws, the row keeps the visible state it had
                    ' when it was added.
                    newRow.Visible = tsbShowPriorOwners.Checked Or xNullFunctions.bNull(dr("IsCurrent"))
                Catch ex As Exception

                End Try
            End If

        Next

        ' Only visible rows are counted, as in the toggle handler. Example labels: 1 gives
        ' "1 record" and 3 gives "3 records".
        i = dgMain.Rows.GetRowCount(DataGridViewElementStates.Visible)
        lblResult.Text = "Results Count:  " & CStr(i) & " record" & IIf(i = 1, "", "s")
    End Sub

    ''' <summary>
    ''' Handles both the Select button and a double-click on a cell. The first selected row's Tag
    ''' DataRow is passed to SelectItem, and nothing happens when no row is selected.
    ''' </summary>
    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click, dgMain.CellDoubleClick
        Dim dr As DataRow

        If dgMain.SelectedRows.Count > 0 Then
            dr = CType(dgMain.SelectedRows.Item(0).Tag, DataRow)
            SelectItem(dr)
        End If
    End Sub

    ''' <summary>
    ''' Navigates from one hit to the screen it belongs to. It brings the main window forward,
    ''' raises gSearching, resets gSearchUnit and records the row's UnitAccountID in
    ''' gSearchUnitAccountID, then picks a target by search kind. gSearching goes back to False once
    ''' the chosen Open call returns.
    ''' </summary>
    Public Sub SelectItem(ByVal dr As DataRow)
        Dim bFound As Boolean


        ' This form goes behind and the main window comes forward, so the view opened below is the
        ' one in front.
        SendToBack()
        fMain.BringToFront()
        gSearching = True
        gSearchUnit = Nothing
        gSearchUnitAccountID = 0
        ' gSearchUnitAccountID stays 0 when the hit has no UnitAccountID column.
        If dr.Table.Columns.Contains("UnitAccountID") Then
            gSearchUnitAccountID = xNullFunctions.iNull(dr("UnitAccountID"))
        End If
        Select Case mSearchType
            ' Custom field hits open the account dashboard only when the row carries a
            ' UnitAccountID column; otherwise nothing opens.
            Case SearchTypes.CFData
                If dr.Table.Columns.Contains("UnitAccountID") Then
                    OpenAccountDashboard(dr)
                End If

            ' Every unit-style search goes to the account dashboard, except rows whose UnitID
            ' column exists and reads 0. Those rows open the group dashboard by GroupID.
            Case SearchTypes.Divisions, SearchTypes.Clients, SearchTypes.Group, SearchTypes.CaptiveInsurer, SearchTypes.SubClients, SearchTypes.CorporateCaptive, SearchTypes.ContactFirstName, SearchTypes.Entity, SearchTypes.PreferredLanguage, _
                SearchTypes.UnitAddress, SearchTypes.LotNumber, SearchTypes.Block, SearchTypes.UnitNumber, SearchTypes.AccountNumber, _
                SearchTypes.MailingAddress, SearchTypes.CodeNumber, SearchTypes.PriorAccountNumber, SearchTypes.SerialNumber, SearchTypes.PlateNumber, SearchTypes.PendingActivations, _
                SearchTypes.ParkingSpaces, SearchTypes.AdditionalAcctNumber, SearchTypes.ClientEmail, SearchTypes.ClientContacts

                bFound = False
                ' Rows with no UnitID column skip this test and go to OpenAccountDashboard, which
                ' reads UnitID and GroupID itself.
                If dr.Table.Columns.Contains("UnitID") AndAlso xNullFunctions.iNull(dr("UnitID")) = 0 Then
                    OpenGroupDashboard(xNullFunctions.iNull(dr("GroupID")))
                    bFound = True
                End If
                If Not bFound Then
                    OpenAccountDashboard(dr)
                End If

            ' Division hits select the division node by DivisionID.
            Case SearchTypes.Divisions_Master
                OpenDivisionDashboard(xNullFunctions.iNull(dr("DivisionID")))

            ' Client hits select the client node by ClientID.
            Case SearchTypes.Clients_And_SubClients, SearchTypes.Client_Master
                OpenClientDashboard(xNullFunctions.iNull(dr("ClientID")))

            ' Group and client-contact-email hits select the group node by GroupID.
            Case SearchTypes.Groups_And_CorpCaptives, SearchTypes.ClientContactsEmail
                OpenGroupDashboard(xNullFunctions.iNull(dr("GroupID")))

            ' Invoices open through OpenInvoice, which chooses between the legacy and the new AP
            ' entry path.
            Case SearchTypes.Invoices
                OpenInvoice(xNullFunctions.iNull(dr("InvoiceID")))

            ' AP checks open the payment viewer as a modal dialog.
            Case SearchTypes.CheckNumber_AP
                OpenCheckNumberAP(dr)

            ' AR checks open the unit's dashboard, then the unit account and its transaction
            ' account.
            Case SearchTypes.CheckNumber_AR
                OpenCheckNumberAR(dr)

            Case SearchTypes.Violations
                OpenAccountDashboard(dr)

            ' A work order tied to a unit (UnitID above 0) opens the account dashboard; one with
            ' UnitID 0 or less opens its group's dashboard.
            Case SearchTypes.Maintenance
                If xNullFunctions.iNull(dr("UnitID")) > 0 Then
                    OpenAccountDashboard(dr)
                Else
                    OpenGroupDashboard(xNullFunctions.iNull(dr("GroupID")))
                End If

            ' Both vendor searches open the vendor form for the row's VendorID.
            Case SearchTypes.Vendors_Manage, SearchTypes.TaxID_Vendors
                OpenVendor(dr)
        End Select
        gSearching = False
    End Sub

    ''' <summary>
    ''' Opens the item an alert points to. refID is the item's ID and refType is an ObjectTypes
    ''' value; for most types a single query finds the group and unit before the matching dashboard
    ''' opens. It returns False with erMsg set when a query fails or something throws, and True
    ''' otherwise, including when the lookup finds no row and nothing opens.
    ''' </summary>
    Public Function AlertOpen(refID As Integer, refType As Integer, ByRef erMsg As String) As Boolean
        Try
            ' Only a positive refType is read as an ObjectTypes value; the Else branch handles 0
            ' and below.
            If refType > 0 Then
                Dim myType As ObjectTypes
                myType = refType

                ' Brings the main window forward, as SelectItem does, before the target opens.
                SendToBack()
                fMain.BringToFront()

                ' gSearching is raised and gSearchUnit cleared while the target opens, matching
                ' SelectItem.
                gSearching = True
                gSearchUnit = Nothing
                Select Case myType
                    Case ObjectTypes.Architectural
                        Dim SQL As String
                        Dim ds As New DataSet
                        ' The architectural item's group and unit are looked up, and that unit's
                        ' account dashboard opens.
                        SQL = "SELECT [GroupID], [UnitID] FROM [ArchitecturalItems] WHERE [ArchitecturalID] = " & xNullFunctions.iNull(refID, 1)
                        If Not DT.SelectFillDataset(SQL, "Architectural", ds, erMsg) Then
                            Return False
                        End If
                        If ds.Tables("Architectural").Rows.Count > 0 Then
                            ' Only the first returned row is used; Exit For stops after it.
                            For Each dr As DataRow In ds.Tables("Architectural").Rows
                                Dim groupID As Integer = xNullFunctions.iNull(dr("GroupID"))
                                Dim unitID As Integer = xNullFunctions.iNull(dr("UnitID"))
                                OpenAccountDashboard(groupID, unitID)
                                Exit For
                            Next
                        End If

                    ' For client alerts, refID is the client ID itself.
                    Case ObjectTypes.Client
                        OpenClientDashboard(xNullFunctions.iNull(refID))

                    Case ObjectTypes.ClientContact
                        Dim clientID As Integer = 0
                        ' The contact's client is read as a single integer, and the query maps a
                        ' null ClientID to 0.
                        Dim SQL As String = "SELECT ISNULL([ClientID], 0) FROM [ClientContacts] WHERE [ClientContactID] = " & xNullFunctions.iNull(refID, 1)
                        If Not DT.SelectScalarInteger(SQL, clientID, erMsg) Then
                            Return False
                        End If
                        ' A ClientID of 0 opens nothing but still counts as success.
                        If clientID > 0 Then
                            OpenClientDashboard(clientID)
                        End If

                    Case ObjectTypes.Delinquency
                        Dim ds As New DataSet
                        Dim SQL As String
                        ' The delinquency's group and unit are looked up, and the first row's unit
                        ' dashboard opens.
                        SQL = "SELECT [GroupID], [UnitID] FROM [Delinquencies] WHERE [DelinquencyID] = " & xNullFunctions.iNull(refID, 1)
                        If Not DT.SelectFillDataset(SQL, "Delinquency", ds, erMsg) Then
                            Return False
                        End If
                        If ds.Tables("Delinquency").Rows.Count > 0 Then
                            For Each dr As DataRow In ds.Tables("Delinquency").Rows
                                Dim groupID As Integer = xNullFunctions.iNull(dr("GroupID"))
                                Dim unitID As Integer = xNullFunctions.iNull(dr("UnitID"))
                                OpenAccountDashboard(groupID, unitID)
                                Exit For
                            Next
                        End If

                    ' For invoice alerts, refID is passed on as the invoice ID.
                    Case ObjectTypes.Invoice
                        OpenInvoice(refID)

                    Case ObjectTypes.MaintenanceProblem
                        Dim SQL As String
                        Dim ds As New DataSet
                        ' A maintenance problem records what it belongs to as RefID and RefType,
                        ' so the type read here decides which dashboard opens.
                        SQL = "SELECT [GroupID], [RefID], [RefType] FROM [MaintenanceProblems] WHERE [ProblemID] = " & xNullFunctions.iNull(refID, 1)
                        If Not DT.SelectFillDataset(SQL, "Problem", ds, erMsg) Then
                            Return False
                        End If
                        If ds.Tables("Problem").Rows.Count > 0 Then
                            For Each dr As DataRow In ds.Tables("Problem").Rows
                                Dim groupID As Integer = xNullFunctions.iNull(dr("GroupID"))
                                Dim refType2 As Integer = xNullFunctions.iNull(dr("RefType"))
                                ' When RefType is Unit, RefID is passed as the unit ID and the
                                ' account dashboard opens. Any other RefType opens the group
                                ' dashboard.
                                If refType2 = ObjectTypes.Unit Then
                                    Dim unitID As Integer = xNullFunctions.iNull(dr("RefID"))
                                    OpenAccountDashboard(groupID, unitID)
                                Else
                                    OpenGroupDashboard(groupID)
                                End If
                                Exit For
                            Next
                        End If

                    ' Unit alerts look up only the unit's group; refID itself serves as the unit
                    ' ID.
                    Case ObjectTypes.Unit
                        Dim ds As New DataSet
                        Dim SQL As String
                        SQL = "SELECT [GroupID] FROM [Units] WHERE [UnitID] = " & xNullFunctions.iNull(refID, 1)
                        If Not DT.SelectFillDataset(SQL, "Unit", ds, erMsg) Then
                            Return False
                        End If
                        If ds.Tables("Unit").Rows.Count > 0 Then
                            For Each dr As DataRow In ds.Tables("Unit").Rows
                                Dim groupID As Integer = xNullFunctions.iNull(dr("GroupID"))
                                OpenAccountDashboard(groupID, refID)
                                Exit For
                            Next
                        End If

                    Case ObjectTypes.UnitAccount
                        Dim ds As New DataSet
                        Dim SQL As String
                        ' The unit account's group and unit are looked up, and that unit's
                        ' dashboard opens.
                        SQL = "SELECT [GroupID], [UnitID] FROM [UnitAccounts] WHERE [UnitAccountID] = " & xNullFunctions.iNull(refID, 1)
                        If Not DT.SelectFillDataset(SQL, "UnitAccount", ds, erMsg) Then
                            Return False
                        End If
                        If ds.Tables("UnitAccount").Rows.Count > 0 Then
                            For Each dr As DataRow In ds.Tables("UnitAccount").Rows
                                Dim groupID As Integer = xNullFunctions.iNull(dr("GroupID"))
                                Dim unitID As Integer = xNullFunctions.iNull(dr("UnitID"))
                                OpenAccountDashboard(groupID, unitID)
                                Exit For
                            Next
                        End If

                    Case ObjectTypes.Vendor
                        ' Vendor alerts open the vendor form modally, with refID as the vendor ID.
                        Dim fVM As New frmDXMain(CInt(xNullFunctions.iNull(refID)), gUsr, gMgmtCO.TrackVendorInsurance)
                        fVM.ShowDialog()

                    Case ObjectTypes.Violation
                        Dim ds As New DataSet
                        Dim SQL As String
                        ' The violation's group and unit are looked up, and the first row's unit
                        ' dashboard opens.
                        SQL = "SELECT [GroupID], [UnitID] FROM [Violations] WHERE [ViolationID] = " & xNullFunctions.iNull(refID, 1)
                        If Not DT.SelectFillDataset(SQL, "Violation", ds, erMsg) Then
                            Return False
                        End If
                        If ds.Tables("Violation").Rows.Count > 0 Then
                            For Each dr As DataRow In ds.Tables("Violation").Rows
                                Dim groupID As Integer = xNullFunctions.iNull(dr("GroupID"))
                                Dim unitID As Integer = xNullFunctions.iNull(dr("UnitID"))
                                OpenAccountDashboard(groupID, unitID)
                                Exit For
                            Next
                        End If
                End Select
                ' Cleared after every type, including types that opened nothing.
                gSearching = False
            Else
                ' With no type, refID is taken as a client ID.
                OpenClientDashboard(refID)
            End If
        Catch ex As Exception
            ' Any exception is reported through erMsg and clears gSearching before the method
            ' returns False.
            erMsg = ex.Message
            gSearching = False
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Navigation here is done by assigning fMain.SelectedNode the admin tree node whose key is
    ''' "D:" followed by the division ID.
    ''' </summary>
    Public Sub OpenDivisionDashboard(ByVal divisionID As Integer)
        fMain.SelectedNode = fMain.uAdmin.fTV.GetNodeFromKey("D:" & CStr(divisionID))
    End Sub

    ''' <summary>
    ''' Makes unit uID the current unit and opens the account dashboard. If the first lookup returns
    ''' Nothing, the unit stubs of group gID are loaded and the lookup is tried again, so gID must
    ''' be the unit's own group.
    ''' </summary>
    Public Sub OpenAccountDashboard(ByVal gID As Integer, ByVal uID As Integer)
        gCore.CurrentUnit = gCore.GetObjectFromID(MainObjectTypes.Unit, uID)
        If gCore.CurrentUnit Is Nothing Then
            gCore.Units.LoadStubs(gCore.GetObjectFromID(MainObjectTypes.Group, gID), "")
            gCore.CurrentUnit = gCore.GetObjectFromID(MainObjectTypes.Unit, uID)
        End If

        fMain.uAdmin.OpenAccountDashboard()
    End Sub

    ''' <summary>
    ''' Same steps as the ID overload, with UnitID and GroupID read from a search row, so the row
    ''' must contain both columns.
    ''' </summary>
    Public Sub OpenAccountDashboard(ByVal dr As DataRow)
        gCore.CurrentUnit = gCore.GetObjectFromID(MainObjectTypes.Unit, xNullFunctions.iNull(dr("UnitID")))
        If gCore.CurrentUnit Is Nothing Then
            gCore.Units.LoadStubs(gCore.GetObjectFromID(MainObjectTypes.Group, xNullFunctions.iNull(dr("GroupID"))), "")
            gCore.CurrentUnit = gCore.GetObjectFromID(MainObjectTypes.Unit, xNullFunctions.iNull(dr("UnitID")))
        End If

        fMain.uAdmin.OpenAccountDashboard()
    End Sub

    ''' <summary>
    ''' Selects the admin tree node whose key is "C:" followed by the client ID.
    ''' </summary>
    Public Sub OpenClientDashboard(ByVal clientID As Integer)
        fMain.SelectedNode = fMain.uAdmin.fTV.GetNodeFromKey("C:" & CStr(clientID))
    End Sub

    ''' <summary>
    ''' Searches the tree depth-first for the client with ID cID and selects the first node that
    ''' matches, returning True; it returns False when none is found. Nodes are matched either by a
    ''' Client tag or by a client data item whose DataRow holds the ClientID.
    ''' </summary>
    Private Function OpenClient(ByVal dID As Integer, ByVal cID As Integer, ByVal pn As DevExpress.XtraTreeList.Nodes.TreeListNode) As Boolean
        Dim tln As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim dji As Common_Objects.DataItemObject
        Dim bExpanded As Boolean

        ' With no parent node the walk starts at the root nodes and leaves their expansion
        ' unchanged.
        If pn Is Nothing Then
            For Each tln In fMain.RootNode.Nodes
                ' Division nodes are entered only when dID is above 0; with dID 0 the walk looks
                ' only at top-level clients and the nodes under them.
                If TypeOf tln.Tag Is Common_Objects.Division And dID > 0 Then
                    If OpenClient(dID, cID, tln) Then
                        Return True
                    End If
                ElseIf TypeOf tln.Tag Is Common_Objects.Client Then
                    ' A client that does not match is still searched, so clients nested below it
                    ' can be found.
                    If CType(tln.Tag, Common_Objects.Client).ClientID = cID Then
                        fMain.SelectedNode = tln
                        Return True
                    Else
                        If OpenClient(dID, cID, tln) Then
                            Return True
                        End If
                    End If
                ElseIf TypeOf tln.Tag Is Common_Objects.DataItemObject Then
                    dji = tln.Tag
                    If dji.DataItemType = Common_Objects.DataItemObject.DataItemTypes.Division And dID > 0 Then
                        If OpenClient(dID, cID, tln) Then
                            Return True
                        End If
                    ElseIf dji.DataItemType = Common_Objects.DataItemObject.DataItemTypes.Client Then
                        ' Data-item nodes carry a DataRow, and its ClientID field is compared with
                        ' cID.
                        If dji.MyDataRow("ClientID") = cID Then
                            fMain.SelectedNode = tln
                            Return True
                        End If
                        If OpenClient(dID, cID, tln) Then
                            Return True
                        End If
                    End If
                End If
            Next
        Else
            ' The parent is expanded so its children can be walked, and its earlier state is
            ' remembered.
            bExpanded = pn.Expanded
            pn.Expanded = True
            For Each tln In pn.Nodes
                If TypeOf tln.Tag Is Common_Objects.Division And dID > 0 Then
                    If OpenClient(dID, cID, tln) Then
                        Return True
                    End If
                ElseIf TypeOf tln.Tag Is Common_Objects.Client Then
                    If CType(tln.Tag, Common_Objects.Client).ClientID = cID Then
                        fMain.SelectedNode = tln
                        Return True
                    Else
                        If OpenClient(dID, cID, tln) Then
                            Return True
                        End If
                    End If
                ElseIf TypeOf tln.Tag Is Common_Objects.DataItemObject Then
                    dji = tln.Tag
                    If dji.DataItemType = Common_Objects.DataItemObject.DataItemTypes.Division And dID > 0 Then
                        If OpenClient(dID, cID, tln) Then
                            Return True
                        End If
                    ElseIf dji.DataItemType = Common_Objects.DataItemObject.DataItemTypes.Client Then
                        If dji.MyDataRow("ClientID") = cID Then
                            fMain.SelectedNode = tln
                            Return True
                        End If
                        If OpenClient(dID, cID, tln) Then
                            Return True
                        End If
                    End If
                End If
            Next

            ' When nothing under the parent matched, a parent that was collapsed before is
            ' collapsed again. On success the expanded nodes stay open, so the selected node is
            ' visible.
            If bExpanded = False Then
                pn.Expanded = False
            End If
        End If

        Return False
    End Function


    ''' <summary>
    ''' Selects the admin tree node whose key is "G:" followed by the group ID.
    ''' </summary>
    Public Sub OpenGroupDashboard(ByVal groupID As Integer)
        fMain.SelectedNode = fMain.uAdmin.fTV.GetNodeFromKey("G:" & CStr(groupID))
    End Sub

    ''' <summary>
    ''' Searches below pn, depth-first, for the group with ID gID, selects it and returns True, or
    ''' returns False when none matches. pn must not be Nothing, since its Expanded state is read at
    ''' once.
    ''' </summary>
    Public Function OpenGroup(ByVal gID As Integer, ByVal pn As DevExpress.XtraTreeList.Nodes.TreeListNode) As Boolean
        Dim tln As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim dji As Common_Objects.DataItemObject
        Dim bExpanded As Boolean

        bExpanded = pn.Expanded
        pn.Expanded = True

        For Each tln In pn.Nodes
            ' Group nodes that do not match are searched too, so groups nested below them can be
            ' found.
            If TypeOf tln.Tag Is Common_Objects.Group Then
                If CType(tln.Tag, Common_Objects.Group).ID = gID Then
                    fMain.SelectedNode = tln
                    Return True
                Else
                    If OpenGroup(gID, tln) Then
                        Return True
                    End If
                End If
            ElseIf TypeOf tln.Tag Is Common_Objects.DataItemObject Then
                dji = tln.Tag
                If dji.DataItemType = Common_Objects.DataItemObject.DataItemTypes.Group Then
                    ' Data-item group nodes are matched on the GroupID field of their DataRow.
                    If dji.MyDataRow("GroupID") = gID Then
                        fMain.SelectedNode = tln
                        Return True
                    End If
                    If OpenGroup(gID, tln) Then
                        Return True
                    End If
                End If
            End If
        Next

        ' A parent that was collapsed before is collapsed again when the search under it fails.
        If bExpanded = False Then
            pn.Expanded = False
        End If

        Return False

    End Function

    ''' <summary>
    ''' Opens one invoice by ID.
    ''' </summary>
    Private Sub OpenInvoice(ByVal iID As Integer)
        ' DT.UseNewAPProcess picks the path: otherwise the invoice entry form is shown modally for
        ' the invoice, and if so the new-AP open event is raised with the invoice ID.
        If Not DT.UseNewAPProcess() Then
            Dim fInv As New frmInvoiceEntry(0, 0, iID, gUsr, False, New ArrayList)
            fInv.ShowDialog()
        Else
            EventFactory.Factory.RaiseOpenNewAPInvoiceEntryForm(iID)
        End If
    End Sub

    ''' <summary>
    ''' Shows one payment in a modal viewer. LoadPayment runs before ShowDialog, and the form is
    ''' disposed once it closes.
    ''' </summary>
    Private Sub OpenCheckNumberAP(ByVal dr As DataRow)
        Dim fVP As New frmViewPayment(DT)
        fVP.LoadPayment(xNullFunctions.iNull(dr("PaymentID")))
        fVP.ShowDialog()
        fVP.Dispose()
    End Sub

    ''' <summary>
    ''' The account dashboard opens first, so uAcct's panels hold this unit before the unit account
    ''' and the transaction account are picked.
    ''' </summary>
    Private Sub OpenCheckNumberAR(ByVal dr As DataRow)
        OpenAccountDashboard(dr)
        ' An exception while selecting the unit account is ignored, so the transaction account
        ' below still opens.
        Try
            fMain.uAdmin.uAcct.fOA.SelectUnitAccount(xNullFunctions.iNull(dr("UnitAccountID")))

        Catch ex As Exception

        End Try
        ' Opens the T account named by TAcctID with the row's AR transaction.
        fMain.uAdmin.uAcct.fUATA.OpenAccount(xNullFunctions.iNull(dr("TAcctID")), xNullFunctions.iNull(dr("ARTransactionID")))

    End Sub

    ''' <summary>
    ''' Shows the vendor form modally for the row's VendorID and disposes it after it closes.
    ''' </summary>
    Private Sub OpenVendor(ByVal dr As DataRow)
        Dim fVM As New frmDXMain(CInt(xNullFunctions.iNull(dr("VendorID"))), gUsr, gMgmtCO.TrackVendorInsurance)
        fVM.ShowDialog()
        fVM.Dispose()
    End Sub

    ''' <summary>
    ''' Opens a T account from an AccountingRequest. The group dashboard opens first, and only if
    ''' the node then selected is a group does the request's unit become current and the account
    ''' dashboard open through the group view. The unit account is selected and the T account opened
    ''' whether or not that check passed.
    ''' </summary>
    Public Sub OpenTransactionAccount(ByVal request As AccountingRequest)
        Dim goodToGo As Boolean
        Dim cNode As DevExpress.XtraTreeList.Nodes.TreeListNode

        OpenGroupDashboard(request.GroupID)
        goodToGo = False
        ' The node actually selected after OpenGroupDashboard is checked, because the lookup by
        ' key may land elsewhere.
        cNode = fMain.SelectedNode
        If cNode IsNot Nothing Then
            If TypeOf cNode.Tag Is Common_Objects.Group Then
                goodToGo = True
            ElseIf TypeOf cNode.Tag Is Common_Objects.DataItemObject Then
                If CType(cNode.Tag, Common_Objects.DataItemObject).DataItemType = Common_Objects.DataItemObject.DataItemTypes.Group Then
                    goodToGo = True
                End If
            End If
            If goodToGo Then
                gCore.CurrentUnit = gCore.GetObjectFromID(MainObjectTypes.Unit, request.UnitID)
                fMain.uAdmin.uGroup.OpenAccountDashboard()
            End If
        End If
        fMain.uAdmin.uAcct.fOA.SelectUnitAccount(request.UnitAccountID)
        ' When ARTransactionID is 0 or less, the T account opens without a transaction.
        If request.ARTransactionID > 0 Then
            fMain.uAdmin.uAcct.fUATA.OpenAccount(request.TAcctID, request.ARTransactionID)
        Else
            fMain.uAdmin.uAcct.fUATA.OpenAccount(request.TAcctID)
        End If
    End Sub


    ''' <summary>
    ''' Closes this results form.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub frmSearchResults_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Repaints the gradient background over the whole client area on every paint.
    ''' </summary>
    Private Sub frmSearchResults_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Reapplies the prior-owner filter to every row, recounts the visible rows for the label and
    ''' saves the new choice. Rows whose table has no IsCurrent column keep their visibility and are
    ''' counted when visible.
    ''' </summary>
    Private Sub tsbShowPriorOwners_Click(sender As Object, e As EventArgs) Handles tsbShowPriorOwners.Click
        Dim totalVisible As Integer = 0

        For Each row As DataGridViewRow In dgMain.Rows
            If CType(row.Tag, DataRow).Table.Columns.Contains("IsCurrent") Then
                row.Visible = tsbShowPriorOwners.Checked Or xNullFunctions.bNull(CType(row.Tag, DataRow)("IsCurrent"))
            End If

            If row.Visible Then
                totalVisible += 1
            End If
        Next

        lblResult.Text = "Results Count:  " & CStr(totalVisible) & " record" & IIf(totalVisible = 1, "", "s")

        ' The choice is saved at once, so the next LoadDataGrid starts from it.
        fSettings.ShowPriorOwners = tsbShowPriorOwners.Checked
        fSettings.SaveFormSettings(fSettings)
    End Sub

    ''' <summary>
    ''' Loads the saved settings into fSettings and sets the toggle to match. Setting Checked in
    ''' code does not raise the toggle's Click handler, so no rows are refiltered here.
    ''' </summary>
    Private Sub LoadFormSettings()
        fSettings.LoadFormSettings(fSettings)

        tsbShowPriorOwners.Checked = fSettings.ShowPriorOwners
    End Sub

    ''' <summary>
    ''' Settings persisted for this form through the FormSettings load and save calls; it adds only
    ''' the prior-owner flag.
    ''' </summary>
    <Serializable>
    Public Class Settings
        Inherits CommonClasses.FormSettings

        ''' <summary>
        ''' Starts True, so prior owners show unless a loaded value replaces it.
        ''' </summary>
        Private mShowPriorOwners As Boolean = True

        Public Property ShowPriorOwners As Boolean
            Get
                Return mShowPriorOwners
            End Get
            Set(value As Boolean)
                mShowPriorOwners = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Orders rows when the user sorts a column, choosing a rule from the trimmed, lower-cased
    ''' heading: "lot number" or "unit number" by numeric prefix, "unit address" or "mailing
    ''' address" by street parts, headings containing "date" as dates, and headings containing
    ''' "check #" or "amount" as decimals. Other columns keep the grid's own ordering. Because the
    ''' rules follow heading text, renaming a heading changes how that column sorts, and this
    ''' includes the CFData heading set from the search name.
    ''' </summary>
    Private Sub dgMain_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles dgMain.SortCompare
        If e.Column.HeaderText.Trim.ToLower = "lot number" Or e.Column.HeaderText.Trim.ToLower = "unit number" Then

            'Compares based on a numeric value if beginning of the lot number
            'contains numbers.  If the beginning numbers are the same, then
            'comparison is made in dictionary order.

            Dim val1 As Decimal = 0
            ' The cell values are taken as strings here, so unit numbers stored as numbers become
            ' their text.
            Dim newstr1 As String = e.CellValue1
            Dim val2 As Decimal = 0
            Dim newstr2 As String = e.CellValue2

            Dim oldstr1 As String = newstr1
            Dim oldstr2 As String = newstr2

            ' A fully numeric value is used as it is. Otherwise the loop keeps the longest numeric
            ' prefix: "12A" tries "1", then "12", stops at "12A", and ends with val1 = 12. A value
            ' that starts with a letter keeps 0, so "A5" sorts before "3".
            If IsNumeric(oldstr1) Then
                val1 = CDec(oldstr1)
            Else
                For i = 1 To oldstr1.Length
                    Dim newBit15 = oldstr1.Substring(0, i)
                    If IsNumeric(newBit15) Then
                        val1 = CDec(newBit15)
                    Else
                        ' The tail from the first non-numeric character goes into newstr1, but the
                        ' tie-break below compares the full cell values.
                        newstr1 = oldstr1.Substring(i - 1)
                        Exit For
                    End If
                Next
            End If

            ' The second value gets the same prefix parsing.
            If IsNumeric(oldstr2) Then
                val2 = CDec(oldstr2)
            Else
                For i = 1 To oldstr2.Length
                    Dim newBit15 = oldstr2.Substring(0, i)
                    If IsNumeric(newBit15) Then
                        val2 = CDec(newBit15)
                    Else
                        newstr2 = oldstr2.Substring(i - 1)
                        Exit For
                    End If
                Next
            End If

            ' The larger prefix sorts later. "9" and "10" give 9 < 10, so "9" comes first, where
            ' plain text order would put "10" first. Equal prefixes fall back to String.Compare on
            ' the full values, so "12A" comes before "12B".
            If val1 > val2 Then
                e.SortResult = 1
            ElseIf val1 < val2 Then
                e.SortResult = -1
            Else
                e.SortResult = String.Compare(e.CellValue1, e.CellValue2)
            End If

            ' Handled makes the grid use SortResult instead of its own comparison.
            e.Handled = True
        ElseIf e.Column.HeaderText.Trim.ToLower = "unit address" Or e.Column.HeaderText.Trim.ToLower = "mailing address" Then
            Dim dss As Integer = 0
            Dim streetNum As Integer
            Dim direction As String = ""
            Dim streetName As String = ""
            Dim streetNumN As Integer
            Dim directionN As String = ""
            Dim streetNameN As String = ""

            ' ToString is called on both cell values, which needs them to be non-null.
            Dim dss_address As String = e.CellValue1.ToString
            Dim dns_address As String = e.CellValue2.ToString

            ' The regex splits an address into leading digits, a lazily matched direction and the
            ' rest. "12 N Aaa Bbb" gives 12, "N" and "Aaa Bbb". "12 Aaa Bbb" first gives direction
            ' "Aaa" and street name "Bbb", which the check below undoes. Text with no digits does
            ' not match, and every group is then empty.
            Dim dss_Split As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(dss_address, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")

            streetNum = xNullFunctions.iNull(dss_Split.Groups("StreetNum").Value)
            direction = dss_Split.Groups("Dir").Value
            streetName = dss_Split.Groups("StreetName").Value

            ' Only the listed compass words and abbreviations count as a direction. Anything else
            ' is put back in front of the street name, so "12 Aaa Bbb" ends with direction "" and
            ' street name "Aaa Bbb".
            Select Case direction.Trim.ToLower
                Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."

                Case Else
                    streetName = direction & " " & streetName
                    direction = ""
            End Select

            ' The second address is split the same way.
            Dim dns_Split As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(dns_address, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")

            streetNumN = xNullFunctions.iNull(dns_Split.Groups("StreetNum").Value)
            directionN = dns_Split.Groups("Dir").Value
            streetNameN = dns_Split.Groups("StreetName").Value

            Select Case directionN.Trim.ToLower
                Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."

                Case Else
                    streetNameN = directionN & " " & streetNameN
                    directionN = ""
            End Select

            ' Street names are compared first, as text, so direction and street number only matter
            ' between rows on the same street.
            dss = String.Compare(streetName, streetNameN)

            ' With the same street name and a recorded unit column, the order is direction, then
            ' street number, then unit number.
            If dss = 0 And unitNumberColumnName <> "" Then
                Dim unitNumber1 As String = dgMain.Rows(e.RowIndex1).Cells(unitNumberColumnName).Value
                Dim unitNumber2 As String = dgMain.Rows(e.RowIndex2).Cells(unitNumberColumnName).Value
                ' An empty direction sorts before any compass direction, since String.Compare puts
                ' "" first.
                dss = String.Compare(direction, directionN)

                If dss = 0 Then
                    'Compares by street number first, then by unit number
                    'numerically when both are whole numbers, otherwise
                    'in dictionary order.
                    If streetNum > streetNumN Then
                        dss = 1
                    ElseIf streetNum < streetNumN Then
                        dss = -1
                    Else
                        Dim dss_good As Boolean = True
                        Dim val1 As Integer = 0
                        Dim val2 As Integer = 0

                        ' Integer.Parse throws for text such as "12A" or an empty cell, and that
                        ' switches the comparison to text order below.
                        Try
                            val1 = Integer.Parse(unitNumber1)
                        Catch ex As Exception
                            dss_good = False
                        End Try

                        Try
                            val2 = Integer.Parse(unitNumber2)
                        Catch ex As Exception
                            dss_good = False
                        End Try

                        If dss_good Then
                            If val1 > val2 Then
                                dss = 1
                            ElseIf val1 < val2 Then
                                dss = -1
                            Else
                                dss = 0
                            End If
                        Else
                            ' Two empty values compare equal; otherwise text order applies, in
                            ' which "12A" comes before "9".
                            If unitNumber1 <> "" Or unitNumber2 <> "" Then
                                dss = String.Compare(unitNumber1, unitNumber2)
                            Else
                                dss = 0
                            End If
                        End If

                    End If
                End If
            End If

            ' The lot tie-break runs only if a tie remains after the unit step, and it repeats the
            ' direction and street number comparisons before comparing lot numbers.
            If dss = 0 And lotNumberColumnName <> "" Then
                Dim lotNumber1 As String = dgMain.Rows(e.RowIndex1).Cells(lotNumberColumnName).Value
                Dim lotNumber2 As String = dgMain.Rows(e.RowIndex2).Cells(lotNumberColumnName).Value
                dss = String.Compare(direction, directionN)

                If dss = 0 Then
                    'Compares by street number first, then by lot number
                    'numerically when both are whole numbers, otherwise
                    'in dictionary order.
                    If streetNum > streetNumN Then
                        dss = 1
                    ElseIf streetNum < streetNumN Then
                        dss = -1
                    Else
                        Dim dss_good As Boolean = True
                        Dim val1 As Integer = 0
                        Dim val2 As Integer = 0

                        ' As with unit numbers, a lot number that is not a whole number, such as
                        ' "7B", throws here and switches to text order.
                        Try
                            val1 = Integer.Parse(lotNumber1)
                        Catch ex As Exception
                            dss_good = False
                        End Try

                        Try
                            val2 = Integer.Parse(lotNumber2)
                        Catch ex As Exception
                            dss_good = False
                        End Try

                        If dss_good Then
                            If val1 > val2 Then
                                dss = 1
                            ElseIf val1 < val2 Then
                                dss = -1
                            Else
                                dss = 0
                            End If
                        Else
                            If lotNumber1 <> "" Or lotNumber2 <> "" Then
                                dss = String.Compare(lotNumber1, lotNumber2)
                            Else
                                dss = 0
                            End If
                        End If
                    End If
                End If
            End If

            e.SortResult = dss
            e.Handled = True

        End If

        ' The date and amount checks are separate If blocks rather than ElseIf branches, so a
        ' heading that matches one of them overrides any result set above.
        If e.Column.HeaderText.Trim.ToLower.Contains("date") Then
            'Ensures that the dates are sorted correctly if a dash is used as the delimiter
            Dim rc As Integer = 0

            Try
                ' The short date strings are converted back to Date using the current culture. If
                ' either one fails to convert, the comparison falls back to text order, which
                ' compares character by character and can put a month of 12 before a month of 3.
                Dim dt1 As Date = e.CellValue1
                Dim dt2 As Date = e.CellValue2
                rc = Date.Compare(dt1, dt2)
            Catch ex As Exception
                rc = String.Compare(e.CellValue1, e.CellValue2)
            End Try

            e.SortResult = rc
            e.Handled = True
        End If

        ' The "check #" and "amount" cells are parsed by FormatToDecimal; a check number holding
        ' letters throws and falls back to text order.
        If e.Column.HeaderText.Trim.ToLower.Contains("check #") Or e.Column.HeaderText.Trim.ToLower.Contains("amount") Then
            'Ensures that numbers starting with a negative are sorted correctly
            Dim rc As Integer = 0

            Try
                Dim val1 As Decimal = FormatToDecimal(e.CellValue1)
                Dim val2 As Decimal = FormatToDecimal(e.CellValue2)
                rc = Decimal.Compare(val1, val2)
            Catch ex As Exception
                rc = String.Compare(e.CellValue1, e.CellValue2)
            End Try

            e.SortResult = rc
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Strips "$", turns "(" into "-" and drops ")": "($5.00)" becomes "-5.00", which parses as -5,
    ''' and "$1,234.50" becomes "1,234.50", which parses as 1234.50 under a culture with comma
    ''' thousands separators. Any other currency symbol makes Parse throw, and the caller then falls
    ''' back to text order.
    ''' </summary>
    Private Function FormatToDecimal(value As String) As Decimal
        Return Decimal.Parse(value.Replace("$", "").Replace("(", "-").Replace(")", ""))
    End Function
End Class
