' Dialog for editing a file-name template and previewing it, where bracketed tokens such as
' [MGMTCO], [YYYY] or [HH] are replaced with the management company name and the current date and
' time. Clicking one of the token labels inserts that label's text at the caret in the template
' box. Each edit to the box rebuilds the preview through BuildFileName. The caller reads the
' trimmed template, not the expanded name, through FileName after the dialog returns OK.
Imports AlmeVo.xNullFunctions

Public Class frmNamingConventionHelp


    Public Sub New(ByVal FileNameSTR As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        ' Add any initialization after the InitializeComponent() call.

        lblFileNameOutput.Text = ""
        ' Expands the fixed sample template into its own label. Assigning txtFileName afterwards
        ' raises TextChanged, which fills the live preview.
        BuildFileName(lblInput.Text, lblOutput)
        txtFileName.Text = FileNameSTR
    End Sub

    Private Sub Label6_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label6.Click, Label10.Click, Label11.Click, Label12.Click, Label13.Click, Label14.Click, Label17.Click, Label19.Click, Label21.Click, Label23.Click, Label2.Click
        If TypeOf (sender) Is Label Then
            Dim BeforeSTR As String
            Dim AfterSTR As String
            Dim MidPoint As Integer

            ' Splits the text at the caret and inserts the label's text there, then places the
            ' caret just after it. For example, with "ab", caret at 1 and label "[D]", the result
            ' is "a[D]b" with the caret at 4.
            MidPoint = txtFileName.SelectionStart
            BeforeSTR = txtFileName.Text.Substring(0, txtFileName.SelectionStart)
            AfterSTR = txtFileName.Text.Substring(txtFileName.SelectionStart, txtFileName.Text.Length - txtFileName.SelectionStart)
            Dim totSTR As Integer = CType(sender, Label).Text.Length

            txtFileName.Text = BeforeSTR & CType(sender, Label).Text & AfterSTR
            txtFileName.SelectionStart = MidPoint + totSTR
            txtFileName.SelectionLength = 0
        End If
    End Sub

    Private Sub txtFileName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFileName.TextChanged
        BuildFileName(txtFileName.Text.Trim, lblFileNameOutput)
    End Sub

    Private Sub BuildFileName(ByVal inputSTR As String, ByRef lblOUT As Label)
        ' The company name is loaded from the database only while the shared value is still empty,
        ' so later previews reuse it.
        If gMgmtCoName = "" Then
            Dim SQLSTR As String = "SELECT Name from MgmtCoSettings"
            DT.SelectScalarString(SQLSTR, gMgmtCoName, "")
        End If

        Dim NewFileName As String = ""
        Dim v As DateTime = Now
        NewFileName = inputSTR
        ' No token is a substring of another (for example "[MM]" does not contain "[M]"), so the
        ' replacement order does not change the result. With month 3, "[M]" becomes "3".
        NewFileName = NewFileName.Replace("[MGMTCO]", gMgmtCoName.Replace(" ", "_")) _
             .Replace("[D]", v.Day) _
             .Replace("[DD]", Ensure2Digits(v.Day)) _
             .Replace("[M]", v.Month) _
             .Replace("[MM]", Ensure2Digits(v.Month)) _
             .Replace("[YY]", Ensure2DigitYear(v.Year)) _
             .Replace("[YYYY]", v.Year) _
             .Replace("[H]", v.Hour) _
             .Replace("[HH]", Ensure2Digits(v.Hour)) _
             .Replace("[MIN]", v.Minute) _
             .Replace("[M2]", Ensure2Digits(v.Minute))

        lblOUT.Text = NewFileName

    End Sub

    Public ReadOnly Property FileName() As String
        Get
            ' Returns the template with its tokens intact; expansion happens only in the preview.
            Return txtFileName.Text.Trim
        End Get
    End Property

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Setting DialogResult closes a modally shown form and hands this value to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub Label6_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label6.MouseEnter, Label10.MouseEnter, Label11.MouseEnter, Label12.MouseEnter, Label13.MouseEnter, Label14.MouseEnter, Label17.MouseEnter, Label19.MouseEnter, Label21.MouseEnter, Label23.MouseEnter, Label2.MouseEnter
        ' Shared by all token labels, so they show a hand cursor as clickable items.
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub Label6_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label6.MouseLeave, Label10.MouseLeave, Label11.MouseLeave, Label12.MouseLeave, Label13.MouseLeave, Label14.MouseLeave, Label17.MouseLeave, Label19.MouseLeave, Label21.MouseLeave, Label23.MouseLeave, Label2.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub frmNamingConventionHelp_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
