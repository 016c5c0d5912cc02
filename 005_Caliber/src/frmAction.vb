' Implements a dialog that collects a follow-up action for one client: a follow-up date, an
' optional letter template and an optional fine. The caller constructs it with a starting date and
' client ID, shows it, and on an OK result reads the read-only properties. On load the template
' list is filled for that client. Picking a template pushes its defaults into the date and fine
' controls. Save copies the control values into the backing fields only when a letter or fine is
' chosen.
Imports System.ComponentModel
Imports AlmeVo

Public Class frmAction

    Private mFollowUpDate As Date = Nothing
    Private mClientID As Integer = 0
    Private mFineText As String = ""
    Private mSelectedTemplate As Common_Objects.Template = Nothing
    Private bSendLetter As Boolean = False
    Private bAssessFine As Boolean = False

    Public ReadOnly Property FollowUpDate As Date
        Get
            Return mFollowUpDate
        End Get
    End Property

    Public ReadOnly Property FineText As String
        Get
            Return mFineText
        End Get
    End Property

    Public ReadOnly Property SelectedTemplate As Common_Objects.Template
        Get
            Return mSelectedTemplate
        End Get
    End Property

    Public ReadOnly Property SendLetter As Boolean
        Get
            Return bSendLetter
        End Get
    End Property

    Public ReadOnly Property AssessFine As Boolean
        Get
            Return bAssessFine
        End Get
    End Property

    ''' <summary>
    ''' Only stores the arguments; the date reaches the picker in the Load handler, and the client
    ''' ID is used only when the template list is loaded.
    ''' </summary>
    Public Sub New(ByVal fDate As Date, ByVal iClientID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        mFollowUpDate = fDate
        mClientID = iClientID

    End Sub
    ''' <summary>
    ''' Returns False with erMsg describing the failure, either when SelectFill reports False or
    ''' when an exception is caught, so the caller can show the message.
    ''' </summary>
    Private Function LoadCBO(ByRef erMsg As String) As Boolean
        Try
            cboTemplates.Items.Clear()

            ' Asks for templates of every type that apply to mClientID, each value passed through
            ' iNull.
            Dim cmdstring As String = "EXEC [LoadTemplatesForClient] " & iNull(Common_Objects.Template.TemplateTypes.All) & ", " & iNull(mClientID)
            Dim ds As New DataSet

            If DT.SelectFill(cmdstring, "Templates", ds, erMsg) = False Then
                Return False
            End If

            ' Each row becomes a Template object, and the combo box holds the objects themselves
            ' so SelectedItem can be cast back later.
            For Each row As DataRow In ds.Tables("Templates").Rows
                cboTemplates.Items.Add(New Common_Objects.Template(row, SharedObjects.Globals.gUsr))
            Next

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    Private Sub frmAction_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        dpFollowUp.Value = mFollowUpDate

        Dim er As String = ""
        ' A load failure is only reported; the form still opens with an empty template list.
        If LoadCBO(er) = False Then
            MsgBox(er, vbExclamation, gBrandName)
        End If

    End Sub

    Private Sub cboTemplates_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboTemplates.SelectedIndexChanged
        Try
            If cboTemplates.SelectedItem IsNot Nothing Then
                Dim temp As Common_Objects.Template = cboTemplates.SelectedItem

                ' Follow-up date counts from today, not from the constructor date; for example, a
                ' DefaultFollowUpDays of 14 gives today plus 14 days.
                dpFollowUp.Value = Date.Today.AddDays(temp.DefaultFollowUpDays)

                If temp.DefaultAssessFine = True Then

                    chkAssess.Checked = True
                    ' Fine shown with two decimals, so a default amount of 25 appears as 25.00.
                    txtFine.Text = Format(temp.DefaultFineAmount, "0.00")

                Else

                    chkAssess.Checked = False
                    txtFine.Text = ""

                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub chkSendLetter_CheckedChanged(sender As Object, e As EventArgs) Handles chkSendLetter.CheckedChanged
        cboTemplates.Enabled = chkSendLetter.Checked
    End Sub

    ''' <summary>
    ''' Runs on both fine text edits and checkbox changes; the hint label appears only for non-empty
    ''' numeric fine text.
    ''' </summary>
    Private Sub chkAssess_CheckedChanged(sender As Object, e As EventArgs) Handles txtFine.TextChanged, chkAssess.CheckedChanged
        lblFine.Visible = False

        lblArrow.Visible = False
        If txtFine.Text <> "" And IsNumeric(txtFine.Text) = True Then
            lblFine.Visible = True
            lblArrow.Visible = True
            If chkAssess.Checked = True Then
                lblFine.Text = "use [Fine]"
            Else
                lblFine.Text = "use [PendingFineAmount]"
            End If
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' With neither box checked, Save closes the dialog as Cancel and none of the results are
        ' updated.
        If chkSendLetter.Checked Or chkAssess.Checked Then
            ' With no template selected, SelectedTemplate keeps its previous value, which starts
            ' as Nothing.
            If cboTemplates.SelectedItem IsNot Nothing Then
                mSelectedTemplate = cboTemplates.SelectedItem
            End If

            mFollowUpDate = dpFollowUp.Value

            ' A blank fine is treated as 0.00, so it passes the numeric check.
            If txtFine.Text = "" Then
                txtFine.Text = "0.00"
            End If

            If IsNumeric(txtFine.Text) = True Then
                mFineText = txtFine.Text
            Else
                MsgBox("Fine must be a numeric value.", vbExclamation, gBrandName)
                ' Returns without setting DialogResult, so the dialog stays open for correction.
                Exit Sub
            End If

            bAssessFine = chkAssess.Checked

            bSendLetter = chkSendLetter.Checked
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.Cancel
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmAction_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
