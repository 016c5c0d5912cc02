''' <summary>
''' Extends DataGridView with double buffering and a Suspended switch. While Suspended is true, the
''' base handling of row-state changes and row validation is skipped. Switching Suspended from true
''' to false makes every row visible again, and assigning the current value does nothing.
''' </summary>
Public Class DataGridViewEX
    Inherits DataGridView

    Private mSuspended As Boolean = False
    Private mBuffered As Boolean = False

    Public Sub New()
        DoubleBuffered = True
    End Sub
    Public Property Suspended() As Boolean
        Get
            Return mSuspended
        End Get
        Set(ByVal value As Boolean)
            If Not mSuspended = value Then
                mSuspended = value
                If Not mSuspended AndAlso Rows.Count > 0 Then
                    For Each row As DataGridViewRow In Rows
                        row.Visible = True
                    Next
                End If
            End If
        End Set
    End Property

    Protected Overrides Sub OnRowStateChanged(ByVal rowIndex As Integer, ByVal e As DataGridViewRowStateChangedEventArgs)
        If Not mSuspended Then
            MyBase.OnRowStateChanged(rowIndex, e)
        End If
    End Sub
    Protected Overrides Sub OnRowValidating(e As DataGridViewCellCancelEventArgs)
        If Not Suspended Then
            MyBase.OnRowValidating(e)
        End If
    End Sub
End Class
