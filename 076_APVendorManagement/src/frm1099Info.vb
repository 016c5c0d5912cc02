' A dialog that edits a single Vendor1099 record's client, amount, posting date and description.
' Both constructors set the record first and then call LoadForm, which fills the client list from
' the database and copies the record's values into the controls. Save checks that a client and an
' amount are present, writes the controls back into the record and closes with OK, and callers
' then read the record through V10. Close returns Cancel and leaves the record untouched.
Imports ThemeTools
Imports CaliberData
Imports SharedObjects
Imports APClasses
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports CommonClasses
Imports DevExpress.XtraEditors.Repository
Imports Common_Objects

Public Class frm1099Info

    Private mVendor1099 As Vendor1099
    Private mVendorID As Integer = 0
    Public Sub New(ByVal iVendorID As Integer)
        MyBase.New()
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        ' A fresh record gets only its VendorID here, so LoadForm shows whatever defaults
        ' Vendor1099 starts with.
        mVendor1099 = New Vendor1099(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
        mVendor1099.VendorID = iVendorID

        txtAmount.AllowNegative = True

        LoadForm()
    End Sub
    Public Sub New(ByVal v10 As Vendor1099)
        MyBase.New()
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon
        txtAmount.AllowNegative = True

        ' The passed record is stored as given, so Save writes the edits into this same object.
        mVendor1099 = v10

        LoadForm()
    End Sub
    Public ReadOnly Property V10() As Vendor1099
        Get
            Return mVendor1099
        End Get
    End Property
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        If cmbClients.SelectedItem Is Nothing Then
            MsgBox("You must select a client.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If

        If txtAmount.Text.Trim = "" Then
            MsgBox("You must enter an amount.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If

        mVendor1099.ClientName = CType(cmbClients.SelectedItem, ComboObj).Text
        mVendor1099.ClientID = CType(cmbClients.SelectedItem, ComboObj).ID
        ' Negative amounts are accepted because both constructors set AllowNegative.
        mVendor1099.Amount = CDec(txtAmount.Text.Trim)
        mVendor1099.PostingDate = dtpPostingDate.Value
        mVendor1099.Description = txtDescription.Text

        ' Setting DialogResult on a modal form closes it and hands OK back to the ShowDialog
        ' caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub LoadForm()
        Dim sSQL As String = ""
        Dim ds As New DataSet

        Dim sErr As String = ""

        cmbClients.Items.Clear()
        ' The user's RefID falls back to 1 when null. If the fill fails, the list stays empty but
        ' the record's values are still loaded below.
        If Not DT.SelectFill("EXEC [LoadStub_Clients] " & xNullFunctions.iNull(gUsr.RefID, 1, True), "Clients", ds, sErr) Then
            MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
        Else
            sSQL = "SELECT EnableCentralDisbursing FROM MgmtCoSettings"

            Dim iEnableCD As Integer = 0
            If Not DT.SelectScalarInteger(sSQL, iEnableCD, sErr) Then
                MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                ' Leaving here also skips copying the record into the controls.
                Exit Sub
            End If

            ' A nonzero setting puts "Central Disbursing" with ID -1 at the top, ahead of the
            ' sorted clients.
            If iEnableCD Then
                cmbClients.Items.Add(New ComboObj(-1, "Central Disbursing"))
            End If

            For Each dRow As DataRow In ds.Tables("Clients").Select("", "ClientName")
                Dim bAdd As Boolean = True
                ' Clients whose main module is corporate accounting are listed only when the
                ' management company allows corporate accounting.
                If iNull(iNull(dRow("MainModule"), 0, True), 0, True) = Enums.CaliberMainModules.CorporateAcct AndAlso Not gMgmtCoAllowCorporateAccounting Then
                    bAdd = False
                End If
                If bAdd Then
                    Dim c As New ComboObj(CInt(iNull(dRow("ClientID"), 0, True)), sNull(dRow("ClientName"), 0, True))
                    cmbClients.Items.Add(c)
                End If
            Next dRow
        End If

        If mVendor1099 IsNot Nothing Then
            ' If no item matches the record's ClientID, nothing is selected and Save will ask for
            ' a client.
            For Each c As ComboObj In cmbClients.Items
                If c.ID = mVendor1099.ClientID Then
                    cmbClients.SelectedItem = c
                    Exit For
                End If
            Next

            txtAmount.Text = CType(mVendor1099.Amount, String)
            dtpPostingDate.Value = mVendor1099.PostingDate
            txtDescription.Text = mVendor1099.Description
        End If
    End Sub

    Private Sub frm1099Info_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

End Class
