' Dialog that assigns one posting code to a client's architectural fee type. The constructor
' stores the fee type, client and current posting code, fills the combo box from the
' LoadPostingCodes procedure and preselects the matching entry. Save removes the existing link for
' that client and fee type, then inserts one for the chosen code in a single ExecuteMultiple
' batch. It then closes the dialog with OK, and callers read AssignedPC for the saved code.
Imports CaliberData

Public Class frmConfigureClientArchFeeTypes

    Private mFeeTypeID As Integer = 0
    Private mClientID As Integer = 0
    Private mPostingCodeID As Integer = 0

    ''' <summary>
    ''' Set while the constructor fills the combo box so that the programmatic preselection does not
    ''' enable the Save button.
    ''' </summary>
    Private mbLoading As Boolean = False

    Public Sub New(ByVal FeeTypeName As String, ByVal iFeeTypeID As Integer, ByVal iClientID As Integer, ByVal iPostingCodeID As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mbLoading = True
        mFeeTypeID = iFeeTypeID
        mClientID = iClientID
        mPostingCodeID = iPostingCodeID
        Me.lblProcessName.Text = FeeTypeName
        Me.LoadPostingCodes()
        mbLoading = False
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub LoadPostingCodes()
        Try
            Dim ds As New DataSet
            Dim sm As String = ""
            Dim sql As String = ""
            sql = "EXEC [LoadPostingCodes] " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True)
            If Not Globals.DT.SelectFill(sql, "PC", ds, sm) Then
                MsgBox(sm, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            Dim clsSel As PostingCode = Nothing
            For Each row As DataRow In ds.Tables("PC").Rows
                Dim cls As New PostingCode(row)
                Me.cmbPostingCodes.Items.Add(cls)
                ' If no row matches the current ID, nothing is preselected and the user must pick
                ' a code before saving.
                If cls.ID = Me.mPostingCodeID Then clsSel = cls
            Next

            If clsSel IsNot Nothing Then
                Me.cmbPostingCodes.SelectedItem = clsSel
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the code passed to the constructor, or the one chosen in the latest Save attempt.
    ''' </summary>
    Public ReadOnly Property AssignedPC As Integer
        Get
            Return mPostingCodeID
        End Get
    End Property

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        If Me.cmbPostingCodes.SelectedItem Is Nothing Then
            MsgBox("You have not selected a posting code for this fee type, item cannot be saved.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        Dim qries As New ArrayList
        ' The delete must run before the insert in the same batch so the pair ends up with only
        ' the newly chosen link.
        qries.Add("DELETE FROM LinkClientPCtoArchitecturalFeeType WHERE ClientID = " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True) & " AND FeeTypeID = " & AlmeVo.xNullFunctions.iNull(mFeeTypeID, 1, True))
        ' Assigned before the batch runs, so AssignedPC already holds the selection even if the
        ' execute below fails.
        mPostingCodeID = CInt(AlmeVo.xNullFunctions.iNull(DirectCast(Me.cmbPostingCodes.SelectedItem, PostingCode).ID, 0, True))
        qries.Add("INSERT INTO LinkClientPCtoArchitecturalFeeType (FeeTypeID,ClientID,PostingCodeID) VALUES (" & AlmeVo.xNullFunctions.iNull(mFeeTypeID, 1, True) & "," & AlmeVo.xNullFunctions.iNull(mClientID, 1, True) & "," & AlmeVo.xNullFunctions.iNull(mPostingCodeID, 1, True) & ")")

        Dim sm As String = ""
        If Not Globals.DT.ExecuteMultiple(qries, sm) Then
            MsgBox(sm, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' Setting DialogResult closes the modal form, while the error path above leaves it open
        ' for a retry.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmbPostingCodes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPostingCodes.SelectedIndexChanged
        ' Only a selection change made after construction enables Save.
        If Not mbLoading Then Me.btnSave.Enabled = True
    End Sub

    Private Sub frmConfigureClientArchFeeTypes_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.VistaGradient)
    End Sub

End Class
