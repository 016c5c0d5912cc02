Imports System.Windows.Forms
Imports AlmeVo.Functions

Public Class frmChangeDisplayName

    Private mCurrentDisplayName As String = ""
    Private mNewDisplayName As String = ""

    Public ReadOnly Property CurrentDisplayName() As String
        Get
            Return mCurrentDisplayName
        End Get
    End Property
    Public ReadOnly Property NewDisplayName() As String
        Get
            Return mNewDisplayName
        End Get
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub

    Public Sub New(ByVal sCurrentDisplayName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        'Set variables.
        mCurrentDisplayName = sCurrentDisplayName
    End Sub

    Private Function ValidateForm(ByRef erMsg As String) As Boolean
        'Returns:	True if passes basic validation rules

        Try
            ' Only an empty box or a single space is rejected; two or more spaces still pass as a
            ' name.
            If ((txtNewDisplayName.Text = "") Or (txtNewDisplayName.Text = " ")) Then
                'Flag the error
                erMsg = "Please fill out a new Display Name."
                Return False
            End If
        Catch ex As Exception
            erMsg = ex.ToString()
            Return False
        End Try

        Return True
    End Function

    Private Sub frmChangeDisplayName_Load(sender As Object, e As EventArgs) Handles Me.Load

        'Populate the form from the variables.
        Me.lblDisplayName.Text = mCurrentDisplayName
        ' The box starts with the current name, so saving unedited returns it unchanged. After the
        ' parameterless New, both show "".
        Me.txtNewDisplayName.Text = mCurrentDisplayName
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        Dim sMsg As String = ""

        'First, lets validate the form.
        If Not ValidateForm(sMsg) Then
            'Didn't pass basic validation...display message and get out without saving.
            MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            ' DialogResult stays None here, so the dialog remains open for correction.
            Exit Sub
        End If

        'Second, assign the new display name to the variable.
        mNewDisplayName = Me.txtNewDisplayName.Text

        ' Setting DialogResult closes the modal dialog. Callers should read NewDisplayName only
        ' after OK, since it stays "" on Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
