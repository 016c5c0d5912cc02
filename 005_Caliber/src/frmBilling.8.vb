' Holds the billing-entry form's toolbar and grid handlers: choosing, saving and reloading the
' grid sort order, printing the grid, deleting a row, autofill of new rows from earlier rows, and
' posting through a background worker. The sort choice lives in mSortType, which LoadSortSettings
' fills from a per-user ini file and SaveSortSettings writes back to it, so both must keep the
' same "SortType=" line format. Autofill is driven by the afs settings object, which the settings
' dialog edits and persists, and which InitNewRow reads each time a row is added.
Imports Common_Objects
Imports Caliber.Base
Imports Caliber.Hydra
Imports System.ComponentModel
Imports Caliber.Validation
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports CaliberData
Imports SharedObjects
Imports AlmeVo
Imports CommonClasses

Partial Public Class frmBilling
    Inherits DevExpress.XtraEditors.XtraForm

    'Notes:
    'This thing can only deal with one transaction per client.
    'To deal with multiple transactions, you'll have to put together a bigger combination
    'table and add a dummy definition for gvMain, and set the datacallback
    'You'd also have to create a save-to-file for any entered data

    Private Sub bbiSOrt_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiSOrt.ItemClick
        Dim fSort As frmBESort

        ' The dialog opens on the current choice; on OK the new choice is saved to disk before the
        ' grid is touched, so it persists even when no data is loaded yet.
        fSort = New frmBESort(mSortType)
        If fSort.ShowDialog = Windows.Forms.DialogResult.OK Then
            mSortType = fSort.SortType
            SaveSortSettings()
            ' Sorting is only applied once client data with an Owners table is loaded; otherwise
            ' the saved choice takes effect later.
            If mDSClients IsNot Nothing Then
                If mDSClients.Tables("Owners") IsNot Nothing Then
                    Select Case mSortType
                        Case SortType.AccountNumber
                            ' ClearAndAddRange replaces any existing sort, including one the user
                            ' set by clicking headers, with a single ascending column.
                            gvmain.SortInfo.ClearAndAddRange(New GridColumnSortInfo() { _
                                                              New GridColumnSortInfo(gvmain.Columns.ColumnByName("colAccount#"), _
                                                              DevExpress.Data.ColumnSortOrder.Ascending)})
                        Case SortType.Address
                            gvmain.SortInfo.ClearAndAddRange(New GridColumnSortInfo() { _
                                                              New GridColumnSortInfo(gvmain.Columns.ColumnByName("colAddress"), _
                                                              DevExpress.Data.ColumnSortOrder.Ascending)})

                        Case SortType.DisplayName
                            gvmain.SortInfo.ClearAndAddRange(New GridColumnSortInfo() { _
                                                              New GridColumnSortInfo(gvmain.Columns.ColumnByName("colClientName"), _
                                                              DevExpress.Data.ColumnSortOrder.Ascending)})
                            Dim unitEdit As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit = gvmain.Columns("Unit Number").ColumnEdit

                        Case SortType.LastName
                            gvmain.SortInfo.ClearAndAddRange(New GridColumnSortInfo() { _
                                                              New GridColumnSortInfo(gvmain.Columns.ColumnByName("colOwnerName"), _
                                                              DevExpress.Data.ColumnSortOrder.Ascending)})
                    End Select
                    gvmain.RefreshData()
                    dgMain.RefreshDataSource()
                End If
            End If
        End If
    End Sub

    Private Sub bbiPrintList_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiPrintList.ItemClick
        Dim rptTitle As String
        Dim rptFooter As String
        Dim mrptDataGrid As Reports.DataGridReport

        Try
            rptTitle = "Billing Entry Report"
            rptFooter = ""
            ' The report is built from dgMain itself, so it reflects the grid's current sort and
            ' content.
            mrptDataGrid = New Reports.DataGridReport(New ConnectionParameters(DT.ConnectionString, DT.URL, _
                                                      DT.ConnectionType, gUsr), dgMain, rptTitle, "", _
                                                      Reports.DataGridReport.enuKeyDataFormat.BillingEntry, _
                                                      Reports.DataGridReport.enuSubSetting.BillingEntry)
            ' DoEvents lets the wait cursor paint before the report run blocks the UI thread.
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            Windows.Forms.Application.DoEvents()
            ' On failure the text left in rptFooter is shown as the message; on success the report
            ' is shown in the viewer.
            If Not mrptDataGrid.RunReport(rptFooter) Then
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                Windows.Forms.Application.DoEvents()
                MsgBox(rptFooter, vbExclamation + vbOKOnly, gBrandName)
            Else
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                Windows.Forms.Application.DoEvents()
                ReportGenUtility.Functions.ShowReportViewer(mrptDataGrid, False)
            End If
        Catch ex As Exception
            ' The cursor is reset on every exit path, including exceptions, so it never stays as
            ' the wait cursor.
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            Windows.Forms.Application.DoEvents()
            MsgBox(ex.Message, vbExclamation + vbOKOnly, gBrandName)
        End Try

    End Sub

    Private Sub LoadSortSettings()
        Dim sr As System.IO.StreamReader
        Dim strSText As String
        Dim Parts() As String

        ' If the file is missing, mSortType keeps whatever value it already had.
        If System.IO.File.Exists(gUserSettingsPath & "billingentrysort.ini") Then
            sr = New System.IO.StreamReader(gUserSettingsPath & "billingentrysort.ini")
            strSText = ""
            ' Reading stops at the first empty line or at end of file, since ReadLine returns
            ' Nothing there and VB treats Nothing as equal to "".
            Do
                strSText = sr.ReadLine
                If strSText <> "" Then
                    Parts = strSText.Split("="c)
                    ' Only a line starting with "SortType=" is used; the text after "=" is
                    ' converted with CInt, so the file must hold the numeric enum value, with
                    ' LastName passed as the fallback to iNull.
                    If strSText.StartsWith("SortType=") Then mSortType = CInt(xNullFunctions.iNull(Parts(1), SortType.LastName, True))
                End If
            Loop Until strSText = ""
            sr.Close()
        End If
    End Sub

    Private Sub SaveSortSettings()
        Dim fhdl As System.IO.FileStream
        Dim sw As System.IO.StreamWriter

        Try
            ' FileMode.Create overwrites any earlier file, so it always holds just the one
            ' SortType line.
            fhdl = New System.IO.FileStream(gUserSettingsPath & "billingentrysort.ini", IO.FileMode.Create, IO.FileAccess.ReadWrite)
            sw = New System.IO.StreamWriter(fhdl)
            ' Writes the single line that LoadSortSettings parses, for example "SortType=2" for
            ' AccountNumber.
            sw.WriteLine("SortType=" & xNullFunctions.iNull(mSortType, SortType.Address, True))
            sw.Flush()
            sw.Close()
            fhdl.Close()
            sw.Dispose()
            fhdl.Dispose()
        Catch ex As Exception
            'do nothing
        End Try
    End Sub


    Private Sub RemoveEntryToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RemoveEntryToolStripMenuItem.Click
        ' Only the first selected row is removed, even when several are selected.
        If gvmain.SelectedRowsCount > 0 Then
            Dim row As Object = gvmain.GetRow(gvmain.GetSelectedRows()(0))
            Dim dataRow As DataRow = gvmain.GetDataRow(gvmain.GetSelectedRows()(0))

            ' DataRow.Delete removes a newly added row outright and marks an existing one as
            ' deleted until changes are accepted.
            dataRow.Delete()
        End If
    End Sub

    Private Sub gvmain_InitNewRow(sender As Object, e As InitNewRowEventArgs) Handles gvmain.InitNewRow
        'autofill
        Try
            ' Nothing is copied when autofill is off, and mbAutoFilling is never raised in that
            ' case.
            If Not afs.EnableAutoFill Then Exit Sub

            ' mbAutoFilling stays True while values are copied, so other handlers can tell
            ' autofill writes from user edits.
            mbAutoFilling = True

            ' The source row handle is RowCount - 2; with 5 rows counted, values are copied from
            ' handle 3.
            Dim totroww As Integer = gvmain.RowCount - 2

            For ii As Integer = 0 To gvmain.Columns.Count - 1

                Dim colname As String = gvmain.Columns(ii).FieldName

                ' Only columns whose field name is in the saved autofill list are copied; the
                ' other columns of the new row keep their defaults.
                If afs.AutoFillCols.Contains(colname) Then
                    gvmain.GetRow(e.RowHandle)(colname) = gvmain.GetRow(totroww)(colname)
                End If
            Next
        Catch ex As Exception

        End Try

        ' Placed after the Try block so the flag is cleared even when a copy throws and the error
        ' is swallowed.
        mbAutoFilling = False

    End Sub


    ''' <summary>
    ''' Orders ARTransaction objects by ClientID, then PostingCodeID, then PostingDate, then CCID;
    ''' each later key only decides when all earlier keys are equal.
    ''' </summary>
    Private Class ClientPCSorter
        Implements System.Collections.IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
            Implements System.Collections.IComparer.Compare

            ' Compare is mainly used for sorting.
            Dim xPC As Common_Objects.ARTransaction
            Dim yPC As Common_Objects.ARTransaction

            ' Objects that are not ARTransaction fail here with a cast exception.
            xPC = x
            yPC = y

            If xPC.ClientID > yPC.ClientID Then
                Return 1
            ElseIf xPC.ClientID < yPC.ClientID Then
                Return -1

            ElseIf xPC.PostingCodeID > yPC.PostingCodeID Then
                Return 1
            ElseIf xPC.PostingCodeID < yPC.PostingCodeID Then
                Return -1

            ElseIf xPC.PostingDate > yPC.PostingDate Then
                Return 1
            ElseIf xPC.PostingDate < yPC.PostingDate Then
                Return -1

            ElseIf xPC.CCID > yPC.CCID Then
                Return 1
            ElseIf xPC.CCID < yPC.CCID Then
                Return -1

            Else
                ' For example, two transactions with the same client, posting code, date and CCID
                ' compare as equal.
                Return 0
            End If
        End Function 'Compare

    End Class 'ClientPCSorter

    'save this

    Public Enum SortType
        ''' <summary>
        ''' The members take the values 0 to 3 in this order, and those numbers are what the sort
        ''' ini file stores.
        ''' </summary>
        LastName
        Address
        AccountNumber
        DisplayName
    End Enum

    ''' <summary>
    ''' Serializable so FormSettings can persist it; holds whether autofill is on and which grid
    ''' field names it copies.
    ''' </summary>
    <Serializable()> Private Class AutoFillSettings
        Inherits FormSettings


        Private mEnableAutoFill As Boolean = False
        Public Property EnableAutoFill As Boolean
            Get
                Return mEnableAutoFill
            End Get
            Set(value As Boolean)
                mEnableAutoFill = value
            End Set
        End Property

        Private mAutoFillCols As List(Of String)
        Public Property AutoFillCols As List(Of String)
            Get
                ' The getter creates an empty list on demand, so callers never receive Nothing
                ' even after the setter is given Nothing.
                If mAutoFillCols Is Nothing Then mAutoFillCols = New List(Of String)
                Return mAutoFillCols
            End Get
            Set(value As List(Of String))
                mAutoFillCols = value
            End Set
        End Property
    End Class

    Private Sub bbiSettings_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiSettings.ItemClick
        Try
            ' The dialog starts from the current column list and flag, and both are replaced only
            ' when it closes with OK.
            Dim fbs = New frmBillingSettings(afs.AutoFillCols, afs.EnableAutoFill)
            If fbs.ShowDialog = Windows.Forms.DialogResult.OK Then
                afs.AutoFillCols = fbs.SelectedCols
                afs.EnableAutoFill = fbs.EnableAutoFill
                ' The settings are persisted straight away, so the next InitNewRow and later
                ' sessions use the new columns.
                afs.SaveFormSettings(afs)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation + vbOKOnly, gBrandName)
        End Try
    End Sub

    Private Sub bwPostEntries_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwPostEntries.DoWork
        ' Runs on a background thread, so PostEntriesGroupedThreaded must not touch UI controls
        ' directly.
        PostEntriesGroupedThreaded()
    End Sub

    Private Sub bwPostEntries_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwPostEntries.RunWorkerCompleted
        ' Raised after DoWork returns or throws, so PostFinished runs in both cases.
        PostFinished()
    End Sub
End Class
