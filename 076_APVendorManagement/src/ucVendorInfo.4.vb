' Fills the vendor control's views: the mailing matrix grid, the activity type checklist, the
' assignment tree of divisions and clients, the contacts grid, the invoices grid and the rating
' stars, and can lock the whole control against editing. Each loader runs a query through DT into
' a fresh DataSet, then either binds the table directly or wraps each row in a domain object, and
' finally sets grid columns from small arrays of field names. The assignment tree is built
' top-down: LoadAssignmentTreeView adds the Home node, LoadDivisionNode recurses through child
' divisions and their clients, and LoadClientNode recurses through child clients, with every node
' created by AppendNode. Loaders that need curVendor skip their query when it is Nothing, and the
' collections on curVendor are cleared and rebuilt from the same rows the grids show.
Imports Common_Objects
Imports AlmeVo

Partial Public Class ucVendorInfo
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Friend Variables"
#End Region

#Region "Private Variables"

#End Region

#Region "Load Methods"


    ''' <summary>
    ''' Rebuilds curVendor.MailingMatrices and the grid from one query, so the grid table and the
    ''' collection start with identical rows.
    ''' </summary>
    Private Sub LoadMailingMatrixItems()
        If curVendor IsNot Nothing Then
            Dim ds As New DataSet
            Dim strMsg As String = ""
            Dim strSql As String = ""
            ' The second argument is the Vendor user type cast to Integer, so the procedure
            ' returns vendor-specific rows for this VendorID.
            strSql = "EXEC LoadMailingMatrixItems " & xNullFunctions.iNull(curVendor.VendorID, 1, True) & ", " & CInt(CommonClasses.MailingMatrixItem.UserTypes.Vendor)
            DT.SelectFill(strSql, "MMC", ds, strMsg)

            'set "readonly" properties based on whether or not the user has all perms
            Me.gcMailMatrix.DataSource = Nothing
            curVendor.MailingMatrices.Clear()
            Me.gcMailMatrix.DataSource = ds.Tables("MMC")


            ' The position in sShow becomes the column's VisibleIndex, e.g. "Mail" at index 1
            ' shows as the second column; any field not listed is hidden.
            Dim sShow() As String = New String() {"Correspondence", "Mail", "Email"}
            Dim sModify() As String = New String() {"Mail", "Email"}

            For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvMailMatrix.Columns
                'hide everything not concerned with this...
                If sShow.Contains(col.FieldName) Then
                    col.VisibleIndex = sShow.ToList.IndexOf(col.FieldName)
                    col.Visible = True
                Else
                    col.Visible = False
                End If

                ' Only Mail and Email follow bReadOnly; Correspondence and every hidden column are
                ' always locked, whatever the user's permissions.
                If sModify.Contains(col.FieldName) Then
                    'modifiable columns (mail & email)... set alignement and determine whether or not the user can tweak it
                    col.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                    col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                    col.OptionsColumn.ReadOnly = bReadOnly
                    col.OptionsColumn.AllowEdit = Not bReadOnly
                Else
                    'nothing to edit on this column, so just gray it out
                    col.OptionsColumn.ReadOnly = True
                    col.OptionsColumn.AllowEdit = False
                End If
            Next

            For Each tRow As DataRow In ds.Tables("MMC").Rows
                curVendor.MailingMatrices.Add(New CommonClasses.MailingMatrixSetting(tRow))
            Next
            gcMailMatrix.SetProperties()

            gvMailMatrix.ClearSelection()
        End If
    End Sub


    ''' <summary>
    ''' Does not depend on curVendor; the list is emptied first, so calling it again replaces the
    ''' items rather than adding duplicates.
    ''' </summary>
    Private Sub LoadActivityTypes()

        Dim ds As New DataSet
        Dim strMsg As String = ""
        Dim strSql As String = ""
        clstActivityTypes.Items.Clear()
        strSql = "EXEC LoadVendorActivityTypes"
        DT.SelectFill(strSql, "VT", ds, strMsg)
        For Each row As DataRow In ds.Tables("VT").Rows
            Dim li As New ListItem
            li.Text = xNullFunctions.sNull(row.Item("VendorType"), 0, True)
            ' Each item keeps the display name as Text and the numeric type id as Value, both
            ' passed through the null helpers.
            li.Value = xNullFunctions.iNull(row.Item("VendorTypeID"), 0, True)
            clstActivityTypes.Items.Add(li)
        Next
    End Sub


    ''' <summary>
    ''' Rebuilds tvAssignments from scratch between BeginUnboundLoad and EndUnboundLoad; each early
    ''' exit also calls EndUnboundLoad so the tree is not left in loading mode.
    ''' </summary>
    Public Sub LoadAssignmentTreeView(Optional ByVal SelNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing)

        Dim ds As New DataSet
        Dim strMsg As String = ""
        Dim ClientSelNode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim objCompanyHome As New CompanyHomeObject

        Dim strSql As String = ""

        Me.tvAssignments.BeginUnboundLoad()

        Me.tvAssignments.Nodes.Clear()

        objCompanyHome.CompanyName = DT.CompanyName
        ' The label is plain "Home" when the company object's ToString is empty, otherwise "Home -
        ' " plus that text; the node's Tag holds the CompanyHomeObject.
        Me.mHomeNode = AppendNode("Home" & IIf(objCompanyHome.ToString <> "", " - " & objCompanyHome.ToString, ""), Nothing, objCompanyHome, 0)

        ' Clients and Divisions for the current user land in the same DataSet, because the
        ' recursive loaders below look up rows in both tables.
        strSql = "EXEC LoadClients " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ", 0"
        If Not DT.SelectFill(strSql, "Clients", ds, strMsg) Then
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Load Error")
            Me.tvAssignments.EndUnboundLoad()
            Exit Sub
        End If

        strSql = "EXEC LoadDivisions " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ", 0"
        ' Both loads are checked. On failure the message is shown and the tree keeps
        ' just the Home node added above.
        If Not DT.SelectFill(strSql, "Divisions", ds, strMsg) Then
            MsgBox(strMsg, MsgBoxStyle.Exclamation, "Load Error")
            Me.tvAssignments.EndUnboundLoad()
            Exit Sub
        End If



        ' Only top-level divisions (ParentID 0 or NULL) start a branch, sorted by Name; nested
        ' divisions are reached by recursion.
        For Each row As DataRow In ds.Tables("Divisions").Select("ParentID = 0 OR ParentID IS NULL", "Name")


            Dim objDiv As New Division(row)
            ' A top-level division is shown only if some client has its DivisionID or some
            ' division has it as ParentID; e.g. division 5 with neither is skipped. Nested
            ' divisions get no such check.
            If objDiv.ParentID = 0 And (ds.Tables("Clients").Select("DivisionID=" & objDiv.DivisionID).Count > 0 Or ds.Tables("Divisions").Select("ParentID=" & objDiv.DivisionID).Count > 0) Then
                LoadDivisionNode(Me.mHomeNode, objDiv, ds)
            End If

        Next

        ' Clients with no division (DivisionID <= 0), sorted by name; only those with no parent
        ' type and ParentID 0 hang directly under Home, while child clients come in through
        ' LoadClientNode.
        For Each row As DataRow In ds.Tables("Clients").Select("DivisionID <= 0", "ClientName")
            Dim objClient As New Client(row, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, False)
            If objClient.ParentType = AlmeVo.Enums.ObjectTypes.None And objClient.ParentID = 0 Then
                LoadClientNode(Me.mHomeNode, objClient, ds)
            End If
        Next

        Me.tvAssignments.ClearFocusedColumn()

        ' Expands the Home node, which is the first root added.
        If Me.tvAssignments.Nodes.Count > 0 Then
            Me.tvAssignments.Nodes(0).Expanded = True
        End If
        Me.tvAssignments.EndUnboundLoad()

        ' Falls back to focusing the first root node, or to no focus when the tree is empty.
        If ClientSelNode IsNot Nothing Then
            Me.tvAssignments.FocusedNode = ClientSelNode
        ElseIf Me.tvAssignments.Nodes.Count > 0 Then
            Me.tvAssignments.FocusedNode = Me.tvAssignments.Nodes(0)
        Else
            Me.tvAssignments.FocusedNode = Nothing
        End If

    End Sub


    'Loads Node For Tree view
    Private Function AppendNode(ByVal nodetext As String, ByVal parnode As DevExpress.XtraTreeList.Nodes.TreeListNode, ByVal tag As Object, ByVal id As Integer) As DevExpress.XtraTreeList.Nodes.TreeListNode
        ' A missing parent gives parent id 0; otherwise the new node is appended under the given
        ' node's Id.
        Dim parid As Integer = 0
        If parnode IsNot Nothing Then
            parid = parnode.Id
        End If
        Dim t As DevExpress.XtraTreeList.Nodes.TreeListNode = tvAssignments.AppendNode(nodetext, parid)

        ' The Tag carries the domain object (company, division or client), and column 0 is set
        ' explicitly to the label text.
        t.Tag = tag
        t.SetValue(0, nodetext)
        Return t
    End Function

    ''' <summary>
    ''' Depth-first: all child divisions are added, each with their own subtree, before this
    ''' division's clients, so sub-divisions appear above clients under each division node.
    ''' </summary>
    Private Sub LoadDivisionNode(ByRef pn As DevExpress.XtraTreeList.Nodes.TreeListNode, ByRef d As Division, ByRef ds As DataSet)

        Dim dNode As DevExpress.XtraTreeList.Nodes.TreeListNode = AppendNode(d.Name, pn, d, d.DivisionID)

        For Each row As DataRow In ds.Tables("Divisions").Select("ParentID=" & d.DivisionID)
            Dim ChDiv As New Division(row)
            LoadDivisionNode(dNode, ChDiv, ds)
        Next


        For Each row As DataRow In ds.Tables("Clients").Select("DivisionID=" & d.DivisionID)
            Dim objClient As New Client(row, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, True)
            LoadClientNode(dNode, objClient, ds)
        Next

    End Sub

    ''' <summary>
    ''' Training clients are always shown; otherwise a client must be active and HOA or Rental, or
    ''' CorporateAcct when gMgmtCoAllowCorpAccounting is set.
    ''' </summary>
    Private Sub LoadClientNode(ByRef pn As DevExpress.XtraTreeList.Nodes.TreeListNode, ByRef c As Client, ByRef ds As DataSet)

        Dim LoadNode As Boolean = False

        Dim cNode As DevExpress.XtraTreeList.Nodes.TreeListNode

        If c.IsTrainingClient Then
            LoadNode = True
        ElseIf c.IsActive And c.MainModule = AlmeVo.Enums.CaliberMainModules.HOA Then
            LoadNode = True
        ElseIf c.IsActive And c.MainModule = AlmeVo.Enums.CaliberMainModules.Rental Then
            LoadNode = True
        ElseIf c.IsActive And c.MainModule = AlmeVo.Enums.CaliberMainModules.CorporateAcct And Common_Objects.Globals.gMgmtCoAllowCorpAccounting Then
            LoadNode = True
        End If

        ' Child clients (ParentType 1, ParentID = this ClientID) are only visited when the parent
        ' is shown, so an inactive HOA client hides its whole sub-client branch.
        If LoadNode Then
            cNode = AppendNode(c.Name, pn, c, c.ClientID)
            For Each row As DataRow In ds.Tables("Clients").Select("ParentType = 1 AND ParentID = " & c.ClientID)
                Dim objClient As New Client(row, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, True)
                LoadClientNode(cNode, objClient, ds)
            Next
        End If

    End Sub

