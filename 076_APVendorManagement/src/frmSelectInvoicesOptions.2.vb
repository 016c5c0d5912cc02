' Builds an options dialog for choosing how a payee's invoices and payments are listed: which
' clients, which columns, the sort order, the date range and the grouping. The Load handler
' rebuilds the client, column and sort lists and then restores the saved choices from a Settings
' object. While loading, bIsLoading stays True so that the change handlers do not write to
' mSettings. After loading, the sort handlers store the chosen captions back into mSettings.
Imports AlmeVo
Imports Common_Objects
Imports ControlsLib
Partial Public Class frmSelectInvoicesOptions
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Controls"
#End Region
#Region "Class Variables"
    ''' <summary>
    ''' Stays True until the Load handler has restored every control, so selection-change events
    ''' raised during setup leave the stored settings untouched.
    ''' </summary>
    Private bIsLoading As Boolean = True
    Private bSelect As Boolean = False
    Private curCIdx As Integer = -1
    Private curCatIdx As Integer = -1
    Private bCheckChange As Boolean = False
    Private dt_All As Boolean = True
    Private mPayeeType As Integer = 14
    Private mVendorName As String = ""
    ''' <summary>
    ''' Holds the settings for this form; it is reloaded in Load, and LoadClients and
    ''' LoadDisplayColumns save it when they create default lists.
    ''' </summary>
    Private mSettings As New Settings
    Private VisibleColumns As Integer = 0
#End Region
#Region "Constructors"
    ''' <summary>
    ''' Sets the caption from the payee type: employees and other payees get a fixed title, vendors
    ''' get the vendor name appended, and any other type keeps the designer caption.
    ''' </summary>
    Sub New(ByVal payeeID As Integer, ByVal payeeType As Enums.ObjectTypes, ByVal vName As String)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        mPayeeID = payeeID
        mPayeeType = payeeType
        mVendorName = vName
        If payeeType = Enums.ObjectTypes.Employees Then
            Text = "Select Employee Invoices Options"
        ElseIf payeeType = Enums.ObjectTypes.OtherPayee Then
            Text = "Select Other Payee Invoices Options"
        ElseIf payeeType = Enums.ObjectTypes.Vendors Then
            Text &= " - " & vName
        End If

    End Sub
#End Region
#Region "Form Methods"
    Private Sub frmSelectInvoicesOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        mSettings = New Settings
        mSettings.LoadFormSettings(mSettings)
        LoadClients()
        LoadDisplayColumns()
        LoadSortByCBOs()
        ' Setting index 0 raises cboSortBy_SelectedIndexChanged, but bIsLoading is still True, so
        ' the saved SortBy is not replaced with "[nothing]" before it is read below.
        cboSortBy.SelectedIndex = 0

        ' DateOption holds the name of a radio button, and the search covers only the form's
        ' direct child controls; the first match is checked.
        Dim objDateOption As Control() = Me.Controls.Find(mSettings.DateOption, False)
        Dim rTmp As RadioButton = objDateOption(0)
        rTmp.Checked = True

        ' Sort choices are saved by caption text, so renaming a caption in LoadSortByCBOs means an
        ' older saved sort will not be restored.
        For Each sItm As ListItem In cboSortBy.Items
            If sItm.Text = mSettings.SortBy Then
                cboSortBy.SelectedItem = sItm
                Exit For
            End If
        Next
        ' A secondary sort is restored only when the primary sort is a real column; index 0 is
        ' "[nothing]".
        If cboSortBy.SelectedIndex > 0 Then
            For Each sItm As ListItem In cboThenSortBy.Items
                If sItm.Text = mSettings.ThenSortBy Then
                    cboThenSortBy.SelectedItem = sItm
                    Exit For
                End If
            Next
        End If
        If mSettings.DateOption = "rdSince" Then
            dpSince.Value = mSettings.StartDate
        End If
        If mSettings.DateOption = "rdBetween" Then
            dpBetween1.Value = mSettings.StartDate
            dpBetween2.Value = mSettings.EndDate
        End If
        chkGroupByClient.Checked = mSettings.GroupByClient
        chkShowTotals.Checked = mSettings.ShowTotals
        ' Subtotals are restored only when both grouping by client and totals are on; otherwise
        ' they are cleared.
        If mSettings.GroupByClient And mSettings.ShowTotals Then
            chkShowSubTotals.Checked = mSettings.ShowSubTotals
        Else
            chkShowSubTotals.Checked = False
        End If
        ' With grouping chosen, the detail checkbox sits beside the brace at a fixed point; with
        ' no grouping, the brace is hidden and the checkbox moves to just right of rNoGrouping.
        Select Case mSettings.GroupingOption
            Case Settings.GroupingOptions.InvoicesByPayment
                rGroupInvoicesByPayment.Checked = True
                lblBrace.Visible = True
                chkShowDetail.Location = New Point(176, 18)
                chkShowDetail.Visible = True
            Case Settings.GroupingOptions.PaymentsByInvoice
                rGroupPaymentsByInvoice.Checked = True
                lblBrace.Visible = True
                chkShowDetail.Location = New Point(176, 18)
                chkShowDetail.Visible = True
            Case Settings.GroupingOptions.NoGrouping
                rNoGrouping.Checked = True
                lblBrace.Visible = False
                chkShowDetail.Location = New Point(rNoGrouping.Right + 4, rNoGrouping.Top + 1)
                chkShowDetail.Visible = True
        End Select

        chkSortByDESC.Checked = mSettings.SortByDESC
        chkThenSortByDESC.Checked = mSettings.ThenSortByDESC
        chkShowDetail.Checked = mSettings.ShowDetail
        ' From here on, the sort handlers write the user's changes into mSettings.
        bIsLoading = False
    End Sub
