' Holds a form's invoice-report options (clients, columns, sorting, date range, grouping, totals,
' detail) in a serializable Settings object and writes the user's changes back into it. Handlers
' copy control state into mSettings, and most property setters then call the inherited
' SaveFormSettings on their own. The client list is changed in place, so its handlers call
' SaveFormSettings themselves. The shared bIsLoading flag makes guarded handlers skip their writes
' while the form is being filled; the client-list handlers also raise it during bulk changes so
' the nested ItemCheck events do nothing.
Imports CommonClasses
Imports Common_Objects

Partial Public Class frmSelectInvoicesOptions
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"

    ''' <summary>
    ''' Marked Serializable. Setters that save pass this whole instance, not just the changed value,
    ''' to SaveFormSettings.
    ''' </summary>
    <Serializable> _
    Private Class Settings
        Inherits FormSettings

        Public Enum GroupingOptions
            InvoicesByPayment
            PaymentsByInvoice
            NoGrouping
        End Enum

        Private mClientList As List(Of Integer)
        Private mColumnList As List(Of String)
        Private mSortBy As String = "Date"
        ''' <summary>
        ''' The "no secondary sort" default is the literal text "[nothing]", not Nothing, so
        ''' anything reading ThenSortBy has to compare against that string.
        ''' </summary>
        Private mThenSortBy As String = "[nothing]"
        Private mDateOption As String = "rdAll"
        ''' <summary>
        ''' The defaults 1900 to 3000 leave the date range effectively open until the user narrows
        ''' it.
        ''' </summary>
        Private mStartDate As Date = #1/1/1900#
        Private mEndDate As Date = #1/1/3000#
        Private mGroupByClient As Boolean = True
        Private mShowTotals As Boolean = True
        Private mShowSubTotals As Boolean = False
        Private mGroupingOption As GroupingOptions = GroupingOptions.NoGrouping
        Private mSortByDESC As Boolean = False
        Private mThenSortByDESC As Boolean = False
        ''' <summary>
        ''' No initializer, so ShowDetail starts False.
        ''' </summary>
        Private mShowDetail As Boolean

        ''' <summary>
        ''' Unlike SortBy and the Boolean options, the ClientList, ColumnList, DateOption, StartDate
        ''' and EndDate setters do not save. Callers changing them, or clearing and filling the
        ''' returned list in place, must call SaveFormSettings afterwards.
        ''' </summary>
        Public Property ClientList As List(Of Integer)
            Get
                Return mClientList
            End Get
            Set(value As List(Of Integer))
                mClientList = value
            End Set
        End Property

        Public Property ColumnList As List(Of String)
            Get
                Return mColumnList
            End Get
            Set(value As List(Of String))
                mColumnList = value
            End Set
        End Property

        Public Property SortBy As String
            Get
                Return mSortBy
            End Get
            Set(value As String)
                mSortBy = value
                ' Each assignment saves at once, so one user click equals one save.
                MyBase.SaveFormSettings(Me)
            End Set
        End Property

        Public Property ThenSortBy As String
            Get
                Return mThenSortBy
            End Get
            Set(value As String)
                mThenSortBy = value
                MyBase.SaveFormSettings(Me)
            End Set
        End Property

        Public Property DateOption As String
            Get
                Return mDateOption
            End Get
            Set(value As String)
                mDateOption = value
            End Set
        End Property

        Public Property StartDate As Date
            Get
                Return mStartDate
            End Get
            Set(value As Date)
                mStartDate = value
            End Set
        End Property

        Public Property EndDate As Date
            Get
                Return mEndDate
            End Get
            Set(value As Date)
                mEndDate = value
            End Set
        End Property

        Public Property GroupByClient As Boolean
            Get
                Return mGroupByClient
            End Get
            Set(value As Boolean)
                mGroupByClient = value
                MyBase.SaveFormSettings(Me)
            End Set
        End Property

        Public Property ShowTotals As Boolean
            Get
                Return mShowTotals
            End Get
            Set(value As Boolean)
                mShowTotals = value
                MyBase.SaveFormSettings(Me)
            End Set
        End Property

        Public Property ShowSubTotals As Boolean
            Get
                Return mShowSubTotals
            End Get
            Set(value As Boolean)
                mShowSubTotals = value
                MyBase.SaveFormSettings(Me)
            End Set
        End Property

        Public Property GroupingOption As GroupingOptions
            Get
                Return mGroupingOption
            End Get
            Set(value As GroupingOptions)
                mGroupingOption = value
                MyBase.SaveFormSettings(Me)
            End Set
        End Property

        Public Property SortByDESC As Boolean
            Get
                Return mSortByDESC
            End Get
            Set(value As Boolean)
                mSortByDESC = value
                MyBase.SaveFormSettings(Me)
            End Set
        End Property

        Public Property ThenSortByDESC As Boolean
            Get
                Return mThenSortByDESC
            End Get
            Set(value As Boolean)
                mThenSortByDESC = value
                MyBase.SaveFormSettings(Me)
            End Set
        End Property

        Public Property ShowDetail As Boolean
            Get
                Return mShowDetail
            End Get
            Set(value As Boolean)
                mShowDetail = value
                MyBase.SaveFormSettings(Me)
            End Set
        End Property

    End Class

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Only the stored value is guarded by bIsLoading; the subtotal enablement below runs even
    ''' during loading, so the controls agree with the loaded values.
    ''' </summary>
    Private Sub chkGroupByClient_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGroupByClient.CheckedChanged
        If Not bIsLoading Then
            mSettings.GroupByClient = chkGroupByClient.Checked
        End If

        ' Subtotals are allowed only when totals and client grouping are both on. For example,
        ' with totals on, clearing Group By Client disables subtotals and unchecks them. That
        ' raises chkShowSubTotals_CheckedChanged, which stores False unless loading.
        chkShowSubTotals.Enabled = chkShowTotals.Checked And chkGroupByClient.Checked
        If chkShowSubTotals.Enabled = False Then chkShowSubTotals.Checked = False
    End Sub

    Private Sub chkShowTotals_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowTotals.CheckedChanged
        If Not bIsLoading Then
            mSettings.ShowTotals = chkShowTotals.Checked
        End If

        chkShowSubTotals.Enabled = chkShowTotals.Checked And chkGroupByClient.Checked
        If chkShowSubTotals.Enabled = False Then chkShowSubTotals.Checked = False
    End Sub

    Private Sub chkShowSubTotals_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowSubTotals.CheckedChanged
        If Not bIsLoading Then
            mSettings.ShowSubTotals = chkShowSubTotals.Checked
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all three radio buttons and picks the option by the sender's control
    ''' Name, so renaming a button sends it to the NoGrouping branch. The whole body, layout
    ''' included, is skipped while bIsLoading is set.
    ''' </summary>
    Private Sub GroupOptions_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rGroupInvoicesByPayment.CheckedChanged, _
                                                                         rGroupPaymentsByInvoice.CheckedChanged, _
                                                                         rNoGrouping.CheckedChanged
        If Not bIsLoading Then
            Select Case CType(sender, Control).Name
                Case "rGroupInvoicesByPayment"
                    mSettings.GroupingOption = Settings.GroupingOptions.InvoicesByPayment
                    lblBrace.Visible = True
                    ' With a grouping chosen, the detail checkbox sits at a fixed spot beside the
                    ' brace label.
                    chkShowDetail.Location = New Point(176, 18)
                    chkShowDetail.Visible = True

                Case "rGroupPaymentsByInvoice"
                    mSettings.GroupingOption = Settings.GroupingOptions.PaymentsByInvoice
                    lblBrace.Visible = True
                    chkShowDetail.Location = New Point(176, 18)
                    chkShowDetail.Visible = True

                Case Else
                    mSettings.GroupingOption = Settings.GroupingOptions.NoGrouping
                    lblBrace.Visible = False
                    ' Without grouping, the checkbox moves 4 pixels right of rNoGrouping and 1
                    ' pixel lower. Unchecking it raises chkShowDetail_CheckedChanged, which saves
                    ' ShowDetail as False.
                    chkShowDetail.Location = New Point(rNoGrouping.Right + 4, rNoGrouping.Top + 1)
                    chkShowDetail.Checked = False
            End Select
        End If
    End Sub

    Private Sub chkSortByDESC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSortByDESC.CheckedChanged
        ' This handler, like the ThenSortByDESC and ShowDetail handlers, has no bIsLoading guard,
        ' so setting the checkbox during loading also triggers a save.
        mSettings.SortByDESC = chkSortByDESC.Checked
    End Sub

    Private Sub chkThenSortByDESC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkThenSortByDESC.CheckedChanged
        mSettings.ThenSortByDESC = chkThenSortByDESC.Checked
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the item's state changes, so the list is rebuilt from e.NewValue for
    ''' the changing item and from GetItemChecked for every other item.
    ''' </summary>
    Private Sub clstClients_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles clstClients.ItemCheck

        If Not bIsLoading Then
            ' Raising the flag makes any ItemCheck or CheckedChanged events raised meanwhile skip
            ' their own work.
            bIsLoading = True
            bCheckChange = True

            If mSettings.ClientList Is Nothing Then
                mSettings.ClientList = New List(Of Integer)
            End If
            mSettings.ClientList.Clear()

            For cntr As Integer = 0 To clstClients.Items.Count - 1
                ' VB's And binds tighter than Or, so this reads as (changing item and now checked)
                ' Or (other item and already checked). Example: with items 0 and 2 checked and the
                ' user checking 1, all three values are added.
                If cntr = e.Index And e.NewValue = CheckState.Checked Or _
                    cntr <> e.Index And clstClients.GetItemChecked(cntr) Then
                    ' Each item must be a ListItem whose Value converts with CInt; anything else
                    ' throws.
                    mSettings.ClientList.Add(CInt(CType(clstClients.Items(cntr), ListItem).Value))
                End If
            Next

            bIsLoading = False
            bCheckChange = False

            ' The setter was bypassed by Clear and Add, so the save has to be requested
            ' explicitly.
            mSettings.SaveFormSettings(mSettings)
        End If

    End Sub

    Private Sub chkShowDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowDetail.CheckedChanged
        mSettings.ShowDetail = chkShowDetail.Checked
    End Sub

    ''' <summary>
    ''' Check All behaves like a button: it is forced back to checked, and the work happens in its
    ''' Click handler. Setting the same value again raises no further CheckedChanged, so this stops
    ''' after one pass.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCheckAll.CheckedChanged
        chkCheckAll.Checked = True
    End Sub

    ''' <summary>
    ''' Same pattern: Uncheck All is kept unchecked, and its Click handler does the work.
    ''' </summary>
    Private Sub chkUncheckAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUncheckAll.CheckedChanged
        chkUncheckAll.Checked = False
    End Sub

    Private Sub chkCheckAll_Click(sender As Object, e As System.EventArgs) Handles chkCheckAll.Click

        ' With the flag set, the ItemCheck raised by each SetItemChecked call returns at once, so
        ' the list is filled directly in the same loop.
        bIsLoading = True
        bCheckChange = True
        If mSettings.ClientList Is Nothing Then
            mSettings.ClientList = New List(Of Integer)
        End If
        mSettings.ClientList.Clear()

        For cntr As Integer = 0 To clstClients.Items.Count - 1
            clstClients.SetItemChecked(cntr, True)
            mSettings.ClientList.Add(CInt(CType(clstClients.Items(cntr), ListItem).Value))
        Next
        ' Both bulk paths store the current selection in curCIdx and reset curCatIdx to -1.
        curCIdx = clstClients.SelectedIndex
        curCatIdx = -1
        bIsLoading = False
        bCheckChange = False

        mSettings.SaveFormSettings(mSettings)
    End Sub

    Private Sub chkUncheckAll_Click(sender As Object, e As System.EventArgs) Handles chkUncheckAll.Click

        bIsLoading = True
        bCheckChange = True
        ' The checks are cleared under the flag, so clstClients_ItemCheck does not rebuild the
        ' list for each item.
        For cntr As Integer = 0 To clstClients.Items.Count - 1
            clstClients.SetItemChecked(cntr, False)
        Next
        curCIdx = clstClients.SelectedIndex
        curCatIdx = -1
        bIsLoading = False
        bCheckChange = False

        ' ClientList is created here if it does not exist yet, as in the Check All path.
        If mSettings.ClientList Is Nothing Then
            mSettings.ClientList = New List(Of Integer)
        End If
        ' Unchecking everything leaves an empty list rather than Nothing.
        mSettings.ClientList.Clear()

        mSettings.SaveFormSettings(mSettings)
    End Sub

#End Region

End Class
