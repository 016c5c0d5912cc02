' Dialog that creates or renames a delinquency fee type: it loads the given object or a new one,
' enables Save on edits, and on Save stores the trimmed name and persists it, returning OK only
' when that succeeds. Callers read the object back through FeeType.
Imports SharedObjects

Public Class frmDelinquencyFeeType

    Private mFeeType As Common_Objects.DelinquencyFeeType

    Sub New(ByVal ft As Common_Objects.DelinquencyFeeType)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Globals.Favicon

        mFeeType = ft
        ' Nothing means a new fee type, leaving the name box unfilled.
        If mFeeType Is Nothing Then
            mFeeType = New Common_Objects.DelinquencyFeeType
        Else
            txtFeeName.Text = mFeeType.FeeTypeName
        End If

        ' Comes after the text is set, whose TextChanged enabled Save, so Save stays off until the
        ' user edits.
        btnSave.Enabled = False

    End Sub

    Property FeeType() As Common_Objects.DelinquencyFeeType
        Get
            Return Me.mFeeType
        End Get
        Set(ByVal value As Common_Objects.DelinquencyFeeType)
            Me.mFeeType = value
        End Set
    End Property

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        ' Whitespace-only names are rejected before the object changes.
        If txtFeeName.Text.Trim = "" Then
            MsgBox("You must enter a name for this Delinquency Fee Type.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' Save the fee type:
        Dim oldName As String = mFeeType.FeeTypeName
        mFeeType.FeeTypeName = txtFeeName.Text.Trim
        Dim msg As String = ""
        If Not mFeeType.Save(msg) Then
            msg = "Delinquency Fee Type failed for the following reason:" & vbCrLf & msg
            MsgBox(msg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            ' Restores the name so a failed save leaves the object unchanged; the dialog stays
            ' open.
            mFeeType.FeeTypeName = oldName
            Exit Sub
        End If

        DialogResult = DialogResult.OK

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        DialogResult = DialogResult.Cancel

    End Sub

    Private Sub txtFeeName_TextChanged(sender As Object, e As EventArgs) Handles txtFeeName.TextChanged

        btnSave.Enabled = True

    End Sub

    Private Sub frmDelinquencyFeeType_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.FormBackColor)
    End Sub

End Class
