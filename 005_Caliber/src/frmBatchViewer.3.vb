' Loads per-client check layout settings and a payment's stored check and stub images, prints them
' on one page, and reverses AR transactions or voids payments for the batch viewer. LoadCheckImage
' fills the shared bmpCheck and bmpStub fields. It falls back to drawn placeholders when an image
' is absent or cannot be decoded. The print handler reads those fields together with ckSet, so
' LoadCheckSettings and LoadCheckImage must run before a page is printed. The shared res field
' sets the resolution given to each bitmap, and the print handler may change it. Every method logs
' entry, logs and rethrows any exception, and logs its elapsed time in Finally.
Imports Common_Objects
Imports AlmeVo
Imports APClasses
Imports System.Data.SqlClient
Imports CaliberData
Imports Caliber.Base
Imports System.Drawing.Printing
Imports System.Drawing

Partial Public Class frmBatchViewer
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Reads one client's layout settings into ckSet. Each returned row builds a new CheckSetting,
    ''' so with several rows the last one wins. With no rows, ckSet keeps whatever value it already
    ''' had.
    ''' </summary>
    Private Sub LoadCheckSettings(ByVal curClientID As Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Accounting.Batch Viewer", New Object() {curClientID}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim CS As New DataSet()
            Dim msg As String = ""
            Dim TempS As String = ""
            TempS = "EXEC LoadCheckSetting " & xNullFunctions.iNull(curClientID, 1, True)
            DT.SelectFill(TempS, "CS", CS, msg)
            For Each dr As DataRow In CS.Tables("CS").Rows
                ckSet = New CheckSetting(dr, DT)
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub
    ' Use the printdocument object to print the bitmap image
    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim checkY As Integer = 0
            Dim stubY As Integer = 368
            ' The third slot sits a third of the check bitmap's height above 1100. With the
            ' 1100-pixel placeholder check this is 1100 - 366.67, which is rounded to 733 when
            ' stored as an Integer.
            Dim checkStubY As Integer = 1100 - bmpCheck.Height / 3
            Dim checkX As Integer = -3
            Dim checkSpace As Integer
            Dim checkYAdj As Integer = 0
            Dim checkXAdj As Integer = 0
            Dim checkSkewAdj As Integer = 0
            Dim tds As DataSet = New DataSet
            Dim msg As String = ""
            Dim stubSpace As Integer = 0
            Dim checkStubSpace As Integer = 0
            Dim TempS As String = ""

            ' The three vertical slots (0, 368 and checkStubY) are handed out by position. Top
            ' puts the check first and the two stub copies below it. Middle puts the check between
            ' the stubs. Bottom puts both stubs above the check. With any other position value all
            ' three offsets stay 0 and every image prints at the top.
            If ckSet.Position = CheckSetting.CheckPosition.Top Then
                checkSpace = checkY
                stubSpace = stubY
                checkStubSpace = checkStubY
            ElseIf ckSet.Position = CheckSetting.CheckPosition.Middle Then
                stubSpace = checkY
                checkSpace = stubY
                checkStubSpace = checkStubY
            ElseIf ckSet.Position = CheckSetting.CheckPosition.Bottom Then
                stubSpace = checkY
                checkStubSpace = stubY
                checkSpace = checkStubY
            End If

            ' Looks up per-printer calibration for check documents by the name of the printer pd1
            ' targets. The :d format puts the enum's numeric value into the command. When no row
            ' comes back, all three adjustments stay 0; with several rows, the last one is used.
            TempS = $"EXEC GetPrinterAdjustments {AlmeVo.Enums.PrinterSettingsDocTypes.Check:d}," & xNullFunctions.sNull(pd1.PrinterSettings.PrinterName, 1, True)
            DT.SelectFill(TempS, "PS", tds, msg)
            For Each pdr As DataRow In tds.Tables("PS").Rows
                checkYAdj = xNullFunctions.iNull(pdr("AdjUpDown"), 0, True)
                checkXAdj = xNullFunctions.iNull(pdr("AdjRightLeft"), 0, True)
                checkSkewAdj = xNullFunctions.iNull(pdr("AdjMICRSkew"), 0, True)
            Next
            ' A nonzero skew changes the shared res field. That affects only bitmaps given a
            ' resolution afterwards, by LoadCheckImage or the placeholder builders; the bitmaps
            ' already loaded keep their resolution for this page.
            If checkSkewAdj <> 0 Then
                res = 304 - checkSkewAdj
            End If
            ' Adjustments are scaled by 1.25 and rounded back to Integer, half to even. For
            ' example, an up/down adjustment of 2 moves every slot up by 2.5, so the 368 slot
            ' becomes 365.5, stored as 366. A right/left adjustment of 4 moves checkX from -3 to
            ' 2.
            checkX = checkX + checkXAdj * 1.25
            checkSpace = checkSpace - checkYAdj * 1.25
            stubSpace = stubSpace - checkYAdj * 1.25
            checkStubSpace = checkStubSpace - checkYAdj * 1.25
            ' The size arguments turn pixels into hundredths of an inch, the print Graphics'
            ' default unit, by dividing by the bitmap's DPI. For a 2550-pixel-wide bitmap at 300
            ' DPI that is 850, or 8.5 inches.
            e.Graphics.DrawImage(bmpCheck, checkX, checkSpace, bmpCheck.Width * 100.0F / bmpCheck.HorizontalResolution, bmpCheck.Height * 100.0F / bmpCheck.VerticalResolution)
            Dim stubSize As New Drawing.SizeF(bmpStub.Width * 100.0F / bmpStub.HorizontalResolution, bmpStub.Height * 100.0F / bmpStub.VerticalResolution)
            ' The same stub bitmap is drawn twice, at the two stub slots, both lined up
            ' horizontally with the check.
            e.Graphics.DrawImage(bmpStub, checkX, stubSpace, stubSize.Width, stubSize.Height)
            e.Graphics.DrawImage(bmpStub, checkX, checkStubSpace, stubSize.Width, stubSize.Height)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the check and stub images stored on the payment's row into bmpCheck and bmpStub. A
    ''' null download for either column falls back to the matching placeholder. Either way, each
    ''' field ends up holding a bitmap unless the download or the placeholder drawing itself throws.
    ''' </summary>
    Private Sub LoadCheckImage(ByRef curPayment As Payment)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Accounting.Batch Viewer", New Object() {curPayment}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim ImageBytes() As Byte = Nothing
            Dim Msg As String = ""

            ' Fetches the CheckImage column of the Payments row with this PaymentID. Only whether
            ' bytes came back is checked here, not the message output.
            DT.DownloadObject(ImageBytes, "Payments", "PaymentID", "CheckImage", curPayment.PaymentID, Msg)
            If ImageBytes Is Nothing = False Then
                Dim str As New IO.MemoryStream(ImageBytes.Length)
                str.Write(ImageBytes, 0, ImageBytes.Length)
                str.Position = 0
                ' If the bytes do not decode, CreateMissingCheckImage makes a placeholder, as it
                ' does for a missing value.
                Try
                    ' The decoded bitmap is copied into a new Bitmap so bmpCheck does not depend
                    ' on the memory stream, which GDI+ needs kept open for the life of a Bitmap
                    ' built from a stream. The temporary bitmap is disposed right away.
                    Using tmp As New Bitmap(str)
                        bmpCheck = New Bitmap(tmp)
                    End Using
                    ' SetResolution changes only the DPI metadata, not the pixels, so it sets the
                    ' printed size computed in doc_PrintPage.
                    bmpCheck.SetResolution(res, res)
                Catch ex As Exception
                    CreateMissingCheckImage()
                End Try
                str.Close()
            Else
                CreateMissingCheckImage()
            End If

            ImageBytes = Nothing

            ' Clearing the array before the second download means a download that leaves it
            ' untouched counts as missing rather than reusing the check bytes.
            ImageBytes = Nothing
            DT.DownloadObject(ImageBytes, "Payments", "PaymentID", "StubImage", curPayment.PaymentID, Msg)
            If ImageBytes Is Nothing = False Then
                Dim str As New IO.MemoryStream(ImageBytes.Length)
                str.Write(ImageBytes, 0, ImageBytes.Length)
                str.Position = 0
                ' Same rule as the check image: a decode failure makes the stub placeholder.
                Try
                    Using tmp As New Bitmap(str)
                        bmpStub = New Bitmap(tmp)
                    End Using
                    bmpStub.SetResolution(res, res)
                Catch ex As Exception
                    CreateMissingStubImage()
                End Try
                str.Close()
            Else
                CreateMissingStubImage()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Draws a placeholder stub: a 2550 by 1050 pixel bitmap at the current res, crossed corner to
    ''' corner by two red lines. The label sits centered in a bordered white box, so it stays
    ''' readable over the lines.
    ''' </summary>
    Private Sub CreateMissingStubImage()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Accounting.Batch Viewer", False)
        Dim sw = Stopwatch.StartNew()
        Try
            bmpStub = New Bitmap(2550, 1050)
            bmpStub.SetResolution(res, res)
            Dim g As Graphics = Graphics.FromImage(bmpStub)
            Dim f As New Font("Arial", 24, FontStyle.Regular)

            Dim s As String = " Check Stub Image Missing"
            Dim textSize As SizeF = g.MeasureString(s, f)
            ' Centering subtracts the measured text size from the bitmap size and halves the
            ' result. It is then rounded into an integer Point, so the box may be off by up to
            ' half a pixel.
            Dim location As Point = New Point((bmpStub.Width - g.MeasureString(s, f).Width) / 2, (bmpStub.Height - g.MeasureString(s, f).Height) / 2)
            Dim rect As Rectangle = New Rectangle(location.X, location.Y, textSize.Width, textSize.Height)
            g.DrawLine(New Pen(Color.Firebrick, 6), 0, 0, bmpStub.Width, bmpStub.Height)
            g.DrawLine(New Pen(Color.Firebrick, 6), bmpStub.Width, 0, 0, bmpStub.Height)
            ' Alpha 230 of 255 lets the crossing lines show faintly through the box. The box is
            ' filled before the text is drawn so the text lands on top.
            g.FillRectangle(New SolidBrush(Color.FromArgb(230, 255, 255, 255)), rect)
            g.DrawRectangle(New Pen(Color.Black, 2), rect)
            g.DrawString(s, f, Brushes.Black, location)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Same drawing as CreateMissingStubImage, but on a 2550 by 1100 bitmap stored in bmpCheck with
    ''' its own label. The 1100 height feeds the third slot position computed in doc_PrintPage when
    ''' this placeholder is printed.
    ''' </summary>
    Private Sub CreateMissingCheckImage()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Accounting.Batch Viewer", False)
        Dim sw = Stopwatch.StartNew()
        Try
            bmpCheck = New Bitmap(2550, 1100)
            bmpCheck.SetResolution(res, res)
            Dim g As Graphics = Graphics.FromImage(bmpCheck)
            Dim f As New Font("Arial", 24, FontStyle.Regular)

            Dim s As String = " Check Image Missing"
            Dim textSize As SizeF = g.MeasureString(s, f)
            Dim location As Point = New Point((bmpCheck.Width - g.MeasureString(s, f).Width) / 2, (bmpCheck.Height - g.MeasureString(s, f).Height) / 2)
            Dim rect As Rectangle = New Rectangle(location.X, location.Y, textSize.Width, textSize.Height)
            g.DrawLine(New Pen(Color.Firebrick, 6), 0, 0, bmpCheck.Width, bmpCheck.Height)
            g.DrawLine(New Pen(Color.Firebrick, 6), bmpCheck.Width, 0, 0, bmpCheck.Height)
            g.FillRectangle(New SolidBrush(Color.FromArgb(230, 255, 255, 255)), rect)
            g.DrawRectangle(New Pen(Color.Black, 2), rect)
            g.DrawString(s, f, Brushes.Black, location)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Reverses one item as of date pd with the given reason, choosing the action by the runtime
    ''' type of obj. Objects that are neither ARTransaction nor Payment are left as they are, with
    ''' no error.
    ''' </summary>
    Private Sub ReverseItem(ByRef obj As Object, ByVal pd As DateTime, ByVal reason As String)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Accounting.Batch Viewer", New Object() {obj, pd, reason}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim Msg As String = ""
            If TypeOf obj Is ARTransaction Then
                Dim tr As ARTransaction = CType(obj, ARTransaction)
                tr.ReverseEntry(DT, pd, False, reason, Msg, False, False)
            ElseIf TypeOf obj Is Payment Then
                Dim p As Payment = CType(obj, Payment)
                ' The payment is voided first and its MCB entries reversed after. The reversal
                ' uses the payment's client, the current user, the global posting-days limit and
                ' this form.
                p.Void(pd, mTokenID, "", Msg)
                Dim mcbArtransaction As New MCBClasses.MCBArTransaction(DT, p.ClientID, SharedObjects.Globals.gUsr)
                mcbArtransaction.ReverseMCBEntriesFromPaymentId(p.PaymentID, pd, Common_Objects.Globals.gMgmtCoPostingDaysLimit, Me, reason, True)
                ' Voided is set on the in-memory object only after both calls return. If either
                ' call throws, the exception is logged and rethrown and the flag keeps its old
                ' value.
                p.Voided = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub
End Class
