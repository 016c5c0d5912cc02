''' <summary>
''' Shows posting-code buckets as label and amount rows on pnlMain, adds a bold total row when there
''' is more than one bucket, and adds an unapplied-payments row when that amount is negative. While
''' the Load handler builds the labels, it also records each row as a BreakDownRow in arlbls. The
''' email and print handlers build their text only from that list, so they do nothing until Load has
''' run. mTotalY, set in Load, tells the panel's Paint handler where to draw the rule above the
''' total. The public string fields are read only when email or print text is built, so callers
''' should set them before either button is clicked.
''' </summary>
Public Class frmShowPCBreakdown
#Region "Declarations..."
    Private mBuckets As ArrayList
    Private mUnappliedPaymentTotal As Decimal
    ''' <summary>
    ''' Zero means no total row was built, and the panel's Paint handler then draws no rule.
    ''' </summary>
    Private mTotalY As Integer = 0
    Public OwnerName As String = ""
    Public UnitAddress As String = ""
    Public AccountNumber As String = ""
    Public TransactionAccount As String = ""
    ''' <summary>
    ''' Holds BreakDownRow entries in display order: one per bucket, then the optional total, then
    ''' the optional unapplied-payments row.
    ''' </summary>
    Private arlbls As New ArrayList
    Private mClientName As String = ""
#End Region

