' Supplies the ledger form's helpers for opening an accounting request on the selected ledger row,
' showing a transaction's details, recording a coupon-book note, formatting transaction-account
' numbers and printing queued bitmaps. Several methods take the grid's first selected row index
' and use it to index ARTCollection, so the grid rows and that collection must stay in the same
' order. GetTAcctNumber fills mARTAcctObjects on its first new-style call and reuses it
' afterwards. doc_PrintPage consumes mArPrintOut and then replaces it, so images must be queued
' before each print run. Every method wraps its body in the same enter, fault and elapsed-time
' logging under one category and rethrows any exception.
Imports System.Drawing.Printing
Imports System.Reflection
Imports Common_Objects
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports AlmeVo.xNullFunctions

Partial Public Class frmRentalUnitTransactionAccount
    Inherits XtraForm

    ''' <summary>
    ''' Builds an AccountingRequest from the current unit account and transaction account and shows
    ''' it in a modal request form. When the user confirms with OK, it raises the request count of
    ''' the selected transaction.
    ''' </summary>
    Private Sub LoadRequestForm(ByVal rt As AlmeVo.Enums.AccountingRequestTypes, ByVal bNew As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {rt, bNew}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ar As Common_Objects.ARTransaction = Nothing
            ' Dishonored, modification, reversal and dispute requests act on an existing
            ' transaction, so they need a selected row. Other request types may reach the form
            ' with ar still Nothing.
            If rt = Enums.AccountingRequestTypes.Dishonored_Return _
                Or rt = Enums.AccountingRequestTypes.Modifiication_Request _
                Or rt = Enums.AccountingRequestTypes.Reversal_Request _
                Or rt = Enums.AccountingRequestTypes.Dispute_Request Then
                If Me.gvmain.SelectedRowsCount = 0 Then
                    MsgBox("You must first select an existing transaction upon which to make this request.", vbInformation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                Else
                    ' TryCast gives Nothing instead of throwing when the collection item is not an
                    ' ARTransaction.
                    ar = TryCast(Me.ARTCollection(Me.gvmain.GetSelectedRows(0)), ARTransaction)
                End If
            End If
            Dim fr As New frmUnitAccountingRequest(ar)
            Dim rq As New AccountingRequest
            Dim tName As String = ""
            rq.RequestText = ""
            rq.RequestType = rt
            rq.RequestDate = Now
            rq.ClientID = Me.mCurUnitAccount.ClientID
            rq.GroupID = Me.mCurUnitAccount.GroupID
            rq.UnitID = Me.mCurUnitAccount.UnitID
            rq.UnitAccountID = Me.mCurUnitAccount.ID
            rq.TAcctID = mCurUnitTransactionAccount.TAcctID
            rq.Status = Enums.AccountRequestStatuses.New_Request
            ' tName goes in empty, and nothing reads it after this call.
            rq.ClientName = Me.mCurUnitAccount.Unit.GetClientName(tName)
            rq.UnitAccountNumber = Me.mCurUnitAccount.AccountNumber
            rq.UnitAddress = Me.mCurUnitAccount.Unit.Address1
            rq.PrimaryOwner = Me.mCurUnitAccount.PrimaryContact.DisplayName
            rq.PrimaryOwnerID = Me.mCurUnitAccount.PrimaryContact.ContactID
            ' Return receipt requests are not tied to a ledger row. For other request types, the
            ' transaction ID and grid row are attached whenever the source table has rows.
            If Me.SourceDT IsNot Nothing AndAlso Me.SourceDT.Rows.Count <> 0 And Not rt = Enums.AccountingRequestTypes.Return_Receipt_Request Then
                rq.ARTransactionID = CType(Me.ARTCollection(Me.gvmain.GetSelectedRows(0)), ARTransaction).ID
                If Me.gvmain.SelectedRowsCount > 0 Then rq.DGR = CType(Me.gvmain.GetRow(Me.gvmain.GetSelectedRows(0)), Object)
                Dim rCount As Integer = CType(Me.ARTCollection(Me.gvmain.GetSelectedRows(0)), ARTransaction).RequestCount
            End If
            fr.LoadForm(rq, True, bNew, False)

            ' The count is raised in memory only after OK, so a cancelled dialog leaves it
            ' unchanged.
            If fr.ShowDialog = DialogResult.OK Then
                If Me.gvmain.SelectedRowsCount > 0 Then
                    ar = CType(Me.ARTCollection(Me.gvmain.GetSelectedRows(0)), ARTransaction)
                    ar.RequestCount += 1
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the first selected transaction into the shared detail view fView, with this form as
    ''' its owner. With no selection it does nothing.
    ''' </summary>
    Private Sub LoadDetailsThreaded()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If Me.gvmain.SelectedRowsCount > 0 Then
                Dim ar As ARTransaction = CType(Me.ARTCollection(Me.gvmain.GetSelectedRows(0)), ARTransaction)
                Dim s As Boolean = ar.ShowReversal
                Me.fView.Owner = Me
                Me.fView.LoadForm(ar)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Saves an accounting note on the current unit account, filed as a coupon-book account, saying
    ''' a coupon book was ordered. It returns Save's result and passes any error text back through
    ''' eMsg, which is cleared first.
    ''' </summary>
    Private Function CreateNote(ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim n As New CommonClasses.Note(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
            Dim s As String = ""
            Dim num As Integer = 0

            eMsg = ""
            n.Author = SharedObjects.Globals.gUsr.DisplayFL
            n.AuthorID = SharedObjects.Globals.gUsr.RefID
            n.BoardMembersOK = True
            n.CreateDate = Now
            n.CreatedByName = n.AuthorID
            n.InternalViewOnly = False
            n.NoteText = "Coupon book was ordered."
            n.NoteDate = n.CreateDate
            n.RefType = Enums.ObjectTypes.UnitCouponBookAccount
            n.RefID = Globals.gCore.CurrentUnitAccount.ID
            n.Type = Enums.NoteTypes.Accounting
            n.State = Enums.ObjectStates.Active
            ' Looks up the 'Coupon Book' category for note type 7. When the lookup leaves num at
            ' 0, the category is inserted and num receives the new ID from InsertUnique, so the
            ' note carries either the found ID or the newly inserted one.
            s = "SELECT ISNULL(CategoryID, 0) AS CategoryID FROM NoteCategories WHERE CategoryName = 'Coupon Book' AND NoteType = 7"
            Globals.DT.SelectScalarInteger(s, num, eMsg)
            If num = 0 Then
                s = "INSERT INTO NoteCategories (CategoryName, NoteType, CreatedBy) VALUES ('Coupon Book', 7, " & iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ")"
                Globals.DT.InsertUnique(s, eMsg, num)
            End If
            n.CategoryID = num
            n.Category = "Coupon Book"
            Return n.Save(eMsg, 0)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Function


    ''' <summary>
    ''' Returns the display number for a transaction account. New style maps TAcctID to its
    ''' SystemTAcctID through a cached list and falls back to the plain ID when nothing matches. Old
    ''' style pads a single-character ID with a leading zero, so 7 becomes "07" while 12 stays "12".
    ''' </summary>
    Private Function GetTAcctNumber(TAcctID As Integer, NewStyle As Boolean) As String

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {TAcctID, NewStyle}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim s As String = ""
            Dim res As String = ""
            Dim tStr As String = ""
            If NewStyle Then
                ' The list is built only while the field is Nothing. If the fill fails, the list
                ' stays empty and is not reloaded, so every later lookup falls back to the raw ID.
                If mARTAcctObjects Is Nothing Then
                    mARTAcctObjects = New ArrayList
                    s = "EXEC [GetSystemTAccts]"
                    Dim ds As New DataSet
                    If Globals.DT.SelectFill(s, "TAcct", ds, "") Then
                        For Each r As DataRow In ds.Tables("TAcct").Rows
                            Dim obj As New SharedObjects.ComboObj(iNull(r.Item("TAcctID"), 0, True), sNull(r.Item("SystemTAcctID"), 0, True))
                            mARTAcctObjects.Add(obj)
                        Next
                    End If
                End If
                For Each obj As SharedObjects.ComboObj In mARTAcctObjects
                    If obj.ID = TAcctID Then
                        res = obj.Text
                        ' Jumps past the fallback so a matched Text is not overwritten by the raw
                        ' ID.
                        GoTo theString
                    End If
                Next
                res = TAcctID.ToString
theString:
            Else
                tStr = TAcctID.ToString
                If tStr.Length = 1 Then
                    res = "0" & tStr
                Else
                    res = tStr
                End If

            End If
            Return res
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Function

    ''' <summary>
    ''' Draws each queued PrintOutObject bitmap at its destination, then replaces the queue with a
    ''' new empty list so the next print starts clean. All images land on one page because
    ''' HasMorePages is never set.
    ''' </summary>
    Private Sub doc_PrintPage(sender As Object, e As PrintPageEventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            e.PageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
            For Each pobj As SharedObjects.PrintOutObject In mArPrintOut
                ' Dividing pixels by DPI and multiplying by 100 gives hundredths of an inch, the
                ' default printing unit. For example, a 300-pixel-wide bitmap at 150 DPI draws 200
                ' units wide, which is two inches.
                e.Graphics.DrawImage(pobj.BMP, pobj.DestRect.X, pobj.DestRect.Y, pobj.BMP.Width * 100.0F / pobj.BMP.HorizontalResolution, pobj.BMP.Height * 100.0F / pobj.BMP.VerticalResolution)
                e.Graphics.DrawImage(pobj.BMP, pobj.DestRect)
            Next
            mArPrintOut = New ArrayList
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '' Name           :   doc_QueryPageSettings
    '' Purpose        :   Set the page margins of the page to be printed
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Private Sub doc_QueryPageSettings(sender As Object, e As QueryPageSettingsEventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Margins are zeroed here before each page is laid out, matching the reset at the
            ' start of doc_PrintPage.
            e.PageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

End Class
