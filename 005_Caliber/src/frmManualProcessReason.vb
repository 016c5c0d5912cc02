' A dialog where the user picks a manual process reason from a combo box, adds new reasons or
' marks existing ones deleted. The constructor fills the list from the LoadManualReasons query,
' sorted by reason text, and appends a "<New>" entry with ID -1 as the last item. Choosing that
' entry prompts for text, saves a new ManualReason and inserts it just before "<New>". The delete
' button saves the selected reason with IsDeleted set, then removes it from the list. ManualReason
' holds an ID, text and deleted flag, and its Save writes all three through
' SaveManualProcessReason and reads the stored ID back.
Imports AlmeVo
Imports ThemeTools

Public Class frmManualProcessReason
    Private mdsReasons As DataSet

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon

        mdsReasons = New DataSet
        Dim sError As String = ""
        ' On a load failure the message is shown and the constructor stops, so the combo box stays
        ' empty and has no "<New>" entry.
        If Not DT.SelectFill("EXEC LoadManualReasons", "ManualReasons", mdsReasons, sError) Then
            MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        ' The empty filter selects every row, and the sort string orders them by reason text.
        For Each dr As DataRow In mdsReasons.Tables("ManualReasons").Select("", "ManualProcessReason")
            Dim cnt As New ManualReason(dr)
            cmbReasons.Items.Add(cnt)
        Next

        ' ID -1 marks the entry that starts an add. It stays last so that new reasons can be
        ' inserted in front of it.
        cmbReasons.Items.Add(New ManualReason(-1, "<New>"))
    End Sub

    Public ReadOnly Property SelectedReasonID As Integer
        Get
            ' Returns 0 when nothing is selected. If "<New>" stays selected, for example after an
            ' empty input, this returns -1.
            If cmbReasons.SelectedItem Is Nothing Then Return 0
            Return DirectCast(cmbReasons.SelectedItem, ManualReason).ID
        End Get

    End Property
    Public ReadOnly Property SelectedReasonText As String
        Get
            If cmbReasons.SelectedItem Is Nothing Then Return ""
            Return DirectCast(cmbReasons.SelectedItem, ManualReason).ToString
        End Get

    End Property

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Me.DialogResult = DialogResult.OK


    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel

    End Sub

    Private Sub cmbReasons_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbReasons.SelectedIndexChanged
        If cmbReasons.SelectedItem IsNot Nothing AndAlso DirectCast(cmbReasons.SelectedItem, ManualReason).ID = -1 Then
            Dim sInstName As String = ""
            sInstName = InputBox("Enter new Manual Reason Type.", "New Entry")
            ' InputBox returns an empty string on Cancel, so cancelling leaves "<New>" selected
            ' and saves nothing.
            If sInstName <> "" Then
                ' ID 0 goes to the save procedure, and Save replaces it with the value returned in
                ' @NewID.
                Dim tp As New ManualReason(0, sInstName)
                Dim sError As String = ""
                If Not tp.Save(sError) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If

                ' Count - 1 is the position of "<New>". With two reasons plus "<New>", the new
                ' item goes to index 2. Selecting it raises this event again, but its ID is no
                ' longer -1, so nothing more happens.
                cmbReasons.Items.Insert(cmbReasons.Items.Count - 1, tp)
                cmbReasons.SelectedItem = tp

            End If
            Exit Sub
        End If

    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If cmbReasons.SelectedItem IsNot Nothing Then
            Dim tp As ManualReason = DirectCast(cmbReasons.SelectedItem, ManualReason)
            ' Only stored reasons, which have positive IDs, are deleted, so "<New>" at -1 is
            ' ignored.
            If tp.ID > 0 Then
                If MsgBox("Are you sure you wish to delete this type?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, gBrandName) = vbYes Then
                    tp.IsDeleted = True
                    Dim sError As String = ""
                    If Not tp.Save(sError) Then
                        ' The flag is restored so the object matches its list entry, which stays
                        ' in place after a failed save.
                        tp.IsDeleted = False
                        MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub
                    End If

                    cmbReasons.Items.Remove(tp)
                End If
            End If
        End If

    End Sub

    Private Sub frmManualProcessReason_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class

Public Class ManualReason
    Private mID As Integer
    Private mReasonText As String = ""
    Private mIsDeleted As Boolean = False

    Public Sub New(dr As DataRow)
        mID = CInt(xNullFunctions.iNull(dr("ManualReasonID"), 0, True))
        mReasonText = xNullFunctions.sNull(dr("ManualProcessReason"), 0, True)

        mIsDeleted = False
    End Sub

    Public Sub New(iID As Integer, sText As String)
        mID = iID
        mReasonText = sText
    End Sub

    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            mIsDeleted = Value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal Value As Integer)
            mID = Value
        End Set
    End Property

    Public Function Save(ByRef erMsg As String) As Boolean


        Try
            ' @NewID must stay the last parameter, because the saved ID is read back from the last
            ' array element.
            Dim aParams() As OleDb.OleDbParameter = New ArrayList From
            {
                BuildParam.BuildParam(OleDb.OleDbType.Integer, mID, "@ID", ParameterDirection.Input),
                BuildParam.BuildParam(OleDb.OleDbType.VarChar, mReasonText, "@ReasonText", ParameterDirection.Input),
                BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input),
                BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
            }.ToArray(GetType(OleDb.OleDbParameter))
            If Not DT.ExecuteSP("[SaveManualProcessReason]", aParams, erMsg) Then
                Return False
            End If

            ' A null output value becomes 0.
            mID = CInt(xNullFunctions.iNull(aParams(aParams.Length - 1).Value, 0, True))
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    Public Overrides Function ToString() As String
        Return mReasonText
    End Function

End Class
