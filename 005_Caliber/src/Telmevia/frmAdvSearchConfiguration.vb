' A dialog for editing advanced search settings: which of six tabs are visible, the named search
' textboxes on each tab, the fields each textbox searches, and the result columns each tab shows.
' The constructor works on a serialized copy of the caller's settings, and the handlers edit that
' copy's tab and textbox objects directly. Picking a tab refills the textbox, field and column
' lists, and picking a textbox checks its fields. The bIsLoading flag stops the ItemCheck handlers
' from rewriting settings while code fills the lists. Save rebuilds the tab list from the
' checklist and persists it.
Imports Caliber
Namespace Global.Telmevia
Public Class frmAdvSearchConfiguration
    Private mSettings As Common_Objects.AdvSearchSettings
    ''' <summary>
    ''' Starts True so that ItemCheck events raised while Load fills the lists are ignored; Load
    ''' clears it only after LoadSettings finishes.
    ''' </summary>
    Private bIsLoading As Boolean = True

    ''' <summary>
    ''' Returns the working copy. After Cancel it can still hold edits made in the dialog, because
    ''' the handlers change its objects in place.
    ''' </summary>
    Public ReadOnly Property Settings As Common_Objects.AdvSearchSettings
        Get
            Return mSettings
        End Get
    End Property

    Sub New(ByVal advSS As Common_Objects.AdvSearchSettings)

        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        ' The dialog edits a copy, so Close leaves the caller's settings as they were.
        If advSS IsNot Nothing Then
            ' A DataContractSerializer round trip through memory gives a deep copy, so edits here
            ' don't touch advSS's objects. A Nothing argument leaves mSettings Nothing, and
            ' LoadSettings then creates a default instance.
            Dim ms As New IO.MemoryStream
            Dim sf As New System.Runtime.Serialization.DataContractSerializer(GetType(Common_Objects.AdvSearchSettings))
            sf.WriteObject(ms, advSS)
            ' Rewinds the stream after writing; without this, ReadObject would start reading at
            ' the end of the data.
            ms.Position = 0
            mSettings = DirectCast(sf.ReadObject(ms), Common_Objects.AdvSearchSettings)
        End If
    End Sub

    Private Sub frmAdvSearchConfiguration_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadSettings()
        bIsLoading = False
    End Sub
    Private Sub LoadSettings()
        If mSettings Is Nothing Then mSettings = New Common_Objects.AdvSearchSettings
        LoadTabs()
    End Sub

    Private Sub LoadTabs()
        ' This fixed order sets the checklist order and, after Save, the order of mSettings.Tabs.
        ' Each item is the SearchTab object itself, checked when its Visible flag is set.
        Dim sTabs() As String = {"Account", "Client", "Group", "Division", "Vendor", "A/P"}
        clstTabs.Items.Clear()
        For Each stab In sTabs
            clstTabs.Items.Add(mSettings.GetTabByName(stab), mSettings.GetTabByName(stab).Visible)
        Next
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' The list is refilled with the same SearchTab objects that are shown in clstTabs, so
        ' textbox and column edits made on them are kept. Any tab not among the six names is
        ' dropped.
        mSettings.Tabs.Clear()
        For Each atb As Common_Objects.AdvSearchSettings.SearchTab In clstTabs.Items
            ' Visible is taken from the item's current check box, found by the item's position in
            ' the list.
            atb.Visible = clstTabs.GetItemChecked(clstTabs.Items.IndexOf(atb))
            mSettings.Tabs.Add(atb)
        Next
        mSettings.Save()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub clstTabs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clstTabs.SelectedIndexChanged
        'Populate the TextboxList (listbox)
        If mSettings Is Nothing Or clstTabs.SelectedItem Is Nothing Then Exit Sub
        ' Raised so that refilling the three lists cannot trigger the ItemCheck handlers and
        ' change the textbox fields or result columns.
        bIsLoading = True
        LoadSearchTextboxes()
        'Populate the SelectedFields (checkedlistbox)
        LoadSearchableFields()
        'Populate the SelectedColumns (checkedlistbox)
        LoadResultsColumns()
        bIsLoading = False
    End Sub
    Private Sub LoadSearchTextboxes()
        lstTextboxes.Items.Clear()
        For Each tb As Common_Objects.AdvSearchSettings.SearchTextBox In CType(clstTabs.SelectedItem, Common_Objects.AdvSearchSettings.SearchTab).Textboxes
            lstTextboxes.Items.Add(tb)
        Next
    End Sub
    Private Sub LoadSearchableFields()
        Dim fields() As String = Nothing
        clstFields.Items.Clear()
        ' Chooses the fields that can be searched from the tab's name. "A/P" matches no case and
        ' gets an empty list, so nothing on that tab can be searched.
        Select Case CType(clstTabs.SelectedItem, Common_Objects.AdvSearchSettings.SearchTab).Name
            Case "Account"
                fields = {"FirstName1", "MiddleInitial1", "LastName1", "FirstName2", "MiddleInitial2", "LastName2", "DisplayName", "Entity", "MailingAddress1", "MailingAddress2",
                            "MailingUnitNumber", "MailingCity", "MailingState", "MailingZipCode", "MailingCountry", "AccountNumber", "AccountNumber2",
                            "PriorAccountNumber", "SecurityCode", "UnitAddress1", "UnitAddress2", "UnitCity", "UnitState", "UnitZipCode", "UnitCountry", "LotNumber",
                            "UnitNumber", "ParcelNumber", "Block", "FilingNumber", "DistrictNumber", "Username", "OfficialDeedNames"}
            Case "Client"
                fields = {"ClientName", "ClientCode", "LegalName"}
            Case "Group"
                fields = {"GroupName", "GroupCode"}
            Case "Division"
                fields = {"Name"}
            Case "Vendor"
                fields = {"CompanyName", "Location", "DBA", "PrimaryContactName", "VendorCode", "Address1", "Address2", "City", "State", "Zip", "Country",
                 "Phone", "Fax", "Email", "Website", "RemitAddress1", "RemitAddress2", "RemitCity", "RemitState", "RemitZip", "RemitCountry",
                 "EIN", "StateTaxID", "BusinessLicense", "ContractorLicense"}
            Case Else
                fields = {}
        End Select
        For Each fld As String In fields
            clstFields.Items.Add(fld)
        Next
    End Sub
    Private Sub LoadResultsColumns()
        Dim columns() As String = Nothing
        ' The field lists in LoadSearchableFields are subsets of these column lists; for Account
        ' they add ClientName, ClientCode and the Is* flags. VerifyInResultsColumns relies on this
        ' when it looks up a field's index here.
        Dim tab As Common_Objects.AdvSearchSettings.SearchTab = clstTabs.SelectedItem
        clstResultsColumns.Items.Clear()
        Select Case tab.Name
            Case "Account"
                columns = {"FirstName1", "MiddleInitial1", "LastName1", "FirstName2", "MiddleInitial2", "LastName2", "DisplayName", "Entity", "MailingAddress1", "MailingAddress2",
                            "MailingUnitNumber", "MailingCity", "MailingState", "MailingZipCode", "MailingCountry", "AccountNumber", "AccountNumber2",
                            "PriorAccountNumber", "SecurityCode", "UnitAddress1", "UnitAddress2", "UnitCity", "UnitState", "UnitZipCode", "UnitCountry", "LotNumber",
                            "UnitNumber", "ParcelNumber", "Block", "FilingNumber", "DistrictNumber", "Username", "OfficialDeedNames",
                            "ClientName", "ClientCode", "IsCurrent", "IsOwner", "IsOccupant", "IsRenter"}
            Case "Client"
                columns = {"ClientName", "ClientCode", "LegalName"}
            Case "Group"
                columns = {"GroupName", "GroupCode"}
            Case "Division"
                columns = {"Name"}
            Case "Vendor"
                columns = {"CompanyName", "Location", "DBA", "PrimaryContactName", "VendorCode", "Address1", "Address2", "City", "State", "Zip", "Country",
                 "Phone", "Fax", "Email", "Website", "RemitAddress1", "RemitAddress2", "RemitCity", "RemitState", "RemitZip", "RemitCountry",
                 "EIN", "StateTaxID", "BusinessLicense", "ContractorLicense"}
            Case Else
                columns = {}
        End Select
        For Each col As String In columns
            ' A column starts checked only if the tab's ResultsColumns already holds that name.
            clstResultsColumns.Items.Add(col, tab.ResultsColumns.Contains(col))
        Next
    End Sub

    Private Sub lstTextboxes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTextboxes.SelectedIndexChanged
        bIsLoading = True
        ' update selected fields (checklist on right) based on selected textbox
        If Not lstTextboxes.SelectedItem Is Nothing Then
            ' The textbox is looked up again by tab name and by the list item's display text. This
            ' relies on that text matching the name GetTextboxByName searches for.
            Dim tb As Common_Objects.AdvSearchSettings.SearchTextBox = mSettings.GetTabByName(CType(clstTabs.SelectedItem, Common_Objects.AdvSearchSettings.SearchTab).Name) _
                                                            .GetTextboxByName(lstTextboxes.SelectedItem.ToString)
            For i As Integer = 0 To clstFields.Items.Count - 1
                ' Sets each field's check box from the textbox's fields while bIsLoading is
                ' raised, so the checks do not rebuild SearchableFields.
                clstFields.SetItemChecked(i, tb.ContainsSearchableField(clstFields.Items(i).ToString))
            Next
        End If
        ' With no textbox selected the field list is disabled, because a check would have no
        ' textbox to update.
        clstFields.Enabled = Not lstTextboxes.SelectedItem Is Nothing
        bIsLoading = False
    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        DeleteToolStripMenuItem.Enabled = Not lstTextboxes.SelectedItem Is Nothing
    End Sub

    Private Sub AddSearchTextboxToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddSearchTextboxToolStripMenuItem.Click
        If clstTabs.SelectedItem Is Nothing Then Exit Sub
        Dim sNewTextName As String = InputBox("Please enter the name for this new textbox:", "Search Textbox Name")
        ' An empty reply, which is also what InputBox returns on Cancel, adds nothing. Names are
        ' not checked for duplicates. The new textbox has no searchable fields and is added to
        ' both the tab and the list.
        If sNewTextName <> "" Then
            Dim atb As New Common_Objects.AdvSearchSettings.SearchTextBox(sNewTextName, "")
            mSettings.GetTabByName(CType(clstTabs.SelectedItem, Common_Objects.AdvSearchSettings.SearchTab).Name).Textboxes.Add(atb)
            lstTextboxes.Items.Add(atb)
        End If
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        If MsgBox("Are you sure you want to delete this search textbox?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
            Dim atb As Common_Objects.AdvSearchSettings.SearchTextBox = lstTextboxes.SelectedItem
            lstTextboxes.Items.Remove(atb)
            ' Removes the same object from the tab's Textboxes so the deletion is saved along with
            ' the list change.
            mSettings.GetTabByName(CType(clstTabs.SelectedItem, Common_Objects.AdvSearchSettings.SearchTab).Name).Textboxes.Remove(atb)
        End If
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the box changes, so the handler builds the new state itself. For the
    ''' box being clicked it uses e.NewValue, and for every other box it uses GetItemChecked.
    ''' </summary>
    Private Sub clstFields_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clstFields.ItemCheck
        ' prevent itemcheck events from processing while loading TextboxList (LoadSearchTextboxes sub)
        If bIsLoading Then Exit Sub
        ' modify selected textbox selectedfields value
        If Not lstTextboxes.SelectedItem Is Nothing Then
            Dim tb As Common_Objects.AdvSearchSettings.SearchTextBox = lstTextboxes.SelectedItem
            ' SearchableFields is rebuilt from scratch in list order as pipe-separated names. For
            ' example, checking LastName1 while FirstName1 is checked gives
            ' "FirstName1|LastName1", and unchecking both gives "".
            tb.SearchableFields = "" ' reset selectedfields 
            For i As Integer = 0 To clstFields.Items.Count - 1
                Dim item As String = clstFields.Items(i)
                ' e.NewValue is a CheckState turned into a Boolean, so any state other than
                ' Unchecked counts as checked.
                If (clstFields.GetItemChecked(i) And Not i = e.Index) Or (i = e.Index And e.NewValue) Then
                    ' Each field kept as searchable is also forced into the tab's result columns.
                    VerifyInResultsColumns(item)
                    If tb.SearchableFields = "" Then
                        tb.SearchableFields = item
                    Else
                        tb.SearchableFields &= "|" & item
                    End If
                End If
            Next
        End If
    End Sub
    Private Sub VerifyInResultsColumns(ByVal [field] As String)
        If Not CType(clstTabs.SelectedItem, Common_Objects.AdvSearchSettings.SearchTab).ResultsColumns.Contains([field]) Then
            ' Checking the box raises clstResultsColumns_ItemCheck while bIsLoading is False, and
            ' that handler adds the name to ResultsColumns.
            clstResultsColumns.SetItemChecked(clstResultsColumns.Items.IndexOf([field]), True)
        End If
    End Sub
    ''' <summary>
    ''' Returns False if any textbox on the selected tab lists the column among its fields. The
    ''' names are compared exactly after splitting on "|".
    ''' </summary>
    Private Function VerifyNotInSearchableFields(ByVal resultscolumn As String) As Boolean
        Dim tab As Common_Objects.AdvSearchSettings.SearchTab = clstTabs.SelectedItem
        For Each mySearchTextBox As Common_Objects.AdvSearchSettings.SearchTextBox In tab.Textboxes
            If mySearchTextBox.SearchableFields.Split("|"c).Contains(resultscolumn) Then
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub clstResultsColumns_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clstResultsColumns.ItemCheck
        If bIsLoading Then Exit Sub
        If clstTabs.SelectedItem Is Nothing Then Exit Sub
        ' modify selected tab results columns
        Dim tab As Common_Objects.AdvSearchSettings.SearchTab = clstTabs.SelectedItem
        Dim sCurrentName As String = clstResultsColumns.Items(e.Index).ToString
        ' UNCHECK
        If tab.ResultsColumns.Contains(sCurrentName) And e.NewValue = CheckState.Unchecked Then
            If VerifyNotInSearchableFields(sCurrentName) Then
                tab.ResultsColumns.Remove(sCurrentName)
            Else
                ' do not let it uncheck, keep it checked
                e.NewValue = CheckState.Checked
                MsgBox("This column must be included because it is a searchable field.", vbExclamation, "Cannot Uncheck This Column")
            End If
            ' CHECK
        ElseIf Not tab.ResultsColumns.Contains(sCurrentName) And e.NewValue = CheckState.Checked Then
            ' The column is added only if it is not already there, so ResultsColumns has no
            ' duplicates from this path.
            tab.ResultsColumns.Add(sCurrentName)
        End If
    End Sub

End Class
End Namespace
