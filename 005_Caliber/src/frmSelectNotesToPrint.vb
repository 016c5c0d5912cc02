''' <summary>
''' Lets the user pick which notes to print, as All, BoardOK, PublicOnly or InternalOnly, and hands
''' the choice back through NotePrintType once the dialog closes. Each radio button's CheckedChanged
''' handler writes its value into mNotePrintType only when that button becomes checked. The event
''' fired by the button being unchecked therefore leaves the field alone. If no button is ever
''' checked, the field keeps All, the enum's zero default. Select sets DialogResult to OK, close
''' sets Cancel, and the background is painted as a gradient.
''' </summary>
Public Class frmSelectNotesToPrint

    Enum NotePrintTypes
        All
        BoardOK
        PublicOnly
        InternalOnly
    End Enum

    Private mNotePrintType As NotePrintTypes

    Public ReadOnly Property NotePrintType
        Get
            Return mNotePrintType
        End Get
    End Property

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub rAll_CheckedChanged(sender As Object, e As EventArgs) Handles rAll.CheckedChanged
        If rAll.Checked Then
            mNotePrintType = NotePrintTypes.All
        End If
    End Sub
    Private Sub rBoardOK_CheckedChanged(sender As Object, e As EventArgs) Handles rBoardOK.CheckedChanged
        If rBoardOK.Checked Then
            mNotePrintType = NotePrintTypes.BoardOK
        End If
    End Sub

    Private Sub rPublic_CheckedChanged(sender As Object, e As EventArgs) Handles rPublic.CheckedChanged
        If rPublic.Checked Then
            mNotePrintType = NotePrintTypes.PublicOnly
        End If
    End Sub

    Private Sub rInternal_CheckedChanged(sender As Object, e As EventArgs) Handles rInternal.CheckedChanged
        If rInternal.Checked Then
            mNotePrintType = NotePrintTypes.InternalOnly
        End If
    End Sub

    Private Sub frmSelectNotesToPrint_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
