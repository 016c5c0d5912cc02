''' <summary>
''' Lists the invoices for one problem and client in a grid and opens a chosen invoice's stored
''' document. The two IDs from the constructor feed LoadInvoices during Load. LoadInvoices runs a
''' stored procedure and adds one grid row per result row, keeping the invoice ID in the row's Tag.
''' The first Activated tidies the grid once. Open, or a double-click on the grid, checks the row's
''' HasDoc cell, downloads the document bytes, writes them to a time-stamped PDF in the user temp
''' folder and hands that path to explorer.exe.
''' </summary>
Public Class frmViewMCInvoices

    Private mProblemID As Integer = 0
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Set to False after the first activation, so later activations leave the user's selection and
    ''' column widths alone.
    ''' </summary>
    Private bIsFirst As Boolean = True

    Public Sub New(ByVal pID As Integer, ByVal cID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        ' Kept for LoadInvoices, which runs in Load after construction.
        mProblemID = pID
        mClientID = cID

    End Sub

    Private Sub frmViewMCInvoices_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        If bIsFirst Then

            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()
            bIsFirst = False

        End If

    End Sub

    Private Sub frmViewMCInvoices_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Load invoices
        LoadInvoices()

    End Sub

    Private Sub LoadInvoices()

        Dim ds As New DataSet
        Dim sError As String = ""

        Dim sSQL As String = ""
        ' The result set must supply MCInvoiceID, InvoiceDate, InvoiceNumber, ClientName,
        ' Description, Amount and HasDoc, all read by name below.
        sSQL = "EXEC LoadMCInvoices " & AlmeVo.xNullFunctions.iNull(mProblemID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True)
        ' On failure the grid stays empty and sError is shown.
        If Globals.DT.SelectFill(sSQL, "Invoices", ds, sError) Then

            For Each objRow As DataRow In ds.Tables("Invoices").Rows
                Dim newDataRow As New DataGridViewRow
                ' The invoice ID goes in the Tag rather than a cell, and btnOpen reads it from
                ' there to fetch the document.
                newDataRow.Tag = AlmeVo.xNullFunctions.iNull(objRow("MCInvoiceID"), 0, True)
                ' The value order must match the grid's column order: HasDoc is the sixth value,
                ' which is why btnOpen reads it as Cells(5).
                newDataRow.CreateCells(dgMain, CDate(AlmeVo.xNullFunctions.dNull(objRow("InvoiceDate"), 0, True)).ToShortDateString, AlmeVo.xNullFunctions.sNull(objRow("InvoiceNumber"), 0, True), AlmeVo.xNullFunctions.sNull(objRow("ClientName"), 0, True), AlmeVo.xNullFunctions.sNull(objRow("Description"), 0, True), Functions.FormatCurrency(AlmeVo.xNullFunctions.decNull(objRow("Amount"), 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), AlmeVo.xNullFunctions.iNull(objRow("HasDoc"), 0, True))
                dgMain.Rows.Add(newDataRow)
            Next

            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()

        Else

            MsgBox(sError, MsgBoxStyle.Exclamation, "Load Invoices")

        End If

    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click

        ' With no selected row the click does nothing.
        If dgMain.SelectedRows.Count > 0 Then

            Dim RowToOpen As DataGridViewRow = dgMain.SelectedRows(0)
            ' A false HasDoc value shows the missing-document message and makes no download.
            If AlmeVo.xNullFunctions.bNull(RowToOpen.Cells(5).Value, 0, True) Then

                Dim bResult As Boolean = False
                Dim sError As String = ""

                'Clean out the temp folder of temp document files
                Dim arrDelete As New ArrayList
                ' Clears earlier temp documents before a new one is written.
                Functions.CleanUpTempFolder(arrDelete)

                If Not System.IO.Directory.Exists(Caliber.Globals.gUserSettingsPath & "temp") Then
                    System.IO.Directory.CreateDirectory(Caliber.Globals.gUserSettingsPath & "temp")
                End If

                Dim bytDoc() As Byte = Nothing

                bResult = Caliber.Globals.DT.DownloadObject(bytDoc, "MaintenanceCompanyInvoices", "MCInvoiceID", "DocBLOB", CInt(AlmeVo.xNullFunctions.iNull(RowToOpen.Tag, 0, True)), sError)

                If bResult Then

                    ' An empty document closes nothing and shows no message.
                    If Not (bytDoc Is Nothing) Then

                        ' Spaces, slashes and colons are stripped from the current time, and
                        ' slashes and colons cannot appear in a file name. The name also changes
                        ' on every open, so for invoice 42 each open writes a new reprint_42_
                        ' file.
                        Dim strFilePath As String = Caliber.Globals.gUserSettingsPath & "temp\reprint_" & AlmeVo.xNullFunctions.iNull(RowToOpen.Tag, 0, True) & "_" & Now.ToString.Replace(" ", "").Replace("/", "").Replace(":", "") & ".pdf"

                        Dim fs As New System.IO.FileStream(strFilePath, IO.FileMode.Create)
                        fs.Write(bytDoc, 0, bytDoc.Length)
                        fs.Close()

                        If System.IO.File.Exists(strFilePath) Then
                            ' The path is quoted so spaces in the settings path reach explorer.exe
                            ' intact, and explorer opens the file with its associated application.
                            Shell("explorer.exe """ & strFilePath & """", AppWinStyle.NormalFocus)
                        End If

                    End If

                Else

                    MsgBox(sError, MsgBoxStyle.Exclamation, "Open Invoice Document")

                End If

            Else

                MsgBox("This invoice document is not available.", MsgBoxStyle.Exclamation, "Missing Invoice Document")

            End If

        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        'Cancel out of dialog
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Reuses btnOpen's logic, including its selected-row check.
    ''' </summary>
    Private Sub dgMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.DoubleClick

        'Click the open button
        btnOpen.PerformClick()

    End Sub

    Private Sub frmViewMCInvoices_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        ' Redraws the vertical gradient over the whole client area on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.Vertical)

    End Sub

End Class
