' A modal dialog for naming an architectural type. The constructor shows an existing object's
' name, or creates a new object when given Nothing. Save validates the trimmed name, persists it
' and closes the dialog with OK. The caller reads ArcType afterwards, and Close returns Cancel
' without saving.
Imports System.Windows.Forms
Imports ThemeTools.Functions
Imports AlmeVo.Globals
Imports SharedObjects.Globals

Public Class frmArchitecturalType
    Private mArcType As ArcClasses.ArchitecturalType

    Public Sub New(at As ArcClasses.ArchitecturalType)
        InitializeComponent()
        Icon = Favicon

        mArcType = at
        If mArcType Is Nothing Then
            mArcType = New ArcClasses.ArchitecturalType
        Else
            txtTypeName.Text = mArcType.ArcTypeName
        End If
        ' This follows the text assignment because that assignment raises TextChanged, which would
        ' otherwise enable Save before any edit.
        btnSave.Enabled = False
    End Sub

    Public Property ArcType() As ArcClasses.ArchitecturalType
        Get
            Return mArcType
        End Get
        Set(ByVal Value As ArcClasses.ArchitecturalType)
            mArcType = Value
        End Set
    End Property

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        ' Whitespace-only input counts as empty, and the dialog stays open.
        If txtTypeName.Text.Trim = "" Then
            MsgBox("You must enter a name for this Architectural Type.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If
        Dim e2 As String = ""
        Dim oldName As String = mArcType.ArcTypeName
        mArcType.ArcTypeName = txtTypeName.Text.Trim
        If Not mArcType.Save(e2) Then
            ' Putting back the previous name leaves the object, which the caller may still hold,
            ' as it was before a failed Save; e2 carries the reason Save gave.
            mArcType.ArcTypeName = oldName
            e2 = "Architectural Type failed for the following reason:" & vbCrLf & e2
            MsgBox(e2, MsgBoxStyle.Exclamation, gBrandName)
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub txtTypeName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtTypeName.TextChanged
        btnSave.Enabled = True
    End Sub

    Private Sub frmArchitecturalType_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintGradient(ClientRectangle, e, GradientTypes.Gradient3)
    End Sub
End Class
