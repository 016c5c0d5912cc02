' Runs a modal dialog for viewing, creating or editing one insurance record, and hands the edited
' object back through the Insurance property. The constructor that is called sets the mode: the
' ref-type one starts blank, and the other loads an existing Insurance and can lock every input.
' On Load the type list is filled from the database first, and then the record's values are copied
' into the controls. Save copies the values back into the same object, inserting a new insurance
' type row when the typed type name is not in the list, and then closes the dialog with OK.
Imports Common_Objects
Imports APInvoiceEntry.Invoices
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects.Globals
Imports Integrations.DynamicsGP
Imports DataCore

Public Class frmInsuranceInfo

    ''' <summary>
    ''' Stays Nothing until Save when the ref-type constructor is used, which is how Load tells a
    ''' new record from an existing one.
    ''' </summary>
    Private curInsurance As Insurance = Nothing

    Private mReadOnly As Boolean
    ''' <summary>
    ''' Only set by the ref-type constructor, and only read to decide whether the hold-payments box
    ''' is visible on a new record.
    ''' </summary>
    Private mRefType As ObjectTypes

    ''' <summary>
    ''' Read by the caller after the dialog returns OK; after Cancel it is the object passed in, or
    ''' Nothing for a new record.
    ''' </summary>
    Public ReadOnly Property Insurance() As Insurance
        Get
            Insurance = curInsurance
        End Get
    End Property
    Sub New(ByVal iRefType As AlmeVo.Enums.ObjectTypes)
        MyBase.New()

        InitializeComponent()

        Me.Icon = Favicon

        mRefType = iRefType


    End Sub
    ''' <summary>
    ''' Edits are written straight into the passed object, so the caller's instance changes when
    ''' Save succeeds.
    ''' </summary>
    Sub New(ByVal ins As Insurance, bReadOnly As Boolean)

        MyBase.New()

        InitializeComponent()

        Me.Icon = Favicon

        curInsurance = ins
        mReadOnly = bReadOnly

    End Sub

    Private Sub frmInsuranceInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Must run before the loop below that selects the stored type, or the combo has no items
        ' to match against.
        LoadInsuranceTypes()

        If curInsurance IsNot Nothing Then
            With curInsurance
                txtName.Text = .Name
                txtInsuranceCompany.Text = .InsuranceCompany

                txtPolicyNumber.Text = .PolicyNumber

                ' A zero amount is shown as an empty box rather than a zero currency value.
                txtAmount.Text = IIf(.Amount = 0, "", FormatCurrency(.Amount))

                txtDeductible.Text = IIf(.Deductible = 0, "", FormatCurrency(.Deductible))

                ' A begin date at or below the dNull sentinel means no date was stored, so the
                ' picker is unchecked but still parked on today to hold a valid value.
                If .BeginDate <= xNullFunctions.dNull(Nothing) Then
                    dpBegin.Value = Today
                    dpBegin.Checked = False
                Else
                    dpBegin.Value = .BeginDate
                    dpBegin.Checked = True
                End If

                If .ExpirationDate <= xNullFunctions.dNull(Nothing) Then
                    dpExpire.Value = Today
                    dpExpire.Checked = False
                Else
                    dpExpire.Value = .ExpirationDate
                    dpExpire.Checked = True
                End If
                txtNotes.Text = .Notes

                ' Matches on the stored InsuranceTypeID; if that ID is not in the list, nothing is
                ' selected.
                For Each li As ListItem In cboInsuranceTypes.Items
                    If curInsurance.InsuranceTypeID = li.Value Then
                        cboInsuranceTypes.SelectedItem = li
                        Exit For
                    End If
                Next

                txtAgentName.Text = .AgentName

                txtAgentCompanyName.Text = .AgentCompanyName

                txtAddress1.Text = .Address1
                txtAddress2.Text = .Address2
                txtCity.Text = .City
                txtState.Text = .State
                txtZip.Text = .ZipCode
                txtCountry.Text = .Country

                txtFax.Text = .Fax
                txtPhone.Text = .Phone
                txtCell.Text = .Cell
                txtEmail.Text = .Email


                chkMgmtCoAddlInsured.Checked = .MgmtCoAdditionalInsured
                chkHoldPayments.Checked = .HoldPaymentsOnExpiration
                ' The box only shows for vendor records.
                chkHoldPayments.Visible = .RefType = ObjectTypes.Vendor

            End With

            ' With Save disabled as well, nothing on this form can write back to the record.
            If mReadOnly Then
                txtName.ReadOnly = True
                txtInsuranceCompany.ReadOnly = True
                txtPolicyNumber.ReadOnly = True
                txtAmount.ReadOnly = True
                txtDeductible.ReadOnly = True
                dpBegin.Enabled = False
                dpExpire.Enabled = False
                txtNotes.ReadOnly = True
                cboInsuranceTypes.Enabled = False
                txtAgentName.ReadOnly = True
                txtAgentCompanyName.ReadOnly = True
                txtAddress1.ReadOnly = True
                txtAddress2.ReadOnly = True
                txtCity.ReadOnly = True
                txtState.ReadOnly = True
                txtZip.ReadOnly = True
                txtCountry.ReadOnly = True
                chkMgmtCoAddlInsured.Enabled = False
                chkHoldPayments.Enabled = False
                txtFax.ReadOnly = True
                txtPhone.ReadOnly = True
                txtCell.ReadOnly = True
                txtEmail.ReadOnly = True
                btnManageTypes.Enabled = False
                btnSave.Enabled = False
            End If
        Else
            dpBegin.Value = Today
            dpBegin.Checked = False

            dpExpire.Value = Today
            dpExpire.Checked = False

            ' A new record has no object yet, so visibility comes from the ref type given to the
            ' first constructor.
            chkHoldPayments.Visible = mRefType = ObjectTypes.Vendor

        End If
    End Sub
    Private Sub LoadInsuranceTypes()
        Dim dsTypes As New DataSet
        Dim sError As String = ""

        cboInsuranceTypes.Items.Clear()

        Dim strSQL As String = ""

        strSQL = "EXEC LoadInsuranceTypes"
        ' On failure sError is not shown, and the combo stays empty after the Clear above.
        If DT.SelectFill(strSQL, "IT", dsTypes, sError) Then
            If dsTypes.Tables("IT") IsNot Nothing Then
                For Each dr As DataRow In dsTypes.Tables("IT").Rows
                    ' Each row becomes an item whose text is the type name and whose value is its
                    ' InsuranceTypeID.
                    cboInsuranceTypes.Items.Add(New Common_Objects.ListItem(sNull(dr("InsuranceType")), iNull(dr("InsuranceTypeID"))))
                Next

            End If
        End If


    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes the modal form without touching curInsurance.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        ' A new record gets its object only at this point.
        If curInsurance Is Nothing Then curInsurance = New Common_Objects.Insurance

        Dim strSQL As String = ""

        With curInsurance
            .Name = txtName.Text
            .InsuranceCompany = txtInsuranceCompany.Text
            .PolicyNumber = txtPolicyNumber.Text
            .Amount = decNull(txtAmount.Text)
            .Deductible = decNull(txtDeductible.Text)


            ' Unchecked pickers store the dNull sentinel, the same value Load reads back as no
            ' date.
            If dpBegin.Checked Then
                .BeginDate = dpBegin.Value
            Else
                .BeginDate = dNull(Nothing)
            End If

            If dpExpire.Checked Then
                ' The time is set on the chosen date directly. The expiry is stored as the last
                ' second of the chosen day, so that whole day counts as covered.
                .ExpirationDate = dpExpire.Value.Date.AddDays(1).AddSeconds(-1)
            Else
                .ExpirationDate = dNull(Nothing)
            End If

            .Notes = txtNotes.Text

            ' Empty combo text leaves InsuranceTypeID and InsuranceType as they were.
            If cboInsuranceTypes.Text <> "" Then
                Dim Found As Boolean = False
                Dim foundIns As ListItem = Nothing
                ' Matching on display text lets a typed name that equals an existing type reuse
                ' that type's ID instead of inserting another row.
                For Each li As ListItem In cboInsuranceTypes.Items
                    If cboInsuranceTypes.Text = li.Text Then
                        Found = True
                        foundIns = li
                        Exit For
                    End If
                Next

                If Found Then
                    .InsuranceTypeID = foundIns.Value
                    .InsuranceType = foundIns.Text
                Else
                    Dim strError As String = ""
                    Dim iTypeID As Integer = 0

                    ' A name that is not in the list is added as a new type, and InsertUnique
                    ' returns its new ID through iTypeID.
                    strSQL = "INSERT INTO InsuranceTypes (InsuranceType) VALUES (" & sNull(cboInsuranceTypes.Text, 1) & ")"

                    DT.InsertUnique(strSQL, strError, iTypeID)

                    ' The dialog stays open because DialogResult is never set, but the fields
                    ' assigned above are already on curInsurance.
                    If strError <> "" OrElse iTypeID = 0 Then
                        MsgBox(strError)
                        Exit Sub
                    End If

                    .InsuranceTypeID = iTypeID
                    .InsuranceType = cboInsuranceTypes.Text
                End If
            End If
            .AgentName = txtAgentName.Text

            .AgentCompanyName = txtAgentCompanyName.Text

            .Address1 = txtAddress1.Text
            .Address2 = txtAddress2.Text
            .City = txtCity.Text
            .State = txtState.Text
            .ZipCode = txtZip.Text
            .Country = txtCountry.Text
            .Fax = txtFax.Text
            .Phone = txtPhone.Text
            .Cell = txtCell.Text
            .Email = txtEmail.Text

            .MgmtCoAdditionalInsured = chkMgmtCoAddlInsured.Checked
            .HoldPaymentsOnExpiration = chkHoldPayments.Checked
        End With

        ' Setting DialogResult closes the modal form, and the caller then reads the Insurance
        ' property.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub txtAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmount.Leave
        ' The typed value is reformatted on leaving the box; for example, 1500 shows as $1,500.00
        ' under a US culture.
        txtAmount.Text = FormatCurrency(decNull(txtAmount.Text))
    End Sub

    Private Sub txtDeductible_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDeductible.Leave
        txtDeductible.Text = FormatCurrency(decNull(txtDeductible.Text))
    End Sub

    Private Sub frmInsuranceInfo_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' The gradient is repainted over the whole client area on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub cboInsuranceTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboInsuranceTypes.SelectedIndexChanged

    End Sub

    Private Sub btnManageTypes_Click(sender As System.Object, e As System.EventArgs) Handles btnManageTypes.Click

        ' That dialog can change the set of types, so the list is reloaded afterwards.
        Using frm As New FrmManageInsuranceTypes
            frm.ShowDialog()
        End Using

        LoadInsuranceTypes()

        ' The reload clears the selection, so it is restored from the saved record's type ID, and
        ' any unsaved pick in the combo is lost.
        If curInsurance IsNot Nothing Then
            For Each li As ListItem In cboInsuranceTypes.Items
                If curInsurance.InsuranceTypeID = li.Value Then
                    cboInsuranceTypes.SelectedItem = li
                    Exit For
                End If
            Next
        End If
    End Sub

End Class
