' Lets the user move the return and recipient address blocks of a printed statement and change
' their font sizes, with a preview, a test print and saving. The constructor reads the stored
' adjustments and fills six numeric editors. It then builds two layout items with sample text,
' each placed at a fixed default position plus the editor offsets. A change in any editor rebuilds
' the matching item and calls DrawCoupon, which repaints every item onto a fresh bitmap in the
' picture box. The test button renders a real statement with the current values into a PDF and
' opens it, while save writes the values back through a stored procedure.
Imports System.ComponentModel
Imports System.IO
Imports Common_Objects
Imports ControlsLib
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Font = System.Drawing.Font
Imports AlmeVo
Imports SharedObjects
Imports ThemeTools
Public Class FrmStatementLayout
    Private bmpStatement As Bitmap = Nothing
    Private bMouseIsDown As Boolean = False
    Private startMousePoint As Point
    Private arLayoutItems As New ArrayList
    ''' <summary>
    ''' Return address block, rebuilt by the handler of the three Ret editors.
    ''' </summary>
    Private mRetAddrLI As LayoutItem
    ''' <summary>
    ''' Recipient address block, rebuilt by the handler of the three Rec editors.
    ''' </summary>
    Private mRecAddrLI As LayoutItem
    Private WithEvents movPanel As Panel

    ''' <summary>
    ''' The measuring Graphics is released before the panel it was created from, and any failure
    ''' during this cleanup is ignored.
    ''' </summary>
    Private Sub frmCouponLayout_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            mGraphics.Dispose()
            mPnl.Dispose()
            GCwrap.Collect()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Redraws once the form has loaded, so the bitmap matches the picture box's size at that
    ''' point.
    ''' </summary>
    Private Sub frmCouponLayout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        DrawCoupon()
        Me.Focus()
        Me.BringToFront()
        Application.DoEvents()
    End Sub
    Private bIn As Boolean = False
    Private liSequenceNumber As LayoutItem
    Private liAccountNumber As LayoutItem
    Private liLockboxAccountNumber As LayoutItem
    Private liDueDate As LayoutItem
    Private liAmountDue As LayoutItem
    Private liLateDate As LayoutItem
    Private liLateAmount As LayoutItem
    Private liMakeCheckPayableTo As LayoutItem
    Private liARCCheck21 As LayoutItem
    Private liLockboxAddr As LayoutItem
    Private liUnitAddress As LayoutItem
    Private liMailingAddress As LayoutItem
    Private liOCRLine As LayoutItem
    Private liStubAccountNum As LayoutItem
    Private liStubAmount As LayoutItem
    Private liStubAmountPaidLn As LayoutItem
    Private liStubCheckNumLin As LayoutItem
    Private liStubClientName As LayoutItem
    Private liStubDueDate As LayoutItem
    Private liStubSequenceNumber As LayoutItem
    Private liNote As LayoutItem
    ''' <summary>
    ''' Builds a white bitmap the size of the picture box and draws each item of arLI in black, at
    ''' the point its DataTextPoint returns for a zero offset. The guard covers calls, such as a
    ''' Resize, that arrive before the constructor has created arLI.
    ''' </summary>
    Private Sub DrawCoupon(Optional ByVal bTestPDF As Boolean = False)
        If arLI Is Nothing Then
            Exit Sub
        End If
        Dim w As Integer
        Dim h As Integer
        Dim idelta As Integer
        w = pbStatement.Width
        h = pbStatement.Height
        idelta = 0
        ' The previous bitmap is kept until the picture box shows the new one and only then
        ' disposed, so the control never holds a disposed image.
        Dim oldBmp As Bitmap = bmpStatement
        bmpStatement = New Bitmap(w, h)
        Dim g As Graphics = Graphics.FromImage(bmpStatement)

        g.FillRectangle(Brushes.White, New RectangleF(0, 0, bmpStatement.Width, bmpStatement.Height))
        Dim li As LayoutItem
        For Each li In arLI
            g.DrawString(li.DataText, li.DataFont, Brushes.Black, CType(li.DataTextPoint((idelta)), System.Drawing.PointF))
        Next
        pbStatement.Image = bmpStatement
        If oldBmp IsNot Nothing Then oldBmp.Dispose()
        g.Dispose()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Prints a statement with the current, unsaved editor values so the layout can be checked
    ''' before saving. Any exception ends the test without a message.
    ''' </summary>
    Private Sub btnTest_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTest.Click
        Try
            Dim sfn As Statements = New Statements
            Dim b As Bank = New Bank
            ' The Decimal editor values are narrowed to Integer offsets, while the font sizes stay
            ' Decimal.
            Dim iRetLR As Integer = ndRetLeftRight.Value
            Dim iRetUD As Integer = ndRetUpDown.Value
            Dim iRecLR As Integer = ndRecLeftRight.Value
            Dim iRecUD As Integer = ndRecUpDown.Value
            Dim dRetFont As Decimal = ndRetFont.Value
            Dim dRecFont As Decimal = ndRecFont.Value
            Dim strFN As String = sfn.GetNextFileName(False)
            Dim pdfBytes() As Byte
            Dim strOut As String
            ' On success the generated PDF comes back in pdfBytes. The six adjustment values are
            ' passed among otherwise fixed arguments.
            If sfn.PrintStatementByPeriod1(b, "", 0, 0, CDate("1/1/2000"), CDate("1/1/2000"), Today, 0, 0, 0, True, 0, pdfBytes, "", "", "", "", Nothing, False, False, New ArrayList, Nothing, False, False, "", True, 0, strOut, 0, 100000, False, "", True, True, Nothing, iRetLR, iRetUD, iRecLR, iRecUD, dRetFont, dRecFont, Nothing, True, False) Then
                Dim myDoc As iTextSharp.text.Document = Nothing
                Dim myFile As FileStream = Nothing

                Dim pdfContent As iTextSharp.text.pdf.PdfContentByte = Nothing
                myDoc = New iTextSharp.text.Document(iTextSharp.text.PageSize.LETTER)
                myFile = New FileStream(strFN, FileMode.Create, FileAccess.ReadWrite)
                Dim writer As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(myDoc, myFile)
                myDoc.Open()
                pdfContent = writer.DirectContent
                Dim reader As iTextSharp.text.pdf.PdfReader = New iTextSharp.text.pdf.PdfReader(pdfBytes)
                myDoc.SetPageSize(iTextSharp.text.PageSize.LETTER)
                myDoc.NewPage()
                ' Only the first page of the generated PDF is copied. The identity matrix (scale
                ' 1, no offset) places it unchanged on a letter page.
                Dim page As PdfImportedPage = (writer.GetImportedPage(reader, 1))
                pdfContent.AddTemplate((page), 1, 0, 0, 1, 0, 0)
                If myDoc IsNot Nothing Then
                    Try
                        ' The document is closed before the stream so the writer finishes the file
                        ' before it is opened.
                        myDoc.Close()
                        myFile.Close()
                    Catch ex As Exception
                    End Try
                End If
                ' Opens the new file with the application the system associates with its type.
                System.Diagnostics.Process.Start(strFN)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnSaveAdjustments_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub pbCoupon_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbStatement.MouseDown
    End Sub
    Private Sub pbCoupon_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbStatement.MouseMove
    End Sub
    Private Sub pbCoupon_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pbStatement.MouseUp
    End Sub
    Private Sub movPanel_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles movPanel.Paint
    End Sub


    ''' <summary>
    ''' The context menu opens only while a current layout item is set.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        If curLI Is Nothing Then e.Cancel = True
    End Sub

    Private Sub PropertiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertiesToolStripMenuItem.Click
    End Sub


    ''' <summary>
    ''' PaintGradient fills the whole client area on each paint.
    ''' </summary>
    Private Sub frmCouponLayout_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        PaintGradient(ClientRectangle, e)
    End Sub
    ''' <summary>
    ''' Each resize redraws so the bitmap follows the picture box's size.
    ''' </summary>
    Private Sub frmCouponLayout_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        DrawCoupon()
    End Sub
    Private bIsLoading As Boolean = True
    Private mStatementSize As Size = New Size(2550, 1100)
    ''' <summary>
    ''' This panel is never shown. Its Graphics only gives CalculateRectangleLowRes a measuring
    ''' context.
    ''' </summary>
    Private mPnl As Panel = Nothing
    Private mGraphics As Graphics = Nothing
    ''' <summary>
    ''' Holds the recipient item, then the return item, in the order DrawCoupon draws them.
    ''' </summary>
    Private arLI As ArrayList
    Private curLI As LayoutItem
    ''' <summary>
    ''' Loaded in the constructor and written back by btnSave.
    ''' </summary>
    Private mStatementAdjustments As StatementAdjustments
    ''' <summary>
    ''' Copies the editor values into the adjustments object, then runs SaveStatementAdjustments
    ''' with the parameters that object builds. Offsets go through Convert.ToInt32, which rounds
    ''' halves to even, so 2.5 becomes 2. Setting DialogResult to OK closes the form when it is
    ''' shown as a dialog.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If mStatementAdjustments IsNot Nothing Then
            mStatementAdjustments.RecFont = ndRecFont.Value
            mStatementAdjustments.RecLeftRight = Convert.ToInt32(ndRecLeftRight.Value)
            mStatementAdjustments.RecUpDown = Convert.ToInt32(ndRecUpDown.Value)
            mStatementAdjustments.RetFont = ndRetFont.Value
            mStatementAdjustments.RetLeftRight = Convert.ToInt32(ndRetLeftRight.Value)
            mStatementAdjustments.RetUpDown = Convert.ToInt32(ndRetUpDown.Value)
            Dim params() As Data.OleDb.OleDbParameter = mStatementAdjustments.buildParams
            Dim sMsg As String = ""
            Caliber.DT.ExecuteSP("[SaveStatementAdjustments]", params, sMsg)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' The toolbar handlers reuse the button handlers through PerformClick, so both take one path.
    ''' </summary>
    Private Sub tsbSave_Click(sender As Object, e As EventArgs)
        btnSave.PerformClick()
    End Sub
    Private Sub tsbPrint_Click(sender As Object, e As EventArgs)
        btnTest.PerformClick()
    End Sub
    ''' <summary>
    ''' Base positions to which the stored offsets are added. For example, RecLeftRight 5 and
    ''' RecUpDown -10 put the recipient block at (65, 180).
    ''' </summary>
    Private mRecDefaultLeft As Decimal = 60
    Private mRecDefaultTop As Decimal = 190
    Private mRetDefaultLeft As Decimal = 30
    Private mRetDefaultTop As Decimal = 30
    ''' <summary>
    ''' The editors show a font size 3 below the one drawn, so a stored RecFont of 9 draws in Arial
    ''' 12.
    ''' </summary>
    Private mFontDiff As Decimal = 3
    Public Sub New()
        InitializeComponent()
        Me.Icon = Favicon
        Dim sSQL As String = ""

        sSQL = "EXEC [GetStatementAdjustments]"
        Dim ds As New Data.DataSet, sMsg As String = ""
        ' If the procedure returns several rows, each replaces the one before, so the last row
        ' wins. No rows, or a failed query, leaves the object from the parameterless constructor.
        If Caliber.DT.SelectFill(sSQL, "SA", ds, sMsg) Then
            For Each dr As Data.DataRow In ds.Tables("SA").Rows
                mStatementAdjustments = New StatementAdjustments(dr)
            Next
        End If
        If mStatementAdjustments Is Nothing Then
            mStatementAdjustments = New StatementAdjustments()
        End If
        ' The editors are filled before either layout item exists, so their change handlers fire
        ' but do nothing because of their Nothing checks.
        ndRecLeftRight.Value = mStatementAdjustments.RecLeftRight
        ndRecUpDown.Value = mStatementAdjustments.RecUpDown
        ndRecFont.Value = mStatementAdjustments.RecFont
        ndRetLeftRight.Value = mStatementAdjustments.RetLeftRight
        ndRetUpDown.Value = mStatementAdjustments.RetUpDown
        ndRetFont.Value = mStatementAdjustments.RetFont
        mPnl = New Panel
        ' This Graphics lives as long as the form and is released in the Disposed handler.
        mGraphics = mPnl.CreateGraphics
        arLI = New ArrayList
        mRecAddrLI = New LayoutItem
        mRecAddrLI.DataText = "Recipient Name" + vbCrLf + "Recipient Address 1" + vbCrLf + "City, State Zip"
        mRecAddrLI.DataFont = New System.Drawing.Font("Arial", mStatementAdjustments.RecFont + mFontDiff, FontStyle.Regular)
        Dim m As System.Drawing.SizeF = mGraphics.MeasureString(mRecAddrLI.DataText, mRecAddrLI.DataFont, 850)
        ' The Decimal sums are converted to Integer to build the Point.
        Dim p As New Point((mRecDefaultLeft + mStatementAdjustments.RecLeftRight), (mRecDefaultTop + mStatementAdjustments.RecUpDown))
        mRecAddrLI.Location = p
        mRecAddrLI.CalculateRectangleLowRes(mPnl, mGraphics)
        mRetAddrLI = New LayoutItem
        mRetAddrLI.DataText = "Return To Name" + vbCrLf + "Return Address 1" + vbCrLf + "Return Address 2" + vbCrLf + "Return Address City, State, Zip" + vbCrLf + "Return Address Phone"
        mRetAddrLI.DataFont = New System.Drawing.Font("Arial", mStatementAdjustments.RetFont + mFontDiff, FontStyle.Regular)
        m = mGraphics.MeasureString(mRetAddrLI.DataText, mRetAddrLI.DataFont, 850)
        p = New Point((mRetDefaultLeft + mStatementAdjustments.RetLeftRight), (mRetDefaultTop + mStatementAdjustments.RetUpDown))
        mRetAddrLI.Location = p
        mRetAddrLI.CalculateRectangleLowRes(mPnl, mGraphics)
        arLI.Add(mRecAddrLI)
        arLI.Add(mRetAddrLI)
        ' Draws once here, and again on Load, because the picture box may be resized in between.
        DrawCoupon()
    End Sub
    ''' <summary>
    ''' Rebuilds the return block whenever any of its three editors changes, using the same defaults
    ''' and font difference as the constructor, and then repaints.
    ''' </summary>
    Private Sub ndRetLeftRight_EditValueChanged(sender As Object, e As EventArgs) Handles ndRetUpDown.EditValueChanged, ndRetLeftRight.EditValueChanged, ndRetFont.EditValueChanged
        If mRetAddrLI IsNot Nothing Then
            mRetAddrLI.DataFont = New System.Drawing.Font("Arial", ndRetFont.Value + mFontDiff)
            Dim p As New Point(mRetDefaultLeft + xNullFunctions.iNull(ndRetLeftRight.Value, 0, True), mRetDefaultTop + xNullFunctions.iNull(ndRetUpDown.Value, 0, True))
            mRetAddrLI.Location = p
            mRetAddrLI.CalculateRectangleLowRes(mPnl, mGraphics)
            DrawCoupon()
        End If
    End Sub
    ''' <summary>
    ''' Does the same for the recipient block from the three Rec editors, so the preview follows
    ''' every edit.
    ''' </summary>
    Private Sub ndRecLeftRight_EditValueChanged(sender As Object, e As EventArgs) Handles ndRecUpDown.EditValueChanged, ndRecLeftRight.EditValueChanged, ndRecFont.EditValueChanged
        If mRecAddrLI IsNot Nothing Then
            mRecAddrLI.DataFont = New System.Drawing.Font("Arial", ndRecFont.Value + mFontDiff)
            Dim p As New Point(mRecDefaultLeft + xNullFunctions.iNull(ndRecLeftRight.Value, 0, True), mRecDefaultTop + xNullFunctions.iNull(ndRecUpDown.Value, 0, True))
            mRecAddrLI.Location = p
            mRecAddrLI.CalculateRectangleLowRes(mPnl, mGraphics)
            DrawCoupon()
        End If
    End Sub
End Class
