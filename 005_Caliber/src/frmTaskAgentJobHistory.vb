' Shows a paged grid of job history items fetched from a TaskAgentClient for one id, ten rows per
' page. Each page change, from the Next or Previous button or the page combo, updates the shared
' paging parameters and then calls LoadJobHistory. LoadJobHistory refills the grid, the button
' states and the page list from the returned PagedList. The button handlers undo their page change
' if the load throws.
Imports System.TimeZoneInfo
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports Caliber.TaskAgent
Imports Caliber.TaskAgent.Models
Imports SharedObjects.Globals

Public Class frmTaskAgentJobHistory
    Private ReadOnly _client As TaskAgentClient
    Private ReadOnly _id As Integer
    ''' <summary>
    ''' Every navigation handler changes this before it reloads.
    ''' </summary>
    Private _pagingParams As PagingParameters

    Public Sub New(ByVal client As TaskAgentClient, ByVal id As Integer)
        InitializeComponent()
        Icon = Favicon
        _client = client
        _id = id
        _pagingParams = New PagingParameters() With {.PageNumber = 1,
            .PageSize = 10}
    End Sub

    Private Sub frmTaskAgentJobHistory_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim localZone As TimeZoneInfo = TimeZoneInfo.Local

        Try
            LoadJobHistory()
            ' The label is set only after a successful load.
            lblTimezone.Text = String.Format("*All times displayed in {0}.", localZone.Id)
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "Error Loading Job History", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        Close()
    End Sub

    Private Sub LoadJobHistory()
        Cursor = Cursors.WaitCursor
        Try
            Dim pagedList As PagedList(Of JobHistoryItem) = _client.GetPagedJobHistory(_id, _pagingParams)
            gcJobHistory.DataSource = pagedList.Items
            btnNext.Enabled = pagedList.HasNext
            btnPrevious.Enabled = pagedList.HasPrevious
            cboPageNumbers.Properties.Items.Clear()
            ' Lists ten page numbers past any page still selected, capped at the total: with page
            ' 3 selected and 25 pages the list is 1 to 13; with 8 pages it is 1 to 8.
            Dim pageNums As Integer = 10
            If cboPageNumbers.SelectedItem IsNot Nothing Then
                pageNums += cboPageNumbers.SelectedItem
            End If

            If pageNums > pagedList.TotalPages Then
                pageNums = pagedList.TotalPages
            End If

            For i As Integer = 1 To pageNums
                cboPageNumbers.Properties.Items.Add(i)
            Next

            ' Selects the page reported by the result, not the requested number.
            cboPageNumbers.SelectedItem = pagedList.CurrentPage
            txtTotalPages.EditValue = pagedList.TotalPages
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ' The page is advanced before loading and restored in the catch, so the stored page still
        ' matches the grid when a fetch fails.
        _pagingParams.PageNumber += 1
        Try
            LoadJobHistory()
        Catch ex As Exception
            _pagingParams.PageNumber -= 1
            XtraMessageBox.Show(ex.Message, "Error Loading Job History", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnPrevious_Click(sender As Object, e As EventArgs) Handles btnPrevious.Click
        ' Same as Next: step back first and undo the change on failure.
        _pagingParams.PageNumber -= 1
        Try
            LoadJobHistory()
        Catch ex As Exception
            _pagingParams.PageNumber += 1
            XtraMessageBox.Show(ex.Message, "Error Loading Job History", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cboPageNumbers_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboPageNumbers.SelectedValueChanged
        Dim combo As ComboBoxEdit = TryCast(sender, ComboBoxEdit)

        If combo IsNot Nothing Then
            ' Items are Integer page numbers added by LoadJobHistory, so the selected item is used
            ' as the page to request.
            _pagingParams.PageNumber = CInt(combo.SelectedItem)
            LoadJobHistory()
        End If
    End Sub
End Class
