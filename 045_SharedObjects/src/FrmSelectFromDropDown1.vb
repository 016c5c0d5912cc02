' A modal pick-one dialog. The caller passes ComboObj items plus title and label text, shows the
' form, and reads the choice through SelectedObject or SelectedID after an OK result.
Imports ControlsLib

Public Class FrmSelectFromDropDown1

    Public Sub New(ByVal arComboObjItems As ArrayList, FormTitle As String, LabelText As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Globals.Favicon

        Me.StartPosition = FormStartPosition.CenterParent
        Label1.Text = LabelText
        Me.Text = FormTitle
        ' Each element must be a ComboObj, since the typed loop variable casts every item and any
        ' other type throws here.
        For Each obj As ComboObj In arComboObjItems
            cmbItems.Items.Add(obj)
        Next

    End Sub
    Private Sub FrmSelectFromDropDown1_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
    Public ReadOnly Property SelectedObject As ComboObj
        Get
            Return CType(cmbItems.SelectedItem, ComboObj)
        End Get
    End Property
    ''' <summary>
    ''' Read this only after an OK result: with no selection the cast gives Nothing and reading ID
    ''' fails.
    ''' </summary>
    Public ReadOnly Property SelectedID As Integer
        Get
            Return CType(cmbItems.SelectedItem, ComboObj).ID
        End Get
    End Property

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        If cmbItems.SelectedItem Is Nothing Then
            MsgBox("You must select an item before proceeding.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            ' Returning without setting DialogResult keeps the dialog open, so the user can still
            ' choose.
            Exit Sub
        End If
        ' Setting DialogResult on a modal form closes it and returns this value to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
