' A dialog for choosing which AR columns are shown and whether autofill is enabled. The
' constructor fills a checked list from a fixed list of names and checks the ones the caller
' passed in. After the dialog closes with OK, the caller reads SelectedCols and EnableAutoFill.
' The ItemCheck handler keeps dependent columns in step with each other. Checking a group, owner,
' posting or cost-center column also checks the client columns. Unchecking a client column clears
' the group and owner columns.
Imports DevExpress.XtraEditors.Controls

Public Class frmBillingSettings

    Private mARAllCols As List(Of String)

    ''' <summary>
    ''' Names in cols are matched by exact text; any name not in the fixed list is ignored.
    ''' </summary>
    Public Sub New(cols As List(Of String), benableautofill As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        'NOTE: Do not change the order of the columns.**** IT Effects the viewmodal
        mARAllCols = New List(Of String)
        ' Items are added in this list's order, so an index in mARAllCols is also the item index
        ' in clbColumns; the ItemCheck handler depends on that through IndexOf.
        mARAllCols.Add("Add to Deposit Slip")
        mARAllCols.Add("Client Name")
        mARAllCols.Add("Client Code")
        mARAllCols.Add("Group Name")
        mARAllCols.Add("Group Code")
        mARAllCols.Add("Owner Name")
        mARAllCols.Add("Address")
        mARAllCols.Add("Unit Number")
        mARAllCols.Add("Transaction Account")
        mARAllCols.Add("Account #")
        mARAllCols.Add("Amount")
        mARAllCols.Add("Posting Code")
        mARAllCols.Add("Cost Center")
        mARAllCols.Add("Ref #")
        mARAllCols.Add("Posting Date")
        mARAllCols.Add("Description")

        For Each s In mARAllCols
            ' The second argument sets the item's initial checked state.
            clbColumns.Items.Add(s, cols.Contains(s))
        Next
        chkAutoFill.Checked = benableautofill
    End Sub

    Public ReadOnly Property SelectedCols() As List(Of String)
        Get
            Dim cols As New List(Of String)
            ' CheckedItems follows list order, so the names come back in mARAllCols order whatever
            ' order they were clicked in.
            For Each obj In clbColumns.CheckedItems
                cols.Add(obj.ToString())
            Next
            Return cols
        End Get
    End Property

    Public ReadOnly Property EnableAutoFill() As Boolean
        Get
            Return chkAutoFill.Checked
        End Get
    End Property

#Region "events"

    ''' <summary>
    ''' Setting DialogResult on a modal form closes it and returns this value to the caller.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub clbColumns_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clbColumns.SelectedIndexChanged
    End Sub

    'value changed (because of the user)
    Private Sub clbColumns_ItemCheck(sender As Object, e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles clbColumns.ItemCheck
        ' Indexes are looked up by name on every check. Add to Deposit Slip, Amount, Ref # and
        ' Posting Date match no branch and change only themselves.
        Dim iClientName As Integer = mARAllCols.IndexOf("Client Name")
        Dim iClientCode As Integer = mARAllCols.IndexOf("Client Code")
        Dim iTransactionAccount As Integer = mARAllCols.IndexOf("Transaction Account")
        Dim iGroupName As Integer
        Dim iGroupCode As Integer
        Dim iOwnerName As Integer
        Dim iAcctNum As Integer
        Dim iUnitNumber As Integer
        Dim iAddress As Integer

        ' The three client columns move together, for both checking and unchecking.
        If e.Index = iClientCode Or e.Index = iClientName Or e.Index = iTransactionAccount Then
            'if the user wants any of these checked then check the others. they go together         
            'uncheck them all. not just Owner Name or whatever. they should all get unchecked.   or checked   
            checkClientBoxes(e.State)
        End If

        'Client Group
        iGroupName = mARAllCols.IndexOf("Group Name")
        iGroupCode = mARAllCols.IndexOf("Group Code")

        ' Group Name and Group Code are set as a pair; only checking them also pulls in the client
        ' columns.
        If e.Index = iGroupName Or e.Index = iGroupCode Then
            'check both these. or uncheck both
            clbColumns.Items.Item(iGroupName).CheckState = e.State

            clbColumns.Items.Item(iGroupCode).CheckState = e.State
            If e.State = CheckState.Checked Then
                'if theyre checking these 2 then they want the client fields also
                checkClientBoxes(e.State)
            End If
        End If

        iOwnerName = mARAllCols.IndexOf("Owner Name")
        iAddress = mARAllCols.IndexOf("Address")
        iAcctNum = mARAllCols.IndexOf("Account #")
        iUnitNumber = mARAllCols.IndexOf("Unit Number")
        ' The four owner columns move as one set; checking any of them also checks the group pair
        ' and the client columns.
        If e.Index = iOwnerName Or e.Index = iAddress Or e.Index = iAcctNum Or e.Index = iUnitNumber Then
            clbColumns.Items.Item(iOwnerName).CheckState = e.State

            clbColumns.Items.Item(iAcctNum).CheckState = e.State
            clbColumns.Items.Item(iUnitNumber).CheckState = e.State
            clbColumns.Items.Item(iAddress).CheckState = e.State

            If e.State = CheckState.Checked Then
                ' iGroupCode and iGroupName were assigned above whatever column changed, so they
                ' are valid here.
                clbColumns.Items.Item(iGroupCode).CheckState = e.State
                clbColumns.Items.Item(iGroupName).CheckState = e.State
                checkClientBoxes(e.State)
            End If
        End If

        Dim iPostingCode As Integer = mARAllCols.IndexOf("Posting Code")
        Dim iDescription As Integer = mARAllCols.IndexOf("Description")
        ' Posting Code and Description are set as a pair; checking them requires the client
        ' columns.
        If e.Index = iPostingCode Or e.Index = iDescription Then
            clbColumns.Items.Item(iPostingCode).CheckState = e.State
            clbColumns.Items.Item(iDescription).CheckState = e.State
            If e.State = CheckState.Checked Then
                checkClientBoxes(e.State)
            End If
        End If

        Dim iCostCenter As Integer = mARAllCols.IndexOf("Cost Center")
        ' Checking Cost Center pulls in the client columns; unchecking it affects nothing else.
        If e.Index = iCostCenter Then
            If e.State = CheckState.Checked Then
                checkClientBoxes(e.State)
            End If
        End If
    End Sub

    'changes checks when user checks a field which requires 1 of the 3 for it to work
    Private Sub checkClientBoxes(s As CheckState)
        ' Sets the three client columns to s. When s is Unchecked, it also clears the columns that
        ' depend on them. For example, unchecking Client Code clears Client Name, Transaction
        ' Account, both group columns and the four owner columns, but leaves Posting Code,
        ' Description and Cost Center as they are.
        Dim iClientName As Integer = mARAllCols.IndexOf("Client Name")
        Dim iClientCode As Integer = mARAllCols.IndexOf("Client Code")
        Dim iTransactionAccount As Integer = mARAllCols.IndexOf("Transaction Account")
        Dim iGroupName As Integer
        Dim iGroupCode As Integer

        clbColumns.Items.Item(iClientCode).CheckState = s
        clbColumns.Items.Item(iClientName).CheckState = s
        clbColumns.Items.Item(iTransactionAccount).CheckState = s
        ' Only unchecking cascades, because the group and owner columns need a client column,
        ' while checking a client column does not need them.
        If s = CheckState.Unchecked Then
            iGroupName = mARAllCols.IndexOf("Group Name")
            iGroupCode = mARAllCols.IndexOf("Group Code")
            clbColumns.Items.Item(iGroupName).CheckState = s
            clbColumns.Items.Item(iGroupCode).CheckState = s

            Dim iOwnerName As Integer = mARAllCols.IndexOf("Owner Name")
            Dim iAddress As Integer = mARAllCols.IndexOf("Address")
            Dim iAcctNum As Integer = mARAllCols.IndexOf("Account #")
            Dim iUnitNumber As Integer = mARAllCols.IndexOf("Unit Number")
            clbColumns.Items.Item(iOwnerName).CheckState = s
            clbColumns.Items.Item(iAcctNum).CheckState = s
            clbColumns.Items.Item(iUnitNumber).CheckState = s
            clbColumns.Items.Item(iAddress).CheckState = s
        End If
    End Sub
#End Region

End Class