#End Region
#Region "Private Methods"
    ''' <summary>
    ''' Both combos share the same ListItem objects: Text is the caption shown to the user, and Tag
    ''' is a SQL sort expression over the aliases c, p, a, cc and i.
    ''' </summary>
    Private Sub LoadSortByCBOs()
        cboSortBy.Items.Clear()
        cboThenSortBy.Items.Clear()

        ' The "[nothing]" entry with an empty Tag always takes index 0, and the other methods
        ' treat index 0 as "no sort".
        Dim lItm As New ListItem
        lItm.Text = "[nothing]"
        lItm.Tag = ""
        cboSortBy.Items.Add(lItm)
        cboThenSortBy.Items.Add(lItm)
        ' Captions and expressions are paired by index, so the two arrays must stay the same
        ' length and in the same order.
        Dim sCaptions() As String = New String() {"Client", "Payee Name", "Payment Type", "Payment GL Account", "Check #", "Payment Amount", "Payment Date", "Payee Address", "Cost Center", "Invoice #", "Invoice Amount", "PO #", "Invoice Date", "Due Date", "Ready To Pay Date", "Amount Paid", "Remaining Balance"}
        Dim sFields() As String = New String() {"c.ClientName", "p.PayeeName", "p.PaymentType", "ISNULL(a.AccountNumber, '') + CASE WHEN ISNULL(a.AccountNumber, '') <> '' AND ISNULL(a.AccountName, '') <> '' THEN ' - ' ELSE '' END + ISNULL(a.AccountName, '')", "p.CheckNumber", "p.Amount", "p.PaymentDate", "p.PayeeAddress", "CASE WHEN ISNULL(cc.CostCenterNumber, 0) <> 0 THEN CONVERT(nvarchar(50), cc.CostCenterNumber) ELSE '' END + CASE WHEN ISNULL(cc.CostCenterName, '') <> '' THEN CASE WHEN ISNULL(cc.CostCenterNumber, 0) <> '' THEN ' - ' ELSE '' END + cc.CostCenterName ELSE '' END", "i.InvoiceNumber", "i.Amount", "i.PONumber", "i.InvoiceDate", "i.DueDate", "i.ReadyToPayDate", "i.AmountPaid", "i.RemainingBalance"}
        For i As Integer = 0 To sCaptions.Length - 1
            lItm = New ListItem
            lItm.Text = sCaptions(i)
            lItm.Tag = sFields(i)
            cboSortBy.Items.Add(lItm)
            cboThenSortBy.Items.Add(lItm)
        Next
    End Sub

    ''' <summary>
    ''' Lists the clients returned by the LoadStub_Clients procedure for the current user; 1 is
    ''' passed if the user reference is null.
    ''' </summary>
    Private Sub LoadClients()
        Dim ds As New DataSet
        Dim sError As String = ""
        ' A missing ClientList means no saved choice yet, so every listed client starts checked
        ' and that list is saved at the end.
        Dim bDefault As Boolean = mSettings.ClientList Is Nothing

        Dim sSQL_TmpStub As String = ""
        If bDefault Then
            mSettings.ClientList = New List(Of Integer)
        End If

        clstClients.Items.Clear()
        sSQL_TmpStub = "EXEC LoadStub_Clients " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
        If Globals.DT.SelectFill(sSQL_TmpStub, "Clients", ds, sError) Then
            For Each dr As DataRow In ds.Tables("Clients").Rows
                Dim c As New Client(dr, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, True)
                Dim itm As New ListItem(xNullFunctions.sNull(c.Name, 0, True), xNullFunctions.iNull(c.ClientID, 0, True))
                Dim bCheck As Boolean = False
                Dim bIncludeClient As Boolean = True
                ' Corporate-accounting clients are left out entirely when the management company
                ' does not allow corporate accounting.
                If xNullFunctions.iNull(c.MainModule, 0, True) = Enums.CaliberMainModules.CorporateAcct AndAlso Not Common_Objects.Globals.gMgmtCoAllowCorporateAccounting Then
                    bIncludeClient = False
                End If
                If bIncludeClient Then
                    ' The raw DataRow is kept on the item for later use by whoever reads the
                    ' checked clients.
                    itm.Tag = dr
                    If bDefault Then
                        bCheck = True
                        mSettings.ClientList.Add(CInt(itm.Value))
                    Else
                        bCheck = mSettings.ClientList.Contains(CInt(itm.Value))
                    End If
                    clstClients.Items.Add(itm, bCheck)
                End If
            Next
        End If
        ' Defaults are saved even if the query failed, in which case the saved list is empty.
        If bDefault Then
            mSettings.SaveFormSettings(mSettings)
        End If
    End Sub

    ''' <summary>
    ''' Captions and field names are paired by index, and every saved entry must be one of the
    ''' sFields names.
    ''' </summary>
    Private Sub LoadDisplayColumns()
        Dim bDefault As Boolean = mSettings.ColumnList Is Nothing

        If bDefault Then
            mSettings.ColumnList = New List(Of String)
        End If

        clstColumns.Items.Clear()
        Dim sCaptions() As String = New String() {"Client", "Payee", "Payment Type", "Payment GL Account", "Check #", "Payment Amount", "Payment Date", "Payee Address", "Cost Center", "Invoice #", "Invoice Amount", "PO #", "Invoice Payment GL Account", "Invoice Date", "Due Date", "Ready To PayDate", "Amount Paid", "Remaining Balance"}
        Dim sFields() As String = New String() {"ClientName", "PayeeName", "PaymentType", "PaymentGLAccount", "CheckNumber", "PaymentAmount", "PaymentDate", "PayeeAddress", "CostCenter", "InvoiceNumber", "InvoiceAmount", "PONumber", "InvoicePaymentGLAccount", "InvoiceDate", "DueDate", "ReadyToPayDate", "AmountPaid", "RemainingBalance"}
        Dim bChecked() As Boolean = New Boolean() {True, True, True, True, True, True, True, True, True, True, True, True, True, True, True, True, True, True}

        ' On first use, every column is added in the fixed order, checked, and saved.
        If bDefault Then
            For i As Integer = 0 To sCaptions.Length - 1
                Dim lItm As New ListItem
                lItm.Text = sCaptions(i)
                lItm.Tag = sFields(i)
                If bChecked(i) Then
                    mSettings.ColumnList.Add(sFields(i))
                End If
                clstColumns.Items.Add(lItm, bChecked(i))
            Next
            mSettings.SaveFormSettings(mSettings)
        Else
            ' Saved columns come first, in their saved order and checked; the remaining columns
            ' follow unchecked in the fixed order. For example, a saved list
            ' {"PayeeName","ClientName"} shows Payee and Client checked, then Payment Type onward
            ' unchecked.
            For Each scol As String In mSettings.ColumnList
                Dim lItm As New ListItem
                lItm.Text = sCaptions(Array.IndexOf(sFields, scol))
                lItm.Tag = scol
                clstColumns.Items.Add(lItm, True)
            Next
            For i As Integer = 0 To sCaptions.Length - 1
                If Not mSettings.ColumnList.Contains(sFields(i)) Then
                    Dim lItm As New ListItem
                    lItm.Text = sCaptions(i)
                    lItm.Tag = sFields(i)
                    clstColumns.Items.Add(lItm, False)
                End If
            Next
        End If
    End Sub

    Private Sub cboSortBy_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSortBy.SelectedIndexChanged
        ' The secondary sort is only offered once a real primary sort is chosen.
        lbThenSortBy.Visible = cboSortBy.SelectedIndex > 0
        cboThenSortBy.Visible = cboSortBy.SelectedIndex > 0
        ' This makes sure the secondary combo shows "[nothing]" rather than a blank the first time
        ' it appears.
        If cboThenSortBy.SelectedIndex = -1 Then
            cboThenSortBy.SelectedIndex = 0
        End If
        If bIsLoading = False Then
            ' A cleared selection is stored as the "[nothing]" caption, so Load can match it on
            ' the next open.
            If cboSortBy.SelectedItem Is Nothing Then
                mSettings.SortBy = "[nothing]"
            Else
                mSettings.SortBy = CType(cboSortBy.SelectedItem, ListItem).Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the secondary sort by caption, but only after loading has finished.
    ''' </summary>
    Private Sub cboThenSortBy_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboThenSortBy.SelectedIndexChanged
        If bIsLoading = False Then
            If cboThenSortBy.SelectedItem Is Nothing Then
                mSettings.ThenSortBy = "[nothing]"
            Else
                mSettings.ThenSortBy = CType(cboThenSortBy.SelectedItem, ListItem).Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' The date picker is active only while its radio button is selected; Load checks the saved
    ''' radio button, which raises this handler.
    ''' </summary>
    Private Sub rdSince_CheckedChanged(sender As Object, e As EventArgs) Handles rdSince.CheckedChanged
        dpSince.Enabled = rdSince.Checked
    End Sub

    Private Sub rdBetween_CheckedChanged(sender As Object, e As EventArgs) Handles rdBetween.CheckedChanged
        dpBetween1.Enabled = rdBetween.Checked
        dpBetween2.Enabled = rdBetween.Checked
    End Sub


#End Region

End Class
