' Handles the close of a lookup editor in the billing grid by writing the picked integer key into
' the focused row and copying it to the columns that share that key. Picking a client, by name or
' by code, clears the row's unit, account, posting code and cost center fields. It then loads that
' client's lookup tables through LoadClientChildren and attaches lookup editors to any columns
' that lack one. Last, it fills in the client's default transaction account and matches the
' earlier posting code again by its text. Picking a posting code fills in the description and the
' deposit-slip flag, and each call is timed and logged.
Imports Caliber.BelteLin
Imports APPCAllocations
Imports APVBLib
Imports ARProcess
Imports Caliber.Lib
Imports CaliberPrinting
Imports Caliber.PrintingHandler
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.Enums
Imports Reports
Imports System.Reflection
Imports System.Security
Imports ARUnitPaySimple
Imports Newtonsoft.Json
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks
Imports APVBCheckPrinting
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports System.Drawing
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Partial Public Class frmBilling
    Inherits DevExpress.XtraEditors.XtraForm

#Region "RepositoryItems"


#End Region


#Region "Controls"


    ''' <summary>
    ''' Acts only on integer values, so a cleared or non-integer pick leaves the row untouched. The
    ''' branch is chosen by the focused column's Name, such as "colClientName", not its FieldName,
    ''' so renaming grid columns changes which related fields follow.
    ''' </summary>
    Private Sub EditorClosed(sender As Object, e As CloseUpEventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "AR.Billing Entry", New Object() {sender, e}, False)
        ' The stopwatch pairs with the Log call in Finally, which also runs on both Exit Sub
        ' paths, so every call is timed.
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If e.Value IsNot Nothing AndAlso TypeOf e.Value Is Integer Then
                Dim bInvokeGetChildren As Boolean = False
                ' If the focused handle has no row behind it, all updates are skipped, including
                ' the refresh.
                If gvmain.GetRow(gvmain.FocusedRowHandle) IsNot Nothing Then
                    ' Writes the picked key straight into the edited field on the row, and
                    ' AcceptValue tells the editor to keep that value on close.
                    gvmain.GetRow(gvmain.FocusedRowHandle)(gvmain.FocusedColumn.FieldName) = e.Value

                    e.AcceptValue = True

                    ' populate all the coexisting fields
                    Dim sPostingCode As String = ""
                    ' Client name and client code both hold the client id, so either one sets the
                    ' other to the same value.
                    If gvmain.FocusedColumn.Name = "colClientName" Then
                        bInvokeGetChildren = True
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Client Code") = e.Value
                        ' PostingCode
                        If CInt(xNullFunctions.iNull(gvmain.GetRow(gvmain.FocusedRowHandle)("Posting Code"), 0, True)) > 0 Then
                            ' Example: if the row held posting code id 15 whose code text is
                            ' "RENT", sPostingCode becomes "RENT" here.
                            sPostingCode = GetPostingCode(xNullFunctions.iNull(gvmain.GetRow(gvmain.FocusedRowHandle)("Posting Code"), 0, True)).PostingCode

                        End If
                        ' Every field keyed to the old client is set to 0, the same value the
                        ' posting-code check above treats as unset. Group and Transaction Account
                        ' are not cleared here.
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Posting Code") = 0
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Account #") = 0
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Owner Name") = 0
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Address") = 0
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Unit Number") = 0
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Prior Account #") = 0
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Cost Center") = 0

                    ElseIf gvmain.FocusedColumn.Name = "colClientCode" Then
                        bInvokeGetChildren = True
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Client Name") = e.Value
                        ' PostingCode
                        If CInt(xNullFunctions.iNull(gvmain.GetRow(gvmain.FocusedRowHandle)("Posting Code"), 0, True)) > 0 Then
                            sPostingCode = GetPostingCode(xNullFunctions.iNull(gvmain.GetRow(gvmain.FocusedRowHandle)("Posting Code"), 0, True)).PostingCode
                        End If
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Posting Code") = 0
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Account #") = 0
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Owner Name") = 0
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Address") = 0
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Unit Number") = 0
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Cost Center") = 0
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Prior Account #") = 0

                    ElseIf gvmain.FocusedColumn.Name = "colAddress" Then
                        ' owner
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Owner Name") = e.Value
                        ' account 
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Account #") = e.Value
                        ' unit num
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Unit Number") = e.Value
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Prior Account #") = e.Value

                    ElseIf gvmain.FocusedColumn.Name = "colOwnerName" Then
                        ' address
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Address") = e.Value
                        ' account 
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Account #") = e.Value
                        ' unit num
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Unit Number") = e.Value
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Prior Account #") = e.Value
                    ElseIf gvmain.FocusedColumn.Name = "colAccount#" Then
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Owner Name") = e.Value
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Address") = e.Value
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Unit Number") = e.Value
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Prior Account #") = e.Value
                    ElseIf gvmain.FocusedColumn.Name = "colUnitNumber" Then
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Owner Name") = e.Value
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Address") = e.Value
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Account #") = e.Value
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Prior Account #") = e.Value

                    ElseIf gvmain.FocusedColumn.Name = "colPriorAccount#" Then
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Owner Name") = e.Value
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Address") = e.Value
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Account #") = e.Value
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Unit Number") = e.Value
                    ElseIf gvmain.FocusedColumn.Name = "colGroupName" Then
                        ' Group name and group code both use GroupID as their value member, so
                        ' each sets the other.
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Group Code") = e.Value


                    ElseIf gvmain.FocusedColumn.Name = "colGroupCode" Then
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Group Name") = e.Value

                    ElseIf gvmain.FocusedColumn.Name = "colPostingCode" Then
                        ' The posting code is read back from the row, which was written above, not
                        ' from e.Value. Any exception in this branch is swallowed, leaving the
                        ' description and deposit flag as they were.
                        Try
                            Dim pc As PostingCode
                            pc = GetPostingCode(xNullFunctions.iNull(gvmain.GetRow(gvmain.FocusedRowHandle)("Posting Code"), 0, True))
                            ' description 
                            If Not (afs.EnableAutoFill And afs.AutoFillCols.Contains("Description") And mbAutoFilling) Then
                                gvmain.GetRow(gvmain.FocusedRowHandle)("Description") =
                                IIf(pc.LineItemDescription = "", pc.PostingCode, pc.LineItemDescription)

                            End If
                            ' Rent collection codes are marked for the deposit slip and every
                            ' other type is unmarked, so switching codes also clears an earlier
                            ' True.
                            If mUseDepositSlipsGlobal Then
                                Try
                                    If pc.Type = PostingCodeTypes.RentCollection Then
                                        gvmain.GetRow(gvmain.FocusedRowHandle)("Add To Deposit Slip") = True
                                    Else
                                        gvmain.GetRow(gvmain.FocusedRowHandle)("Add To Deposit Slip") = False
                                    End If
                                Catch ex As Exception

                                End Try

                            End If

                        Catch ex As Exception
                        End Try
                    End If

                    If bInvokeGetChildren Then
                        Dim sError As String = ""
                        ' After a client change, Posting Date is reset to today before the
                        ' client's child tables load.
                        gvmain.GetRow(gvmain.FocusedRowHandle)("Posting Date") = Date.Today
                        ' On failure the user sees sError and the method leaves before editors,
                        ' defaults and refresh are applied. The client id and the zeroed fields
                        ' already written stay on the row.
                        If Not LoadClientChildren(e.Value, sError) Then
                            MsgBox(sError, MsgBoxStyle.Information, Globals.gBrandName)
                            Exit Sub
                        End If

                        'Owner Name
                        If gvmain.Columns("Owner Name").ColumnEdit Is Nothing Then
                            ' Editors are built only for columns that have none, so later client
                            ' picks keep the editor made the first time. Whether it then lists the
                            ' new client's rows depends on how LoadClientChildren refills
                            ' mDSClients.
                            gvmain.Columns("Owner Name").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("Owners"), "Owner", "UnitAccountID", "Owner Name")
                        End If
                        ' Address
                        If gvmain.Columns("Address").ColumnEdit Is Nothing Then
                            gvmain.Columns("Address").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("Owners"), "Address", "UnitAccountID", "Address")
                        End If
                        ' Account
                        If gvmain.Columns("Account #").ColumnEdit Is Nothing Then
                            gvmain.Columns("Account #").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("Owners"), "AccountNumber", "UnitAccountID", "Account #")
                        End If
                        ' Prior Account #
                        If gvmain.Columns("Prior Account #").ColumnEdit Is Nothing Then
                            gvmain.Columns("Prior Account #").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("Owners"), "PriorAccountNumber", "UnitAccountID", "Prior Account #")
                        End If

                        ' Unit Number
                        If gvmain.Columns("Unit Number").ColumnEdit Is Nothing Then
                            gvmain.Columns("Unit Number").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("Owners"), "UnitNumber", "UnitAccountID", "Unit Number")
                        End If
                        ' lkuPostingCode
                        If gvmain.Columns("Posting Code").ColumnEdit Is Nothing Then
                            gvmain.Columns("Posting Code").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("PC"), "PostingCode", "PostingCodeID", "Posting Code")
                        End If
                        ' Cost Center
                        If gvmain.Columns("Cost Center").ColumnEdit Is Nothing Then
                            gvmain.Columns("Cost Center").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("CC"), "CostCenter", "CostCenterID", "Cost Center")
                        End If
                        ' Transaction Account
                        If gvmain.Columns("Transaction Account").ColumnEdit Is Nothing Then
                            gvmain.Columns("Transaction Account").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("TA"), "TAcctName", "TAcctID", "Transaction Account")
                        End If
                        ' Group name
                        If gvmain.Columns("Group Name").ColumnEdit Is Nothing Then
                            gvmain.Columns("Group Name").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("GRP"), "GroupName", "GroupID", "Group Name")

                        End If
                        ' group code
                        If gvmain.Columns("Group Code").ColumnEdit Is Nothing Then
                            gvmain.Columns("Group Code").ColumnEdit = BuildRepositoryLookupItem(mDSClients.Tables("GRP"), "GroupCode", "GroupID", "Group Code")

                        End If
                        Try
                            Dim drTA() As DataRow
                            ' Takes the client's default transaction account. With several
                            ' IsDefault rows the loop keeps the last one, and with none the field
                            ' keeps its earlier value. The filter is built as text from e.Value,
                            ' which the Integer check above guarantees is numeric.
                            drTA = mDSClients.Tables("TA").Select("ClientID = " & xNullFunctions.iNull(e.Value, 1, True) & " AND IsDefault = 1")
                            For Each dr In drTA
                                gvmain.GetRow(gvmain.FocusedRowHandle)("Transaction Account") = xNullFunctions.iNull(dr("TAcctID"), 0, True)
                            Next
                        Catch ex As Exception
                        End Try
                        ' Finds the old posting code again by its text among the new client's
                        ' codes, so "RENT" under client 7 maps to that client's own "RENT" id. If
                        ' nothing matches, Posting Code stays 0. Exceptions in this lookup and the
                        ' transaction-account lookup are ignored.
                        If sPostingCode <> "" Then
                            Try
                                Dim drTA() As DataRow
                                drTA = mDSClients.Tables("PC").Select("ClientID = " & xNullFunctions.iNull(e.Value, 1, True) & " AND PostingCode = " & xNullFunctions.sNull(sPostingCode, 1, True))
                                For Each dr In drTA
                                    gvmain.GetRow(gvmain.FocusedRowHandle)("Posting Code") = xNullFunctions.iNull(dr("PostingCodeID"), 0, True)
                                Next
                            Catch ex As Exception
                            End Try
                        End If

                    End If
                    ' Redraws the row so the values set directly on the row object show in the
                    ' grid.
                    gvmain.RefreshRow(gvmain.FocusedRowHandle)
                End If
            End If
            Exit Sub
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            ' Unexpected failures are logged and then rethrown with their original stack to
            ' whoever raised the event.
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub


#End Region


End Class
