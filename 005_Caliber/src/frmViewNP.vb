''' <summary>
''' Shows the stages of one notification process for a single client in a grid, where the client's
''' follow-up days, fine amount and assess-fine values can be changed and saved. On load, the
''' client's stored overrides are read into arCSO and laid over each stage's defaults before the
''' rows are built. Each row's Tag holds its NotificationStage, so saving can recover the StageID
''' for that row. Editing a cell or resetting to the process defaults marks the form as changed and
''' enables Save, which writes every row back.
''' </summary>
Public Class frmViewNP
    Private curNP As Common_Objects.NotificationProcess = Nothing
    Private ClientID As Integer = 0
    ''' <summary>
    ''' ClientStageOverride objects for this client, cleared and refilled on each LoadStages and
    ''' matched to stages by StageID.
    ''' </summary>
    Private arCSO As New ArrayList
    Private State As AlmeVo.Enums.ObjectStates

#Region " New/Load "

    Public Sub New(ByRef np As Common_Objects.NotificationProcess, ByVal clntID As Integer)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        curNP = np
        ClientID = clntID

    End Sub

    Private Sub frmViewNP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not curNP Is Nothing Then
            lblNotificationProcess.Text = curNP.ProcessName
            LoadStages()
        Else
            lblNotificationProcess.Text = ""
        End If
        ' Set after LoadStages, so Save starts disabled even if building the rows raised the
        ' value-changed handler.
        btnSave.Enabled = False
    End Sub

#End Region

#Region " Privates "

    Private Sub LoadStages()
        Dim DT As New DataSet
        Dim ErrMsg As String = "", SQL As String = ""

        arCSO.Clear()
        SQL = "EXEC LoadClientStageOverrides " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True)
        Globals.DT.SelectFill(SQL, "OV", DT, ErrMsg)
        ' On a load error the message is shown and no rows are built, so the grid stays empty.
        If ErrMsg <> "" Then
            MsgBox(ErrMsg, MsgBoxStyle.Critical, "Error")
            Exit Sub
        End If
        For Each r As DataRow In DT.Tables("OV").Rows
            Dim cso As New ClientStageOverride

            cso.ClientID = ClientID
            cso.StageID = AlmeVo.xNullFunctions.iNull(r("StageID"), 0, True)
            cso.FollowUpDays = AlmeVo.xNullFunctions.iNull(r("FollowUpDays"), 0, True)
            cso.FineAmount = AlmeVo.xNullFunctions.sNull(r("FineAmount"), 0, True)
            cso.AssessFine = AlmeVo.xNullFunctions.bNull(r("AssessFine"), 0, True)
            arCSO.Add(cso)
        Next

        ' Stages are refreshed here, and btnReset reuses this list without reloading it.
        curNP.LoadStages()
        For Each stage As Common_Objects.NotificationStage In curNP.Stages
            Dim dgr As New ControlsLib.DJDataGridViewRow
            Dim fd As Integer = stage.FollowUpDays, fa As String = stage.FineAmount, af As Boolean = stage.AssessFine, sl As Boolean = stage.SendLetter

            ' The first override with a matching StageID wins, and stages without one keep their
            ' defaults. SendLetter and the template are never overridden.
            For Each s As ClientStageOverride In arCSO
                If stage.StageID = s.StageID Then
                    fd = s.FollowUpDays
                    fa = s.FineAmount
                    af = s.AssessFine
                    Exit For
                End If
            Next
            ' A fine amount may hold several values separated by semicolons. Each piece is
            ' formatted as currency on its own and the pieces are rejoined with "; ", so "5;10"
            ' becomes two formatted amounts with "; " between them.
            If fa.Contains(";") Then
                Dim paidAmount() As String = fa.Split(";"c)
                fa = ""
                For i As Integer = 0 To paidAmount.Length - 1
                    If i = 0 Then
                        fa &= Functions.FormatCurrency(paidAmount(i), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
                    Else
                        fa &= "; " & Functions.FormatCurrency(paidAmount(i), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
                    End If
                Next
            Else
                fa = Functions.FormatCurrency(fa, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            End If

            dgr.Tag = stage
            dgr.CreateCells(dgMain, sl, stage.TemplateName, fd, fa, af)

        Next

        dgMain.ClearSelection()
        dgMain.SetProperties()
    End Sub

#End Region

#Region " Events "

    ''' <summary>
    ''' Runs on every cell value change, not only when an edit ends. Any change marks the form as
    ''' changed and enables Save.
    ''' </summary>
    Private Sub dgMain_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellValueChanged
        Dim stage As Common_Objects.NotificationStage = dgMain.AllRows(e.RowIndex).Tag

        State = AlmeVo.Enums.ObjectStates.ModeEditwithchanges
        btnSave.Enabled = True
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim ErrMsg As String = "", SQL As String = ""

        ' Every row is written, not just the rows that changed. Rows saved before an error stay
        ' saved, and Save stays enabled after the error.
        For Each row As DataGridViewRow In dgMain.AllRows
            Dim stage As Common_Objects.NotificationStage = row.Tag

            SQL = "EXEC SaveClientStageOverrides " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(stage.StageID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(dgMain.GetCellValue(row, colNextActionDays.Index), 1, True) &
                  ", " & AlmeVo.xNullFunctions.sNull(dgMain.GetCellValue(row, colFineAmount.Index), 1, True) & ", " & AlmeVo.xNullFunctions.bNull(dgMain.GetCellValue(row, colAssessFine.Index), 1, True)
            Globals.DT.ExecuteSQL(SQL, ErrMsg, Nothing)
            If ErrMsg <> "" Then
                MsgBox(ErrMsg, MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If
        Next

        State = AlmeVo.Enums.ObjectStates.ModeEdit

        btnSave.Enabled = False
        MsgBox("Client Stage Override settings were saved.", MsgBoxStyle.Information, "Overrides Saved")
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Setting DialogResult closes the form when it is shown as a dialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Rebuilds the rows from the process defaults only, showing each stage's FineAmount as stored.
    ''' The client's stored overrides are replaced only when Save is then pressed.
    ''' </summary>
    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        If curNP Is Nothing Then Exit Sub
        dgMain.ClearDG()

        For Each stage As Common_Objects.NotificationStage In curNP.Stages
            Dim dgr As New ControlsLib.DJDataGridViewRow

            dgr.Tag = stage
            dgr.CreateCells(dgMain, stage.SendLetter, stage.TemplateName, stage.FollowUpDays, stage.FineAmount, stage.AssessFine)
        Next

        dgMain.ClearSelection()
        dgMain.SetProperties()

        State = AlmeVo.Enums.ObjectStates.ModeEditwithchanges
        btnSave.Enabled = True
    End Sub

    Private Sub frmViewNP_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Paints a gradient over the whole client area on each repaint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
#End Region

End Class
