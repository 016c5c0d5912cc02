' Modal dialog that edits a process name and description, filled from an optional DataRow, and
' lets the user clear the stored last-run value. Load copies the row's columns into the controls
' and the last-run field. Save and Cancel set DialogResult, which closes the dialog. The caller
' then reads ProcessName, Description and LastRun. The row itself is never written back.
Imports SharedObjects
Imports AlmeVo.xNullFunctions
Public Class frmEditInterestRunProcess

    ''' <summary>
    ''' Nothing means a new entry: the fields stay empty and LastRun stays Nothing rather than "".
    ''' </summary>
    Dim mRow As DataRow
    Sub New(ByVal row As DataRow)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.Icon = Globals.Favicon
        mRow = row
    End Sub
    Public ReadOnly Property ProcessName As String
        Get
            Return txtProcessName.Text
        End Get
    End Property
    Public ReadOnly Property Description As String
        Get
            Return txtDescription.Text
        End Get
    End Property

    Dim mLastRun As String
    Public ReadOnly Property LastRun As String
        Get
            Return mLastRun
        End Get
    End Property

    Private Sub frmEditInterestRunProcess_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If mRow IsNot Nothing Then
            txtProcessName.Text = sNull(mRow("ProcessName"), 0, True)
            txtDescription.Text = sNull(mRow("Description"), 0, True)
            mLastRun = sNull(mRow("Last Run"), 0, True)
            ' Keeps only values that parse as dates. Anything else becomes "", and the clear
            ' button stays hidden unless there is a date to clear.
            If IsDate(mLastRun) Then
                btnClearLastRun.Visible = True
            Else
                mLastRun = ""
            End If
        End If
    End Sub

    Private Sub btnClearLastRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearLastRun.Click
        ' Only changes the value returned through LastRun; the row still holds its original value.
        mLastRun = ""
        btnClearLastRun.Visible = False
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Trimming rejects a name made only of spaces. Exiting without setting DialogResult keeps
        ' the dialog open.
        If txtProcessName.Text.Trim = "" Then
            MsgBox("You must first provide a Process Name.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtProcessName.Focus()
            Exit Sub
        End If
        ' Setting DialogResult on a modal form closes it and returns OK to ShowDialog.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
