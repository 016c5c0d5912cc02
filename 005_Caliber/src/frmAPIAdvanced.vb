' Edits which API methods are linked to one API user, using a checked list of methods. The
' constructor stores the user's row and state and fills the list before the form loads. Load then
' ticks the methods already linked to that user while bIsLoading is True, so that ticking does not
' count as an edit. After that, any check change enables Save, and Save rewrites the user's links
' from the ticked items. APIMethod carries one method's fields and shows its Method text in the
' list.
Imports AlmeVo

Public Class frmAPIAdvanced
    Private mdr As DataRow = Nothing
    Private mType As frmAPIConfig.APIUserStates
    Private bIsLoading As Boolean = True
    Public Sub New(dr As DataRow, typ As frmAPIConfig.APIUserStates)
        ' This call is required by the designer.
        Call InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        ' The row must supply APIUserName and APIUserID, which are read here, in Load and in Save.
        mdr = dr
        mType = typ
        lblAPIUser.Text = "(for " & AlmeVo.xNullFunctions.sNull(dr("APIUserName"), 0, True) & "):"
        ' The list is filled here, before the Load event, because Load can only tick items that
        ' already exist.
        Call LoadAPIMethods()
    End Sub

    Private Sub frmAPIAdvanced_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' btnSave is enabled only by a user check change, so it acts as the unsaved-changes flag;
        ' PerformClick runs btnSave_Click.
        If btnSave.Enabled = True Then
            If MsgBox("Do you want to save your changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Save Changes") = MsgBoxResult.Yes Then
                btnSave.PerformClick()
            End If
        End If
    End Sub

    Private Sub frmAPIAdvanced_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        Dim strResults As String = ""
        Dim apiuserid As Integer = xNullFunctions.iNull(mdr("APIUserID"), 0, True)
        Dim strsql As String = ""
        strsql = "EXEC LoadAPIUserToAPIMethods " & xNullFunctions.iNull(apiuserid, 1, True)
        If Globals.DT.SelectFill(strsql, "Links", ds, strResults) = False Then
            ' The flag is still cleared on failure so later user ticks enable Save; the list then
            ' keeps its default unchecked state.
            bIsLoading = False
            Exit Sub
        End If

        'uncheck all items
        For i As Integer = 0 To clstDenied.Items.Count - 1
            clstDenied.SetItemChecked(i, False)
        Next

        For Each dr As DataRow In ds.Tables("Links").Rows
            'check related api methods
            Dim methodid As Integer = xNullFunctions.iNull(dr("APIMethodID"), 0, True)
            ' Each link is matched by APIMethodID against every item. A link to a method that
            ' LoadAPIMethods left out by type stays unticked, and Save deletes all links first, so
            ' saving drops it.
            For j As Integer = 0 To clstDenied.Items.Count - 1
                If CType(clstDenied.Items(j), APIMethod).APIMethodID = methodid Then
                    clstDenied.SetItemChecked(j, True)
                End If
            Next
        Next
        bIsLoading = False
    End Sub

    Private Sub LoadAPIMethods()
        Dim ds As New DataSet
        Dim strResults As String = ""
        Dim strSQL As String = ""
        strSQL = "EXEC LoadAPIMethods"
        If Globals.DT.SelectFill(strSQL, "APIMethods", ds, strResults) = True Then
            ' The list is cleared only when the query succeeds; on failure it stays empty.
            clstDenied.Items.Clear()
            For Each dr As DataRow In ds.Tables("APIMethods").Rows
                Dim apimethod As New APIMethod
                With apimethod
                    .Method = xNullFunctions.sNull(dr("APIMethod"), 0, True)
                    .APIMethodID = xNullFunctions.iNull(dr("APIMethodID"), 0, True)
                    .Description = xNullFunctions.sNull(dr("Description"), 0, True)
                    .APIType = xNullFunctions.iNull(dr("Type"), 0, True)
                End With

                'check type
                If apimethod.APIType = frmAPIConfig.APIUserStates.PassThru And (mType = frmAPIConfig.APIUserStates.PassThru Or mType = frmAPIConfig.APIUserStates.Both) Then
                    clstDenied.Items.Add(apimethod)
                ElseIf apimethod.APIType = frmAPIConfig.APIUserStates.[Global] And (mType = frmAPIConfig.APIUserStates.[Global] Or mType = frmAPIConfig.APIUserStates.Both) Then
                    clstDenied.Items.Add(apimethod)
                End If
            Next
        End If
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Dim apiuserid As Integer = xNullFunctions.iNull(mdr("APIUserID"), 0, True)
        Dim strResults As String = ""
        Dim strsql As String = ""
        'first delete all links to the apiuser
        strsql = "EXEC DeleteLinksToAPIUser " & xNullFunctions.iNull(apiuserid, 1, True)
        ' The delete runs before the inserts so that unticked methods lose their links. If it
        ' fails, nothing is inserted.
        If Globals.DT.ExecuteSQL(strsql, strResults, Nothing) = False Then
            MsgBox("The changes could not be saved. " & strResults, MsgBoxStyle.Critical, "Save Changes")
            Exit Sub
        End If

        'next, save all checked items
        For i As Integer = 0 To clstDenied.Items.Count - 1
            If clstDenied.GetItemChecked(i) = True Then
                strsql = "EXEC SetLinkToAPIUser " & xNullFunctions.iNull(apiuserid, 1, True) & ", " & xNullFunctions.iNull(CType(clstDenied.Items(i), APIMethod).APIMethodID, 1, True)
                ' A failure here stops the loop. Links inserted before it stay saved, and later
                ' ticked items are not written.
                If Globals.DT.ExecuteSQL(strsql, strResults, Nothing) = False Then
                    MsgBox("The changes could not be saved. " & strResults, MsgBoxStyle.Critical, "Save Changes")
                    Exit Sub
                End If
            End If
        Next
        'reset the close button
        btnSave.Enabled = False
        ' This restores the Close caption and image once the changes are written.
        btnClose.Text = " Close"
        btnClose.Image = ImageList1.Images(8)
        ' The dialog result is OK only after every ticked link has been written.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub clstDenied_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles clstDenied.ItemCheck
        ' This skips the check changes made by Load, so opening the form does not enable Save or
        ' prompt on close.
        If bIsLoading = True Then
            Exit Sub
        End If
        'enable the save button on any check change. the checked box is not reflected in this area.
        btnSave.Enabled = True
        btnClose.Text = " Cancel"
        btnClose.Image = ImageList1.Images(1)
    End Sub
End Class
''' <summary>
''' Holds one API method's fields for an item in the checked list.
''' </summary>
Public Class APIMethod
    Private mAPIMethodID As Integer
    Private mAPIMethod As String
    Private mDescription As String
    Private mAPIType As frmAPIConfig.APIUserStates
    Public Property APIMethodID() As Integer
        Get
            Return mAPIMethodID
        End Get
        Set(ByVal value As Integer)
            mAPIMethodID = value
        End Set
    End Property
    Public Property Method() As String
        Get
            Return mAPIMethod
        End Get
        Set(ByVal value As String)
            mAPIMethod = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property
    Public Property APIType() As frmAPIConfig.APIUserStates
        Get
            Return mAPIType
        End Get
        Set(ByVal value As frmAPIConfig.APIUserStates)
            mAPIType = value
        End Set
    End Property
    ''' <summary>
    ''' The checked list shows each item through ToString, so the list displays the Method text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.Method
    End Function

End Class
