' Modal editor for a layout object's font, fore and back colors and text; callers read the chosen
' values back after Save returns OK. The font and color pickers reuse the shared dialogs fd1 and
' cd1, seeded with the current value. LoadFieldCodes must be called to fill the field-code combo.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports System.Drawing
Imports AlmeVo

Public Class frmLayoutObjectEditor
    Inherits DevExpress.XtraEditors.XtraForm

    Private mCurFont As Font

    ''' <summary>
    ''' Setting the font also rewrites the link label, e.g. Arial 10 bold italic shows "Name=Arial,
    ''' Size=10, Bold + Italic"; the setter reads the new font's members, so Nothing would fail.
    ''' </summary>
    Public Property CurFont() As Font
        Get
            Return mCurFont
        End Get
        Set(ByVal strNewValue As Font)
            mCurFont = strNewValue
            lblFont.Text = "Name=" & mCurFont.FontFamily.Name & ", " & "Size=" _
                    & mCurFont.Size & IIf(mCurFont.Bold, IIf(mCurFont.Italic, ", Bold + Italic", ", Bold"), IIf(mCurFont.Italic, ", Italic", ", Regular"))
        End Set
    End Property

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Setting DialogResult closes a form shown with ShowDialog and hands this value to the
        ' caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub lblFont_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles lblFont.LinkClicked
        fd1.Font = mCurFont
        If fd1.ShowDialog() = DialogResult.OK Then
            CurFont = fd1.Font
        End If
    End Sub

    Private Sub pnlForeColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlForeColor.Click
        ' The chosen color is kept only as the clicked panel's BackColor.
        cd1.Color = DirectCast(sender, Panel).BackColor

        If cd1.ShowDialog() = DialogResult.OK Then
            DirectCast(sender, Panel).BackColor = cd1.Color
        End If
    End Sub

    Private Sub pnlBackColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBackColor.Click
        cd1.Color = DirectCast(sender, Panel).BackColor

        If cd1.ShowDialog() = DialogResult.OK Then
            DirectCast(sender, Panel).BackColor = cd1.Color
        End If
    End Sub

    Public Sub LoadFieldCodes()
        Dim ds As New DataSet
        Dim strError As String = ""
        Dim strSQL As String = ""

        strSQL = "EXEC LoadFieldCodes 2"

        Globals.DT.SelectFill(strSQL, "FC", ds, strError)
        ' Either a reported error or a missing table stops loading before the combo is cleared, so
        ' its old items stay.
        If strError <> "" OrElse ds.Tables("FC") Is Nothing Then
            XtraMessageBox.Show(strError)
            Exit Sub
        End If

        'Load into combo
        cboFieldCodes.Items.Clear()
        For Each dr As DataRow In ds.Tables("FC").Rows
            cboFieldCodes.Items.Add(sNull(dr.Item("Code")))
        Next

        If cboFieldCodes.Items.Count > 0 Then
            cboFieldCodes.SelectedIndex = 0
        End If
    End Sub

    Private Sub btnInsertFieldCode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInsertFieldCode.Click
        ' Replaces the selected text, or inserts at the caret, with the combo's current text;
        ' focus returns so typing can continue.
        Me.txtText.SelectedText = Me.cboFieldCodes.Text
        Me.txtText.Focus()
    End Sub
End Class
