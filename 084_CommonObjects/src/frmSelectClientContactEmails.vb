' Lets the user choose email recipients for a client as a mix of checked contact groups and typed
' addresses, and returns them as one "; "-separated string. On load, the client's groups and their
' emails are read from the database into the checklist, and then the string passed to the
' constructor is parsed to re-check groups and refill the text box. Groups travel in the string as
' "[Name(id=N)]" tokens, which ContactGroupEmails.DisplayName writes and SetInitialValues reads
' back. The Select button closes the dialog with OK only after every resulting address parses as a
' MailAddress.
Imports AlmeVo.xNullFunctions
Imports ThemeTools

Public Class frmSelectClientContactEmails

    Private mClientID As Integer
    Private mEmailAddresses As String

    ''' <summary>
    ''' Checked group tokens come first, then the raw text box contents, so the result can be fed
    ''' back into the constructor to reopen the dialog in the same state.
    ''' </summary>
    Public ReadOnly Property EmailAddresses As String
        Get
            Dim xStr As String = ""
            Dim xItem As ContactGroupEmails
            For Each xItem In clstCCGroups.CheckedItems
                If xStr = "" Then
                    xStr = xItem.DisplayName
                Else
                    xStr &= "; " & xItem.DisplayName
                End If
            Next

            If txtEmailAddresses.Text <> "" Then
                If xStr = "" Then
                    xStr = txtEmailAddresses.Text
                Else
                    xStr &= "; " & txtEmailAddresses.Text
                End If
            End If

            Return xStr
        End Get
    End Property

    Public Sub New(ClientID As Integer, EmailAddresses As String)

        ' This call is required by the designer.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.

        mClientID = ClientID
        mEmailAddresses = EmailAddresses

    End Sub

    Private Sub frmSelectClientContactEmails_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Groups must be loaded first, because SetInitialValues checks groups by finding them
        ' among the loaded list items.
        LoadClientContactGroups()
        SetInitialValues()

    End Sub

    Private Sub LoadClientContactGroups()

        Dim xDS As New DataSet
        Dim xError As String = ""
        Dim xSQL As String = ""

        clstCCGroups.Items.Clear()

        xSQL = "EXEC GetClientContactGroupsAndEmailAddresses " & iNull(mClientID, 1, True)
        ' The procedure returns two result sets: the first, filled as "CGE", holds one row per
        ' group, and the second, Tables(1), holds the email rows that are matched to each group by
        ' GroupID.
        If Globals.DT.SelectFill(xSQL, "CGE", xDS, xError) Then
            For Each xRow In xDS.Tables("CGE").Rows
                Dim xGroup As New ContactGroupEmails
                xGroup.ContactGroupID = iNull(xRow("GroupID"), 0, True)
                xGroup.GroupName = sNull(xRow("GroupName"), 0, True)
                xGroup.EmailAddresses = New List(Of String)
                Dim xRows() As DataRow = xDS.Tables(1).Select("GroupID = " & iNull(xGroup.ContactGroupID, 1, True))
                For Each xRowE In xRows
                    ' An address repeated within one group's rows is added only once.
                    If Not xGroup.EmailAddresses.Contains(sNull(xRowE("Email"), 0, True)) Then
                        xGroup.EmailAddresses.Add(sNull(xRowE("Email"), 0, True))
                    End If
                Next
                clstCCGroups.Items.Add(xGroup)
            Next
        End If

    End Sub

    Private Sub SetInitialValues()

        If mEmailAddresses <> "" Then
            Dim xSplit() As String = mEmailAddresses.Split(";")
            For Each xStr In xSplit
                xStr = xStr.Trim
                If xStr.StartsWith("[") And xStr.EndsWith("]") Then
                    ' Reads the ID between the last "(" and the last ")", skipping the 4
                    ' characters "(id=". For "[Sales(id=12)]", "(" is at 6 and ")" at 12, so
                    ' Substring(10, 2) gives "12".
                    Dim xGID As Integer = CInt(xStr.Substring(xStr.LastIndexOf("(") + 4, xStr.LastIndexOf(")") - xStr.LastIndexOf("(") - 4))
                    If xGID > 0 Then
                        ' A group ID that is not in the loaded list is silently dropped and does
                        ' not go into the text box.
                        For xIdx As Integer = 0 To clstCCGroups.Items.Count - 1
                            If CType(clstCCGroups.Items(xIdx), ContactGroupEmails).ContactGroupID = xGID Then
                                clstCCGroups.SetItemChecked(xIdx, True)
                                Exit For
                            End If
                        Next
                    End If
                Else
                    'manually entered email address
                    If txtEmailAddresses.Text = "" Then
                        txtEmailAddresses.Text = xStr
                    Else
                        txtEmailAddresses.Text &= "; " & xStr
                    End If
                End If
            Next
        End If

    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click

        ' Setting DialogResult closes the modal form, so a failed check leaves the dialog open for
        ' correction.
        If ValidateEmails() Then
            DialogResult = DialogResult.OK
        End If

    End Sub

    Private Function ValidateEmails() As Boolean

        Dim xEmails As New List(Of String)
        Dim xSplit() As String = txtEmailAddresses.Text.Split(";")
        For xIdx As Integer = 0 To xSplit.Length - 1
            If xSplit(xIdx).Trim <> "" Then xEmails.Add(xSplit(xIdx).Trim)
        Next
        ' Checked groups' addresses are added to the typed ones, skipping any that are already
        ' present, so each address is validated once.
        For Each xGroup As ContactGroupEmails In clstCCGroups.CheckedItems()
            For Each xEmail In xGroup.EmailAddresses
                If Not xEmails.Contains(xEmail.Trim) Then xEmails.Add(xEmail.Trim)
            Next
        Next

        ' The MailAddress constructor throws on a malformed address. The first failure is reported
        ' with its message and stops the check.
        For Each xEmail In xEmails
            Try
                Dim xEM As New Net.Mail.MailAddress(xEmail)
            Catch ex As Exception
                MsgBox("The email address, '" & xEmail & "' failed for the following reason: " & ex.Message,
                       MsgBoxStyle.Exclamation, "Validation Error")
                Return False
            End Try
        Next

        Return True

    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub clstCCGroups_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clstCCGroups.ItemCheck

    End Sub

    Private Sub frmSelectClientContactEmails_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint

        Functions.PaintGradient(ClientRectangle, e)

    End Sub
End Class

Public Class ContactGroupEmails

    Private mContactGroupID As Integer
    Private mGroupName As String
    Private mEmailAddresses As List(Of String)

    Public Property ContactGroupID As Integer
        Get
            Return mContactGroupID
        End Get
        Set(ByVal value As Integer)
            mContactGroupID = value
        End Set
    End Property

    Public Property GroupName As String
        Get
            Return mGroupName
        End Get
        Set(ByVal value As String)
            mGroupName = value
        End Set
    End Property

    Public Property EmailAddresses As List(Of String)
        Get
            Return mEmailAddresses
        End Get
        Set(ByVal value As List(Of String))
            mEmailAddresses = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the token format that SetInitialValues parses, so the two must change together.
    ''' </summary>
    Public Function DisplayName() As String
        Return "[" & mGroupName & "(id=" & mContactGroupID & ")]"
    End Function

    ''' <summary>
    ''' The checklist displays items through ToString, so only the group name appears to the user.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mGroupName
    End Function

End Class
