' Edits a TimeType in a dialog: the constructor copies its name, rate, description and billable
' flag into the controls, and Save & Exit writes them back and calls Save. On success the form
' closes with OK, and the caller reads the object through MaintStatus. Cancel closes without
' changing it.
Imports SharedObjects
Imports AlmeVo

Public Class frmMainTimeTypes

    Private mMainTimeType As TimeType

    Sub New(ByVal tt As TimeType)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = Favicon

        mMainTimeType = tt
        txtName.Text = tt.Name
        txtRate.Text = tt.Rate
        txtDescription.Text = tt.Description
        chkBillable.Checked = tt.Billable

    End Sub

    Private Sub btnSaveExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveExit.Click

        ' Snapshots the four values before editing so both failure paths can restore them.
        Dim lOldName = mMainTimeType.Name
        Dim lOldRate = mMainTimeType.Rate
        Dim lOldDescription = mMainTimeType.Description
        Dim lOldBillable = mMainTimeType.Billable

        Try

            ' These assignments change the caller's own TimeType; a failed Save puts the
            ' previous values back.
            mMainTimeType.Name = txtName.Text
            ' An exception from any of these assignments or from Save lands in the Catch, which
            ' restores the same four values.
            mMainTimeType.Rate = txtRate.Text
            mMainTimeType.Description = txtDescription.Text
            mMainTimeType.Billable = chkBillable.Checked

            Dim lstrError As String = ""
            ' Save reports failure by returning False and filling lstrError; the message is shown
            ' and the form stays open for correction.
            If Not mMainTimeType.Save(lstrError) Then
                mMainTimeType.Name = lOldName
                mMainTimeType.Rate = lOldRate
                mMainTimeType.Description = lOldDescription
                mMainTimeType.Billable = lOldBillable
                MsgBox(lstrError, vbInformation, gBrandName)
                Exit Sub
            End If

        Catch ex As Exception
            mMainTimeType.Name = lOldName
            mMainTimeType.Rate = lOldRate
            mMainTimeType.Description = lOldDescription
            mMainTimeType.Billable = lOldBillable
            MsgBox(ex.Message)
            Exit Sub
        End Try


        ' Reached only when Save succeeds; setting DialogResult closes a form shown modally.
        Me.DialogResult = DialogResult.OK
        Return

    End Sub

    Private Sub FrmMaintStatus_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e, ThemeTools.Functions.GradientTypes.Vertical737)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = DialogResult.Cancel
        Return

    End Sub

    Public ReadOnly Property MaintStatus() As TimeType
        Get
            Return mMainTimeType
        End Get
    End Property

End Class