#End Region

#Region "Readonly Methods"

    ''' <summary>
    ''' Locks the control tree recursively, then handles the save button and toolbar buttons one by
    ''' one.
    ''' </summary>
    Public Sub SetAsReadOnly()
        '"" = nest level changer... Recursive-ing purposes only
        RecurseReadonlyControls(Me, "")

        'Hack for button visibility
        Me.btnSave.Visible = False

        Me.tsbNewInsurance.Enabled = False
        Me.tsbNew1099Item.Enabled = False
        Me.tsbNewVendorContact.Enabled = False

        Me.tsbEditInsurance.Enabled = False
        Me.tsbEdit1099Item.Enabled = False
        Me.tsbEditVendorContact.Enabled = False

        Me.tsbDeleteInsurance.Enabled = False
        Me.tsbDelete1099Item.Enabled = False
        Me.tsbDeleteVendorContact.Enabled = False

        Me.tsbInsuranceExempt.Enabled = False
        Me.tsbPasteAssignments.Enabled = False
    End Sub

    ''' <summary>
    ''' The type checks run before the container check, so a TextBox or TreeList that has child
    ''' controls is handled as itself and not recursed into.
    ''' </summary>
    Private Sub RecurseReadonlyControls(ByVal topCTL As Control, Optional ByVal nestLevel As String = "")
        For Each objCTL As Control In topCTL.Controls
            ' Scroll bars and picture boxes are left exactly as they are.
            If TypeOf objCTL Is DevExpress.XtraEditors.VScrollBar Or TypeOf objCTL Is DevExpress.XtraEditors.HScrollBar Or TypeOf objCTL Is PictureBox Then
                Continue For
            ElseIf TypeOf (objCTL) Is TextBox Then
                CType(objCTL, TextBox).ReadOnly = True
                objCTL.Enabled = False
            ElseIf TypeOf (objCTL) Is CheckBox Then
                objCTL.Enabled = False
            ElseIf TypeOf (objCTL) Is RadioButton Then
                objCTL.Enabled = False
            ElseIf TypeOf (objCTL) Is DateTimePicker Then
                objCTL.Enabled = False
            ElseIf TypeOf (objCTL) Is ControlsLib.TGCheckBox Then
                CType(objCTL, ControlsLib.TGCheckBox).Enabled = False
            ElseIf TypeOf (objCTL) Is ControlsLib.BMComboBox Then
                CType(objCTL, ControlsLib.BMComboBox).Enabled = False
            ElseIf TypeOf (objCTL) Is CheckedListBox Then
                objCTL.Enabled = False
            ElseIf TypeOf (objCTL) Is ListBox Then
                objCTL.Enabled = False
            ElseIf TypeOf (objCTL) Is ControlsLib.TGCheckedListBox Then
                CType(objCTL, ControlsLib.TGCheckedListBox).Enabled = False
            ElseIf TypeOf (objCTL) Is DevExpress.XtraTreeList.TreeList Then
                ' TreeLists stay enabled but become read-only through their behavior options,
                ' unlike the other input controls, which are disabled.
                CType(objCTL, DevExpress.XtraTreeList.TreeList).OptionsBehavior.ReadOnly = True
            ElseIf TypeOf (objCTL) Is DataGridView Then
                'Recursive call...
                RecurseReadonlyControls(objCTL, nestLevel & "--")
            ElseIf objCTL.Controls.Count > 0 Then
                'Recursive call... If the other itterations wind up with objCTL holding no more controls, it calls:
                'Text box set for ReadOnly = true and enabled = false
                'None TextBox set to enabled = false
                'Another recursion call because the control's contain containers (ie: groupboxes, panels, tabcontrols, tabpages, etc)
                RecurseReadonlyControls(objCTL, nestLevel & "--")
            Else
                ' Leaf labels and other leaf controls keep their current Enabled state.
                If TypeOf objCTL Is Label Then
                Else
                    objCTL.Enabled = objCTL.Enabled
                End If
            End If
        Next

    End Sub

