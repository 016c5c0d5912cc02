' Edits one CCR record in a dialog and lets the user step through the rows of the calling form.
' The constructor stores the record, client ID, parent form and editable flag. Load then fills the
' four text fields, or creates a blank record when none was passed, and applies read-only mode.
' The arrow buttons call the parent late-bound, so it must expose GetSelectedRowIndex, RowCount,
' GetCCRAtIndex and SetSelectedRowToIndex. The bIsLoading flag keeps field fills done by code from
' enabling Save.
Imports Caliber.Common_Objects

Public Class frmCCR
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The record shown in the fields; arrow navigation replaces it and the CCR property returns
    ''' it, so callers read the last record displayed.
    ''' </summary>
    Private curCCR As CCR
    Private ClientID As Integer
    Private bIsReadOnly As Boolean = False
    Private bIsLoading As Boolean = False
    ''' <summary>
    ''' Typed as Object, so every call on it is resolved at run time.
    ''' </summary>
    Private mParentForm As Object
    Private bDisabled As Boolean = False

    Public ReadOnly Property CCR() As CCR
        Get
            Return curCCR
        End Get
    End Property

    Public Sub New(ByRef c As CCR, ByVal cID As Integer, ByRef pf As Object, ByVal bEditable As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        InitializeSpellChecker()

        curCCR = c
        ClientID = cID
        bIsReadOnly = Not bEditable

        mParentForm = pf
    End Sub

    Private Sub InitializeSpellChecker()
        Try
            Dim sDisable As String = ""
            ' Any non-empty setting value switches the spell checker to on-demand checking; a
            ' failed query leaves check-as-you-type on.
            DT.SelectScalarString("EXEC GetSettingValue 'DisableSpellCheckerDevExpress'", sDisable, "")
            If sDisable <> "" Then
                bDisabled = True
                spMain.CheckAsYouTypeOptions.CheckControlsInParentContainer = False
                spMain.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.OnDemand
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub EnableArrows()
        Try
            ' Both arrows start disabled so an exception from the late-bound parent calls leaves
            ' them off.
            btnLeft.Enabled = False
            btnRight.Enabled = False

            If curCCR.ClientID = 0 Then
                btnLeft.Enabled = False
                btnRight.Enabled = False
            Else
                ' For example, with the parent on row 0 of 3 rows, only the right arrow is
                ' enabled.
                btnLeft.Enabled = mParentForm.GetSelectedRowIndex > 0
                btnRight.Enabled = mParentForm.GetSelectedRowIndex < mParentForm.RowCount - 1
            End If

        Catch ex As Exception

        End Try

    End Sub
    Private Sub LoadCCR()
        With curCCR
            txtCode.Text = .Code
            txtPageNumber.Text = .PageNumber
            txtText.Text = .Text
            txtComment.Text = .Comment
        End With
    End Sub
    Private Sub frmCCR_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frmCCR_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        bIsLoading = True

        If curCCR Is Nothing Then
            curCCR = New CCR()
            Me.Text = "CC&R - New"
        Else
            Me.Text = "CC&R" & IIf(bIsReadOnly = True, " (READ-ONLY)", "")
            LoadCCR()
        End If

        'make the form read only
        txtCode.ReadOnly = bIsReadOnly
        txtPageNumber.ReadOnly = bIsReadOnly
        txtText.Enabled = Not bIsReadOnly
        txtComment.Enabled = Not bIsReadOnly

        EnableArrows()

        bIsLoading = False
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Only a trimmed code longer than 100 characters prompts; answering No returns before
        ' anything is written to the record.
        If txtCode.Text.Trim.Length > 100 Then
            If MsgBox("The code has a maximum length of 100 characters, if you continue the code will be shortened to 100 characters.  Do you wish to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        Dim s As String = ""

        With curCCR
            .ClientID = ClientID
            .Code = txtCode.Text
            .PageNumber = txtPageNumber.Text
            .Text = txtText.Text
            .Comment = txtComment.Text
            .Save(s)
        End With

        ' Setting DialogResult closes a form that was shown modally.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub txtCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCode.TextChanged, txtPageNumber.TextChanged, txtText.TextChanged, txtComment.TextChanged
        ' Shared by all four fields; fills done while bIsLoading is set do not enable Save.
        If bIsLoading = False Then btnSave.Enabled = True
    End Sub

    Private Sub btnLeft_Click(sender As Object, e As EventArgs) Handles btnLeft.Click

        ' Steps back one row: takes that row's record, moves the parent's selection, then reloads
        ' the fields with bIsLoading set, replacing any unsaved edits.
        Dim idx As Integer = mParentForm.GetSelectedRowIndex - 1

        Dim tmp As CCR = mParentForm.GetCCRAtIndex(idx)

        mParentForm.SetSelectedRowToIndex(idx)

        curCCR = tmp

        bIsLoading = True

        LoadCCR()

        bIsLoading = False

        EnableArrows()

    End Sub
    Private Sub btnRight_Click(sender As Object, e As EventArgs) Handles btnRight.Click

        ' Same sequence as the left arrow, one row forward; EnableArrows runs last so it sees the
        ' new selection.
        Dim idx As Integer = mParentForm.GetSelectedRowIndex + 1

        Dim tmp As CCR = mParentForm.GetCCRAtIndex(idx)

        mParentForm.SetSelectedRowToIndex(idx)

        curCCR = tmp

        bIsLoading = True

        LoadCCR()

        bIsLoading = False

        EnableArrows()

    End Sub

    Private Sub frmCCR_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
