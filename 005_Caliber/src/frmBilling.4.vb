' Loads each client's billing data on demand into the shared DataSet mDSClients and handles edits
' in the main billing grid. LoadClients builds the "Clients" table with a ChildrenLoaded flag per
' client. LoadClientChildren reads that flag and, the first time a client is requested, calls five
' loaders, each of which runs a stored procedure and merges the result into one shared table
' ("Owners", "PC", "TA", "CC", "GRP"). Those tables therefore hold rows for every client loaded so
' far. LoadClients must run before LoadClientChildren, which selects from "Clients". The grid
' handlers keep the name and code columns in step, refuse deposit-slip ticks on charge or uncoded
' rows, and recompute totals.
#Region "Imports"


Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars

Imports CaliberData

Imports APVBCheckPrinting.APFunctions
Imports CaliberPrinting
Imports SharedObjects.Globals
Imports CommonObjects
Imports AlmeVo
Imports AlmeVo.Logger
Imports AlmeVo.FileUtils
Imports AlmeVo.StringUtils

Imports Alerts.CaliberAlerts
Imports Caliber.Base.Classes.COL

#End Region

Partial Public Class frmBilling
    Inherits XtraForm

#Region "Class Member Declarations"

#End Region

#Region "Horrible Client Loading Clusterfuck"

    ''' <summary>
    ''' Returns True at once for a client whose flag is already set. Otherwise it runs the loaders
    ''' in order and stops at the first failure, which leaves erMsg set. A clntID with no matching
    ''' row skips the loop and returns True with nothing loaded.
    ''' </summary>
    Private Function LoadClientChildren(ByVal clntID As Integer, ByRef erMsg As String) As Boolean
        Try
            For Each row As DataRow In mDSClients.Tables("Clients").Select("ClientID = " & xNullFunctions.iNull(clntID))
                If xNullFunctions.bNull(row.Item("ChildrenLoaded")) Then Return True
                ' Owners load before the sort below because the "Owners" table only exists after
                ' the first LoadAccounts call. Setting a sort on it earlier would throw for the
                ' first client.
                If Not LoadAccounts(clntID, erMsg) Then Return False

                'sort owners in the most optimal order
                Select Case Me.mSortType
                    ' The sort is on the whole Owners view, so it reorders owners of every loaded
                    ' client. A sort type that matches no case keeps whatever sort was set before.
                    Case frmBilling.SortType.AccountNumber
                        mDSClients.Tables("Owners").DefaultView.Sort = "AccountNumber"
                    Case frmBilling.SortType.Address
                        mDSClients.Tables("Owners").DefaultView.Sort = "SortAddress"
                    Case frmBilling.SortType.DisplayName
                        mDSClients.Tables("Owners").DefaultView.Sort = "PrimaryOwnerDisplayName"
                    Case frmBilling.SortType.LastName
                        mDSClients.Tables("Owners").DefaultView.Sort = "LastName1"
                End Select

                If Not LoadPostingCodes(clntID, erMsg) Then Return False
                If Not LoadTAccts(clntID, erMsg) Then Return False
                If Not LoadCostCenters(clntID, erMsg) Then Return False
                If Not LoadGroups(clntID, erMsg) Then Return False
                ' The flag is set only after all loaders succeed, so a failure makes the next call
                ' rerun every loader, including ones that already merged rows.
                row.Item("ChildrenLoaded") = True
            Next
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function
    Private Sub EditorValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Only the name and code columns are kept in step. Edits while any other column is focused
        ' change nothing here.
        If gvmain.FocusedColumn.Name = "colClientName" Then
            ' Both columns hold the same value, so copying the editor's new value into the other
            ' column keeps name and code pointing at the same client.
            gvmain.GetRow(gvmain.FocusedRowHandle)("Client Code") = CType(sender, BaseEdit).EditValue
        ElseIf gvmain.FocusedColumn.Name = "colClientCode" Then
            ' This mirrors the branch above, copying the code editor's new value into the name
            ' column.
            gvmain.GetRow(gvmain.FocusedRowHandle)("Client Name") = CType(sender, BaseEdit).EditValue
        End If
    End Sub
    Private Sub LoadClients()
        Dim dsTemp As New DataSet()
        Dim sp As String = ""
        Dim squery As String = ""

        'load all clients assigned to the current user only
        squery = "EXEC LoadAllAssignedClients " & xNullFunctions.iNull(gUsr.RefID)
        DT.SelectFill(squery, "C", dsTemp, sp)

        'add needed fields to table
        Dim ClientTable As DataTable = New DataTable("Clients")
        ClientTable.Columns.Add("ClientID", GetType(Integer))
        ClientTable.Columns.Add("DivisionID", GetType(Integer))
        ClientTable.Columns.Add("ClientName", GetType(String))
        ClientTable.Columns.Add("ClientCode", GetType(String))
        ClientTable.Columns.Add("ARBasis", GetType(Integer))

        'build table rows and add them to the table
        For Each row As DataRow In dsTemp.Tables.Item("C").Rows()
            Dim NewRow As DataRow = ClientTable.NewRow()
            For Each column As DataColumn In NewRow.Table.Columns
                NewRow(column.ColumnName) = row(column.ColumnName)
            Next
            ClientTable.Rows.Add(NewRow)
        Next
        ' ChildrenLoaded is added after the copy loop, so the loop does not look for it in the
        ' query rows. Every client starts with DBNull here until LoadClientChildren marks it
        ' loaded.
        ClientTable.Columns.Add("ChildrenLoaded", GetType(Boolean))
        ' DataSet.Add throws if a "Clients" table is already present, so this method can only
        ' complete once per mDSClients.
        mDSClients.Tables.Add(ClientTable)
    End Sub
    Private Function LoadAccounts(ByVal iClientID As Integer, ByRef erMsg As String) As Boolean
        Try
            Dim sParms As OleDb.OleDbParameter() = {BuildParam.BuildParam(OleDb.OleDbType.Integer, iClientID, "@ClientID")}
            Dim dsOwners As New DataSet()

            ' On failure, ExecuteSPFill's error text is passed back through erMsg.
            If Not DT.ExecuteSPFill("[BillingAccountsOwnersAddresses]", sParms, "Owners", dsOwners, erMsg) Then Return False

            ' The first client adds a copy of the result, because a DataTable can belong to only
            ' one DataSet. Later clients merge into that table, so it grows with each client
            ' loaded.
            If mDSClients.Tables.Contains("Owners") Then
                mDSClients.Tables("Owners").Merge(dsOwners.Tables("Owners").Copy)
            Else
                mDSClients.Tables.Add(dsOwners.Tables("Owners").Copy)
            End If
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function
    Private Function LoadPostingCodes(ByVal iClientID As Integer, ByRef erMsg As String) As Boolean
        Try
            Dim sParms As OleDb.OleDbParameter() = {BuildParam.BuildParam(OleDb.OleDbType.Integer, iClientID, "@ClientID")}
            Dim dsPC As New DataSet()

            ' Unlike the other loaders, this one takes the result by index, Tables(0), rather than
            ' by the "PC" name.
            If Not DT.ExecuteSPFill("[LoadPostingCodes]", sParms, "PC", dsPC, erMsg) Then Return False

            If mDSClients.Tables.Contains("PC") Then
                mDSClients.Tables("PC").Merge(dsPC.Tables(0).Copy)
            Else
                mDSClients.Tables.Add(dsPC.Tables(0).Copy)
            End If
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function
    Private Function LoadCostCenters(ByVal iClientID As Integer, ByRef erMsg As String) As Boolean
        Try
            Dim sParms As OleDb.OleDbParameter() = {BuildParam.BuildParam(OleDb.OleDbType.Integer, iClientID, "@ClientID")}
            Dim ds As New DataSet()

            ' Cost centers follow the same add-or-merge pattern into the shared "CC" table.
            If Not DT.ExecuteSPFill("[BillingLoadCostCenters]", sParms, "CC", ds, erMsg) Then Return False

            If mDSClients.Tables.Contains("CC") Then
                mDSClients.Tables("CC").Merge(ds.Tables(0).Copy)
            Else
                mDSClients.Tables.Add(ds.Tables(0).Copy)
            End If
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function
    Private Function LoadTAccts(ByVal iClientID As Integer, ByRef erMsg As String) As Boolean
        Try
            Dim sParms As OleDb.OleDbParameter() = {BuildParam.BuildParam(OleDb.OleDbType.Integer, iClientID, "@ClientID")}
            Dim ds As New DataSet()

            ' Transaction accounts go into "TA" and are read back by that table name.
            If Not DT.ExecuteSPFill("[BillingLoadClientTransactionAccounts]", sParms, "TA", ds, erMsg) Then Return False

            If mDSClients.Tables.Contains("TA") Then
                mDSClients.Tables("TA").Merge(ds.Tables("TA").Copy)
            Else
                mDSClients.Tables.Add(ds.Tables("TA").Copy)
            End If
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function
    Private Function LoadGroups(ByVal iclientid As Integer, ByRef ermsg As String) As Boolean
        Try
            Dim sparms As OleDb.OleDbParameter() = {BuildParam.BuildParam(OleDb.OleDbType.Integer, iclientid, "@ClientID")}
            Dim ds As DataSet = New DataSet

            ' Groups go into "GRP" using the same pattern.
            If Not DT.ExecuteSPFill("[LoadGroupsShortByClientID]", sparms, "GRP", ds, ermsg) Then Return False

            If mDSClients.Tables.Contains("GRP") Then
                mDSClients.Tables("GRP").Merge(ds.Tables("GRP").Copy)
            Else
                mDSClients.Tables.Add(ds.Tables("GRP").Copy)
            End If
            Return True
        Catch ex As Exception
            ermsg = ex.Message
            Return False
        End Try
    End Function

#End Region

#Region "Grid Events"

    ''' <summary>
    ''' Totals are recomputed only after a value is committed, not while it is being typed.
    ''' </summary>
    Private Sub gvmain_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles gvmain.CellValueChanged
        Me.CalculateTotals()
    End Sub
    Private Sub gvmain_CellValueChanging(sender As Object, e As CellValueChangedEventArgs) Handles gvmain.CellValueChanging
        ' Any exception is swallowed, and the tick then stays in place.
        Try

            ' Checks run only when the box is being ticked; unticking is always allowed.
            If e.Column.FieldName = "Add to Deposit Slip" AndAlso xNullFunctions.bNull(e.Value) Then

                'must have a deposit to choose a check for the deposit slip
                Dim postCode As PostingCode = Me.GetPostingCode(xNullFunctions.iNull(gvmain.GetRow(e.RowHandle)("Posting Code")))

                If postCode Is Nothing Then
                    ' Writing False to the active editor undoes the tick before the edit is committed.
                    gvmain.EditingValue = False
                    Exit Sub
                End If

                ' A charge cannot go on a deposit slip, so the tick is undone the same way as for
                ' a missing posting code.
                If postCode.Type = AlmeVo.Enums.PostingCodeTypes.Charge Then
                    gvmain.EditingValue = False
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

#End Region

#Region "Data Functions"

    ''' <summary>
    ''' Moving focus between columns also refreshes the totals.
    ''' </summary>
    Private Sub gvmain_FocusedColumnChanged(sender As Object, e As FocusedColumnChangedEventArgs) Handles gvmain.FocusedColumnChanged
        Me.CalculateTotals()
    End Sub

#End Region

End Class
