''' <summary>
''' A dialog that lists one client's posting codes and returns the ID of the row the user picks. The
''' constructor fills the grid from the "PC" table and keeps each row's PostingCodeID in that row's
''' Tag. Save copies the selected row's Tag into PostingCodeID and sets DialogResult to OK. A
''' double-click does the same by clicking Save. Closing is cancelled until a selection has been
''' confirmed, so callers read PostingCodeID after the dialog returns.
''' </summary>
Public Class frmPCSelection

    Private mPostingCodeID As Integer = 0
    Private bValid As Boolean = False

    Public Sub New(prompt As String, clientID As Integer, dsPC As DataSet)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        btnSave.Enabled = True
        lblPrompt.Text = prompt

        dgMain.Rows.Clear()
        ' The client ID is joined into the Select filter text, so only rows whose ClientID matches
        ' are shown.
        For Each row As DataRow In dsPC.Tables("PC").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(clientID, 1, True))
            Dim dRow As New ControlsLib.DJDataGridViewRow
            Dim AddData As Object() = New ArrayList From {
                AlmeVo.xNullFunctions.sNull(row("PostingCode"), 0, True),
                AlmeVo.xNullFunctions.sNull(row("LineItemDescription"), 0, True),
                AlmeVo.xNullFunctions.sNull(row("LockboxCode"), 0, True)
            }.ToArray(GetType(Object))
            dRow.CreateCells(dgMain, AddData)
            ' The ID is held in Tag rather than a visible column, and Save reads it back from
            ' there.
            dRow.Tag = AlmeVo.xNullFunctions.iNull(row("PostingCodeID"), 0, True)
            dgMain.Rows.Add(dRow)
        Next

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If dgMain.SelectedRows.Count = 0 Then
            MsgBox("You must select an item before continuing.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        Else
            ' This is set before DialogResult because assigning DialogResult closes the form, and
            ' FormClosing rejects the close unless this flag is True.
            bValid = True
        End If
        mPostingCodeID = AlmeVo.xNullFunctions.iNull(dgMain.SelectedRows(0).Tag, 0, True)
        DialogResult = DialogResult.OK
    End Sub

    Public ReadOnly Property PostingCodeID() As Integer
        Get
            Return mPostingCodeID
        End Get
    End Property

    Private Sub frmPCSelection_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not bValid Then
            MsgBox("You must select an item before continuing.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            ' Cancelling here blocks every kind of close, including the title-bar button, until
            ' Save has succeeded.
            e.Cancel = True
            btnSave.Enabled = True
        End If
    End Sub

    Private Sub dgMain_DoubleClick(sender As Object, e As EventArgs) Handles dgMain.DoubleClick
        If dgMain.SelectedRows.Count > 0 Then
            Me.btnSave.PerformClick()
        End If
    End Sub

    Private Sub frmPCSelection_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
