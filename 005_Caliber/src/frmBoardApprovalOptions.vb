' Dialog for choosing either a client board member or a management company override. The
' constructor stores the client ID and arc-only flag and then fills the board combo from the
' LoadArcClientContacts procedure. Next closes with Retry, Done closes with OK and Cancel closes
' with Cancel. Once the dialog closes, the caller reads BoardID and BoardName, which both depend
' on rgType.
Imports System.Data.OleDb
Imports AlmeVo
Imports SharedObjects

Public Class frmBoardApprovalOptions
    Private mClientID As Integer = 0
    Private mArcOnly As Boolean = False


    Sub New(ByVal clientid As Integer, ByVal arconly As Boolean, ByVal shownext As Boolean)
        InitializeComponent()
        Me.Icon = Globals.Favicon

        mClientID = clientid
        mArcOnly = arconly
        ' The caller decides whether the Next button is offered.
        btnNext.Visible = shownext

        ' This must run after both fields are set, because it copies them into the procedure
        ' parameters.
        LoadBoardMembers()

    End Sub
    Private Sub LoadBoardMembers()
        Try
            Dim sql As String = ""
            Dim prms As OleDbParameter() = New ArrayList From
            {AlmeVo.BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID"),
            AlmeVo.BuildParam.BuildParam(OleDbType.Boolean, mArcOnly, "@ArcOnly")
            }.ToArray(GetType(OleDbParameter))

            Dim msg As String = ""
            Dim dsC As New DataSet
            ' On failure the message is shown and Exit Try skips the loop, so the combo stays
            ' empty.
            If Globals.DT.ExecuteSPFill("[LoadArcClientContacts]", prms, "CC", dsC, msg) = False Then
                MsgBox(msg, MsgBoxStyle.Information, Globals.gBrandName)
                Exit Try
            End If

            For Each drC As DataRow In dsC.Tables("CC").Rows
                ' Each row becomes a ComboObj, and BoardID and BoardName later read its ID and
                ' text back.
                cmbBoard.Items.Add(New ComboObj(xNullFunctions.iNull(drC("ClientContactID")), xNullFunctions.sNull(drC("ContactName"))))
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, Globals.gBrandName)
        End Try

    End Sub

    Public ReadOnly Property BoardID As Integer
        Get
            ' When index 0 is chosen, a selected item is needed or the cast yields Nothing. The
            ' Next and Done handlers refuse to close until one is chosen.
            If rgType.SelectedIndex = 0 Then
                Return CType(cmbBoard.SelectedItem, ComboObj).ID
            Else
                ' -1 marks the override choice, not a contact ID.
                Return -1
            End If
        End Get
    End Property
    Public ReadOnly Property BoardName As String
        Get
            If rgType.SelectedIndex = 0 Then
                Return CType(cmbBoard.SelectedItem, ComboObj).ToString
            Else
                Return "Mgmt Co Override"
            End If
        End Get
    End Property
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnNext.Click

        If rgType.SelectedIndex = 0 Then
            If cmbBoard.SelectedItem Is Nothing Then
                MsgBox("You must select a board member before proceeding.", MsgBoxStyle.Information, Globals.gBrandName)
                Exit Sub
            End If
        End If

        ' Retry lets the caller tell Next apart from Done, which returns OK.
        Me.DialogResult = DialogResult.Retry
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnDone_Click(sender As Object, e As EventArgs) Handles btnDone.Click


        If rgType.SelectedIndex = 0 Then
            If cmbBoard.SelectedItem Is Nothing Then
                MsgBox("You must select a board member before proceeding.", MsgBoxStyle.Information, Globals.gBrandName)
                Exit Sub
            End If
        End If

        Me.DialogResult = DialogResult.OK
    End Sub
End Class
