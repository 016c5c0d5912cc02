Imports System.Data.OleDb

''' <summary>
''' Asks the user for one template. LoadTemplates lists the templates of a type (those of one client
''' or group when an id is given); a caller may also fill cboTemplates itself. OK closes the dialog
''' only when a template is chosen; the caller reads cboTemplates.SelectedItem.
''' </summary>
Public Class frmSelectTemplate

    Public Sub New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub

    ''' <summary>
    ''' Lists the templates of the given type as Template items: all of them when id is 0, else those
    ''' of that client or group. A failed load shows the reason and leaves the list empty.
    ''' </summary>
    Public Sub LoadTemplates(ByVal id As Integer, ByVal templateType As Common_Objects.Template.TemplateTypes)
        cboTemplates.Items.Clear()
        Dim ds As New DataSet
        Dim erMsg As String = ""
        Dim loaded As Boolean
        If id = 0 Then
            Dim params() As OleDbParameter = {AlmeVo.BuildParam.BuildParam(OleDbType.Integer, CInt(templateType), "@TemplateType")}
            loaded = Globals.DT.ExecuteSPFill("LoadTemplates", params, "Templates", ds, erMsg)
        Else
            Dim params() As OleDbParameter = {AlmeVo.BuildParam.BuildParam(OleDbType.Integer, CInt(templateType), "@TemplateType"),
                                              AlmeVo.BuildParam.BuildParam(OleDbType.Integer, id, "@ClientID")}
            loaded = Globals.DT.ExecuteSPFill("LoadTemplatesForClient", params, "Templates", ds, erMsg)
        End If
        If Not loaded Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return
        End If
        For Each row As DataRow In ds.Tables("Templates").Rows
            cboTemplates.Items.Add(New Common_Objects.Template(row, SharedObjects.Globals.gUsr))
        Next
        If cboTemplates.Items.Count > 0 Then cboTemplates.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If cboTemplates.SelectedItem Is Nothing Then
            MsgBox("Please select a template.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return
        End If
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

End Class
