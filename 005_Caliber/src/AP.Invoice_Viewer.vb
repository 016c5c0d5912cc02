' Fills the invoice viewer's main grid from an invoice DataSet and converts invoice statuses to
' and from display text. The fill moves itself onto the UI thread when called from another thread.
' It then builds a sort expression led by client name, copies and empties the "Inv" table, and
' creates one grid row per invoice in the grid's column order. Rows for the corporate accounting
' client are left out unless the management company allows corporate accounting. GetStatusString
' and GetStatus are mirror tables, so any label change must be made in both.
Imports System.Data.SqlClient

Imports APApplicationLayer.Reflection
Imports APClasses
Imports ControlsLib.PlutoBrush
Imports CustomExportSettingsBCA = Caliber.AP.SharedObjects.CustomExportSettingsBCA
Imports CustomExportSettingsBCJ = Caliber.AP.SharedObjects.CustomExportSettingsBCJ
Imports CustomExportSettingsBCS = Caliber.AP.SharedObjects.CustomExportSettingsBCS
Imports CustomExportSettingsBCX = Caliber.AP.SharedObjects.CustomExportSettingsBCX
Imports Caliber.AP.SharedObjects
Imports Caliber.Core

Partial Public Class frmInvoiceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Can be called from any thread: when the grid needs invoking, the same four arguments are
    ''' passed back through Me.Invoke so the body below only runs on the UI thread.
    ''' </summary>
    Private Sub SetMasterDGDataSource_THREADSAFE(dg As ControlsLib.DJDataGridView, ds As DataSet, sortCol As DataGridViewColumn, sortDir As SortOrder)
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_SetMasterDGDataSource(AddressOf SetMasterDGDataSource_THREADSAFE)
                Me.Invoke(d, New Object() {dg, ds, sortCol, sortDir})
            Else

                dg.SuspendLayout()

                Dim order As String = ""
                ' A sort expression is built only when no column or the client column is sorting;
                ' for any other column, order stays empty and the row rebuild below is skipped
                ' after the grid is cleared.
                If sortCol Is Nothing Or sortCol Is colClient Then
                    Select Case curIVC.SecondarySort
                        Case InvoiceViewerConfig.InvSecondarySorts.None
                            order = ""
                        Case InvoiceViewerConfig.InvSecondarySorts.Payee
                            order = "PayeeName"
                        Case InvoiceViewerConfig.InvSecondarySorts.InvoiceNumber
                            order = "InvoiceNumber"
                        Case InvoiceViewerConfig.InvSecondarySorts.InvoiceDate
                            order = "InvoiceDate"
                        Case InvoiceViewerConfig.InvSecondarySorts.DueDate
                            order = "DueDate"
                        Case InvoiceViewerConfig.InvSecondarySorts.PostingDate
                            order = "PostingDate"
                        Case InvoiceViewerConfig.InvSecondarySorts.Status
                            order = "Status"
                        Case InvoiceViewerConfig.InvSecondarySorts.Amount
                            order = "InvoiceAmount"
                    End Select

                    ' Client name always leads and the secondary column follows, both taking the
                    ' chosen direction. Example: secondary Payee with a descending sort gives
                    ' "ClientName DESC, PayeeName DESC". Ascending or None gives "ClientName,
                    ' PayeeName". Secondary None gives just "ClientName".
                    order = "ClientName" & IIf(order <> "", IIf(sortDir = SortOrder.Ascending Or sortDir = SortOrder.None, "", " DESC") & ", " & order & IIf(sortDir = SortOrder.Ascending Or sortDir = SortOrder.None, "", " DESC"), "")
                End If

                ClearDGRows_ThreadSafe(dgMain)

                Dim filterCriteria = order
                If filterCriteria <> "" Then
                    ' Rows are read from a copy because the original table is emptied next. The
                    ' DataSet's "Inv" table is left with no rows, and the rows kept in each grid
                    ' row's Tag belong to this copy.
                    Dim invBackupTable As DataTable = ds.Tables("Inv").Copy
                    ds.Tables("Inv").Rows.Clear()

                    Dim corpAcctClient As Common_Objects.Client = Globals.gCore.GetCorporateAccountingClient
                    ' An empty filter selects every row; the second argument only orders them.
                    Dim drs() As DataRow = invBackupTable.Select("", filterCriteria)

                    For Each r As DataRow In drs

                        ' A null ClientID becomes 0, which can only match a corporate client whose
                        ' ID is 0.
                        Dim idx As Object = AlmeVo.xNullFunctions.iNull(r("ClientID"), 0, True)

                        Dim okToDisplay As Boolean = True
                        ' A row is hidden only when all three hold: a corporate accounting client
                        ' exists, this row belongs to it, and the management company does not
                        ' allow corporate accounting.
                        If Not corpAcctClient Is Nothing AndAlso idx = corpAcctClient.ClientID AndAlso Not Common_Objects.Globals.gMgmtCoAllowCorporateAccounting Then
                            okToDisplay = False
                        End If

                        If okToDisplay Then
                            ' Values are added in the grid's column order, starting with True for
                            ' the first column, so adding or moving a column means changing this
                            ' sequence to match.
                            Dim al As New ArrayList
                            al.Add(True)
                            al.Add(AlmeVo.xNullFunctions.sNull(r("ClientName"), 0, True))
                            al.Add(AlmeVo.xNullFunctions.sNull(r("PayeeName"), 0, True))
                            al.Add(AlmeVo.xNullFunctions.sNull(r("InvoiceNumber"), 0, True))
                            al.Add(AlmeVo.xNullFunctions.dNull(r("InvoiceDate"), 0, True))
                            ' Posting date is shown only for invoices posted to AP; unposted ones
                            ' get vbNull in that cell even if a date is stored.
                            If AlmeVo.xNullFunctions.bNull(r("APPosted"), 0, True) = True Then
                                al.Add(AlmeVo.xNullFunctions.dNull(r("PostingDate"), 0, True))
                            Else
                                al.Add(vbNull)
                            End If
                            al.Add(AlmeVo.xNullFunctions.dNull(r("DueDate"), 0, True))
                            al.Add(AlmeVo.xNullFunctions.sNull(r("StatusString"), 0, True))
                            al.Add(AlmeVo.xNullFunctions.decNull(r("Amount"), 0, True, Nothing))

                            ' Both branches add 0, so the balance cell starts at 0 whatever the
                            ' toggle state.
                            If bbShowBalances.Down Then
                                al.Add(0)
                            Else
                                al.Add(0)
                            End If

                            al.Add(AlmeVo.xNullFunctions.sNull(r("PaymentType"), 0, True))
                            al.Add(AlmeVo.xNullFunctions.sNull(r("CreatedByName"), 0, True))
                            If Not IsDBNull(r("PaymentDate")) Then
                                al.Add(AlmeVo.xNullFunctions.dNull(r("PaymentDate"), 0, True))
                            Else
                                al.Add(vbNull)
                            End If
                            al.Add(AlmeVo.xNullFunctions.sNull(r("PaymentProviderStatus"), 0, True))
                            If Not IsDBNull(r("ProviderStatusDate")) Then
                                al.Add(AlmeVo.xNullFunctions.dNull(r("ProviderStatusDate"), 0, True))
                            Else
                                al.Add(vbNull)
                            End If

                            ' The source row is kept in Tag so later actions on the grid row can
                            ' reach the invoice data.
                            Dim nr As New ControlsLib.DJDataGridViewRow With {.Tag = r}
                            nr.CreateCells(dgMain, al.ToArray(GetType(Object)))

                        End If

                    Next
                End If

                dgMain.SetProperties()

                ' Disable sorting for the BankBalance column
                dgMain.DisableSortingForColumn(colBankBalance.Index)

                ' Column 0 is the leading column that received True for each row.
                dgMain.SetColHeaderTag(0, True)

                ' The balance column is shown only while the balances toggle is down; when it is
                ' up the column is hidden and GetBankBalances is called with 0.
                If Not bbShowBalances.Down Then
                    dgMain.SetColumnVisible(colBankBalance.Index, False)
                    GetBankBalances(0)
                Else
                    dgMain.SetColumnVisible(colBankBalance.Index, True)
                End If

            End If

        Catch ex As Exception
            ' Any failure ends the fill and is reported in a message box titled with the brand
            ' name, not rethrown.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the display text for a status, and "" for any status not listed. It must stay in step
    ''' with GetStatus so that each listed status converts to text and back to itself. PostedToAP (and
    ''' PostedToGL, the status the viewer's rows carry for a posted invoice) is
    ''' shown as "Posted to GL".
    ''' </summary>
    Friend Shared Function GetStatusString(ByVal idx As AlmeVo.Enums.InvoiceStatuses) As String
        Select Case idx
            Case AlmeVo.Enums.InvoiceStatuses.Created : Return "Created"
            Case AlmeVo.Enums.InvoiceStatuses.Received : Return "Received"
            Case AlmeVo.Enums.InvoiceStatuses.Validated : Return "Validated"
            Case AlmeVo.Enums.InvoiceStatuses.OnHold : Return "On Hold"
            Case AlmeVo.Enums.InvoiceStatuses.PostedToAP, AlmeVo.Enums.InvoiceStatuses.PostedToGL : Return "Posted to GL"
            Case AlmeVo.Enums.InvoiceStatuses.APApproved : Return "AP Approved"
            Case AlmeVo.Enums.InvoiceStatuses.MgrApproved : Return "Manager Approved"
            Case AlmeVo.Enums.InvoiceStatuses.BoardApproved : Return "Board Approved"
            Case AlmeVo.Enums.InvoiceStatuses.ReadyToPay : Return "Ready to Pay"
            Case AlmeVo.Enums.InvoiceStatuses.Rejected : Return "Rejected"
            Case AlmeVo.Enums.InvoiceStatuses.Voided : Return "Voided"
            Case AlmeVo.Enums.InvoiceStatuses.PartiallyPaid : Return "Partially Paid"
            Case AlmeVo.Enums.InvoiceStatuses.FullyPaid : Return "Fully Paid"
            Case AlmeVo.Enums.InvoiceStatuses.Overpaid : Return "Overpaid"
            Case AlmeVo.Enums.InvoiceStatuses.AwaitingAPApproval : Return "Awaiting AP Approval"
            Case AlmeVo.Enums.InvoiceStatuses.AwaitingMgrApproval : Return "Awaiting Manager Approval"
            Case AlmeVo.Enums.InvoiceStatuses.AwaitingBoardApproval : Return "Awaiting Board Approval"
            ' Unknown and any other unlisted status yield "", which GetStatus maps to Unknown.
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Exact-text reverse of GetStatusString; any other text, including "", gives Unknown. "Posted
    ''' to GL" always comes back as PostedToAP, so PostedToGL does not survive a round trip through
    ''' text.
    ''' </summary>
    Friend Shared Function GetStatus(ByVal statusText As String) As AlmeVo.Enums.InvoiceStatuses
        Select Case statusText
            Case "Created" : Return AlmeVo.Enums.InvoiceStatuses.Created
            Case "Received" : Return AlmeVo.Enums.InvoiceStatuses.Received
            Case "Validated" : Return AlmeVo.Enums.InvoiceStatuses.Validated
            Case "On Hold" : Return AlmeVo.Enums.InvoiceStatuses.OnHold
            Case "Posted to GL" : Return AlmeVo.Enums.InvoiceStatuses.PostedToAP
            Case "AP Approved" : Return AlmeVo.Enums.InvoiceStatuses.APApproved
            Case "Manager Approved" : Return AlmeVo.Enums.InvoiceStatuses.MgrApproved
            Case "Board Approved" : Return AlmeVo.Enums.InvoiceStatuses.BoardApproved
            Case "Ready to Pay" : Return AlmeVo.Enums.InvoiceStatuses.ReadyToPay
            Case "Rejected" : Return AlmeVo.Enums.InvoiceStatuses.Rejected
            Case "Voided" : Return AlmeVo.Enums.InvoiceStatuses.Voided
            Case "Partially Paid" : Return AlmeVo.Enums.InvoiceStatuses.PartiallyPaid
            Case "Fully Paid" : Return AlmeVo.Enums.InvoiceStatuses.FullyPaid
            Case "Overpaid" : Return AlmeVo.Enums.InvoiceStatuses.Overpaid
            Case "Awaiting AP Approval" : Return AlmeVo.Enums.InvoiceStatuses.AwaitingAPApproval
            Case "Awaiting Manager Approval" : Return AlmeVo.Enums.InvoiceStatuses.AwaitingMgrApproval
            Case "Awaiting Board Approval" : Return AlmeVo.Enums.InvoiceStatuses.AwaitingBoardApproval
            Case Else : Return AlmeVo.Enums.InvoiceStatuses.Unknown
        End Select
    End Function


End Class
