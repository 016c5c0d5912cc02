' Implements the search toolbox form: the user picks a search type from a combo box, types text,
' and runs a search on a background worker. Search types are fixed field names in arFixed plus
' custom field search types from the database. The fields shown come from a saved file when one
' exists, or else from the full pool. LoadForm rebuilds the type list in a set order:
' LoadSettings, then LoadCombo, then LoadCustomFieldSearchTypes. A search builds searchsql on the
' UI thread and runs it in bgw1_DoWork; bgw1_RunWorkerCompleted then shows the rows in
' frmSearchResults, selects a single match directly, or reports that nothing was found.
Imports System.Linq

Public Class frmSearch
    ''' <summary>
    ''' Rows of the most recent search. btnSearch_Click clears it, BuildResultsRows fills it from
    ''' the Results table, and it is passed to fSR.LoadForm.
    ''' </summary>
    Private arResults As New ArrayList()
    ''' <summary>
    ''' Both forms are recreated whenever they are Nothing or disposed, because closing them
    ''' disposes them between searches; WithEvents lets fSg_Cancelled receive the searching form's
    ''' Cancelled event.
    ''' </summary>
    Public WithEvents fSR As frmSearchResults
    Public WithEvents fSg As frmSearching
    ''' <summary>
    ''' Written by bgw1_DoWork on the worker thread and handed back through e.Result; the locals
    ''' named ds in other methods are separate DataSets.
    ''' </summary>
    Private ds As DataSet
    ''' <summary>
    ''' Set in btnSearch_Click to the selected entry's index in arFixed, or -1 for a custom field
    ''' search type; sent to the Search procedure and to fSR.LoadForm.
    ''' </summary>
    Private srcType As AlmeVo.Enums.SearchTypes
    ''' <summary>
    ''' Entries the combo box lists. Each is either a String from arFixed or a
    ''' Common_Objects.CFSearchType, and both kinds are handled wherever the list is walked.
    ''' </summary>
    Private mFields As New ArrayList()
    ''' <summary>
    ''' Pool of every available search type, passed with mFields to the configurator: the arFixed
    ''' names first, then custom field search types added by LoadCustomFieldSearchTypes.
    ''' </summary>
    Private mAllFields As New ArrayList()
    ''' <summary>
    ''' True only when searchconfig.bin was read and deserialized without error; LoadCombo falls
    ''' back to mAllFields when it is False.
    ''' </summary>
    Private bHasSettings As Boolean = False
    ''' <summary>
    ''' A name's position in this array is the number sent as the search type (for example "Account
    ''' Number" is index 6), so inserting or reordering names changes the numbers sent for every
    ''' name after that point.
    ''' </summary>
    Dim arFixed() As String = New String() {"Owner Last Name", "Owner First Name", "Street Address", "Owner Mailing Address", "Lot Number", "Unit Number", _
        "Account Number", "Division", "Client", "Group", "Client Code", "Group Code", "Invoice Number", "Check Number:  AP", "Check Number:  AR", _
    "Violation Number", "Work Order Number", "Vendor Name", "Security Code", "Prior Account Number", "Pass/Badge/Key #", "Vehicle License #", "Parking Space", _
    "Entity", "Account Number 2", "Contact Last Name", "Contact First Name", "Contact Mailing Address", "Email Address", "Phone Number", "Vendor Tax ID #", "Block", "Preferred Language"}
    ''' <summary>
    ''' Built on the UI thread in btnSearch_Click before the worker starts and read by bgw1_DoWork
    ''' on the worker thread.
    ''' </summary>
    Dim searchsql As String = ""

    Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Every method in the form uses the same wrapper: log entry, time the body with a
        ' Stopwatch, log and rethrow any exception, and log the elapsed milliseconds in Finally.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search", sender, e)

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            LoadForm()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the search type list and keeps the previous selection where possible. It runs when
    ''' the form loads and again after the configurator closes with OK.
    ''' </summary>
    Private Sub LoadForm()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search")

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            Dim i As Object
            Dim mString As String
            ' Captured before the items are cleared so the same entry can be reselected once the
            ' list is rebuilt, for example after reconfiguring.
            mString = cboSearch.Text
            mFields.Clear()
            mAllFields.Clear()

            'reset the fields list to be the basic fix array list fields
            mAllFields.AddRange(arFixed)

            'clear the combo box
            cboSearch.Items.Clear()
            'load search settings from file
            LoadSettings()

            'load the search combobox
            LoadCombo()

            'load custom field search type names
            LoadCustomFieldSearchTypes()
            ' Matches by display text, so a custom field search type is found again by its
            ' ToString, not by its object identity.
            If cboSearch.Items.Count > 0 And mString <> "" Then
                For Each i In cboSearch.Items
                    If i.ToString() = mString Then
                        cboSearch.SelectedItem = i
                        Exit For
                    End If
                Next
            End If
            'trap for selected item not being set and just selecting the first item in the list
            If cboSearch.SelectedItem Is Nothing Then
                If cboSearch.Items.Count > 0 Then cboSearch.SelectedItem = cboSearch.Items.Item(0)
            End If
            'trap for textbox being empty but something in combo box
            If cboSearch.Text.Trim = "" Then
                ' LoadCustomFieldSearchTypes sets the text to "", so when the reselection above
                ' finds nothing, this step puts the first item's text back.
                If cboSearch.Items.Count > 0 Then
                    cboSearch.SelectedItem = cboSearch.Items.Item(0)
                    cboSearch.Text = cboSearch.Items.Item(0).ToString
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try

    End Sub

    ''' <summary>
    ''' Reads the saved field list and removes duplicates while keeping first occurrences in order.
    ''' If the file is missing or unreadable, mFields stays as the empty list LoadForm left it and
    ''' bHasSettings stays False.
    ''' </summary>
    Private Sub LoadSettings()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search")

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            Dim fs As System.IO.FileStream
            Dim bf As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            Dim fldName As Object
            Dim bCreate As Boolean
            Dim oldfld As Object
            Dim nfld As Object


            bHasSettings = False
            ' A failed open or deserialize is swallowed after closing the stream, so a damaged
            ' file falls back to showing all fields rather than stopping the form from loading.
            If System.IO.File.Exists(gUserSettingsPath & "searchconfig.bin") Then
                'load from file
                Try
                    fs = New System.IO.FileStream(gUserSettingsPath & "searchconfig.bin", System.IO.FileMode.Open)
                    bf = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                    mFields = CType(bf.Deserialize(fs), ArrayList)
                    fs.Close()
                    fs.Dispose()
                    bHasSettings = True
                Catch ex As Exception
                    If fs IsNot Nothing Then fs.Close()
                End Try
            End If

            ' Strings are compared by text and CFSearchType entries by SearchTypeID; other object
            ' types are always kept. Example: ["Lot Number", "Lot Number", CF id 5, CF id 5]
            ' becomes ["Lot Number", CF id 5].
            Dim mTemp As New ArrayList()
            For Each fldName In mFields
                bCreate = True
                If TypeOf (fldName) Is String Then
                    For Each oldfld In mTemp
                        If TypeOf (oldfld) Is String Then
                            If fldName.ToString() = oldfld.ToString() Then
                                bCreate = False
                                Exit For
                            End If
                        End If
                    Next
                End If

                If TypeOf (fldName) Is Common_Objects.CFSearchType Then
                    For Each nfld In mTemp
                        If TypeOf (nfld) Is Common_Objects.CFSearchType Then
                            If CType(fldName, Common_Objects.CFSearchType).SearchTypeID = CType(nfld, Common_Objects.CFSearchType).SearchTypeID Then
                                bCreate = False
                                Exit For
                            End If
                        End If
                    Next
                End If
                If bCreate = True Then
                    mTemp.Add(fldName)
                End If
            Next
            ' Replaces mFields with a new list object, which also ends any sharing with mAllFields
            ' left over from a previous LoadCombo.
            mFields = mTemp
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub


    ''' <summary>
    ''' Fills the combo box from mFields and selects the first item.
    ''' </summary>
    Private Sub LoadCombo()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search")

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            Dim i As Integer

            ' With no settings, mFields is assigned the same ArrayList as mAllFields, not a copy.
            ' Anything LoadCustomFieldSearchTypes adds to mAllFields afterwards is then also in
            ' mFields, but it is not in the combo box, which has already been filled.
            If bHasSettings = False Then
                'load from all columns
                mFields = mAllFields
            End If

            cboSearch.Items.Clear()

            ' Entries that are empty or only whitespace are skipped. In Caliber Express the
            ' invoice and both check number entries are also skipped, but they stay in mFields.
            For i = 0 To mFields.Count - 1
                If TypeOf (mFields(i)) Is String Then
                    If gCaliberExpress = True Then
                        'Do not add the invoice and check items to the search toolbox in Caliber Express
                        If mFields(i).ToString <> "Invoice Number" And mFields(i).ToString <> "Check Number:  AP" And mFields(i).ToString <> "Check Number:  AR" Then
                            If mFields(i).ToString.Trim <> "" Then
                                cboSearch.Items.Add(mFields(i))
                            End If
                        End If
                    Else
                        'if it is not Caliber Express, just add the item.
                        If mFields(i).ToString.Trim <> "" Then
                            cboSearch.Items.Add(mFields(i))
                        End If
                    End If
                Else
                    ' Custom field search types are added as objects, so the combo box displays
                    ' their ToString and SelectedItem returns the object itself.
                    If mFields(i).ToString.Trim <> "" Then cboSearch.Items.Add(mFields(i))
                End If
            Next

            ' Setting SelectedIndex raises cboSearch_SelectedIndexChanged, which only logs.
            If cboSearch.Items.Count > 0 Then cboSearch.SelectedIndex = 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub


    ''' <summary>
    ''' Adds database-defined custom field search types to mAllFields, skipping repeated
    ''' SearchTypeIDs within the returned rows. Any failure in the query or the loop is swallowed,
    ''' so mAllFields keeps whatever was added up to that point.
    ''' </summary>
    Private Sub LoadCustomFieldSearchTypes()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search")

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            ' Local DataSet, separate from the ds field used by the background search.
            Dim ds As New DataSet
            Dim arCF As New ArrayList()
            Dim Job As String = ""
            Dim sError As String

            ' The combo text is cleared here; LoadForm restores it afterwards.
            cboSearch.Text = ""

            Try
                Job = "EXEC [LoadCFSearchTypes]"
                sError = ""
                DT.SelectFill(Job, "ST", ds, sError)

                'reload list from datatable
                If mFields.Count = 0 Then
                    ' mFields is empty here only when saved settings loaded with no entries,
                    ' because LoadCombo otherwise filled it or pointed it at mAllFields. This
                    ' branch adds every distinct ID and checks neither mAllFields nor the name.
                    For Each dR As DataRow In ds.Tables("ST").Rows
                        'if the search type is already in the array, then just skip it
                        If Not arCF.Contains(xNullFunctions.iNull(dR("SearchTypeID"), 0, True)) Then
                            Dim mNew As New Common_Objects.CFSearchType(dR, ds.Tables("ST"))
                            arCF.Add(mNew.SearchTypeID)
                            mAllFields.Add(mNew)
                        End If
                    Next
                Else
                    ' Each distinct ID is added only if mAllFields holds no CFSearchType with that
                    ' ID and the name is not blank. Example: rows with IDs 3, 3 and 7, where 7 has
                    ' no name and 3 is already present, add nothing.
                    For Each dR As DataRow In ds.Tables("ST").Rows
                        'if the search type is already in the array, then just skip it
                        If Not arCF.Contains(xNullFunctions.iNull(dR("SearchTypeID"), 0, True)) Then
                            Dim mCompare As New Common_Objects.CFSearchType(dR, ds.Tables("ST"))
                            arCF.Add(mCompare.SearchTypeID)

                            'only add the search type if it is not already in the fields list
                            Dim bAdd As Boolean = True
                            For Each fld As Object In mAllFields
                                If TypeOf (fld) Is Common_Objects.CFSearchType AndAlso mCompare.SearchTypeID = CType(fld, Common_Objects.CFSearchType).SearchTypeID Then
                                    bAdd = False
                                    Exit For
                                End If
                            Next

                            'search types without a name are not added
                            If xNullFunctions.sNull(mCompare.SearchTypeName, 0, True) = "" Then
                                bAdd = False
                            End If

                            If bAdd Then
                                mAllFields.Add(mCompare)
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub


    ''' <summary>
    ''' pnlSearch is a placeholder overlay on the text box; clicking it hides the overlay and moves
    ''' focus to the text box beneath.
    ''' </summary>
    Private Sub pnlSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlSearch.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search", sender, e)

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            pnlSearch.Visible = False
            txtSearch.Focus()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub

    ''' <summary>
    ''' Draws the hint text at the panel origin in the text box's font, so it reads as greyed
    ''' placeholder text inside the box.
    ''' </summary>
    Private Sub pnlSearch_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlSearch.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search", sender, e)

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            e.Graphics.DrawString("[enter search text]", txtSearch.Font, Brushes.DarkKhaki, 0, 0)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub


    ''' <summary>
    ''' Selecting all lets a new search string replace the previous one on the first keystroke.
    ''' </summary>
    Private Sub txtSearch_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.GotFocus
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search", sender, e)

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            'make all text in textbox selected
            txtSearch.SelectAll()
            pnlSearch.Visible = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub

    ''' <summary>
    ''' Enter starts a search only when there is text; the key is marked handled in both cases.
    ''' </summary>
    Private Sub txtSearch_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search", sender, e)

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            If e.KeyData = Keys.Enter Then
                'cause enter press to search
                If txtSearch.Text <> "" Then btnSearch.PerformClick()
                e.Handled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub

    Private Sub txtSearch_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearch.KeyPress
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search", sender, e)

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            Select Case e.KeyChar
                ' The Enter character (13) is also consumed at KeyPress, so the single-line text
                ' box does not process it after KeyDown has started the search.
                Case ChrW(13)
                    e.Handled = True
            End Select
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub

    Private Sub txtSearch_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearch.LostFocus
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search", sender, e)

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            ' The placeholder shows again only when the box is left empty.
            pnlSearch.Visible = (txtSearch.Text = "")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub

    ''' <summary>
    ''' Adds each line of ac.bin to the text box's autocomplete source. Any read error is swallowed.
    ''' </summary>
    Private Sub LoadAutoComplete()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search")

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                If System.IO.File.Exists(gUserSettingsPath & "\ac.bin") Then
                    Dim sr As New System.IO.StreamReader(gUserSettingsPath & "\ac.bin")
                    Dim txt As String = ""
                    ' Reading ends at end of file, where ReadLine returns Nothing, and also at the
                    ' first blank line, since both compare equal to "" in Visual Basic; lines
                    ' after a blank line are not loaded.
                    Do
                        txt = sr.ReadLine()
                        If txt <> "" Then
                            txtSearch.AutoCompleteCustomSource.Add(txt)
                        End If
                    Loop While txt <> ""
                    sr.Close()
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub

    ''' <summary>
    ''' Appends the current text to ac.bin when the autocomplete source does not already contain it.
    ''' The in-memory source itself is not updated here.
    ''' </summary>
    Private Sub SaveAutoComplete()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search")

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            'look for duplicate
            If Not txtSearch.AutoCompleteCustomSource.Contains(txtSearch.Text) Then
                'write called item to file
                Dim sw As New System.IO.StreamWriter(gUserSettingsPath & "\ac.bin", True)
                ' The file is opened in append mode, and each entry is written as one
                ' CRLF-terminated line so LoadAutoComplete reads it back as one line.
                sw.Write(txtSearch.Text & vbCrLf)
                sw.Close()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub

    ''' <summary>
    ''' Collects the search type, scope and text, shows the searching form, and starts the worker;
    ''' results are handled in bgw1_RunWorkerCompleted.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search", sender, e)

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            Dim mLevel As Integer = 0
            Dim mObjectID As Integer = 0

            'clear the results array list
            arResults.Clear()
            If TypeOf cboSearch.SelectedItem Is String Then
                ' Example: selecting "Account Number" gives 6. A CFSearchType object is not a
                ' String and gives -1, as does any string not found in arFixed.
                srcType = System.Array.IndexOf(arFixed, cboSearch.SelectedItem.ToString)
            Else
                srcType = -1
            End If

            ' With no node selected, the search is scoped to the root node.
            If fMain.SelectedNode Is Nothing Then fMain.SelectedNode = fMain.RootNode

            ' Level and object ID stay 0 when searching everywhere or from the company home node.
            ' Otherwise Division maps to level 0, Client to 1, Group to 2, and a data item
            ' supplies its own DataItemType as the level; any other tag type also leaves both at
            ' 0.
            If chkEverywhere.Checked = False And TypeOf (fMain.SelectedNode.Tag) IsNot Common_Objects.CompanyHomeObject Then
                If TypeOf (fMain.SelectedNode.Tag) Is Common_Objects.Division Then
                    mLevel = 0
                    mObjectID = CType(fMain.SelectedNode.Tag, Common_Objects.Division).DivisionID
                ElseIf TypeOf (fMain.SelectedNode.Tag) Is Common_Objects.Client Then
                    mLevel = 1
                    mObjectID = CType(fMain.SelectedNode.Tag, Common_Objects.Client).ClientID
                ElseIf TypeOf (fMain.SelectedNode.Tag) Is Common_Objects.Group Then
                    mLevel = 2
                    mObjectID = CType(fMain.SelectedNode.Tag, Common_Objects.Group).ID
                ElseIf TypeOf (fMain.SelectedNode.Tag) Is Common_Objects.DataItemObject Then
                    'reset level
                    mLevel = CType(fMain.SelectedNode.Tag, Common_Objects.DataItemObject).DataItemType
                    mObjectID = CType(fMain.SelectedNode.Tag, Common_Objects.DataItemObject).ID
                End If
            End If
            'reinstantiate form in case it is disposed
            If fSg Is Nothing Then
                ' Shown modelessly and refreshed at once so it paints before the worker starts its
                ' query.
                fSg = New frmSearching
            ElseIf fSg.IsDisposed = True Then
                fSg = New frmSearching
            End If

            fSg.Show()
            fSg.Refresh()

            ' Positional arguments to the Search procedure in this order: search type, everywhere
            ' flag, level, object ID, search text, and the current user's RefID.
            searchsql = "EXEC Search " & xNullFunctions.iNull(srcType, 1) & ", " & xNullFunctions.bNull(chkEverywhere.Checked, 1) & ", " & _
                xNullFunctions.iNull(mLevel, 1) & ", " & xNullFunctions.iNull(mObjectID, 1) & ", " & xNullFunctions.sNull(txtSearch.Text, 1) & ", " & xNullFunctions.iNull(gUsr.RefID, 1)

            'is the backgroundworker still running - this should never happen
            'but just in case
            If bgw1.IsBusy Then
                ' CancelAsync only raises CancellationPending. Pumping messages lets the worker's
                ' completion callback run on the UI thread, which clears IsBusy and closes fSg, so
                ' the loop ends and fSg has to be recreated below.
                bgw1.CancelAsync()
                Do
                    Application.DoEvents()
                Loop While bgw1.IsBusy
                'reinstantiate form in case it is disposed
                If fSg Is Nothing Then
                    fSg = New frmSearching
                ElseIf fSg.IsDisposed = True Then
                    fSg = New frmSearching
                End If

                fSg.Show()
                fSg.Refresh()
            End If

            If bgw1.IsBusy = False Then
                ' The worker reads searchsql when it starts, so the string must be complete before
                ' this call.
                bgw1.RunWorkerAsync()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub

    ''' <summary>
    ''' Appends every row of the table to arResults without clearing it; btnSearch_Click clears the
    ''' list before each search.
    ''' </summary>
    Public Sub BuildResultsRows(ByVal dt As DataTable)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search", dt)

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            For Each dr As DataRow In dt.Rows
                arResults.Add(dr)
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and must not touch controls; it uses only searchsql and its own
    ''' data object.
    ''' </summary>
    Private Sub bgw1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw1.DoWork
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search", sender, e, True)

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try

            'Created new stored procedure [Search]
            Dim sError As String = ""
            Dim mData As New CaliberData.Data
            ds = New DataSet
            mData.SelectFill(searchsql, "Results", ds, sError)

            ' Cancellation is checked only after the query returns, so a cancelled search still
            ' runs to completion and its rows are discarded.
            If bgw1.CancellationPending = True Then
                e.Result = Nothing
                e.Cancel = True
            Else
                e.Result = ds
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after the worker finishes or is cancelled; on cancel it only closes
    ''' the searching form.
    ''' </summary>
    Private Sub bgw1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw1.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search", sender, e)

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            ' Closing a form shown modelessly disposes it, which is why btnSearch_Click recreates
            ' fSg when it is disposed.
            fSg.Close()

            If e.Cancelled = True Then
                'Nothing
            Else
                ' If DoWork threw, reading e.Result rethrows that error, which this method's Catch
                ' logs and rethrows.
                Dim ds As DataSet = e.Result

                If ds.Tables("Results") IsNot Nothing Then

                    If ds.Tables("Results").Rows.Count > 0 Then
                        ' Rows are collected in arResults before fSR.LoadForm is called, so the
                        ' results form always receives the full list.
                        BuildResultsRows(ds.Tables("Results"))

                        'First, what level are we at?
                        Dim mLevel As String = ""
                        ' Decides the scope label used in the title, following the same rule
                        ' btnSearch_Click uses to send level 0.
                        If chkEverywhere.Checked = True Or TypeOf (fMain.GetSelectedNodeTag) Is Common_Objects.CompanyHomeObject Then
                            mLevel = "Everywhere"
                        Else
                            mLevel = fMain.GetSelectedNodeText
                        End If

                        'reinstantiate form in case it is disposed
                        If fSR Is Nothing Then
                            fSR = New frmSearchResults
                        ElseIf fSR.IsDisposed = True Then
                            fSR = New frmSearchResults
                        End If

                        ' Example: type "Account Number", text 12345 and the everywhere box
                        ' checked give "Search:  Account Number - '12345' (Everywhere)".
                        Dim mTitle As String = "Search:  " & cboSearch.SelectedItem.ToString & " - '" & txtSearch.Text & "' (" & mLevel & ")"
                        fSR.LoadForm(srcType, arResults, mTitle, cboSearch.SelectedItem.ToString)

                        'check if result is an exact match, if so do not show the msgbox dialog
                        Dim resultIsMatch As Boolean = False
                        ' Despite its name, resultIsMatch True means the single row is shown in
                        ' the grid instead of being selected. Example: text "1234567890" with
                        ' AccountNumber "123456789" resets the flag to False and the row is
                        ' selected; text "12345" with AccountNumber "123456" keeps it True.
                        If arResults.Count = 1 And (cboSearch.SelectedItem.ToString = "Account Number") Then
                            If (arResults(0))("AccountNumber") <> txtSearch.Text Then
                                'this "Account Number" result is not a match, however, it could be a 9 digit number representing 
                                'the first 9 digits of a 10 digit lock box acct number.
                                'if this is the case, the acount is a match so it should be selected.

                                resultIsMatch = True
                                If txtSearch.Text.Length = 10 Then
                                    If (arResults(0))("AccountNumber") = Strings.Left(txtSearch.Text, 9) Then
                                        'this is the match case.
                                        'remove the not match flag
                                        resultIsMatch = False
                                    End If
                                End If
                            End If
                        End If

                        ' One accepted row is opened directly through SelectItem, after which the
                        ' results form is closed and released without ever being shown.
                        If arResults.Count = 1 And resultIsMatch = False Then
                            fSR.SelectItem(arResults(0))
                            Try
                                fSR.Close()
                            Catch ex As Exception
                            End Try
                            Try
                                fSR.Dispose()
                            Catch ex As Exception
                            End Try

                            fSR = Nothing
                        ElseIf arResults.Count = 0 Then
                            If fSR IsNot Nothing Then fSR.dgMain.Rows.Clear()
                            MsgBox("There were no records that matched the search criteria.", MsgBoxStyle.Information, "No Results")
                            Try
                                fSR.Close()
                            Catch ex As Exception
                            End Try
                            Try
                                fSR.Dispose()
                            Catch ex As Exception
                            End Try
                            fSR = Nothing
                        Else
                            ' Several rows, or one row flagged above, are shown with no cell
                            ' preselected and brought in front of other windows.
                            fSR.Show()

                            'clear selected cells
                            fSR.dgMain.ClearSelection()
                            'bring to front
                            fSR.BringToFront()
                        End If
                    Else
                        ' An empty Results table clears any grid left from an earlier search
                        ' before reporting no results.
                        If fSR IsNot Nothing Then fSR.dgMain.Rows.Clear()
                        MsgBox("There were no records that matched the search criteria.", MsgBoxStyle.Information, "No Results")
                    End If
                Else
                    ' Reached when no table named Results came back from the query.
                    MsgBox("The search could not be completed.", MsgBoxStyle.Exclamation, "Search")
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub

    ''' <summary>
    ''' Requests cancellation and hides the searching form; RunWorkerCompleted closes it later once
    ''' the query returns.
    ''' </summary>
    Private Sub fSg_Cancelled() Handles fSg.Cancelled
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search")

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            bgw1.CancelAsync()
            fSg.Hide()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub

    ''' <summary>
    ''' Passes both lists to the configurator, and rebuilds the combo from saved settings only when
    ''' the dialog returns OK.
    ''' </summary>
    Private Sub pbConfigure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbConfigure.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search", sender, e)

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try
            Dim fC As New frmSearchToolboxConfigurator(mFields, mAllFields)


            If fC.ShowDialog() = DialogResult.OK Then
                LoadForm()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub

    ''' <summary>
    ''' The debugger steps over this handler, which runs on every repaint.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub frmSearch_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search", sender, e)

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub

    ''' <summary>
    ''' Only logs; the selection is read when btnSearch_Click runs, so changing it has no effect
    ''' until the next search.
    ''' </summary>
    Private Sub cboSearch_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSearch.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Search", sender, e)

        Dim t As Stopwatch = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            t.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, t.ElapsedMilliseconds, "Toolboxes.Search")
        End Try
    End Sub
End Class
