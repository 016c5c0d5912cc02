' Lets a user choose which of one client's posting codes are linked to one delinquency process.
' The constructor receives the currently assigned code IDs and pre-checks the matching items while
' it loads the list. Saving queues a delete of every existing link for the client and process,
' then one insert per checked item. It audits the before and after selections and, on success,
' closes the dialog with OK. The caller can read the rebuilt ID list through AssignedPCS
' afterwards.
Option Explicit On

Imports CaliberData
Imports AlmeVo

Public Class frmConfigClientDelinquencyProcess

    Private mProcessID As Integer = 0
    Private mClientID As Integer = 0
    Private mARAssignedPostingCodes As ArrayList = Nothing
    ''' <summary>
    ''' True only while the constructor fills the list, so ItemCheck events raised by adding
    ''' pre-checked items are not treated as user edits.
    ''' </summary>
    Private mbLoading As Boolean = False

    Public Sub New(ByVal ProcessName As String, ByVal iProcessID As Integer, ByVal iClientID As Integer, ByVal AssignedPCS As ArrayList)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        ' The flag is raised before LoadPostingCodes runs and cleared only after it, so Save stays
        ' in its initial state after loading.
        mbLoading = True
        mProcessID = iProcessID
        mClientID = iClientID
        lblProcessName.Text = ProcessName
        mARAssignedPostingCodes = AssignedPCS
        LoadPostingCodes()
        mbLoading = False

    End Sub

    Private Sub LoadPostingCodes()

        Try

            Dim sSQL As String = ""
            Dim ds As New DataSet
            Dim sMsg As String = ""

            sSQL = "EXEC [LoadPostingCodes] " & xNullFunctions.iNull(mClientID)
            If Not Globals.DT.SelectFill(sSQL, "PC", ds, sMsg) Then
                MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Else

                For Each dr As DataRow In ds.Tables("PC").Rows

                    Dim item = New PostingCode(dr)
                    ' Each row becomes a list item, checked when its ID appears in the assigned
                    ' list the caller passed in.
                    clbPostingCodes.Items.Add(item, mARAssignedPostingCodes.Contains(item.ID))

                Next

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try


    End Sub

    ReadOnly Property AssignedPCS() As ArrayList
        Get
            Return mARAssignedPostingCodes
        End Get
    End Property

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Dim arSQL As ArrayList = New ArrayList
        ' The original IDs are captured before the field is replaced below, because the audit
        ' needs the selection as it was before the save.
        Dim postingCodesBefore = SharedObjects.PostingCodeSelectionChange.IdsOf(mARAssignedPostingCodes)
        Dim postingCodesAfter As New List(Of LoggingService.DelinquencyPostingCodeAudit.PostingCodeInfo)()

        'reset our codes then add back any that are checked
        mARAssignedPostingCodes = New ArrayList
        'Reset our Links
        arSQL.Add("DELETE FROM LinkClientPCtoDelinquencyProcess WHERE ClientID = " & xNullFunctions.iNull(mClientID) & "AND DelinquencyProcessID = " & xNullFunctions.iNull(mProcessID))

        ' The delete queued above clears every link first, so the inserts recreate exactly the
        ' checked set. For example, if 3 and 7 were linked and the user leaves 7 and 9 checked,
        ' the batch is delete, insert 7, insert 9.
        For i As Integer = 0 To clbPostingCodes.Items.Count - 1
            If clbPostingCodes.GetItemChecked(i) Then
                Dim cd As CaliberData.PostingCode = clbPostingCodes.Items(i)
                arSQL.Add("INSERT INTO LinkClientPCtoDelinquencyProcess (DelinquencyProcessID,ClientID,PostingCodeID) VALUES " & "(" & xNullFunctions.iNull(mProcessID) & "," & xNullFunctions.iNull(mClientID) & "," & xNullFunctions.iNull(cd.ID) & ")")
                mARAssignedPostingCodes.Add(cd.ID)
                postingCodesAfter.Add(New LoggingService.DelinquencyPostingCodeAudit.PostingCodeInfo() With {
                        .Id = cd.ID,
                        .Code = cd.PostingCode,
                        .Description = cd.LineItemDescription
                })
            End If

        Next

        Dim sMsg As String = ""
        ' The audit is written whether the batch succeeds or fails, with the error message passed
        ' on failure. The dialog only closes on success.
        If Not Globals.DT.ExecuteMultiple(arSQL, sMsg) Then
            LogPostingCodeSave(postingCodesBefore, postingCodesAfter, sMsg)
            MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Else
            LogPostingCodeSave(postingCodesBefore, postingCodesAfter, Nothing)
            Me.DialogResult = DialogResult.OK
        End If

    End Sub

    Private Sub LogPostingCodeSave(postingCodesBefore As Integer(), postingCodesAfter As List(Of LoggingService.DelinquencyPostingCodeAudit.PostingCodeInfo), failure As String)
        ' Any exception from building or writing the audit is swallowed, so a logging problem
        ' cannot block or undo the save outcome.
        Try
            Dim postingCodesAfterId = postingCodesAfter.Select(Function(p) p.Id).ToArray()
            Dim added As SharedObjects.PostingCodeSelectionChange = SharedObjects.PostingCodeSelectionChange.Compute(postingCodesBefore, postingCodesAfterId)

            ' When no user object is set, the audit records user ID 0.
            Dim userId = If(SharedObjects.Globals.gUsr Is Nothing, 0, SharedObjects.Globals.gUsr.RefID)
            LoggingService.DelinquencyPostingCodeAudit.LogSaved(Me.GetType(), userId, mClientID, mProcessID, lblProcessName.Text, postingCodesBefore, postingCodesAfter, added.Added, added.Removed, failure)
        Catch ex As Exception
            'ignore logging failures
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub clbPostingCodes_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clbPostingCodes.ItemCheck
        ' Only real user clicks after loading enable Save.
        If mbLoading = False Then btnSave.Enabled = True
    End Sub

    Private Sub frmConfigClientDelinquencyProcess_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' The gradient background is repainted over the client area on every Paint event.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
