' Shows one issued payment's check and stub images, prints copies of them, and voids or voids and
' reissues the payment. On load, the client's check settings are read before the images, because
' their dimensions size each CheckPage built from the payment's stored images. Those pages sit in
' mCheckPages, and curPageNumber selects the one shown or printed. Printing runs one PrintDocument
' job per page, and doc_PrintPage places the check and two stub copies from the check position
' setting and per-printer adjustments. Voiding posts reversing ledger entries under a new
' transaction token before the payment is marked void; reissue then builds and prints a new
' payment from the voided one's invoices.
Imports APClasses
Imports CaliberData
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects

''' <summary>
''' Every closing path shown here sets DialogResult.Cancel, so the caller reads NeedReload rather
''' than the dialog result to decide whether its list must be refreshed.
''' </summary>
Public Class frmCDViewPayment

    Private curPayment As Payment
    Private SQL As String = ""
    Private bmpCheckwCopy As Bitmap
    Private bmpCheck As Bitmap
    Private bmpStub As Bitmap
    Private doc As New Printing.PrintDocument
    ''' <summary>
    ''' Dots per inch passed to every image load and to the overlay bitmap; doc_PrintPage can lower
    ''' it by the printer's MICR skew, and the new value then holds for later image loads.
    ''' </summary>
    Private res As Integer = 304
    Private ckSet As CheckSetting
    Private bPrintCopy As Boolean = True
    ''' <summary>
    ''' Ledger transaction token fetched during a void; it tags the reversing entries and is passed
    ''' to VoidCDPayment, or to the rollback when that call fails.
    ''' </summary>
    Private mTokenID As Integer = 0
    ''' <summary>
    ''' Guards the PrintPage handler so it is attached only once, even if Load runs again; a second
    ''' attachment would render each page twice per print.
    ''' </summary>
    Private bIsFirst As Boolean = True
    ''' <summary>
    ''' Grid of the calling form whose rows carry Payment objects in their Tag; when set, it drives
    ''' the previous and next buttons.
    ''' </summary>
    Public Parentdg As DataGridView

    ''' <summary>
    ''' Holds CheckPage objects in page order, so page n is always at index n - 1.
    ''' </summary>
    Private mCheckPages As New ArrayList
    ''' <summary>
    ''' One-based page shared by stub navigation and printing; doc_PrintPage draws whichever page
    ''' this points to.
    ''' </summary>
    Private curPageNumber As Integer = 1
    'This tells the calling form that it should be reloaded...
    Private mReload As Boolean = False

    'Global References
    Private gUsr As Usr = Nothing


    ''' <summary>
    ''' Stores the data object in the shared global, which every query and stored procedure call in
    ''' this form goes through, and keeps the user for void-date checks and record ownership.
    ''' </summary>
    Sub New(ByRef mdt As CaliberData.Data, usr As Usr)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add your code after this initialization call.
        Me.Icon = SharedObjects.Globals.Favicon
        Common_Objects.Globals.DT = mdt
        gUsr = usr
    End Sub

    ''' <summary>
    ''' Becomes True as soon as a void or a void and reissue is started, even if the user then
    ''' cancels, so the caller reloads in either case.
    ''' </summary>
    Public ReadOnly Property NeedReload() As Boolean
        Get
            Return mReload
        End Get
    End Property

#Region "Property Procedures"
    Public Property Payment() As Payment
        Get
            Return curPayment
        End Get
        Set(ByVal Value As Payment)
            curPayment = Value
        End Set
    End Property

#End Region

#Region "Form Procedures"

    Public Sub LoadPayment(ByVal pID As Integer)

    End Sub

    Private Sub LoadPaymentDetails()
        Dim ds As New DataSet
        Dim ErrorString As String = ""
        Dim sS As String = ""

        sS = "EXEC LoadPaymentDetails " & xNullFunctions.iNull(curPayment.PaymentID, 1, True)
        Common_Objects.Globals.DT.SelectFill(sS, "Inv", ds, ErrorString)

        'Clear the datagrids
        dgMain.Rows.Clear()

        For Each r As DataRow In ds.Tables("Inv").Rows
            ' Compose row
            Dim vrow As New DataGridViewRow
            vrow.Tag = r

            ' Add new row to DGV
            vrow.CreateCells(dgMain, _
                             xNullFunctions.sNull(r.Item("InvoiceNumber"), 0, True), _
                             xNullFunctions.sNull(r.Item("VendorCode"), 0, True), _
                             xNullFunctions.sNull(r.Item("Description"), 0, True), _
                             xNullFunctions.sNull(r.Item("AccountName"), 0, True), _
                             xNullFunctions.sNull(r.Item("CostCenterName"), 0, True), _
                             FormatCurrency(xNullFunctions.decNull(r.Item("Amount"), 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), _
                             FormatCurrency(xNullFunctions.decNull(r.Item("Balance"), 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), _
                             FormatCurrency(xNullFunctions.decNull(r.Item("Applied"), 0, True, Nothing), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
            dgMain.Rows.Add(vrow)
        Next
    End Sub

    ''' <summary>
    ''' Settings must load before the images, because LoadCheckImages sizes each new CheckPage from
    ''' ckSet.Dimensions.
    ''' </summary>
    Private Sub frmViewPayment_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load Check Settings
        LoadCheckSettings()

        'Get page images
        LoadCheckImages()

        'PRINTED is used as the indicator that the payment has been printed and needs a reprint
        'so the finance team is sure that the payment number is managed well.

        Select Case curPayment.Printed
        Case True
        Case False
        End Select


        ' A voided payment cannot be voided again, so both void actions are disabled once Voided
        ' is set.
        btnVoid.Enabled = Not curPayment.Voided
        btnVoidReissue.Enabled = Not curPayment.Voided


        'Create the handler for printing
        If bIsFirst Then
            AddHandler doc.PrintPage, AddressOf Me.doc_PrintPage
            bIsFirst = False
        End If

        ' Runs after the handler setup so the navigation buttons reflect the current row of the
        ' parent grid.
        EnableButtons()

        'Set the initial count on both the dataview and the control
        If mCheckPages.Count > 0 Then
            pbCheck.Image = CType(mCheckPages(0), CheckPage).Check.Image
            pbStub.Image = CType(mCheckPages(0), CheckPage).Stub.Image
        End If

    End Sub

    ''' <summary>
    ''' Previous is enabled only past the first row and Next only before the last; both read
    ''' SelectedRows(0), so the parent grid is expected to have a selected row.
    ''' </summary>
    Private Sub EnableButtons()
        If Not Parentdg Is Nothing Then
            btnPrevious1.Enabled = Parentdg.SelectedRows(0).Index > 0
            btnNext1.Enabled = Parentdg.SelectedRows(0).Index < Parentdg.Rows.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the page list from the stored images, one row per check or stub image, grouped by
    ''' page number.
    ''' </summary>
    Private Sub LoadCheckImages()
        Dim sErrorString As String = ""
        Dim ds As New DataSet


        'Clear pages to start.
        mCheckPages.Clear()

        Dim s As String = ""


        s = "EXEC GetCheckImages " & xNullFunctions.iNull(curPayment.PaymentID, 1, True)


        If Common_Objects.Globals.DT.SelectFill(s, "CI", ds, sErrorString) Then
            If ds.Tables("CI").Rows.Count > 0 Then
                For Each r As DataRow In ds.Tables("CI").Rows
                    'Read in the payment image
                    Dim PI As New PaymentImage(r)
                    PI.LoadImage(res)

                    Dim cp As CheckPage

                    ' A page number above the current count starts a new page, appended at the
                    ' end. Rows are therefore expected to arrive in ascending page order, so that
                    ' PageNumber - 1 finds the page already created.
                    If PI.PageNumber > mCheckPages.Count Then
                        'Create and add payment on this page...
                        cp = New CheckPage(ckSet.Dimensions, res, PI.PageNumber)
                        mCheckPages.Add(cp)
                    Else
                        cp = CType(mCheckPages.Item(PI.PageNumber - 1), CheckPage)
                    End If

                    'Add current image to the current page.
                    If PI.ImageType = 0 Then
                        cp.Check = PI
                        'Write the "Copy" across the page
                        If PI.PageNumber = 1 Then
                            Dim thisGraph As Graphics

                            ' Create a gif image to overlay on the payment...
                            Dim gifBirthday As New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("APVBCheckPrinting." & IIf(curPayment.Voided, "void", "copy") & ".gif"))

                            thisGraph = Graphics.FromImage(PI.Image)
                            ' Giving the overlay the same resolution as the check keeps its drawn
                            ' size in step with the check's pixel scale.
                            gifBirthday.SetResolution(res, res)


                            Try
                                ' Paints white over the band starting 112 pixels above the bottom
                                ' edge of the check image, before the stamp is drawn.
                                thisGraph.FillRectangle(Brushes.White, New RectangleF(0, PI.Image.Height - 112, PI.Image.Width, PI.Image.Height - 112))
                            Catch ex As Exception
                            End Try

                            ' Centres the stamp; for example, a 2550 pixel wide check and a 1000
                            ' pixel wide stamp give x = (2550 - 1000) / 2 = 775.
                            thisGraph.DrawImage(gifBirthday, CSng((PI.Image.Width - gifBirthday.Width) / 2), CSng((PI.Image.Height - gifBirthday.Height) / 2))
                        End If
                    Else
                        cp.Stub = PI
                    End If
                Next
            Else
                ' With no stored images, a single page is built from empty check and stub
                ' PaymentImage objects, still loaded at the current resolution, so the viewer and
                ' printing have one page to work with.
                Dim cp As New CheckPage
                Dim PIc As New PaymentImage
                Dim PIs As New PaymentImage

                PIc.ImageType = 0 'Check
                PIc.PageNumber = 1
                PIc.LoadImage(res)

                PIs.ImageType = 1 'Stub
                PIs.PageNumber = 1
                PIs.LoadImage(res)

                cp.Check = PIc
                cp.Stub = PIs
                mCheckPages.Add(cp)

            End If
        End If
    End Sub

    Private Sub CreateMissingStubImage()
        bmpStub = New Bitmap(2550, 1050)
        bmpStub.SetResolution(res, res)

        Dim grpStub As Graphics = Graphics.FromImage(bmpStub)

        Dim f1 As New Font("Arial", 24, FontStyle.Regular)

        Dim S As String = " Check Stub Image Missing"

        Dim stuffSize As SizeF = grpStub.MeasureString(S, f1, 0)

        Dim ptUpperLeft As New Point((bmpStub.Width - grpStub.MeasureString(S, f1, 0).Width) / 2, (bmpStub.Height - grpStub.MeasureString(S, f1, 0).Height) / 2)

        ' Draw alert room text with background rectangle.
        Dim rectDrawing As New Rectangle(ptUpperLeft.X, ptUpperLeft.Y, stuffSize.Width, stuffSize.Height)

        grpStub.DrawLine(New Pen(Color.Firebrick, 6), 0, 0, bmpStub.Width, bmpStub.Height)
        grpStub.DrawLine(New Pen(Color.Firebrick, 6), bmpStub.Width, 0, 0, bmpStub.Height)

        grpStub.FillRectangle(New SolidBrush(Color.FromArgb(230, 255, 255, 255)), rectDrawing)
        grpStub.DrawRectangle(New Pen(Color.Black, 2), rectDrawing)
        grpStub.DrawString(S, f1, Brushes.Black, ptUpperLeft)

        pbStub.Image = bmpStub

    End Sub

    Private Sub CreateMissingCheckImage()
        bmpCheck = New Bitmap(2550, 1100)
        bmpCheck.SetResolution(res, res)

        Dim grpStub As Graphics = Graphics.FromImage(bmpCheck)

        Dim f1 As New Font("Arial", 24, FontStyle.Regular)

        Dim S As String = " Check Image Missing"

        Dim stuffSize As SizeF = grpStub.MeasureString(S, f1, 0)

        Dim ptUpperLeft As New Point((bmpCheck.Width - grpStub.MeasureString(S, f1, 0).Width) / 2, (bmpCheck.Height - grpStub.MeasureString(S, f1, 0).Height) / 2)

        ' Draw alert room text with background rectangle.
        Dim rectDrawing As New Rectangle(ptUpperLeft.X, ptUpperLeft.Y, stuffSize.Width, stuffSize.Height)

        grpStub.DrawLine(New Pen(Color.Firebrick, 6), 0, 0, bmpCheck.Width, bmpCheck.Height)
        grpStub.DrawLine(New Pen(Color.Firebrick, 6), bmpCheck.Width, 0, 0, bmpCheck.Height)

        grpStub.FillRectangle(New SolidBrush(Color.FromArgb(230, 255, 255, 255)), rectDrawing)
        grpStub.DrawRectangle(New Pen(Color.Black, 2), rectDrawing)
        grpStub.DrawString(S, f1, Brushes.Black, ptUpperLeft)

        pbCheck.Image = bmpCheck

    End Sub
#End Region

#Region "Button Code"
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        'Close up shop...
        DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' The toggle is keyed on the exact button text, leading space included, so changing that text
    ''' in the designer breaks the switch.
    ''' </summary>
    Private Sub btnShowStub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowStub.Click
        'Display the bitmap of the Paymemt Check Stub
        If btnShowStub.Text = " Show Stub" Then
            btnShowStub.Text = " Show Check"
            pbStub.Visible = True
            pbCheck.Visible = False
            btnShowStub.ImageIndex = 5
            ' Page arrows appear only for stubs, and only when there is more than one page; the
            ' check view always shows the first page's check.
            btnRight.Visible = mCheckPages.Count > 1
            btnLeft.Visible = mCheckPages.Count > 1
            btnRight.Enabled = True
            btnLeft.Enabled = False


        Else
            btnShowStub.Text = " Show Stub"
            pbStub.Visible = False
            pbCheck.Visible = True
            btnShowStub.ImageIndex = 6
            btnRight.Visible = False
            btnLeft.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Each page is sent as its own print job by moving curPageNumber through 1 to the page count;
    ''' the page shown in the viewer is restored afterwards.
    ''' </summary>
    Private Sub btnPrintCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintCopy.Click
        If pd1.ShowDialog() = DialogResult.OK Then
            bPrintCopy = True

            'Load the Check Settings
            LoadCheckSettings()

            doc.PrinterSettings = pd1.PrinterSettings

            Dim p As Integer = curPageNumber
            For i As Integer = 1 To mCheckPages.Count
                curPageNumber = i
                doc.Print()
            Next
            curPageNumber = p
        End If
    End Sub

    ''' <summary>
    ''' Only the last row returned is kept; when no row comes back, ckSet keeps its previous value,
    ''' which is Nothing on the first load.
    ''' </summary>
    Private Sub LoadCheckSettings()
        Dim ds As New DataSet
        Dim ErrorString As String = ""

        ' Load Check Settings
        SQL = "EXEC LoadCheckSetting " & xNullFunctions.iNull(curPayment.ClientID, 1, True)
        Common_Objects.Globals.DT.SelectFill(SQL, "CS", ds, ErrorString)
        For Each r As DataRow In ds.Tables("CS").Rows
            ckSet = New CheckSetting(r, Common_Objects.Globals.DT)
        Next
    End Sub
    ''' <summary>
    ''' Draws one page, chosen by curPageNumber, in hundredths of an inch: the check and the same
    ''' stub image at two vertical offsets.
    ''' </summary>
    Private Sub doc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim leftMargin As Integer = 0
        Dim topMargin As Integer = 368

        Dim stubTopMargin As Integer

        Dim pbCheckCurrent As Bitmap = CType(mCheckPages(curPageNumber - 1), CheckPage).Check.Image
        Dim pbStubCurrent As Bitmap = CType(mCheckPages(curPageNumber - 1), CheckPage).Stub.Image

        ' Puts the second stub 1100 units down, less a third of the check's pixel height; a check
        ' 1100 pixels high gives 1100 - 366.67, which rounds to 733.
        stubTopMargin = 1100 - (pbCheckCurrent.Height / 3)

        Dim stubLRAdj As Integer = -3           'A left/right adjustment in bitmap positions

        Const fudgeFactor As Double = 1.25

        Dim cLeftMargin, cTopMargin, cBottomMargin As Integer
        Dim adjUpDown, adjRightLeft, adjMICRSkew As Integer

        Dim ds As New DataSet
        Dim ErrorString As String = ""
        Dim row As DataRow

        'Place the check and the stubs according to the check position
        If ckSet.Position = 0 Then
            cTopMargin = leftMargin
            cLeftMargin = topMargin
            cBottomMargin = stubTopMargin
        ElseIf ckSet.Position = 1 Then
            cLeftMargin = leftMargin
            cTopMargin = topMargin
            cBottomMargin = stubTopMargin
        ElseIf ckSet.Position = 2 Then
            cLeftMargin = leftMargin
            cBottomMargin = topMargin
            cTopMargin = stubTopMargin
        End If

        'Load Horizontal/Vertical Adjustment for the current printer.
        'and set the margins based on the adjustments...
        SQL = String.Format("EXEC GetPrinterAdjustments {0:d},", AlmeVo.Enums.PrinterSettingsDocTypes.Payment) & xNullFunctions.sNull(pd1.PrinterSettings.PrinterName, 1, True)
        ' The query runs on every page, and the last returned row wins; with no row, all three
        ' adjustments stay 0.
        Common_Objects.Globals.DT.SelectFill(SQL, "PS", ds, ErrorString)

        For Each row In ds.Tables("PS").Rows
            'Read in the settings, 1/120 of an inch per mark, starting in the middle (30 marks up/down, 40 marks left/right)
            adjUpDown = xNullFunctions.iNull(row.Item("AdjUpDown"), 0, True)
            adjRightLeft = xNullFunctions.iNull(row.Item("AdjRightLeft"), 0, True)
            adjMICRSkew = xNullFunctions.iNull(row.Item("AdjMICRSkew"), 0, True)
        Next


        'MICR skew shift.
        If adjMICRSkew <> 0 Then
            ' Changes the shared resolution field, which affects images loaded later, not the
            ' bitmaps already drawn on this page.
            res = 304 - adjMICRSkew
        End If

        'Adjust for the resolution... since there are 120 marks per inch....
        stubLRAdj = stubLRAdj + (adjRightLeft * fudgeFactor)
        cTopMargin = cTopMargin - ((adjUpDown) * fudgeFactor)
        cLeftMargin = cLeftMargin - ((adjUpDown) * fudgeFactor)
        cBottomMargin = cBottomMargin - ((adjUpDown) * fudgeFactor)


        ' Pixel size times 100 divided by the bitmap's dpi gives hundredths of an inch; a 2550
        ' pixel wide image at 304 dpi prints about 839 units, roughly 8.4 inches wide.
        e.Graphics.DrawImage(pbCheckCurrent, stubLRAdj, cTopMargin, pbCheckCurrent.Width * 100.0F / pbCheckCurrent.HorizontalResolution, pbCheckCurrent.Height * 100.0F / pbCheckCurrent.VerticalResolution)
        Dim stubSize As New Drawing.SizeF(pbStubCurrent.Width * 100.0F / pbStubCurrent.HorizontalResolution, pbStubCurrent.Height * 100.0F / pbStubCurrent.VerticalResolution)
        ' The same stub bitmap is drawn twice, so both stub areas carry identical content.
        e.Graphics.DrawImage(pbStubCurrent, stubLRAdj, cLeftMargin, stubSize.Width, stubSize.Height)
        e.Graphics.DrawImage(pbStubCurrent, stubLRAdj, cBottomMargin, stubSize.Width, stubSize.Height)

    End Sub

    Private Sub btnReprint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim bPrint As Boolean = False

        'Get a reason code.... get the information for the file
        Dim myReason As New frmReason(frmReason.ReasonCodes.PaymentReprint, curPayment.APBasis)

        If curPayment.Printed Then
            If myReason.ShowDialog() = DialogResult.OK Then
                If pd1.ShowDialog() = DialogResult.OK Then bPrint = True
            End If
        Else
            bPrint = True
        End If

        If bPrint Then
            bPrintCopy = False

            'Load the Check Settings
            LoadCheckSettings()

            doc.PrinterSettings = pd1.PrinterSettings
            doc.Print()

            If Not curPayment.Printed Then curPayment.Printed = True
            bPrintCopy = True
        End If
    End Sub

    ''' <summary>
    ''' Reload is flagged before the void is attempted, and the form closes whatever VoidPayment
    ''' returns.
    ''' </summary>
    Private Sub btnVoid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVoid.Click
        mReload = True
        VoidPayment(True)
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Returns True only when every step succeeds. A manual payment, a reconciled payment, a No
    ''' answer, a cancelled reason dialog, a rejected void date or a failed database call each
    ''' return False, and in the earliest of these cases nothing is written.
    ''' </summary>
    Private Function VoidPayment(ByVal bShowResult As Boolean) As Boolean
        'New Function to Merge Reissue with Void... 
        'Do reissue after void has been performed...

        If curPayment.ManualPayment Then
            MsgBox("A manual or on-line payment cannot be voided directly, the entire invoice must be voided.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        End If

        'Cannot void anything that's been reconciled...
        If curPayment.Reconciled Then
            MsgBox("Payments that have been reconciled cannot be voided, you must first rollback the reconciliation for the payment in question.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        End If


        If MsgBox("Voiding a payment cannot be undone." & vbCrLf & vbCrLf & "Are you sure you want to void this payment?", _
            MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
            "Void Payment") = MsgBoxResult.Yes Then

            'Ok... need to prompt for void date...
            'Load the GL Entries
            'Build the new entries and post as Void Entries
            'Void Payment


            Dim ErrString As String = ""

            Dim PayDate As Date = Today()

            Dim myReason As New frmReason(frmReason.ReasonCodes.PaymentVoid, curPayment.APBasis)
            ' This local res holds the dialog answer and, inside this function, hides the
            ' resolution field of the same name.
            Dim res As DialogResult = myReason.ShowDialog()


            If res = DialogResult.OK Then

                Dim sReason As String
                Dim dReason As Date
                dReason = myReason.SelectedDate
                ' Round-tripping through the short date string drops the time part, so the void
                ' posts on a date with no time.
                PayDate = CDate(dReason.ToShortDateString)

                sReason = myReason.ReasonText


                'Check to see that the date selected is allowed.
                Dim CheckString As String = ""
                Dim MgmtCo As New MgmtCoFunctions

                ' The management company rules decide whether the chosen void date is allowed
                ' against the original payment date; the returned message explains a refusal.
                If Not MgmtCo.CheckVoidPostingDate(curPayment.PaymentDate, PayDate, CheckString, False, gUsr) Then
                    MsgBox(CheckString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Return False
                End If

                Dim p As OleDb.OleDbParameter()

                'Load the GL Entries Required!
                Dim thePayParms As ArrayList

                'Load the GL Parms
                thePayParms = New ArrayList
                thePayParms.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, curPayment.GLTransactionID, "@GLTransactionID", ParameterDirection.Input, 0))
                p = thePayParms.ToArray(GetType(OleDb.OleDbParameter))

                Dim ds2 As New DataSet
                ' Loads the ledger lines of the payment's original transaction; these are the
                ' lines being reversed.
                If Not Common_Objects.Globals.DT.ExecuteSPFill("[LoadGLEntries]", p, "GLE", ds2, ErrString) Then Return False

                ' GL Entries...

                SQL = "EXEC GetTransactionConfirmationToken"
                ' A single token ties every reversing entry together, so the whole set can be
                ' rolled back as one if the payment update fails.
                Common_Objects.Globals.DT.SelectScalarInteger(SQL, mTokenID, ErrString)

                Dim arGL As New ArrayList

                For Each r As DataRow In ds2.Tables("GLE").Rows
                    ' gl is only the source of the copied values; g, built from the same row,
                    ' receives the reversing values.
                    Dim gl As New GeneralLedgerEntry(r)

                    Dim g As New GeneralLedgerEntry(r)

                    g.AccountID = gl.AccountID
                    g.Amount = gl.Amount
                    g.ClientID = gl.ClientID
                    g.CostCenterID = gl.CostCenterID
                    ' Flipping the debit flag reverses each line; for example, a 500 debit to an
                    ' account becomes a 500 credit to the same account and cost center.
                    g.Debit = Not gl.Debit
                    g.Description = "[VOID] - " & gl.Description
                    ' A zero GLID marks the entry as new, distinct from the original row it was
                    ' read from.
                    g.GLID = 0
                    g.LongDescription = gl.LongDescription
                    g.PostingDate = PayDate
                    g.Source = GeneralLedgerEntry.GLSources.Voids
                    g.TransactionID = mTokenID

                    arGL.Add(g)
                Next


                ' The reversing entries are posted before VoidCDPayment runs; if that call
                ' returns False they are rolled back by the token, so the ledger matches the
                ' payment that stays active.
                If Not Common_Objects.Globals.DT.PostGLEntries(arGL, ErrString) Then Return False

                ' The payment is linked to the reversing transaction through the token and stamped
                ' with the acting user.
                thePayParms = New ArrayList
                thePayParms.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, curPayment.PaymentID, "@PaymentID", ParameterDirection.Input, 0))
                thePayParms.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mTokenID, "@VoidGLTransactionID", ParameterDirection.Input, 0))
                thePayParms.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
                p = thePayParms.ToArray(GetType(OleDb.OleDbParameter))

                If Not Common_Objects.Globals.DT.ExecuteSP("[VoidCDPayment]", p, ErrString) Then
                    p = {BuildParam.BuildParam(OleDb.OleDbType.Integer, mTokenID, "@TransactionID", ParameterDirection.Input, 0)}
                    Common_Objects.Globals.DT.ExecuteSP("[RollbackGLTransactions]", p, "")
                    Return False
                End If

                curPayment.Voided = True

                'Refresh the check images
                If bShowResult Then
                    ' Reloading picks up the void stamp on page 1 in place of the copy stamp. The
                    ' reissue path passes False and skips this, because its form closes right
                    ' after.
                    LoadCheckImages()
                    pbCheck.Refresh()
                End If

                ' Assigning the function name sets the return value without leaving; the function
                ' returns True when it reaches End Function.
                VoidPayment = True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reload is flagged first, and a replacement is issued only if the void fully succeeds;
    ''' otherwise the form stays open.
    ''' </summary>
    Private Sub btnVoidReissue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVoidReissue.Click
        mReload = True
        If VoidPayment(False) Then
            'In this case, a CURRENT payment gets issued immediately, so the PAYMENT DATE gets changed to CURRENT DATE
            'Issue a replacement

            'get a batch ID for Reissue
            Dim bid As Integer = 0
            Dim sErr As String = ""
            ' A batch failure shows its message but does not stop the reissue; bid is then used as
            ' it stands.
            If Not BelteLin.Globals.GetNextBatchID(3, "Invoice Payments", Now, "Void and reissue of payment (PaymentID = " & curPayment.PaymentID & ")", Common_Objects.Globals.DT, bid, sErr) Then
                MsgBox(sErr, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End If

            Dim s As String
            s = ""
            Dim p As Payment
            'Create a new payment just like has been done before...
            p = New Payment(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, gUsr.RefID, False, 1)

            Dim bOverride As Boolean = False

            Dim paymentsToPrint As New ArrayList
            Dim paymentAccounts As New ArrayList
            Dim paymentClient As New ArrayList


            Dim cp As New CheckPrinting(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, gUsr.RefID)
            Dim pa As New AccountPaymentCollection(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, gUsr.RefID)
            Dim pc As New ClientAccountCollection(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, gUsr.RefID)
            Dim pi As New PaymentItem(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, gUsr.RefID)

            ' Builds the client, account and payment item chain that PrintCheck expects, carrying
            ' the voided payment's basis, client, bank account, cost center and payee.
            pc.APBasis = curPayment.APBasis
            pc.ClientID = curPayment.ClientID
            pa.AccountID1 = curPayment.PaymentGLAccountID1
            pa.PaymentCCID = curPayment.PaymentCCID
            pa.ClientID = pc.ClientID

            ' Fills the new payment with the voided payment's invoices and line items, each line
            ' set to be paid in full.
            Call LoadPaymentInvoices(p, curPayment.PaymentID)

            pi.Invoices = p.Invoices
            pi.Payee = curPayment.PayeeName
            pi.PayeeID = curPayment.PayeeID
            pi.PayeeType = curPayment.PayeeType
            pa.PaymentItems.Add(pi)
            pc.Accounts.Add(pa)


            Dim pErrstring As String = ""
            'Post and Save Payment

            p.PaymentGLAccountID1 = curPayment.PaymentGLAccountID1
            p.PaymentCCID = curPayment.PaymentCCID
            p.BatchID = bid
            p.Amount = curPayment.Amount
            p.APBasis = curPayment.APBasis
            p.ClientID = curPayment.ClientID
            p.PayeeAddress = pi.PayeeAddress
            p.PayeeID = curPayment.PayeeID
            p.PayeeName = curPayment.PayeeName
            p.PayeeType = curPayment.PayeeType
            ' The replacement is dated today, not with the original payment date.
            p.PaymentDate = Today()

            ' The payment is saved before printing, then saved again below once it is flagged as
            ' printed.
            p.Save(Common_Objects.Globals.DT, s)

            Dim bWire As Boolean = False
            ' Central disbursing and ACH payments are both passed to PrintCheck as wire payments.
            If p.PaymentType1 = AlmeVo.Enums.PaymentTypes.CentralDisbursing Then bWire = True
            If p.PaymentType1 = AlmeVo.Enums.PaymentTypes.ACH Then bWire = True

            'Print and Save the Check
            If cp.PrintCheck(p, pa, pc, bWire, pErrstring, Nothing) Then

                ' bOverride is never changed here, so a successful print always marks the payment
                ' printed and saves it.
                If Not bOverride Then
                    paymentsToPrint.Add(p)
                    paymentAccounts.Add(pa)
                    paymentClient.Add(pc)


                    p.Printed = True


                    p.Save(Common_Objects.Globals.DT, s)
                End If
            End If

            DialogResult = DialogResult.Cancel
            Close()
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Replaces the invoices on p with those linked to payment pID, each with the line items that
    ''' payment covered.
    ''' </summary>
    Private Sub LoadPaymentInvoices(ByRef p As Payment, ByVal pID As Integer)
        Dim ds As New DataSet
        Dim ErrorString As String = ""

        'Load selected invoices
        p.Invoices.Clear()

        Dim ss As String = ""
        ss = "EXEC LoadInvoicesLinkedToPayment " & xNullFunctions.iNull(pID, 1, True)

        If Common_Objects.Globals.DT.SelectFill(ss, "Inv", ds, ErrorString) Then
            For Each ri As DataRow In ds.Tables("Inv").Rows

                'Read in the invoice
                Dim i As New Invoice(ri, Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, gUsr.RefID)
                Dim dsL As New DataSet

                'Load line items
                ss = "EXEC LoadLineItemsForReissuedPayment " & xNullFunctions.iNull(pID, 1, True) & ", " & xNullFunctions.iNull(i.InvoiceID, 1, True)

                If Common_Objects.Globals.DT.SelectFill(ss, "Line", dsL, ErrorString) Then
                    For Each rL As DataRow In dsL.Tables("Line").Rows
                        Dim line As New InvoiceLineItem(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, gUsr.RefID, rL)
                        ' Setting both the payment amount and the applied amount to the line's
                        ' full amount makes the reissue pay exactly what each line item states.
                        line.PaymentAmount = line.Amount
                        line.AmountApplied = line.Amount
                        i.LineItems.Add(line)
                    Next
                End If

                p.Invoices.Add(i)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Moves one stub page back, stopping at page 1, and disables the button on reaching it.
    ''' </summary>
    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click
        If curPageNumber > 1 Then
            curPageNumber -= 1
            ShowCurrentStubPage()
            btnLeft.Enabled = curPageNumber > 1
            btnRight.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Moves one stub page forward, stopping at the last page, and disables the button on reaching
    ''' it.
    ''' </summary>
    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click
        If curPageNumber < mCheckPages.Count Then
            curPageNumber += 1
            ShowCurrentStubPage()
            btnRight.Enabled = curPageNumber < mCheckPages.Count
            btnLeft.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the stub of the current page; the check picture is not changed here.
    ''' </summary>
    Private Sub ShowCurrentStubPage()
        pbStub.Image = CType(mCheckPages(curPageNumber - 1), CheckPage).Stub.Image
        pbStub.Refresh()
    End Sub

    ''' <summary>
    ''' Scans upward from the row above the selection, skipping rows whose first cell is hidden, and
    ''' stops at row 0. EnableButtons disables this button on the first row, so the scan starts at 0
    ''' or above.
    ''' </summary>
    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious1.Click
        Dim i As Integer
        i = Parentdg.SelectedRows(0).Index - 1

        While Not (Parentdg.Rows(i).Cells(0).Visible Or i = 0)
            i -= 1
        End While
        ' When the scan reaches row 0 and that row is also hidden, nothing is selected.
        If Parentdg.Rows(i).Cells(0).Visible Then
            Parentdg.Rows(i).Cells(0).Selected = True
            ' The row's Tag must hold a Payment; its ID is handed to LoadPayment.
            LoadPayment(CType(Parentdg.Rows.Item(i).Tag, APClasses.Payment).PaymentID)
        End If

    End Sub

    ''' <summary>
    ''' Scans downward past hidden rows and stops at the last row. EnableButtons disables this
    ''' button on the last row, so the starting index is always within the grid.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext1.Click
        Dim i As Integer
        i = Parentdg.SelectedRows(0).Index + 1
        While Not (Parentdg.Rows(i).Cells(0).Visible Or i = Parentdg.Rows.Count - 1)
            i += 1
        End While
        ' When the scan reaches the last row and that row is also hidden, nothing is selected.
        If Parentdg.Rows(i).Cells(0).Visible Then
            Parentdg.Rows(i).Cells(0).Selected = True
            LoadPayment(CType(Parentdg.Rows.Item(i).Tag, APClasses.Payment).PaymentID)
        End If
    End Sub

End Class
