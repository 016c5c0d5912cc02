' Fills the client web-portal settings form for the current client and loads the data behind its
' contact-group lists, document tree and document grid. Settings come from the client's saved
' record or, when none exists, a copy of the global settings seeded with the default payment
' providers, and each flag is pushed into a checkbox. The document tree depends on shared state:
' `rootNode` must exist (`CreateRootNode` builds one) before `LoadNodes` runs, and `LoadNodes`
' fills the `ds` field that the recursive `LoadSubNodes` reads. Each tree node carries its
' category `DataRow` as its tag, and `LoadFiles` reads that row from the focused node to query and
' lay out that category's documents.
Imports DevExpress.XtraTreeList.Nodes
Imports CommonObjects
Imports ControlsLib
Imports AlmeVo.xNullFunctions

Partial Public Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Replaces the `clientSettings` field on every call, so anything held in the previous object
    ''' is dropped before the controls are refreshed.
    ''' </summary>
    Private Sub LoadClientSettings()
        clientSettings = New Common_Objects.CaliberWebSettings

        clientSettings.LoadSettings(curClient.ClientID)

        ' A `SettingID` above zero is taken to mean the client has a saved record; zero or less
        ' falls through to the defaults branch below.
        If clientSettings.SettingID > 0 Then
            With clientSettings
                chkCC.Checked = .ClientContacts
                chkC.Checked = .Contacts
                chkCACHSetup.Checked = .CACHSetup
                txtACHNotice.Text = .CACHNotice1
                ' The two ACH sub-options show their stored values only when ACH setup is on;
                ' otherwise they are forced off whatever was saved.
                If chkCACHSetup.Checked Then
                    chkACHAllowDistribution.Checked = .ACHAllowDistribution
                    chkACHAllowManual.Checked = .ACHAllowManualAmount
                Else
                    chkACHAllowDistribution.Checked = False
                    chkACHAllowManual.Checked = False
                End If
                chkCAccounting.Checked = .CAccounting
                chkCCompliance.Checked = .CCompliance
                chkCArchitectural.Checked = .CArchitectural1
                chkArcNotifyMgmtCo.Checked = .CArchitecturalNotify
                chkCDocuments.Checked = .CDocuments
                chkCMaintenance.Checked = .CMaintenance
                chkCNotifications.Checked = .CNotifications
                chkCServiceRequest.Checked = .CServiceRequest
                chkCProfile.Checked = .CProfile
                chkCProfileMailingAddress.Checked = .CProfileMailingAddress
                chkCProfileDisplayName.Checked = .CProfileDisplayName
                chkCWebLinks.Checked = .CWebLinks
                ' A non-empty provider list selects the "selected providers" radio button; an
                ' empty list selects the "none" option instead.
                If .SelectedPaymentProviders.Count > 0 Then
                    rSelectedProviders.Checked = True

                    For Each c As Control In tpPaymentOptions.Controls
                        If TypeOf c Is CheckBox Then
                            ' Each checkbox's Tag is read as an integer provider ID and compared
                            ' against the saved provider list.
                            Dim tag As Integer = iNull(c.Tag, 0, True)

                            ' In read-only mode every provider box is left unchecked, even for
                            ' providers the client has selected.
                            CType(c, CheckBox).Checked = .SelectedPaymentProviders.Contains(tag) And Not bReadOnly

                            '' calpay items have a sync button
                            If CType(c, CheckBox).Text.Contains("CalPay") Then
                                ' Every button on the tab captioned "sync" in any letter case
                                ' follows this CalPay box's state; with several CalPay boxes, the
                                ' one visited last decides.
                                For Each ct As Control In tpPaymentOptions.Controls
                                    If TypeOf ct Is Button AndAlso CType(ct, Button).Text.ToLower = "sync" Then
                                        ct.Enabled = CType(c, CheckBox).Checked
                                    End If
                                Next
                            End If

                        End If
                    Next

                Else
                    rPONone.Checked = True

                End If

                chkSendEmail.Checked = .SendEmail

                ' Email recipients keep their stored values only while sending email is on;
                ' otherwise both are cleared along with the address.
                If .SendEmail Then
                    chkEmailManager.Checked = .EmailManager
                    chkEmailOther.Checked = .EmailOther

                    ' The address text is shown only when the "other" recipient is chosen, so a
                    ' stale address never appears with that option off.
                    If .EmailOther Then
                        txtEmail.Text = .Email
                    Else
                        txtEmail.Text = ""
                    End If
                Else
                    chkEmailManager.Checked = False
                    chkEmailOther.Checked = False

                    txtEmail.Text = ""
                End If

                chkHideMailMatrix.Checked = .HideMailMatrix
            End With
        Else

            '' there are no client settings, so show defaults
            clientSettings = gblSettings.Copy


            ' The global copy gets `SettingID` 0 and the current client's ID, so it is marked as
            ' having no saved record and belongs to this client, not to the global settings.
            With clientSettings
                .SettingID = 0
                .ClientID = curClient.ClientID

                chkCC.Checked = .ClientContacts
                chkC.Checked = .Contacts
                chkCACHSetup.Checked = .CACHSetup
                txtACHNotice.Text = .CACHNotice1
                If chkCACHSetup.Checked Then
                    chkACHAllowDistribution.Checked = .ACHAllowDistribution
                    chkACHAllowManual.Checked = .ACHAllowManualAmount
                Else
                    chkACHAllowDistribution.Checked = False
                    chkACHAllowManual.Checked = False
                End If

                chkCAccounting.Checked = .CAccounting
                chkCCompliance.Checked = .CCompliance
                chkCArchitectural.Checked = .CArchitectural1
                chkArcNotifyMgmtCo.Checked = .CArchitecturalNotify
                chkCDocuments.Checked = .CDocuments
                chkCMaintenance.Checked = .CMaintenance
                chkCNotifications.Checked = .CNotifications
                chkCServiceRequest.Checked = .CServiceRequest
                chkCProfile.Checked = .CProfile
                chkCProfileMailingAddress.Checked = .CProfileMailingAddress
                chkCProfileDisplayName.Checked = .CProfileDisplayName
                chkCWebLinks.Checked = .CWebLinks

                '' make sure to set the default payment processing options
                .SelectedPaymentProviders.Clear()
                ' The provider list is rebuilt from `mDefaultPaymentProviders`, skipping
                ' duplicates; when that list is `Nothing`, the selection stays empty and the
                ' "none" option is chosen.
                If Not mDefaultPaymentProviders Is Nothing Then
                    For Each processor As Integer In mDefaultPaymentProviders
                        If Not .SelectedPaymentProviders.Contains(processor) Then .SelectedPaymentProviders.Add(processor)
                    Next
                End If

                If .SelectedPaymentProviders.Count > 0 Then
                    rSelectedProviders.Checked = True

                    ' This loop has a second branch for `TGCheckBox` controls and, unlike the
                    ' saved-settings path, does not touch the sync buttons.
                    For Each c As Control In tpPaymentOptions.Controls
                        If TypeOf c Is CheckBox Then
                            Dim tag As Integer = iNull(c.Tag, 0, True)
                            CType(c, CheckBox).Checked = .SelectedPaymentProviders.Contains(tag) And Not bReadOnly
                        ElseIf TypeOf c Is TGCheckBox Then
                            Dim tag As Integer = iNull(c.Tag, 0, True)
                            CType(c, TGCheckBox).Checked = .SelectedPaymentProviders.Contains(tag) And Not bReadOnly
                        End If
                    Next

                Else
                    rPONone.Checked = True

                End If

                chkSendEmail.Checked = .SendEmail

                If .SendEmail Then
                    chkEmailManager.Checked = .EmailManager
                    chkEmailOther.Checked = .EmailOther

                    If .EmailOther Then
                        txtEmail.Text = .Email
                    Else
                        txtEmail.Text = ""
                    End If
                Else
                    chkEmailManager.Checked = False
                    chkEmailOther.Checked = False

                    txtEmail.Text = ""
                End If

                ' Hiding the mail matrix is always off for defaults rather than copied from the
                ' global settings.
                chkHideMailMatrix.Checked = False

            End With
        End If

    End Sub

    ''' <summary>
    ''' Clears and refills the list box, the combo box and `listClientContactDLO` from the same
    ''' result rows, so all three hold the same groups in the same order; the division ID stays 0
    ''' when no division is current.
    ''' </summary>
    Private Sub LoadContactGroups()
        Dim ds As New DataSet
        Dim err As String = ""
        Dim divisionID As Integer = 0
        Dim sql As String = ""

        If Not gCore.CurrentDivision Is Nothing Then
            divisionID = gCore.CurrentDivision.DivisionID
        End If

        lstContactGroups.Items.Clear()
        cboDLContactGroups.Items.Clear()

        listClientContactDLO.Clear()

        ' The ID values are concatenated straight into the `EXEC` text.
        sql = "EXEC LoadClientContactGroups " & iNull(curClient.ClientID, 1, True) & ", " & iNull(divisionID, 1, True)

        ' On a failed query all three lists are left empty, because they were cleared above.
        If DT.SelectFill(sql, "CCG", ds, err) Then
            For Each r As DataRow In ds.Tables("CCG").Rows
                lstContactGroups.Items.Add(New Common_Objects.ListItem(sNull(r("GroupName"), 0, True), iNull(r("GroupID"), 0, True)))
                cboDLContactGroups.Items.Add(New Common_Objects.ListItem(sNull(r("GroupName"), 0, True), iNull(r("GroupID"), 0, True)))

                Dim clientGroupCcdlo As New ClientContactDirectoryListingOption(AlmeVo.Enums.ObjectTypes.ClientContactGroup)
                clientGroupCcdlo.ClientContactGroupName = sNull(r("GroupName"), 0, True)
                clientGroupCcdlo.ClientContactGroupID = iNull(r("GroupID"), 0, True)
                listClientContactDLO.Add(clientGroupCcdlo)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Creates the "All Documents" top node with image 0, expanded, inside its own unbound-load
    ''' bracket, and returns it to the caller.
    ''' </summary>
    Private Function CreateRootNode() As DevExpress.XtraTreeList.Nodes.TreeListNode
        tlDocs.BeginUnboundLoad()
        Dim rootNode As DevExpress.XtraTreeList.Nodes.TreeListNode = tlDocs.AppendNode(New Object() {"All Documents"}, 0)

        rootNode.Expanded = True
        rootNode.ImageIndex = 0
        rootNode.StateImageIndex = 0

        tlDocs.EndUnboundLoad()

        Return rootNode
    End Function

    ''' <summary>
    ''' Rebuilds the tree under `rootNode`. When the client has no category rows, the rows for
    ''' client 0 are copied into `CaliberWebHierarchy_ClientExceptions` for this client with `Show`
    ''' 1, and the method calls itself so the new rows are loaded.
    ''' </summary>
    Private Sub LoadNodes()
        Dim err As String = ""
        Dim sql As String = ""


        tlDocs.BeginUnboundLoad()


        ' A new `DataSet` goes into the shared `ds` field, which `LoadSubNodes` reads when it
        ' filters categories by parent.
        ds = New DataSet
        rootNode.Nodes.Clear()

        sql = "EXEC CaliberWeb_LoadDocNodes " & iNull(curClient.ClientID, 1, True)
        If DT.SelectFill(sql, "DocNodes", ds, err) Then
            If ds.Tables("DocNodes").Rows.Count = 0 Then

                ' When client 0 also has no rows, nothing is inserted and the tree is left with
                ' only the root.
                If DT.SelectFill("EXEC CaliberWeb_LoadDocNodes 0", "DocNodes", ds, err) Then
                    If ds.Tables("DocNodes").Rows.Count > 0 Then
                        For Each nr As DataRow In ds.Tables("DocNodes").Rows
                            sql = "INSERT INTO CaliberWebHierarchy_ClientExceptions (CategoryID, ClientID, DisplayOrder, Show, AuthType) VALUES (" & iNull(nr("CategoryID"), 1, True) & ", " & iNull(curClient.ClientID, 1, True) & ", " & iNull(nr("DisplayOrder"), 1, True) & ", 1, " & iNull(nr("AuthType"), 1, True) & ")"

                            ' On the first failed insert the load bracket is closed before
                            ' leaving, so each `BeginUnboundLoad` stays paired with an
                            ' `EndUnboundLoad`; the tree is not reloaded in that case.
                            If Not DT.Insert(sql, err) Then
                                tlDocs.EndUnboundLoad()
                                Exit Sub
                            End If

                        Next
                        ' The recursive call opens and closes its own unbound-load bracket inside
                        ' this one, and then finds the rows just inserted.
                        LoadNodes()

                    End If
                End If
            Else
                ' Top-level categories are the rows whose `ParentID` is 0, so they become children
                ' of the root.
                LoadSubNodes(0, rootNode)
            End If
        End If

        tlDocs.EndUnboundLoad()

        rootNode.Expanded = True


    End Sub

    ''' <summary>
    ''' Builds the tree depth-first. For `catID` 0 it takes rows with `ParentID` 0, appends each one
    ''' under `pn` with its `DataRow` as the node tag, then recurses with that row's `CategoryID`.
    ''' For example, category 5 is added under root and its children (`ParentID` 5) are added under
    ''' it, so the parent links must not form a cycle.
    ''' </summary>
    Private Sub LoadSubNodes(ByVal catID As Integer, ByRef pn As DevExpress.XtraTreeList.Nodes.TreeListNode)

        Dim orderBy As String = "DisplayOrder"

        ' The global `AlphaOrder` flag switches sibling order from the stored display order to
        ' category name.
        If gblSettings.AlphaOrder Then orderBy = "CategoryName"


        For Each r As DataRow In ds.Tables("DocNodes").Select("ParentID = " & catID, orderBy)
            Dim newNode As DevExpress.XtraTreeList.Nodes.TreeListNode = tlDocs.AppendNode(New Object() {sNull(r("CategoryName"), 0, True)}, pn, r)

            Dim bGlobal As Boolean = bNull(r("IsGlobal"), 0, True)
            Dim bShow As Boolean = bNull(r("Show"), 0, True)


            ' `CategoryType` serves as both the node image index and the state image index.
            newNode.ImageIndex = iNull(r("CategoryType"), 0, True)
            newNode.StateImageIndex = iNull(r("CategoryType"), 0, True)


            LoadSubNodes(iNull(r("CategoryID"), 0, True), newNode)

        Next
    End Sub


    ''' <summary>
    ''' Shows the documents of the focused category in `gcDocs`; nothing is loaded when no node is
    ''' focused or the root is focused, since the root has no parent and no `DataRow` tag.
    ''' </summary>
    Private Sub LoadFiles()
        Dim ds As New DataSet
        Dim sql As String = ""
        Dim err As String = ""

        Dim catID As Integer = 0
        Dim authType As Integer = -1

        sbMain.Text = ""


        If Not tlDocs.FocusedNode Is Nothing Then
            If Not tlDocs.FocusedNode.ParentNode Is Nothing And TypeOf tlDocs.FocusedNode.Tag Is DataRow Then
                catID = CType(tlDocs.FocusedNode.Tag, DataRow)("CategoryID")
                authType = CType(tlDocs.FocusedNode.Tag, DataRow)("AuthType")

                ShowSecurityStatus(authType, True)


                sql = "EXEC CaliberWeb_LoadDocs " & iNull(gCore.CurrentClient.ClientID, 1, True) & ", " & iNull(catID, 1, True)

                If DT.SelectFill(sql, "Docs", ds, err) Then


                    ' A `Type` column is always added for the document type name;
                    ' `UploadDateString` is added only when the procedure did not return it.
                    Dim col As DataColumn = New DataColumn("Type", GetType(System.String))

                    ds.Tables("Docs").Columns.Add(col)
                    ds.AcceptChanges()

                    If Not ds.Tables("Docs").Columns.Contains("UploadDateString") Then
                        col = New DataColumn("UploadDateString", GetType(System.String))
                        ds.Tables("Docs").Columns.Add(col)
                        ds.AcceptChanges()
                    End If


                    For Each r As DataRow In ds.Tables("Docs").Rows
                        ' `Type` holds the name of the `DocumentTypes` member whose value equals
                        ' `DocType`.
                        r("Type") = System.Enum.GetName(GetType(AlmeVo.Enums.DocumentTypes), r("DocType"))
                        ' Upload dates not later than what `dNull` returns for `Nothing` show
                        ' "[not uploaded yet]"; because `IIf` evaluates both branches, the date
                        ' text is computed for every row either way.
                        r("UploadDateString") = IIf(dNull(r("UploadDate"), 0, True) <= dNull(Nothing, 0, True), "[not uploaded yet]", CDate(dNull(r("UploadDate"), 0, True)).ToShortDateString)
                    Next

                    gcDocs.DataSource = ds.Tables("Docs")


                    Dim orderedFields() As String = {"DocTitle", "Type", "DocSize", "UploadDateString", "AddedBy", "Web", "Resale"}
                    Dim center() As String = {"Type"}
                    Dim right() As String = {"DocSize"}

                    For Each c As DevExpress.XtraGrid.Columns.GridColumn In gvDocs.Columns
                        ' Each column's position is its index in `orderedFields`, e.g. `DocSize`
                        ' gets 2; fields not in the list get -1 and are also hidden on the next
                        ' line.
                        c.VisibleIndex = orderedFields.ToList.IndexOf(c.FieldName)
                        c.Visible = orderedFields.Contains(c.FieldName)

                        If c.Visible Then c.Caption = FixColumnHeader(c.FieldName)

                        ' The `Type` column is centered and `DocSize` is right-aligned, in both
                        ' header and cells.
                        If center.Contains(c.FieldName) Then
                            c.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                            c.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                        End If

                        If right.Contains(c.FieldName) Then
                            c.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                            c.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                        End If
                    Next

                    ' Columns are sized to content first, and `AdjustColumnBestFit` then adjusts
                    ' that result.
                    gvDocs.BestFitColumns()
                    AdjustColumnBestFit(gvDocs)


                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps field names to display captions, e.g. `DocTitle` becomes "Title"; names with no
    ''' mapping, such as `Web` or `Resale`, are returned unchanged.
    ''' </summary>
    Public Function FixColumnHeader(fn As String) As String
        Select Case fn
            Case "DocTitle"
                Return "Title"
            Case "DocSize"
                Return "Size"
            Case "UploadDate", "UploadDateString"
                Return "Uploaded"
            Case "AddedBy"
                Return "Added By"
            Case "LinkText"
                Return "Text"
            Case "Link"
                Return "URL"
            Case Else
                Return fn
        End Select
    End Function
End Class
