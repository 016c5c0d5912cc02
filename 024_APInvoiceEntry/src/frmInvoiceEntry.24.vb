' Keeps the invoice-entry payee pickers consistent when the user leaves them, and handles vendor
' names that match no loaded vendor. The employee, owner and other-payee combos resolve typed text
' to an exact list item on Leave. The vendor combo and vendor-code lookup share one selected
' index. When the name matches nothing, a database lookup decides between blocking the vendor,
' offering an assign-or-create dialog, or offering to create a new vendor. Selecting a vendor
' loads its payment methods, payment terms, codes and warning labels, and sets curVendorID.
Imports Serilog
Imports APClasses.InvoiceEntry
Imports AlmeVo

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Flip Flop section designer events"

    Private Sub cboEmployees_Leave(sender As Object, e As System.EventArgs) Handles cboEmployees.Leave
        Try

            ' Starts at -1 so that text matching no item clears the selection instead of keeping a
            ' stale one; the match is exact and case-sensitive, so typing "smith" against an item
            ' "Smith" still gives -1.
            Dim iEmpIndex As Integer = -1
            For Each sName In cboEmployees.Items
                If cboEmployees.Text = sName.ToString Then
                    iEmpIndex = cboEmployees.Items.IndexOf(sName)
                    Exit For
                End If
            Next
            cboEmployees.SelectedIndex = iEmpIndex
        Catch ex As Exception
            _logger.ForContext("MethodName", Reflection.MethodBase.GetCurrentMethod().Name).Error(ex, ex.Message)
        End Try
    End Sub

    Private Sub cboOwners_Leave(sender As Object, e As System.EventArgs) Handles cboOwners.Leave
        Try
            ' Same exact-text resolution as the employee combo: the first item whose text equals
            ' the typed text is selected, otherwise -1.
            Dim iOwnIndex As Integer = -1
            For Each sName In cboOwners.Items
                If cboOwners.Text = sName.ToString Then
                    iOwnIndex = cboOwners.Items.IndexOf(sName)
                    Exit For
                End If
            Next
            cboOwners.SelectedIndex = iOwnIndex
        Catch ex As Exception
            _logger.ForContext("MethodName", Reflection.MethodBase.GetCurrentMethod().Name).Error(ex, ex.Message)
        End Try
    End Sub

    Private Sub cboOtherPayees_Leave(sender As Object, e As System.EventArgs) Handles cboOtherPayees.Leave
        Try
            ' Same exact-text resolution as the other payee combos; no match leaves the combo with
            ' no selection.
            Dim iOPayeeIndex As Integer = -1
            For Each sName In cboOtherPayees.Items
                If cboOtherPayees.Text = sName.ToString Then
                    iOPayeeIndex = cboOtherPayees.Items.IndexOf(sName)
                    Exit For
                End If
            Next
            cboOtherPayees.SelectedIndex = iOPayeeIndex
        Catch ex As Exception
            _logger.ForContext("MethodName", Reflection.MethodBase.GetCurrentMethod().Name).Error(ex, ex.Message)
        End Try
    End Sub

