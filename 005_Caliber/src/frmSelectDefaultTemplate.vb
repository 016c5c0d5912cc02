' Builds its controls in code and fills the template list while the constructor runs, so the list
' is ready before the dialog is shown. OK closes with DialogResult.OK only when a template is
' selected, and Cancel closes through its own DialogResult. After the dialog closes, the caller
' reads TemplateID, TemplateName and UseAsDefault, which come from the current combo selection and
' the checkbox.
Imports System.Data.OleDb

''' <summary>
''' Picks the maintenance letter template for the rows of the maintenance bulk print that have none
''' (frmDXMaintenanceViewer). The list is the current client's maintenance templates, its default
''' first selected. UseAsDefault asks the caller to save the choice as the default template.
''' </summary>
Public Class frmSelectDefaultTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' DropDownList lets the user choose only listed items, so SelectedItem is either one of the
    ''' Template objects added by LoadTemplates or Nothing.
    ''' </summary>
    Private ReadOnly cboTemplates As New ComboBox With {.Width = 320, .DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly chkUseAsDefault As New CheckBox With {.Text = "Use this template as the default", .AutoSize = True}
    Friend WithEvents btnOK As New Button With {.Text = "OK"}
    ''' <summary>
    ''' Cancel carries DialogResult.Cancel, so it closes the dialog without a handler. btnOK has no
    ''' DialogResult, so its Click handler decides whether the dialog closes.
    ''' </summary>
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Select Default Template"
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink
        StartPosition = FormStartPosition.CenterParent
        FormBorderStyle = FormBorderStyle.FixedDialog
        Icon = SharedObjects.Globals.Favicon
        Dim grid As New TableLayoutPanel With {.ColumnCount = 1, .AutoSize = True, .Dock = DockStyle.Fill, .Padding = New Padding(8)}
        grid.Controls.Add(New Label With {.Text = "Some items have no template. Choose the template to use for them:", .AutoSize = True})
        grid.Controls.Add(cboTemplates)
        grid.Controls.Add(chkUseAsDefault)
        Dim bottom As New FlowLayoutPanel With {.AutoSize = True, .FlowDirection = FlowDirection.RightToLeft, .Dock = DockStyle.Fill}
        bottom.Controls.AddRange(New Control() {btnCancel, btnOK})
        grid.Controls.Add(bottom)
        Controls.Add(grid)
        AcceptButton = btnOK
        CancelButton = btnCancel
        ' Because this runs in the constructor, a failed load shows its message before the dialog
        ' appears and leaves the list empty.
        LoadTemplates()
    End Sub

    ''' <summary>The maintenance templates (type 1) of the current client, as the problem form lists them.</summary>
    Private Sub LoadTemplates()
        Dim ds As New DataSet
        Dim errStr As String = ""
        ' With no current client, 0 is passed as @ClientID.
        Dim clientID As Integer = If(Globals.gCore.CurrentClient Is Nothing, 0, Globals.gCore.CurrentClient.ClientID)
        Dim params As OleDbParameter() = {
            BuildParam.BuildParam(OleDbType.Integer, 1, "@TemplateType", ParameterDirection.Input, 0),
            BuildParam.BuildParam(OleDbType.Integer, clientID, "@ClientID", ParameterDirection.Input, 0)}
        ' On failure, errStr holds the message that is shown. The list stays empty, so OK will
        ' then refuse to close the dialog.
        If Not Globals.DT.ExecuteSPFill("[LoadTemplatesForClient]", params, "Tmp", ds, errStr) Then
            MsgBox(errStr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return
        End If
        Dim defaultTmp As Template = Nothing
        For Each row As DataRow In ds.Tables("Tmp").Rows
            Dim t As New Template(row, SharedObjects.Globals.gUsr)
            ' The item whose TemplateID equals the row's DefaultTemplate value is remembered for
            ' preselection. If several rows match, the last one wins.
            If xNullFunctions.iNull(row("DefaultTemplate"), 0, True) = t.TemplateID Then defaultTmp = t
            cboTemplates.Items.Add(t)
        Next
        If defaultTmp IsNot Nothing Then
            cboTemplates.SelectedItem = defaultTmp
        ElseIf cboTemplates.Items.Count > 0 Then
            cboTemplates.SelectedIndex = 0
        End If
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Leaving DialogResult at None keeps the form open until a template is chosen.
        If cboTemplates.SelectedItem Is Nothing Then
            MsgBox("Choose a template.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return
        End If
        DialogResult = DialogResult.OK
    End Sub

    Public ReadOnly Property TemplateID As Integer
        Get
            Dim t As Template = TryCast(cboTemplates.SelectedItem, Template)
            ' Returns 0 when nothing is selected, for example when the dialog closed through
            ' Cancel.
            Return If(t Is Nothing, 0, t.TemplateID)
        End Get
    End Property

    Public ReadOnly Property TemplateName As String
        Get
            Dim t As Template = TryCast(cboTemplates.SelectedItem, Template)
            Return If(t Is Nothing, "", t.Name)
        End Get
    End Property

    ''' <summary>
    ''' Reports only the checkbox state; the dialog itself saves nothing.
    ''' </summary>
    Public ReadOnly Property UseAsDefault As Boolean
        Get
            Return chkUseAsDefault.Checked
        End Get
    End Property
End Class
