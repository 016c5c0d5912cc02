' Holds part of the journal entry form: a nested cache of one client's GL accounts, a plain
' account holder class, delegate types for reaching controls from other threads, and two toolbar
' handlers. Restoring a session clears the grid, reads a saved XML file, uses its EntryDetails
' rows to select the client and set the header controls, then copies its Master rows into
' mDSSource and rebinds the grid. Selecting the client must finish before any Master rows are
' added, so the handler waits for curClientID to change from zero. Printing delegates to
' PrintReport, and both handlers log elapsed time under the same label.
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo
Imports SharedObjects
Imports AP___Invoice_Entry

Imports Caliber.GL
Imports Common_Objects
Partial Public Class frmJournalEntryDX
    Inherits XtraForm

    'Class to access the currently loaded clients GL accounts
    Private Class ClientGLAccounts
        ''' <summary>
        ''' Passed as the only argument to the LoadChartOfAccountsShortJE procedure.
        ''' </summary>
        Private mClientID As Integer
        ''' <summary>
        ''' Stays Nothing until a load succeeds, and is reset to Nothing when a load throws.
        ''' </summary>
        Private mARAccounts As ArrayList
        ''' <summary>
        ''' When True, inactive accounts are kept in the list as well as active ones.
        ''' </summary>
        Private mbReadOnly As Boolean = False

        ''' <summary>
        ''' The constructor loads straight away and ignores the Boolean result, so a failed load
        ''' leaves the list Nothing.
        ''' </summary>
        Sub New(ByVal iClientID As Integer, ByVal bReadOnly As Boolean)
            mClientID = iClientID
            mbReadOnly = bReadOnly
            LoadAccounts()
        End Sub

        ''' <summary>
        ''' Changing the ID does not reload, so an already loaded list still belongs to the previous
        ''' client.
        ''' </summary>
        Public Property ClientID() As Integer
            Get
                Return mClientID
            End Get
            Set(ByVal Value As Integer)
                mClientID = Value
            End Set
        End Property

        ''' <summary>
        ''' Retries the load when the list is Nothing, so this can still return Nothing if that
        ''' retry fails too.
        ''' </summary>
        Public ReadOnly Property ARExpenseAccounts() As ArrayList
            Get
                If mARAccounts Is Nothing Then
                    LoadAccounts()
                End If
                Return mARAccounts
            End Get
        End Property

        ''' <summary>
        ''' Each row becomes a ListItem whose value is AccountID and whose Tag is the IsBankLink
        ''' flag. The text joins number and name with " - " only when both are present: "1000" and
        ''' "Cash" give "1000 - Cash", while "" and "Cash" give "Cash".
        ''' </summary>
        Private Function LoadAccounts() As Boolean
            Try
                Dim lds As New DataSet
                Dim lstrMsg As String = ""
                Dim lstrSQL As String = ""
                lstrSQL = "EXEC LoadChartOfAccountsShortJE " & xNullFunctions.iNull(mClientID)
                ' When SelectFill fails, this returns False and leaves the existing list
                ' untouched.
                If Not Globals.DT.SelectFill(lstrSQL, "GL", lds, lstrMsg) Then
                    Return False
                End If

                ' A new list replaces the old one, so reloading never duplicates entries.
                mARAccounts = New ArrayList
                For Each lDR As DataRow In lds.Tables("GL").Rows
                    Dim lGLAcc As New Common_Objects.ListItem(xNullFunctions.sNull(lDR("AccountNumber")) & IIf(xNullFunctions.sNull(lDR("AccountNumber")) = "" Or xNullFunctions.sNull(lDR("AccountName")) = "", "", " - ") & xNullFunctions.sNull(lDR("AccountName")), xNullFunctions.iNull(lDR("AccountID")))
                    lGLAcc.Tag = xNullFunctions.bNull(lDR("IsBankLink"))
                    ' Inactive accounts are skipped unless the cache was built read-only.
                    If xNullFunctions.bNull(lDR("Inactive")) Then
                        If mbReadOnly Then
                            mARAccounts.Add(lGLAcc)
                        End If
                    Else
                        mARAccounts.Add(lGLAcc)
                    End If

                Next

            Catch ex As Exception
                ' Clearing the list makes the next ARExpenseAccounts read try the load again.
                mARAccounts = Nothing
                Return False
            End Try
            Return True
        End Function

    End Class
    ''' <summary>
    ''' Holds an account ID, display text and client ID, which default to 0, 0 and an empty string.
    ''' </summary>
    Private Class AccountListItem
        Private mAccountID As Integer = 0
        Private mText As String = ""
        Private mClientID As Integer = 0

        Public Property AccountID() As Integer
            Get
                Return mAccountID
            End Get
            Set(ByVal Value As Integer)
                mAccountID = Value
            End Set
        End Property

        Public Property Text() As String
            Get
                Return mText
            End Get
            Set(ByVal Value As String)
                mText = Value
            End Set
        End Property

        Public Property ClientID() As Integer
            Get
                Return mClientID
            End Get
            Set(ByVal Value As Integer)
                mClientID = Value
            End Set
        End Property


    End Class
    'Delegate Functions to avoid cross thread calls.
    Public Delegate Function DEL_GetkwComboBoxSelectedItem(ByVal ccmb As kwCombobox) As Object
    ''' <summary>
    ''' The signatures match reads and writes on combo boxes, DataGridViews and grid controls, so
    ''' those calls can be passed to Control.Invoke and run on the UI thread.
    ''' </summary>
    Public Delegate Function DEL_GetkwComboBoxItem(ByVal ccmb As kwCombobox, ByVal index As Integer) As Object
    Public Delegate Function DEL_GetkwComboBoxItemCount(ByVal ccmb As kwCombobox) As Integer
    Public Delegate Function DEL_GetDG(ByVal dg As DataGridView) As DataGridView
    Public Delegate Function DEL_GetDGColumn(ByVal dg As DataGridView, ByVal colname As String) As DataGridViewColumn
    Public Delegate Function DEL_GetDGColumnIndex(ByVal dg As DataGridView, ByVal colName As String) As Integer
    Public Delegate Function DEL_GetDGColumnName(ByVal dg As DataGridView, ByVal dgc As DataGridViewColumn) As String
    Public Delegate Function DEL_GetDGComboCellByIndex(ByVal dg As DataGridView, ByVal dgrow As DataGridViewRow, ByVal colIndex As Integer) As DataGridViewComboBoxCell
    Public Delegate Function DEL_GetDGRows(ByVal dg As DataGridView) As DataGridViewRowCollection
    Public Delegate Function DEL_GetkwCombo(ByVal cmb As kwCombobox) As kwCombobox
    Public Delegate Sub DEL_SetControlEnable(ByVal ctl As Control, ByVal bEnabled As Boolean)
    Public Delegate Sub DEL_SetDGColumnReadOnly(ByVal dg As DataGridView, ByVal col As DataGridViewColumn, ByVal bReadOnly As Boolean)
    Public Delegate Sub DEL_SetkwComboBoxSelectedIndex(ByVal ccmb As kwCombobox, ByVal Index As Integer)
    Public Delegate Sub DEL_SetGVColumnRepositoryItem(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal gv As GridView, col As String, rpi As RepositoryItemGridLookUpEdit)

    Public Delegate Sub DEL_SetDGColumnvisible(ByVal dg As DevExpress.XtraGrid.GridControl, ByVal col As GridColumn, ByVal bvisible As Boolean)


    Private Sub bbiRestoreSession_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiRestoreSession.ItemClick
        Dim methodStart As DateTime = DateTime.Now


        Try

            ' Asks for confirmation only when the grid has a non-null first row. Answering No
            ' jumps to Cleanup, so nothing is loaded but the timing is still logged.
            If gvMain.RowCount > 0 Then

                If gvMain.GetRow(0) Is Nothing = False Then

                    If MsgBox("Reopening a session will remove any existing data that has been entered by the user.  Do you want to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
                        GoTo Cleanup
                    End If
                End If

            End If


            Dim dlgOpen As New OpenFileDialog
            dlgOpen.Filter = "Caliber JE Files (*.clbrje)|*.clbrje"
            dlgOpen.CheckFileExists = True

            If dlgOpen.ShowDialog = Windows.Forms.DialogResult.OK Then

                ' Clearing happens before the file is read, so a file that fails to load still
                ' leaves the grid empty and no client selected.
                mDSSource.Tables("Master").Rows.Clear()
                cboClients.SelectedIndex = -1
                gvMain.RefreshData()
                curClientID = 0
                Dim tempds As New DataSet
                ' ReadSchema applies the schema stored inside the file, so column types come back
                ' as they were saved.
                tempds.ReadXml(dlgOpen.FileName, XmlReadMode.ReadSchema)

                If tempds.Tables.Contains("EntryDetails") Then
                    ' Every EntryDetails row rewrites the same header controls, so with several
                    ' rows the last one wins.
                    For Each lDR As DataRow In tempds.Tables("EntryDetails").Rows
                        'Find the selected client in the combo box.  iterating throug for the value
                        For Each lCli As InvoiceClient In cboClients.Items
                            If lCli.ClientID = xNullFunctions.iNull(lDR("ClientID")) Then
                                cboClients.SelectedItem = lCli
                                Application.DoEvents()
                                'Wait for the clients entries to load in before continuing
                                Do While curClientID = 0
                                    Application.DoEvents()
                                Loop
                                Exit For
                            End If
                        Next

                        'Set the posting date
                        dtpPostingDate.Value = CDate(lDR("PostingDate"))

                        'Find the selected rec category in the combo box
                        If xNullFunctions.bNull(lDR("Recurring")) Then

                            chkRecurring.Checked = True
                            For Each lcat As Common_Objects.ListItem In cboRecCategories.Items
                                If lcat.Value = xNullFunctions.iNull(lDR("RecurringCat")) Then
                                    cboRecCategories.SelectedItem = lcat
                                    Exit For
                                End If
                            Next
                        Else
                            chkRecurring.Checked = False
                        End If

                        'Set the auto reverse
                        If xNullFunctions.bNull(lDR("AutoReverse")) Then

                            chkAutoReverse.Checked = True
                            dtpReversalDate.Value = CDate(xNullFunctions.dNull(lDR("ReversalDate")))
                        Else
                            chkAutoReverse.Checked = False
                        End If

                    Next
                    'Clean up for next table
                    tempds.Tables.Remove("EntryDetails")
                    ' EntryDetails has already been removed, so only Master remains to be copied.
                    tempds.AcceptChanges()

                End If


                Application.DoEvents()

                ' Rows are copied by position through ItemArray, so the file's Master columns must
                ' be in the same order as mDSSource's. A file without a Master table throws, and
                ' the catch below reports it.
                For Each lDR As DataRow In tempds.Tables("Master").Rows
                    mDSSource.Tables("Master").Rows.Add(lDR.ItemArray)
                Next

                ' Rebinding resets the grid columns, so the ID columns are hidden again each time.
                dgMain.DataSource = mDSSource.Tables("Master")
                gvMain.Columns("EntryID").Visible = False
                gvMain.Columns("GLID").Visible = False
                gvMain.RefreshData()

            End If

            ' This runs even when the dialog is cancelled, so the balance is recomputed for
            ' whatever is currently in the grid.
            UpdateBalance()

        Catch ex As Exception
            ' Any error during the restore, including a read failure, is shown to the user with
            ' the brand name as the title.
            MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
        End Try

Cleanup:
        ' Logs the time elapsed since methodStart under this label, on both the normal path and
        ' the declined path.
        methodStart.TimeDiff("GL.Make Journal Entries")

    End Sub

    Private Sub bbiPrintList_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiPrintList.ItemClick
        Dim dtStart As DateTime = DateTime.Now

        Try

            Dim mstrMsg As String = ""

            ' Success needs no further action. On failure a message is shown only if PrintReport
            ' filled one in.
            If PrintReport(mstrMsg) Then

            Else
                If mstrMsg <> "" Then MsgBox(mstrMsg, MsgBoxStyle.Exclamation, gBrandName)
            End If
        Catch ex As Exception
            ' Exceptions here are only logged, and the user sees no message.
            dtStart.LogError()
        Finally
            dtStart.TimeDiff("GL.Make Journal Entries")

        End Try
    End Sub

End Class