#End Region 'Flip Flop section designer events

    Private Sub ProcessVendorDoesNotExists(vendorText As String)
        Dim sNew, sNewVend As String
        sNew = ""
        Dim ds As New DataSet
        sNewVend = ""

        ' Looks up vendors by the typed name for the current client; the rows land in table "VN"
        ' of the local DataSet.
        sNewVend = "EXEC LoadVendorsByName " & xNullFunctions.sNull(vendorText, 1, True) & ", " & xNullFunctions.iNull(curClientID, 1, True)
        DT.SelectFill(sNewVend, "VN", ds, sNew)

        If ds.Tables("VN").Rows.Count > 0 Then
            ' The loop stops at the first row whose DoNotAllow flag is false, and the resulting
            ' flag decides whether the warning below ends the method or the assign/create dialog
            ' runs.
            Dim bAllowVendor As Boolean = True
            For Each dr As DataRow In ds.Tables("VN").Rows
                If Not xNullFunctions.bNull(dr("DoNotAllow"), 0, True) Then
                    bAllowVendor = False
                    Exit For
                End If
            Next

            If bAllowVendor Then
                Common_Objects.Globals.MessageBox_THREADSAFE(Me, "This vendor is on the Do-Not-Allow list for " & Me.cboClients.Text & ".", "Vendor Not Allowed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                ' Clears both the index and the text so the rejected name does not come back on
                ' the next Leave.
                cboVendors.Selectedindex = -1
                cboVendors.Text = ""
                FocusVendorSection(False)
                Return
            End If

            Dim frmNewVendor As New frmNewVendor(vendorText, cboClients.Text)
            If frmNewVendor.ShowDialog() = DialogResult.OK Then
                Dim dr As DataRow
                If frmNewVendor.rAssign.Checked Then
                    ' An assignment is written only when exactly one vendor matched, because the
                    ' single row supplies the VendorID; with several matches nothing is assigned.
                    If ds.Tables("VN").Rows.Count = 1 Then
                        dr = ds.Tables("VN").Rows(0)
                        sNewVend = "EXEC SetVendorAssignment " & xNullFunctions.iNull(dr("VendorID"), 1, True) & ", " & Enums.ObjectTypes.Vendor & ", " & xNullFunctions.iNull(curClientID, 1, True) & ", 2"
                        DT.ExecuteSQL(sNewVend, sNew, Nothing)
                    End If
                ElseIf frmNewVendor.rCreate.Checked Then
                    EventFactory.Factory.RaiseCreateNewVendorEvent(vendorText, curClientID)
                End If

            End If
        Else
            If Common_Objects.Globals.MessageBox_THREADSAFE(Me, "A vendor by the name '" & vendorText & "' does not exist. Do you want to create a new vendor record?", "New Vendor", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                EventFactory.Factory.RaiseCreateNewVendorEvent(vendorText, curClientID)
            End If
            ' The section is cleared whether or not the user asked to create the vendor, so the
            ' unknown name is not left in the combo.
            ClearVendorSection()
        End If
    End Sub

    Private Sub cboVendors_Leave(sender As Object, e As System.EventArgs) Handles cboVendors.Leave, cboVendorCode.Leave
        Dim selectedIndex = GetVendorSelectedIndex(sender)
        ' An empty combo falls back to _newVendorName, which ClearVendorSection resets to empty;
        ' IIf evaluates both branches before choosing.
        Dim vendorText As String = IIf(String.IsNullOrEmpty(cboVendors.Text), _newVendorName, cboVendors.Text)

        ' Only leaving the name combo with unmatched, non-empty text triggers the lookup; leaving
        ' the code lookup always goes down the sync path.
        If selectedIndex < 0 AndAlso vendorText <> "" AndAlso sender Is cboVendors Then
            ProcessVendorDoesNotExists(vendorText)
        Else
            Try
                ' Both controls take the same index, so the two item lists must hold the same
                ' vendors in the same order.
                If cboVendors.Selectedindex <> selectedIndex Then
                    cboVendors.Selectedindex = selectedIndex
                End If
                If cboVendorCode.Selectedindex <> selectedIndex Then
                    cboVendorCode.Selectedindex = selectedIndex
                End If
            Catch ex As Exception
                _logger.ForContext("MethodName", Reflection.MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
            End Try
            ' bVendorLeaving is true only while VendorCodesTab moves focus, and is set back to
            ' false straight after.
            bVendorLeaving = True
            VendorCodesTab(sender)
            bVendorLeaving = False
        End If
        TestForRecurringInvoices(sender, e)
    End Sub

    Private Function GetVendorSelectedIndex(sender As Object) As Integer
        Dim iIndex As Integer
        Dim selectedIndex As Integer = -1
        ' With no vendors loaded, -1 is returned before any matching.
        If cboVendorCode.Items Is Nothing OrElse Not cboVendorCode.Items.Any() Then
            iIndex = selectedIndex
            Return iIndex
        End If
        If TypeOf sender Is InvoiceEntryGridLookup Then
            Dim searchInput As String = String.Empty
            ' Text from the code lookup is used only when it is not blank; the name combo's text
            ' is used as it stands.
            If sender Is cboVendorCode And Not String.IsNullOrWhiteSpace(cboVendorCode.Text) Then
                searchInput = cboVendorCode.Text
            ElseIf sender Is cboVendors Then
                searchInput = cboVendors.Text
            End If
            Dim vendor As Vendor
            For Each vendor In cboVendorCode.Items
                If searchInput = vendor.Name Then
                    ' The match is found in cboVendorCode's items, but the index comes from the
                    ' sender's own list, relying on both lists being aligned.
                    selectedIndex = CType(sender, InvoiceEntryGridLookup).Items.IndexOf(vendor)
                    Exit For
                End If
            Next
        End If
        iIndex = selectedIndex
        Return iIndex
    End Function

    Private Sub VendorCodesTab(sender As Object)
        ' Focus is redirected only when the vendor tab-key flag is set.
        If Not _keyTabPressedVendor Then
            Return
        End If
        ' If the control being left sits to the left of its partner and nothing is selected, focus
        ' moves to the partner instead of jumping ahead to the bank GL account.
        If sender Is cboVendors And cboVendors.Left < cboVendorCode.Left And cboVendors.SelectedItem Is Nothing Then
            cboVendorCode.Focus()
            Return
        End If
        If sender Is cboVendorCode And cboVendorCode.Left < cboVendors.Left And cboVendorCode.SelectedItem Is Nothing Then
            cboVendors.Focus()
            Return
        End If
        cboBankGLAccounts.Focus()
    End Sub


    Private Sub cboVendors_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboVendors.SelectedIndexChanged
        Try

            Dim vendor As Vendor = DirectCast(cboVendors.SelectedItem, Vendor)

            pbViewVendor.Visible = rVendor.Checked
            If pbViewVendor.Visible = True Then
                pbViewEmployee.Visible = False
                pbViewOtherPayee.Visible = False
                pbViewOwner.Visible = False
            End If

            ' Returns early before any vendor-dependent state such as curVendorID or payment terms
            ' is changed.
            If RequireValidateNewVendor() Then
                Return
            End If
            ' PaymentTypesTerms is split on ':' and the second part is read as the terms value.
            ' For example "2:30" gives ["2","30"], and the item whose Value is 30 is selected. A
            ' null vendor leaves the array Nothing, so this step is skipped. A non-numeric second
            ' part throws and jumps to the log, skipping the remaining steps.
            Dim vendorTypePaymentTerms() As String = vendor?.PaymentTypesTerms.ToString().Split(":"c)
            LoadPaymentMethodsForSelectedVendor()
            If vendor Is Nothing Then
                cboVendorCode.SelectedItem = Nothing
            Else
                ' The selected vendor is matched to the code list by name.
                For Each vc As Vendor In cboVendorCode.Items
                    If vc.Name = vendor.Name Then
                        cboVendorCode.SelectedItem = vc
                        Exit For
                    End If
                Next
            End If
            If vendorTypePaymentTerms IsNot Nothing Then
                If vendorTypePaymentTerms.Length > 1 Then
                    Dim intPaymentTerms = CType(vendorTypePaymentTerms(1), Integer)
                    For Each item As Common_Objects.ListItem In cboPaymentTerms.Items
                        If item.Value = intPaymentTerms Then
                            cboPaymentTerms.SelectedItem = item
                            Exit For
                        End If
                    Next
                End If
            End If

            If vendor Is Nothing Then
                curVendorID = 0
            Else
                curVendorID = vendor.Id
            End If

            ' curVendorID must be set before LoadVendorCodes and the 1099 and insurance checks,
            ' because they all take or may read it.
            LoadVendorCodes()

            lbl1099Required.Visible = IsVendor1099Required(curVendorID)
            lblInsuranceExpired.Visible = IsInsuranceExpired(curVendorID)
            ' The insurance label's Top depends on whether the 1099 label is also visible (178
            ' with both, 162 alone); if it is hidden its position is left unchanged.
            If lbl1099Required.Visible = True And lblInsuranceExpired.Visible = True Then
                lblInsuranceExpired.Top = 178
            ElseIf lblInsuranceExpired.Visible Then
                lblInsuranceExpired.Top = 162
            End If

            ' The combine default is applied only to new invoices, so editing an existing invoice
            ' keeps its stored setting.
            If bIsNewInvoice Then chkCombine.Checked = GetCombinePaymentDefault(curVendorID)

        Catch ex As Exception
            _logger.ForContext("MethodName", Reflection.MethodBase.GetCurrentMethod().Name).Error(ex, ex.Message)
        End Try
    End Sub

    Private Sub ClearVendorSection()
        _newVendorName = String.Empty
        cboVendorCode.SelectedItem = Nothing
        cboVendorCode.EditValue = Nothing
        ' SelectedItem, EditValue and the popup view selection are all cleared, so no stale grid
        ' row stays highlighted.
        cboVendorCode.Properties.View.ClearSelection()

        cboVendors.SelectedItem = Nothing
        cboVendors.EditValue = Nothing
        cboVendors.Properties.View.ClearSelection()

        cboPaymentMethods.SelectedItem = Nothing
    End Sub

    Private Sub pbViewVendor_Click(sender As Object, e As EventArgs) Handles pbViewVendor.Click
        Try
            Cursor = Cursors.WaitCursor
            Application.DoEvents()
            ' Stays 0 unless the vendor radio is checked and a vendor is selected, so the view
            ' event can be raised with 0.
            Dim vendorId As Integer = 0

            If rVendor.Checked And cboVendors.SelectedItem IsNot Nothing Then
                vendorId = DirectCast(cboVendors.SelectedItem, Vendor).Id
            End If

            EventFactory.Factory.RaiseViewVendorEvent(vendorId)
        Catch ex As Exception
            _logger.ForContext("MethodName", Reflection.MethodBase.GetCurrentMethod().Name).Error(ex, ex.Message)
        End Try

        ' The cursor is restored outside the Try, so it returns to normal even after a logged
        ' exception.
        Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

End Class
