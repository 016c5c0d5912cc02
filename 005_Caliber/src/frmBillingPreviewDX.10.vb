' Paints this billing preview form with a gradient and gives background work thread-marshalled
' access to the fStatus status form, both to read it and to close it; the close routine goes
' through the getter, so both work on the same field.
Imports Common_Objects

Partial Public Class frmBillingPreviewDX
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Events"

#Region "Binding Objects"


#End Region

#End Region

#Region "Properties"

#End Region

#Region "Events"

    Private Sub dgMain_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick

    End Sub

    Private Sub frmBillingPreview_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Fills the client rectangle on every repaint, so the gradient follows the form's current
        ' size.
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

#End Region

    Private Delegate Function DEL_GetFRMStatus() As frmStatus
    Private Function GetFRMStatus_THREADSAFE() As frmStatus
        If fStatus Is Nothing Then
            Return Nothing
        End If
        ' Off the UI thread, the function calls itself again through Me.Invoke and casts the
        ' result back to frmStatus.
        If fStatus.InvokeRequired Then
            Dim fCustDel As New DEL_GetFRMStatus(AddressOf GetFRMStatus_THREADSAFE)
            Return CType(Me.Invoke(fCustDel), frmStatus)
        Else
            Return fStatus
        End If
    End Function

    Private Delegate Sub DEL_CloseFrmStatus()
    Private Sub CloseFRMStatus_THREADSAFE()
        If fStatus IsNot Nothing Then
            If fStatus.InvokeRequired Then
                Dim fCustDel As New DEL_CloseFrmStatus(AddressOf CloseFRMStatus_THREADSAFE)
                Me.Invoke(fCustDel)
            Else
                If GetFRMStatus_THREADSAFE() IsNot Nothing Then
                    GetFRMStatus_THREADSAFE.Close()
                    GetFRMStatus_THREADSAFE.Dispose()
                    ' Clearing the field makes any later close call do nothing once the status
                    ' form is disposed.
                    fStatus = Nothing
                End If
            End If
        End If
    End Sub



End Class
