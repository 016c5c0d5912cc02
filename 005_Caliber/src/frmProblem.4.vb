' Fills the problem form's grid and drop-down lists from stored procedures run through
' DT.SelectFill, with each loader clearing its control first and then adding one object per
' returned row. Every loader runs inside a method timer. Most rethrow exceptions, but
' LoadProblemStatuses catches them and shows a message box. Several loaders read form state set
' elsewhere (curProblem and curClient) and write back to it. LoadVendors fills curClient.Vendors
' and may set curVendor, and LoadProblemStatuses falls back on curProblem.BaseStatus.
Imports Common_Objects
Imports APClasses
Imports AlmeVo
Imports SharedObjects
Imports ControlsLib
Imports CaliberData
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls

Partial Class frmProblem
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "

#End Region

    Private Sub LoadTimeMaterialsEntries()
        Using LoggingService.MethodTimeLogger.TimeMethod()
            Try
                Dim DS As New DataSet
                Dim errStr As String = ""
                Dim totalAmount As Decimal = 0
                ' These two flags drive the toolbar. Any uninvoiced entry enables invoice
                ' creation, and any invoiced entry enables viewing invoices. If the query fails,
                ' both stay False and the total shows as zero.
                Dim openTMEntries As Boolean = False
                Dim invoicedTMEntries As Boolean = False

                Dim strSQL As String = ""

                dgTM.ClearDG()

                strSQL = "EXEC LoadTimeMaterialsEntries " & xNullFunctions.iNull(curProblem.ProblemID, 1)

                If DT.SelectFill(strSQL, "TME", DS, errStr) = True Then
                    For Each row As System.Data.DataRow In DS.Tables("TME").Rows
                        Dim TMEntry As New TimeMaterialEntry(row)

                        Dim SDGR As New DJDataGridViewRow
                        SDGR.Tag = TMEntry
                        ' Choose is 1-based, so Type 0 gives "Time", 1 gives "Materials" and 2
                        ' gives "Services", while any other Type yields Nothing. The cell values
                        ' must stay in the same order as the dgTM columns. The entry object is
                        ' kept in Tag so later handlers can reach it from the row.
                        SDGR.CreateCells(dgTM, TMEntry.Invoiced, TMEntry.Date.ToShortDateString, Choose(TMEntry.Type + 1, "Time", "Materials", "Services"), TMEntry.Name, TMEntry.Description, TMEntry.Quantity, FormatCurrency(TMEntry.UnitCost, , , , , "$"), FormatCurrency(TMEntry.TotalCost, , , , , "$"), TMEntry.SalesTax)

                        ' The total sums every returned entry, invoiced or not. For example,
                        ' entries costing 100 and 25.50 show "Total:  $125.50".
                        totalAmount += TMEntry.TotalCost
                        If TMEntry.Invoiced = False Then openTMEntries = True Else invoicedTMEntries = True
                    Next
                End If

                tsbViewInvoices.Enabled = invoicedTMEntries

                dgTM.ClearSelection()
                dgTM.AutoResizeColumns()
                Label23.Text = "Total:  " & FormatCurrency(totalAmount, , , , , "$")
                ' Sets the label's left edge so its right edge lines up with the grid's right
                ' edge, using the label's width after the new text is assigned.
                Label23.Left = dgTM.Right - Label23.Width

                tsbTMCreateInvoice.Enabled = openTMEntries

                dgTM.SetProperties()
            Catch
                Throw
            End Try
        End Using
    End Sub

    Private Sub LoadLocations(Optional Location As String = "")
        Using LoggingService.MethodTimeLogger.TimeMethod(Location)
            Try

                Dim DS As New DataSet
                Dim errStr As String = ""
                Dim strSQL As String = ""

                cboLocations.Items.Clear()

                strSQL = "EXEC LoadMaintenanceCompanyLocations"

                If DT.SelectFill(strSQL, "C", DS, errStr) = True Then
                    For Each row As System.Data.DataRow In DS.Tables("C").Rows
                        Dim MCC As New TaxType(row)
                        cboLocations.Items.Add(MCC)
                    Next
                End If
                ' The "<new location>" string is always added last, after the query rows. So only
                ' the items before it are TaxType objects.
                cboLocations.Items.Add("<new location>")

                If Location <> "" Then
                    ' The loop stops at Count - 2 to skip the trailing "<new location>" item,
                    ' which could not be cast to TaxType. If no location matches, the list is left
                    ' with nothing selected because it was just cleared.
                    For x As Integer = 0 To cboLocations.Items.Count - 2
                        Dim FT As TaxType = cboLocations.Items.Item(x)
                        If Location = FT.Location Then
                            cboLocations.SelectedIndex = x
                            Exit Sub
                        End If
                    Next
                End If


            Catch
                Throw
            End Try
        End Using
    End Sub
    Private Sub LoadMaintenanceCompanyEmployees()
        Using LoggingService.MethodTimeLogger.TimeMethod()
            Try
                Dim DS As New DataSet
                Dim errStr As String = ""
                Dim strSQL As String = ""

                cboAssignedTo.Items.Clear()

                strSQL = "EXEC LoadMaintenanceCompanyEmployees"
                If DT.SelectFill(strSQL, "C", DS, errStr) = True Then
                    For Each row As System.Data.DataRow In DS.Tables("C").Rows
                        ' Each employee is stored as a ListItem holding the display name and the
                        ' numeric ID, with nulls converted by sNull and iNull.
                        cboAssignedTo.Items.Add(New ListItem(sNull(row("Name")), iNull(row("ID"))))
                    Next
                End If
            Catch
                Throw
            End Try
        End Using
    End Sub
    Private Sub LoadEmployees()
        Using LoggingService.MethodTimeLogger.TimeMethod()
            Try
                Dim DS As New DataSet
                Dim errStr As String = ""
                Dim strSQL As String = ""

                cboInspectors.Items.Clear()
                ' The homeowner entry, with ID -1, is added before the query runs. It is therefore
                ' always first and is present even when the query fails.
                cboInspectors.Items.Add(New ListItem("[ homeowner ]", -1))
                strSQL = "EXEC LoadProblemInspectors"
                If DT.SelectFill(strSQL, "Ins", DS, errStr) = True Then
                    ' When the result has no Active column, a computed column evaluating to True
                    ' is added. Every inspector then passes the filter below.
                    If DS.Tables("Ins").Columns.Contains("Active") = False Then
                        DS.Tables("Ins").Columns.Add("Active", GetType(Boolean), True)
                    End If
                    For Each row As System.Data.DataRow In DS.Tables("Ins").Rows
                        If bNull(row("Active")) Then
                            cboInspectors.Items.Add(New ListItem(sNull(row("Inspector")), iNull(row("InspectorID"))))
                        End If
                    Next
                End If
                ' After a reload no inspector is preselected, so the caller must choose one.
                cboInspectors.SelectedIndex = -1
            Catch
                Throw
            End Try
        End Using
    End Sub

    Private Sub LoadVendors()
        Using LoggingService.MethodTimeLogger.TimeMethod()
            Try
                cboVendors.Items.Clear()

                ' Vendors are fetched once per client and kept on curClient.Vendors. When that
                ' list already has entries, no query runs.
                If curClient IsNot Nothing AndAlso curClient.Vendors.Count = 0 Then
                    Dim DS As New DataSet
                    Dim errStr As String = ""
                    Dim strSQL As String = ""
                    strSQL = String.Format("EXEC [LoadVendorsForClient] {0}", xNullFunctions.iNull(curClient.ClientID, 1))
                    If Not DT.SelectFill(strSQL, "V", DS, errStr) Then MessageBox.Show(errStr, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
                    For Each row As DataRow In DS.Tables("V").Rows
                        Dim CV As New ClientVendor(row, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)

                        'Inactive vendors attached to client can be used
                        Dim intializeVendor As Boolean = False
                        Dim isActive As Boolean = bNull(row("IsActive"))
                        ' An inactive vendor is kept only when it is the vendor already assigned
                        ' to the current problem. This lets an existing assignment still resolve.
                        If isActive Then
                            intializeVendor = True
                        Else
                            If curProblem IsNot Nothing AndAlso curProblem.VendorID = CV.VendorID Then intializeVendor = True
                        End If
                        If intializeVendor Then
                            curClient.Vendors.Add(CV)
                            ' curVendor is set when a kept vendor matches the problem's VendorID,
                            ' which happens only during a fresh load.
                            If CV.VendorID = curProblem.VendorID Then curVendor = CV
                        End If
                    Next
                End If

            Catch
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The default selStatID of -1 means no status is preselected.
    ''' </summary>
    Private Sub LoadProblemStatuses(Optional selStatID As Integer = -1)
        Using LoggingService.MethodTimeLogger.TimeMethod(selStatID)
            Dim errstr, strSQL As String
            errstr = ""
            strSQL = ""

            Try
                Dim DS As New DataSet
                cmbProblemStatus.Items.Clear()
                strSQL = "EXEC LoadProblemStatuses"
                If DT.SelectFill(strSQL, "PS", DS, errstr) = False Then MsgBox(errstr, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName) : Exit Sub

                Dim selectPS As ProblemStatus = Nothing
                For Each row As DataRow In DS.Tables("PS").Rows
                    Dim PS As New ProblemStatus(row)
                    cmbProblemStatus.Items.Add(PS)
                    If selStatID = PS.StatusID Then selectPS = PS
                Next
                ' If the requested status was not among the returned rows, the first system status
                ' whose BaseType equals curProblem.BaseStatus is selected instead. For example, a
                ' problem with status 12 would get that base type's system status if no returned
                ' row has StatusID 12. If nothing matches, nothing is selected.
                If selectPS IsNot Nothing Then
                    cmbProblemStatus.SelectedItem = selectPS
                ElseIf selStatID > -1 Then
                    'Set problem state on current base status if current status is inactive
                    For Each sysStatus As ProblemStatus In cmbProblemStatus.Items
                        If sysStatus.BaseType = curProblem.BaseStatus And sysStatus.IsSystemType Then
                            cmbProblemStatus.SelectedItem = sysStatus
                            Exit For
                        End If
                    Next
                End If
            Catch err As Exception
                ' Unlike the other loaders, this one reports errors in a message box instead of
                ' rethrowing them, so callers continue after a failure.
                MsgBox(err.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End Try
        End Using
    End Sub

    Private Sub LoadKBCategories()
        Using LoggingService.MethodTimeLogger.TimeMethod()
            Try
                Dim errStr As String = ""

                Dim DS As New DataSet
                Dim strSQL As String = ""
                cboCategories.Items.Clear()
                strSQL = String.Format("EXEC LoadClientKBCategories 1, {0}", xNullFunctions.iNull(curClient.ClientID, 1))
                If Not DT.SelectFill(strSQL, "KBC", DS, errStr) Then MessageBox.Show(errStr, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
                For Each row As System.Data.DataRow In DS.Tables("KBC").Rows
                    ' A category is listed when it is active or is the problem's current category,
                    ' and only if its Assigned flag is set. An inactive but assigned category
                    ' already on the problem therefore still appears.
                    If Not bNull(row("Inactive")) Or curProblem.KBCatID = iNull(row("KBCatID")) Then
                        If bNull(row("Assigned")) Then
                            Dim KBC As New KBCategory(row)
                            cboCategories.Items.Add(KBC)
                        End If
                    End If
                Next
                ' The list starts with nothing selected, so the caller must choose the problem's
                ' category.
                cboCategories.SelectedIndex = -1
            Catch
                Throw
            End Try
        End Using
    End Sub

    Private Sub LoadTemplates()
        Using LoggingService.MethodTimeLogger.TimeMethod()
            Try
                Dim DS As New DataSet
                Dim strSQL As String = ""
                Dim errStr As String = ""
                cboTemplates.Items.Clear()
                If curClient IsNot Nothing Then
                    strSQL = "EXEC LoadTemplatesForClient 1, " & iNull(curClient.ClientID, 1)
                    If Not DT.SelectFill(strSQL, "Tmp", DS, errStr) Then MessageBox.Show(errStr, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub
                    Dim DefaultTMP As Template = Nothing
                    For Each row As DataRow In DS.Tables("Tmp").Rows
                        Dim T As Template = New Template(row, SharedObjects.Globals.gUsr)
                        ' The default is the row whose DefaultTemplate value equals its own
                        ' TemplateID. If several rows match, the last one wins.
                        If iNull(row("DefaultTemplate")) = T.TemplateID Then DefaultTMP = T
                        cboTemplates.Items.Add(T)
                    Next
                    ' Without a default the first template is selected, and an empty list leaves
                    ' nothing selected. With no curClient the list simply stays empty.
                    If DefaultTMP Is Nothing Then
                        If cboTemplates.Items.Count > 0 Then cboTemplates.SelectedIndex = 0
                    Else
                        cboTemplates.SelectedItem = DefaultTMP
                    End If
                End If

            Catch
                Throw
            End Try
        End Using
    End Sub
End Class
