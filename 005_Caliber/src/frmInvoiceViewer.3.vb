' Sets up an invoice-list user control when it loads, and lets callers reload its invoices for a
' given type and id. On load it styles the grid headers, applies role permissions and config
' settings, picks the default filter, and shows or removes the payment-provider columns depending
' on IsPaymentProviderEnabled. ReloadInvoices stores the type and id in fields and then calls
' LoadInvoices. Each method opens a timing scope and starts a stopwatch. It reports any exception
' as a fault and rethrows it, and logs the elapsed milliseconds in Finally, so the time is logged
' whether or not the method fails.
Imports System.Reflection
Imports APVBCheckPrinting
Imports APClasses
Imports ControlsLib
Imports CommonObjects
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class frmInvoiceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Local constants"

#End Region

    Private Sub frmInvoiceViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Using LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod())
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Try
                Try
                    ' The check column's header character only shows its intended symbol in the
                    ' Wingdings font set here, so the font and the header text must be changed
                    ' together.
                    colCheck.HeaderCell.Style.Font = New Font("Wingdings", 10, FontStyle.Regular)
                    colCheck.HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomLeft
                    colCheck.HeaderText = "þ"
                    colCheck.ToolTipText = "Click here to select all invoices"
                    colAmount.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    colBankBalance.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                    bIsLoading = False
                    LoadPermissions()
                    LoadConfigSettings()
                    bbcboFilters.EditValue = curIVC.DefaultFilter
                    Try
                        'New requirement for AP245
                        dgMain.SetColumnVisible(colBankBalance.Index, False)
                        ' The provider columns are shown when either automation flag is on.
                        ' Otherwise they are removed from the grid's column collection rather than
                        ' hidden, so they no longer exist in the grid afterward.
                        If IsPaymentProviderEnabled() Then
                            dgMain.SetColumnVisible(colPaymentProviderStatus.Index, True)
                            dgMain.SetColumnVisible(colProviderStatusDate.Index, True)
                        Else
                            dgMain.Columns.Remove(colPaymentProviderStatus)
                            dgMain.Columns.Remove(colProviderStatusDate)
                        End If
                    Catch ex As Exception
                    End Try
                Catch ex As Exception
                    ' Errors from the setup steps end here with a message box titled with the
                    ' brand name. They never reach the outer Fault-and-rethrow handler, so the
                    ' load goes on.
                    Call MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                End Try

                ' This line runs whether or not the setup block failed, because that block handles
                ' its own errors.
                dgMain.DisableColumnChanging = False
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds)
            End Try
        End Using

    End Sub


    Private Function IsPaymentProviderEnabled() As Boolean
        Using LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod())
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Try
                ' Either flag is enough. With Veltalix automation off and Avid automation on, the
                ' first test fails and the second returns True.
                If Globals.gMgmtCO.AllowVeltalixPayAutomation Then
                    Return True
                Else
                    Return Globals.gMgmtCO.AllowAvidPayAutomation
                End If
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds)
            End Try
        End Using
    End Function

    Private Sub LoadPermissions()
        Using LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod())
            Dim sw As Stopwatch = Stopwatch.StartNew
            Try
                ' The New button is enabled only when the role check for creating invoices returns
                ' True. Any other result disables it.
                If False = SharedObjects.Globals.gUsr.CheckRoleProperty("Create Invoices", True) Then
                    bbNew.Enabled = False
                Else
                    bbNew.Enabled = True
                End If

            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds)
            End Try
        End Using
    End Sub

    Public Sub ReloadInvoices(type As Integer, id As Integer, ManualLoad As Boolean)
        Using LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod())
            Dim sw As Stopwatch = Stopwatch.StartNew
            Try
                ' The type and id are stored before LoadInvoices runs. ManualLoad is passed
                ' through, with 0 as the second argument.
                mType = type
                mID = id
                LoadInvoices(ManualLoad, 0)
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds)
            End Try
        End Using
    End Sub

End Class
