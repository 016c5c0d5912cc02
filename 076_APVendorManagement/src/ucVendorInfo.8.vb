' Drives the assignment, notes, invoice, document and 1099 tabs of the vendor editor user control.
' The tab-change handler loads each tab's data only when that tab is shown. The Assignments tree
' keeps curVendor.Assignments in step with the nodes the user checks. Each assignment entry's Tag
' holds False for "assigned" and True for "do not allow". Changes to assignments or notes enable
' the save button and move a Loaded form to Dirty.
Imports System.ComponentModel
Imports AP___Invoice_Entry
Imports APApplicationLayer
Imports APClasses
Imports Caliber.Base
Imports CaliberData
Imports CaliberDocuments
Imports CommonClasses
Imports CommonObjects
Imports Common_Objects
Imports ControlsLib
Imports DataCore
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraTreeList.Nodes
Imports AlmeVo.xNullFunctions
Imports AlmeVo
Imports LoggingService
Imports ReportGenUtility
Imports SharedObjects
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Links
Imports System.Runtime.CompilerServices
Imports System.Linq
Imports WaitThread
Imports BankIntegration

Partial Public Class ucVendorInfo
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Records the vendor's assignment to the division, client or group behind a node, and by
    ''' default to every node beneath it. bDoNotAllow takes precedence: it forces a Tag True entry
    ''' whatever bUnassign is. Otherwise bUnassign removes every matching entry, and with neither
    ''' flag a Tag False entry is ensured.
    ''' </summary>
    Public Sub AssignVendor(ByVal n As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal bDoNotAllow As Boolean, ByVal bUnassign As Boolean, Optional ByVal bPropogateToChildren As Boolean = True)
        If Not n Is Nothing Then
            Dim RefType As DataItemObject.DataItemTypes
            Dim RefID As Integer
            ' A DataItemObject tag takes its ID from the row column that matches its type. A
            ' DataItemObject of any other type leaves RefID at 0 and still goes on. A tag that is
            ' none of the known kinds ends the call without touching the assignments.
            If TypeOf n.Tag Is DataItemObject Then
                RefType = DirectCast(n.Tag, DataItemObject).DataItemType
                Select Case RefType
                    Case DataItemObject.DataItemTypes.Division
                        RefID = iNull(DirectCast(n.Tag, DataItemObject).MyDataRow("DivisionID"), 0, True)
                    Case DataItemObject.DataItemTypes.Client
                        RefID = iNull(DirectCast(n.Tag, DataItemObject).MyDataRow("CustomerID"), 0, True)
                    Case DataItemObject.DataItemTypes.Group
                        RefID = iNull(DirectCast(n.Tag, DataItemObject).MyDataRow("GroupID"), 0, True)
                End Select
            Else
                If TypeOf n.Tag Is Division Then
                    RefType = DataItemObject.DataItemTypes.Division
                    RefID = DirectCast(n.Tag, Division).DivisionID
                ElseIf TypeOf n.Tag Is Client Then
                    RefType = DataItemObject.DataItemTypes.Client
                    RefID = DirectCast(n.Tag, Client).ClientID
                ElseIf TypeOf n.Tag Is Group Then
                    RefType = DataItemObject.DataItemTypes.Group
                    RefID = DirectCast(n.Tag, Group).ID
                Else
                    Exit Sub
                End If
            End If
            Dim bFound As Boolean = False
            Dim RefToRemove As DataItemObject = Nothing
            ' Assign mode: reuse an existing entry and clear its Tag, or add a new Tag False
            ' entry, so each node has at most one entry from here.
            If Not bDoNotAllow And Not bUnassign Then
                For Each aRef As DataItemObject In curVendor.Assignments
                    If aRef.DataItemType = RefType And aRef.ID = RefID Then
                        If bNull(aRef.Tag, False, True) Then
                            aRef.Tag = False
                            curVendor.AssignmentsChanged = True
                        End If
                        bFound = True
                        Exit For
                    End If
                Next

                If Not bFound Then
                    Dim d As New DataItemObject
                    d.ID = RefID
                    d.DataItemType = RefType
                    d.Tag = False
                    curVendor.Assignments.Add(d)
                    curVendor.AssignmentsChanged = True
                End If
            ElseIf Not bDoNotAllow And bUnassign Then
                ' Entries cannot be removed while a For Each walks the collection. The scan
                ' therefore restarts after each removal until a pass finds no match, which clears
                ' any duplicates.
                Do
                    bFound = False
                    RefToRemove = Nothing
                    For Each aRef As DataItemObject In curVendor.Assignments
                        If aRef.DataItemType = RefType And aRef.ID = RefID Then
                            RefToRemove = aRef
                            bFound = True
                            Exit For
                        End If
                    Next
                    If bFound And Not RefToRemove Is Nothing Then
                        curVendor.Assignments.Remove(RefToRemove)
                        curVendor.AssignmentsChanged = True
                    End If
                Loop Until Not bFound Or RefToRemove Is Nothing
            Else
                ' Do-not-allow mode mirrors assign mode but sets Tag True.
                If bDoNotAllow Then
                    For Each aRef As DataItemObject In curVendor.Assignments
                        If aRef.DataItemType = RefType And aRef.ID = RefID Then
                            If Not bNull(aRef.Tag, False, True) Then
                                aRef.Tag = True
                                curVendor.AssignmentsChanged = True
                            End If
                            bFound = True
                            Exit For
                        End If
                    Next
                    If Not bFound Then
                        Dim d As New DataItemObject
                        d.ID = RefID
                        d.DataItemType = RefType
                        d.Tag = True
                        curVendor.Assignments.Add(d)
                        curVendor.AssignmentsChanged = True
                    End If
                End If

            End If

            ' AssignmentsChanged is never cleared here, so once any change has set it, every later
            ' call re-enables save.
            If curVendor.AssignmentsChanged Then
                btnSave.Enabled = True
                If State = FormStates.Loaded Then
                    State = FormStates.Dirty
                End If
            End If

            'do children
            If bPropogateToChildren Then
                ' A collapsed node is expanded while its children are walked and collapsed again
                ' afterwards, so the tree looks unchanged. The recursive calls use the default
                ' propagate value, so the whole subtree is covered.
                Dim b As Boolean = n.Expanded
                If Not b Then n.Expanded = True
                For Each child As DevExpress.XtraTreeList.Nodes.TreeListNode In n.Nodes
                    Me.AssignVendor(child, bDoNotAllow, bUnassign)
                Next
                If Not b Then n.Expanded = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Walks from n up to the root and unassigns each ancestor on its own, without touching its
    ''' children. This happens only where GetParentAssigned gives a value other than circ, where 0
    ''' means none, 1 means assigned and 2 means do not allow.
    ''' </summary>
    Private Sub ReassignParent(ByVal n As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal circ As Integer)
        If Not n Is Nothing Then
            If GetParentAssigned(n) <> circ Then
                AssignVendor(n, False, True, False)
            End If
            ReassignParent(n.ParentNode, circ)
        End If
    End Sub

    ''' <summary>
    ''' Promotes a parent when all of its children share one state. Every child of pn must have an
    ''' entry whose Tag equals bDoNotAllow. For example, with bDoNotAllow False and children A and B
    ''' both Tag False, pn is assigned and the check repeats one level up.
    ''' </summary>
    Private Sub ReassignParentIfAll(ByVal pn As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal bDoNotAllow As Boolean)
        If pn Is Nothing Then Exit Sub
        Dim b As Boolean = False
        For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In pn.Nodes
            Dim RefID As Integer = 0
            Dim RefType As DataItemObject.DataItemTypes
            b = False
            If TypeOf n.Tag Is DataItemObject Then
                RefType = DirectCast(n.Tag, DataItemObject).DataItemType
                Select Case RefType
                    Case DataItemObject.DataItemTypes.Division
                        RefID = iNull(DirectCast(n.Tag, DataItemObject).MyDataRow("DivisionID"), 0, True)
                    Case DataItemObject.DataItemTypes.Client
                        RefID = iNull(DirectCast(n.Tag, DataItemObject).MyDataRow("CustomerID"), 0, True)
                    Case DataItemObject.DataItemTypes.Group
                        RefID = iNull(DirectCast(n.Tag, DataItemObject).MyDataRow("GroupID"), 0, True)
                End Select
            Else
                If TypeOf n.Tag Is Division Then
                    RefType = DataItemObject.DataItemTypes.Division
                    RefID = DirectCast(n.Tag, Division).DivisionID
                ElseIf TypeOf n.Tag Is Client Then
                    RefType = DataItemObject.DataItemTypes.Client
                    RefID = DirectCast(n.Tag, Client).ClientID
                ElseIf TypeOf n.Tag Is Group Then
                    RefType = DataItemObject.DataItemTypes.Group
                    RefID = DirectCast(n.Tag, Group).ID
                End If
            End If
            ' A child whose ID resolves to 0 never matches, so it counts as not sharing the state.
            If RefID > 0 Then
                For Each aRef As DataItemObject In curVendor.Assignments
                    If aRef.ID = RefID And aRef.DataItemType = RefType And (bNull(aRef.Tag, False, True) = bDoNotAllow) Then
                        b = True
                        Exit For
                    End If
                Next
            End If
            ' A single non-matching child is enough to unassign pn itself. Its ancestors are then
            ' pushed back to unassigned, and the upward walk stops.
            If Not b Then
                'cannot be under this parent
                AssignVendor(pn, False, True, False)
                ReassignParent(pn.ParentNode, 0)
                Exit Sub
            End If
        Next

        ' Propagation is off here, so marking the parent leaves the children's own entries as they
        ' are.
        AssignVendor(pn, bDoNotAllow, False, False)
        ReassignParentIfAll(pn.ParentNode, bDoNotAllow)

    End Sub

    ''' <summary>
    ''' Reports a node's stored state from the "VA" table's first row. It returns 2 when DoNotAllow
    ''' is set, 1 otherwise, and 0 when there are no rows or the tag is not a division, client or
    ''' group.
    ''' </summary>
    Private Function GetParentAssigned(ByVal n As DevExpress.XtraTreeList.Nodes.TreeListNode) As Integer
        If Not n Is Nothing Then
            Dim ds As New DataSet
            Dim RefType As DataItemObject.DataItemTypes
            Dim RefID As Integer
            If TypeOf n.Tag Is DataItemObject Then
                RefType = DirectCast(n.Tag, DataItemObject).DataItemType
                Select Case RefType
                    Case DataItemObject.DataItemTypes.Division
                        RefID = iNull(DirectCast(n.Tag, DataItemObject).MyDataRow("DivisionID"), 0, True)
                    Case DataItemObject.DataItemTypes.Client
                        RefID = iNull(DirectCast(n.Tag, DataItemObject).MyDataRow("CustomerID"), 0, True)
                    Case DataItemObject.DataItemTypes.Group
                        RefID = iNull(DirectCast(n.Tag, DataItemObject).MyDataRow("GroupID"), 0, True)
                End Select
            Else
                If TypeOf n.Tag Is Division Then
                    RefType = DataItemObject.DataItemTypes.Division
                    RefID = DirectCast(n.Tag, Division).DivisionID
                ElseIf TypeOf n.Tag Is Client Then
                    RefType = DataItemObject.DataItemTypes.Client
                    RefID = DirectCast(n.Tag, Client).ClientID
                ElseIf TypeOf n.Tag Is Group Then
                    RefType = DataItemObject.DataItemTypes.Group
                    RefID = DirectCast(n.Tag, Group).ID
                Else
                    Return 0
                End If
            End If
            Dim sStr As String = "SELECT * FROM VendorAssignments WHERE VendorID = " & iNull(curVendor.VendorID, 1, True) & " AND RefType = " & iNull(RefType, 1, True) & " AND RefID = " & iNull(RefID, 1, True)
            If ds.Tables("VA").Rows.Count > 0 Then
                For Each dr As DataRow In ds.Tables("VA").Rows
                    If bNull(dr("DoNotAllow"), 0, True) Then
                        Return 2
                    Else
                        Return 1
                    End If
                Next
            Else
                Return 0
            End If
        End If

    End Function

    ''' <summary>
    ''' Doubles the rating to get an index, so 2.5 gives 5. CInt rounds halves to even, so 1.25
    ''' gives 2.5, which becomes 2.
    ''' </summary>
    Private Function GetStarIndex(ByVal rt As Decimal) As Integer
        Return CInt(rt * 2)
    End Function
    Private Sub LoadDocuments()
        ' ViewOnly is set before LoadControl so the read-only mode is in place while the documents
        ' load.
        Me.uDocs.ViewOnly = bReadOnly
        Me.uDocs.LoadControl(curVendor, gUsr, Globals.DT, False, False)
    End Sub
    Private Sub LoadNotes(Optional ByVal NoteID As Integer = 0)
        uNotes.LoadControl(curVendor.Notes, curVendor.VendorID, bReadOnly)
    End Sub
    Private Sub uNotes_SomethingChanged() Handles uNotes.SomethingChanged
        ' Changes raised while the tab code is filling the notes control are ignored, so just
        ' viewing notes does not dirty the form.
        If bIsLoading Then Exit Sub
        If State = FormStates.Loaded Then
            State = FormStates.Dirty
        End If
        btnSave.Enabled = True
    End Sub
    ''' <summary>
    ''' Copies each stored assignment state onto the tree's check boxes, recursing through all
    ''' descendants. Assigned shows as Checked, DoNotAssign as Indeterminate and Unassigned as
    ''' Unchecked. A node with no matching entry keeps its current check state.
    ''' </summary>
    Private Sub SetNodeChecked(ByRef n As DevExpress.XtraTreeList.Nodes.TreeListNode)
        If Not n Is Nothing Then
            Dim refTtype As ObjectTypes
            Dim ID As Integer
            GetNodeTypeInfo(n, refTtype, ID)
            For Each va As VendorAssignment In curVendor.Assignments
                If va.ItemType = refTtype And va.ItemID = ID Then
                    Select Case va.AssignState
                        Case VendorAssignment.AssignStates.Assigned
                            n.CheckState = CheckState.Checked
                        Case VendorAssignment.AssignStates.DoNotAssign
                            n.CheckState = CheckState.Indeterminate
                        Case VendorAssignment.AssignStates.Unassigned
                            n.CheckState = CheckState.Unchecked
                    End Select
                    ' Only the first matching entry decides the node's check state.
                    Exit For
                End If
            Next

            For Each cn As DevExpress.XtraTreeList.Nodes.TreeListNode In n.Nodes
                SetNodeChecked(cn)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Opens the first selected invoice if the user's role allows it. Depending on the AP process
    ''' setting, it uses either the classic entry form or an event for the newer form. Any exception
    ''' is caught and dropped, so the cursor is reset either way.
    ''' </summary>
    Private Sub gvInvoices_DoubleClick(sender As Object, e As System.EventArgs) Handles gvInvoices.DoubleClick
        Me.Cursor = Cursors.WaitCursor
        Try
            If gUsr.CheckRoleProperty("Invoices", True) Then
                If Me.gvInvoices.GetSelectedRows.Count > 0 Then
                    Dim U As Invoice = Me.gvInvoices.GetRow(Me.gvInvoices.GetSelectedRows(0))

                    If Not Globals.DT.UseNewAPProcess() Then
                        fInv = New frmInvoiceEntry(curVendor.VendorID, U.ClientID, U.InvoiceID, gUsr, False, Nothing)
                        fInv.Show()
                        fInv.BringToFront()
                    Else
                        EventFactory.Factory.RaiseOpenNewAPInvoiceEntryForm(U.InvoiceID)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reuses the double-click path so the menu and the grid open invoices the same way.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        If Me.gvInvoices.GetSelectedRows.Count > 0 Then
            gvInvoices_DoubleClick(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the invoice grid before raising InvoiceAdded, so listeners see the updated list.
    ''' </summary>
    Private Sub fInv_InvoiceSaved()
        LoadInvoices()
        RaiseEvent InvoiceAdded()
    End Sub
    Private Sub fInv_ViewVendor(ByVal VendorID As Integer)
    End Sub

    ''' <summary>
    ''' Checking the box hides the remit panel and copies the six location fields into it.
    ''' Unchecking only shows the panel again and leaves the copied values in place.
    ''' </summary>
    Private Sub chkSameAsLocation_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSameAsLocation.CheckedChanged
        pnlRemitAddress.Visible = Not chkSameAsLocation.Checked
        If chkSameAsLocation.Checked Then
            txtRemitAddress1.Text = txtAddress1.Text
            txtRemitAddress2.Text = txtAddress2.Text
            txtRemitCity.Text = txtCity.Text
            txtRemitState.Text = txtState.Text
            txtRemitZip.Text = txtZip.Text
            txtRemitCountry.Text = txtCountry.Text
        End If


    End Sub

    Private Sub tabMain_SelectedPageChanged(sender As Object, e As System.EventArgs) Handles tabMain.SelectedPageChanged
        tabMainSelectionChanged()
    End Sub
    ''' <summary>
    ''' Lazily loads data for the tab just selected. bIsLoading is held True during the load so the
    ''' change handlers do not mark the form dirty, and its earlier value is restored afterwards.
    ''' </summary>
    Private Sub tabMainSelectionChanged()
        If curVendor Is Nothing Then Exit Sub
        Dim sErr As String = ""
        Dim RT As DevExpress.XtraTab.XtraTabPage = tabMain.SelectedTabPage
        Dim wasLoading As Boolean = bIsLoading
        bIsLoading = True
        If Not RT Is Nothing Then
            Select Case RT.Name
                Case "tpNotes"
                    ' A count of 0 is taken to mean "not loaded yet", so a vendor with no notes is
                    ' queried again on each visit.
                    If curVendor.Notes.Count = 0 Then
                        curVendor.LoadVendorNotes(sErr)
                    End If
                    Me.LoadNotes(0)
                Case "tpActivityTypes"
                    If curVendor.ActivityTypes.Count = 0 Then
                        curVendor.LoadVendorToActivityTypes(sErr)
                    End If
                    ' For each activity type the vendor has, the first list item with the same
                    ' Value is checked. Items are only ever checked here, never unchecked.
                    For Each li As ListItem In curVendor.ActivityTypes
                        For Each liChild As ListItem In Me.clstActivityTypes.Items
                            If li.Value = liChild.Value Then
                                Me.clstActivityTypes.SetItemChecked(Me.clstActivityTypes.Items.IndexOf(liChild), True)
                                Exit For
                            End If
                        Next
                    Next
                Case "tpAssignments"
                    If curVendor Is Nothing Then Exit Sub
                    If curVendor.Assignments.Count = 0 Then
                        curVendor.ReloadAssignments()
                    End If
                    ' bIsPainting marks that check states are being set from code rather than by
                    ' the user.
                    bIsPainting = True
                    For i As Integer = 0 To Me.tvAssignments.Nodes.Count - 1
                        SetNodeChecked(Me.tvAssignments.Nodes(i))
                    Next
                    bIsPainting = False
                Case "tpInsurance"
                    LoadInsurance()
                Case "tp1099Info"
                    Load1099s()
                Case "tpInvoices"
                    LoadInvoices()
                Case "tpDocuments"
                    LoadDocuments()
            End Select
            bIsLoading = wasLoading
        End If
    End Sub

    Private Sub EnterNewInvoiceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnterNewInvoiceToolStripMenuItem.Click
        ' Zeros for the vendor, client and invoice IDs open the classic form for a new, blank
        ' invoice.
        If Not Globals.DT.UseNewAPProcess() Then
            fInv = New frmInvoiceEntry(0, 0, 0, gUsr, False, Nothing)
            fInv.Show()
            fInv.BringToFront()
        Else
            EventFactory.Factory.RaiseOpenNewAPInvoiceEntryForm(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Binds the vendor's 1099 records to the grid and shows only four columns, in the array's
    ''' order: ClientName, Amount, PostingDate and Description. The grid stays unbound when there is
    ''' no vendor or when the client lookup fails.
    ''' </summary>
    Private Sub Load1099s()
        gc1099.DataSource = Nothing
        If Not curVendor Is Nothing Then
            Dim sStr As String = "SELECT ClientID FROM clients WHERE IsDeleted = 0 AND InActive = 0 AND MainModule = 4"
            Dim tmp_iClientToExclude As Integer = 0
            Dim sErr As String = Nothing
            ' The client ID read here is the active client with MainModule 4. A failed lookup
            ' shows the error and stops before binding.
            If Not Globals.DT.SelectScalarInteger(sStr, tmp_iClientToExclude, sErr) Then
                'dont want to proceed
                MsgBox(sErr, vbExclamation, gBrandName)
                Exit Sub
            End If

            ' With corporate accounting on, that client's record is taken out of
            ' curVendor.Vendor1099s itself, not just out of the grid view.
            If Common_Objects.Globals.gMgmtCoAllowCorporateAccounting Then
                'remove the corporate default client from the list
                Dim c1099ToRemove As Vendor1099 = curVendor.Vendor1099s.FirstOrDefault(Function(c1099) c1099.ClientID = tmp_iClientToExclude)
                curVendor.Vendor1099s.Remove(c1099ToRemove)
            End If

            gc1099.DataSource = curVendor.Vendor1099s
            Dim cols() As String = {"ClientName", "Amount", "PostingDate", "Description"}
            Dim dateCols() As String = {"PostingDate"}
            Dim currencyCols() As String = {"Amount"}
            For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gv1099.Columns
                If cols.Contains(gc.FieldName) Then
                    gc.VisibleIndex = cols.ToList.IndexOf(gc.FieldName)
                    gc.Visible = True
                Else
                    gc.Visible = False
                End If
                If dateCols.Contains(gc.FieldName) Then
                    gc.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                    gc.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
                End If
                If currencyCols.Contains(gc.FieldName) Then
                    gc.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Far
                    gc.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Far
                    gc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    ' "c2" shows Amount as currency with two decimals, right-aligned to match its
                    ' header.
                    gc.DisplayFormat.FormatString = "c2"
                End If
            Next
            gc1099.SetProperties()
            gv1099.ClearSelection()
        End If
    End Sub

End Class
