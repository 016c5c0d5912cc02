' A modal dialog for naming an architectural fee type. The constructor shows the given object's
' name, or creates a new object when passed Nothing. Save writes the trimmed name onto that object
' and persists it. The caller reads the object through FeeType after an OK result, and Close
' returns Cancel without saving.
Imports System.Windows.Forms
Imports ThemeTools.Functions
Imports AlmeVo.Globals
Imports SharedObjects.Globals

Public Class frmArchitecturalFeeType
    Private mFeeType As ArcClasses.ArchitecturalFeeType

    Public Sub New(ft As ArcClasses.ArchitecturalFeeType)
        InitializeComponent()
        Icon = Favicon

        mFeeType = ft
        If mFeeType Is Nothing Then
            mFeeType = New ArcClasses.ArchitecturalFeeType
        Else
            txtFeeName.Text = mFeeType.FeeTypeName
        End If
        ' Setting the text above raises TextChanged, which enables Save, so Save is disabled
        ' afterwards and stays off until the user edits the name.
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

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        If txtFeeName.Text.Trim = "" Then
            MsgBox("You must enter a name for this Architectural Fee Type.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If
        ' The new name is assigned before Save runs and remains on the object even when Save
        ' fails.
        mFeeType.FeeTypeName = txtFeeName.Text.Trim
        Dim e2 As String = ""
        If Not mFeeType.Save(e2) Then
            e2 = "Architectural Fee Type failed for the following reason:" & vbCrLf & e2
            MsgBox(e2, MsgBoxStyle.Exclamation, gBrandName)
        Else
            ' Setting DialogResult on a form shown modally closes it.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub txtFeeName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtFeeName.TextChanged
        btnSave.Enabled = True
    End Sub

    Private Sub frmArchitecturalFeeType_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintGradient(ClientRectangle, e, GradientTypes.Gradient3)
    End Sub
End Class
