' Shows a client's transaction accounts and their balances in a grid, and opens a detail window
' for the chosen account. LoadForm stores two client IDs and fills the grid through
' LoadUnitTransactionAccounts, which runs a stored procedure keyed on the first ID and tags each
' row with a TransactionAccount. A double-click or the View item checks the "AR Transactions" role
' before calling OpenAccount. OpenAccount briefly packs every row's Tag with its DataRow for the
' modal detail window, then restores the tags, reloads the grid and reselects the row by position.
' A show-zero-balance flag is read on first use from an ini file under the user settings path, and
' SaveSetting writes it back.
Imports System.IO
Imports Common_Objects
Imports SharedObjects
Imports Caliber.Globals
Imports APVendorManagement.Common_Objects
Imports CommonObjects
Imports AlmeVo

Public Class frmMCBTAccounts
    Inherits DevExpress.XtraEditors.XtraUserControl


    ''' <summary>
    ''' Only the first ID drives the grid query; the second is kept only to be handed to the detail
    ''' window in OpenAccount. Errors are logged and rethrown to the caller.
    ''' </summary>
    Public Sub LoadForm(iclientid As Integer, mcbclientid As Integer)
        Using log = LoggingService.MethodTimeLogger.Enter(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.LoadForm), {GetType(Int32), GetType(Int32)}), "Corporate Accounting Client Dashboard.Accounting Summary", iclientid, mcbclientid)
            Try
                mClientID = iclientid
                mMCBClientID = mcbclientid
                LoadUnitTransactionAccounts()

            Catch ex As Exception
                log.Fault(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.LoadForm), {GetType(Int32), GetType(Int32)}), ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Rebuilds the whole grid from the stored procedure. LoadForm calls it, and OpenAccount calls
    ''' it again after the detail window closes, so it must clear old rows before adding new ones.
    ''' </summary>
    Private Sub LoadUnitTransactionAccounts()


        Using log = LoggingService.MethodTimeLogger.Enter(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.LoadUnitTransactionAccounts), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), "Corporate Accounting Client Dashboard.Accounting Summary")
            Try
                If Settings.ShowZeroBalanceTAccts Then
                End If

                Dim sSQL As String
                Dim sErrMsg As String
                Dim dsAccts As New DataSet
                sSQL = ""
                sErrMsg = ""
                mZeroBalAccounts = New ArrayList()

                ' The result is read back under the table name "Sum", which the loop below must
                ' use as well.
                sSQL = "EXEC [MCB_LoadUnitTransactionAccountSummary] " & xNullFunctions.iNull(mClientID, 1, True)


                ' The grid is cleared and refilled only when this call returns True. Otherwise the
                ' previous rows stay, and SetProperties still runs.
                If DT.SelectFill(sSQL, "Sum", dsAccts, sErrMsg) Then
                    dgMain.ClearDG()
                    For Each r As DataRow In dsAccts.Tables("Sum").Rows

                        ' The column checks let the procedure return no MainModule or HasException
                        ' column. A missing column leaves mRentalGroup unchanged and hasException
                        ' False.
                        If r.Table.Columns.Contains("MainModule") Then
                            Dim eMainModule As AlmeVo.Enums.CaliberMainModules = xNullFunctions.iNull(r.Item("MainModule"), 0, True)
                            ' The flag is only ever set to True here, and a single Rental row is
                            ' enough to set it.
                            If eMainModule = AlmeVo.Enums.CaliberMainModules.Rental Then mRentalGroup = True
                        End If

                        Dim dr As New ControlsLib.DJDataGridViewRow()


                        Dim TAcct As New Common_Objects.TransactionAccount
                        Dim hasException As Boolean
                        TAcct.TAcctID = xNullFunctions.iNull(r.Item("TAcctID"), 0, True)
                        TAcct.TAcctName = xNullFunctions.sNull(r.Item("TAcctName"), 0, True)
                        TAcct.IsDefault = xNullFunctions.bNull(r.Item("IsDefault"), 0, True)
                        If r.Table.Columns.Contains("HasException") Then hasException = xNullFunctions.bNull(r.Item("HasException"), 0, True)

                        ' OpenAccount reads the account back from this Tag, either directly or as
                        ' the first element of a packed array.
                        dr.Tag = TAcct

                        ' Two cells: the name with a "*" prefix for the default account, and the
                        ' balance as a Decimal. For example, a default account "Operating" with
                        ' balance 120.50 shows as "*Operating" and 120.50.
                        Dim eBal As Object() = {IIf(xNullFunctions.bNull(r.Item("IsDefault"), 0, True), "*", "") & xNullFunctions.sNull(r.Item("TAcctName"), 0, True), xNullFunctions.decNull(r.Item("Balance"), 0, True, Nothing)}
                        dr.CreateCells(dgMain, eBal)

                    Next
                End If

                dgMain.SetProperties()

            Catch ex As Exception
                log.Fault(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.LoadUnitTransactionAccounts), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
                Throw
            End Try
        End Using

    End Sub

    ''' <summary>
    ''' Stays Nothing until the Settings property first reads it, which triggers LoadSetting.
    ''' </summary>
    Private mmcbtacctsumSettings As mcbtacctsumSettings = Nothing
    Private mRentalGroup As Boolean = False
    Private mZeroBalAccounts As ArrayList
    Private Class HiddenRow
        Public Property Tag As Common_Objects.TransactionAccount
        Public Property ObjArray As Object()
    End Class
    ''' <summary>
    ''' A new instance defaults ShowZeroBalanceTAccts to True. LoadSetting sets the value explicitly
    ''' on every path anyway.
    ''' </summary>
    <Serializable> Private Class mcbtacctsumSettings
        Public Sub New()

        End Sub
        Public Property ShowZeroBalanceTAccts() As Boolean = True
    End Class
    ''' <summary>
    ''' Lazy accessor: the first read loads from disk, and later reads return the cached instance.
    ''' Because LoadSetting assigns the field on every non-throwing path, this never returns Nothing
    ''' after a normal load.
    ''' </summary>
    Private ReadOnly Property Settings() As mcbtacctsumSettings
        Get
            If mmcbtacctsumSettings Is Nothing Then
                LoadSetting()
            End If
            Return mmcbtacctsumSettings
        End Get
    End Property
    ''' <summary>
    ''' The file holds a single word. Only "False" in any letter case, after trimming, turns the
    ''' flag off. For example, "false" followed by a newline trims to "false", which matches and
    ''' gives False, while "0" or an empty file gives True. A missing file or any read error also
    ''' gives True, because the inner catch falls back to the default.
    ''' </summary>
    Private Sub LoadSetting()
        Using log = LoggingService.MethodTimeLogger.Enter(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.LoadSetting), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), "Corporate Accounting Client Dashboard.Accounting Summary")
            Try
                Dim sfile As String = String.Format("{0}\mcbtacctsum.ini", gUserSettingsPath)
                Try
                    If File.Exists(sfile) Then
                        Using fs = New FileStream(sfile, FileMode.Open, FileAccess.Read)
                            Using sr = New StreamReader(fs)
                                mmcbtacctsumSettings = New mcbtacctsumSettings
                                mmcbtacctsumSettings.ShowZeroBalanceTAccts = Not String.Equals(sr.ReadToEnd().Trim(), Boolean.FalseString, StringComparison.OrdinalIgnoreCase)
                            End Using
                        End Using
                    Else
                        mmcbtacctsumSettings = New mcbtacctsumSettings
                        mmcbtacctsumSettings.ShowZeroBalanceTAccts = True
                    End If
                Catch ex As Exception
                    mmcbtacctsumSettings = New mcbtacctsumSettings
                    mmcbtacctsumSettings.ShowZeroBalanceTAccts = True
                End Try

            Catch ex As Exception
                log.Fault(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.LoadSetting), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
                Throw
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Writes Boolean.ToString, which is "True" or "False", so LoadSetting reads back the same
    ''' value. Reading through Settings loads the file first if it has not been loaded yet. Deleting
    ''' the old file and then creating a new one replaces the whole contents. Any I/O error is
    ''' swallowed by the inner catch, so nothing reaches the outer handler.
    ''' </summary>
    Private Sub SaveSetting()
        Using log = LoggingService.MethodTimeLogger.Enter(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.SaveSetting), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), "Corporate Accounting Client Dashboard.Accounting Summary")
            Try
                Dim sfile As String = String.Format("{0}\mcbtacctsum.ini", gUserSettingsPath)
                Try
                    If File.Exists(sfile) Then File.Delete(sfile)
                    Dim fs = New FileStream(sfile, FileMode.Create, FileAccess.ReadWrite)
                    Dim sw = New StreamWriter(fs)
                    sw.Write(Settings.ShowZeroBalanceTAccts.ToString())
                    sw.Flush()
                    fs.Flush()
                    fs.Close()
                    fs.Dispose()
                Catch ex As Exception
                End Try

            Catch ex As Exception
                log.Fault(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.SaveSetting), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
                Throw
            End Try
        End Using
    End Sub


    ''' <summary>
    ''' Both stay 0 until LoadForm sets them.
    ''' </summary>
    Private mClientID As Integer = 0
    Private mMCBClientID As Integer = 0

    ''' <summary>
    ''' Acts on the grid's current selection, not on the clicked cell in e, so a double-click on a
    ''' header cell opens whatever row is already selected.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        Using log = LoggingService.MethodTimeLogger.Enter(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.dgMain_CellDoubleClick), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(System.Object), GetType(System.Windows.Forms.DataGridViewCellEventArgs)}, Nothing), "Corporate Accounting Client Dashboard.Accounting Summary", sender, e)
            Try
                If gUsr.CheckRoleProperty("AR Transactions", True) Then
                    OpenAccount()
                Else
                    MsgBox("The current user lacks sufficient permissions to access this feature.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, gBrandName)

                End If

            Catch ex As Exception
                log.Fault(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.dgMain_CellDoubleClick), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(System.Object), GetType(System.Windows.Forms.DataGridViewCellEventArgs)}, Nothing), ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Keeps View usable only while a row is selected. OpenAccount also checks the selection,
    ''' because a double-click can arrive with nothing selected.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        Using log = LoggingService.MethodTimeLogger.Enter(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.dgMain_SelectionChanged), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(System.Object), GetType(System.EventArgs)}, Nothing), "Corporate Accounting Client Dashboard.Accounting Summary", sender, e)
            Try
                bbiView.Enabled = dgMain.SelectedRows.Count > 0
            Catch ex As Exception
                log.Fault(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.dgMain_SelectionChanged), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(System.Object), GetType(System.EventArgs)}, Nothing), ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Applies the same role check as the double-click handler, so both entry points share one
    ''' permission rule.
    ''' </summary>
    Private Sub bbiView_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiView.ItemClick
        Using log = LoggingService.MethodTimeLogger.Enter(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.bbiView_ItemClick), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), "Corporate Accounting Client Dashboard.Accounting Summary", sender, e)
            Try
                If gUsr.CheckRoleProperty("AR Transactions", True) Then
                    OpenAccount()
                Else
                    MsgBox("The current user lacks sufficient permissions to access this feature.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, gBrandName)

                End If


            Catch ex As Exception
                log.Fault(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.bbiView_ItemClick), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(System.Object), GetType(DevExpress.XtraBars.ItemClickEventArgs)}, Nothing), ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Opens the detail window for the selected row, then reloads the list. Does nothing when no
    ''' row is selected. Any error after that check is logged and reported to the user by the inner
    ''' catch.
    ''' </summary>
    Private Sub OpenAccount()
        Using log = LoggingService.MethodTimeLogger.Enter(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.OpenAccount), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), "Corporate Accounting Client Dashboard.Accounting Summary")
            Try
                If dgMain.SelectedRows.Count > 0 Then
                    Try
                        Dim tacct As Common_Objects.TransactionAccount = Nothing
                        ' The Tag is either the TransactionAccount set at load time or the
                        ' {account, DataRow} array built below. The second case covers a Tag that
                        ' is still packed.
                        If TypeOf dgMain.SelectedRows(0).Tag Is Common_Objects.TransactionAccount Then
                            tacct = dgMain.SelectedRows(0).Tag
                        Else
                            tacct = CType(CType(dgMain.SelectedRows(0).Tag, Object())(0), Common_Objects.TransactionAccount)
                        End If
                        ' Puts the plain account back on the selected row before every Tag is
                        ' packed below, so no packed value gets wrapped a second time.
                        dgMain.SelectedRows(0).Tag = tacct
                        ' The original tags are saved in arlTags in the same order as lst, then
                        ' each row's Tag is replaced with an {original tag, DataRow} pair for the
                        ' detail window to read.
                        Dim lst As List(Of DataGridViewRow) = dgMain.AllRows
                        Dim arlTags As New ArrayList
                        For Each row As DataGridViewRow In lst
                            arlTags.Add(row.Tag)
                            Dim rowdata As DataRow = dgMain.GetRowData(row)
                            row.Tag = {row.Tag, rowdata}
                        Next
                        ' Receives the same row objects held in lst. Any change it makes to their
                        ' tags is undone by the restore loop that follows.
                        Dim f As New frmMCBTransactionAccount(lst, mMCBClientID, False)
                        ' Places the modal window over the main window at the same size.
                        f.Location = Globals.fMain.Location
                        f.Size = Globals.fMain.Size
                        f.LoadForm(mClientID, tacct, True)
                        f.ShowDialog()

                        ' Restores each row's original Tag by its position in lst, so a later
                        ' OpenAccount sees plain accounts again.
                        For Each row As DataGridViewRow In lst
                            row.Tag = arlTags(lst.IndexOf(row))
                        Next

                        ' load current selected row
                        Dim idx As Integer = dgMain.AllRows.IndexOf(dgMain.SelectedRows(0))
                        ' The reload creates new row objects, so the old selection is matched by
                        ' index rather than by reference. For example, if the third row was
                        ' selected and the reload returns five rows, the third row is selected
                        ' again.
                        LoadUnitTransactionAccounts()

                        dgMain.ClearSelection()
                        ' If the reload returned fewer rows, the grid is left with no selection.
                        If idx < dgMain.AllRows.Count Then dgMain.SelectRow(dgMain.AllRows(idx))
                    Catch ex As Exception
                        log.Fault(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.OpenAccount), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
                        MsgBox(ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, gBrandName)
                    End Try
                End If

            Catch ex As Exception
                log.Fault(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.OpenAccount), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {}, Nothing), ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Sizes the grid 2 pixels smaller than the control, undocks it, processes pending messages
    ''' with DoEvents, and then docks it to Fill again, so the grid lays itself out against the new
    ''' size.
    ''' </summary>
    Private Sub frmMCBTAccounts_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Using log = LoggingService.MethodTimeLogger.Enter(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.frmMCBTAccounts_Resize), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(System.Object), GetType(System.EventArgs)}, Nothing), "Corporate Accounting Client Dashboard.Accounting Summary", sender, e)
            Try
                dgMain.Size = New System.Drawing.Size(Me.Width - 2, Me.Height - 2)
                dgMain.Dock = DockStyle.None
                System.Windows.Forms.Application.DoEvents()
                dgMain.Dock = DockStyle.Fill
            Catch ex As Exception
                log.Fault(GetType(frmMCBTAccounts).GetMethod(NameOf(frmMCBTAccounts.frmMCBTAccounts_Resize), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(System.Object), GetType(System.EventArgs)}, Nothing), ex)
                Throw
            End Try
        End Using
    End Sub
End Class
