' Shows one third-party print order: labels are filled from a DataRow, and an untyped order object
' supplies a two-column options grid, an optional per-recipient details grid and a panel of
' clickable file icons. Load branches on the row's "Printer Name" to cast the order. It builds
' icon/label pairs named "pb" and "lbl" plus an index, calls LoadOptions and ShowOrderDetailsGrid,
' and then PositionFiles lays the icons out again on every resize. The fields row, thisOrder and
' fileCount are shared by all handlers, and fileCount must equal the number of pairs added. Clicks
' on icons or grid cells write the order's data to uniquely named temp files and open them through
' the shell, while the status picture refreshes the status in the label, the row and the database.
Imports AlmeVo
Imports StaticObjects
Public Class frmOrderDetails
    ''' <summary>
    ''' Typed as Object so one form serves every printer; each handler casts it to the type matching
    ''' row("Printer Name"), so a mismatched object makes that cast throw, and only one Load branch
    ''' tolerates Nothing.
    ''' </summary>
    Private thisOrder As Object
    Private row As DataRow
    Private mOrderID As Integer
    ''' <summary>
    ''' Count of "pb"/"lbl" control pairs in pnlFiles; PositionFiles loops exactly this many times
    ''' and looks each pair up by name, so a count above the pairs added leaves it working on
    ''' missing controls.
    ''' </summary>
    Private fileCount As Integer = 0
    ''' <summary>
    ''' An 8x8 transparent panel living inside pnlFiles; PositionFiles borrows its Graphics to
    ''' measure label text and parks it just below the last file label.
    ''' </summary>
    Private pnlPosit As Panel = New Panel

    ''' <summary>
    ''' OrderID is read at once, so the row must carry a non-null OrderID convertible to Integer
    ''' before the form is ever shown.
    ''' </summary>
    Public Sub New(ByVal datarow As DataRow, ByVal ord As Object)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.Icon = SharedObjects.Globals.Favicon
        row = datarow
        thisOrder = ord
        mOrderID = row("OrderID")
    End Sub


    ''' <summary>
    ''' Activated fires every time the form regains focus; the flag limits the selection clear and
    ''' column autosize to the first activation so later user selections survive.
    ''' </summary>
    Private Sub frmOrderDetails_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If bIsFirst Then
            bIsFirst = False

            ' dg is the DataGridView control 
            dgOptions.ClearSelection()

            ' columns will autosize
            dgOptions.AutoResizeColumns()
        End If
    End Sub

    ''' <summary>
    ''' Detaches the shared click handler from every icon that Load attached it to; only
    ''' PictureBoxes directly inside pnlFiles are visited.
    ''' </summary>
    Private Sub frmOrderDetails_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        For Each ctrl As Control In pnlFiles.Controls
            If TypeOf ctrl Is PictureBox Then RemoveHandler CType(ctrl, PictureBox).Click, AddressOf pbFile_Click
        Next

    End Sub

    ''' <summary>
    ''' Whatever value is passed, the form still loses the label's and grid's heights and the
    ''' options grid is reset to 120, so each extra call shrinks the form again.
    ''' </summary>
    Private Sub ShowOrderDetailsGrid(ByVal visible As Boolean)
        lblOrderDetails.Visible = visible
        dgOrderDetails.Visible = visible

        Me.Height -= lblOrderDetails.Height
        Me.Height -= dgOrderDetails.Size.Height
        dgOptions.Height = 120

    End Sub

    ''' <summary>
    ''' Read and cleared by the Activated handler.
    ''' </summary>
    Private bIsFirst As Boolean = True

    Private Sub frmOrderDetails_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' lblLink starts empty so a link appears only when a printer branch below builds one from
        ' this prefix.
        Dim link As String = xNullFunctions.sNull(row("OrderLink"))
        lblLink.Text = ""

        ' Added before any file icons, so it is the first control in pnlFiles.
        pnlPosit.Size = New Size(8, 8)
        pnlPosit.BackColor = Color.Transparent
        pnlFiles.Controls.Add(pnlPosit)

        dgOptions.Height = 120

        ' These columns are assigned without the null helpers used a few lines down, so a DBNull
        ' in any of them fails the String conversion and aborts Load.
        lblPrinter.Text = row("Printer Name")
        lblOrderDate.Text = row("Order Date")
        lblOrderedBy.Text = row("Ordered By")
        lblOrderNumber.Text = row("Order Number")
        lblJobType.Text = row("Job Type")
        lblClient.Text = row("Client")
        lblClientCode.Text = row("Client Code")
        lblMailings.Text = xNullFunctions.iNull(row("Mailings"))
        lblTotalPages.Text = row("Total Pages")
        lblStatus.Text = xNullFunctions.sNull(row("Status"))
        ' FormatCurrency follows the current culture, e.g. 12.5 shows as $12.50 under en-US.
        lblJobCost.Text = FormatCurrency(xNullFunctions.decNull(row("Cost")))


        ' Every branch casts thisOrder to its own type; a printer name matching no case adds no
        ' icons, leaves fileCount at 0 and never calls LoadOptions.
        Select Case row("Printer Name")
            ' Single-file pattern shared by three printers: order number appended to the link, one
            ' icon pair, options from LoadOptions, details grid hidden.
            Case "LetterStream"
                Dim ord As LetterStream.Order = thisOrder

                If link <> "" Then lblLink.Text = link & row("Order Number").ToString()
                fileCount = 1
                ' With fileCount 1 the loop runs once for i = 0, producing the names pb0 and lbl0
                ' that PositionFiles and the click handler look up.
                For i As Integer = 0 To fileCount - 1
                    Dim btn As New PictureBox
                    Dim lbl As New Label

                    btn.SizeMode = PictureBoxSizeMode.AutoSize
                    btn.Image = ImageList1.Images(1)
                    btn.Cursor = Cursors.Hand
                    btn.Name = "pb" & i

                    pnlFiles.Controls.Add(btn)
                    ' Paired with the RemoveHandler loop in FormClosing.
                    AddHandler btn.Click, AddressOf pbFile_Click

                    ' & binds looser than +, so i = 0 yields "FILE 1", not "FILE 01".
                    lbl.Text = "FILE " & i + 1
                    lbl.AutoSize = True
                    lbl.Font = New Font("Times Roman", 6)
                    lbl.Cursor = Cursors.Hand
                    lbl.Name = "lbl" & i

                    pnlFiles.Controls.Add(lbl)

                Next

                LoadOptions(row("Printer Name"), ord)
                ShowOrderDetailsGrid(False)


            ' Same single-file layout as the branch above, cast to this printer's own order type.
            Case "Optimal Outsource"
                Dim ord As OptimalOutsource.Order = thisOrder

                If link <> "" Then lblLink.Text = link & row("Order Number").ToString()
                fileCount = 1
                For i As Integer = 0 To fileCount - 1
                    Dim btn As New PictureBox
                    Dim lbl As New Label

                    btn.SizeMode = PictureBoxSizeMode.AutoSize
                    btn.Image = ImageList1.Images(1)
                    btn.Cursor = Cursors.Hand
                    btn.Name = "pb" & i

                    pnlFiles.Controls.Add(btn)
                    AddHandler btn.Click, AddressOf pbFile_Click

                    lbl.Text = "FILE " & i + 1
                    lbl.AutoSize = True
                    lbl.Font = New Font("Times Roman", 6)
                    lbl.Cursor = Cursors.Hand
                    lbl.Name = "lbl" & i

                    pnlFiles.Controls.Add(lbl)

                Next

                LoadOptions(row("Printer Name"), ord)
                ShowOrderDetailsGrid(False)

            ' The only branch that accepts a Nothing order and that can list several files plus a
            ' per-recipient Orders list.
            Case "Page-per-Page"
                Dim ord As PagePerPage.Order = thisOrder

                If link <> "" Then
                    lblLabelLink.Visible = False
                    lblLink.Visible = True
                    ' The "PR-" prefix is stripped before appending, e.g. order number "PR-5521"
                    ' adds "5521" to the link.
                    lblLink.Text = link & row("Order Number").ToString.Replace("PR-", "")
                End If


                ' With no order object, the plain label replaces the link; lblLink_LinkClicked
                ' also refuses this same text.
                If ord Is Nothing Then
                    lblLink.Visible = False
                    lblLabelLink.Visible = True
                    lblLabelLink.Text = "Order created from Manager"
                End If

                ' The panel shows when an order exists and either has no Orders list or its Orders
                ' count differs from its files count; e.g. 3 files with 3 Orders hides it (files
                ' are opened from the grid instead), while 3 files with 2 Orders shows it.
                pnlFiles.Visible = If(ord IsNot Nothing AndAlso (ord.Orders Is Nothing OrElse ord.Orders.Count <> ord.files.Count), True, False)
                lblFiles.Visible = pnlFiles.Visible

                ' Columns 1, 2, 3 and 5 appear only when files are opened from the grid rather
                ' than the panel.
                dgOrderDetails.Columns(5).Visible = Not pnlFiles.Visible
                dgOrderDetails.Columns(3).Visible = Not pnlFiles.Visible
                dgOrderDetails.Columns(2).Visible = Not pnlFiles.Visible
                dgOrderDetails.Columns(1).Visible = Not pnlFiles.Visible

                ' With the panel shown and Orders present, column 4 is widened to take all space
                ' left beside column 0.
                If ord IsNot Nothing AndAlso ord.Orders IsNot Nothing AndAlso ord.Orders.Count <> ord.files.Count Then
                    dgOrderDetails.Columns(4).Width = dgOrderDetails.Width - dgOrderDetails.Columns(0).Width
                End If

                ' The details grid and its caption take the options grid's place, which
                ' LoadOptions hides for this printer.
                dgOrderDetails.Location = dgOptions.Location
                lblOrderDetails.Location = Label5.Location
                ' The details grid stays visible only when an Orders list exists.
                ShowOrderDetailsGrid(If(ord IsNot Nothing AndAlso ord.Orders IsNot Nothing, True, False))
                ' When the panel is hidden, its height is given to the details grid instead.
                dgOrderDetails.Height = 120 + If(Not pnlFiles.Visible, pnlFiles.Height, 0)
                LoadOptions(row("Printer Name"), ord)
                Dim excessHeight As Integer = 0
                ' Trims one options-grid height when either grid is hidden, plus the panel and its
                ' caption when the panel is hidden, then takes the total off the form height.
                If Not dgOptions.Visible OrElse Not dgOrderDetails.Visible Then excessHeight += dgOptions.Height
                If Not pnlFiles.Visible Then excessHeight += (pnlFiles.Height + lblFiles.Height)

                Me.Height -= excessHeight

                ' Keeps the form at least 520 tall whenever any content area remains.
                If (dgOptions.Visible Or dgOrderDetails.Visible Or pnlFiles.Visible) And Me.Height < 520 Then
                    Me.Height = 520
                End If
                If ord IsNot Nothing AndAlso ord.Orders IsNot Nothing Then
                    For Each o As PagePerPage.OrderPostResponse In ord.Orders
                        Dim rw As New DataGridViewRow
                        ' Cell values map to columns 0 to 5 in order; row positions must match the
                        ' files list because the double-click handler picks a file by row index.
                        rw.CreateCells(dgOrderDetails, o.OrderNumber, o.HOAName, o.RecipientName, o.RecipientAddress, o.OrderDetails, ImageList1.Images(0))
                        rw.Height = 40
                        dgOrderDetails.Rows.Add(rw)
                    Next
                End If

                ' A visible panel here implies a non-Nothing order, since the visibility test
                ' above requires one.
                If pnlFiles.Visible Then
                    fileCount = ord.files.Count
                    For i As Integer = 0 To fileCount - 1
                        Dim btn As New PictureBox
                        Dim lbl As New Label

                        btn.SizeMode = PictureBoxSizeMode.AutoSize
                        btn.Image = ImageList1.Images(2)
                        btn.Cursor = Cursors.Hand
                        btn.Name = "pb" & i

                        pnlFiles.Controls.Add(btn)
                        AddHandler btn.Click, AddressOf pbFile_Click

                        lbl.Text = "FILE " & i + 1
                        lbl.AutoSize = True
                        lbl.Font = New Font("Times Roman", 6)
                        lbl.Cursor = Cursors.Hand
                        lbl.Name = "lbl" & i

                        pnlFiles.Controls.Add(lbl)

                    Next
                End If


            ' Same single-file pattern again.
            Case "SouthData"
                Dim ord As SouthData.OrderMailing = thisOrder

                If link <> "" Then lblLink.Text = link & row("Order Number").ToString()
                fileCount = 1
                For i As Integer = 0 To fileCount - 1
                    Dim btn As New PictureBox
                    Dim lbl As New Label

                    btn.SizeMode = PictureBoxSizeMode.AutoSize
                    btn.Image = ImageList1.Images(1)
                    btn.Cursor = Cursors.Hand
                    btn.Name = "pb" & i

                    pnlFiles.Controls.Add(btn)
                    AddHandler btn.Click, AddressOf pbFile_Click

                    lbl.Text = "FILE " & i + 1
                    lbl.AutoSize = True
                    lbl.Font = New Font("Times Roman", 6)
                    lbl.Cursor = Cursors.Hand
                    lbl.Name = "lbl" & i

                    pnlFiles.Controls.Add(lbl)

                Next

                LoadOptions(row("Printer Name"), ord)
                ShowOrderDetailsGrid(False)
            ' Unlike the branch with per-recipient orders, this cast order is dereferenced
            ' directly and must not be Nothing.
            Case "HOAMailers"
                Dim ord As HoaMailers.Order = thisOrder

                If link <> "" Then lblLink.Text = link & row("Order Number").ToString()

                ' Panel shown when DataRecords is Nothing or empty; an empty list therefore shows
                ' both the details grid and a panel holding no icons.
                pnlFiles.Visible = If(ord.DataRecords Is Nothing OrElse ord.DataRecords.Count = 0, True, False)
                lblFiles.Visible = pnlFiles.Visible
                ShowOrderDetailsGrid(If(ord.DataRecords IsNot Nothing, True, False))
                ' With records, columns 1, 2, 3 and 5 show; without, only 0 and 4 do.
                dgOrderDetails.Columns(5).Visible = Not pnlFiles.Visible
                dgOrderDetails.Columns(3).Visible = Not pnlFiles.Visible
                dgOrderDetails.Columns(2).Visible = Not pnlFiles.Visible
                dgOrderDetails.Columns(1).Visible = Not pnlFiles.Visible
                dgOrderDetails.Columns(0).Visible = pnlFiles.Visible
                dgOrderDetails.Columns(4).Visible = pnlFiles.Visible
                dgOrderDetails.Height = 120 + If(Not pnlFiles.Visible, pnlFiles.Height, 0)

                dgOrderDetails.Location = dgOptions.Location
                lblOrderDetails.Location = Label5.Location
                LoadOptions(row("Printer Name"), ord)

                If ord.DataRecords IsNot Nothing Then
                    For Each o As HoaMailers.Data In ord.DataRecords
                        Dim rw As New DataGridViewRow
                        ' The five address lines are joined with no separator, e.g. "1 Main St"
                        ' and "Apt 2" become "1 Main StApt 2"; order number and details cells are
                        ' left blank.
                        rw.CreateCells(dgOrderDetails, "", o.AssociationName, o.RecipientName, o.MailingAddress1 & o.MailingAddress2 & o.MailingAddress3 & o.MailingAddress4 & o.MailingAddress5, "", ImageList1.Images(0))
                        rw.Height = 40
                        dgOrderDetails.Rows.Add(rw)
                    Next
                Else

                    ' Only when DataRecords is Nothing is a single icon added for the Files
                    ' stream.
                    fileCount = 1
                    For i As Integer = 0 To fileCount - 1
                        Dim btn As New PictureBox
                        Dim lbl As New Label

                        btn.SizeMode = PictureBoxSizeMode.AutoSize
                        btn.Image = ImageList1.Images(1)
                        btn.Cursor = Cursors.Hand
                        btn.Name = "pb" & i

                        pnlFiles.Controls.Add(btn)
                        AddHandler btn.Click, AddressOf pbFile_Click

                        lbl.Text = "FILE " & i + 1
                        lbl.AutoSize = True
                        lbl.Font = New Font("Times Roman", 6)
                        lbl.Cursor = Cursors.Hand
                        lbl.Name = "lbl" & i

                        pnlFiles.Controls.Add(lbl)

                    Next
                End If
            ' Builds one icon inline rather than in a loop, labelled with ord.DataFile instead of
            ' an index.
            Case "Bank-A-Count"
                Dim ord As BankACount.Order = thisOrder
                If link <> "" Then lblLink.Text = link & row("Order Number").ToString()

                ' Appends the response's cost breakdown to the formatted total; a Tax with no
                ' value is shown as "0".
                lblJobCost.Text &= String.Format(" (SubTotal:{0:C}, Tax:{1:C}, Shipping: {2:C})", ord.Response.Subtotal, IIf(ord.Response.Tax.HasValue, ord.Response.Tax, "0"), ord.Response.Shipping)

                ' The panel is forced visible for this printer regardless of content.
                pnlFiles.Visible = True
                ShowOrderDetailsGrid(False)

                Dim btn As New PictureBox
                Dim lbl As New Label

                btn.SizeMode = PictureBoxSizeMode.AutoSize
                btn.Image = ImageList1.Images(2)
                btn.Cursor = Cursors.Hand
                btn.Name = "pb" & 0

                pnlFiles.Controls.Add(btn)
                AddHandler btn.Click, AddressOf pbFile_Click

                lbl.Text = "FILE " & ord.DataFile
                lbl.AutoSize = True
                lbl.Font = New Font("Times Roman", 6)
                lbl.Cursor = Cursors.Hand
                lbl.Name = "lbl" & 0

                pnlFiles.Controls.Add(lbl)
                ' Set after the pair exists so the PositionFiles call below lays it out.
                fileCount = 1

        End Select
        ' Layout is skipped when no icons were built; Resize still calls PositionFiles, which then
        ' lays out nothing.
        If fileCount > 0 Then PositionFiles()
    End Sub

    ''' <summary>
    ''' Clears and rebuilds the options grid as name/value rows for the given printer; Load calls it
    ''' once per branch after the order has been cast.
    ''' </summary>
    Private Sub LoadOptions(ByVal PrinterName As String, ByVal order As Object)
        dgOptions.Rows.Clear()

        Dim rw As DataGridViewRow

        Select Case PrinterName
            Case "LetterStream"
                ' Reads only the first data record; an empty DataRecords list throws here.
                Dim ord As LetterStream.Data = CType(order, LetterStream.Order).DataRecords.Item(0)

                rw = New DataGridViewRow
                rw.CreateCells(dgOptions, "Mail Type", ord.MailType)
                dgOptions.Rows.Add(rw)

                rw = New DataGridViewRow
                ' Only an exact uppercase flag counts as Yes: "Y" here, "C" for ink, "A" for
                ' affidavit; anything else, including lowercase, shows No.
                rw.CreateCells(dgOptions, "Cover Sheet", IIf(ord.CoverSheet = "Y", "Yes", "No"))
                dgOptions.Rows.Add(rw)

                rw = New DataGridViewRow
                rw.CreateCells(dgOptions, "Duplex", IIf(ord.Duplex = "Y", "Yes", "No"))
                dgOptions.Rows.Add(rw)

                rw = New DataGridViewRow
                rw.CreateCells(dgOptions, "Colored Ink", IIf(ord.Ink = "C", "Yes", "No"))
                dgOptions.Rows.Add(rw)

                rw = New DataGridViewRow
                rw.CreateCells(dgOptions, "Paper", ord.Paper)
                dgOptions.Rows.Add(rw)

                rw = New DataGridViewRow
                rw.CreateCells(dgOptions, "Return Envelope", IIf(ord.ReturnEnvelope = "Y", "Yes", "No"))
                dgOptions.Rows.Add(rw)

                rw = New DataGridViewRow
                rw.CreateCells(dgOptions, "Affidavit", IIf(ord.Affidavit = "A", "Yes", "No"))
                dgOptions.Rows.Add(rw)


            Case "Optimal Outsource"
                Dim ord As OptimalOutsource.Order = CType(order, OptimalOutsource.Order)
                Dim data As OptimalOutsource.Data = ord.DataRecords.Item(0)
                rw = New DataGridViewRow
                ' The mail type is fixed text rather than read from the order.
                rw.CreateCells(dgOptions, "Mail Type", "first-class")
                dgOptions.Rows.Add(rw)

                rw = New DataGridViewRow
                rw.CreateCells(dgOptions, "Color Printing", IIf(ord.ColorPrinting, "Yes", "No"))
                dgOptions.Rows.Add(rw)

            Case "Page-per-Page"
                ' This printer has no options; the grid and caption are hidden and Load moves the
                ' details grid into their place.
                dgOptions.Visible = False
                Label5.Visible = False
            Case "SouthData"
                Dim ord As SouthData.OrderMailing = CType(order, SouthData.OrderMailing)

                rw = New DataGridViewRow
                ' Postage and paper colour are fixed texts; only the colour and duplex rows come
                ' from the order.
                rw.CreateCells(dgOptions, "Postage", "first-class")
                dgOptions.Rows.Add(rw)

                rw = New DataGridViewRow
                rw.CreateCells(dgOptions, "Paper Color", "white")
                dgOptions.Rows.Add(rw)

                rw = New DataGridViewRow
                rw.CreateCells(dgOptions, "Print in Color", IIf(ord.PrintInColor, "Yes", "No"))
                dgOptions.Rows.Add(rw)

                rw = New DataGridViewRow
                rw.CreateCells(dgOptions, "Print Duplex", IIf(ord.PrintDuplex, "Yes", "No"))
                dgOptions.Rows.Add(rw)
        End Select

        ' Repeated after every rebuild so no row starts selected and columns fit the new texts.
        dgOptions.ClearSelection()

        ' columns will autosize
        dgOptions.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' Shared by every file button. Page-per-Page reads the sender's name to pick the clicked
    ''' file; the other printers open their single file.
    ''' </summary>
    Private Sub pbFile_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Files go to the "temp\" subfolder of this path, which must already exist because
        ' File.WriteAllBytes does not create directories.
        Dim UserTempDirPath As String = Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath

        Select Case row("Printer Name")
            Case "LetterStream"
                Dim ord As LetterStream.Order = thisOrder
                ' The buffer is sized to the stream's full length and the position is rewound
                ' first, so repeated clicks re-read the whole stream; a zero-length stream gives
                ' an empty array and an empty file.
                Dim decodedFileBytes() As Byte = New Byte(CInt(ord.Files.Length - 1)) {}
                ord.Files.Position = 0
                ord.Files.Read(decodedFileBytes, 0, decodedFileBytes.Length)
                If decodedFileBytes IsNot Nothing Then
                    Dim FilePath As String

                    ' A fresh GUID name per click means earlier copies are never overwritten, and
                    ' the extension decides which application the shell opens.
                    FilePath = UserTempDirPath & "temp\" & Guid.NewGuid.ToString & ".zip"

                    IO.File.WriteAllBytes(FilePath, decodedFileBytes)
                    System.Diagnostics.Process.Start(FilePath)
                End If

            Case "Optimal Outsource"
                Dim ord As OptimalOutsource.Order = thisOrder
                Dim decodedFileBytes() As Byte = New Byte(CInt(ord.Files.Length - 1)) {}
                ord.Files.Position = 0
                ord.Files.Read(decodedFileBytes, 0, decodedFileBytes.Length)
                If decodedFileBytes IsNot Nothing Then
                    Dim FilePath As String

                    FilePath = UserTempDirPath & "temp\" & Guid.NewGuid.ToString & ".zip"

                    IO.File.WriteAllBytes(FilePath, decodedFileBytes)
                    System.Diagnostics.Process.Start(FilePath)
                End If

            Case "Page-per-Page"
                Dim ord As PagePerPage.Order = thisOrder
                ' Page-per-Page file data arrives as a hex string, and the file matching the
                ' clicked button ("pb" & index) is opened.
                Dim decodedFileBytes As Byte() = ConvertHexStringToByteArray(ord.files.ElementAtOrDefault(CInt(CType(sender, PictureBox).Name.Substring(2))).data)
                If decodedFileBytes IsNot Nothing Then
                    Dim FilePath As String

                    ' Decoded bytes are written as CSV rather than ZIP.
                    FilePath = UserTempDirPath & "temp\" & Guid.NewGuid.ToString & ".csv"

                    IO.File.WriteAllBytes(FilePath, decodedFileBytes)
                    System.Diagnostics.Process.Start(FilePath)
                End If

            Case "SouthData"
                Dim ord As SouthData.OrderMailing = thisOrder
                Dim decodedFileBytes() As Byte = New Byte(CInt(ord.Files.Length - 1)) {}
                ord.Files.Position = 0
                ord.Files.Read(decodedFileBytes, 0, decodedFileBytes.Length)
                If decodedFileBytes IsNot Nothing Then
                    Dim FilePath As String

                    FilePath = UserTempDirPath & "temp\" & Guid.NewGuid.ToString & ".zip"

                    IO.File.WriteAllBytes(FilePath, decodedFileBytes)
                    System.Diagnostics.Process.Start(FilePath)
                End If
            ' Same stream copy as the ZIP printers, but saved with a .csv extension.
            Case "HOAMailers"
                Dim ord As HoaMailers.Order = thisOrder
                Dim decodedFileBytes() As Byte = New Byte(CInt(ord.Files.Length - 1)) {}
                ord.Files.Position = 0
                ord.Files.Read(decodedFileBytes, 0, decodedFileBytes.Length)
                If decodedFileBytes IsNot Nothing Then
                    Dim FilePath As String

                    FilePath = UserTempDirPath & "temp\" & Guid.NewGuid.ToString & ".csv"

                    IO.File.WriteAllBytes(FilePath, decodedFileBytes)
                    System.Diagnostics.Process.Start(FilePath)
                End If
            Case "Bank-A-Count"
                Dim ord As BankACount.Order = thisOrder
                ' This order holds its file as a byte array, written directly, and nothing opens
                ' when it is Nothing.
                If ord.DataContent IsNot Nothing Then
                    Dim FilePath As String = UserTempDirPath & "temp\" & Guid.NewGuid.ToString & ".csv"
                    IO.File.WriteAllBytes(FilePath, ord.DataContent)
                    System.Diagnostics.Process.Start(FilePath)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Each printer branch queries its status service with statusMsg and ret and keeps the Boolean
    ''' result; success pushes statusMsg to the label, the row and the database.
    ''' </summary>
    Private Sub pbStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbStatus.Click
        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()

        Dim statusMsg As String = ""
        Dim returnCode As Boolean = False
        Dim CmdText As String = ""
        Dim ret As String = ""

        Select Case xNullFunctions.sNull(row("Printer Name"))
            Case "LetterStream"
                returnCode = New LetterStream().GetOrderStatus(thisOrder, xNullFunctions.sNull(row("Order Number")), statusMsg, ret)
            Case "Optimal Outsource"
                ' Branches that exit early restore the cursor themselves because the shared reset
                ' below is skipped.
                Me.Cursor = Cursors.Default
                Cursor.Show()

                MsgBox("This capability does not currently exist for Optimal Outsource.", MsgBoxStyle.Exclamation, "Feature Notice")
                Exit Sub
            Case "Page-per-Page"
                returnCode = New PagePerPage().GetOrderStatus(thisOrder, xNullFunctions.sNull(row("Order Number")), statusMsg, ret)
            Case "SouthData"
                ' This printer is queried by order number alone, with no order object.
                returnCode = New SouthData().GetOrderStatus(Nothing, xNullFunctions.sNull(row("Order Number")), statusMsg, ret)
            Case "HOAMailers"
                ' Instead of a status query, this printer just opens the order link in the shell.
                If lblLink.Text <> "" Then Process.Start(lblLink.Text)
                Me.Cursor = Cursors.Default
                Cursor.Show()

                Exit Sub
            Case "Bank-A-Count"
                returnCode = New BankACount().GetOrderStatus(thisOrder, xNullFunctions.sNull(row("Order Number")), statusMsg, ret)
        End Select

        Me.Cursor = Cursors.Default
        Cursor.Show()

        ' On failure statusMsg is shown as the error text, and neither the row nor the database is
        ' touched.
        If returnCode = False Then
            MsgBox("An error occurred while attempting to get the latest status from " & row("Printer Name") & ".  The error was:  " & statusMsg, MsgBoxStyle.Exclamation, "Status Error")
            Exit Sub
        End If

        lblStatus.Text = statusMsg
        ' Writing the status into the row as well keeps the bound data current without a reload.
        row("Status") = statusMsg
        CmdText = "UPDATE ThirdPartyPrintOrders SET Status = " & xNullFunctions.sNull(statusMsg, 1) & " WHERE OrderID = " & xNullFunctions.iNull(row("OrderID"), 1)
        DT.Update(CmdText, ret)
    End Sub


    ''' <summary>
    ''' Icons per row depend on the panel width, so every resize re-runs the layout.
    ''' </summary>
    Private Sub frmOrderDetails_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        PositionFiles()
        Me.Refresh()
    End Sub

    Private Sub frmOrderDetails_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

    End Sub
    ''' <summary>
    ''' Lays the icons out in a grid 48 px apart starting 15 px from the left; per-row count is
    ''' floor((width - 10) / 48), e.g. width 250 gives 5, and 7 files then wrap to a second row 56
    ''' px lower and make the panel 130 tall instead of 62. The panel must be at least 58 px wide
    ''' when fileCount is above 0, or the wrap test divides by zero.
    ''' </summary>
    Private Sub PositionFiles()
        Dim bhsp As Integer = pnlFiles.ClientRectangle.Width
        Dim sHspacing As Integer = 15
        Dim hSpacing As Integer = sHspacing
        Dim vspacing As Integer = 8
        Dim ratio As Integer = Int((bhsp - 10) / 48)
        Dim prevlabel As Label = Nothing

        If ratio >= fileCount Then
            pnlFiles.Height = 62
        Else
            pnlFiles.Height = 130
        End If

        ' Keeps the caption 8 px above the panel after its height changes.
        lblFiles.Top = pnlFiles.Top - 8


        For i As Integer = 0 To fileCount - 1
            Dim tmpPictureBox As PictureBox = pnlFiles.Controls("pb" & i)
            Dim tmpLabel As Label = pnlFiles.Controls("lbl" & i)
            ' A new Graphics is taken and disposed on each pass, used only for measuring text.
            Dim gr As Graphics = pnlPosit.CreateGraphics

            tmpPictureBox.Location = New Point(hSpacing, vspacing)
            ' Right-aligns the caption to 32 px past the icon's left edge, e.g. a 20 px wide text
            ' starts 12 px in, and places it 35 px below the icon's top.
            tmpLabel.Location = New Point(hSpacing + (32 - gr.MeasureString(tmpLabel.Text, tmpLabel.Font).Width), vspacing + 35)
            gr.Dispose()
            tmpLabel.BringToFront()
            hSpacing += 48

            ' After every ratio icons, x resets and y drops by 56 to start a new row.
            If (i + 1) Mod ratio = 0 Then
                hSpacing = sHspacing
                vspacing += 56
            End If

            prevlabel = tmpLabel

        Next
        ' Moves the marker panel below the final label, tracking where the icon grid ends.
        If prevlabel IsNot Nothing Then pnlPosit.Location = New Point(sHspacing, prevlabel.Bottom)

    End Sub

    Private Sub lblLink_LinkClicked(ByVal sender As System.Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles lblLink.LinkClicked
        ' Skips an empty link and the fixed text shown for orders created without an order object.
        If Not String.IsNullOrEmpty(lblLink.Text) AndAlso Not lblLink.Text = "Order created from Manager" Then
            System.Diagnostics.Process.Start(lblLink.Text)
        End If

    End Sub

    Private Sub dgOrderDetails_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgOrderDetails.CellDoubleClick
        Try
            ' Column 5 holds the image cell added to each details row; double-clicking it opens
            ' the file at the same row index.
            If e.ColumnIndex = 5 Then
                Dim byt() As Byte
                ' Exact type matching: any other order type leaves byt as Nothing, so nothing
                ' opens.
                If thisOrder.GetType Is GetType(PagePerPage.Order) Then
                    ' These files are decoded as Base64 here, unlike the panel click for the same
                    ' printer.
                    byt = Convert.FromBase64String(CType(thisOrder, PagePerPage.Order).files.ElementAt(e.RowIndex).data)
                ElseIf thisOrder.GetType Is GetType(HoaMailers.Order) Then
                    byt = Convert.FromBase64String(CType(thisOrder, HoaMailers.Order).DataRecords.ElementAt(e.RowIndex).fileContent)
                End If

                If byt IsNot Nothing AndAlso byt.Length > 0 Then
                    Dim UserTempDirPath As String = Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                    Dim FilePath As String

                    ' Written with a .pdf extension so the shell opens a PDF viewer.
                    FilePath = UserTempDirPath & "temp\" & Guid.NewGuid.ToString & ".pdf"

                    IO.File.WriteAllBytes(FilePath, byt)
                    System.Diagnostics.Process.Start(FilePath)
                End If
            End If
        Catch ex As Exception
            ' Any failure is reported here, such as bad Base64, a row index past the list's end or
            ' a missing temp folder.
            MsgBox("The file could not be opened.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation, "File Error")
        End Try

    End Sub
End Class
