' Handles this ledger form's background fetch of lockbox check and coupon images, its activation,
' load and close, the painting of its header panel, and a grid row-filter hook. Every handler has
' the same timing wrapper: Enter on entry, Fault and rethrow on error, and Log with elapsed
' milliseconds in Finally. Each DoWork handler takes an ARTransaction and looks up management
' company, association and member IDs, then a lockbox document ID, then a token, and finally calls
' GetLockboxDocument on a new AllianceAPI kept in elmenia. One shared RunWorkerCompleted handler
' closes fStatus for four workers. Load consumes one-shot flags and resets each of them before it
' sizes the form and starts the transaction load.
Imports Common_Objects
Imports AlmeVo
Imports Caliber.ArchitecturalHelp
Imports SharedObjects

Imports System.ComponentModel
Imports System.Drawing.Printing
Imports Newtonsoft.Json
Imports CaliberPrinting

Partial Public Class frmRentalUnitTransactionAccount
 Inherits DevExpress.XtraEditors.XtraForm

 Private Sub bwViewCheckELMENIA_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCheckELMENIA.DoWork
  ' The logger finds this method by reflection from its exact name and parameter types, so
  ' renaming it or changing its signature makes GetMethod return Nothing for all three logger
  ' calls.
  LoggingService.MethodTimeLogger.[Enter](GetType(frmRentalUnitTransactionAccount).GetMethod("bwViewCheckELMENIA_DoWork", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DoWorkEventArgs)}, Nothing), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
  Dim sw = Stopwatch.StartNew
  Try
   ' The caller must pass an ARTransaction to RunWorkerAsync. Any other object fails this
   ' conversion, and Nothing fails at at.ID; either way the Fault path runs.
   Dim at As ARTransaction = e.Argument
   Dim MgmtCoID As String = ""
   Dim AssociationID As String = ""
   Dim MemberID As String = ""
   Dim iLockboxID As Integer
   Dim DS As New DataSet
   Dim sErr As String = ""
   Dim sSQL As String = ""
   sSQL = "EXEC GetELMENIAMgmtCoIDAssociationIDAndMemberID " & iNull(at.ID)
   If DT.SelectFill(sSQL, "ELMENIA", DS, sErr) Then
    ' With several rows the loop keeps the values from the last row. With no rows the three IDs
    ' stay empty strings and the steps below still run with them.
    For Each dr As DataRow In DS.Tables("ELMENIA").Rows
     MgmtCoID = sNull(dr.Item("MgmtCoID"))
     AssociationID = sNull(dr.Item("AssociationID"))
     MemberID = sNull(dr.Item("MemberID"))
    Next
    ' This runs only if the first query succeeded. It asks for the lockbox ID of this
    ' transaction's Check document.
    sSQL = "EXEC GetELMENIADocument " & iNull(at.ID) & ", " & iNull(Enums.LockboxDocumentTypes.Check)
    ' A failed query or an ID of zero or less ends the work without showing anything, and the
    ' completion handler still closes the status form.
    If DT.SelectScalarInteger(sSQL, iLockboxID, sErr) AndAlso iLockboxID > 0 Then
     Dim sToken As String = ""
     ' sToken is tested after this call, so it is filled here; an empty token skips the fetch.
     Common_Objects.CommonFunctions.GetAABAPIInfo(0, at.ID, MgmtCoID, sToken)
     If sToken <> "" Then
      ' The instance goes into the WithEvents field rather than a local, so any Handles clauses
      ' on elmenia bind to it. Each run replaces the instance from the previous run.
      elmenia = New ZalnoTia.AllianceAPI(MgmtCoID, sToken, gUsr.RefID)
      ' The final argument labels the document "Check". The coupon handler differs only in this
      ' label and in the document type it looks up.
      elmenia.GetLockboxDocument(iLockboxID, MgmtCoID, AssociationID, MemberID, Nothing, Nothing, sErr, True, "Check")
     End If
    End If
   End If
   ' Return inside Try still runs Finally, so the timing log is written on every exit.
   Return
  Catch ex As Exception
   LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod("bwViewCheckELMENIA_DoWork", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DoWorkEventArgs)}, Nothing), ex)
   ' The rethrow lets the BackgroundWorker carry the exception into
   ' RunWorkerCompletedEventArgs.Error.
   Throw
  Finally
   sw.Stop()
   LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod("bwViewCheckELMENIA_DoWork", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DoWorkEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
  End Try
 End Sub

 Private Sub bwViewCouponELMENIA_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCouponELMENIA.DoWork
  LoggingService.MethodTimeLogger.[Enter](GetType(frmRentalUnitTransactionAccount).GetMethod("bwViewCouponELMENIA_DoWork", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DoWorkEventArgs)}, Nothing), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
  Dim sw = Stopwatch.StartNew
  Try
   Dim at As ARTransaction = e.Argument
   Dim MgmtCoID As String = ""
   Dim AssociationID As String = ""
   Dim MemberID As String = ""
   Dim iLockboxID As Integer
   Dim DS As New DataSet
   Dim sErr As String = ""
   Dim sSQL As String = ""
   sSQL = "EXEC GetELMENIAMgmtCoIDAssociationIDAndMemberID " & iNull(at.ID)
   If DT.SelectFill(sSQL, "ELMENIA", DS, sErr) Then
    For Each dr As DataRow In DS.Tables("ELMENIA").Rows
     MgmtCoID = sNull(dr.Item("MgmtCoID"))
     AssociationID = sNull(dr.Item("AssociationID"))
     MemberID = sNull(dr.Item("MemberID"))
    Next
    ' The pipeline is the same as for checks, but it requests the Coupon document type; keep the
    ' two handlers in step when changing either.
    sSQL = "EXEC GetELMENIADocument " & iNull(at.ID) & ", " & iNull(Enums.LockboxDocumentTypes.Coupon)
    If DT.SelectScalarInteger(sSQL, iLockboxID, sErr) AndAlso iLockboxID > 0 Then
     Dim sToken As String = ""
     Common_Objects.CommonFunctions.GetAABAPIInfo(0, at.ID, MgmtCoID, sToken)
     If sToken <> "" Then
      ' As in the check handler, a new instance replaces elmenia on each run, so handlers bound to
      ' that WithEvents field follow the newest instance.
      elmenia = New ZalnoTia.AllianceAPI(MgmtCoID, sToken, gUsr.RefID)
      elmenia.GetLockboxDocument(iLockboxID, MgmtCoID, AssociationID, MemberID, Nothing, Nothing, sErr, True, "Coupon")
     End If
    End If
   End If
   Return
  Catch ex As Exception
   LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod("bwViewCouponELMENIA_DoWork", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DoWorkEventArgs)}, Nothing), ex)
   Throw
  Finally
   sw.Stop()
   LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod("bwViewCouponELMENIA_DoWork", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DoWorkEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
  End Try
 End Sub

 ''' <summary>
 ''' This is the single completion handler for four workers. It only closes the status form,
 ''' whatever the worker's outcome. It runs on the thread that started the worker, so it can touch
 ''' the form when that is the UI thread.
 ''' </summary>
 Private Sub bwViewCheck_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwViewCheckQUAVENO.RunWorkerCompleted, bwViewCheckELMENIA.RunWorkerCompleted, bwViewCouponELMENIA.RunWorkerCompleted, bwViewCheckIntegratedBank.RunWorkerCompleted
  LoggingService.MethodTimeLogger.[Enter](GetType(frmRentalUnitTransactionAccount).GetMethod("bwViewCheck_RunWorkerCompleted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.RunWorkerCompletedEventArgs)}, Nothing), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
  Dim sw = Stopwatch.StartNew
  Try
   ' The null test covers runs where no status form was opened.
   If fStatus IsNot Nothing Then fStatus.Close()
   Return
  Catch ex As Exception
   LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod("bwViewCheck_RunWorkerCompleted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.RunWorkerCompletedEventArgs)}, Nothing), ex)
   Throw
  Finally
   sw.Stop()
   LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod("bwViewCheck_RunWorkerCompleted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.RunWorkerCompletedEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
  End Try
 End Sub

 Private Sub frmTransactionAccount_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
  LoggingService.MethodTimeLogger.[Enter](GetType(frmRentalUnitTransactionAccount).GetMethod("frmTransactionAccount_Activated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
  Dim sw = Stopwatch.StartNew
  Try
   ' The grid selection is cleared once while bIsLoading is set, and then the flag is dropped so
   ' later activations keep the user's selection. Load also clears the flag on its normal path.
   If bIsLoading Then
    gvmain.ClearSelection()
    bIsLoading = False
   End If

   ' The 12-pixel strips at the grid's left edge and right edge are rebuilt on every activation so
   ' they follow the grid's size. Example: Top 100, Bottom 500, Right 800 gives lRect
   ' (0,100,12,500) and rRect (800,100,12,500).
   Const iMouseTolerance As Integer = 12
   lRect = New Rectangle(0, dgMain.Top, iMouseTolerance, dgMain.Bottom)
   rRect = New Rectangle(dgMain.Right, dgMain.Top, iMouseTolerance, dgMain.Bottom)
   Return
  Catch ex As Exception
   LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod("frmTransactionAccount_Activated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
   Throw
  Finally
   sw.Stop()
   LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod("frmTransactionAccount_Activated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
  End Try
 End Sub

 Private Sub frmTransactionAccount_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
  LoggingService.MethodTimeLogger.[Enter](GetType(frmRentalUnitTransactionAccount).GetMethod("frmTransactionAccount_FormClosing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.FormClosingEventArgs)}, Nothing), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
  Dim sw = Stopwatch.StartNew
  Try
   ' The notes form is disposed and set to Nothing so it does not outlive this form and later null
   ' tests see it as gone.
   If fNotes IsNot Nothing Then fNotes.Dispose() : fNotes = Nothing
   Return
  Catch ex As Exception
   LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod("frmTransactionAccount_FormClosing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.FormClosingEventArgs)}, Nothing), ex)
   Throw
  Finally
   sw.Stop()
   LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod("frmTransactionAccount_FormClosing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.Windows.Forms.FormClosingEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
  End Try
 End Sub

 Private Sub frmTransactionAccount_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
  LoggingService.MethodTimeLogger.[Enter](GetType(frmRentalUnitTransactionAccount).GetMethod("frmTransactionAccount_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
  Dim sw = Stopwatch.StartNew
  Try
   ' Selecting the transaction first matters because the wizard and details branches below depend
   ' on gvmain.SelectedRowsCount.
   If bSelectTransaction Then
    SelectTransaction(iTransactionID)
    iTransactionID = 0
    bSelectTransaction = False
   End If

   ' The returned-item wizard wins over opening the transaction. Each flag is reset before its
   ' action, so a repeated Load does not fire it again.
   If bLoadReturnedItemWizard Then
    bLoadReturnedItemWizard = False
    If gvmain.SelectedRowsCount > 0 Then
     ' Show runs before PerformClick so the form is already on screen when the menu item's handler
     ' runs.
     Me.Show()
     ReturnedItemWizardToolStripMenuItem.PerformClick()
    End If
   ElseIf bOpenThisTransaction Then
    bOpenThisTransaction = False
    If gvmain.SelectedRowsCount > 0 Then
     Me.Show()
     ViewDetailsToolStripMenuItem.PerformClick()
    End If
   End If

   ' When bSkipLoad is set, sizing and the data load are skipped; only the one-shot flags above
   ' are processed.
   If bSkipLoad = False Then
    mbFormLoading = True
    ' The main window's size is the default. A saved size from artS replaces it only when
    ' FormWidth is nonzero, and Maximized overrides any size. If artS is Nothing, the form's size
    ' is not touched.
    Dim dWidth As Integer = fMain.Width
    Dim dheight As Integer = fMain.Height
    If artS IsNot Nothing Then
     If artS.FormWidth <> 0 Then
      dWidth = artS.FormWidth
      dheight = artS.FormHeight
     End If
     If artS.Maximized Then
      Me.WindowState = FormWindowState.Maximized
     Else
      Me.Size = New Size(dWidth, dheight)
     End If
    End If

    bIsLoading = False

    LoadTransactionAccount_THREADED()
    mbFormLoading = False
   End If
   Return
  Catch ex As Exception
   LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod("frmTransactionAccount_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
   Throw
  Finally
   sw.Stop()
   LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod("frmTransactionAccount_Load", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
  End Try
 End Sub

 Private Sub pnlMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMain.Paint
  LoggingService.MethodTimeLogger.[Enter](GetType(frmRentalUnitTransactionAccount).GetMethod("pnlMain_Paint", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PaintEventArgs)}, Nothing), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
  Dim sw = Stopwatch.StartNew
  Try
   Dim f10 As Font = pnlMain.Font
   ' The bold font and the brush are created here and disposed at the end. f10 belongs to the
   ' panel and is not disposed.
   Dim fB10 As Font = New Font(f10, FontStyle.Bold)
   Dim b As Brush = New SolidBrush(pnlMain.ForeColor)

   ' A measure pass comes first to size the unit box. 44 matches the draw pass: start 6, plus 20
   ' for the heading, plus 18 for the unit number line.
   Dim iTopOffset As Integer = 44
   Dim iLeftOffset As Integer = 7
   Dim strRU As String = ""
   ' Each measured text width gets 120 added, the x at which values are drawn, and the box keeps a
   ' minimum width of 152. Example: an Address1 that is 200 wide gives 320.
   Dim iMaxWidth As Integer = 152

   If Not mCurUnitAccount.Unit Is Nothing Then
    ' The client line adds 18 in both passes, so the two passes stay aligned.
    If mClientName <> "" Then iTopOffset += 18
    With mCurUnitAccount.Unit
     If .Address1 <> "" Then iMaxWidth = Math.Max(iMaxWidth, e.Graphics.MeasureString(.Address1, fB10, pnlMain.Width).Width + 120) : iTopOffset += 14
     If .Address2 <> "" Then iMaxWidth = Math.Max(iMaxWidth, e.Graphics.MeasureString(.Address2, fB10, pnlMain.Width).Width + 120) : iTopOffset += 14
     If .City <> "" Then strRU = .City
     ' strRU is built as "City, State  Zip" with one space after the comma and two before the zip.
     ' Example: with no city it is "State  Zip".
     If .State <> "" Then strRU &= IIf(strRU <> "", ", " & .State, .State)
     If .Zip <> "" Then strRU &= IIf(strRU <> "", "  " & .Zip, .Zip)
     If strRU <> "" Then iMaxWidth = Math.Max(iMaxWidth, e.Graphics.MeasureString(strRU, fB10, pnlMain.Width).Width + 120) : iTopOffset += 14
     If .Country <> "" Then iMaxWidth = Math.Max(iMaxWidth, e.Graphics.MeasureString(.Country, fB10, pnlMain.Width).Width + 120) : iTopOffset += 14
     iTopOffset += 4
     ' The frame height is the measured height minus 5. Example: no client, two address lines, a
     ' city line and no country give 44+42+4=90, so the height is 85.
     e.Graphics.DrawRectangle(Pens.Black, 4, 4, iMaxWidth + 2, iTopOffset - 5)
     ' The offset is reset for the draw pass. Its increments must match the measure pass above, or
     ' text falls outside the frame.
     iTopOffset = 6
     If mClientName <> "" Then
      e.Graphics.DrawString("Client: " & mClientName, fB10, b, New RectangleF(6, iTopOffset, iMaxWidth - 4, 18))
      iTopOffset += 18
     End If
     Using fU As New Font(f10, FontStyle.Bold Or FontStyle.Underline)
      e.Graphics.DrawString("Unit Information", fU, b, 6, iTopOffset)
     End Using
     iTopOffset += 20
     e.Graphics.DrawString("Unit Number:", f10, b, iLeftOffset, iTopOffset)
     e.Graphics.DrawString(.UnitNumber, fB10, b, 120, iTopOffset)
     iTopOffset += 18
     ' The unit number is measured after the frame is drawn, so it widens only the contact column
     ' offset, not the frame.
     iMaxWidth = Math.Max(iMaxWidth, e.Graphics.MeasureString(.UnitNumber, fB10, pnlMain.Width).Width + 120)
     e.Graphics.DrawString("Unit Address:", f10, b, iLeftOffset, iTopOffset)
     If .Address1 <> "" Then
      e.Graphics.DrawString(.Address1, fB10, b, 120, iTopOffset) : iTopOffset += 14
     End If
     If .Address2 <> "" Then
      e.Graphics.DrawString(.Address2, fB10, b, 120, iTopOffset) : iTopOffset += 14
     End If
     If strRU <> "" Then
      e.Graphics.DrawString(strRU, fB10, b, 120, iTopOffset) : iTopOffset += 14
     End If
     If .Country <> "" Then
      e.Graphics.DrawString(.Country, fB10, b, 120, iTopOffset) : iTopOffset += 14
     End If
    End With
   End If

   ' The contact column starts 30 pixels right of the unit box width.
   iLeftOffset = iMaxWidth + 30
   iTopOffset = 6
   strRU = ""
   If mPriContact IsNot Nothing Then
    With mPriContact
     If .DisplayName <> "" Then
      e.Graphics.DrawString(.DisplayName, fB10, b, iLeftOffset, iTopOffset) : iTopOffset += 16
     End If
     If .Address1 <> "" Then
      Dim sAddress As String = .Address1
      ' The contact's unit number is appended to the street line after " #".
      If .UnitNumber <> "" Then sAddress &= " #" & .UnitNumber
      e.Graphics.DrawString(sAddress, fB10, b, iLeftOffset, iTopOffset) : iTopOffset += 16
     End If
     If .Address2 <> "" Then
      e.Graphics.DrawString(.Address2, fB10, b, iLeftOffset, iTopOffset) : iTopOffset += 16
     End If
     If .City <> "" Then strRU = .City
     If .State <> "" Then strRU &= IIf(strRU <> "", ", " & .State, .State)
     If .ZipCode <> "" Then strRU &= IIf(strRU <> "", "  " & .ZipCode, .ZipCode)
     If strRU <> "" Then e.Graphics.DrawString(strRU, fB10, b, iLeftOffset, iTopOffset) : iTopOffset += 16
     If .Country <> "" Then
      e.Graphics.DrawString(.Country, fB10, b, iLeftOffset, iTopOffset)
     End If
     ' The contact block uses 16-pixel spacing, compared with 14 in the unit box.
     iTopOffset += 16
    End With
   End If

   If mMaxDelinquencyStageName <> "" Then
    ' The delinquency stage is drawn in dark red 18 pixels left of the contact column, 16 pixels
    ' above the bottom of dgTAccts, whether or not a contact was drawn.
    e.Graphics.DrawString("Del: " & mMaxDelinquencyStageName, fB10, Brushes.DarkRed, iLeftOffset - 18, dgTAccts.Bottom - 16)
   End If

   If bIsNormal = False And TAcctName <> "" Then
    ' The name block is right-aligned using at least 174 pixels of width. Example: on a 1000-wide
    ' panel, a name that is 100 wide still uses 174, so x = 1000-174-12 = 814.
    Dim iMaxNewWidth As Integer = Math.Max(174, e.Graphics.MeasureString(TAcctName, fB10).Width)

    e.Graphics.DrawString("Transaction Account Name:", f10, b, pnlMain.Width - iMaxNewWidth - 12, 6)
    e.Graphics.DrawString(TAcctName, fB10, b, pnlMain.Width - iMaxNewWidth - 12, 22)
    If mCurUnitAccount IsNot Nothing Then
     Using f9 As New Font(fB10.FontFamily, 9, FontStyle.Bold)
      ' The account number is drawn in 9-point bold of the same family at y 42, below the name.
      e.Graphics.DrawString(mTAcctNumber, f9, b, pnlMain.Width - iMaxNewWidth - 12, 42)
     End Using
    End If
   End If
   fB10.Dispose()
   b.Dispose()
   Return
  Catch ex As Exception
   LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod("pnlMain_Paint", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PaintEventArgs)}, Nothing), ex)
   Throw
  Finally
   sw.Stop()
   LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod("pnlMain_Paint", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PaintEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
  End Try
 End Sub

 Private Sub gvmain_CustomRowFilter(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowFilterEventArgs) Handles gvmain.CustomRowFilter
  LoggingService.MethodTimeLogger.[Enter](GetType(frmRentalUnitTransactionAccount).GetMethod("gvmain_CustomRowFilter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraGrid.Views.Base.RowFilterEventArgs)}, Nothing), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
  Dim sw = Stopwatch.StartNew
  Try
   ' The handler returns at once without changing e, so it adds only the timing log to each
   ' row-filter event.
   Return
  Catch ex As Exception
   LoggingService.MethodTimeLogger.Fault(GetType(frmRentalUnitTransactionAccount).GetMethod("gvmain_CustomRowFilter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraGrid.Views.Base.RowFilterEventArgs)}, Nothing), ex)
   Throw
  Finally
   sw.Stop()
   LoggingService.MethodTimeLogger.Log(GetType(frmRentalUnitTransactionAccount).GetMethod("gvmain_CustomRowFilter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DevExpress.XtraGrid.Views.Base.RowFilterEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
  End Try
 End Sub

End Class
