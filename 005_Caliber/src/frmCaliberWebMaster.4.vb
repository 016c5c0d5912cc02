' Builds the payment-provider section of a web settings form and manages a document-library tree
' and grid. LoadPaymentProviders reads the active providers into PaymentProviders and lays out one
' block of controls per provider inside pnlProviders. Each control's Tag holds its provider or
' field object, and that is how the event handlers find related controls again: the fields panel
' by ProviderID, a password text box by the same field reference, and the default box by its
' "rDefault_" name. Adding a document first inserts a WebDocs row, then saves the file through a
' Document object and writes the resulting document ID back into that row. Deleting and moving
' tree nodes rewrite DisplayOrder in CaliberWebHierarchy so that it matches the sibling positions
' in tlDocs.
Imports Common_Objects
Imports ControlsLib
Imports CommonClasses
Imports AlmeVo
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class frmCaliberWebMaster
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Stacks provider blocks vertically, with yPos as the running top edge starting at 16. Each
    ''' block is a checkbox line, 24 px of row height, then a fields panel, then a 24 px gap. For
    ''' example, the second provider's checkbox sits at 16 + 24 + first panel height + 24.
    ''' </summary>
    Private Sub LoadPaymentProviders()
        Dim dsProviders As New DataSet
        Dim err As String = ""
        Dim marginBtwnCols As Integer = 8
        Dim yPos As Integer = 16
        Dim yPosField As Integer = 0
        Dim maxX As Integer = 0

        Dim tFont As New Font("Arial", 9, FontStyle.Bold)

        Dim SQL As String = ""

        ' The list is refilled here, but controls are added to pnlProviders without removing any
        ' it already holds.
        PaymentProviders.Clear()

        SQL = "SELECT * FROM CaliberWebPaymentProviders WHERE Active = 1 ORDER BY DisplayOrder"
        ' Only providers with Active = 1 are read, sorted by DisplayOrder, so the on-screen order
        ' follows that column.
        DT.SelectFill(SQL, "Providers", dsProviders, err)

        For Each dr As DataRow In dsProviders.Tables("Providers").Rows
            Dim newProvider As New CaliberWebPaymentProvider(dr)

            Dim chkProvider As New TGCheckBox
            Dim rDefault As New TGCheckBox
            Dim chk10DigitAcctNums As New TGCheckBox
            Dim lnkInfo As New DevExpress.XtraEditors.HyperLinkEdit
            Dim xPosField As Integer

            PaymentProviders.Add(newProvider)

            With chkProvider
                .Name = "chkProvider_" & CStr(newProvider.ProviderID)
                ' The gateway provider gets a " (CalPay™)" suffix. CalPay and gateway names use
                ' the Arial 9 bold font, and every other name keeps its inherited face made bold.
                ' IIf evaluates both branches, so a bold copy of .Font is built in every case.
                .Text = newProvider.ProviderName & IIf(newProvider.ProviderName = "Caliber Payment Gateway", " (CalPay™)", "")
                .Font = IIf(newProvider.ProviderName.Contains("CalPay") Or newProvider.ProviderName = "Caliber Payment Gateway", tFont, New Font(.Font, FontStyle.Bold))
                .BackColor = Color.Transparent
                ' A provider starts ticked only when its ID is in the current settings'
                ' AllowedPaymentProviders.
                .Checked = curWebSettings.AllowedPaymentProviders.Contains(newProvider.ProviderID)
                .Tag = newProvider
                .Location = New Point(marginBtwnCols, yPos)
                .Visible = True
                .AutoSize = True
            End With

            pnlProviders.Controls.Add(chkProvider)

            ' Two handlers are attached: the shared CheckBox_CheckedChanged, which is also wired
            ' to the default box, the 10-digit box and every field text box, and
            ' chkProvider_CheckedChanged, which enables or clears this provider's block.
            AddHandler chkProvider.CheckedChanged, AddressOf CheckBox_CheckedChanged
            AddHandler chkProvider.CheckedChanged, AddressOf chkProvider_CheckedChanged

            ' DEFAULT PROVIDER CHECKBOX

            With rDefault
                ' chkProvider_CheckedChanged looks this box up through GetControl using the name
                ' "rDefault_<ProviderID>", so the name format must stay in step with it.
                .Name = "rDefault_" & CStr(newProvider.ProviderID)
                .Text = "default provider"
                .BackColor = Color.Transparent
                .ForeColor = Me.ForeColor
                .Checked = newProvider.IsDefault
                .Tag = newProvider
                .Location = New Point(chkProvider.Right + marginBtwnCols, yPos)
                .Visible = True
                .AutoSize = True
                ' The default box can only be changed while its provider is ticked.
                ' chkProvider_CheckedChanged keeps this in sync later.
                .Enabled = chkProvider.Checked
            End With

            pnlProviders.Controls.Add(rDefault)

            AddHandler rDefault.CheckedChanged, AddressOf CheckBox_CheckedChanged

            ' -------------------------------------------------------------------------------
            ' INFO LINK
            ' -------------------------------------------------------------------------------
            xPosField = rDefault.Right + 4

            With lnkInfo
                .Text = "info"
                .BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
                .AutoSize = True
                ' The Tag carries the provider's NewCustomerLink column, which lnkInfo_LinkClicked
                ' opens when the link is clicked.
                .Tag = sNull(dr("NewCustomerLink"))
                .BackColor = Color.Transparent
                .Location = New Point(xPosField, yPos)
            End With

            ToolTip1.SetToolTip(lnkInfo, "Click for more information about " & chkProvider.Text)

            pnlProviders.Controls.Add(lnkInfo)

            AddHandler lnkInfo.Click, AddressOf lnkInfo_LinkClicked

            xPosField += lnkInfo.Width + 8

            ' maxX tracks the right edge of the widest row and becomes the panel width.
            maxX = Math.Max(maxX, lnkInfo.Right + 8)

            ' Moves down one row so that the fields panel starts under the provider's checkbox
            ' line.
            yPos += 24

            ' -------------------------------------------------------------------------------
            ' USE 10-DIGIT ACCOUNT NUMBER CHECKBOX
            ' -------------------------------------------------------------------------------
            yPosField = 0

            ' One borderless panel per provider holds its settings. It is indented 15 px past the
            ' checkbox column and starts at 0×0, then grows to fit its contents. Its Tag is the
            ' provider, which chkProvider_CheckedChanged matches by ProviderID.
            Dim pProviderFields As New DevExpress.XtraEditors.PanelControl
            With pProviderFields
                .BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
                .Size = New Size(0, 0)
                .Location = New Point(marginBtwnCols + 15, yPos)
                .Visible = True
                .Tag = newProvider
                .BackColor = Color.Transparent
            End With

            With chk10DigitAcctNums
                .Name = "chk10Digit_" & CStr(newProvider.ProviderID)
                .Text = "Use 10-digit account numbers"
                .Checked = newProvider.TenDigitAccountNumbers
                .Tag = newProvider
                .Location = New Point(4, yPosField)
                .Visible = True
                .AutoSize = True
            End With

            pProviderFields.Controls.Add(chk10DigitAcctNums)
            ' This size fits the 10-digit box alone. For a provider with no extra fields it is the
            ' final panel size.
            pProviderFields.Size = New Size(chk10DigitAcctNums.Right + 4, chk10DigitAcctNums.Bottom + 1)
            pProviderFields.Enabled = chkProvider.Checked

            AddHandler chk10DigitAcctNums.CheckedChanged, AddressOf CheckBox_CheckedChanged

            ' -------------------------------------------------------------------------------
            ' PROVIDER SPECIFIC FIELDS
            ' -------------------------------------------------------------------------------

            For Each field As CaliberWebProviderFields In newProvider.Fields
                Dim lab As New ControlsLib.DJLabel
                Dim txt As New ControlsLib.DJTextBox

                ' Each field sits 24 px below the previous one, so the first is at 24, under the
                ' 10-digit box at 0. Labels are placed at x = 2 and 3 px lower so they line up
                ' with text boxes at x = 70.
                yPosField += 24

                With lab
                    .Text = field.Label & ":"
                    .Location = New Point(2, yPosField + 3)
                    .Visible = True
                    .AutoSize = True
                End With

                pProviderFields.Controls.Add(lab)

                With txt
                    ' Text boxes are named "txt_<ProviderID>_<FieldID>". The Tag holds the field
                    ' object itself, and the password icon shares that same reference.
                    .Name = "txt_" & CStr(newProvider.ProviderID) & "_" & CStr(field.FieldID)
                    .Font = New Font("Courier New", 9)
                    .Text = field.Value
                    .Width = 200
                    .Location = New Point(70, yPosField)
                    .Visible = True
                    .Tag = field

                    ' Password fields are masked, and a 16×16 icon from ImageCollection1 is placed
                    ' beside the box. Hovering over the icon unmasks the text and leaving it
                    ' re-masks the text. The icon is tagged with the same field object so the
                    ' hover handlers can find the box.
                    If field.IsPassword Then
                        txt.PasswordChar = "*"
                        Dim pb As New PictureBox
                        pb.Size = New Size(16, 16)
                        pb.SizeMode = PictureBoxSizeMode.AutoSize
                        ' The text box is 200 wide at x = 70, so .Right is 270 and the icon starts
                        ' at 278.
                        pb.Location = New Point(.Right + 8, yPosField + 4)
                        pb.Image = ImageCollection1.Images(2)
                        pb.Visible = True
                        pb.Tag = field
                        pProviderFields.Controls.Add(pb)
                        AddHandler pb.MouseEnter, AddressOf pb_MouseEnter
                        AddHandler pb.MouseLeave, AddressOf pb_MouseLeave
                    End If

                    ' Typing in any field raises the same change handler as the checkboxes.
                    AddHandler txt.TextChanged, AddressOf CheckBox_CheckedChanged
                End With

                ' The panel is made 31 px wider than the larger right edge, which leaves room for
                ' the password icon. With txt.Right = 270, the width is at least 301, which covers
                ' the icon's span from 278 to 294.
                pProviderFields.Size = New Size(Math.Max(txt.Right, rDefault.Right) + 31, txt.Bottom + 1)

                pProviderFields.Controls.Add(txt)

                ' The panel is disabled whenever its provider is unticked, which greys out every
                ' field it holds.
                pProviderFields.Enabled = chkProvider.Checked

                pnlProviders.Size = New Size(pProviderFields.Right + 4, pProviderFields.Bottom + 12)
            Next

            pnlProviders.Controls.Add(pProviderFields)

            ' maxX keeps the widest right edge seen so far across all providers.
            maxX = Math.Max(maxX, pProviderFields.Right + 4)

            yPos += pProviderFields.Height + 24

            ' This is reapplied after every provider, so the final size comes from the last pass.
            ' With no active providers, the panel keeps its previous size.
            pnlProviders.Size = New Size(maxX, yPos)
        Next
    End Sub

    ''' <summary>
    ''' Reveals a password by clearing PasswordChar on the text box whose Tag is the same field
    ''' reference as the hovered icon's Tag. Only PanelControls inside pnlProviders are searched.
    ''' The Exit For leaves just the inner loop.
    ''' </summary>
    Private Sub pb_MouseEnter(sender As Object, e As EventArgs)
        Dim prov As CaliberWebProviderFields = sender.tag
        Dim tb As ControlsLib.DJTextBox = Nothing

        For Each ctl As Control In pnlProviders.Controls
            If TypeOf ctl Is DevExpress.XtraEditors.PanelControl Then
                For Each ictl As Control In ctl.Controls
                    If TypeOf ictl Is ControlsLib.DJTextBox AndAlso ictl.Tag Is prov Then
                        tb = CType(ictl, ControlsLib.DJTextBox)
                        Exit For
                    End If
                Next
            End If
        Next

        If tb IsNot Nothing Then tb.PasswordChar = ""
    End Sub

    ''' <summary>
    ''' Mirrors pb_MouseEnter: the same search by shared field reference, but it puts the "*" mask
    ''' back.
    ''' </summary>
    Private Sub pb_MouseLeave(sender As Object, e As EventArgs)
        Dim prov As CaliberWebProviderFields = sender.tag
        Dim tb As ControlsLib.DJTextBox = Nothing

        For Each ctl As Control In pnlProviders.Controls
            If TypeOf ctl Is DevExpress.XtraEditors.PanelControl Then
                For Each ictl As Control In ctl.Controls
                    If TypeOf ictl Is ControlsLib.DJTextBox AndAlso ictl.Tag Is prov Then
                        tb = CType(ictl, ControlsLib.DJTextBox)
                        Exit For
                    End If
                Next
            End If
        Next

        If tb IsNot Nothing Then tb.PasswordChar = "*"
    End Sub


    ''' <summary>
    ''' Finds the provider's fields panel by comparing ProviderIDs. AndAlso keeps the Tag cast from
    ''' running on controls that are not PanelControls. Every PanelControl in pnlProviders therefore
    ''' needs a provider in its Tag. Unticking a provider unchecks its 10-digit box, empties its
    ''' text boxes and unticks its default box. Those changes raise the shared change handler in
    ''' turn.
    ''' </summary>
    Private Sub chkProvider_CheckedChanged(sender As Object, e As EventArgs)

        Dim provider As CaliberWebPaymentProvider = sender.Tag

        For Each prov As Control In pnlProviders.Controls
            If TypeOf prov Is DevExpress.XtraEditors.PanelControl AndAlso CType(prov.Tag, CaliberWebPaymentProvider).ProviderID = provider.ProviderID Then
                prov.Enabled = CType(sender, TGCheckBox).Checked
                CType(GetControl("rDefault_" & CStr(provider.ProviderID)), TGCheckBox).Enabled = prov.Enabled

                If prov.Enabled Then Exit For  ' If we're re-enabling the provider, we don't want to clear the payment data.

                For Each ctl As Control In prov.Controls
                    If TypeOf ctl Is ControlsLib.TGCheckBox Then
                        CType(ctl, ControlsLib.TGCheckBox).Checked = False
                    ElseIf TypeOf ctl Is ControlsLib.DJTextBox Then
                        CType(ctl, ControlsLib.DJTextBox).Text = ""
                    End If
                Next

                CType(GetControl("rDefault_" & CStr(provider.ProviderID)), TGCheckBox).Checked = False
                Exit For
            End If
        Next
    End Sub


    ''' <summary>
    ''' Opens the Tag's URL with the system's default handler. Any exception, such as a blank or
    ''' unusable link, is caught and ignored without a message.
    ''' </summary>
    Private Sub lnkInfo_LinkClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If sender.tag IsNot Nothing Then
                Diagnostics.Process.Start(sender.tag.ToString()) ' tag contains URL for more information
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Documents can only be added under a focused node that has a parent, and they take that
    ''' node's CategoryID. For each chosen file, the user is asked for a title, and the file name is
    ''' offered as the default: "C:\x\Report.pdf" offers "Report.pdf". An empty answer, including
    ''' Cancel, skips that file.
    ''' </summary>
    Private Sub AddDocument()
        Try
            Dim SQL As String = ""
            If tlDocs.FocusedNode Is Nothing Then Exit Sub
            If tlDocs.FocusedNode.ParentNode Is Nothing Then Exit Sub

            Dim err As String = ""
            Dim catID As Integer = CInt(CType(tlDocs.FocusedNode.Tag, DataRow)("CategoryID"))


            ofd1.Multiselect = True
            If ofd1.ShowDialog = Windows.Forms.DialogResult.OK Then

                For Each strpath As String In ofd1.FileNames
                    Dim strTitle As String = InputBox("Please enter the Title of the document (" & strpath & ")", "Title of Document", strpath.Substring(strpath.LastIndexOf("\") + 1))

                    ' rc is read again for each file after the previous row is added. With 3 rows
                    ' in the grid, two new files get DisplayOrder 3 and 4, which places them at
                    ' the end.
                    Dim rc As Integer = gvDocs.RowCount
                    Dim newWebDocID As Integer = 0

                    If strTitle <> "" Then
                        ' we must start by adding the document in the database
                        ' and get the new ID for that document, that ID will
                        ' be used for the unique name, and then will will upload
                        ' to the Cloud Server
                        SQL = "INSERT INTO WebDocs (ClientID, CategoryID, DisplayOrder, CreatedBy) " & _
                            "VALUES (0, " & iNull(catID) & ", " & rc & ", " & iNull(SharedObjects.Globals.gUsr.RefID) & ")"


                        ' The WebDocs row is inserted first so that the value left in newWebDocID
                        ' can become the Document's ItemID. If Save reports an error, the loop
                        ' moves to the next file, and that WebDocs row keeps no DocID.
                        If DT.InsertUnique(SQL, err, newWebDocID) Then
                            Dim D As New Document
                            ' save the documents on the cloud server
                            err = ""
                            D.CreatedBy = SharedObjects.Globals.gUsr.RefID
                            D.AddedBy = SharedObjects.Globals.gUsr.FirstName & " " & SharedObjects.Globals.gUsr.LastName
                            D.DocTitle = strTitle
                            D.DocPath = strpath
                            ' GetExtension returns ".pdf", and the leading dot is trimmed, so
                            ' "pdf" is stored.
                            D.Extension = System.IO.Path.GetExtension(strpath).TrimStart("."c)
                            D.ItemID = newWebDocID
                            D.ItemType = Enums.ObjectTypes.Web_Document

                            D.State = Enums.ObjectStates.Active
                            D.Save(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), err)
                            If err <> "" Then
                                MsgBox(err, MsgBoxStyle.Exclamation, gBrandName)
                                Continue For
                            End If
                            ' This links the WebDocs row to the saved document's ID. It runs only
                            ' after Save succeeds, because D.ID is set by that save.
                            SQL = "UPDATE WebDocs SET DocID = " & iNull(D.ID) & " WHERE WebDocID = " & iNull(newWebDocID)
                            DT.Update(SQL, err)

                            ' Add Doc info to list
                            Dim dtDocs As DataTable = CType(Me.gcDocs.DataSource, DataTable)
                            Dim drNew As DataRow = dtDocs.NewRow
                            ' These 17 values must match the column order of the grid's DataTable.
                            ' The upload-date column shows "<not uploaded yet>" while D.UploadDate
                            ' is not later than dNull(Nothing).
                            drNew.ItemArray = New Object() {D.ID _
                                        , D.ItemType _
                                        , D.ItemID _
                                        , D.DocTitle _
                                        , D.Extension _
                                        , D.DocPath _
                                        , D.AddedBy _
                                        , IIf(D.UploadDate <= dNull(Nothing), "<not uploaded yet>", D.UploadDate.ToShortDateString) _
                                        , D.DocType _
                                        , rc _
                                        , D.DisplayOnWeb _
                                        , D.UniqueName _
                                        , D.CreatedBy _
                                        , D.DocSize _
                                        , newWebDocID _
                                        , True _
                                        , False
                                        }


                            dtDocs.Rows.Add(drNew)
                            Me.gvDocs.RefreshData()
                            Me.gvDocs.BestFitColumns()
                            AdjustColumnBestFit(Me.gvDocs)
                        End If
                    End If



                Next


                ' This runs once after the file dialog closes with OK, even if every file was
                ' skipped.
                UpdateClients()

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' The confirmation text says "library" for nodes with image index 0 and "folder" otherwise.
    ''' The form's DeleteNode receives the node before tlDocs removes it from the tree.
    ''' </summary>
    Private Sub DocsDelete()
        Dim SQL As String = ""
        Try
            If Me.tlDocs.FocusedNode IsNot Nothing Then
                Dim DeletedNode As TreeListNode = tlDocs.FocusedNode
                Dim err As String = ""
                Dim ParentNode As TreeListNode = DeletedNode.ParentNode

                If MsgBox("This action will delete this " & IIf(DeletedNode.ImageIndex = 0, "library", "folder") & " and all documents, sub-folders and libraries underneath it." & vbCrLf & vbCrLf & "Are you sure you want to delete this item", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then

                    DeleteNode(DeletedNode)
                    tlDocs.DeleteNode(DeletedNode)

                    ' The remaining siblings are renumbered to their new indexes, which closes the
                    ' gap. With A, B, C and B deleted, A gets 0 and C gets 1. Root-level nodes use
                    ' tlDocs.Nodes.
                    Dim siblings As TreeListNodes = If(ParentNode IsNot Nothing, ParentNode.Nodes, tlDocs.Nodes)
                    For Each node As TreeListNode In siblings
                        SQL = "UPDATE CaliberWebHierarchy SET DisplayOrder = " & iNull(siblings.IndexOf(node)) & " WHERE CategoryID = " & iNull(CType(node.Tag, DataRow)("CategoryID"))
                        DT.Update(SQL, err)
                    Next
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Moves sn by iMod positions among its siblings and gives the displaced node sn's old index.
    ''' For example, with sn at 2 and iMod -1, sn is stored as 1 and the former node at 1 is stored
    ''' as 2. A root node, or a target index outside the sibling list, raises an exception that ends
    ''' up in the message box.
    ''' </summary>
    Private Sub MoveDocNode(ByVal sn As TreeListNode, ByVal iMod As Integer)
        Dim SQL As String = ""
        Try
            If sn Is Nothing Then Exit Sub
            Dim pn As TreeListNode = sn.ParentNode
            Dim i As Integer = pn.Nodes.IndexOf(sn)
            Dim n2 As TreeListNode = pn.Nodes(i + iMod)
            Dim err As String = ""

            ' n2 was read before this reposition, so it still refers to the node that sn
            ' displaces.
            tlDocs.SetNodeIndex(sn, i + iMod)
            tlDocs.FocusedNode = sn

            SQL = "UPDATE CaliberWebHierarchy " & _
                  "SET DisplayOrder = " & iNull(i + iMod) & ", LastModified = GETDATE(), ModifiedBy = " & iNull(SharedObjects.Globals.gUsr.RefID) & _
                  " WHERE CategoryID = " & iNull(CType(sn.Tag, DataRow)("CategoryID"))
            DT.Update(SQL, err)
            SQL = "UPDATE CaliberWebHierarchy " & _
                "SET DisplayOrder = " & iNull(i) & ", LastModified = GETDATE(), ModifiedBy = " & iNull(SharedObjects.Globals.gUsr.RefID) & _
                " WHERE CategoryID = " & iNull(CType(n2.Tag, DataRow)("CategoryID"))
            DT.Update(SQL, err)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
        End Try


    End Sub
End Class
