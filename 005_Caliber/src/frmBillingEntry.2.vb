' Sets up a billing entry form around a grid. The constructor stores a requested size and
' location, and the Load handler applies them only after the grid is prepared. Load turns on the
' grid's new-row line and fills that row's client name and code drop-downs from the active clients
' returned by the LoadAllClients procedure. Those clients are cached in arClients the first time
' they are needed. The check column header is drawn in Wingdings, and the deposit column is shown
' only when deposit slips are in use.
Partial Public Class frmBillingEntry
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents dgMain As Common_Objects.kwDataGridView

#Region "Member Variables"
    Private allowContextMenu As Boolean = True
    Private customContextMenu As Boolean = False
    Private captionBars As Boolean = True
    Private closeButtons As Boolean = False
    Private arClients As New ArrayList
    Private mARClientSettings As ArrayList = New ArrayList
    Private WithEvents cb As ComboBox
    Private bBillingRecordLoading As Boolean = False
    Private arColumns As New ArrayList
    Private arOneTimeSourceIDs As New ArrayList
    ''' <summary>
    ''' Shown as the check column header text under the Wingdings font that Load sets on that
    ''' header.
    ''' </summary>
    Private CheckedValue As String = "þ"
    Private UncheckedValue As String = "¨"
    Private source As Integer = 0

    ' Totals information

    Private mTotal As Decimal = 0
    Private mTotalCount As Integer = 0
    Private mPostPaymentsForDoNotAcceptAccounts As Boolean = False
    Private mPostPaymentsForAccountingHoldAccounts As Boolean = False

    Private mSortType As SortType = SortType.AccountNumber
    Private mRunAutoApplication As Boolean = False
    Private theString As String = ""
    Private mMustMatch As Boolean = True
    Private ctrlDown As Boolean = False
#End Region

#Region "Constructors"
    Public Sub New(inputsize As Size, inputLoc As Point)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        mInputSize = inputsize
        mInputLoc = inputLoc
    End Sub
#End Region

#Region "Properties"
    Public Property CurrentBillingRecordID1() As Integer
        Get
            Return mCurBillingRecordID
        End Get
        Set(ByVal Value As Integer)
            mCurBillingRecordID = Value
        End Set
    End Property

    Public Property CurrentClientID() As Integer
        Get
            Return mCurClientID
        End Get
        Set(ByVal Value As Integer)
            mCurClientID = Value
        End Set
    End Property
#End Region

#Region "Form Events"

    Private Sub frmBillingPreview_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.pbConfigure.Image = Me.ImageList2.Images(4)
        Me.pbPrint.Image = Me.ImageList2.Images(9)
        Me.pbSort.Image = ImageList1.Images(5)
        dgMain.AllowUserToAddRows = True
        ' This must follow the AllowUserToAddRows line, because LoadManualRow reads the new-row
        ' placeholder that this setting creates.
        LoadManualRow()
        source = 0
        LoadSettings()
        LoadPaymentTypes()
        colCheck.HeaderCell.Style.Font = New Drawing.Font("Wingdings", 10, FontStyle.Regular)
        ' The header starts with the unchecked value, while its tooltip offers "Uncheck All".
        colCheck.HeaderText = UncheckedValue
        colCheck.ToolTipText = "Uncheck All"
        colAddToDeposit.Visible = gDepositSettings.UseDepositSlips

        ' Applied last, so the form takes the size and location passed to the constructor once the
        ' grid setup is done.
        Size = mInputSize
        Location = mInputLoc

    End Sub
    Private Sub LoadManualRow()
        ' The last row is the new-row placeholder; if the grid had no rows, this index would be -1
        ' and the lookup would fail.
        Dim row = dgMain.Rows(dgMain.Rows.Count - 1)
        Dim combo1 As DataGridViewComboBoxCell = row.Cells(colClientName.Index)
        Dim combo2 As DataGridViewComboBoxCell = row.Cells(colClientCode.Index)

        ' Clients are queried once, and later calls reuse the cached list.
        If arClients.Count = 0 Then LoadClients()
        combo1.Items.Clear()
        combo2.Items.Clear()

        ' Both drop-downs are filled in the same order, so the name at index 3 and the code at
        ' index 3 belong to the same client.
        For Each c As Common_Objects.Client In arClients
            combo1.Items.Add(c.Name)
            combo2.Items.Add(c.Code)
        Next
        row.Cells(colCheck.Index).Value = True
        row.Cells(colPostingDate.Index).Value = Today.ToShortDateString()
        row.Cells(colAddToDeposit.Index).Value = False
    End Sub
    Private Sub LoadClients()
        Dim ds As New DataSet
        Dim strError As String = ""
        Dim strSQL As String = ""
        strSQL = "EXEC LoadAllClients"
        DT.SelectFill(strSQL, "C", ds, strError)
        ' A missing result table with no error text exits silently and leaves arClients empty, so
        ' the next LoadManualRow call queries again.
        If strError <> "" OrElse Not ds.Tables.Contains("C") Then
            If strError <> "" Then MessageBox.Show(strError)
            Exit Sub
        End If
        For Each dr As DataRow In ds.Tables("C").Rows
            Dim oClient As New Common_Objects.Client(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
            oClient.ClientID = iNull(dr("ClientID"))
            oClient.DivisionID = iNull(dr("DIvisionID"))
            oClient.Name = sNull(dr("ClientName"))
            oClient.Code = sNull(dr("ClientCode"))
            oClient.ARBasis = iNull(dr("ARBasis"))
            ' Inactive clients are left out of the list, so they never appear in either drop-down.
            If Not bNull(dr("Inactive")) Then arClients.Add(oClient)
        Next
    End Sub
    Private Sub LoadPaymentTypes()
    End Sub

#End Region

#Region "Form Control Events"

    Private Sub chkShowGridlines_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowGridlines.CheckedChanged
        ' Single borders draw gridlines between cells, and None removes them.
        If chkShowGridlines.Checked Then
            dgMain.CellBorderStyle = DataGridViewCellBorderStyle.Single
        Else
            dgMain.CellBorderStyle = DataGridViewCellBorderStyle.None
        End If
    End Sub

#End Region

End Class
