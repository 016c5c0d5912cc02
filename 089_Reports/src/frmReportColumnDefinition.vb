' Edits the formatting of one report column's header, data and totals sections and shows a live
' HTML preview. The constructor copies the column's existing section settings into a working list.
' Choosing a section finds or creates its setting and loads it into the controls under a loading
' flag. After that, each control change writes back into that setting and redraws the preview. The
' caller reads DisplayName and ReportColumnSettings once Save or Cancel sets DialogResult.
Imports AlmeVo
Imports SharedObjects
Imports CommonObjects.SecurityFunctions
Public Class frmReportColumnDefinition
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Declarations"
    Private mReportType As AlmeVo.Enums.ReportTypes
    ''' <summary>
    ''' Working list of section settings, returned as is by ReportColumnSettings; a section chosen
    ''' for the first time with no stored setting gets a new setting appended here.
    ''' </summary>
    Private mArSections As New ArrayList
    ''' <summary>
    ''' Setting bound to the style controls; stays Nothing until a section is selected.
    ''' </summary>
    Private mCurSection As ReportColumnSetting = Nothing
    ''' <summary>
    ''' While True, SomethingChanged ignores control events, so loading one section's values does
    ''' not write the previous section's leftover checkbox or combo values into it.
    ''' </summary>
    Private bLoading As Boolean = False
#End Region
#Region "Constructors"
    Public Sub New(ByVal urd As UserReportDefinition.URDCol)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Keeps the style controls disabled until the Load handler selects the first section.
        EnableForm(False)
        mURD = urd
        txtColumnName.Text = urd.ColumnName
        txtDisplayName.Text = urd.DisplayName
        'Load retrieved settings
        For Each rep As ReportColumnSetting In mURD.ReportColumnSettings
            mArSections.Add(rep)
        Next
    End Sub
#End Region
#Region "Properties"
    Public ReadOnly Property DisplayName As String
        Get
            Return txtDisplayName.Text.Trim
        End Get
    End Property
    Public ReadOnly Property ReportColumnSettings As ArrayList
        Get
            Return mArSections
        End Get
    End Property
#End Region
#Region "Functions & Subs"
    ''' <summary>
    ''' Builds one inline CSS rule for table cells from the current setting and renders two sample
    ''' rows; with no section selected the preview is left unchanged.
    ''' </summary>
    Private Sub PreviewSettings()
        If mCurSection Is Nothing Then Return
        Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
        sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml""><head><title></title></head><body>")
        sb.Append("<style type=""text/css"">")
        sb.Append("table.bodyStyle {")
        sb.Append(ControlChars.NewLine)
        sb.Append("background-color: white;")
        sb.Append(ControlChars.NewLine)
        sb.Append("cellpadding:0;cellspacing:0;")
        sb.Append("}")
        sb.Append(ControlChars.NewLine)
        sb.Append("table.bodyStyle td {")
        sb.Append(ControlChars.NewLine)
        sb.Append("font-family:")
        sb.Append(mCurSection.FontName)
        sb.Append(" ;font-size:")
        ' A size of 10 becomes "font-size:10pt;".
        sb.Append(mCurSection.FontSize.ToString)
        sb.Append("pt; ")
        sb.Append("color:")
        sb.Append(mCurSection.FontColor)
        sb.Append(";")
        sb.Append(IIf(mCurSection.Bold, "font-weight:bold;", ""))
        sb.Append(IIf(mCurSection.Italic, "font-style:italic;", ""))
        ' Both flags write text-decoration; when both are set the later declaration names both,
        ' so the preview shows underline and overline.
        sb.Append(IIf(mCurSection.Underline1, "text-decoration:underline;", ""))
        sb.Append(mCurSection.OverlineStyle)
        sb.Append("text-align:")
        sb.Append(mCurSection.TextAlignment)
        sb.Append(";")
        ' Excel-specific property that marks cell content as text; browsers ignore it.
        sb.Append("mso-number-format:\@;")
        sb.Append(ControlChars.NewLine)
        sb.Append("cellpadding:0;cellspacing:0;")
        sb.Append("</style>")
        sb.Append(ControlChars.NewLine)
        sb.Append("<table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
        sb.Append("<tr><td>Sample Data</td></tr>")
        sb.Append("<tr><td align=""right"">$129.36</td></tr>")
        sb.Append("</table></body></html>")
        ' Assigning DocumentText replaces the whole page, so each call redraws from scratch.
        wbPreview.DocumentText = sb.ToString
    End Sub
    Private Sub SomethingChanged()
        ' With no font or alignment selected, the stored value is kept. Any exception ends the
        ' update with a message; fields already assigned keep their new values and no preview is drawn.
        Try
            If bLoading Then Exit Sub
            If mCurSection IsNot Nothing Then
                If cmbFonts.SelectedItem IsNot Nothing Then mCurSection.FontName = cmbFonts.SelectedItem.ToString
                ' CInt rounds the decimal spinner value half to even, so 10.5 is stored as 10.
                mCurSection.FontSize = CInt(nudFontSize.Value)
                mCurSection.Bold = chkBold.Checked
                mCurSection.Italic = chkItalic.Checked
                mCurSection.Underline1 = chkUnderline.Checked
                mCurSection.Overline = chkOverline.Checked
                If cmbAlign.SelectedItem IsNot Nothing Then mCurSection.TextAlignment = cmbAlign.SelectedItem.ToString
            End If
            ' Runs even with no section, where PreviewSettings returns at once.
            PreviewSettings()
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    Private Sub EnableForm(ByVal bEnabled As Boolean)
        chkBold.Enabled = bEnabled
        chkItalic.Enabled = bEnabled
        chkUnderline.Enabled = bEnabled
        nudFontSize.Enabled = bEnabled
        btnFontColor.Enabled = bEnabled
        cmbFonts.Enabled = bEnabled
    End Sub
    ''' <summary>
    ''' Requires mCurSection to be set; callers only reach here after the selection handler assigns
    ''' it.
    ''' </summary>
    Private Sub LoadCurrentSettings()
        bLoading = True
        nudFontSize.Value = mCurSection.FontSize
        cmbFonts.SelectedItem = mCurSection.FontName
        chkBold.Checked = mCurSection.Bold
        chkItalic.Checked = mCurSection.Italic
        chkUnderline.Checked = mCurSection.Underline1
        chkOverline.Checked = mCurSection.Overline
        btnFontColor.BackColor = mCurSection.FriendlyColor
        cmbAlign.SelectedItem = mCurSection.TextAlignment
        ' Cleared before the preview so that later user edits are written back again.
        bLoading = False
        PreviewSettings()
    End Sub
    ''' <summary>
    ''' The chosen text is stored verbatim as TextAlignment and placed directly into the CSS rule.
    ''' </summary>
    Private Sub LoadAlignments(cbo As ControlsLib.BMComboBox)
        cbo.Items.Add("Column Default")
        cbo.Items.Add("left")
        cbo.Items.Add("right")
        cbo.Items.Add("center")
    End Sub