#End Region


    ''' <summary>
    ''' Requires curVendor to be set; every column except Name, Phone, Mobile and Email is hidden,
    ''' and those four keep whatever visibility they already had.
    ''' </summary>
    Private Sub ReloadContacts()
        Me.gcContacts.DataSource = Me.curVendor.Contacts
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvContacts.Columns
            If col.FieldName <> "Name" And col.FieldName <> "Phone" And col.FieldName <> "Mobile" And col.FieldName <> "Email" Then
                col.Visible = False
            End If
        Next

        Me.gcContacts.SetProperties()
    End Sub


    ''' <summary>
    ''' The grid is cleared first, so with no vendor it stays empty and the status bar reports 0
    ''' invoices.
    ''' </summary>
    Private Sub LoadInvoices()
        Me.gcInvoices.DataSource = Nothing
        If Me.curVendor IsNot Nothing Then
            Dim ds As New DataSet
            Dim strMsg As String = ""
            ' The start date from dNull(Nothing) is kept only when the range choice matches no
            ' listed case.
            Dim dFrom As Date = CDate(xNullFunctions.dNull(Nothing, 0, True))

            curVendor.Invoices.Clear()

            ' Example: "Current year" gives 1 January of today's year; "Past 12 months" uses a
            ' one-year interval; any unmatched text marks AllInvoicesLoaded.
            Select Case cboInvoiceDateRange.EditValue.ToString
                Case "Past 3 months"
                    dFrom = DateAdd(DateInterval.Month, -3, Today)
                Case "Past 6 months"
                    dFrom = DateAdd(DateInterval.Month, -6, Today)
                Case "Past 9 months"
                    dFrom = DateAdd(DateInterval.Month, -9, Today)
                Case "Past 12 months"
                    dFrom = DateAdd(DateInterval.Year, -1, Today)
                Case "Current year"
                    dFrom = New Date(Today.Year, 1, 1)
                Case Else  'all years (all data)...
                    curVendor.AllInvoicesLoaded = True
            End Select

            Dim strSql As String = ""
            ' Arguments in order: object type Vendor, vendor id, start date, current user's RefID
            ' and the corporate accounting flag.
            strSql = "EXEC [LoadInvoicesFromSinceDate] " & xNullFunctions.iNull(AlmeVo.Enums.ObjectTypes.Vendor, 1, True) & ", " & _
                xNullFunctions.iNull(Me.curVendor.VendorID, 1, True) & ", " & _
                xNullFunctions.dNull(dFrom, 1, True) & ", " & _
                xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ", " & _
                xNullFunctions.iNull(Common_Objects.Globals.gMgmtCoAllowCorporateAccounting, 1, True)

            ' A failed invoice query shows the message and exits before the status bar update, so
            ' the caption keeps its previous count.
            If Not DT.SelectFill(strSql, "IN", ds, strMsg) Then
                MsgBox(strMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            Dim params() As OleDb.OleDbParameter = (New ArrayList From
                                                        {
                                                            BuildParam.BuildParam(OleDb.OleDbType.Integer, Me.curVendor.VendorID, "@VendorID", ParameterDirection.Input, 0)
                                                        }
                                                    ).ToArray(GetType(OleDb.OleDbParameter))

            ' A failed status query only shows the message; the invoices are still built from the
            ' IN table.
            If Not DT.ExecuteSPFill("[GetInvoicePaymentStatusesForVendor]", params, "STAT", ds, strMsg) Then
                MsgBox(strMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End If

            Dim VendorInvoices As New List(Of APClasses.Invoice)
            For Each row As DataRow In ds.Tables("IN").Rows
                Dim objInv As New APClasses.Invoice(row, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                ' Each invoice reads its payment status from the STAT rows in the same DataSet.
                objInv.SetStatus(ds)
                VendorInvoices.Add(objInv)
            Next
            Me.gcInvoices.DataSource = VendorInvoices

            Dim sShow() As String = New String() {"InvoiceNumber", "InvoiceDate", "ClientName", "DueDate", "Amount", "Status", "LastPaymentDate"}
            Dim sDollar() As String = New String() {"Amount"}
            Dim sDate() As String = New String() {"InvoiceDate", "LastPaymentDate"}

            Me.gcInvoices.ManualLoading = True
            Dim cols As String = ""
            Dim ColsToRemove As New ArrayList

            ' These names are matched against each column's ToString, not its FieldName; matching
            ' columns are also removed from the customization form, so users can't re-show them.
            ColsToRemove.Add("Acct Term ID")
            ColsToRemove.Add("AP Account ID")
            ColsToRemove.Add("AP Basis")
            ColsToRemove.Add("AP Posted")
            ColsToRemove.Add("Board Approval Override")
            ColsToRemove.Add("Change Invoice ID")
            ColsToRemove.Add("Client ID")
            ColsToRemove.Add("Combine Payments")
            ColsToRemove.Add("Invoice ID")
            ColsToRemove.Add("Payee ID")
            ColsToRemove.Add("Payee Type")
            ColsToRemove.Add("Payment CCID")
            ColsToRemove.Add("Payment GL Account ID1")
            ColsToRemove.Add("Payment Type ID")
            ColsToRemove.Add("Rec Inv Category ID")
            ColsToRemove.Add("Rev Posting Date")
            ColsToRemove.Add("Sch End Date")
            ColsToRemove.Add("Sch End Type")
            ColsToRemove.Add("Sch Frequency")
            ColsToRemove.Add("Sch Start Date")
            ColsToRemove.Add("Use Prev Amounts")
            ColsToRemove.Add("Void GL Transaction ID")

            ' The bound Status column is dropped, and StaticStatus takes over the "Status"
            ' caption.
            Me.gvInvoices.Columns.Remove(gvInvoices.Columns("Status"))
            Me.gvInvoices.Columns("StaticStatus").Caption = "Status"

            For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvInvoices.Columns
                If ColsToRemove.Contains(col.ToString()) Then
                    col.OptionsColumn.ShowInCustomizationForm = False
                    col.Visible = False
                End If

                cols &= col.FieldName & vbCrLf

                ' The position in sShow sets display order; every other field is hidden, even if
                ' it was not in ColsToRemove.
                If sShow.Contains(col.FieldName) Then
                    col.VisibleIndex = sShow.ToList.IndexOf(col.FieldName)
                    col.Visible = True
                Else
                    col.Visible = False
                End If

                ' Amount gets a right-aligned header and currency format with two decimals.
                If sDollar.Contains(col.FieldName) Then
                    col.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                    col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    col.DisplayFormat.FormatString = "c2"
                End If

                If sDate.Contains(col.FieldName) Then
                    col.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                    col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                End If

                'apply proper formats
                If col.FieldName = "LastPaymentDate" Then
                    col.Caption = "Paid Date"
                    col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                    col.DisplayFormat.FormatString = "d"
                    Dim rd As New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
                    rd.NullDate = New Date(2000, 1, 1)
                    rd.NullText = ""
                    col.ColumnEdit = rd
                ElseIf col.ToString.ToLower.Contains("amount") Then
                    col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                    col.DisplayFormat.FormatString = "c2"
                ElseIf col.ToString.ToLower.Contains("date") AndAlso col.ToString.ToLower <> "validated" Then
                    col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                    col.DisplayFormat.FormatString = "d"
                    Dim rd As New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
                    rd.NullDate = New Date(2000, 1, 1)
                    rd.NullText = ""
                    col.ColumnEdit = rd
                End If
            Next

            Me.gcInvoices.ManualLoading = False

            'apply prper styles/formats
            Me.gcInvoices.SetProperties()
        End If

        Me.gvInvoices.ClearSelection()
        ' E.g. 1 row gives "  1 invoice", 3 rows give "  3 invoices".
        Me.sbInvoices.Caption = "  " & gvInvoices.RowCount & " invoice" & IIf(gvInvoices.RowCount = 1, "", "s")
    End Sub

    ''' <summary>
    ''' Sets the three star displays from curVendor; the panel is refreshed even when there is no
    ''' vendor.
    ''' </summary>
    Private Sub LoadRatings()
        If Me.curVendor IsNot Nothing Then

            Dim rGroup As Integer = Me.mGroupID

            ' The group filter drops to 0 when the all-ratings box is hidden, or visible and
            ' checked; otherwise mGroupID is used.
            If (Me.chkAllRatings.Visible And Me.chkAllRatings.Checked) Or (Not Me.chkAllRatings.Visible) Then
                rGroup = 0
            End If
            ' Ratings are fetched only while RatingsLoaded is false, so a later call with a
            ' different group reuses the vendor's existing values.
            If Not Me.curVendor.RatingsLoaded Then
                'loading does a load IF we havn't bothered doing it yet.
                'afterwords, simply unload the old values, & load from the 
                '    vendor object's collection the values we need for THIS group/indiv (instead of st0ring repeats)
                Me.curVendor.ReloadRatings(rGroup)
            End If

            SetStars("O", Me.curVendor.StarOverall)
            SetStars("J", Me.curVendor.StarJob)
            SetStars("A", Me.curVendor.StarAdmin)


        End If
        Me.pnlRating.Refresh()
    End Sub


End Class
