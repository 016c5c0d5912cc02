' Lets the user set the font, size, style, color and alignment for four report sections (title
' area, column header, column data, column totals) of a user report definition. The constructor
' copies the definition's section settings into a working list. On load, selecting the first
' section raises the list's SelectedIndexChanged handler, which finds or creates that section's
' setting and pushes its values into the controls. Control edits are then written back to that
' setting and shown as an HTML sample in the preview browser. The caller reads the list through
' ReportFormatSettings once the dialog returns.
Imports AlmeVo.Enums
Imports CommonObjects
Imports CommonClasses

Public Class frmReportCustomOptions
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The editing controls start disabled and are enabled when a section is selected. Each
    ''' existing setting is added to mArSections so that a section already configured in the
    ''' definition is found there when selected.
    ''' </summary>
    Public Sub New(ByVal urd As UserReportDefinition)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Icon = SharedObjects.Globals.Favicon
        Me.EnableForm(False)

        mURD = urd
        For Each rcs As ReportColumnSetting In mURD.ReportFormatSettings
            Me.mArSections.Add(rcs)
        Next

    End Sub

#End Region

    Private mReportType As ReportTypes

    ''' <summary>
    ''' Working list of section settings, returned through ReportFormatSettings. It may contain
    ''' several entries of one section type if the definition did.
    ''' </summary>
    Private mArSections As New ArrayList
    ''' <summary>
    ''' The setting the controls currently edit. While it is Nothing, control edits are not stored.
    ''' </summary>
    Private mCurSection As ReportColumnSetting = Nothing
    ''' <summary>
    ''' True while LoadCurrentSettings fills the controls, so the change events it raises are not
    ''' written back.
    ''' </summary>
    Private bLoading As Boolean = False
    Private mURD As UserReportDefinition

    Private Sub frmReportCustomOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Globals.LoadFonts(cmbFonts)
        LoadAlignments(cmbAlign)

        ' Each ComboObj ID holds the section type, which lstSections_SelectedIndexChanged casts
        ' back to find the matching setting.
        lstSections.Items.Add(New SharedObjects.ComboObj(ReportColumnSetting.ReportSectionTypes.TitleArea, "Title Area"))
        lstSections.Items.Add(New SharedObjects.ComboObj(ReportColumnSetting.ReportSectionTypes.ColumnHeader, "Column Header"))
        lstSections.Items.Add(New SharedObjects.ComboObj(ReportColumnSetting.ReportSectionTypes.ColumnData, "Column Data"))
        lstSections.Items.Add(New SharedObjects.ComboObj(ReportColumnSetting.ReportSectionTypes.ColumnTotals, "Column Totals"))

        If lstSections.Items.Count > 0 Then
            ' Setting the index raises SelectedIndexChanged, which loads the Title Area settings
            ' and draws the first preview.
            lstSections.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Builds a small XHTML page whose table cell style comes from mCurSection, with two sample
    ''' rows. Assigning DocumentText reloads the browser. Nothing happens while no section is
    ''' selected.
    ''' </summary>
    Private Sub PreviewSettings()
        If Not mCurSection Is Nothing Then
            Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml""><head><title></title></head><body>")
            sb.Append("<style type=""text/css"">")

            sb.Append("table.bodyStyle {")
            sb.Append(vbNewLine)
            sb.Append("background-color: white;")
            sb.Append(vbNewLine)
            sb.Append("cellpadding:0;cellspacing:0;")
            sb.Append("}")
            sb.Append(vbNewLine)
            sb.Append("table.bodyStyle td {")
            sb.Append(vbNewLine)

            sb.Append("font-family:")
            sb.Append(mCurSection.FontName)
            sb.Append(" ;font-size:")
            sb.Append(mCurSection.FontSize.ToString)
            sb.Append("pt; ")
            sb.Append("color:")
            sb.Append(mCurSection.FontColor)
            sb.Append(";")
            ' An unset flag appends an empty string. For example, Bold true and Italic false add
            ' only "font-weight:bold;".
            sb.Append(IIf(mCurSection.Bold, "font-weight:bold;", ""))
            sb.Append(IIf(mCurSection.Italic, "font-style:italic;", ""))
            sb.Append(IIf(mCurSection.Underline1, "text-decoration:underline;", ""))
            ' Appended as is, so the value must supply its own complete CSS declaration.
            sb.Append(mCurSection.OverlineStyle)
            sb.Append("text-align:")
            sb.Append(mCurSection.TextAlignment)
            sb.Append(";")
            sb.Append("mso-number-format:\@;")
            sb.Append(vbNewLine)
            sb.Append("cellpadding:0;cellspacing:0;")

            sb.Append("</style>")
            sb.Append(vbNewLine)

            sb.Append("<table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
            sb.Append("<tr><td>Sample Data</td></tr>")
            ' The amount row sets its own right alignment, so only the first row shows the chosen
            ' text-align.
            sb.Append("<tr><td align=""right"">$129.36</td></tr>")
            sb.Append("</table></body></html>")

            Me.wbPreview.DocumentText = sb.ToString
        End If
    End Sub

    ''' <summary>
    ''' One handler for every editing control except the color button, which stores its value
    ''' directly.
    ''' </summary>
    Private Sub chkBold_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBold.CheckedChanged, chkItalic.CheckedChanged, chkUnderline.CheckedChanged, cmbAlign.SelectedIndexChanged, cmbFonts.SelectedValueChanged, nudFontSize.ValueChanged, chkOverline.CheckedChanged
        Me.SomethingChanged()
    End Sub

    Private Sub SomethingChanged()
        Try
            ' Skipped during LoadCurrentSettings, which runs the preview once itself after every
            ' control is set. With no font or alignment selected, the stored value is kept.
            If bLoading Then Exit Sub
            If Not mCurSection Is Nothing Then
                If Not Me.cmbFonts.SelectedItem Is Nothing Then mCurSection.FontName = Me.cmbFonts.SelectedItem.ToString
                ' Every change stores all control values at once, not only the control that raised
                ' the event.
                mCurSection.FontSize = Me.nudFontSize.Value
                mCurSection.Bold = Me.chkBold.Checked
                mCurSection.Italic = Me.chkItalic.Checked
                mCurSection.Underline1 = Me.chkUnderline.Checked
                mCurSection.Overline = Me.chkOverline.Checked
                If Not Me.cmbAlign.SelectedItem Is Nothing Then mCurSection.TextAlignment = Me.cmbAlign.SelectedItem.ToString
            End If
            Me.PreviewSettings()
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' "Column Default" comes first. The other three entries are CSS text-align values that
    ''' PreviewSettings writes straight into the style.
    ''' </summary>
    Private Sub LoadAlignments(ByVal cbo As ControlsLib.BMComboBox)
        cbo.Items.Add("Column Default")
        cbo.Items.Add("left")
        cbo.Items.Add("right")
        cbo.Items.Add("center")

    End Sub

    Private Sub lstSections_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSections.SelectedIndexChanged
        If Not lstSections.SelectedItem Is Nothing Then
            Me.EnableForm(True)
            Dim ReportSectionType As ReportColumnSetting.ReportSectionTypes = CType(CType(lstSections.SelectedItem, SharedObjects.ComboObj).ID, ReportColumnSetting.ReportSectionTypes)
            Dim blnMatched As Boolean = False
            ' The loop does not stop at a match, so with duplicate section types the last one
            ' becomes current.
            For Each ws As ReportColumnSetting In mArSections
                If ws.ReportSectionType = ReportSectionType Then
                    mCurSection = ws
                    blnMatched = True
                End If
            Next
            If Not blnMatched Then
                ' Selecting a section absent from the definition adds a new setting, so the
                ' returned list can grow by one entry per section type.
                mCurSection = New ReportColumnSetting(ReportSectionType)
                mArSections.Add(mCurSection)
            End If
            Me.LoadCurrentSettings()
        Else
            Me.EnableForm(True)
            mCurSection = Nothing
        End If

    End Sub

    Private Sub EnableForm(ByVal bEnabled As Boolean)
        Me.chkBold.Enabled = bEnabled
        Me.chkItalic.Enabled = bEnabled
        Me.chkUnderline.Enabled = bEnabled
        Me.nudFontSize.Enabled = bEnabled
        Me.btnFontColor.Enabled = bEnabled
        Me.cmbFonts.Enabled = bEnabled
    End Sub

    ''' <summary>
    ''' Requires mCurSection to be set. It copies each stored value into its control, then previews
    ''' once.
    ''' </summary>
    Private Sub LoadCurrentSettings()
        bLoading = True
        Me.nudFontSize.Value = mCurSection.FontSize
        Me.cmbFonts.SelectedItem = mCurSection.FontName
        Me.chkBold.Checked = mCurSection.Bold
        Me.chkItalic.Checked = mCurSection.Italic
        Me.chkUnderline.Checked = mCurSection.Underline1
        chkOverline.Checked = mCurSection.Overline
        Me.btnFontColor.BackColor = mCurSection.FriendlyColor
        Me.cmbAlign.SelectedItem = mCurSection.TextAlignment
        ' Cleared before the preview so that later user edits are stored again.
        bLoading = False
        Me.PreviewSettings()
    End Sub

    Private Sub btnFontColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFontColor.Click
        If Not mCurSection Is Nothing Then
            ' The dialog opens on the current color. Cancelling leaves the section unchanged.
            Me.ColorDialog1.Color = Me.btnFontColor.BackColor
            If ColorDialog1.ShowDialog = DialogResult.OK Then
                mCurSection.FriendlyColor = Me.ColorDialog1.Color
                Me.btnFontColor.BackColor = mCurSection.FriendlyColor
                Me.PreviewSettings()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Holds the edited settings, including any sections added during this session.
    ''' </summary>
    Public ReadOnly Property ReportFormatSettings() As ArrayList
        Get
            Return mArSections
        End Get
    End Property

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Setting DialogResult closes the dialog when it is shown modally and reports OK to the
        ' caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmReportCustomOptions_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Redraws the gradient background over the client area on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
