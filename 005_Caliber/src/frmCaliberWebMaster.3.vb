' Sets up the screen that chooses which clients use the web portal and that shows the portal's
' default settings. On load it reads the directory-listing switch, fills the client grid and the
' settings controls, and builds the node trees. A checkbox change in the grid asks the user to
' confirm a monthly charge, then saves the flag through the SaveCaliberWebSetting procedure and
' copies it onto the row's Client object. A header click sets every row at once and sends all
' saves in one batch. bGlobalCheck stops the per-cell handlers during that batch, and bSelect
' records whether the next header click checks or unchecks.
Imports Common_Objects
Imports ControlsLib
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports Reports
Imports SharedObjects
Imports Hydra

Partial Public Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents fStatus As frmStatus

    Private Sub frmCaliberWebMaster_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        dgClients.Columns(0).HeaderCell.ToolTipText = "Check All"

        ' This must run before LoadSettings, because the same flag decides at the end of
        ' LoadSettings whether directory listing options are loaded. A missing setting falls back
        ' to the default passed to bNull.
        bShowDirectoryListingTab = CBool(bNull(CommonFunctions.GetSetting("ShowDirectoryListing"), 0, True))
        tpDirectoryListing.PageVisible = bShowDirectoryListingTab

        LoadClients()
        LoadSettings()

        rootNode = CreateRootNode()
        rootLinkNode = CreateRootLinkNode()

        LoadNodes()
        LoadLinkNodes()

        dgClients.AllowUserToEditRows = True
        ' Users without the Administrator role get a read-only grid, and the header click handler
        ' refuses them separately.
        dgClients.ReadOnly = Not gUsr.CheckRoleProperty("Administrator")
        dgClients.IsNotAdmin = Not gUsr.CheckRoleProperty("Administrator")
    End Sub

    ''' <summary>
    ''' Checks a client's row when its ID appears in the Clients query, which takes only clients
    ''' that use the web portal, are not deleted and are not inactive. Grid rows are added only for
    ''' clients that are active and whose main module is not the mortgage QM module.
    ''' </summary>
    Private Sub LoadClients()
        Dim ds As New DataSet
        Dim err As String = ""
        Dim clnts As New ArrayList
        Dim iCheck As Integer = 0

        Dim sSQL As String = ""

        sSQL = "SELECT ClientID FROM Clients WHERE UseCaliberWeb = 1 AND IsDeleted = 0 AND ISNULL(InActive, 0) = 0"

        DT.SelectFill(sSQL, "WEB", ds, err)

        For Each r As DataRow In ds.Tables("WEB").Rows
            ' iNull gives the list integer IDs, so Contains can match them against c.ClientID
            ' below.
            clnts.Add(iNull(r("ClientID")))
        Next

        dgClients.ClearDG()

        gCore.Clients.Sort()
        For Each c As Client In gCore.Clients
            If c.IsActive And c.MainModule <> Enums.CaliberMainModules.ModuleMortgageQM Then
                Dim dgr As New DJDataGridViewRow
                Dim on1 As Boolean = clnts.Contains(c.ClientID)
                If on1 Then iCheck += 1
                ' The Client object kept in Tag is what the change handlers later read the ID from
                ' and update.
                dgr.Tag = c
                dgr.CreateCells(dgClients, on1, c.Name)
            End If
        Next

        ' If every row starts checked, the next header click must uncheck all. For example, 3 rows
        ' with 3 checked sets bSelect to False. An empty grid also matches, since 0 equals 0.
        If iCheck = dgClients.AllRows.Count Then
            bSelect = False
            dgClients.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
        End If

        dgClients.SetProperties()
    End Sub

    ''' <summary>
    ''' Runs only for user edits to the checkbox column. While bGlobalCheck is True, the header
    ''' click is setting the cells itself and saves them in its own batch.
    ''' </summary>
    Private Sub dgClients_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgClients.CellValueChanged
        Dim sSQLD As String = ""
        Dim err As String = ""

        Dim dgr As DataGridViewRow = dgClients.AllRows(e.RowIndex)

        If bGlobalCheck = False And e.ColumnIndex = 0 And e.RowIndex >= 0 Then
            ' Only turning a client on asks about the monthly charge. Declining puts the cell back
            ' to False and saves nothing here.
            If dgClients.GetCellValue(dgr, colCheck.Index) = True Then
                If MsgBox("A monthly charge will be incurred for this client.  Are you sure you want to do this?" & vbCrLf & vbCrLf & "Click 'Yes' to accept this monthly charge, or 'No' to decline.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Monthly Charges Acceptance") = MsgBoxResult.No Then
                    dgClients.SetCellValue(dgr, colCheck.Index, False)
                    Exit Sub
                End If
            End If

            If dgClients.GetCellValue(dgr, e.ColumnIndex) = True Then
                ' Arguments are the client ID, the new flag and the current user's RefID. The
                ' Client object is updated after the save so that the in-memory state matches the
                ' database.
                sSQLD = "EXEC [SaveCaliberWebSetting] " & sqr(DirectCast(dgClients.AllRows(e.RowIndex).Tag, Common_Objects.Client).ClientID, 1) & ", " & sqr(True, 1) & ", " & sqr(gUsr.RefID, 1)
                DT.ExecuteSQL(sSQLD, err)
                DirectCast(dgClients.AllRows(e.RowIndex).Tag, Common_Objects.Client).UseCaliberWeb2 = True
            Else
                sSQLD = "EXEC [SaveCaliberWebSetting] " & sqr(DirectCast(dgClients.AllRows(e.RowIndex).Tag, Common_Objects.Client).ClientID, 1) & ", " & sqr(False, 1) & ", " & sqr(gUsr.RefID, 1)
                DT.ExecuteSQL(sSQLD, err)
                DirectCast(dgClients.AllRows(e.RowIndex).Tag, Common_Objects.Client).UseCaliberWeb2 = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules as CellValueChanged, but the decision uses the incoming newvalue rather than the
    ''' cell's current value.
    ''' </summary>
    Private Sub dgClients_CellValueChanging(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs, newvalue As Object) Handles dgClients.CellValueChanging
        Dim sSQLD As String = ""
        Dim err As String = ""
        Dim dgr As DataGridViewRow = dgClients.AllRows(e.RowIndex)

        If bGlobalCheck = False And e.ColumnIndex = 0 And e.RowIndex >= 0 Then
            ' xNull turns DBNull into Nothing, and Nothing compared with True is False. So an
            ' empty new value skips the prompt and is saved as False.
            If (xNull(newvalue) = True) Then
                If MsgBox("A monthly charge will be incurred for this client.  Are you sure you want to do this?" & vbCrLf & vbCrLf & "Click 'Yes' to accept this monthly charge, or 'No' to decline.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Monthly Charges Acceptance") = MsgBoxResult.No Then
                    ' Each DoEvents lets the grid handle pending messages before the next
                    ' selection or value change. The row is reselected after the value is reset to
                    ' False.
                    dgClients.ClearSelection()
                    Application.DoEvents()
                    dgClients.SelectRow(dgr)
                    Application.DoEvents()
                    dgClients.SetCellValue(dgr, colCheck.Index, False)
                    Application.DoEvents()
                    dgClients.ClearSelection()
                    Application.DoEvents()
                    dgClients.SelectRow(dgr)
                    Application.DoEvents()
                    Exit Sub
                End If
            End If

            If (xNull(newvalue) = True) Then
                sSQLD = "EXEC [SaveCaliberWebSetting] " & sqr(DirectCast(dgClients.AllRows(e.RowIndex).Tag, Common_Objects.Client).ClientID, 1) & ", " & sqr(True, 1) & "," & sqr(gUsr.RefID, 1)
                DT.ExecuteSQL(sSQLD, err)
                DirectCast(dgClients.AllRows(e.RowIndex).Tag, Common_Objects.Client).UseCaliberWeb2 = True
            Else
                sSQLD = "EXEC [SaveCaliberWebSetting] " & sqr(DirectCast(dgClients.AllRows(e.RowIndex).Tag, Common_Objects.Client).ClientID, 1) & ", " & sqr(False, 1) & "," & sqr(gUsr.RefID, 1)
                DT.ExecuteSQL(sSQLD, err)
                DirectCast(dgClients.AllRows(e.RowIndex).Tag, Common_Objects.Client).UseCaliberWeb2 = False
            End If
        End If
    End Sub

    Private Sub dgClients_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgClients.ColumnHeaderMouseClick
        If Not gUsr.CheckRoleProperty("Administrator") Then Exit Sub

        Dim sSQLD As String = ""
        Dim err As String = ""

        ' Only the checkbox column header acts. The charge prompt appears only when checking all,
        ' and cancelling leaves every row unchanged.
        If e.ColumnIndex = 0 Then
            If bSelect = True Then
                If MsgBox("A monthly charge will be incurred for each client.  Are you sure you want to do this?" & vbCrLf & vbCrLf & "Click 'OK' to accept this monthly charge, or 'Cancel' to decline.", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "Monthly Charges Acceptance") = MsgBoxResult.Cancel Then Exit Sub
            End If

            ' Set before any cell is touched, so that assigning Cells(0).Value below does not
            ' prompt or save once per row.
            bGlobalCheck = True

            dgClients.ClearSelection()

            Dim lCommandLines As New ArrayList
            For Each dgr As DataGridViewRow In dgClients.AllRows
                dgr.Cells(0).Value = bSelect
                DirectCast(dgr.Tag, Common_Objects.Client).UseCaliberWeb2 = bSelect

                ' The commands are collected and sent together by ExecuteMultiple instead of one
                ' ExecuteSQL call per row.
                sSQLD = "EXEC [SaveCaliberWebSetting] " & sqr(DirectCast(dgr.Tag, Common_Objects.Client).ClientID, 1) & "," & sqr(bSelect, 1) & "," & sqr(gUsr.RefID, 1)
                lCommandLines.Add(sSQLD)
            Next

            If lCommandLines.Count > 0 Then DT.ExecuteMultiple(lCommandLines, err)

            ' Flipped after the saves, so the header text and tooltip describe what the next click
            ' will do.
            bSelect = Not bSelect
            If bSelect = True Then
                dgClients.Columns(0).HeaderText = "R"
                dgClients.Columns(0).HeaderCell.ToolTipText = "Check All"
            Else
                dgClients.Columns(0).HeaderText = "£"
                dgClients.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
            End If

            ' Cleared at the end so that single-cell edits are handled again.
            bGlobalCheck = False
        End If
    End Sub

    Private Sub LoadSettings()
        ' Setting the controls below raises their change events. bIsLoading is True for exactly
        ' that span and is cleared after the payment providers and directory options are loaded.
        bIsLoading = True

        curWebSettings = New CaliberWebSettings

        curWebSettings.LoadSettings(0)

        With curWebSettings
            chkCC.Checked = .ClientContacts
            chkCCCompliance.Checked = .CCCompliance
            chkCCArchitectural.Checked = .CCArchitectural
            chkCArchitectural.Checked = .CArchitectural1
            chkNotifyMgmtCo.Checked = .CArchitecturalNotify
            chkCCDelinquency.Checked = .CCDelinquency
            chkCCDocuments.Checked = .CCDocuments
            chkCCInvoices.Checked = .CCInvoices
            chkCCMaintenance.Checked = .CCMaintenance
            chkCCNotifications.Checked = .CCNotifications
            chkCCServiceRequest.Checked = .CCServiceRequest
            chkCCProfile.Checked = .CCProfile
            chkCCWebLinks.Checked = .CCWebLinks

            chkC.Checked = .Contacts

            chkCACHSetup.Checked = .CACHSetup
            txtACHNotice.Text = .CACHNotice1
            ' The two ACH sub-options show their stored values only when ACH setup is on;
            ' otherwise they are shown unchecked.
            If chkCACHSetup.Checked Then
                chkACHAllowDistribution.Checked = .ACHAllowDistribution
                chkACHAllowManual.Checked = .ACHAllowManualAmount
            Else
                chkACHAllowDistribution.Checked = False
                chkACHAllowManual.Checked = False
            End If

            chkCAccounting.Checked = .CAccounting
            chkCCompliance.Checked = .CCompliance
            chkCDocuments.Checked = .CDocuments
            chkCMaintenance.Checked = .CMaintenance
            chkCNotifications.Checked = .CNotifications
            chkCServiceRequest.Checked = .CServiceRequest
            chkCProfile.Checked = .CProfile
            chkCProfileMailingAddress.Checked = .CProfileMailingAddress
            chkCProfileDisplayName.Checked = .CProfileDisplayName
            chkCWebLinks.Checked = .CWebLinks

            chkShowFullScreen.Checked = .ShowFullScreen
            chkAllowAddress.Checked = .AllowUnitAddressForAccount()
            ' Exactly one of the two address radio buttons is set: unit address when
            ' UseUnitAddress is True, mailing address otherwise.
            If .UseUnitAddress = True Then
                rUseUnitAddress.Checked = True
            Else
                rUseMailingAddress.Checked = True
            End If

            chkSendEmail.Checked = .SendEmail
            ' The email address is shown only when both SendEmail and EmailOther are True. For
            ' example, SendEmail True with EmailOther False gives a blank box.
            If .SendEmail = True Then
                chkEmailManager.Checked = .EmailManager
                chkEmailOther.Checked = .EmailOther
                If .EmailOther = True Then
                    txtEmail.Text = .Email
                Else
                    txtEmail.Text = ""
                End If
            Else
                chkEmailManager.Checked = False
                chkEmailOther.Checked = False
                txtEmail.Text = ""
            End If

            chkAlphaOrder.Checked = .AlphaOrder
            chkHideMailMatrix.Checked = .HideMailMatrix
        End With

        LoadPaymentProviders()

        If bShowDirectoryListingTab Then LoadDirectoryListingOptions()

        bIsLoading = False
    End Sub

    ' A grid cell value read as data: DBNull becomes Nothing.
    Private Function xNull(value As Object) As Object
        If value Is Nothing OrElse IsDBNull(value) Then Return Nothing
        Return value
    End Function

    ' SQL literal text for a value (dir 1 writes, as the xNullFunctions do): Booleans as 1/0,
    ' text quoted, dates as dates, other values as integers; Nothing/DBNull as NULL.
    Private Function sqr(value As Object, dir As Integer) As String
        ' Boolean is tested first, so True and False go through bNull instead of falling through
        ' to the integer conversion.
        If TypeOf value Is Boolean Then Return CStr(xNullFunctions.bNull(value, dir))
        If TypeOf value Is String Then Return xNullFunctions.sNull(value, dir)
        If TypeOf value Is Date Then Return CStr(xNullFunctions.dNull(value, dir))
        ' Any value that is not a Boolean, String or Date, such as the numeric client IDs passed
        ' by the handlers, is written through iNull.
        Return CStr(xNullFunctions.iNull(value, dir))
    End Function
End Class
