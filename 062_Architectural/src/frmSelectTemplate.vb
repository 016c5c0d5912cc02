' Fills a combo box with architectural templates returned by a stored procedure, headed by a
' placeholder. DialogResult is set to OK only when a real template is chosen.
Imports ControlsLib
Imports Common_Objects
Imports AlmeVo.xNullFunctions

Public Class frmSelectTemplate

#Region " Form Events "

    Private Sub frmSelectTemplate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Call LoadArchitecturalTemplates()

    End Sub

#End Region

#Region " Methods "

    Private Sub LoadArchitecturalTemplates()
        Dim objDS As New DataSet
        Dim strError As String = ""
        Dim strSQL As String = ""

        'Architectural Templates
        cboTemplates.Items.Clear()
        ' The placeholder holds value 0, which btnSelect_Click treats as no choice.
        cboTemplates.Items.Add(New ListItem("<select a template>", 0))
        strSQL = "EXEC ARC_LoadArchitecturalTemplates"
        If Globals.DT.SelectFill(strSQL, "AT", objDS, strError) Then
            For Each objRow As DataRow In objDS.Tables("AT").Rows
                ' Each row shows Name and holds TemplateID; a TemplateID of 0 or below is refused
                ' like the placeholder.
                Me.cboTemplates.Items.Add(New ListItem(sNull(objRow.Item("Name")), iNull(objRow.Item("TemplateID"))))
            Next
        Else
            MsgBox("Unable to load architectural templates." & vbCrLf & strError, MsgBoxStyle.Critical, "Load Error")
        End If
        ' Also runs after a load failure, so the placeholder is always selected at first.
        Me.cboTemplates.SelectedIndex = 0
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click

        ' The placeholder's value of 0 fails the check, so a warning is shown instead of OK.
        If Not cboTemplates.SelectedItem Is Nothing AndAlso DirectCast(cboTemplates.SelectedItem, ListItem).Value > 0 Then
            DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            MsgBox("You must first select a template.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
        End If

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

#End Region

    Private Sub frmSelectTemplate_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.PaintGradient(Me.ClientRectangle, e, ThemeTools.GradientTypes.Vertical_ToLowerRight)
    End Sub

End Class
