' A modal dialog for editing one architectural fee. The constructor fills the fee-type combo from
' the database. For an existing fee it copies the description, rounded amount and type into the
' controls; when given Nothing it creates a new fee. Editing any field enables Save, which checks
' the type and amount, writes the values into the held fee object and closes with OK, while Close
' returns Cancel. Callers read the result through the ArchitecturalFee property.
Imports ArcClasses
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Globals
Imports SharedObjects
Imports ThemeTools.Functions

Public Class frmArchitecturalFee

    Private mArchitecturalFee As ArchitecturalFee

    Public Sub New(ByVal df As ArchitecturalFee)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon

        mArchitecturalFee = df


        ' Types must be loaded before the loop below, because that loop matches the fee's
        ' FeeTypeID against the combo's items.
        LoadFeeTypes()

        If df Is Nothing Then

            mArchitecturalFee = New ArchitecturalFee

        Else

            txtDescription.Text = mArchitecturalFee.Description
            ' Shown rounded to two decimals, so 150.456 appears as 150.46.
            txtAmount.Text = Math.Round(mArchitecturalFee.Amount, 2).ToString

            For Each ft As ArchitecturalFeeType In cmbFeeType.Items

                If ft.FeeTypeID = mArchitecturalFee.FeeTypeID Then

                    cmbFeeType.SelectedItem = ft
                    Exit For

                End If

            Next

        End If

        ' Filling the controls above raises the change handlers that enable Save, so it is
        ' disabled last and only real user edits turn it on.
        btnSave.Enabled = False

    End Sub

    Private Function LoadFeeTypes() As Boolean

        Try

            'keep track of our selected fee type...
            Dim selectedFeeTypeID As Integer = 0
            Dim feeTypeToSelect As ArchitecturalFeeType = Nothing

            ' The current type's ID is remembered so that a reload keeps the same type selected if
            ' it still exists; it stays zero when nothing is selected.
            If cmbFeeType.SelectedItem IsNot Nothing Then

                selectedFeeTypeID = DirectCast(cmbFeeType.SelectedItem, ArchitecturalFeeType).FeeTypeID

            End If

            cmbFeeType.Items.Clear()

            Dim ds As New DataSet
            Dim ret As String = ""

            ' On failure, ret holds the message shown to the user, and the combo is left empty.
            If Not DT.SelectFill("EXEC [LoadArchitecturalFeeTypes]", "FT", ds, ret) Then

                MsgBox(ret, MsgBoxStyle.Exclamation, gBrandName)
                Return False

            Else


                Dim dr As DataRow
                Dim ft As ArchitecturalFeeType

                For Each dr In ds.Tables("FT").Rows

                    ft = New ArchitecturalFeeType(dr)
                    cmbFeeType.Items.Add(ft)

                    If selectedFeeTypeID = ft.FeeTypeID Then feeTypeToSelect = ft

                Next

            End If

            If feeTypeToSelect IsNot Nothing Then cmbFeeType.SelectedItem = feeTypeToSelect

        Catch ex As Exception

            MsgBox(ex.Message)
            Return False

        End Try

        Return True

    End Function

    Private Sub btnConfigureTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConfigureTypes.Click

        Dim f As New frmConfigureArchitecturalFeeTypes
        f.ShowDialog()
        f.Dispose()

        ' Reloading makes types added or changed in the configuration dialog appear, while keeping
        ' the current selection.
        LoadFeeTypes()

    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click

        If cmbFeeType.SelectedItem Is Nothing Then

            MsgBox("You must select a fee type before saving this fee.", MsgBoxStyle.Information, gBrandName)
            Exit Sub

        End If

        If txtAmount.Text.Trim = "" Then

            MsgBox("You must specify a charge amount before saving this fee.", MsgBoxStyle.Information, gBrandName)
            txtAmount.Focus()
            Exit Sub

        Else

            Dim sFee As String = txtAmount.Text.Trim()

            If Not IsNumeric(sFee) Then

                MsgBox("You must specify a numeric charge amount before saving this fee.", MsgBoxStyle.Information, gBrandName)
                txtAmount.Focus()
                Exit Sub

            Else

                ' The IsNumeric check above ensures decNull receives a numeric string.
                mArchitecturalFee.Amount = decNull(sFee)

            End If

        End If

        mArchitecturalFee.Description = txtDescription.Text.Trim()
        mArchitecturalFee.FeeTypeID = DirectCast(cmbFeeType.SelectedItem, ArchitecturalFeeType).FeeTypeID
        mArchitecturalFee.FeeTypeName = DirectCast(cmbFeeType.SelectedItem, ArchitecturalFeeType).FeeTypeName

        ' The fee is changed in place, so an object passed to the constructor already holds these
        ' edits; setting DialogResult closes the dialog.
        DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Public Property ArchitecturalFee() As ArchitecturalFee

        Get
            Return mArchitecturalFee
        End Get

        Set(ByVal value As ArchitecturalFee)
            mArchitecturalFee = value
        End Set

    End Property

    ''' <summary>
    ''' One handler serves all three editable controls, so any change enables Save.
    ''' </summary>
    Private Sub txtAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
        txtAmount.TextChanged, _
        cmbFeeType.SelectedIndexChanged, _
        txtDescription.TextChanged

        btnSave.Enabled = True

    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click

        DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub frmArchitecturalFee_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint

        PaintGradient(ClientRectangle, e)

    End Sub
End Class
