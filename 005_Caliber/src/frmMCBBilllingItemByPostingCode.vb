' Lets the user pick one billing item for a given client and posting code. The constructor stores
' both ids, then loads that client's billing items from a stored procedure into the combo box and
' preselects the first one. A caller can check ValidateEmptyBillingItems, show the form, and read
' SelectedBillingItem after an OK result.
Imports AlmeVo.BuildParam

Public Class frmMCBBilllingItemByPostingCode

#Region "Private Members"
    Private ReadOnly mClientId As Integer
    Private ReadOnly mPostingCodeId As Integer
#End Region

#Region "Private Methods"
    Public Sub New(ClientId As Integer, postingCodeId As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        ' Both ids must be set before FillBillingItems runs, because it passes them as the stored
        ' procedure's parameters.
        mClientId = ClientId
        mPostingCodeId = postingCodeId

        FillBillingItems()

    End Sub
#End Region

#Region "Public Properties"
    Public ReadOnly Property SelectedBillingItem() As MCBClasses.MCBBillingItem
        Get
            ' Returns Nothing when the list is empty, since no item is then selected.
            Return cboBillingItems.SelectedItem
        End Get
    End Property
#End Region

#Region "Public Procedures"
    Private Sub FillBillingItems()

        Dim ds As New DataSet
        Dim msg As String = ""
        Dim params() As OleDb.OleDbParameter =
            {
                BuildParam(OleDb.OleDbType.Integer, mClientId, "@ClientID", ParameterDirection.Input, 0),
                BuildParam(OleDb.OleDbType.Integer, mPostingCodeId, "@PostingCodeId", ParameterDirection.Input, 0)
            }

        ' A failed load throws here, so the constructor fails and no form is created.
        If DT.ExecuteSPFill("[MCB_LoadClientBillingItems]", params, "BI", ds, msg) = False Then
            Throw New DataException("An error has occurred while trying to retrieve client billing items: " + msg)
        End If

        For Each row In ds.Tables("BI").AsEnumerable()
            cboBillingItems.Properties.Items.Add(New MCBClasses.MCBBillingItem(row, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr))
        Next

        ' Guards the preselection, because index 0 does not exist in an empty list.
        If cboBillingItems.Properties.Items.Count > 0 Then
            cboBillingItems.SelectedIndex = 0
        End If

    End Sub

    Public Function ValidateEmptyBillingItems() As Boolean

        If cboBillingItems.Properties.Items.Count = 0 Then
            Return False
        End If

        Return True
    End Function
#End Region

#Region "Form Control Events"
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Setting DialogResult closes a form shown with ShowDialog and reports the user's choice.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
#End Region

End Class
