''' <summary>
''' A modal dialog for a layout item's properties. The constructor stores the item type, and Load
''' uses it to show either the OCR panel or the other panel. Clicking a font label opens the shared
''' font dialog on that label's font. Accepting assigns the new font, which raises FontChanged and
''' rewrites the label's text. Save and Close only set DialogResult, so the caller reads any values.
''' </summary>
Public Class frmLayoutItemProperties
    ''' <summary>
    ''' Set once in the constructor and read only when the form loads.
    ''' </summary>
    Private liType As Common_Objects.LayoutItem.LayoutItemTypes
    Public Sub New(ByVal lityp As Common_Objects.LayoutItem.LayoutItemTypes)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        liType = lityp
    End Sub
    Private Sub frmLayoutItemProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If liType = Common_Objects.LayoutItem.LayoutItemTypes.OCR Then
            pnlOCR.Visible = True
            pnlOther.Visible = False
        Else
            pnlOther.Visible = True
            pnlOCR.Visible = False
        End If
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub lblLabelFont_FontChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLabelFont.FontChanged
        ' FontStyle is a flag set, so its ToString names every style that is set, such as
        ' "Bold, Italic", and "Regular" when none is.
        lblLabelFont.Text = lblLabelFont.Font.FontFamily.Name & ", " & lblLabelFont.Font.Size.ToString & ", " & lblLabelFont.Font.Style.ToString()
    End Sub

    Private Sub lblDataFont_FontChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDataFont.FontChanged
        ' Same format as the label font, e.g. "Arial, 9.75, Bold".
        lblDataFont.Text = lblDataFont.Font.FontFamily.Name & ", " & lblDataFont.Font.Size.ToString & ", " & lblDataFont.Font.Style.ToString()
    End Sub
    Private Sub lblLabelFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLabelFont.Click
        ' Seeding the dialog makes it open on the current font; cancelling leaves the label and
        ' its text unchanged.
        fd1.Font = lblLabelFont.Font
        If fd1.ShowDialog = Windows.Forms.DialogResult.OK Then
            lblLabelFont.Font = fd1.Font
        End If
    End Sub

    Private Sub lblDataFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDataFont.Click
        ' fd1 is shared with the label font, so it must be reseeded before each use.
        fd1.Font = lblDataFont.Font
        If fd1.ShowDialog = Windows.Forms.DialogResult.OK Then
            lblDataFont.Font = fd1.Font
        End If
    End Sub

    Private Sub frmLayoutItemProperties_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