#Region "Form events..."
    ''' <summary>
    ''' Each element of pcBuckets must be a Common_Objects.ListItem whose Tag holds the amount,
    ''' because Load casts every element to that type.
    ''' </summary>
    Public Sub New(ByVal pcBuckets As ArrayList, ByVal unappliedPaymentTotal As Decimal,
                   ByVal sClientName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        mBuckets = pcBuckets
        mUnappliedPaymentTotal = unappliedPaymentTotal
        mClientName = sClientName
    End Sub


    Private Sub frmShowPCBreakdown_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim lastPosition As Integer = 0
        Dim total As Decimal = 0
        arlbls.Clear()
        mTotalY = 0
        ' The form grows 18 px per extra row. With 3 buckets and a negative unapplied amount it
        ' grows 54 px, which covers the total row and the offset unapplied row. With a
        ' non-negative amount it grows only 18 px.
        If mBuckets.Count > 1 And mUnappliedPaymentTotal < 0 Then
            Me.Height += 18 * mBuckets.Count
        ElseIf mUnappliedPaymentTotal >= 0 And mBuckets.Count > 2 Then
            Me.Height += 18 * (mBuckets.Count - 2)
        End If

        For Each itm As Common_Objects.ListItem In mBuckets
            Dim lbl As New Label
            Dim lblValue As New Label
            Dim bdr As New BreakDownRow
            With lbl
                ' Doubling the ampersand stops the Label from treating it as a mnemonic prefix.
                ' Col1 keeps the doubled form, which print turns into &amp; and email strips out.
                .Text = itm.Text.Replace("&", "&&")
                bdr.Col1 = .Text & ":"
                .AutoSize = False
                .Size = New Size(201, 13)
                ' Each row sits at y = 31 + 18 × position, so the third bucket (position 2) lands
                ' at y = 67. The value column starts at x = 227.
                .Location = New Point(23, (31 + (18 * lastPosition)))
            End With
            With lblValue
                .Text = Caliber.Functions.FormatCurrency(AlmeVo.xNullFunctions.decNull(itm.Tag))
                bdr.Col2 = .Text
                .AutoSize = False
                .Size = New Size(92, 13)
                .Location = New Point(227, (31 + (18 * lastPosition)))
                .TextAlign = ContentAlignment.TopRight
                .Tag = 2
            End With
            arlbls.Add(bdr)
            Me.pnlMain.Controls.AddRange(New Control() {lbl, lblValue})
            lastPosition += 1
            ' The total adds the same converted Tag values that are shown, so it matches the
            ' listed amounts.
            total += AlmeVo.xNullFunctions.decNull(itm.Tag)
        Next
        If mBuckets.Count > 1 Then
            Dim lblTotal As New Label
            Dim bdr As New BreakDownRow
            With lblTotal
                bdr.Col1 = "Total:"
                bdr.Col2 = Caliber.Functions.FormatCurrency(total)
                arlbls.Add(bdr)
                .Text = "Total:  " & Caliber.Functions.FormatCurrency(total)
                .AutoSize = False
                .Size = New Size(296, 13)
                .Location = New Point(23, (31 + (18 * lastPosition)))
                ' The rule sits 2 px above the total text. With two buckets the total label is at
                ' y = 67, so the line is drawn at y = 65 across x 227–319, which spans the 92 px
                ' value column.
                mTotalY = .Top - 2
                .TextAlign = ContentAlignment.TopRight
                .Font = New Font(.Font, FontStyle.Bold)
                .Tag = 1
            End With
            Me.pnlMain.Controls.AddRange(New Control() {lblTotal})
            lastPosition += 1
        End If
        If mUnappliedPaymentTotal < 0 Then
            Dim lblUPL As New Label
            Dim lblUPTotal As New Label
            Dim bdr As New BreakDownRow
            lblUPL.Text = "Total Unapplied Payments:  "
            With lblUPL
                bdr.Col1 = "Total Unapplied Payments:"
                .AutoSize = False
                .Size = New Size(201, 13)
                ' The extra 9 px separates the unapplied-payments row from the rows above it.
                .Location = New Point(23, (31 + (18 * lastPosition)) + 9)
                .TextAlign = ContentAlignment.TopRight
                .Tag = 1
            End With
            With lblUPTotal
                .Text = Caliber.Functions.FormatCurrency(mUnappliedPaymentTotal)
                bdr.Col2 = .Text
                .AutoSize = False
                .Size = New Size(92, 13)
                .Location = New Point(227, (31 + (18 * lastPosition)) + 9)
                .TextAlign = ContentAlignment.TopRight
                .Tag = 2
            End With
            arlbls.Add(bdr)
            Me.pnlMain.Controls.AddRange(New Control() {lblUPL, lblUPTotal})
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Setting DialogResult closes the form when it was shown modally.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub pnlMain_Paint(sender As Object, e As PaintEventArgs) Handles pnlMain.Paint
        If mTotalY > 0 Then
            ' Paint can run before Load sets mTotalY, and the zero check covers that case as well
            ' as the case with no total.
            e.Graphics.DrawLine(Pens.Black, 227, mTotalY, 319, mTotalY)
        End If
    End Sub

    Private Sub btnEmail_Click(sender As Object, e As EventArgs) Handles btnEmail.Click
        If arlbls.Count > 0 Then
            ' "%0d" is a URL-encoded carriage return for the mailto body. The built-in email form
            ' gets real line breaks instead, through the Replace call below.
            Dim carriageReturn As String = "%0d"
            Dim body As String = ""
            body &= "Client:  " & mClientName & carriageReturn & "Owner:  " & OwnerName & carriageReturn
            body &= "Account Number:  " & AccountNumber & carriageReturn & "Transaction Account:  " & TransactionAccount & carriageReturn & "Unit Address:  " & UnitAddress
            body &= carriageReturn & "_____________________________________________________________" & carriageReturn & carriageReturn
            body &= "The following is a breakdown of open charges by Posting Code:" & carriageReturn

            ' This runs before the rows are appended, so it changes only the header fields. Row
            ' labels have their ampersands removed instead, since a raw ampersand would end the
            ' mailto Body parameter.
            body = body.Replace("&", "and")

            For Each bdr As BreakDownRow In arlbls
                body &= carriageReturn & bdr.Col1.Replace("&", "") & " " & bdr.Col2
            Next

            Dim oUser As New UserLibrary.User
            Dim warningMessage As String = ""
            Dim connectionParameters As New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
            ' The built-in email form is used only when IsEmailBeta is true and the user is not
            ' set to use the default mail client. Otherwise the system mailto handler is used.
            If EmailLibrary.Email.IsEmailBeta(connectionParameters) And Not oUser.UseDefaultEmailClient(connectionParameters,
                    SharedObjects.Globals.gUsr.RefID, warningMessage) Then
                Dim frm = New EmailFormsLibrary.Forms.frmMain("", 0, connectionParameters, Nothing,
                                                              False, Nothing, "Open Charges by Posting Code", body.Replace("%0d", vbNewLine))
                frm.Show()
            Else
                Try
                    ' The subject is already URL-encoded. If no handler can start, the user sees a
                    ' message instead of an unhandled exception.
                    Process.Start("mailto:?subject=Open%20Charges%20by%20Posting%20Code&Body=" & body)
                Catch ex As Exception
                    MsgBox("Email client failed to start.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                End Try
            End If
        End If
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        If arlbls.Count > 0 Then
            Dim body As String = ""
            body &= "<html><body style=""font-family:Arial; font-size:Small"">"
            body &= "<table border=""0"">"
            body &= "<tr><td colspan=""2"" align=""center"" style=""font-size:Large"">Open Charges by Posting Code<br /><br /></td></tr>"
            body &= "<tr><td>Client:</td><td>" & mClientName & "</td></tr>"
            body &= "<tr><td>Owner:</td><td>" & OwnerName & "</td></tr>"
            body &= "<tr><td>Account Number:</td><td>" & AccountNumber & "</td></tr>"
            body &= "<tr><td>Transaction Account:</td><td>" & TransactionAccount & "</td></tr>"
            body &= "<tr><td>Unit Address:</td><td>" & UnitAddress & "</td></tr>"
            body &= "<tr><td colspan=""2""><hr /></td></tr>"
            body &= "<tr><td colspan=""2"">The following is a breakdown of open charges by Posting Code:<br /><br /></td></tr>"
            body &= "<tr><td colspan=""2""><table border=""0"">"

            For Each bdr As BreakDownRow In arlbls
                Dim nextBdr As BreakDownRow = Nothing
                Dim bdrStyle As String = ""
                ' IndexOf finds the row after this one. When that next row is the total, this
                ' row's amount cell gets a bottom border, which copies the rule painted on screen.
                If arlbls.IndexOf(bdr) < arlbls.Count - 1 Then nextBdr = arlbls.Item(arlbls.IndexOf(bdr) + 1)
                If nextBdr IsNot Nothing AndAlso nextBdr.Col1 = "Total:" Then bdrStyle = " style=""border-bottom: 1px solid black"""
                ' The total's label is right-aligned, and every amount is bold. Turning "&&" into
                ' "&amp;" shows the single ampersand of the bucket name in HTML.
                body &= "<tr><td" & IIf(bdr.Col1 = "Total:", " align=""right""", "") & ">" & bdr.Col1.Replace("&&", "&amp;") & "</td><td align=""right""" & bdrStyle & "><b>" & bdr.Col2 & "</b></td></tr>"
            Next

            body &= "</table></td></tr></table></body></html>"
            Dim frm = New Reports.frmReportViewer(body, AlmeVo.Enums.ReportTypes.OpenChargesByPC)
            frm.Show()
        End If
    End Sub
#End Region

    Private Sub frmShowPCBreakdown_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Fills the form background with the theme gradient on every repaint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class

''' <summary>
''' Holds one text row, label and formatted amount, shared by the email and print output.
''' </summary>
Public Class BreakDownRow
    Private mCol1 As String
    Private mCol2 As String

    Public Property Col1 As String
        Get
            Return mCol1
        End Get
        Set(value As String)
            mCol1 = value
        End Set
    End Property

    Public Property Col2 As String
        Get
            Return mCol2
        End Get
        Set(value As String)
            mCol2 = value
        End Set
    End Property
End Class
