' Handles the check display, printing and voiding on the payment detail form.
' CreateMissingCheckImage paints a placeholder bitmap into pbCheck, and btnShowStub_Click switches
' between the check and stub pictures. The print handlers refresh ckSet through LoadCheckSettings,
' set curPageNumber and bPrintCopy, then call doc.Print, while doc_PrintPage uses ckSet,
' curPageNumber and printer adjustments read from the database to place the check and two stub
' copies on the page. VoidPayment runs a chain of guards and confirmations, voids curPayment,
' reverses related entries and can reload the images. Every method uses the same timing-logger
' wrapper: it logs entry, logs and rethrows faults, and logs elapsed milliseconds.
Imports DevExpress.Utils

Imports Common_Objects
Imports System.Drawing.Printing
Imports System.Reflection
Imports AlmeVo.Enums

Partial Public Class frmPaymentViewerDetails
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Private Variables "

#End Region

#Region " Common Functions "

    ''' <summary>
    ''' Builds a placeholder check image: a large bitmap crossed by two corner-to-corner red lines,
    ''' with the text framed in a mostly opaque white box at the centre. It then shows the bitmap in
    ''' pbCheck.
    ''' </summary>
    Private Sub CreateMissingCheckImage()

        ' The logger finds this method by reflection from the name string and the empty
        ' parameter-type array, so a rename or signature change must be copied into all three
        ' logger calls. The same holds in every method below.
        LoggingService.MethodTimeLogger.Enter(GetType(frmPaymentViewerDetails).GetMethod("CreateMissingCheckImage", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AP.Payment Viewer.View Payment Details", False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()

        Try

            ' The resolution is set before Graphics.FromImage, so point-sized fonts drawn on this
            ' bitmap scale with res.
            bmpCheck = New Bitmap(2550, 1100)
            bmpCheck.SetResolution(res, res)

            Using g As Graphics = Graphics.FromImage(bmpCheck)

                ' A 24 point font is measured at the bitmap's DPI. With res at 300, for example,
                ' its em height is 24 / 72 * 300 = 100 pixels, so the text grows or shrinks
                ' whenever res changes.
                Using f As New Font("Arial", 24, FontStyle.Regular)
                    Dim s As String = " Check Image Missing"
                    Dim sSz As SizeF = g.MeasureString(s, f, 0)
                    ' Centres the text: if it measured 800 wide and 100 high, the origin is ((2550
                    ' - 800) / 2, (1100 - 100) / 2) = (875, 500).
                    Dim ptLeft As New Point(CInt((bmpCheck.Width - g.MeasureString(s, f, 0).Width) / 2), CInt((bmpCheck.Height - g.MeasureString(s, f, 0).Height) / 2))

                    ' The box has the text's own size and origin, so the fill and border wrap the
                    ' string exactly. The Single sizes are converted to Integer implicitly.
                    Dim rRect As New Rectangle(ptLeft.X, ptLeft.Y, sSz.Width, sSz.Height)

                    ' The diagonals are drawn first so that the box, with alpha 230 of 255, covers
                    ' them behind the text and lets them show only faintly.
                    Using redPen As New Pen(Color.Firebrick, 6), blackPen As New Pen(Color.Black, 2), boxBrush As New SolidBrush(Color.FromArgb(230, 255, 255, 255))
                        g.DrawLine(redPen, 0, 0, bmpCheck.Width, bmpCheck.Height)
                        g.DrawLine(redPen, bmpCheck.Width, 0, 0, bmpCheck.Height)
                        g.FillRectangle(boxBrush, rRect)
                        g.DrawRectangle(blackPen, rRect)
                        g.DrawString(s, f, Brushes.Black, ptLeft)
                    End Using
                End Using
            End Using

            ' Only the Graphics, font, pens and brush are disposed. The bitmap stays alive because
            ' pbCheck and bmpCheck both refer to it.
            pbCheck.Image = bmpCheck

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmPaymentViewerDetails).GetMethod("CreateMissingCheckImage", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw

        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmPaymentViewerDetails).GetMethod("CreateMissingCheckImage", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), stopWatch.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try

    End Sub

#End Region

#Region " Event Functions & Subs "

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click

        LoggingService.MethodTimeLogger.Enter(GetType(frmPaymentViewerDetails).GetMethod("btnClose_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "AP.Payment Viewer.View Payment Details", New Object() {sender, e}, False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()

        Try
            ' When the form is shown with ShowDialog, assigning DialogResult ends the dialog and
            ' hides the form.
            DialogResult = DialogResult.Cancel

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmPaymentViewerDetails).GetMethod("btnClose_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw

        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmPaymentViewerDetails).GetMethod("btnClose_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), stopWatch.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try

    End Sub

    Private Sub btnShowStub_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnShowStub.Click

        LoggingService.MethodTimeLogger.Enter(GetType(frmPaymentViewerDetails).GetMethod("btnShowStub_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "AP.Payment Viewer.View Payment Details", New Object() {sender, e}, False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()

        Try
            ' The toggle is keyed on the exact caption, including its leading space, so a caption
            ' changed anywhere else breaks the switch.
            If btnShowStub.Text = " Show Stub" Then
                btnShowStub.Text = " Show Check"
                pbStub.Visible = True
                pbCheck.Visible = False
                btnShowStub.ImageIndex = 5
                ' The page arrows appear only when there is more than one check page, and they
                ' start with left disabled and right enabled.
                btnRight.Visible = (mCheckPages.Count > 1)
                btnLeft.Visible = (mCheckPages.Count > 1)
                btnRight.Enabled = True
                btnLeft.Enabled = False
            Else
                ' Going back to the check view hides both arrows whatever the page count.
                btnShowStub.Text = " Show Stub"
                pbStub.Visible = False
                pbCheck.Visible = True
                btnShowStub.ImageIndex = 6
                btnRight.Visible = False
                btnLeft.Visible = False
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmPaymentViewerDetails).GetMethod("btnShowStub_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw

        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmPaymentViewerDetails).GetMethod("btnShowStub_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), stopWatch.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try

    End Sub

    ''' <summary>
    ''' Prints every check page to the printer chosen in pd1, with bPrintCopy set to True.
    ''' </summary>
    Private Sub btnPrintCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrintCopy.Click

        LoggingService.MethodTimeLogger.Enter(GetType(frmPaymentViewerDetails).GetMethod("btnPrintCopy_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "AP.Payment Viewer.View Payment Details", New Object() {sender, e}, False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()

        Try
            If pd1.ShowDialog = DialogResult.OK Then
                bPrintCopy = True
                ' Reloads ckSet before printing because doc_PrintPage reads ckSet.Position to lay
                ' out the page.
                LoadCheckSettings()
                doc.PrinterSettings = pd1.PrinterSettings

                ' curPageNumber is borrowed as the loop counter and restored afterwards. If a
                ' Print call throws, the restore is skipped and curPageNumber keeps the last page
                ' tried.
                Dim curPageImageSet As Integer = curPageNumber
                Dim cntr As Integer
                ' One Print call per page, with curPageNumber set first because doc_PrintPage
                ' picks its page from it. With zero pages nothing prints.
                For cntr = 1 To mCheckPages.Count
                    curPageNumber = cntr
                    doc.Print()
                Next

                curPageNumber = curPageImageSet
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmPaymentViewerDetails).GetMethod("btnPrintCopy_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw

        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmPaymentViewerDetails).GetMethod("btnPrintCopy_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), stopWatch.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try

    End Sub

    ''' <summary>
    ''' Reads the client's check setting rows into ckSet.
    ''' </summary>
    Private Sub LoadCheckSettings()

        LoggingService.MethodTimeLogger.Enter(GetType(frmPaymentViewerDetails).GetMethod("LoadCheckSettings", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "AP.Payment Viewer.View Payment Details", False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()

        Try
            Dim ds As New DataSet
            Dim s As String = ""

            SQL = "EXEC LoadCheckSetting " & AlmeVo.xNullFunctions.iNull(curPayment.ClientID, 1, True)
            Globals.DT.SelectFill(SQL, "CS", ds, s)
            ' Each row replaces ckSet, so the last row returned wins, and with no rows ckSet keeps
            ' its previous value.
            For Each r As DataRow In ds.Tables("CS").Rows
                ckSet = New Common_Objects.CheckSetting(r, Globals.DT)
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmPaymentViewerDetails).GetMethod("LoadCheckSettings", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw

        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmPaymentViewerDetails).GetMethod("LoadCheckSettings", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), stopWatch.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try

    End Sub

    ''' <summary>
    ''' Draws page curPageNumber: one check image and the same stub image twice, at vertical
    ''' positions chosen by ckSet.Position and shifted by per-printer adjustments.
    ''' </summary>
    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs)

        LoggingService.MethodTimeLogger.Enter(GetType(frmPaymentViewerDetails).GetMethod("doc_PrintPage", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PrintPageEventArgs)}, Nothing), "AP.Payment Viewer.View Payment Details", New Object() {sender, e}, False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()

        Try
            Const iLeftMargin As Integer = 0, iRightMargin As Integer = 368

            ' curPageNumber is one-based; a value of 0 or above mCheckPages.Count fails on the
            ' index.
            Dim bCheck As Bitmap = CType(mCheckPages(curPageNumber - 1), CheckPage).Check.Image
            Dim bStub As Bitmap = CType(mCheckPages(curPageNumber - 1), CheckPage).Stub.Image
            ' For a check 1100 pixels high this is CInt(1100 - 366.67) = 733.
            Dim iTopMargin As Integer = CInt(1100 - bCheck.Height / 3)

            Dim DX As Integer = -3
            Dim DY As Integer = 0
            Dim DZ As Integer = 0
            Dim iMICRSkew As Integer = 0
            Dim ds As New DataSet
            Dim s As String = ""

            Dim iMarginTop As Integer, iMarginLeft As Integer = 0, iMarginBottom As Integer = 0

            ' The check is drawn at iMarginTop and the stubs at iMarginLeft and iMarginBottom. Top
            ' gives check 0 and stubs 368 and 733, Middle gives check 368 and stubs 0 and 733, and
            ' Bottom gives check 733 and stubs 0 and 368 (using the 733 example above). Any other
            ' position leaves all three at 0.
            If ckSet.Position = CheckSetting.CheckPosition.Top Then
                iMarginTop = iLeftMargin
                iMarginLeft = iRightMargin
                iMarginBottom = iTopMargin
            ElseIf ckSet.Position = CheckSetting.CheckPosition.Middle Then
                iMarginLeft = iLeftMargin
                iMarginTop = iRightMargin
                iMarginBottom = iTopMargin
            ElseIf ckSet.Position = CheckSetting.CheckPosition.Bottom Then
                iMarginLeft = iLeftMargin
                iMarginBottom = iRightMargin
                iMarginTop = iTopMargin
            End If

            SQL = "EXEC GetPrinterAdjustments " & CInt(PrinterSettingsDocTypes.Checks) & "," & AlmeVo.xNullFunctions.sNull(pd1.PrinterSettings.PrinterName, 1, True)

            Globals.DT.SelectFill(SQL, "PS", ds, s)

            ' Each row overwrites the three values, so the last row wins. With no rows DY, DZ and
            ' the skew stay 0 and DX stays -3.
            For Each r As DataRow In ds.Tables("PS").Rows
                DY = AlmeVo.xNullFunctions.iNull(r("AdjUpDown"), 0, True)
                DZ = AlmeVo.xNullFunctions.iNull(r("AdjRightLeft"), 0, True)
                iMICRSkew = AlmeVo.xNullFunctions.iNull(r("AdjMICRSkew"), 0, True)
            Next

            ' res is a form field, so this change persists and affects later bitmaps that use it,
            ' such as the one CreateMissingCheckImage builds.
            If iMICRSkew <> 0 Then
                res = 304 - iMICRSkew
            End If

            ' Adjustments are scaled by 1.25 and assigned back to Integers. For example, DZ = 4
            ' gives DX = -3 + 5 = 2, and DY = 2 moves every margin up by 2.5, which Integer
            ' conversion rounds to even (368 - 2.5 = 365.5 becomes 366).
            DX = DX + (DZ * 1.25)
            iMarginTop = iMarginTop - (DY * 1.25)
            iMarginLeft = iMarginLeft - (DY * 1.25)
            iMarginBottom = iMarginBottom - (DY * 1.25)

            ' Dividing by the image DPI and multiplying by 100 turns the pixel size into
            ' hundredths of an inch, the default unit of a printer Graphics, so each image prints
            ' at its physical size.
            e.Graphics.DrawImage(bCheck, DX, iMarginTop, bCheck.Width * 100.0F / bCheck.HorizontalResolution, bCheck.Height * 100.0F / bCheck.VerticalResolution)
            Dim stubSize As New SizeF(bStub.Width * 100.0F / bStub.HorizontalResolution, bStub.Height * 100.0F / bStub.VerticalResolution)
            ' The same stub bitmap is drawn twice at the same horizontal offset as the check.
            e.Graphics.DrawImage(bStub, DX, iMarginLeft, stubSize.Width, stubSize.Height)
            e.Graphics.DrawImage(bStub, DX, iMarginBottom, stubSize.Width, stubSize.Height)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmPaymentViewerDetails).GetMethod("doc_PrintPage", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PrintPageEventArgs)}, Nothing), ex)
            Throw

        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmPaymentViewerDetails).GetMethod("doc_PrintPage", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PrintPageEventArgs)}, Nothing), stopWatch.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try

    End Sub

    ''' <summary>
    ''' Prints the current page once. An already printed payment first needs an accepted reason
    ''' dialog and then an accepted print dialog; an unprinted one prints straight to the current
    ''' pd1 settings.
    ''' </summary>
    Private Sub btnReprint_Click(ByVal sender As Object, ByVal e As EventArgs)

        LoggingService.MethodTimeLogger.Enter(GetType(frmPaymentViewerDetails).GetMethod("btnReprint_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "AP.Payment Viewer.View Payment Details", New Object() {sender, e}, False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()

        Try
            Dim bReprint As Boolean = False
            ' The reason form is created in both branches but shown only when the payment is
            ' already printed.
            Dim frmR As New APVBCheckPrinting.frmReason(APVBCheckPrinting.frmReason.ReasonCodes.ReprintComments, curPayment.APBasis)
            If curPayment.Printed = True Then
                ' AndAlso short-circuits, so the print dialog opens only if the reason dialog
                ' returned OK.
                If frmR.ShowDialog = DialogResult.OK AndAlso pd1.ShowDialog = DialogResult.OK Then
                    bReprint = True
                End If
            Else
                bReprint = True
            End If

            If bReprint Then
                ' bPrintCopy is False only during this print and is set back to True after it. If
                ' Print throws, it stays False.
                bPrintCopy = False
                LoadCheckSettings()
                doc.PrinterSettings = pd1.PrinterSettings
                ' Only the page at the current curPageNumber is printed, unlike the copy loop.
                doc.Print()

                ' The Printed flag is set after a successful Print, so the next reprint asks for a
                ' reason.
                If curPayment.Printed = False Then
                    curPayment.Printed = True
                End If
                bPrintCopy = True
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmPaymentViewerDetails).GetMethod("btnReprint_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw

        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmPaymentViewerDetails).GetMethod("btnReprint_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), stopWatch.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try

    End Sub

    Private Sub btnVoid_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnVoid.Click

        LoggingService.MethodTimeLogger.Enter(GetType(frmPaymentViewerDetails).GetMethod("btnVoid_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "AP.Payment Viewer.View Payment Details", New Object() {sender, e}, False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()

        Try
            ' The form closes only when the void actually went through; any refusal or cancel
            ' leaves it open.
            If VoidPayment(True) = True Then
                DialogResult = DialogResult.Cancel
                Me.Close()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmPaymentViewerDetails).GetMethod("btnVoid_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw

        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmPaymentViewerDetails).GetMethod("btnVoid_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), stopWatch.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try

    End Sub

    ''' <summary>
    ''' Voids curPayment after a fixed order of checks: manual payment, reconciled, user
    ''' confirmation, reason dialog, closed period, void date, then transfer timing. Any failed
    ''' check returns False with nothing voided. It returns True only when curPayment.Void succeeds.
    ''' </summary>
    Private Function VoidPayment(ByVal bShowResult As Boolean) As Boolean

        LoggingService.MethodTimeLogger.Enter(GetType(frmPaymentViewerDetails).GetMethod("VoidPayment", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), "AP.Payment Viewer.View Payment Details", New Object() {bShowResult}, False)
        Dim stopWatch As Stopwatch = Stopwatch.StartNew()

        Try
            ' Make sure the Payment is NOT a Manual Payment
            If curPayment.ManualPayment Then
                MsgBox("A manual or on-line payment cannot be voided directly, the entire invoice must be voided.",
                   MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return False
            End If

            ' Check to see whether the payment has already been reconciled
            If curPayment.Reconciled Then
                MsgBox("Payments that have been reconciled cannot be voided, you must first rollback the reconciliation for the payment in question.",
                   MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return False
            End If

            If MsgBox("Voiding a payment cannot be undone." & vbNewLine & vbNewLine & "Are you sure you want to void this payment?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Void Payment") <> MsgBoxResult.Yes Then
                Return False
            End If

            Dim sVoidReason As String = ""
            Dim dtVoidDate As Date = Today
            Dim sVoidComment As String = ""
            Dim frmR As New APVBCheckPrinting.frmReason(APVBCheckPrinting.frmReason.ReasonCodes.VoidComments, curPayment.APBasis)
            If frmR.ShowDialog <> DialogResult.OK Then Return False
            ' The selected date goes through a short-date string and is converted back to Date
            ' implicitly, which drops any time part.
            dtVoidDate = frmR.SelectedDate.ToShortDateString
            ' A date on or before the last accounting close is allowed only if ClosedPeriodMsgBox
            ' returns True; a later date skips that prompt.
            If dtVoidDate <= SharedObjects.Globals.CCSettings.GetLastClosingDate(curPayment.ClientID, AlmeVo.Enums.ClosingTypes.Accounting) AndAlso SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") = False Then Return False
            ' A void date equal to the payment date is accepted; only earlier dates are refused.
            If dtVoidDate < curPayment.PaymentDate Then
                ' can't void a payment with a date before it was posted
                MsgBox("You are attempting to Void this payment using a Void Date that is prior to the Posting Date of the payment, please choose another date.",
                   MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return False
            End If
            sVoidComment = frmR.ReasonText

            ' Avid Funds Transfer Validations For Void
            If curPayment.PaymentType1 = PaymentTypes.Avid AndAlso (curPayment.AvidSubmissionStatus <> "PENDING" AndAlso curPayment.AvidSubmissionStatus <> "ERRORED" AndAlso curPayment.AvidSubmissionStatus <> String.Empty) Then
                ' ConvertTimeFromUtc with this Windows zone id applies daylight saving, so the
                ' cutoff is 15:00 local Eastern time all year.
                Dim easternZone As TimeZoneInfo = TimeZoneInfo.FindSystemTimeZoneById("Eastern Standard Time") ' get eastern standard time time zone
                Dim currentEst As Date = TimeZoneInfo.ConvertTimeFromUtc(DateTime.UtcNow, easternZone) ' convert current time to EST time zone
                Dim currentTimeLimit As Date = currentEst.Date.AddHours(15) ' set time to 3 pm est
                Dim isAfterLimit As Boolean = currentEst >= currentTimeLimit ' boolean to determine if current time is > 3pm EST
                Dim avidPaymentCreateDateOnSameDayBeforeLimit As Boolean = False ' boolean to determine if the payment was created on the same day and before 3pm est
                Dim avidPaymentCreateDateOnSameDayAfterLimit As Boolean = False ' boolean to determine if the payment was created on the same day and after 3pm est
                Dim avidPaymentCreateDateOutOfRange As Boolean = False ' boolean to determine if the payment was created out of range of the time limit for Avid

                ' Update Avid Voidable status
                curPayment.AvidVoidable = True

                With curPayment
                    ' The submission time minus its offset in minutes is treated as UTC and
                    ' converted to Eastern time.
                    Dim avidPaymentCreatedDate As Date = TimeZoneInfo.ConvertTimeFromUtc(.AvidSubmissionDate.AddMinutes(-.AvidSubmissionDateOffset), easternZone) ' get avid submission date and offset and subtract offset from date and convert to est zone
                    ' For a submission made today, nothing changes before 15:00. After 15:00, a
                    ' submission made before the cutoff gets a confirm prompt and one made after
                    ' it is refused; both clear AvidVoidable.
                    If avidPaymentCreatedDate.Date = currentTimeLimit.Date Then ' if payment was created same day
                        If isAfterLimit Then
                            If avidPaymentCreatedDate < currentTimeLimit Then
                                avidPaymentCreateDateOnSameDayBeforeLimit = True
                            Else
                                avidPaymentCreateDateOnSameDayAfterLimit = True
                            End If
                            curPayment.AvidVoidable = False
                        End If
                    Else ' was not created same day
                        ' For an earlier day, a submission after yesterday's 15:00 is still in
                        ' range before today's cutoff. For example, at 10:00 today a submission
                        ' from 16:00 yesterday passes with no prompt, while one from 14:00
                        ' yesterday, or any earlier-day submission once it is past 15:00, asks for
                        ' confirmation.
                        If avidPaymentCreatedDate < currentTimeLimit.AddDays(-1) OrElse isAfterLimit Then
                            avidPaymentCreateDateOutOfRange = True
                            curPayment.AvidVoidable = False
                        End If
                    End If


                    ' A same-day submission made after the cutoff is a hard stop; the other two
                    ' cases only ask for confirmation.
                    If avidPaymentCreateDateOnSameDayAfterLimit Then
                        MsgBox("This payment was submitted to Avid after 3pm ET. This payment can be voided in Avid until the next business day prior to 3pm ET.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Return False
                    End If
                    If avidPaymentCreateDateOnSameDayBeforeLimit AndAlso MsgBox("This payment was submitted before 3pm ET and current time is after 3pm ET. This payment can be voided in Caliber but you must contact Avid support at support@avidxchange.com" & vbNewLine & vbNewLine & "Are you sure you want to void this payment only in Caliber?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Void Payment") = MsgBoxResult.No Then
                        Return False
                    End If
                    If avidPaymentCreateDateOutOfRange AndAlso MsgBox("This payment was submitted in a previous day out of the limit time range. This payment can be voided in Caliber but you must contact Avid support at support@avidxchange.com" & vbNewLine & vbNewLine & "Are you sure you want to void this payment only in Caliber?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Void Payment") = MsgBoxResult.No Then
                        Return False
                    End If
                End With
            End If

            ' sVoidReason is still the empty string here; only the comment from the reason form is
            ' passed with the date.
            If curPayment.Void(dtVoidDate, mTokenID, sVoidComment, sVoidReason) Then

                Dim objARTrans As New MCBClasses.MCBArTransaction(Globals.DT, curPayment.ClientID, SharedObjects.Globals.gUsr)
                ' The reversal runs only after Void returns True and uses the same void date and
                ' comment. If it throws, the payment is already voided and Voided is not set on
                ' curPayment.
                objARTrans.ReverseMCBEntriesFromPaymentId(curPayment.PaymentID, dtVoidDate, Common_Objects.Globals.gMgmtCoPostingDaysLimit, Me, sVoidComment, True)

                curPayment.Voided = True
                ' Only callers passing True get the images reloaded and pbCheck repainted after
                ' the void.
                If bShowResult Then
                    LoadCheckImages()
                    pbCheck.Refresh()
                End If

                Return True
            End If
            Return False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmPaymentViewerDetails).GetMethod("VoidPayment", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), ex)
            Throw

        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmPaymentViewerDetails).GetMethod("VoidPayment", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), stopWatch.ElapsedMilliseconds, "AP.Payment Viewer.View Payment Details")
        End Try

    End Function
#End Region

End Class
