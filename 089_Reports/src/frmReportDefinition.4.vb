' Rebuilds the column grid, the sort box and the prior-owner box whenever a report type is picked,
' then lays the definition held in mURD over them. The steps run in a fixed order. Option controls
' are reset first. A Select Case then replaces the form-level mARCols and sets bPriorOwners, and
' SortOptions runs next. After that come the prior-owner box, a first restore pass over mARCols,
' URDSorter, grid rows with their sort entries, saved blanks, a second restore pass against the
' grid rows, and finally the option checkboxes. Grid rows and URDCol objects point at each other
' through Tag and DGVR, and later steps depend on that link. HomeownerStreet, Unit and
' Homeowner_Contact also read columns from stored procedures through Globals.DT.SelectFill and
' number them after their fixed columns.
Imports ControlsLib
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports AlmeVo
Imports AlmeVo.Enums
Imports AlmeVo.Globals
Imports Reports.UserReportDefinition
Imports SharedObjects

Partial Public Class frmReportDefinition
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Rebuilds the form for the report type picked in cmbBaseType. It shows the option controls
    ''' that type uses, builds its available columns in mARCols, and fills the prior-owner and sort
    ''' boxes. It then lays the saved definition in mURD over the result: included columns, order,
    ''' names, sort and option checkboxes. Column restore matches on ColumnType, so changing the
    ''' type given to a column here means saved definitions no longer find it.
    ''' </summary>
    Private Sub cmbBaseType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBaseType.SelectedIndexChanged
        ' Every optional control is first put back to its default, so each type only has to show
        ' what it needs. Without this, a control shown for the previous type would stay on screen.
        Me.pnlGroupBy.Visible = False
        ' chkHideZeroBal is shown again by the three balance sheet types, GLTrialBalance and the
        ' three budget comparison types. Every other type leaves it hidden from this reset.
        Me.chkHideZeroBal.Visible = False
        ' Unit is the one case that shows chkIncludeTAccts again.
        Me.chkIncludeTAccts.Visible = False
        Me.pnlBalSheetColumns.Visible = False
        ' chkSplitOutREAccount is shown again by the three balance sheet cases and by no other
        ' case.
        Me.chkSplitOutREAccount.Visible = False
        ' chkIncludeRenters1 and chkIncludeOtherContactTypes are shown again by Homeowner_Contact
        ' alone.
        Me.chkIncludeRenters1.Visible = False
        Me.chkIncludeOtherContactTypes.Visible = False
        ' Each case that shows pnlPriorOwner again also sets bPriorOwners. That keeps the visible
        ' panel and a filled cmbPriorOwner together: a type never shows the panel with an empty
        ' box.
        Me.pnlPriorOwner.Visible = False
        ' chkIncludeVacant and chkHomeownerOverride are shown again by the Unit case and by no
        ' other.
        Me.chkIncludeVacant.Visible = False
        Me.chkHomeownerOverride.Visible = False
        dgColumns.ReadOnly = False
        ' Both owner checkboxes start visible; types without owner filtering hide them in their
        ' own case.
        Me.chkPriorOwners.Visible = True
        Me.chkCurrentOwners.Visible = True
        ' No case below shows chkUseCondensedCurrency, so this method keeps it hidden for every
        ' report type.
        Me.chkUseCondensedCurrency.Visible = False
        ' The standard options panel starts visible. IncomeStatement, Homeowner, the 171 case and
        ' the three budget comparison types hide it in their own case.
        Me.pnlStandardOptions.Visible = True
        Me.chkCurrentOwners.Visible = True
        Me.chkPriorOwners.Visible = True
        ' The grid and its buttons are re-enabled on every change because APPayeeStatementDetail
        ' locks them. Without this, switching away from that type would leave them locked.
        Me.dgColumns.ReadOnly = False
        Me.dgColumns.Enabled = True
        Me.btnReportOptions.Enabled = True
        Me.llAddBlank.Enabled = True
        Me.llEdit.Enabled = True
        Me.btnUp.Visible = True
        Me.btnDown.Visible = True

        ' Set True only by the cases that offer prior-owner grouping. It decides below whether
        ' cmbPriorOwner is refilled or emptied.
        Dim bPriorOwners As Boolean = False
        ' With no type selected nothing is rebuilt, and the grid, boxes and checkboxes keep their
        ' current contents.
        If Me.cmbBaseType.SelectedItem IsNot Nothing Then
            ' The selected item must be a ComboObj whose ID is a ReportTypes value; any other item
            ' type makes DirectCast throw InvalidCastException.
            Dim eType As ReportTypes = CType(DirectCast(Me.cmbBaseType.SelectedItem, ComboObj).ID, ReportTypes)
            ' SortCombo collects the sort entries while the grid rows are created. It is sorted as
            ' a whole and only then handed to cmbSortOrder in a single AddRange.
            Dim SortCombo As Generic.List(Of ComboObj)
            ' SortRow is reused. For a unit-address column it first holds that column's own entry
            ' and then the extra street-name entry, and each is added to SortCombo before SortRow
            ' is replaced.
            Dim SortRow As ComboObj
            ' Each case that builds columns assigns a new ArrayList to mARCols, so the previous
            ' list and its URDCol objects are replaced, not cleared and refilled.
            Select Case eType
                ' AP aging numbers its ten columns 0 to 9. Its 30, 60 and 90 day columns are kept
                ' out of the sort list below.
                Case Enums.ReportTypes.APAging
                    ' AP aging neither shows pnlPriorOwner nor sets bPriorOwners, so cmbPriorOwner
                    ' ends up empty below.
                    Me.pnlStandardOptions.Visible = True
                    mARCols = New ArrayList
                    ' The numbers here are literals, so inserting a column means renumbering each
                    ' later Add by hand. All ten columns are created with True.
                    mARCols.Add(New URDCol("Payee", "Payee", 0, True, ColumnTypes.APAgingPayee, Nothing))
                    mARCols.Add(New URDCol("Invoice", "Invoice", 1, True, ColumnTypes.APAgingInvoice, Nothing))
                    mARCols.Add(New URDCol("Invoice Date", "Invoice Date", 2, True, ColumnTypes.APAgingInvoiceDate, Nothing))
                    mARCols.Add(New URDCol("Due Date", "Due Date", 3, True, ColumnTypes.APAgingDueDate, Nothing))
                    mARCols.Add(New URDCol("Description", "Description", 4, True, ColumnTypes.APAgingDescription, Nothing))
                    mARCols.Add(New URDCol("Current", "Current", 5, True, ColumnTypes.APAgingCurrent, Nothing))
                    mARCols.Add(New URDCol("30 Days", "30 Days", 6, True, ColumnTypes.APAging30day, Nothing))
                    mARCols.Add(New URDCol("60 Days", "60 Days", 7, True, ColumnTypes.APAging60day, Nothing))
                    mARCols.Add(New URDCol("90 Days", "90 Days", 8, True, ColumnTypes.APAging90day, Nothing))
                    ' None of these column types is one of the three unit-address types, so AP
                    ' aging gets no extra street-name sort entry.
                    mARCols.Add(New URDCol("Total", "Total", 9, True, ColumnTypes.APAgingTotal, Nothing))
                ' The four summary AR aging types, ARAging, ARAgingByLotNumber, ARAgingByName and
                ' ARAgingByLastName, set the same controls: the prior-owner panel with grouping,
                ' the standard options panel and the posting-code summary checkbox.
                Case Enums.ReportTypes.ARAging
                    Me.pnlPriorOwner.Visible = True
                    bPriorOwners = True
                    Me.pnlStandardOptions.Visible = True
                    Me.chkShowPostingCodeSummary.Visible = True
                    mARCols = New ArrayList
                    ' Each Case block is its own scope in Visual Basic, so every case can declare
                    ' its own iRowCount, iCount or iNextSlot starting from 0 without clashing with
                    ' the others.
                    Dim iRowCount As Integer = 0
                    ' The running counter gives the AR aging columns the numbers 0 to 17 in add
                    ' order, with GroupCode at 16 and GroupName at 17. Inserting a column in the
                    ' middle shifts every later number.
                    mARCols.Add(New URDCol("UnitNumber", "Unit", iRowCount, True, ColumnTypes.ARAgingUnitNumber, Nothing))
                    iRowCount += 1
                    ' Both texts here are exactly Account Number. Whichever of them is stored as
                    ' DisplayName, this column becomes the default entry of cmbPriorOwner for
                    ' these types.
                    mARCols.Add(New URDCol("Account Number", "Account Number", iRowCount, True, ColumnTypes.ARAgingAccountNumber, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Name", "Name", iRowCount, True, ColumnTypes.ARAgingDisplayName, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Status", "Status", iRowCount, True, ColumnTypes.ARAgingStatus1, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Transaction Account", "Account", iRowCount, True, ColumnTypes.ARAgingTransactionAccount, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Total Due", "Total Due", iRowCount, True, ColumnTypes.ARAgingTotalDue, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Current", "Current", iRowCount, True, ColumnTypes.ARAgingCurrentDue, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("30 days", "30 days", iRowCount, True, ColumnTypes.ARAging30day, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("60 days", "60 days", iRowCount, True, ColumnTypes.ARAging60day, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("90 days", "90 days", iRowCount, True, ColumnTypes.ARAging90day, Nothing))
                    iRowCount += 1
                    ' Its type is ARAgingUnitAddressOriginal, so this column also produces the
                    ' extra sort entry for ordering by street name first. It is the only column in
                    ' the summary AR aging lists that does.
                    mARCols.Add(New URDCol("Unit Address", "Unit Address", iRowCount, True, ColumnTypes.ARAgingUnitAddressOriginal, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("LastName1", "Last Name", iRowCount, True, ColumnTypes.ARAgingLastName1, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("LastPaymentDate", "Last Payment Date", iRowCount, True, ColumnTypes.ARAgingLastPaymentDate, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("LastPaymentAmount", "Last Payment Amount", iRowCount, True, ColumnTypes.ARAgingLastPaymentAmount, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("FirstName1", "First Name", iRowCount, True, ColumnTypes.ARAgingFirstName1, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("AlternateStatus", "Alt Status", iRowCount, True, ColumnTypes.ARAgingAlternateStatus, Nothing))
                    iRowCount += 1
                    ' GroupCode and GroupName use the shared types GroupCode and GroupName rather
                    ' than AR-aging-specific ones. They are the two columns in this list created
                    ' with False.
                    mARCols.Add(New URDCol("GroupCode", "Group Code", iRowCount, False, ColumnTypes.GroupCode, Nothing))
                    iRowCount += 1
                    ' GroupName is the last Add and has no increment after it, so iRowCount ends
                    ' at 17, the number of the last column.
                    mARCols.Add(New URDCol("GroupName", "Group Name", iRowCount, False, ColumnTypes.GroupName, Nothing))
                ' Builds the same column list as ARAging, column for column.
                Case Enums.ReportTypes.ARAgingByLotNumber
                    Me.pnlPriorOwner.Visible = True
                    bPriorOwners = True
                    Me.pnlStandardOptions.Visible = True
                    Me.chkShowPostingCodeSummary.Visible = True
                    mARCols = New ArrayList
                    Dim iRowCount As Integer = 0
                    ' The column types and numbers match ARAging, so the two restore passes treat
                    ' a saved column list the same way under either type.
                    mARCols.Add(New URDCol("UnitNumber", "Unit", iRowCount, True, ColumnTypes.ARAgingUnitNumber, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Account Number", "Account Number", iRowCount, True, ColumnTypes.ARAgingAccountNumber, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Name", "Name", iRowCount, True, ColumnTypes.ARAgingDisplayName, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Status", "Status", iRowCount, True, ColumnTypes.ARAgingStatus1, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Transaction Account", "Account", iRowCount, True, ColumnTypes.ARAgingTransactionAccount, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Total Due", "Total Due", iRowCount, True, ColumnTypes.ARAgingTotalDue, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Current", "Current", iRowCount, True, ColumnTypes.ARAgingCurrentDue, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("30 days", "30 days", iRowCount, True, ColumnTypes.ARAging30day, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("60 days", "60 days", iRowCount, True, ColumnTypes.ARAging60day, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("90 days", "90 days", iRowCount, True, ColumnTypes.ARAging90day, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Unit Address", "Unit Address", iRowCount, True, ColumnTypes.ARAgingUnitAddressOriginal, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("LastName1", "Last Name", iRowCount, True, ColumnTypes.ARAgingLastName1, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("LastPaymentDate", "Last Payment Date", iRowCount, True, ColumnTypes.ARAgingLastPaymentDate, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("LastPaymentAmount", "Last Payment Amount", iRowCount, True, ColumnTypes.ARAgingLastPaymentAmount, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("FirstName1", "First Name", iRowCount, True, ColumnTypes.ARAgingFirstName1, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("AlternateStatus", "Alt Status", iRowCount, True, ColumnTypes.ARAgingAlternateStatus, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("GroupCode", "Group Code", iRowCount, False, ColumnTypes.GroupCode, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("GroupName", "Group Name", iRowCount, False, ColumnTypes.GroupName, Nothing))
                ' ARAgingByName repeats the ARAging case. A change made to one of these four lists
                ' does not reach the other three.
                Case Enums.ReportTypes.ARAgingByName
                    Me.pnlPriorOwner.Visible = True
                    bPriorOwners = True
                    Me.pnlStandardOptions.Visible = True
                    Me.chkShowPostingCodeSummary.Visible = True
                    mARCols = New ArrayList
                    Dim iRowCount As Integer = 0
                    mARCols.Add(New URDCol("UnitNumber", "Unit", iRowCount, True, ColumnTypes.ARAgingUnitNumber, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Account Number", "Account Number", iRowCount, True, ColumnTypes.ARAgingAccountNumber, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Name", "Name", iRowCount, True, ColumnTypes.ARAgingDisplayName, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Status", "Status", iRowCount, True, ColumnTypes.ARAgingStatus1, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Transaction Account", "Account", iRowCount, True, ColumnTypes.ARAgingTransactionAccount, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Total Due", "Total Due", iRowCount, True, ColumnTypes.ARAgingTotalDue, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Current", "Current", iRowCount, True, ColumnTypes.ARAgingCurrentDue, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("30 days", "30 days", iRowCount, True, ColumnTypes.ARAging30day, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("60 days", "60 days", iRowCount, True, ColumnTypes.ARAging60day, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("90 days", "90 days", iRowCount, True, ColumnTypes.ARAging90day, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Unit Address", "Unit Address", iRowCount, True, ColumnTypes.ARAgingUnitAddressOriginal, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("LastName1", "Last Name", iRowCount, True, ColumnTypes.ARAgingLastName1, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("LastPaymentDate", "Last Payment Date", iRowCount, True, ColumnTypes.ARAgingLastPaymentDate, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("LastPaymentAmount", "Last Payment Amount", iRowCount, True, ColumnTypes.ARAgingLastPaymentAmount, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("FirstName1", "First Name", iRowCount, True, ColumnTypes.ARAgingFirstName1, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("AlternateStatus", "Alt Status", iRowCount, True, ColumnTypes.ARAgingAlternateStatus, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("GroupCode", "Group Code", iRowCount, False, ColumnTypes.GroupCode, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("GroupName", "Group Name", iRowCount, False, ColumnTypes.GroupName, Nothing))
                ' ARAgingByLastName is one more copy of the ARAging list and options, with only
                ' the Case label different.
                Case Enums.ReportTypes.ARAgingByLastName
                    Me.pnlPriorOwner.Visible = True
                    bPriorOwners = True
                    Me.pnlStandardOptions.Visible = True
                    Me.chkShowPostingCodeSummary.Visible = True
                    mARCols = New ArrayList
                    Dim iRowCount As Integer = 0
                    mARCols.Add(New URDCol("UnitNumber", "Unit", iRowCount, True, ColumnTypes.ARAgingUnitNumber, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Account Number", "Account Number", iRowCount, True, ColumnTypes.ARAgingAccountNumber, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Name", "Name", iRowCount, True, ColumnTypes.ARAgingDisplayName, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Status", "Status", iRowCount, True, ColumnTypes.ARAgingStatus1, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Transaction Account", "Account", iRowCount, True, ColumnTypes.ARAgingTransactionAccount, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Total Due", "Total Due", iRowCount, True, ColumnTypes.ARAgingTotalDue, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Current", "Current", iRowCount, True, ColumnTypes.ARAgingCurrentDue, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("30 days", "30 days", iRowCount, True, ColumnTypes.ARAging30day, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("60 days", "60 days", iRowCount, True, ColumnTypes.ARAging60day, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("90 days", "90 days", iRowCount, True, ColumnTypes.ARAging90day, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Unit Address", "Unit Address", iRowCount, True, ColumnTypes.ARAgingUnitAddressOriginal, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("LastName1", "Last Name", iRowCount, True, ColumnTypes.ARAgingLastName1, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("LastPaymentDate", "Last Payment Date", iRowCount, True, ColumnTypes.ARAgingLastPaymentDate, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("LastPaymentAmount", "Last Payment Amount", iRowCount, True, ColumnTypes.ARAgingLastPaymentAmount, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("FirstName1", "First Name", iRowCount, True, ColumnTypes.ARAgingFirstName1, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("AlternateStatus", "Alt Status", iRowCount, True, ColumnTypes.ARAgingAlternateStatus, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("GroupCode", "Group Code", iRowCount, False, ColumnTypes.GroupCode, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("GroupName", "Group Name", iRowCount, False, ColumnTypes.GroupName, Nothing))
                ' This type has no prior-owner grouping and hides both owner checkboxes. Its
                ' columns use the ARTrans column types.
                Case Enums.ReportTypes.ARAgingbyPCPrep
                    ' ARAgingbyPCPrep sets neither pnlPriorOwner nor bPriorOwners, so
                    ' cmbPriorOwner is emptied below. Its seven columns take the numbers 0 to 6
                    ' from iRowCount.
                    Me.pnlStandardOptions.Visible = True
                    Me.chkCurrentOwners.Visible = False
                    Me.chkPriorOwners.Visible = False
                    Dim iRowCount As Integer = 0
                    mARCols = New ArrayList
                    ' The ARTrans types include none of the three unit-address types, so the
                    ' Address column here adds no extra street-name sort entry.
                    mARCols.Add(New URDCol("Account Number", "Account Number", iRowCount, True, ColumnTypes.ARTransAccountNumber, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Address", "Address", iRowCount, True, ColumnTypes.ARTransAddress, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Amount", "Amount", iRowCount, True, ColumnTypes.ARTransAmount, Nothing))
                    iRowCount += 1
                    ' Lot Number and Unit Number are the two columns in this list created with
                    ' False; the other five use True.
                    mARCols.Add(New URDCol("Lot Number", "Lot Number", iRowCount, False, ColumnTypes.ARTransLotNumber, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Name", "Name", iRowCount, True, ColumnTypes.ARTransName, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Posting Date", "Posting Date", iRowCount, True, ColumnTypes.ARTransPostingDate, Nothing))
                    iRowCount += 1
                    mARCols.Add(New URDCol("Unit Number", "Unit Number", iRowCount, False, ColumnTypes.ARTransUnitNumber, Nothing))
                ' The detail variants number their fixed columns 0 to 12 directly and then
                ' continue the counter from 12. That gives PostingCode 13, GroupCode 14 and
                ' GroupName 15.
                Case Enums.ReportTypes.ARAgingDetail, Enums.ReportTypes.ARAgingDetailBySingleCC
                    ' ARAgingDetail and ARAgingDetailBySingleCC share one Case and therefore one
                    ' column list. Both show the standard options panel, the prior-owner panel and
                    ' the posting-code summary checkbox.
                    Me.pnlStandardOptions.Visible = True
                    Me.pnlPriorOwner.Visible = True
                    bPriorOwners = True
                    Me.chkShowPostingCodeSummary.Visible = False
                    Me.chkShowPostingCodeSummary.Visible = True
                    mARCols = New ArrayList()
                    ' The fixed columns carry the literal numbers 0 to 12. Unit, Account Number,
                    ' Total Due, Current and the three aging buckets are created with True; the
                    ' other six use False.
                    mARCols.Add(New URDCol("UnitNumber", "Unit", 0, True, ColumnTypes.ARAgingDetailUnitNumber, Nothing))
                    ' Both texts are exactly Account Number, so this column is the default entry
                    ' of cmbPriorOwner for the detail types.
                    mARCols.Add(New URDCol("Account Number", "Account Number", 1, True, ColumnTypes.ARAgingDetailAccountNumber, Nothing))
                    mARCols.Add(New URDCol("Name", "Name", 2, False, ColumnTypes.ARAgingDetailDisplayName, Nothing))
                    mARCols.Add(New URDCol("Total Due", "Total Due", 3, True, ColumnTypes.ARAgingDetailTotalDue, Nothing))
                    mARCols.Add(New URDCol("Current", "Current", 4, True, ColumnTypes.ARAgingDetailCurrentDue, Nothing))
                    mARCols.Add(New URDCol("30 days", "30 days", 5, True, ColumnTypes.ARAgingDetail30day, Nothing))
                    mARCols.Add(New URDCol("60 days", "60 days", 6, True, ColumnTypes.ARAgingDetail60day, Nothing))
                    mARCols.Add(New URDCol("90 days", "90 days", 7, True, ColumnTypes.ARAgingDetail90day, Nothing))
                    ' ARAgingDetailUnitAddress is one of the three types that add the extra
                    ' street-name sort entry, so this column gives two entries in cmbSortOrder.
                    mARCols.Add(New URDCol("Unit Address", "Unit Address", 8, False, ColumnTypes.ARAgingDetailUnitAddress, Nothing))

                    mARCols.Add(New URDCol("LastName1", "Last Name", 9, False, ColumnTypes.ARAgingDetailLastName1, Nothing))
                    mARCols.Add(New URDCol("FirstName1", "First Name", 10, False, ColumnTypes.ARAgingDetailFirstName1, Nothing))
                    mARCols.Add(New URDCol("Status", "Status", 11, False, ColumnTypes.ARAgingDetailDelinquencyStatus, Nothing))
                    mARCols.Add(New URDCol("AlternateStatus", "Alt Status", 12, False, ColumnTypes.ARAgingDetailAlternateStatus, Nothing))
                    ' The starting value must equal the last literal number above. If another
                    ' fixed column were given 13, this start would have to become 13 as well, or
                    ' two columns would share a number.
                    Dim iNextSlot As Integer = 12
                    iNextSlot += 1
                    ' ARAgingDetailBySingleCC shares this list but is not one of the BaseTypes
                    ' tested when the posting-code entry is dropped from the sort box. For a
                    ' definition with that BaseType, the posting code stays sortable.
                    mARCols.Add(New URDCol("PostingCode", "Posting Code", iNextSlot, False, ColumnTypes.ARAgingDetailPostingCode, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("GroupCode", "Group Code", iNextSlot, False, ColumnTypes.GroupCode, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("GroupName", "Group Name", iNextSlot, False, ColumnTypes.GroupName, Nothing))
                ' ARAgingDetailbyStreetName builds the ARAgingDetail list again with the same
                ' column types, so the restore passes treat a saved list alike under both.
                Case Enums.ReportTypes.ARAgingDetailbyStreetName
                    Me.pnlStandardOptions.Visible = True
                    Me.pnlPriorOwner.Visible = True
                    bPriorOwners = True
                    Me.chkShowPostingCodeSummary.Visible = False
                    Me.chkShowPostingCodeSummary.Visible = True
                    mARCols = New ArrayList()
                    mARCols.Add(New URDCol("UnitNumber", "Unit", 0, True, ColumnTypes.ARAgingDetailUnitNumber, Nothing))
                    mARCols.Add(New URDCol("Account Number", "Account Number", 1, True, ColumnTypes.ARAgingDetailAccountNumber, Nothing))
                    mARCols.Add(New URDCol("Name", "Name", 2, False, ColumnTypes.ARAgingDetailDisplayName, Nothing))
                    mARCols.Add(New URDCol("Total Due", "Total Due", 3, True, ColumnTypes.ARAgingDetailTotalDue, Nothing))
                    mARCols.Add(New URDCol("Current", "Current", 4, True, ColumnTypes.ARAgingDetailCurrentDue, Nothing))
                    mARCols.Add(New URDCol("30 days", "30 days", 5, True, ColumnTypes.ARAgingDetail30day, Nothing))
                    mARCols.Add(New URDCol("60 days", "60 days", 6, True, ColumnTypes.ARAgingDetail60day, Nothing))
                    mARCols.Add(New URDCol("90 days", "90 days", 7, True, ColumnTypes.ARAgingDetail90day, Nothing))
                    mARCols.Add(New URDCol("Unit Address", "Unit Address", 8, False, ColumnTypes.ARAgingDetailUnitAddress, Nothing))

                    mARCols.Add(New URDCol("LastName1", "Last Name", 9, False, ColumnTypes.ARAgingDetailLastName1, Nothing))
                    mARCols.Add(New URDCol("FirstName1", "First Name", 10, False, ColumnTypes.ARAgingDetailFirstName1, Nothing))
                    mARCols.Add(New URDCol("Status", "Status", 11, False, ColumnTypes.ARAgingDetailDelinquencyStatus, Nothing))
                    mARCols.Add(New URDCol("AlternateStatus", "Alt Status", 12, False, ColumnTypes.ARAgingDetailAlternateStatus, Nothing))
                    Dim iNextSlot As Integer = 12
                    iNextSlot += 1
                    mARCols.Add(New URDCol("PostingCode", "Posting Code", iNextSlot, False, ColumnTypes.ARAgingDetailPostingCode, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("GroupCode", "Group Code", iNextSlot, False, ColumnTypes.GroupCode, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("GroupName", "Group Name", iNextSlot, False, ColumnTypes.GroupName, Nothing))
                ' The by-lot-number variants use ARAgingDetailTAcctAccountNumber and
                ' ARAgingDetailTAcctDisplayName for the account and name columns. Saved settings
                ' for the plain ARAgingDetail types therefore do not carry over to these two
                ' columns.
                Case Enums.ReportTypes.ARAgingDetailbyLotNumber
                    Me.pnlStandardOptions.Visible = True
                    Me.pnlPriorOwner.Visible = True
                    bPriorOwners = True
                    Me.chkShowPostingCodeSummary.Visible = False
                    Me.chkShowPostingCodeSummary.Visible = True
                    mARCols = New ArrayList()
                    mARCols.Add(New URDCol("UnitNumber", "Unit", 0, True, ColumnTypes.ARAgingDetailUnitNumber, Nothing))
                    ' The ColumnType differs from the plain detail types, but the cmbPriorOwner
                    ' default is chosen by the text Account Number, not by type. So this column is
                    ' still the default there.
                    mARCols.Add(New URDCol("Account Number", "Account Number", 1, True, ColumnTypes.ARAgingDetailTAcctAccountNumber, Nothing))
                    mARCols.Add(New URDCol("Name", "Name", 2, False, ColumnTypes.ARAgingDetailTAcctDisplayName, Nothing))
                    mARCols.Add(New URDCol("Total Due", "Total Due", 3, True, ColumnTypes.ARAgingDetailTotalDue, Nothing))
                    mARCols.Add(New URDCol("Current", "Current", 4, True, ColumnTypes.ARAgingDetailCurrentDue, Nothing))
                    mARCols.Add(New URDCol("30 days", "30 days", 5, True, ColumnTypes.ARAgingDetail30day, Nothing))
                    mARCols.Add(New URDCol("60 days", "60 days", 6, True, ColumnTypes.ARAgingDetail60day, Nothing))
                    mARCols.Add(New URDCol("90 days", "90 days", 7, True, ColumnTypes.ARAgingDetail90day, Nothing))
                    mARCols.Add(New URDCol("Unit Address", "Unit Address", 8, False, ColumnTypes.ARAgingDetailUnitAddress, Nothing))

                    mARCols.Add(New URDCol("LastName1", "Last Name", 9, False, ColumnTypes.ARAgingDetailLastName1, Nothing))
                    mARCols.Add(New URDCol("FirstName1", "First Name", 10, False, ColumnTypes.ARAgingDetailFirstName1, Nothing))
                    mARCols.Add(New URDCol("Status", "Status", 11, False, ColumnTypes.ARAgingDetailDelinquencyStatus, Nothing))
                    mARCols.Add(New URDCol("AlternateStatus", "Alt Status", 12, False, ColumnTypes.ARAgingDetailAlternateStatus, Nothing))
                    Dim iNextSlot As Integer = 12
                    iNextSlot += 1
                    mARCols.Add(New URDCol("PostingCode", "Posting Code", iNextSlot, False, ColumnTypes.ARAgingDetailPostingCode, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("GroupCode", "Group Code", iNextSlot, False, ColumnTypes.GroupCode, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("GroupName", "Group Name", iNextSlot, False, ColumnTypes.GroupName, Nothing))
                ' This case is identical to ARAgingDetailbyLotNumber, TAcct column types included.
                Case Enums.ReportTypes.ARAgingDetailbyLotNumberTransAcct
                    Me.pnlStandardOptions.Visible = True
                    Me.pnlPriorOwner.Visible = True
                    bPriorOwners = True
                    Me.chkShowPostingCodeSummary.Visible = False
                    Me.chkShowPostingCodeSummary.Visible = True
                    mARCols = New ArrayList()
                    mARCols.Add(New URDCol("UnitNumber", "Unit", 0, True, ColumnTypes.ARAgingDetailUnitNumber, Nothing))
                    mARCols.Add(New URDCol("Account Number", "Account Number", 1, True, ColumnTypes.ARAgingDetailTAcctAccountNumber, Nothing))
                    mARCols.Add(New URDCol("Name", "Name", 2, False, ColumnTypes.ARAgingDetailTAcctDisplayName, Nothing))
                    mARCols.Add(New URDCol("Total Due", "Total Due", 3, True, ColumnTypes.ARAgingDetailTotalDue, Nothing))
                    mARCols.Add(New URDCol("Current", "Current", 4, True, ColumnTypes.ARAgingDetailCurrentDue, Nothing))
                    mARCols.Add(New URDCol("30 days", "30 days", 5, True, ColumnTypes.ARAgingDetail30day, Nothing))
                    mARCols.Add(New URDCol("60 days", "60 days", 6, True, ColumnTypes.ARAgingDetail60day, Nothing))
                    mARCols.Add(New URDCol("90 days", "90 days", 7, True, ColumnTypes.ARAgingDetail90day, Nothing))
                    mARCols.Add(New URDCol("Unit Address", "Unit Address", 8, False, ColumnTypes.ARAgingDetailUnitAddress, Nothing))

                    mARCols.Add(New URDCol("LastName1", "Last Name", 9, False, ColumnTypes.ARAgingDetailLastName1, Nothing))
                    mARCols.Add(New URDCol("FirstName1", "First Name", 10, False, ColumnTypes.ARAgingDetailFirstName1, Nothing))
                    mARCols.Add(New URDCol("Status", "Status", 11, False, ColumnTypes.ARAgingDetailDelinquencyStatus, Nothing))
                    mARCols.Add(New URDCol("AlternateStatus", "Alt Status", 12, False, ColumnTypes.ARAgingDetailAlternateStatus, Nothing))
                    Dim iNextSlot As Integer = 12
                    iNextSlot += 1
                    mARCols.Add(New URDCol("PostingCode", "Posting Code", iNextSlot, False, ColumnTypes.ARAgingDetailPostingCode, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("GroupCode", "Group Code", iNextSlot, False, ColumnTypes.GroupCode, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("GroupName", "Group Name", iNextSlot, False, ColumnTypes.GroupName, Nothing))
                ' The by-PC variant has its own ARAgingDetailbyPC column types and no posting-code
                ' column. GroupCode and GroupName get 13 and 14.
                Case Enums.ReportTypes.ARAgingDetailbyPC
                    Me.pnlPriorOwner.Visible = True
                    bPriorOwners = True
                    Me.pnlStandardOptions.Visible = True
                    Me.chkShowPostingCodeSummary.Visible = False
                    Me.chkShowPostingCodeSummary.Visible = True
                    mARCols = New ArrayList()
                    ' Every fixed column here uses a byPC-specific type, so none of them matches a
                    ' saved column from the other detail variants. Only GroupCode and GroupName
                    ' use the shared types.
                    mARCols.Add(New URDCol("UnitNumber", "Unit", 0, True, ColumnTypes.ARAgingDetailbyPCUnitNumber, Nothing))
                    mARCols.Add(New URDCol("Account Number", "Account Number", 1, True, ColumnTypes.ARAgingDetailbyPCAccountNumber, Nothing))
                    mARCols.Add(New URDCol("Name", "Name", 2, False, ColumnTypes.ARAgingDetailbyPCDisplayName, Nothing))
                    mARCols.Add(New URDCol("Total Due", "Total Due", 3, True, ColumnTypes.ARAgingDetailbyPCTotalDue, Nothing))
                    mARCols.Add(New URDCol("Current", "Current", 4, True, ColumnTypes.ARAgingDetailbyPCCurrentDue, Nothing))
                    mARCols.Add(New URDCol("30 days", "30 days", 5, True, ColumnTypes.ARAgingDetailbyPC30day, Nothing))
                    mARCols.Add(New URDCol("60 days", "60 days", 6, True, ColumnTypes.ARAgingDetailbyPC60day, Nothing))
                    mARCols.Add(New URDCol("90 days", "90 days", 7, True, ColumnTypes.ARAgingDetailbyPC90day, Nothing))
                    ' ARAgingDetailbyPCUnitAddress is one of the three types that add the extra
                    ' street-name sort entry.
                    mARCols.Add(New URDCol("Unit Address", "Unit Address", 8, False, ColumnTypes.ARAgingDetailbyPCUnitAddress, Nothing))
                    mARCols.Add(New URDCol("LastName1", "Last Name", 9, False, ColumnTypes.ARAgingDetailbyPCLastName1, Nothing))
                    mARCols.Add(New URDCol("FirstName1", "First Name", 10, False, ColumnTypes.ARAgingDetailbyPCFirstName1, Nothing))
                    mARCols.Add(New URDCol("Status", "Status", 11, False, ColumnTypes.ARAgingDetailbyPCDelinquencyStatus, Nothing))
                    mARCols.Add(New URDCol("AlternateStatus", "Alt Status", 12, False, ColumnTypes.ARAgingDetailbyPCAlternateStatus, Nothing))
                    ' In the other detail cases GroupCode and GroupName get 14 and 15. With no
                    ' PostingCode column between, they move down by one here.
                    Dim iNextSlot As Integer = 12
                    iNextSlot += 1
                    mARCols.Add(New URDCol("GroupCode", "Group Code", iNextSlot, False, ColumnTypes.GroupCode, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("GroupName", "Group Name", iNextSlot, False, ColumnTypes.GroupName, Nothing))
                ' Only BalanceSheet shows pnlBalSheetColumns. BalanceSheetAmendment and
                ' ClassicBalanceSheet build the same four columns without it. All four columns get
                ' the number 0.
                Case Enums.ReportTypes.BalanceSheet
                    ' The balance sheet types show the zero-balance and retained-earnings split
                    ' options. They leave pnlPriorOwner hidden and bPriorOwners False, so
                    ' cmbPriorOwner is emptied.
                    Me.chkHideZeroBal.Visible = True
                    Me.chkSplitOutREAccount.Visible = True
                    mARCols = New ArrayList
                    ' All three balance sheet cases use these four column types, so a saved list
                    ' restores alike under any of them.
                    mARCols.Add(New URDCol("Account Categories", "Account Categories", 0, True, ColumnTypes.BalShtCategories, Nothing))
                    mARCols.Add(New URDCol("Accounts", "Accounts", 0, True, ColumnTypes.BalShtAccounts, Nothing))
                    mARCols.Add(New URDCol("Account Balances", "Account Balances", 0, True, ColumnTypes.BalShtAccountBalances, Nothing))
                    mARCols.Add(New URDCol("Totals", "Totals", 0, True, ColumnTypes.BalShtSectionTotal, Nothing))

                    Me.pnlBalSheetColumns.Visible = True
                Case Enums.ReportTypes.BalanceSheetAmendment
                    Me.chkHideZeroBal.Visible = True
                    Me.chkSplitOutREAccount.Visible = True
                    mARCols = New ArrayList
                    mARCols.Add(New URDCol("Account Categories", "Account Categories", 0, True, ColumnTypes.BalShtCategories, Nothing))
                    mARCols.Add(New URDCol("Accounts", "Accounts", 0, True, ColumnTypes.BalShtAccounts, Nothing))
                    mARCols.Add(New URDCol("Account Balances", "Account Balances", 0, True, ColumnTypes.BalShtAccountBalances, Nothing))
                    mARCols.Add(New URDCol("Totals", "Totals", 0, True, ColumnTypes.BalShtSectionTotal, Nothing))

                Case Enums.ReportTypes.ClassicBalanceSheet
                    Me.chkHideZeroBal.Visible = True
                    Me.chkSplitOutREAccount.Visible = True
                    mARCols = New ArrayList
                    mARCols.Add(New URDCol("Account Categories", "Account Categories", 0, True, ColumnTypes.BalShtCategories, Nothing))
                    mARCols.Add(New URDCol("Accounts", "Accounts", 0, True, ColumnTypes.BalShtAccounts, Nothing))
                    mARCols.Add(New URDCol("Account Balances", "Account Balances", 0, True, ColumnTypes.BalShtAccountBalances, Nothing))
                    mARCols.Add(New URDCol("Totals", "Totals", 0, True, ColumnTypes.BalShtSectionTotal, Nothing))
                ' The income statement hides the standard options panel; its columns are numbered
                ' 1, 2 and 4.
                Case Enums.ReportTypes.IncomeStatement
                    ' IncomeStatement shows no optional checkbox or panel and leaves bPriorOwners
                    ' False, so cmbPriorOwner is emptied below.
                    Me.pnlStandardOptions.Visible = False
                    mARCols = New ArrayList
                    ' None of the three column types is excluded from the sort box or is a
                    ' unit-address type. Each column therefore gives exactly one sort entry.
                    mARCols.Add(New URDCol("IncomeAccounts", "Accounts", 1, True, ColumnTypes.IncomeAccounts, Nothing))
                    mARCols.Add(New URDCol("IncomePeriods", "Income Periods", 2, True, ColumnTypes.IncomePeriods, Nothing))
                    mARCols.Add(New URDCol("IncomeYTD", "Income YTD", 4, True, ColumnTypes.IncomeYTD, Nothing))
                ' Homeowner builds an empty list, so the grid and the sort box end up empty and
                ' the prior-owner box is cleared.
                Case Enums.ReportTypes.Homeowner
                    ' Blank columns saved in mURD are still recreated further down for Homeowner,
                    ' because that step reads mURD.URDColumns1 rather than mARCols.
                    Me.pnlStandardOptions.Visible = False
                    Me.pnlPriorOwner.Visible = False
                    Me.chkPriorOwners.Visible = False
                    Me.chkCurrentOwners.Visible = False
                    ' mARCols becomes an empty list rather than Nothing. The For Each loops
                    ' further down therefore run zero times instead of throwing
                    ' NullReferenceException.
                    mARCols = New ArrayList
                ' An ID of 171 gets the same empty layout as Homeowner.
                Case 171
                    Me.pnlStandardOptions.Visible = False
                    Me.pnlPriorOwner.Visible = False
                    Me.chkPriorOwners.Visible = False
                    Me.chkCurrentOwners.Visible = False
                    mARCols = New ArrayList
                ' HomeownerStreet fixed columns use the numbers 0 to 24, skipping 6 and 14; the
                ' custom fields loaded below start at 28.
                Case Enums.ReportTypes.HomeownerStreet
                    ' HomeownerStreet leaves pnlPriorOwner hidden and bPriorOwners False, so
                    ' cmbPriorOwner is emptied. It hides both owner checkboxes but keeps the
                    ' standard options panel from the reset.
                    mARCols = New ArrayList()

                    Me.chkCurrentOwners.Visible = False
                    Me.chkPriorOwners.Visible = False

                    ' The fixed columns use the Unit column types. UnitAnnexationDate and
                    ' UnitNextDuesAmount below are also created by the Unit and UnitNoTransaction
                    ' cases.
                    mARCols.Add(New URDCol("Address1", "Address 1", 0, True,
                                           ColumnTypes.UnitAddress1, Nothing))
                    mARCols.Add(New URDCol("Address2", "Address 2", 1, True,
                                           ColumnTypes.UnitAddress2, Nothing))
                    mARCols.Add(New URDCol("City", "City", 2, True,
                                           ColumnTypes.UnitCity, Nothing))
                    mARCols.Add(New URDCol("State", "State", 3, True,
                                           ColumnTypes.UnitState, Nothing))
                    mARCols.Add(New URDCol("ZipCode", "ZipCode", 4, True,
                                           ColumnTypes.UnitZipCode, Nothing))
                    mARCols.Add(New URDCol("Country", "Country", 5, True,
                                           ColumnTypes.UnitCountry, Nothing))

                    mARCols.Add(New URDCol("Block", "Block", 7, False,
                                           ColumnTypes.UnitBlock, Nothing))
                    mARCols.Add(New URDCol("LotNumber", "Lot #", 8, True,
                                           ColumnTypes.UnitLotNumber, Nothing))
                    mARCols.Add(New URDCol("UnitNumber", "Unit #", 9, True,
                                           ColumnTypes.UnitNumber, Nothing))
                    mARCols.Add(New URDCol("FilingNumber", "Filing #", 10, False,
                                           ColumnTypes.UnitFilingNumber, Nothing))
                    mARCols.Add(New URDCol("DistrictNumber", "District #", 11, False,
                                           ColumnTypes.UnitDistrictNumber, Nothing))
                    mARCols.Add(New URDCol("ParcelNumber", "Parcel #", 12, False,
                                           ColumnTypes.UnitParcelNumber, Nothing))
                    mARCols.Add(New URDCol("BillableSQFT", "Billable SQFT", 13, False,
                                           ColumnTypes.UnitBillableSQFT, Nothing))
                    mARCols.Add(New URDCol("DriveOrder", "Drive Order", 15, False,
                                           ColumnTypes.UnitDriveOrder, Nothing))
                    mARCols.Add(New URDCol("NextDuesAmount", "Next Dues", 16, False,
                                           ColumnTypes.UnitNextDuesAmount, Nothing))
                    mARCols.Add(New URDCol("ParkingSpaces", "Parking Spaces", 17, False,
                                           ColumnTypes.UnitParkingSpaces, Nothing))
                    mARCols.Add(New URDCol("RequiredWorkingCapital", "Req'd Working Cap", 18, False,
                                           ColumnTypes.UnitRequiredWorkingCapital, Nothing))
                    mARCols.Add(New URDCol("WorkingCapitalBalance", "Working Cap Balance", 19, False,
                                           ColumnTypes.UnitWorkingCapitalBalance, Nothing))
                    mARCols.Add(New URDCol("AnnexDate", "Annex Date", 20, False,
                                           ColumnTypes.UnitAnnexationDate, Nothing))
                    mARCols.Add(New URDCol("Vacant", "Vacant", 21, False,
                                           ColumnTypes.UnitVacant, Nothing))
                    mARCols.Add(New URDCol("VacancyChangeDate", "Vacancy Change Date", 22, False,
                                           ColumnTypes.UnitVacantDateChanged, Nothing))
                    mARCols.Add(New URDCol("IsHOARental", "Rental Property", 23, False,
                                           ColumnTypes.UnitHOARental, Nothing))
                    mARCols.Add(New URDCol("PrimaryOwner", "Primary Owner", 24, False,
                                           ColumnTypes.UnitPrimaryOwner, Nothing))

                    ' A new DataSet is made on each selection, so tables from an earlier fill are
                    ' never read again here.
                    Dim dsCustomFields As DataSet = New DataSet
                    Dim sMsg As String = ""
                    ' Custom-field columns are numbered from 28 upward in the order the procedure
                    ' returns them; three rows give 28, 29 and 30. Every row becomes a column,
                    ' with no check for a repeated CFTypeID.
                    Dim iColoumCount As Integer = 28
                    ' If the query fails, the message is shown and the type keeps only its fixed
                    ' columns. A successful fill must produce a table named CFTypes, because
                    ' Tables returns Nothing for an unknown name.
                    If Not Globals.DT.SelectFill("EXEC [LoadUnitUnitAccountContactCustomFields] ",
                                                 "CFTypes", dsCustomFields, sMsg) Then
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Else
                        For Each oRow As DataRow In dsCustomFields.Tables("CFTypes").Rows
                            ' Both names come from CFDisplayName, and the CFTypeID goes into the
                            ' Tag. These columns use UnitCF, which the restore passes below match
                            ' on ColumnType alone.
                            Dim drCol As URDCol = New URDCol(xNullFunctions.sNull(oRow("CFDisplayName"), 0, True),
                                                             xNullFunctions.sNull(oRow("CFDisplayName"), 0, True),
                                                             iColoumCount, True, ColumnTypes.UnitCF, xNullFunctions.iNull(oRow("CFTypeID"), 0, True))
                            ' UnitCF is not one of the types dropped from the sort box, so each
                            ' custom field here also becomes a sort entry. The HomeOwnerCF columns
                            ' of Unit and Homeowner_Contact do not.
                            mARCols.Add(drCol)
                            iColoumCount += 1
                        Next
                    End If
                ' Unit shows the vacancy, homeowner-override, trust-account and prior-owner
                ' controls. Fixed columns take 0 to 38, then come the billing parameters, more
                ' fixed columns and the custom fields. PreferredLanguage is always last.
                Case Enums.ReportTypes.Unit
                    mARCols = New ArrayList()

                    Me.chkIncludeVacant.Visible = True
                    Me.chkHomeownerOverride.Visible = True
                    Me.pnlPriorOwner.Visible = True
                    bPriorOwners = True
                    Me.chkIncludeTAccts.Visible = True

                    ' iCount is the single counter for the whole Unit list. It runs through the
                    ' fixed columns, the billing parameters, the later fixed columns and the
                    ' custom fields, so most numbers depend on how many rows both queries return.
                    Dim iCount As Integer = 0
                    mARCols.Add(New URDCol("GroupName", "Group Name", iCount, True,
                                           ColumnTypes.HomeownerGroupName, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("AccountNumber", "Account #", iCount, True,
                                           ColumnTypes.HomeownerUnitAccountNumber, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("PriorAccountNumber", "Prior Account #", iCount, False,
                                           ColumnTypes.HomeownerPriorAccountNumber, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("LotNumber", "Lot Number", iCount, True,
                                           ColumnTypes.HomeownerLotNumber, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("Address1", "Address1", iCount, True,
                                           ColumnTypes.HomeownerLotAddress1, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("Address2", "Address2", iCount, True,
                                           ColumnTypes.HomeownerLotAddress2, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("UnitNumber", "Unit Number", iCount, True,
                                           ColumnTypes.HomeownerUnitNumber, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("ParcelNumber", "Parcel #", iCount, False,
                                           ColumnTypes.HomeownerParcelNumber, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("City", "City", iCount, True,
                                           ColumnTypes.HomeownerLotCity, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("State", "State", iCount, True,
                                           ColumnTypes.HomeownerLotState, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("ZipCode", "Zip", iCount, True,
                                           ColumnTypes.HomeownerLotZipCode, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("Country", "Country", iCount, True,
                                           ColumnTypes.HomeownerLotCountry, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("DisplayName", "Display Name", iCount, True,
                                           ColumnTypes.HomeownerContactDisplayName, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("FirstName", "First Name", iCount, True,
                                           ColumnTypes.HomeownerContactFirstName1, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("LastName", "Last Name", iCount, True,
                                           ColumnTypes.HomeownerContactLastName1, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("MailingAddress1", "Mailing Address1", iCount, True,
                                           ColumnTypes.HomeownerContactMailingAddress1, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("MailingAddress2", "Mailing Address2", iCount, True,
                                           ColumnTypes.HomeownerContactMailingAddress2, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("MailingCity", "Mailing City", iCount, True,
                                           ColumnTypes.HomeownerContactMailingCity, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("MailingState", "Mailing State", iCount, True,
                                           ColumnTypes.HomeownerContactMailingState, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("MailingZipCode", "Mailing Zip", iCount, True,
                                           ColumnTypes.HomeownerContactMailingZipCode, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("MailingCountry", "Mailing Country", iCount, True,
                                           ColumnTypes.HomeownerContactMailingCountry, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("Phone", "Phone", iCount, False,
                                           ColumnTypes.HomeownerContactHomePhone, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("Email", "Email", iCount, False,
                                           ColumnTypes.HomeOwnerEmail1, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("BillableSQFT", "Billable SQ Ft", iCount, False,
                                           ColumnTypes.HomeownerBillableSQFT, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("IsPrimary", "Is Primary", iCount, False,
                                           ColumnTypes.HomeownerPrimary, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("IsOwner", "Is Owner", iCount, False,
                                           ColumnTypes.HomeownerOwner, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("IsOccupant", "Is Occupant", iCount, False,
                                           ColumnTypes.HomeownerOccupant, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("FirstName2", "First Name 2", iCount, True,
                                           ColumnTypes.HomeownerContactFirstName2, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("LastName2", "Last Name 2", iCount, True,
                                           ColumnTypes.HomeownerContactLastName2, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("BirthDate2", "Birth Date2", iCount, True,
                                           ColumnTypes.HomeownerBirthDate2, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("InCareOf", "In Care Of", iCount, True,
                                           ColumnTypes.HomeOwnerInCareOf, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("MailingAddressUnitNumber", "Mailing Address Unit Number", iCount, True, ColumnTypes.HomeOwnerMailingAddressUnitNumber, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("Username", "Username", iCount, False,
                                           ColumnTypes.HomeownerUsername, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("Password", "Password", iCount, False,
                                           ColumnTypes.HomeownerPassword, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("Block", "Block", iCount, True,
                                           ColumnTypes.HomeOwnerBlock, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("FilingNumber", "Filing Number", iCount, True,
                                           ColumnTypes.HomeOwnerFilingNumber, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("DistrictNumber", "District #", iCount, False,
                                           ColumnTypes.HomeOwnerDistrictNumber, Nothing))
                    iCount += 1
                    ' AnnexDate and NextDuesAmount reuse the Unit column types also built by
                    ' HomeownerStreet, not Homeowner types.
                    mARCols.Add(New URDCol("AnnexDate", "Annex Date", iCount, False,
                                           ColumnTypes.UnitAnnexationDate, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("NextDuesAmount", "Next Dues Amount", iCount, False,
                                           ColumnTypes.UnitNextDuesAmount, Nothing))
                    ' The block so far holds 39 columns, numbered 0 to 38. Adding one above moves
                    ' the first billing-parameter number, and every number after it, up by one.
                    iCount += 1
                    'Unit Billing Parameters
                    Dim dsParams As DataSet = New DataSet
                    ' sMsg is declared once here and reused by the custom-field query further
                    ' down.
                    Dim sMsg As String = ""
                    ' Billing parameters start at 39. Example: two parameters take 39 and 40, and
                    ' OfficialDeedNames then gets 41. If the query fails, the message is shown and
                    ' OfficialDeedNames gets 39.
                    If Not Globals.DT.SelectFill("EXEC LoadUnitBillingParameters", "UBP", dsParams, sMsg) Then
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Else
                        ' Each row adds a column, with no check for a repeated ParameterID. The
                        ' custom-field loop below does check its IDs.
                        For Each oRow As DataRow In dsParams.Tables("UBP").Rows
                            ' Each column carries its UnitBillingParam as Tag. All
                            ' billing-parameter columns share HomeOwnerBillingParameter, so the
                            ' restore pass tells them apart by ParameterID.
                            Dim ubp As New UnitBillingParam(xNullFunctions.iNull(oRow("ParameterID"), 0, True), xNullFunctions.sNull(oRow("Parameter"), 0, True))
                            mARCols.Add(New URDCol(ubp.ParameterName, ubp.ParameterName, iCount, False,
                                                   ColumnTypes.HomeOwnerBillingParameter, ubp))
                            iCount += 1
                        Next
                    End If
                    ' From OfficialDeedNames to OptOut there are 30 columns. With no billing
                    ' parameters they take 39 to 68, and the first custom field gets 69. Each
                    ' parameter returned moves all of these up by one.
                    mARCols.Add(New URDCol("OfficialDeedNames", "Official Deed Names", iCount, False,
                                           ColumnTypes.HomeOwnerOfficialDeedNames1, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("StartDate", "Start Date", iCount, False,
                                           ColumnTypes.HomeOwnerStartDate, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("CurrentAccountBalance", "Account Balance", iCount, True,
                                           ColumnTypes.HomeOwnerCurrentAccountBalance, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("RenterFirstname", "Renter First Name", iCount, True,
                                           ColumnTypes.HomeOwnerRenterFName, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("RenterLastname", "Renter Last Name", iCount, True,
                                           ColumnTypes.HomeOwnerRenterLName, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("RenterDisplayName", "Renter Display Name", iCount, True,
                                           ColumnTypes.HomeOwnerRenterDisplayName, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("HasRenter", "Has Renter", iCount, True,
                                           ColumnTypes.HomeOwnerIsRenter1, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("RenterMailingAddress1", "Renter Mailing Address 1", iCount, True,
                                          ColumnTypes.HomeOwnerRenterMailingAddress1, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("RenterMailingUnitNumber", "Renter Mailing Unit Number", iCount, True,
                                           ColumnTypes.HomeOwnerRenterMailingUnitNumber, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("RenterMailingAddress2", "Renter Mailing Address 2", iCount, True,
                                          ColumnTypes.HomeOwnerRenterMailingAddress2, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("RenterMailingCity", "Renter Mailing City", iCount, True,
                                          ColumnTypes.HomeOwnerRenterMailingCity, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("RenterMailingState", "Renter Mailing State", iCount, True,
                                          ColumnTypes.HomeOwnerRenterMailingState, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("RenterMailingZipCode", "Renter Mailing Zip", iCount, True,
                                         ColumnTypes.HomeOwnerRenterMailingZip, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("RenterHomePhone", "Renter Home Phone", iCount, True,
                                          ColumnTypes.HomeownerRenterHomePhone, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("RenterCellPhone", "Renter Cell Phone", iCount, True,
                                          ColumnTypes.HomeownerRenterCellPhone, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("RenterWorkPhone", "Renter Work Phone", iCount, True,
                                          ColumnTypes.HomeownerRenterWorkPhone, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("RenterBirthDate", "Renter Birth Date", iCount, True,
                                          ColumnTypes.HomeownerRenterBirthDate, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("RenterStartDate", "Renter Start Date", iCount, True,
                                          ColumnTypes.HomeownerRenterStartDate, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("RenterEndDate", "Renter End Date", iCount, True,
                                          ColumnTypes.HomeownerRenterEndDate, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("RenterEmail", "Renter Email", iCount, True,
                                          ColumnTypes.HomeownerRenterEmail, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("ClientCode", "Client Code", iCount, True,
                                          ColumnTypes.HomeownerClientCode, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("Entity", "Entity/Organization or Combined Names", iCount, True,
                                          ColumnTypes.EntityName, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("FamilyMember1", "Family Member 1", iCount, True,
                                          ColumnTypes.FamilyMember1, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("FamilyMember2", "Family Member 2", iCount, True,
                                          ColumnTypes.FamilyMember2, Nothing))
                    iCount += 1

                    mARCols.Add(New URDCol("BirthDate", "Birth Date", iCount, True,
                                           ColumnTypes.HomeownerBirthDate, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("Vacant", "Vacant", iCount, True,
                                           ColumnTypes.HomeOwnerReportVacant1, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("IsHOARental", "Rental Property", iCount, False, ColumnTypes.HomeOwnerReportHOARentalUnit, Nothing))
                    iCount += 1


                    mARCols.Add(New URDCol("VacancyChangeDate", "Vacancy Changed", iCount, False,
                                           ColumnTypes.HomeOwnerReportVacancyChangeDate, Nothing))
                    iCount += 1

                    ' AlternateStatus reuses ARAgingAlternateStatus, the type of the Alt Status
                    ' column in the summary AR aging lists.
                    mARCols.Add(New URDCol("AlternateStatus", "Alternate Status", iCount, False,
                                           ColumnTypes.ARAgingAlternateStatus, Nothing))
                    iCount += 1
                    ' ContactCAOptOut is shared by Unit, UnitNoTransaction, Homeowner_Contact and
                    ' the four activity report types.
                    mARCols.Add(New URDCol("OptOut", "CA Opt-Out", iCount, False, ColumnTypes.ContactCAOptOut, Nothing))
                    iCount += 1


                    ' A fresh DataSet holds only the custom-field result; sMsg is reused from the
                    ' billing query.
                    dsParams = New DataSet()
                    ' HomeownerStreet calls the same procedure. Here the columns use HomeOwnerCF
                    ' instead of UnitCF, which keeps them out of the sort box and makes both
                    ' restore passes compare their Tags.
                    If Not Globals.DT.SelectFill("EXEC [LoadUnitUnitAccountContactCustomFields] ", "CFTypes", dsParams, sMsg) Then
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Else
                        ' Only the first row for each CFTypeID becomes a column. Later rows with
                        ' the same ID are skipped and take no number. Contains compares the boxed
                        ' integers by value.
                        Dim alCFAdded As New ArrayList()

                        For Each oRow As DataRow In dsParams.Tables("CFTypes").Rows
                            ' Example: rows with CFTypeID 4, 9 and 4 add two columns, for 4 and 9.
                            ' The second 4 is passed over without raising iCount, so the next
                            ' column number is only two past the first.
                            If Not alCFAdded.Contains(xNullFunctions.iNull(oRow("CFTypeID"), 0, True)) Then
                                alCFAdded.Add(xNullFunctions.iNull(oRow("CFTypeID"), 0, True))
                                Dim drCol As URDCol = New URDCol(xNullFunctions.sNull(oRow("CFDisplayName"), 0, True),
                                                             xNullFunctions.sNull(oRow("CFDisplayName"), 0, True),
                                                             iCount, True, ColumnTypes.HomeOwnerCF, xNullFunctions.iNull(oRow("CFTypeID"), 0, True))
                                mARCols.Add(drCol)
                                iCount += 1
                            End If
                        Next
                    End If
                    ' Example: two billing parameters and three distinct custom fields give the
                    ' custom fields 71, 72 and 73, and PreferredLanguage then takes 74.
                    mARCols.Add(New URDCol("PreferredLanguage", "Preferred Language", iCount, False, ColumnTypes.PreferredLanguage, Nothing))
                    iCount += 1
                ' UnitNoTransaction hides the controls the Unit case shows. It builds fixed
                ' columns only, with no billing parameters or custom fields.
                Case Enums.ReportTypes.UnitNoTransaction
                    mARCols = New ArrayList()

                    Me.chkIncludeVacant.Visible = False
                    Me.chkHomeownerOverride.Visible = False
                    Me.pnlPriorOwner.Visible = False
                    bPriorOwners = False
                    Me.chkIncludeTAccts.Visible = False

                    ' UnitNoTransaction numbers its 46 columns 0 to 45 with one counter and runs
                    ' no query, so its numbering never depends on database rows.
                    Dim iCount As Integer = 0
                    ' The texts New Account # and New Owner differ from the Unit case, but the
                    ' column types are the same. Matching during restore is by type, so the texts
                    ' do not affect it.
                    mARCols.Add(New URDCol("AccountNumber", "New Account #", iCount, True,
                                           ColumnTypes.HomeownerUnitAccountNumber, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("DisplayName", "New Owner", iCount, True,
                                           ColumnTypes.HomeownerContactDisplayName, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("Address1", "Unit Address 1", iCount, True,
                                           ColumnTypes.HomeownerLotAddress1, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("LotNumber", "Lot #", iCount, True,
                                           ColumnTypes.HomeownerLotNumber, Nothing))
                    iCount += 1
                    ' PreviousOwner, ProcessDate and EscrowDate use the HomeownerResale types,
                    ' which no other case in this method creates.
                    mARCols.Add(New URDCol("PreviousOwner", "Previous Owner", iCount, True,
                                           ColumnTypes.HomeownerResalePreviousOwner, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("ProcessDate", "Process Date", iCount, True,
                                           ColumnTypes.HomeownerResaleProcessDate, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("EscrowDate", "Escrow Date", iCount, True,
                                           ColumnTypes.HomeownerResaleEscrowDate, Nothing))
                    iCount += 1
                    ' GroupName, which opens the Unit list at 0, comes eighth here at number 7 and
                    ' is created with False.
                    mARCols.Add(New URDCol("GroupName", "Group Name", iCount, False,
                                           ColumnTypes.HomeownerGroupName, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("PriorAccountNumber", "Prior Account #", iCount, False,
                                           ColumnTypes.HomeownerPriorAccountNumber, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("Address2", "Address2", iCount, False,
                                           ColumnTypes.HomeownerLotAddress2, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("UnitNumber", "Unit Number", iCount, False,
                                           ColumnTypes.HomeownerUnitNumber, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("ParcelNumber", "Parcel #", iCount, False,
                                           ColumnTypes.HomeownerParcelNumber, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("City", "City", iCount, False,
                                           ColumnTypes.HomeownerLotCity, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("State", "State", iCount, False,
                                           ColumnTypes.HomeownerLotState, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("ZipCode", "Zip", iCount, False,
                                           ColumnTypes.HomeownerLotZipCode, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("Country", "Country", iCount, False,
                                           ColumnTypes.HomeownerLotCountry, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("FirstName", "First Name", iCount, False,
                                           ColumnTypes.HomeownerContactFirstName1, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("LastName", "Last Name", iCount, False,
                                           ColumnTypes.HomeownerContactLastName1, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("MailingAddress1", "Mailing Address1", iCount, False,
                                           ColumnTypes.HomeownerContactMailingAddress1, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("MailingAddress2", "Mailing Address2", iCount, False,
                                           ColumnTypes.HomeownerContactMailingAddress2, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("MailingCity", "Mailing City", iCount, False,
                                           ColumnTypes.HomeownerContactMailingCity, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("MailingState", "Mailing State", iCount, False,
                                           ColumnTypes.HomeownerContactMailingState, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("MailingZipCode", "Mailing Zip", iCount, False,
                                           ColumnTypes.HomeownerContactMailingZipCode, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("MailingCountry", "Mailing Country", iCount, False,
                                           ColumnTypes.HomeownerContactMailingCountry, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("BillableSQFT", "Billable SQ Ft", iCount, False,
                                           ColumnTypes.HomeownerBillableSQFT, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("IsPrimary", "Is Primary", iCount, False,
                                           ColumnTypes.HomeownerPrimary, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("IsOwner", "Is Owner", iCount, False,
                                           ColumnTypes.HomeownerOwner, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("IsOccupant", "Is Occupant", iCount, False,
                                           ColumnTypes.HomeownerOccupant, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("FirstName2", "First Name 2", iCount, False,
                                           ColumnTypes.HomeownerContactFirstName2, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("LastName2", "Last Name 2", iCount, False,
                                           ColumnTypes.HomeownerContactLastName2, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("InCareOf", "In Care Of", iCount, False,
                                           ColumnTypes.HomeOwnerInCareOf, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("MailingAddressUnitNumber", "Mailing Address Unit Number", iCount, False, ColumnTypes.HomeOwnerMailingAddressUnitNumber, Nothing))
                    iCount += 1
                    ' Past the first seven columns, Block, BirthDate and Vacant are the only ones
                    ' created with True in this list.
                    mARCols.Add(New URDCol("Block", "Block", iCount, True,
                                           ColumnTypes.HomeOwnerBlock, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("FilingNumber", "Filing Number", iCount, False,
                                           ColumnTypes.HomeOwnerFilingNumber, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("DistrictNumber", "District #", iCount, False,
                                           ColumnTypes.HomeOwnerDistrictNumber, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("AnnexDate", "Annex Date", iCount, False,
                                           ColumnTypes.UnitAnnexationDate, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("NextDuesAmount", "Next Dues Amount", iCount, False,
                                           ColumnTypes.UnitNextDuesAmount, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("OfficialDeedNames", "Official Deed Names", iCount, False,
                                           ColumnTypes.HomeOwnerOfficialDeedNames1, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("StartDate", "Start Date", iCount, False,
                                           ColumnTypes.HomeOwnerStartDate, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("HasRenter", "Has Renter", iCount, False,
                                           ColumnTypes.HomeOwnerIsRenter1, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("BirthDate", "Birth Date", iCount, True,
                                           ColumnTypes.HomeownerBirthDate, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("Vacant", "Vacant", iCount, True,
                                           ColumnTypes.HomeOwnerReportVacant1, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("IsHOARental", "Rental Property", iCount, False,
                                           ColumnTypes.HomeOwnerReportHOARentalUnit, Nothing))
                    iCount += 1


                    mARCols.Add(New URDCol("VacancyChangeDate", "Vacancy Changed", iCount, False,
                                           ColumnTypes.HomeOwnerReportVacancyChangeDate, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("AlternateStatus", "Alternate Status", iCount, False,
                                           ColumnTypes.ARAgingAlternateStatus, Nothing))
                    iCount += 1

                    mARCols.Add(New URDCol("OptOut", "CA Opt-Out", iCount, False, ColumnTypes.ContactCAOptOut, Nothing))
                    iCount += 1
                ' Prepaid ledger fixed columns are numbered 0 to 6, followed by GroupCode at 7 and
                ' GroupName at 8.
                Case Enums.ReportTypes.PrepaidLedger
                    ' PrepaidLedger offers prior-owner grouping and keeps the standard options
                    ' panel from the reset.
                    Me.pnlPriorOwner.Visible = True
                    bPriorOwners = True
                    mARCols = New ArrayList()
                    mARCols.Add(New URDCol("UnitNumber", "Unit Number", 0, True,
                                           ColumnTypes.PrepaidUnitNumber, Nothing))
                    mARCols.Add(New URDCol("AccountNumber", "Account Number", 1, True,
                                           ColumnTypes.PrepaidAccountNumber, Nothing))
                    mARCols.Add(New URDCol("OwnerName", "Owner Name", 2, True,
                                           ColumnTypes.PrepaidDisplayName, Nothing))
                    mARCols.Add(New URDCol("Address", "Address", 3, True,
                                           ColumnTypes.PrepaidAddress, Nothing))
                    mARCols.Add(New URDCol("Balance", "Balance", 4, True,
                                           ColumnTypes.PrepaidBalance, Nothing))
                    mARCols.Add(New URDCol("LastName1", "Last Name", 5, True,
                                           ColumnTypes.PrepaidOwnerLastName1, Nothing))
                    mARCols.Add(New URDCol("FirstName1", "First Name", 6, True,
                                           ColumnTypes.PrepaidOwnerFirstName1, Nothing))
                    ' The counter starts at the last literal, 6. If another fixed column took 7,
                    ' the start would have to rise to 7 to keep the numbers distinct.
                    Dim iNextSlot As Integer = 6
                    iNextSlot += 1
                    mARCols.Add(New URDCol("GroupCode", "Group Code", iNextSlot, False, ColumnTypes.GroupCode, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("GroupName", "Group Name", iNextSlot, False, ColumnTypes.GroupName, Nothing))
                ' GeneralLedger and the three GL transaction-detail types below build the same
                ' nine-column list with the same column types.
                Case Enums.ReportTypes.GeneralLedger
                    ' GeneralLedger shows none of the optional controls and leaves bPriorOwners
                    ' False, so cmbPriorOwner is emptied. Both owner checkboxes stay visible from
                    ' the reset.
                    mARCols = New ArrayList()
                    mARCols.Add(New URDCol("PostingDate", "Posting Date", 0, True,
                                           ColumnTypes.GLPostingDate, Nothing))
                    mARCols.Add(New URDCol("Source", "Source", 1, True,
                                           ColumnTypes.GLSource, Nothing))
                    mARCols.Add(New URDCol("Description", "Description", 2, True,
                                           ColumnTypes.GLDescription, Nothing))
                    mARCols.Add(New URDCol("LongDescription", "Long Desc", 3, True,
                                           ColumnTypes.GLDescriptionLong, Nothing))
                    mARCols.Add(New URDCol("CostCenter", "Cost Center", 4, True,
                                           ColumnTypes.GLCostCenter, Nothing))
                    mARCols.Add(New URDCol("Debit", "Debit", 5, True,
                                           ColumnTypes.GLDebit, Nothing))
                    mARCols.Add(New URDCol("Credit", "Credit", 6, True,
                                           ColumnTypes.GLCredit, Nothing))
                    mARCols.Add(New URDCol("Balance", "Balance", 7, True,
                                           ColumnTypes.GLBalance, Nothing))
                    ' GLID is the ninth column, number 8, created with True like the other eight
                    ' in this list.
                    mARCols.Add(New URDCol("GLID", "GLID", 8, True,
                                           ColumnTypes.GLID, Nothing))
                ' This is a second copy of the GeneralLedger list. A change to one of these four
                ' lists does not carry over to the others.
                Case Enums.ReportTypes.GLTransactionDetailbyPostingDate
                    mARCols = New ArrayList()
                    mARCols.Add(New URDCol("PostingDate", "Posting Date", 0, True,
                                           ColumnTypes.GLPostingDate, Nothing))
                    mARCols.Add(New URDCol("Source", "Source", 1, True,
                                           ColumnTypes.GLSource, Nothing))
                    mARCols.Add(New URDCol("Description", "Description", 2, True,
                                           ColumnTypes.GLDescription, Nothing))
                    mARCols.Add(New URDCol("LongDescription", "Long Desc", 3, True,
                                           ColumnTypes.GLDescriptionLong, Nothing))
                    mARCols.Add(New URDCol("CostCenter", "Cost Center", 4, True,
                                           ColumnTypes.GLCostCenter, Nothing))
                    mARCols.Add(New URDCol("Debit", "Debit", 5, True,
                                           ColumnTypes.GLDebit, Nothing))
                    mARCols.Add(New URDCol("Credit", "Credit", 6, True,
                                           ColumnTypes.GLCredit, Nothing))
                    mARCols.Add(New URDCol("Balance", "Balance", 7, True,
                                           ColumnTypes.GLBalance, Nothing))
                    mARCols.Add(New URDCol("GLID", "GLID", 8, True,
                                           ColumnTypes.GLID, Nothing))
                ' This is a third copy of the GeneralLedger list, with the same types and numbers.
                Case Enums.ReportTypes.GLTransactionDetailbyPostingDateMonth
                    mARCols = New ArrayList()
                    mARCols.Add(New URDCol("PostingDate", "Posting Date", 0, True,
                                           ColumnTypes.GLPostingDate, Nothing))
                    mARCols.Add(New URDCol("Source", "Source", 1, True,
                                           ColumnTypes.GLSource, Nothing))
                    mARCols.Add(New URDCol("Description", "Description", 2, True,
                                           ColumnTypes.GLDescription, Nothing))
                    mARCols.Add(New URDCol("LongDescription", "Long Desc", 3, True,
                                           ColumnTypes.GLDescriptionLong, Nothing))
                    mARCols.Add(New URDCol("CostCenter", "Cost Center", 4, True,
                                           ColumnTypes.GLCostCenter, Nothing))
                    mARCols.Add(New URDCol("Debit", "Debit", 5, True,
                                           ColumnTypes.GLDebit, Nothing))
                    mARCols.Add(New URDCol("Credit", "Credit", 6, True,
                                           ColumnTypes.GLCredit, Nothing))
                    mARCols.Add(New URDCol("Balance", "Balance", 7, True,
                                           ColumnTypes.GLBalance, Nothing))
                    mARCols.Add(New URDCol("GLID", "GLID", 8, True,
                                           ColumnTypes.GLID, Nothing))
                ' This is a fourth copy of the GeneralLedger list, with the same types and
                ' numbers.
                Case Enums.ReportTypes.GLTransactionDetailbyPostingDateMonthR
                    mARCols = New ArrayList()
                    mARCols.Add(New URDCol("PostingDate", "Posting Date", 0, True,
                                           ColumnTypes.GLPostingDate, Nothing))
                    mARCols.Add(New URDCol("Source", "Source", 1, True,
                                           ColumnTypes.GLSource, Nothing))
                    mARCols.Add(New URDCol("Description", "Description", 2, True,
                                           ColumnTypes.GLDescription, Nothing))
                    mARCols.Add(New URDCol("LongDescription", "Long Desc", 3, True,
                                           ColumnTypes.GLDescriptionLong, Nothing))
                    mARCols.Add(New URDCol("CostCenter", "Cost Center", 4, True,
                                           ColumnTypes.GLCostCenter, Nothing))
                    mARCols.Add(New URDCol("Debit", "Debit", 5, True,
                                           ColumnTypes.GLDebit, Nothing))
                    mARCols.Add(New URDCol("Credit", "Credit", 6, True,
                                           ColumnTypes.GLCredit, Nothing))
                    mARCols.Add(New URDCol("Balance", "Balance", 7, True,
                                           ColumnTypes.GLBalance, Nothing))
                    mARCols.Add(New URDCol("GLID", "GLID", 8, True,
                                           ColumnTypes.GLID, Nothing))
                ' Trial balance hides the owner checkboxes and shows the zero-balance option. Its
                ' account-number column is also picked as the default sort further down.
                Case Enums.ReportTypes.GLTrialBalance
                    mARCols = New ArrayList()
                    ' Seven columns take 0 to 6 from iSlot, and NetChange is the only one created
                    ' with False.
                    Dim iSlot As Integer = 0
                    mARCols.Add(New URDCol("AccountNumber", "Account Number", iSlot, True,
                                           ColumnTypes.GLTrialBalanceAccountNumber, Nothing))
                    iSlot += 1
                    mARCols.Add(New URDCol("AccountName", "Description", iSlot, True,
                                           ColumnTypes.GLTrialBalanceAccountName, Nothing))
                    iSlot += 1
                    mARCols.Add(New URDCol("BeginBalance", "Begin Balance", iSlot, True,
                                           ColumnTypes.GLTrialBalanceBeginBalance, Nothing))
                    iSlot += 1
                    mARCols.Add(New URDCol("Debit", "Debit", iSlot, True,
                                           ColumnTypes.GLTrialBalanceDebit, Nothing))
                    iSlot += 1
                    mARCols.Add(New URDCol("Credit", "Credit", iSlot, True,
                                           ColumnTypes.GLTrialBalanceCredit, Nothing))
                    iSlot += 1
                    mARCols.Add(New URDCol("EndBalance", "End Balance", iSlot, True,
                                           ColumnTypes.GLTrialBalanceEndBalance, Nothing))
                    iSlot += 1
                    mARCols.Add(New URDCol("NetChange", "Net Change", iSlot, False,
                                           ColumnTypes.GLTrialBalanceNetChange, Nothing))
                    iSlot += 1
                    Me.chkPriorOwners.Visible = False
                    Me.chkCurrentOwners.Visible = False
                    ' chkHideZeroBal is the one optional checkbox this type shows, and no
                    ' prior-owner grouping is offered.
                    Me.chkHideZeroBal.Visible = True
                ' Homeowner_Contact shows the renter and other-contact-type options and offers
                ' prior-owner grouping. Its fixed columns carry literal numbers, and the loaded
                ' columns are counted from 29.
                Case Enums.ReportTypes.Homeowner_Contact
                    Me.pnlPriorOwner.Visible = True
                    bPriorOwners = True
                    Me.chkIncludeRenters1.Visible = True

                    ' Homeowner_Contact is the one case that shows chkIncludeOtherContactTypes.
                    Me.chkIncludeOtherContactTypes.Visible = True
                    mARCols = New ArrayList
                    ' Unlike Unit, the lot and contact columns here carry written numbers instead
                    ' of a counter. The first loaded column takes 29 no matter how many fixed
                    ' columns come before it.
                    mARCols.Add(New URDCol("GroupName", "Group Name", 0, True,
                                           ColumnTypes.HomeownerGroupName, Nothing))
                    ' The texts are AccountNumber and Account #, so GroupName at 0 becomes the
                    ' default of cmbPriorOwner, as in Unit. The exception is a billing parameter
                    ' or custom field whose name is exactly Account Number.
                    mARCols.Add(New URDCol("AccountNumber", "Account #", 1, True,
                                           ColumnTypes.HomeownerUnitAccountNumber, Nothing))
                    mARCols.Add(New URDCol("PriorAccountNumber", "Prior Account #", 2, False,
                                           ColumnTypes.HomeownerPriorAccountNumber, Nothing))
                    mARCols.Add(New URDCol("LotNumber", "Lot Number", 3, True,
                                           ColumnTypes.HomeownerLotNumber, Nothing))
                    mARCols.Add(New URDCol("Address1", "Address1", 4, True,
                                           ColumnTypes.HomeownerLotAddress1, Nothing))
                    mARCols.Add(New URDCol("Address2", "Address2", 5, True,
                                           ColumnTypes.HomeownerLotAddress2, Nothing))
                    mARCols.Add(New URDCol("UnitNumber", "Unit Number", 6, True,
                                           ColumnTypes.HomeownerUnitNumber, Nothing))
                    mARCols.Add(New URDCol("ParcelNumber", "Parcel #", 7, False,
                                           ColumnTypes.HomeownerParcelNumber, Nothing))
                    mARCols.Add(New URDCol("City", "City", 8, True,
                                           ColumnTypes.HomeownerLotCity, Nothing))
                    mARCols.Add(New URDCol("State", "State", 9, True,
                                           ColumnTypes.HomeownerLotState, Nothing))
                    mARCols.Add(New URDCol("ZipCode", "Zip", 10, True,
                                           ColumnTypes.HomeownerLotZipCode, Nothing))
                    mARCols.Add(New URDCol("Country", "Country", 11, True,
                                           ColumnTypes.HomeownerLotCountry, Nothing))
                    mARCols.Add(New URDCol("DisplayName", "Display Name", 12, True,
                                           ColumnTypes.HomeownerContactDisplayName, Nothing))
                    mARCols.Add(New URDCol("FirstName", "First Name", 13, True,
                                           ColumnTypes.HomeownerContactFirstName1, Nothing))
                    mARCols.Add(New URDCol("LastName", "Last Name", 14, True,
                                           ColumnTypes.HomeownerContactLastName1, Nothing))
                    mARCols.Add(New URDCol("InCareOf", "In Care Of", 15, True,
                                           ColumnTypes.HomeOwnerInCareOf, Nothing))
                    mARCols.Add(New URDCol("MailingAddress1", "Mailing Address1", 15, True,
                                           ColumnTypes.HomeownerContactMailingAddress1, Nothing))
                    mARCols.Add(New URDCol("MailingAddress2", "Mailing Address2", 16, True,
                                           ColumnTypes.HomeownerContactMailingAddress2, Nothing))
                    mARCols.Add(New URDCol("MailingUnitNumber", "Mailing Unit Number", 16, True,
                                           ColumnTypes.HomeOwnerMailingAddressUnitNumber, Nothing))
                    mARCols.Add(New URDCol("MailingCity", "Mailing City", 17, True,
                                           ColumnTypes.HomeownerContactMailingCity, Nothing))
                    mARCols.Add(New URDCol("MailingState", "Mailing State", 18, True,
                                           ColumnTypes.HomeownerContactMailingState, Nothing))
                    mARCols.Add(New URDCol("MailingZipCode", "Mailing Zip", 19, True,
                                           ColumnTypes.HomeownerContactMailingZipCode, Nothing))
                    mARCols.Add(New URDCol("MailingCountry", "Mailing Country", 19, True,
                                           ColumnTypes.HomeownerContactMailingCountry, Nothing))
                    mARCols.Add(New URDCol("HomePhone", "Home Phone", 20, False,
                                           ColumnTypes.HomeownerContactHomePhone, Nothing))
                    ' CellPhone and WorkPhone use contact phone types that no other case in this
                    ' method creates.
                    mARCols.Add(New URDCol("CellPhone", "Cell Phone", 21, False,
                                           ColumnTypes.HomeownerContactCellPhone, Nothing))
                    mARCols.Add(New URDCol("WorkPhone", "Work Phone", 22, False,
                                           ColumnTypes.HomeownerContactWorkPhone, Nothing))
                    mARCols.Add(New URDCol("Email1", "Email1", 28, False,
                                           ColumnTypes.HomeOwnerEmail1, Nothing))
                    mARCols.Add(New URDCol("Email2", "Email2", 29, False,
                                           ColumnTypes.HomeOwnerEmail2, Nothing))
                    mARCols.Add(New URDCol("BillableSQFT", "Billable SQ Ft", 23, False,
                                           ColumnTypes.HomeownerBillableSQFT, Nothing))
                    mARCols.Add(New URDCol("IsPrimary", "Is Primary", 25, False,
                                           ColumnTypes.HomeownerPrimary, Nothing))
                    mARCols.Add(New URDCol("IsOwner", "Is Owner", 26, False,
                                           ColumnTypes.HomeownerOwner, Nothing))
                    mARCols.Add(New URDCol("IsOccupant", "Is Occupant", 27, False,
                                           ColumnTypes.HomeownerOccupant, Nothing))
                    mARCols.Add(New URDCol("IsPrimaryOccupant", "Is Primary Occupant", 28, False,
                                           ColumnTypes.TenantPrimaryOccupant, Nothing))
                    Dim dsParams As DataSet = New DataSet
                    Dim sMsg As String = ""
                    ' Billing parameters, the remaining fixed columns and the custom fields are
                    ' numbered from 29 upward. Example: two parameters take 29 and 30, and
                    ' OfficialDeedNames then gets 31.
                    Dim iCount As Integer = 29
                    ' Unit calls the same billing-parameter procedure, so both types get one
                    ' column for each row it returns.
                    If Not Globals.DT.SelectFill("EXEC LoadUnitBillingParameters", "UBP", dsParams, sMsg) Then
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Else
                        ' As in Unit, every returned row becomes a column, with no check for a
                        ' repeated ParameterID.
                        For Each oRow As DataRow In dsParams.Tables("UBP").Rows
                            Dim ubp As New UnitBillingParam(xNullFunctions.iNull(oRow("ParameterID"), 0, True), xNullFunctions.sNull(oRow("Parameter"), 0, True))
                            mARCols.Add(New URDCol(ubp.ParameterName, ubp.ParameterName, iCount, False,
                                                   ColumnTypes.HomeOwnerBillingParameter, ubp))
                            iCount += 1
                        Next
                    End If
                    ' Counting on from the last parameter: with two parameters, StartDate gets 32,
                    ' OptOut ends at 37 and the first custom field takes 38.
                    mARCols.Add(New URDCol("OfficialDeedNames", "Official Deed Names", iCount, False,
                                           ColumnTypes.HomeOwnerOfficialDeedNames1, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("StartDate", "Start Date", iCount, False,
                                           ColumnTypes.HomeOwnerStartDate, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("CurrentAccountBalance", "Account Balance", iCount, True,
                                           ColumnTypes.HomeOwnerCurrentAccountBalance, Nothing))
                    iCount += 1
                    ' The Tenant column types here and TenantPrimaryOccupant above are created by
                    ' no other case in this method.
                    mARCols.Add(New URDCol("IsRenter", "Renter", iCount, True, ColumnTypes.TenantIsRenter, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("RentalStartDate", "Rental Start Date", iCount, True, ColumnTypes.TenantRentalStartDate, Nothing))
                    iCount += 1
                    mARCols.Add(New URDCol("RentalEndDate", "Rental End Date", iCount, True, ColumnTypes.TenantRentalEndDate, Nothing))
                    iCount += 1


                    mARCols.Add(New URDCol("OptOut", "CA Opt-Out", iCount, False, ColumnTypes.ContactCAOptOut, Nothing))
                    iCount += 1
                    ' A fresh DataSet replaces the billing result before the custom-field query
                    ' runs. sMsg is passed again, so a failure message shown here is whatever that
                    ' call leaves in it.
                    dsParams = New DataSet
                    ' This procedure differs from the one Unit and HomeownerStreet call for their
                    ' custom fields.
                    If Not Globals.DT.SelectFill("EXEC [LoadAllClientCustomFieldsForReports] ", "CFTypes", dsParams, sMsg) Then
                        MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Else
                        ' This procedure returns custom fields for all targets; Select keeps only
                        ' rows whose TargetRefType is 13, 24 or 3. The result must contain a
                        ' TargetRefType column, or DataTable.Select raises an error. No
                        ' repeated-CFTypeID check is made here, so every kept row adds a column.
                        Dim foundDRs As DataRow() = dsParams.Tables("CFTypes").Select("TargetRefType = 13 OR TargetRefType = 24 OR TargetRefType = 3")
                        ' If no row matches the filter, the array is empty and no custom-field
                        ' column is added, so OptOut stays the last column.
                        For Each oRow As DataRow In foundDRs
                            ' HomeOwnerCF keeps these columns out of the sort box, and the restore
                            ' passes pair them with saved entries by CFTypeID.
                            Dim drCol As URDCol = New URDCol(xNullFunctions.sNull(oRow("CFDisplayName"), 0, True),
                                                         xNullFunctions.sNull(oRow("CFDisplayName"), 0, True),
                                                         iCount, True, ColumnTypes.HomeOwnerCF, xNullFunctions.iNull(oRow("CFTypeID"), 0, True))
                            mARCols.Add(drCol)
                            iCount += 1
                        Next
                    End If
                ' The three budget comparison types build the same eleven columns. The period and
                ' YTD columns share the second arguments Actual, Budget, Variance and % Variance,
                ' and differ only in the first argument and the column type.
                Case Enums.ReportTypes.Budget_Comparison_vs_Actual
                    ' The budget comparison types hide the standard options panel, show
                    ' chkHideZeroBal and leave bPriorOwners False, so cmbPriorOwner is emptied.
                    Me.pnlStandardOptions.Visible = False
                    Me.chkHideZeroBal.Visible = True
                    mARCols = New ArrayList
                    ' Eleven columns take the numbers 0 to 10, and RemainingBudget is the only one
                    ' created with False.
                    mARCols.Add(New URDCol("Accounts", "Accounts", 0, True,
                                           ColumnTypes.BudgetComparisonAccounts, Nothing))
                    mARCols.Add(New URDCol("PeriodActual", "Actual", 1, True,
                                           ColumnTypes.BudgetComparisonPeriodActual, Nothing))
                    mARCols.Add(New URDCol("PeriodBudget", "Budget", 2, True,
                                           ColumnTypes.BudgetComparisonPeriodBudget, Nothing))
                    mARCols.Add(New URDCol("PeriodVariance", "Variance", 3, True,
                                           ColumnTypes.BudgetComparisonPeriodVariance, Nothing))
                    mARCols.Add(New URDCol("PeriodVarianceByPercent", "% Variance", 4, True,
                                           ColumnTypes.BudgetComparisonPeriodVarianceByPercent, Nothing))
                    mARCols.Add(New URDCol("YTDActual", "Actual", 5, True,
                                           ColumnTypes.BudgetComparisonYTDActual, Nothing))
                    mARCols.Add(New URDCol("YTDBudget", "Budget", 6, True,
                                           ColumnTypes.BudgetComparisonYTDBudget, Nothing))
                    mARCols.Add(New URDCol("YTDVariance", "Variance", 7, True,
                                           ColumnTypes.BudgetComparisonYTDVariance, Nothing))
                    mARCols.Add(New URDCol("YTDVarianceByPercent", "% Variance", 8, True,
                                           ColumnTypes.BudgetComparisonYTDVarianceByPercent, Nothing))
                    mARCols.Add(New URDCol("AnnualBudget", "Annual Budget", 9, True,
                                           ColumnTypes.BudgetComparisonAnnualBudget, Nothing))
                    mARCols.Add(New URDCol("RemainingBudget", "Remaining Budget", 10, False,
                                           ColumnTypes.BudgetComparisonRemainingBudget, Nothing))
                ' This is a second copy of the budget comparison list, with the same types and
                ' numbers.
                Case Enums.ReportTypes.Budget_Comparison_vs_Actual_CostCenter
                    Me.pnlStandardOptions.Visible = False
                    Me.chkHideZeroBal.Visible = True
                    mARCols = New ArrayList
                    mARCols.Add(New URDCol("Accounts", "Accounts", 0, True,
                                           ColumnTypes.BudgetComparisonAccounts, Nothing))
                    mARCols.Add(New URDCol("PeriodActual", "Actual", 1, True,
                                           ColumnTypes.BudgetComparisonPeriodActual, Nothing))
                    mARCols.Add(New URDCol("PeriodBudget", "Budget", 2, True,
                                           ColumnTypes.BudgetComparisonPeriodBudget, Nothing))
                    mARCols.Add(New URDCol("PeriodVariance", "Variance", 3, True,
                                           ColumnTypes.BudgetComparisonPeriodVariance, Nothing))
                    mARCols.Add(New URDCol("PeriodVarianceByPercent", "% Variance", 4, True,
                                           ColumnTypes.BudgetComparisonPeriodVarianceByPercent, Nothing))
                    mARCols.Add(New URDCol("YTDActual", "Actual", 5, True,
                                           ColumnTypes.BudgetComparisonYTDActual, Nothing))
                    mARCols.Add(New URDCol("YTDBudget", "Budget", 6, True,
                                           ColumnTypes.BudgetComparisonYTDBudget, Nothing))
                    mARCols.Add(New URDCol("YTDVariance", "Variance", 7, True,
                                           ColumnTypes.BudgetComparisonYTDVariance, Nothing))
                    mARCols.Add(New URDCol("YTDVarianceByPercent", "% Variance", 8, True,
                                           ColumnTypes.BudgetComparisonYTDVarianceByPercent, Nothing))
                    mARCols.Add(New URDCol("AnnualBudget", "Annual Budget", 9, True,
                                           ColumnTypes.BudgetComparisonAnnualBudget, Nothing))
                    mARCols.Add(New URDCol("RemainingBudget", "Remaining Budget", 10, False,
                                           ColumnTypes.BudgetComparisonRemainingBudget, Nothing))
                ' This is a third copy of the budget comparison list, with the same types and
                ' numbers.
                Case Enums.ReportTypes.BudgetComparisonvsActual
                    Me.pnlStandardOptions.Visible = False
                    Me.chkHideZeroBal.Visible = True
                    mARCols = New ArrayList
                    mARCols.Add(New URDCol("Accounts", "Accounts", 0, True,
                                           ColumnTypes.BudgetComparisonAccounts, Nothing))
                    mARCols.Add(New URDCol("PeriodActual", "Actual", 1, True,
                                           ColumnTypes.BudgetComparisonPeriodActual, Nothing))
                    mARCols.Add(New URDCol("PeriodBudget", "Budget", 2, True,
                                           ColumnTypes.BudgetComparisonPeriodBudget, Nothing))
                    mARCols.Add(New URDCol("PeriodVariance", "Variance", 3, True,
                                           ColumnTypes.BudgetComparisonPeriodVariance, Nothing))
                    mARCols.Add(New URDCol("PeriodVarianceByPercent", "% Variance", 4, True,
                                           ColumnTypes.BudgetComparisonPeriodVarianceByPercent, Nothing))
                    mARCols.Add(New URDCol("YTDActual", "Actual", 5, True,
                                           ColumnTypes.BudgetComparisonYTDActual, Nothing))
                    mARCols.Add(New URDCol("YTDBudget", "Budget", 6, True,
                                           ColumnTypes.BudgetComparisonYTDBudget, Nothing))
                    mARCols.Add(New URDCol("YTDVariance", "Variance", 7, True,
                                           ColumnTypes.BudgetComparisonYTDVariance, Nothing))
                    mARCols.Add(New URDCol("YTDVarianceByPercent", "% Variance", 8, True,
                                           ColumnTypes.BudgetComparisonYTDVarianceByPercent, Nothing))
                    mARCols.Add(New URDCol("AnnualBudget", "Annual Budget", 9, True,
                                           ColumnTypes.BudgetComparisonAnnualBudget, Nothing))
                    mARCols.Add(New URDCol("RemainingBudget", "Remaining Budget", 10, False,
                                           ColumnTypes.BudgetComparisonRemainingBudget, Nothing))
                ' ACH columns are numbered from 1.
                Case Enums.ReportTypes.ACHCustomers
                    ' ACH customers keep the standard options panel but offer no prior-owner
                    ' grouping, so cmbPriorOwner is emptied below.
                    Me.pnlStandardOptions.Visible = True
                    mARCols = New ArrayList()
                    ' The numbers run 1 to 17 with no gaps. Prior Account #, Unit Address 2, Lot
                    ' Number and Unit Number are the columns created with False.
                    mARCols.Add(New URDCol("AccountNumber", "Account #", 1, True, ColumnTypes.ACHUnitAccountNumber,
                                           Nothing))
                    mARCols.Add(New URDCol("PriorAccountNumber", "Prior Account #", 2, False, ColumnTypes.ACHPriorAccountNumber,
                                           Nothing))
                    mARCols.Add(New URDCol("Name", "Owner", 3, True, ColumnTypes.ACHOwner,
                                           Nothing))
                    mARCols.Add(New URDCol("PaymentPlanName", "Plan Name", 4, True, ColumnTypes.ACHPaymentPlanName,
                                           Nothing))
                    mARCols.Add(New URDCol("Address1", "Unit Address", 5, True, ColumnTypes.ACHUnitAddress1,
                                           Nothing))
                    mARCols.Add(New URDCol("Address2", "Unit Address 2", 6, False, ColumnTypes.ACHUnitAddress2,
                                           Nothing))

                    mARCols.Add(New URDCol("LotNumber", "Lot Number", 7, False, ColumnTypes.ACHLotNumber,
                                           Nothing))
                    mARCols.Add(New URDCol("UnitNumber", "Unit Number", 8, False, ColumnTypes.ACHUnitNumber,
                                           Nothing))

                    mARCols.Add(New URDCol("RoutingNumber", "Routing #", 9, True, ColumnTypes.ACHRoutingNumber,
                                           Nothing))
                    mARCols.Add(New URDCol("BankAccountNumber", "Account #", 10, True, ColumnTypes.ACHBankAccountNumber,
                                           Nothing))
                    mARCols.Add(New URDCol("StartDate", "Start Date", 11, True, ColumnTypes.ACHStartDate,
                                           Nothing))
                    mARCols.Add(New URDCol("EndDate", "End Date", 12, True, ColumnTypes.ACHEndDate,
                                           Nothing))
                    mARCols.Add(New URDCol("Recurring", "Recurring", 13, True, ColumnTypes.ACHRecurring,
                                           Nothing))
                    mARCols.Add(New URDCol("Manual", "Manual", 14, True, ColumnTypes.ACHManual,
                                           Nothing))
                    mARCols.Add(New URDCol("OneTime", "One-Time", 15, True, ColumnTypes.ACHOneTime,
                                           Nothing))
                    mARCols.Add(New URDCol("Active", "Active", 16, True, ColumnTypes.ACHActive,
                                           Nothing))
                    mARCols.Add(New URDCol("ManualAmount", "Manual Amount", 17, True, ColumnTypes.ACHManualAmount,
                                           Nothing))

                ' Rent roll numbers run 1, 3, 5 and so on up to 19, then 20, 21, 23, 24, 25 and
                ' 27. Every column is created with True, and no prior-owner grouping is offered.
                Case Enums.ReportTypes.RentRoll
                    mARCols = New ArrayList()
                    mARCols.Add(New URDCol("UnitNumber", "Unit #", 1, True, ColumnTypes.RentRollUnitNumber,
                                           Nothing))
                    mARCols.Add(New URDCol("AccountNumber", "Account #", 3, True, ColumnTypes.RentRollAccountNumber,
                                           Nothing))
                    mARCols.Add(New URDCol("DisplayName", "Display Name", 5, True, ColumnTypes.RentRollDisplayName,
                                           Nothing))
                    mARCols.Add(New URDCol("UnitAddress", "Unit Address", 7, True, ColumnTypes.RentRollUnitAddress,
                                           Nothing))
                    mARCols.Add(New URDCol("LeaseStatus", "Lease Status", 9, True, ColumnTypes.RentRollLeaseStatus,
                                           Nothing))
                    mARCols.Add(New URDCol("LeaseStartDate", "Lease Start", 11, True, ColumnTypes.RentRollLeaseStartDate,
                                           Nothing))
                    mARCols.Add(New URDCol("LeaseEndDate", "Lease Expiration", 13, True, ColumnTypes.RentRollLeaseEndDate,
                                           Nothing))

                    mARCols.Add(New URDCol("PercentOwnership", "Ownership %", 15, True, ColumnTypes.RentRollPercentOwnership,
                                           Nothing))
                    mARCols.Add(New URDCol("SQFT", "SQ FT", 17, True, ColumnTypes.RentRollSQFT,
                                           Nothing))
                    mARCols.Add(New URDCol("RecurringAmount", "Rec Amount", 19, True, ColumnTypes.RentRollRecurringCharges,
                                           Nothing))
                    mARCols.Add(New URDCol("SecurityDeposit", "Sec Dep", 20, True, ColumnTypes.RentRollSecurityDeposit,
                                           Nothing))

                    mARCols.Add(New URDCol("ChargesMTD", "Charges MTD", 21, True, ColumnTypes.RentRollChargesMTD,
                                           Nothing))
                    mARCols.Add(New URDCol("PaymentsMTD", "Payments MTD", 23, True, ColumnTypes.RentRollPaymentsMTD,
                                           Nothing))
                    mARCols.Add(New URDCol("AdjustmentsMTD", "Adjustments MTD", 24, True, ColumnTypes.RentRollAdjustmentsMTD,
                                           Nothing))

                    mARCols.Add(New URDCol("LastPaymentDate", "Last Payment", 25, True, ColumnTypes.RentRollLastPaymentDate,
                                           Nothing))

                    mARCols.Add(New URDCol("BalanceDue", "Balance Due", 27, True, ColumnTypes.RentRollBalanceDue,
                                           Nothing))
                    Me.chkCurrentOwners.Visible = True
                    Me.chkPriorOwners.Visible = True

                ' RentRollDetail builds the RentRoll list again with the same types and numbers;
                ' only the Case label differs.
                Case Enums.ReportTypes.RentRollDetail
                    mARCols = New ArrayList()
                    mARCols.Add(New URDCol("UnitNumber", "Unit #", 1, True, ColumnTypes.RentRollUnitNumber,
                                           Nothing))
                    mARCols.Add(New URDCol("AccountNumber", "Account #", 3, True, ColumnTypes.RentRollAccountNumber,
                                           Nothing))
                    mARCols.Add(New URDCol("DisplayName", "Display Name", 5, True, ColumnTypes.RentRollDisplayName,
                                           Nothing))
                    mARCols.Add(New URDCol("UnitAddress", "Unit Address", 7, True, ColumnTypes.RentRollUnitAddress,
                                           Nothing))
                    mARCols.Add(New URDCol("LeaseStatus", "Lease Status", 9, True, ColumnTypes.RentRollLeaseStatus,
                                           Nothing))
                    mARCols.Add(New URDCol("LeaseStartDate", "Lease Start", 11, True, ColumnTypes.RentRollLeaseStartDate,
                                           Nothing))
                    mARCols.Add(New URDCol("LeaseEndDate", "Lease Expiration", 13, True, ColumnTypes.RentRollLeaseEndDate,
                                           Nothing))

                    mARCols.Add(New URDCol("PercentOwnership", "Ownership %", 15, True, ColumnTypes.RentRollPercentOwnership,
                                           Nothing))
                    mARCols.Add(New URDCol("SQFT", "SQ FT", 17, True, ColumnTypes.RentRollSQFT,
                                           Nothing))
                    mARCols.Add(New URDCol("RecurringAmount", "Rec Amount", 19, True, ColumnTypes.RentRollRecurringCharges,
                                           Nothing))
                    mARCols.Add(New URDCol("SecurityDeposit", "Sec Dep", 20, True, ColumnTypes.RentRollSecurityDeposit,
                                           Nothing))

                    mARCols.Add(New URDCol("ChargesMTD", "Charges MTD", 21, True, ColumnTypes.RentRollChargesMTD,
                                           Nothing))
                    mARCols.Add(New URDCol("PaymentsMTD", "Payments MTD", 23, True, ColumnTypes.RentRollPaymentsMTD,
                                           Nothing))
                    mARCols.Add(New URDCol("AdjustmentsMTD", "Adjustments MTD", 24, True, ColumnTypes.RentRollAdjustmentsMTD,
                                           Nothing))

                    mARCols.Add(New URDCol("LastPaymentDate", "Last Payment", 25, True, ColumnTypes.RentRollLastPaymentDate,
                                           Nothing))

                    mARCols.Add(New URDCol("BalanceDue", "Balance Due", 27, True, ColumnTypes.RentRollBalanceDue,
                                           Nothing))
                    Me.chkCurrentOwners.Visible = True
                    Me.chkPriorOwners.Visible = True
                ' APPayeeStatementDetail fixes its six columns. The grid is made read-only and
                ' disabled, report options, add and edit are turned off, and the move buttons are
                ' hidden. pnlGroupBy is shown only for this type.
                Case Enums.ReportTypes.APPayeeStatementDetail
                    mARCols = New ArrayList()
                    ' Six columns take 0 to 5 from iNextSlot, and all are created with True.
                    Dim iNextSlot As Integer = 0
                    mARCols.Add(New URDCol("PostingDate", "Posting Date", iNextSlot, True, ColumnTypes.APDistPostingDate,
                                           Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("CheckDate", "Check Date", iNextSlot, True, ColumnTypes.APDistCheckDate,
                                           Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("Payee", "Payee", iNextSlot, True, ColumnTypes.APDistPayee,
                                           Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("Description", "Description", iNextSlot, True, ColumnTypes.APDistDescription,
                                           Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("InvoiceNumber", "Invoice Number", iNextSlot, True, ColumnTypes.APDistInvoiceNumber,
                                           Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("CheckNumber", "Check Number", iNextSlot, True, ColumnTypes.APDistCheckNumber,
                                           Nothing))
                    iNextSlot += 1
                    Me.chkHideZeroBal.Visible = False
                    Me.chkIncludeTAccts.Visible = False
                    Me.pnlBalSheetColumns.Visible = False
                    Me.chkSplitOutREAccount.Visible = False
                    Me.chkIncludeRenters1.Visible = False
                    Me.chkIncludeOtherContactTypes.Visible = False
                    Me.pnlPriorOwner.Visible = False

                    Me.pnlStandardOptions.Visible = True
                    Me.chkCurrentOwners.Visible = False
                    Me.chkPriorOwners.Visible = False
                    Me.dgColumns.ReadOnly = True
                    Me.dgColumns.Enabled = False
                    Me.btnReportOptions.Enabled = False
                    Me.llAddBlank.Enabled = False
                    Me.llEdit.Enabled = False
                    Me.btnUp.Visible = False
                    Me.btnDown.Visible = False
                    Me.pnlGroupBy.Visible = True
                ' Bank certificate offers prior-owner grouping. None of its columns is named
                ' Account Number, so the prior-owner box defaults to the first column, Address.
                Case Enums.ReportTypes.BankCertificate
                    mARCols = New ArrayList()
                    Dim iNextSlot As Integer = 0
                    ' The PBK column types appear in this case alone. The nine columns take 0 to 8
                    ' and are all created with True.
                    mARCols.Add(New URDCol("Address", "Address", iNextSlot, True, ColumnTypes.PBKAddress,
                                           Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("LotNumber", "Lot #", iNextSlot, True, ColumnTypes.PBKLotNumber,
                                           Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("PrimaryOwner", "Primary Owner", iNextSlot, True, ColumnTypes.PBKOwner,
                                           Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("PBKType", "Type", iNextSlot, True, ColumnTypes.PBKType,
                                           Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("SerialNumber", "Serial Number", iNextSlot, True, ColumnTypes.PBKSerialNumber,
                                           Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("IssuedTo", "Issued To", iNextSlot, True, ColumnTypes.PBKIssuedTo,
                                           Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("IsOwner", "Is Owner", iNextSlot, True, ColumnTypes.PBKIsOwner,
                                           Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("Issued", "Issued", iNextSlot, True, ColumnTypes.PBKIssued,
                                           Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("Expires", "Expires", iNextSlot, True, ColumnTypes.PBKExpires,
                                           Nothing))
                    iNextSlot += 1
                    Me.chkHideZeroBal.Visible = False
                    Me.chkIncludeTAccts.Visible = False
                    Me.pnlBalSheetColumns.Visible = False
                    Me.chkSplitOutREAccount.Visible = False
                    Me.chkIncludeRenters1.Visible = False
                    Me.chkIncludeOtherContactTypes.Visible = False
                    Me.pnlPriorOwner.Visible = True

                    Me.pnlStandardOptions.Visible = True
                    Me.chkCurrentOwners.Visible = True
                    Me.chkPriorOwners.Visible = True
                    bPriorOwners = True
                ' Four report types share this list, and the counter runs from 0 to 12.
                Case Enums.ReportTypes.TransBillingListing, Enums.ReportTypes.PayPlansDetail,
                     Enums.ReportTypes.PayPlansSummary, Enums.ReportTypes.PayPlansSummary_by_PlanName
                    mARCols = New ArrayList()
                    Dim iNextSlot As Integer = 0
                    ' Apart from OptOut, these columns use the HomeownerActivity types. The first
                    ' seven are created with True and the last six with False.
                    mARCols.Add(New URDCol("AccountNumber", "Account Number", iNextSlot, True,
                                           ColumnTypes.HomeownerActivityAccountNumber, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("DisplayName", "Owner", iNextSlot, True,
                                           ColumnTypes.HomeownerActivityOwner, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("PriorBalance", "Prior Balance", iNextSlot, True,
                                           ColumnTypes.HomeownerActivityPriorBalance, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("Charges", "Charges", iNextSlot, True,
                                           ColumnTypes.HomeownerActivityCharges, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("Payments", "Payments", iNextSlot, True,
                                           ColumnTypes.HomeownerActivityPayments, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("Adj", "Adj", iNextSlot, True,
                                           ColumnTypes.HomeownerActivityAdj, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("Balance", "Balance", iNextSlot, True,
                                           ColumnTypes.HomeownerActivityBalance, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("UnitAddress", "Unit Address", iNextSlot, False,
                                           ColumnTypes.HomeownerActivityUnitAddress, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("UnitNumber", "Unit Number", iNextSlot, False,
                                           ColumnTypes.HomeownerActivityUnitNumber, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("LotNumber", "Lot Number", iNextSlot, False,
                                           ColumnTypes.HomeownerActivityLotNumber, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("MailingAddress", "Mailing Address", iNextSlot, False,
                                           ColumnTypes.HomeownerActivityMailingAddress, Nothing))
                    iNextSlot += 1
                    mARCols.Add(New URDCol("MailingUnitNumber", "Mailing Unit Number", iNextSlot, False,
                                           ColumnTypes.HomeownerActivityMailingUnitNumber, Nothing))
                    iNextSlot += 1
                    ' Transaction Billing Listing and Pay Plans reports
                    mARCols.Add(New URDCol("OptOut", "CA Opt-Out", iNextSlot, False, ColumnTypes.ContactCAOptOut, Nothing))
                    iNextSlot += 1
                    Me.chkPriorOwners.Checked = True
                    Me.chkCurrentOwners.Checked = True
                Case Enums.ReportTypes.Nine_One_One
                Case Enums.ReportTypes.Nine_One_One_Detail
                ' These cases build no list and leave mARCols as it was. The steps below then
                ' refill the grid from the list already held. Types not named in any Case take the
                ' same path.
                Case Enums.ReportTypes.Homeowner_Activity_Annex
            End Select
            ' SortOptions runs after mARCols is rebuilt and before the grid and the sort box are
            ' refilled.
            Call SortOptions()
            ' The prior-owner box lists every available column in definition order, because it is
            ' filled before mARCols is sorted. The entry whose DisplayName is exactly "Account
            ' Number" becomes the default; otherwise the first column is used. Example: the Unit
            ' account column is created with AccountNumber and Account #, neither of which equals
            ' Account Number, so the GroupName column is selected.
            If bPriorOwners Then
                Me.cmbPriorOwner.Properties.Items.Clear()
                ' The loop does not stop at a match. If more than one column has the DisplayName
                ' Account Number, the last one in list order becomes the default.
                Dim DefaultBase As ComboObj = Nothing
                For Each oCol As URDCol In mARCols
                    ' The entry ID is the ColumnType. Custom-field or billing-parameter columns
                    ' share one type, so their entries have equal IDs and differ only in name.
                    Dim combo As New ComboObj(CInt(oCol.ColumnType), oCol.DisplayName)
                    Me.cmbPriorOwner.Properties.Items.Add(combo)
                    If oCol.DisplayName = "Account Number" Then
                        DefaultBase = combo
                    End If
                Next
                ' With an empty column list the box keeps no selection.
                If Me.cmbPriorOwner.Properties.Items.Count > 0 Then
                    If DefaultBase IsNot Nothing Then
                        ' DefaultBase is the very ComboObj instance added in the loop, so the
                        ' entry is selected without a lookup by ID. This matters because several
                        ' entries can share one ID.
                        Me.cmbPriorOwner.SelectedItem = DefaultBase
                    Else
                        Me.cmbPriorOwner.SelectedIndex = 0
                    End If
                End If
            Else
                ' Types without prior-owner grouping get an empty box, so no entry from an earlier
                ' selection remains pickable.
                Me.cmbPriorOwner.Properties.Items.Clear()
            End If
            ' The grid and the sort box are cleared before refilling; otherwise rows and entries
            ' from the previous type would pile up.
            dgColumns.ClearDG()
            Me.cmbSortOrder.Properties.Items.Clear()
            ' Sorted is set before the items are added, so the editor also keeps its list in
            ' sorted order.
            Me.cmbSortOrder.Properties.Sorted = True
            ' First pass: copy the saved Include and ColumnIndex onto each freshly built column
            ' with the same ColumnType, so the grid starts from the stored definition. The inner
            ' loop never exits early, so when several saved entries match, the values of the last
            ' one stay.
            For Each oCol As URDCol In mARCols
                ' This pass reads mURD.URDColumns1 without changing it. Only the freshly built
                ' columns in mARCols are written.
                For Each oCol1 As URDCol In mURD.URDColumns1
                    ' Example: the built GroupCode column is checked against a saved list that
                    ' holds GroupCode once with Include False. The column takes False and that
                    ' entry's ColumnIndex. Every built column is compared with every saved entry.
                    If oCol1.ColumnType = oCol.ColumnType Then
                        Dim bIncludeCheck As Boolean = True
                        ' Many custom-field columns share HomeOwnerCF, so for that type the Tags
                        ' (CFTypeID) must also be equal. In this pass every other type,
                        ' HomeOwnerBillingParameter and UnitCF included, matches on ColumnType
                        ' alone.
                        If oCol1.ColumnType = ColumnTypes.HomeOwnerCF Then
                            If oCol1.Tag <> oCol.Tag Then
                                bIncludeCheck = False
                            End If
                        End If
                        If bIncludeCheck Then
                            ' A saved column whose type this report no longer builds is ignored
                            ' here. A built column with no saved match keeps the number and flag
                            ' it was created with.
                            oCol.Include = oCol1.Include
                            oCol.ColumnIndex = oCol1.ColumnIndex
                        End If
                    End If
                Next
            Next
            ' Sort only after the saved ColumnIndex values are copied in and before any grid row
            ' is created, because rows are added in list order. URDSorter holds the ordering rule.
            mARCols.Sort(New URDSorter)
            ' A new list is made on every run, so entries from the previous type cannot reach the
            ' sort box through it.
            SortCombo = New Generic.List(Of ComboObj)
            Dim DefaultSort As ComboObj = Nothing
            For Each col As URDCol In mARCols
                Dim DGR As New DJDataGridViewRow
                ' Row and column point at each other. The restore pass below reaches the row
                ' through col.DGVR, so this link must exist before that pass runs.
                DGR.Tag = col
                col.DGVR = DGR
                DGR.CreateCells(Me.dgColumns, col.LoadDGRParams)
                ' APAging30day, APAging60day, APAging90day and HomeOwnerCF columns appear in the
                ' grid but are never offered as sort keys. Each sort entry takes the ColumnType as
                ' its ID and carries the URDCol itself.
                If Not (col.ColumnType = ColumnTypes.APAging30day Or col.ColumnType = ColumnTypes.APAging60day _
                    Or col.ColumnType = ColumnTypes.APAging90day Or col.ColumnType = ColumnTypes.HomeOwnerCF) Then
                    ' The entry text is ColumnName, while cmbPriorOwner shows DisplayName, so the
                    ' same column can appear under different texts in the two boxes.
                    SortRow = New ComboObj(CInt(col.ColumnType), col.ColumnName, col)
                    Dim bSkip As Boolean = False
                    ' The posting-code column is left out of the sort list when the definition's
                    ' BaseType is ARAgingDetail or ARAgingDetailbyStreetName. The test reads
                    ' mURD.BaseType, not the eType just picked in the combo.
                    If col.ColumnType = ColumnTypes.ARAgingDetailPostingCode And mURD.BaseType = Enums.ReportTypes.ARAgingDetail Then
                        bSkip = True
                    End If
                    If col.ColumnType = ColumnTypes.ARAgingDetailPostingCode And mURD.BaseType = Enums.ReportTypes.ARAgingDetailbyStreetName Then
                        bSkip = True
                    End If

                    If Not bSkip Then
                        SortCombo.Add(SortRow)
                        ' The entry matching the saved SortColumn becomes the default. A
                        ' GLTrialBalanceAccountNumber column also becomes the default when it is
                        ' not the saved one. The last assignment in row order wins, so a saved
                        ' sort column reached later replaces it, and one reached earlier is
                        ' replaced by it.
                        If mURD.SortColumn = col.ColumnType Then
                            DefaultSort = SortRow
                        ElseIf col.ColumnType = ColumnTypes.GLTrialBalanceAccountNumber Then
                            DefaultSort = SortRow
                        End If
                        ' Each unit-address column adds a second sort entry with the fixed ID 163
                        ' and no URDCol attached. That entry is chosen as default when the saved
                        ' SortColumn is ARAgingUnitAddressStreetNameFirst.
                        If col.ColumnType = ColumnTypes.ARAgingUnitAddressOriginal Or
                            col.ColumnType = ColumnTypes.ARAgingDetailbyPCUnitAddress Or
                            col.ColumnType = ColumnTypes.ARAgingDetailUnitAddress Then
                            SortRow = New ComboObj(163, "Unit Address (by Street Name then Number)", Nothing)
                            ' The extra entry is added right after its unit-address column's own
                            ' entry. The SortCombo.Sort call below decides where both finally
                            ' appear.
                            SortCombo.Add(SortRow)
                            If mURD.SortColumn = ColumnTypes.ARAgingUnitAddressStreetNameFirst Then
                                DefaultSort = SortRow
                            End If
                        End If
                    End If
                End If
            Next
            ' List.Sort() with no comparer uses ComboObj's own comparison. It throws
            ' InvalidOperationException if ComboObj is not comparable.
            SortCombo.Sort()
            ' The items are added in one call after sorting, so the box receives them already in
            ' order.
            Me.cmbSortOrder.Properties.Items.AddRange(SortCombo)
            ' If no entry matched, the sort box keeps no selection, since its items were just
            ' cleared.
            If DefaultSort IsNot Nothing Then
                Me.cmbSortOrder.SelectedItem = DefaultSort
            End If
            ' When APPayeeStatementDetail has no default sort, it falls back to the entry whose
            ' text, trimmed and lowercased, is exactly postingdate. The text "Posting Date", with
            ' a space, would not match, and if nothing matches the box stays empty.
            If Me.cmbBaseType.SelectedItem IsNot Nothing AndAlso DirectCast(Me.cmbBaseType.SelectedItem, ComboObj).ID = Enums.ReportTypes.APPayeeStatementDetail AndAlso Me.cmbSortOrder.SelectedItem Is Nothing Then
                ' Every item in the box came from SortCombo, so each converts to ComboObj in this
                ' loop. Exit For keeps the first match if several entries share the text.
                For Each combo As ComboObj In Me.cmbSortOrder.Properties.Items
                    If combo.Text.Trim.ToLower = "postingdate" Then
                        Me.cmbSortOrder.SelectedItem = combo
                        Exit For
                    End If
                Next
            End If
            ' Only ASC and DESC change the radio buttons. Any other SortORder leaves both as they
            ' were.
            If mURD.SortORder = UserReportDefinition.SortOrders.ASC Then
                Me.rdoAsc.Checked = True
            Else
                If mURD.SortORder = UserReportDefinition.SortOrders.DESC Then
                    Me.rdoDesc.Checked = True
                End If
            End If
            ' Saved Blank columns are never in mARCols, so they are recreated here from the saved
            ' list. Only blanks with Include set come back; an excluded blank is dropped from the
            ' grid.
            If mURD.URDColumns1.Count > 0 Then
                ' Blanks are placed in the order of the saved list and before the second restore
                ' pass. Each blank's ColumnIndex is taken as a position among the rows already in
                ' the grid at that moment.
                For Each cl As URDCol In mURD.URDColumns1
                    If cl.ColumnType = ColumnTypes.Blank And cl.Include Then
                        Dim DGR As New DJDataGridViewRow
                        ' A restored blank row always shows the name <Blank>, whatever name was
                        ' stored.
                        cl.ColumnName = "<Blank>"
                        ' The grid row's Tag is the saved URDCol itself, not a new column, so the
                        ' row and the entry in mURD are the same object.
                        DGR.Tag = cl
                        cl.DGVR = DGR
                        DGR.CreateCells(dgColumns, cl.LoadDGRParams)
                        ' The move offset is ColumnIndex minus the row's current index. Example: a
                        ' new row at index 10 with ColumnIndex 3 gives (10 - 3) * -1 = -7, which
                        ' moves it up seven places to index 3. Blanks are placed one at a time in
                        ' saved-list order, so a later move can shift a row placed earlier.
                        dgColumns.MoveRow(DGR, (dgColumns.AllRows.IndexOf(DGR) - cl.ColumnIndex) * -1)
                    End If
                Next
            End If
            ' Second pass, run after the grid rows exist: for each available column, the first
            ' saved entry of the same type writes its state into that column's grid row. The inner
            ' loop stops at the first match here, while the first pass above lets the last match
            ' win.
            If mURD.URDColumns1.Count > 0 Then
                For Each cl As URDCol In mARCols
                    For Each cl1 As URDCol In mURD.URDColumns1
                        ' A saved entry whose ColumnType is not built for this type never matches
                        ' here, so it neither adds nor changes a row. Saved blanks are in this
                        ' group and were placed above.
                        If cl1.ColumnType = cl.ColumnType Then
                            ' Billing-parameter columns all share HomeOwnerBillingParameter. A
                            ' saved entry counts only when both Tags are set and hold the same
                            ' ParameterID; otherwise the search moves on to the next saved entry.
                            If cl1.ColumnType = ColumnTypes.HomeOwnerBillingParameter Then
                                ' Example: saved entries with ParameterID 5 and 7 are checked
                                ' against a built column with ParameterID 7. The first fails the
                                ' comparison and Continue For moves on; the second matches and
                                ' ends the search.
                                If cl1.Tag IsNot Nothing And cl.Tag IsNot Nothing Then
                                    ' Both Tags must be UnitBillingParam objects. A Tag of any
                                    ' other type makes CType throw InvalidCastException.
                                    If CType(cl1.Tag, UnitBillingParam).ParameterID = CType(cl.Tag, UnitBillingParam).ParameterID Then
                                        ' Column 0 of the row gets Include and column 2 the
                                        ' display name. The Include written here is the value the
                                        ' first pass copied onto the new column.
                                        dgColumns.SetCellValue(cl.DGVR, 0, cl.Include)
                                        dgColumns.SetCellValue(cl.DGVR, 2, cl1.DisplayName)
                                        ' The saved entry takes its column name from the list
                                        ' built in this method.
                                        cl1.ColumnName = cl.ColumnName
                                        ' From here on the grid row's Tag points at the saved
                                        ' URDCol instead of the freshly built one. cl.DGVR still
                                        ' points at the row, so both objects reach the same row.
                                        cl.DGVR.Tag = cl1
                                        ' Exit For leaves only the inner loop over the saved
                                        ' entries. The outer loop then moves on to the next
                                        ' available column.
                                        Exit For
                                    Else
                                        Continue For
                                    End If
                                Else
                                    Continue For
                                End If
                            ElseIf cl1.ColumnType = ColumnTypes.HomeOwnerCF Then
                                ' Example: a built custom field with CFTypeID 12 is checked
                                ' against saved entries 9 and 12. It passes over 9 and stops at
                                ' 12; with no saved 12, its row keeps the values it was created
                                ' with.
                                If cl1.Tag IsNot Nothing And cl.Tag IsNot Nothing Then
                                    If xNullFunctions.iNull(cl1.Tag, 0, True) = xNullFunctions.iNull(cl.Tag, 0, True) Then
                                        ' Unlike the other two branches, this one writes the
                                        ' freshly built DisplayName, which came from
                                        ' CFDisplayName. It also leaves the row's Tag on the
                                        ' freshly built column; only ColumnName is copied onto the
                                        ' saved entry.
                                        dgColumns.SetCellValue(cl.DGVR, 0, cl.Include)
                                        dgColumns.SetCellValue(cl.DGVR, 2, cl.DisplayName)
                                        cl1.ColumnName = cl.ColumnName
                                        Exit For
                                    Else
                                        Continue For
                                    End If
                                Else
                                    Continue For
                                End If
                            Else
                                ' Every other type, UnitCF included, matches on ColumnType alone.
                                ' The first saved entry of that type supplies the display name and
                                ' becomes the row's Tag.
                                dgColumns.SetCellValue(cl.DGVR, 0, cl.Include)
                                dgColumns.SetCellValue(cl.DGVR, 2, cl1.DisplayName)
                                cl1.ColumnName = cl.ColumnName
                                cl.DGVR.Tag = cl1
                                Exit For
                            End If
                        End If
                    Next
                Next
            End If
            ' SetProperties is called once, after every row has been created, moved and given its
            ' restored values.
            dgColumns.SetProperties()
            ' Down is enabled only when exactly one row is selected and the grid holds more than
            ' one row. This method never disables it.
            If dgColumns.SelectedRows.Count = 1 AndAlso dgColumns.AllRows.Count > 1 Then
                Me.btnDown.Enabled = True
            End If
            ' The option checkboxes are loaded from mURD for every type, visible or not. This
            ' happens after the Select, so these values replace any Checked value set in a case
            ' above.
            Me.chkCurrentOwners.Checked = mURD.IncludeCurrentOwners
            Me.chkPriorOwners.Checked = mURD.IncludePriorOwners

            Me.chkShowPostingCodeSummary.Checked = mURD.ShowPostingCodeSummary
            Me.chkSplitOutREAccount.Checked = mURD.SplitOutREAccount
            ' chkSplitRE is neither shown nor hidden anywhere in this method; only its Checked
            ' value is set here.
            Me.chkSplitRE.Checked = mURD.SplitREByEquityReserve
            Me.txtRELabel.Text = mURD.RELabel
            Me.txtNetIncomeLabel.Text = mURD.NetIncomeLabel
        End If
        ' Runs even when no type is selected.
        Me.dgColumns.DisableSorting()
    End Sub

End Class