#End Region
#Region "Form Events"
    Private Sub frmReportColumnDefinition_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Globals.LoadFonts(cmbFonts)
        LoadAlignments(cmbAlign)
        ' These IDs are cast to ReportSectionTypes when selected, so they must match that enum's
        ' values.
        lstSections.Items.Add(New ComboObj(1, "Column Header"))
        lstSections.Items.Add(New ComboObj(2, "Column Data"))
        lstSections.Items.Add(New ComboObj(3, "Column Totals"))
        If lstSections.Items.Count > 0 Then
            ' Setting the index raises SelectedIndexChanged, which enables the controls and loads
            ' the header section.
            lstSections.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' One handler for every style control, so each edit rewrites all fields of the current
    ''' setting.
    ''' </summary>
    Private Sub chkBold_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkBold.CheckedChanged, chkItalic.CheckedChanged, nudFontSize.ValueChanged, chkUnderline.CheckedChanged, cmbFonts.SelectedValueChanged, chkOverline.CheckedChanged, cmbAlign.SelectedIndexChanged
        SomethingChanged()
    End Sub
    Private Sub lstSections_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstSections.SelectedIndexChanged
        If lstSections.SelectedItem IsNot Nothing Then
            EnableForm(True)
            Dim st As ReportColumnSetting.ReportSectionTypes = CType(DirectCast(lstSections.SelectedItem, SharedObjects.ComboObj).ID, ReportColumnSetting.ReportSectionTypes)
            Dim bFound As Boolean = False
            ' The loop does not stop at a match, so the last matching setting wins.
            For Each rep As ReportColumnSetting In mArSections
                If rep.ReportSectionType = st Then
                    mCurSection = rep
                    bFound = True
                End If
            Next
            If bFound = False Then
                mCurSection = New ReportColumnSetting(st)
                mArSections.Add(mCurSection)
            End If
            LoadCurrentSettings()
        Else
            ' With nothing selected the controls stay enabled, but edits are not stored and the
            ' preview is not redrawn.
            EnableForm(True)
            mCurSection = Nothing
        End If
    End Sub
    Private Sub btnFontColor_Click(sender As System.Object, e As System.EventArgs) Handles btnFontColor.Click
        If mCurSection IsNot Nothing Then
            ' Seeds the dialog with the color shown on the button; the setting changes only when
            ' the dialog returns OK.
            Me.ColorDialog1.Color = btnFontColor.BackColor
            If Me.ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                mCurSection.FriendlyColor = Me.ColorDialog1.Color
                ' Reads the color back from the setting, so the button shows what the setting
                ' actually holds.
                btnFontColor.BackColor = mCurSection.FriendlyColor
                PreviewSettings()
            End If

        End If
    End Sub
    ''' <summary>
    ''' Setting DialogResult closes the modal form; edits were already written into the setting
    ''' objects as they happened.
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' Cancel only sets the result; edits already written into the setting objects are not
        ' undone.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
#End Region
    ''' <summary>
    ''' Column definition given to the constructor; it supplies the names and the initial section
    ''' settings.
    ''' </summary>
    Private mURD As UserReportDefinition.URDCol

    Private Sub frmReportColumnDefinition_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Redraws the gradient background over the client area on each paint.
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub
End Class
