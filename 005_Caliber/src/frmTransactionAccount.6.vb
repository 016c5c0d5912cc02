' Partial form code that opens an accounting-request dialog for the selected transaction, shows
' that transaction's details, records a "Coupon Book" note, turns T-account IDs into display text
' and prints stored bitmaps. The grid gvmain's selected row is used as an index into ARTCollection
' to find the current ARTransaction. The mARTAcctObjects list is filled once and then reused by
' later T-account lookups. mArPrintOut holds the images that the print handler draws, and the
' handler empties it after drawing.
Imports AlmeVo
Imports AlmeVo.Enums
Imports Common_Objects
Imports DevExpress.XtraEditors.Repository
Imports Telmevia.AP.BLL
Imports SharedObjects
Imports CommonClasses
Imports AccountingDetail = Common_Objects.AccountingDetail
Imports CaliberData

Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

    Implements ITransactionAccountView

    ''' <summary>
    ''' Builds an AccountingRequest from the current unit account and T-account, adds the selected
    ''' transaction's ID and row values, and opens frmUnitAccountingRequest with it. If the dialog
    ''' returns OK, the RequestCount of the transaction selected at that moment goes up by one.
    ''' </summary>
    Private Sub LoadRequestForm(rt As AccountingRequestTypes, bNew As Boolean)
        Dim oART As ARTransaction
        Dim frm As frmUnitAccountingRequest
        Dim AR As AccountingRequest
        Dim uMsg As String
        Dim aFields As ArrayList
        Dim j As Integer
        Dim opt As Object

        oART = Nothing

        ' These four request types act on an existing transaction, so they need a selected row.
        ' Any other type goes on with oART still Nothing.
        If rt = AccountingRequestTypes.FullReversal Or _
            rt = AccountingRequestTypes.PartialReversal Or _
            rt = AccountingRequestTypes.FieldCorrection Or _
            rt = AccountingRequestTypes.CheckTracerOrStopPayment Then

            If Me.gvmain.SelectedRowsCount = 0 Then
                MsgBox("You must first select an existing transaction upon which to make this request.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, gBrandName)
                Exit Sub
            Else
                ' The grid's selected row handle is used directly as the ARTCollection index,
                ' which assumes the grid rows are in the same order as the collection.
                oART = TryCast(Me.ARTCollection(Me.gvmain.GetSelectedRows(0)), ARTransaction)
            End If
        End If

        frm = New frmUnitAccountingRequest(oART)

        AR = New AccountingRequest

        uMsg = ""

        AR.RequestText = ""
        AR.RequestType = rt
        AR.RequestDate = Date.Now
        AR.ClientID = Me.mCurUnitAccount.ClientID
        AR.GroupID = Me.mCurUnitAccount.GroupID
        AR.UnitID = Me.mCurUnitAccount.UnitID
        AR.UnitAccountID = Me.mCurUnitAccount.ID
        AR.TAcctID = Me.mCurUnitTransactionAccount.TAcctID
        AR.Status = AccountRequestStatuses.Pending


        ' uMsg receives any message from the client-name lookup, but this method does not check
        ' it.
        AR.ClientName = Me.mCurUnitAccount.Unit.GetClientName(uMsg)


        AR.UnitAccountNumber = Me.mCurUnitAccount.AccountNumber
        AR.UnitAddress = Me.mCurUnitAccount.Unit.Address1
        AR.PrimaryOwner = Me.mCurUnitAccount.PrimaryContact.DisplayName
        AR.PrimaryOwnerID = Me.mCurUnitAccount.PrimaryContact.ContactID

        ' Requests of type Other, and grids with an empty source table, are not linked to any
        ' transaction.
        If Not Me.SourceDT Is Nothing AndAlso (Me.SourceDT.Rows.Count <> 0 And rt <> AccountingRequestTypes.Other) Then

            AR.ARTransactionID = CType(Me.ARTCollection(Me.gvmain.GetSelectedRows(0)), ARTransaction).ID

            If Me.gvmain.SelectedRowsCount > 0 Then
                AR.DGR = Me.gvmain.GetRow(Me.gvmain.GetSelectedRows(0))

                ' Replaces DGR with a plain Object array of the row's first Columns.Count items,
                ' in index order.
                aFields = New ArrayList()
                For j = 0 To Me.gvmain.Columns.Count - 1
                    aFields.Add(AR.DGR(j))
                Next
                AR.DGR = aFields.ToArray(GetType(Object))
            End If

            opt = CType(Me.ARTCollection(Me.gvmain.GetSelectedRows(0)), ARTransaction).RequestCount
        End If

        frm.LoadForm(AR, True, bNew, False)

        If frm.ShowDialog() = DialogResult.OK Then

            ' A cancelled dialog leaves RequestCount unchanged.
            If Me.gvmain.SelectedRowsCount > 0 Then
                oART = Me.ARTCollection(Me.gvmain.GetSelectedRows(0))
                oART.RequestCount += 1
            End If


        End If
    End Sub

    Private Sub LoadDetailsThreaded()
        Dim oART As ARTransaction

        ' Does nothing when no row is selected.
        If Me.gvmain.SelectedRowsCount > 0 Then
            oART = Me.ARTCollection(Me.gvmain.GetSelectedRows(0))

            Dim bShowReversal As Boolean = oART.ShowReversal

            Me.fView.Owner = Me
            Me.fView.LoadForm(oART)

        End If
    End Sub

    ''' <summary>
    ''' Creates an active note on the current unit account with fixed coupon-book text. It finds the
    ''' "Coupon Book" category or creates it, then saves the note. The return value is the result of
    ''' Save, and eMsg carries any error text.
    ''' </summary>
    Private Function CreateNote(ByRef eMsg As String) As Boolean
        Dim iCatID As Integer
        Dim scriptString As String
        Dim oNote As Note

        oNote = New Note(New ConnectionParameters(Globals.DT.ConnectionString,
                       Globals.DT.URL,
                       Globals.DT.ConnectionType,
                       gUsr))

        scriptString = ""
        eMsg = ""

        oNote.Author = gUsr.DisplayFL
        oNote.AuthorID = gUsr.RefID
        oNote.BoardMembersOK = True
        oNote.CreateDate = Now
        oNote.CreatedByName = oNote.AuthorID
        oNote.InternalViewOnly = False
        oNote.NoteText = "Coupon book was ordered."
        oNote.NoteDate = oNote.CreateDate


        oNote.RefType = ObjectTypes.UnitAccount
        oNote.RefID = Globals.gCore.CurrentUnitAccount.ID
        oNote.Type = NoteTypes.ART
        oNote.State = ObjectStates.Active


        ' ISNULL turns a null CategoryID into 0. The next step treats 0 as "category not found".
        scriptString = "SELECT ISNULL(CategoryID, 0) AS CategoryID FROM NoteCategories " &
         "WHERE CategoryName = 'Coupon Book' AND NoteType = 7"

        Globals.DT.SelectScalarInteger(scriptString, iCatID, eMsg)

        If iCatID = 0 Then
            ' The creator is gUsr.RefID, or 1 when that is null. iCatID is passed to InsertUnique
            ' so the insert can supply the new category's key.
            scriptString = "INSERT INTO NoteCategories (CategoryName, NoteType, CreatedBy) VALUES " &
             "('Coupon Book', 7, " &
             xNullFunctions.iNull(gUsr.RefID, 1) & ")"

            Globals.DT.InsertUnique(scriptString, eMsg, iCatID)
        End If

        oNote.CategoryID = iCatID
        oNote.Category = "Coupon Book"

        Return oNote.Save(eMsg, 0)
    End Function

    ''' <summary>
    ''' With NewStyle, returns the system T-account text that matches TAcctID, or the plain ID when
    ''' there is no match. Without it, pads a single digit with a zero, so 5 gives "05" and 12 gives
    ''' "12".
    ''' </summary>
    Private Function GetTAcctNumber(ByVal TAcctID As Integer,
                                      ByVal NewStyle As Boolean) As String
        Dim tNum As String
        Dim sString As String

        sString = ""


        If NewStyle Then

            ' The cache is loaded only while it is Nothing. If SelectFill fails, the list stays
            ' empty but is no longer Nothing, so it is not loaded again and every later lookup
            ' falls back to the plain ID.
            If Me.mARTAcctObjects Is Nothing Then
                Me.mARTAcctObjects = New ArrayList

                sString = "EXEC [GetSystemTAccts]"

                Dim oDR As DataRow
                Dim dSet As DataSet
                Dim oCo As ComboObj
                Dim tID As Integer
                Dim sTAcctID As String

                dSet = New DataSet

                If Globals.DT.SelectFill(sString, "TAcct", dSet, "") Then

                    For Each oDR In dSet.Tables("TAcct").Rows
                        tID = xNullFunctions.iNull(oDR.Item("TAcctID"))

                        sTAcctID = xNullFunctions.sNull(oDR.Item("SystemTAcctID"))


                        oCo = New ComboObj(tID, sTAcctID)

                        Me.mARTAcctObjects.Add(oCo)
                    Next
                End If
            End If

            ' The first entry whose ID matches wins when IDs repeat.
            For Each oCo As ComboObj In Me.mARTAcctObjects
                If oCo.ID = TAcctID Then
                    tNum = oCo.Text
                    Return tNum
                End If
            Next

            ' With no match, 42 becomes "42", and no padding is added in this branch.
            tNum = TAcctID.ToString
        Else

            tNum = TAcctID.ToString

            If tNum.Length = 1 Then
                tNum = "0" & tNum
            End If
        End If

        Return tNum
    End Function


#Region " Printing "



    ''' <summary>
    ''' Draws every stored PrintOutObject bitmap with zero margins. It then replaces mArPrintOut
    ''' with an empty list, so a later print starts with nothing queued. HasMorePages is not set, so
    ''' one page is printed.
    ''' </summary>
    Private Sub doc_PrintPage(ByVal sender As Object,
                              ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        e.PageSettings.Margins = New Printing.Margins(0, 0, 0, 0)

        For Each oPO As PrintOutObject In Me.mArPrintOut
            ' The size is converted from pixels to hundredths of an inch: a 300-pixel-wide bitmap
            ' at 150 dpi gives 300 × 100 / 150 = 200, which is 2 inches.
            e.Graphics.DrawImage(oPO.BMP, oPO.DestRect.X, oPO.DestRect.Y, oPO.BMP.Width * 100.0F / oPO.BMP.HorizontalResolution, oPO.BMP.Height * 100.0F / oPO.BMP.VerticalResolution)

            e.Graphics.DrawImage(oPO.BMP, oPO.DestRect)
        Next

        Me.mArPrintOut = New ArrayList
    End Sub

    ''' <summary>
    ''' Sets zero margins before each page is printed.
    ''' </summary>
    Private Sub doc_QueryPageSettings(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs)
        e.PageSettings.Margins = New Printing.Margins(0, 0, 0, 0)
    End Sub

#End Region
End Class
