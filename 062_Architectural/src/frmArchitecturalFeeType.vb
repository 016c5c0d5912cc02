''' <summary>
''' A dialog for editing the name of one architectural fee type and saving it. The constructor fills
''' the text box from the given record, or makes a new record when given Nothing. Typing enables
''' Save. Save trims the name, rejects a blank one, calls the record's Save, and returns OK only if
''' that succeeds. Callers read the record back through FeeType.
''' </summary>
Public Class frmArchitecturalFeeType
    Private mFeeType As ArcClasses.ArchitecturalFeeType

    Public Sub New(ByVal ft As ArcClasses.ArchitecturalFeeType)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mFeeType = ft
        If mFeeType Is Nothing Then
            mFeeType = New ArcClasses.ArchitecturalFeeType
        Else
            txtFeeName.Text = mFeeType.FeeTypeName
        End If
        ' Filling the text box above raises TextChanged, which enables Save, so it is disabled
        ' again here until the user edits.
        btnSave.Enabled = False
    End Sub


    Public Property FeeType() As ArcClasses.ArchitecturalFeeType
        Get
            Return mFeeType
        End Get
        Set(ByVal Value As ArcClasses.ArchitecturalFeeType)
            mFeeType = Value
        End Set
    End Property

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        mFeeType.FeeTypeName = txtFeeName.Text.Trim
        If txtFeeName.Text.Trim = "" Then
            MsgBox("You must enter a name for this Architectural Fee Type.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        Dim err As String = ""
        ' Save reports its failure reason through err, and the dialog stays open so the user can
        ' retry.
        If Not mFeeType.Save(err) Then
            err = "Architectural Fee Type failed for the following reason:" & ControlChars.CrLf & err
            MsgBox(err, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        Else
            ' Setting DialogResult closes a modal dialog and hands OK back to the caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub txtFeeName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFeeName.TextChanged
        btnSave.Enabled = True
    End Sub

    Private Sub frmArchitecturalFeeType_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e, 1)
    End Sub
End Class
