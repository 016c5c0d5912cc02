' A modal dialog lets the user pick an active client and enter an account number, user name and
' password, with a small holder class for such schedule items alongside it. The constructor fills
' the client combo from the passed DataSet. Save runs IsValidated and closes the dialog with OK
' only when every check passes. The caller then reads the trimmed entries back through the form's
' read-only properties.
Imports AlmeVo.xNullFunctions
Imports SharedObjects
Imports AlmeVo
Imports ThemeTools.Functions

''' <summary>
''' Holds client, account and credential fields that default to 0 or an empty string; only ClientID,
''' ClientName and ParamValue2 are exposed as properties.
''' </summary>
Public Class AutoRecScheduleItemObject
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    Private mAccountNumber As String = ""
    Private mUserName As String = ""
    Private mPassword As String = ""
    Private mParamValue2 As Integer = 0

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property
    Public Property ClientName() As String
        Get
            Return mClientName
        End Get
        Set(ByVal value As String)
            mClientName = value
        End Set
    End Property
    Public Property ParamValue2() As Integer
        Get
            Return mParamValue2
        End Get
        Set(ByVal value As Integer)
            mParamValue2 = value
        End Set
    End Property


End Class
Public Class FrmAllianceAutoRecItem

    Private mARClients As ArrayList
    Private mARI As AutoRecScheduleItemObject

    Public Sub New(ByVal dsClients As DataSet, ByVal ari As AutoRecScheduleItemObject)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Icon = Favicon


        Dim dr As DataRow
        ' DataSet table lookup by name ignores case unless two tables differ only by case, so
        ' "CLients" resolves to a table named Clients.
        For Each dr In dsClients.Tables("CLients").Rows
            ' Only rows whose InActive value, read through bNull, equals 0 are offered, so
            ' inactive clients cannot be chosen.
            If bNull(dr("InActive"), 0, True) = 0 Then
                Dim aco As New ComboObj(iNull(dr("ClientID"), 0, True), sNull(dr("ClientName"), 0, True))
                cmbClients.Items.Add(aco)
            End If
        Next

        mARI = ari

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, so the user sees one message at a
    ''' time. Whitespace-only text counts as empty, which matches the trimmed values the properties
    ''' return.
    ''' </summary>
    Private Function IsValidated() As Boolean
        If cmbClients.SelectedItem Is Nothing Then
            MsgBox("You must select a client.", MsgBoxStyle.Information, gBrandName)
            Return False
        End If

        If txtAccountNumber.Text.Trim = "" Then
            MsgBox("You must enter an account number.", MsgBoxStyle.Information, gBrandName)
            Return False
        End If

        If txtUserName.Text.Trim = "" Then
            MsgBox("You must enter a user name.", MsgBoxStyle.Information, gBrandName)
            Return False
        End If

        If txtPassword.Text.Trim = "" Then
            MsgBox("You must enter a password.", MsgBoxStyle.Information, gBrandName)
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Reads the selected ComboObj, so there must be a selection; an OK result guarantees one
    ''' because IsValidated checks it.
    ''' </summary>
    Public ReadOnly Property ClientID() As Integer
        Get
            Dim co As ComboObj = cmbClients.SelectedItem
            Return co.ID
        End Get
    End Property
    Public ReadOnly Property ClientName() As String
        Get
            Dim co As ComboObj = cmbClients.SelectedItem
            Return co.Text
        End Get
    End Property
    Public ReadOnly Property AccountNumber() As String
        Get
            Return txtAccountNumber.Text.Trim
        End Get
    End Property
    Public ReadOnly Property UserName() As String
        Get
            Return txtUserName.Text.Trim
        End Get
    End Property
    Public ReadOnly Property Password() As String
        Get
            Return txtPassword.Text.Trim
        End Get
    End Property
    Private Sub FrmAllianceAutoRecItem_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintGradient(ClientRectangle, e)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without validating, so the caller should not read the properties after Cancel.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If IsValidated() = True Then
            DialogResult = DialogResult.OK
        Else
            ' Setting None keeps the modal form open after the validation message, letting the
            ' user correct the input.
            DialogResult = DialogResult.None
        End If
    End Sub

End Class
