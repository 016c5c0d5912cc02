' Shows a list of rows in a grid and lets the user pick one, closing with OK only when a row is
' selected. One constructor lists deposit items and stores each item in its row's Tag. The other
' turns the dialog into an invoice picker: it drops the payer column, looks up each invoice ID in
' the dataset's "INV" table, and stores the ID in the row's Tag. After the dialog closes, the
' caller reads SelectedInvoiceID. The first time the form is activated, the selection is cleared
' so that no row starts out selected.
Imports AlmeVo
Imports ThemeTools
Public Class frmSelectFromDatagrid

    Public Sub New(ByVal ar As ArrayList)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Icon = Global.SharedObjects.Globals.Favicon
        LoadItems(ar)
    End Sub

    Public Sub New(ByVal ar As ArrayList, ds As DataSet, bIsInvoice As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Icon = Global.SharedObjects.Globals.Favicon

        ' The invoice cells have no payer value, so the payer column is removed to line up the
        ' remaining columns with CreateInvoiceObjArray's three entries.
        dgMain.Columns.Remove(colFrom)
        colDate.HeaderText = "Invoice Date"
        colCheckNumber.HeaderText = "Invoice Number"
        colAmount.HeaderText = "Invoice Amount"
        Text = "Select Refund Invoice"

        dgMain.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        For Each i As Integer In ar
            ' Builds a filter such as "InvoiceID = 42" for each ID in the list.
            Dim rr As DataRow() = ds.Tables("INV").Select("InvoiceID = " & xNullFunctions.iNull(i))
            For Each r As DataRow In rr
                Dim dgRow As New DataGridViewRow
                dgRow.CreateCells(dgMain, CreateInvoiceObjArray(r))
                dgRow.Tag = i
                dgMain.Rows.Add(dgRow)
                ' Only the first matching row is added, so several invoice rows sharing one ID
                ' still give one grid row.
                Exit For
            Next
        Next
    End Sub

    Public ReadOnly Property SelectedInvoiceID As Integer
        Get
            If dgMain.SelectedRows.Count > 0 Then
                ' When nothing is selected, the getter returns nothing, which makes the property
                ' 0.
                Return dgMain.SelectedRows(0).Tag
            End If
        End Get
    End Property

    Private Function CreateInvoiceObjArray(rr As DataRow) As Object()
        Dim alColumnEntries As New ArrayList From {
            CDate(xNullFunctions.dNull(rr("InvoiceDate"))).ToShortDateString,
            xNullFunctions.sNull(rr("InvoiceNumber"))
        }
        alColumnEntries.Add(Functions.FormatCurrency(xNullFunctions.decNull(rr("Amount"))))
        Return alColumnEntries.ToArray(GetType(Object))
    End Function

    ''' <summary>
    ''' Activated fires every time the form regains focus, so this flag limits the clearing and
    ''' resizing to the first time.
    ''' </summary>
    Private bIsFirst As Boolean = True
    Private Sub frmSelectFromDatagrid_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        If bIsFirst Then
            bIsFirst = False
            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()
        End If
    End Sub

    Private Sub frmSelectFromDatagrid_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub LoadItems(ar As ArrayList)
        For Each rr As Common_Objects.DepositItem In ar
            Dim oDgr As New DataGridViewRow
            oDgr.Tag = rr
            oDgr.CreateCells(dgMain, rr.Payer, rr.DateCreated.ToShortDateString, rr.CheckNumber, Functions.FormatCurrency(rr.Amount))
            dgMain.Rows.Add(oDgr)
        Next
        dgMain.ClearSelection()
        dgMain.AutoResizeColumns()
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' Pressing Select with no row selected closes the dialog as a cancel.
        If dgMain.SelectedRows.Count = 0 Then
            DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        btnSelect.PerformClick()
    End Sub

    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.SelectionChanged
        btnSelect.Enabled = dgMain.SelectedRows.Count > 0
    End Sub

    Private Sub frmSelectFromDatagrid_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        PaintGradient(ClientRectangle, e)
    End Sub
End Class
