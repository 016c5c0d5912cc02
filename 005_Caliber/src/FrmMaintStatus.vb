' Edits a single ProblemStatus in a dialog. The constructor lists four base types, preselects the
' one whose ID matches the object's BaseType, and shows its status text. On save, both values are
' written back onto that same object, its Save is called, and OK is returned only when saving
' succeeds.
Imports SharedObjects

Public Class FrmMaintStatus

    Private mMaintStat As ProblemStatus

    Sub New(ByVal ps As ProblemStatus)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Icon = Globals.Favicon

        mMaintStat = ps

        Me.cmbBaseTypes.Items.Add(New ComboObj(0, "Open"))
        Me.cmbBaseTypes.Items.Add(New ComboObj(1, "Closed"))
        Me.cmbBaseTypes.Items.Add(New ComboObj(2, "Monitored"))
        Me.cmbBaseTypes.Items.Add(New ComboObj(3, "Service Request"))

        ' If no ID matches the current BaseType, nothing is preselected.
        For Each c As ComboObj In Me.cmbBaseTypes.Items
            If c.ID = CInt(ps.BaseType) Then
                Me.cmbBaseTypes.SelectedItem = c
            End If
        Next

        Me.txtStatus.Text = ps.Status
    End Sub

    Private Sub btnSaveExit_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveExit.Click
        Try
            ' With no selection, the object's existing BaseType is kept.
            If Me.cmbBaseTypes.SelectedItem IsNot Nothing Then
                mMaintStat.BaseType = DirectCast(Me.cmbBaseTypes.SelectedItem, ComboObj).ID()
            End If
            mMaintStat.Status = Me.txtStatus.Text

            Dim em As String = ""
            ' If Save returns false, em's contents are shown and the dialog stays open, though the
            ' object already holds the edited values.
            If Not mMaintStat.Save(em) Then
                MsgBox(em, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub FrmMaintStatus_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Public ReadOnly Property MaintStatus() As ProblemStatus
        Get
            ' Returns the same instance passed to the constructor.
            Return mMaintStat
        End Get
    End Property
End Class
