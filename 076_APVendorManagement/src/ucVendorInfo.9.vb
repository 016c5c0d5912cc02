' Backs the insurance, 1099, star-rating, document and invoice-list parts of the vendor control,
' all working on the shared curVendor and the form's State, btnSave and bReadOnly. Insurance
' policies are read from the database into a grid, and each add, edit or delete is written at once
' through the Insurance object, followed by a reload and RaiseVendorChangesSavedEvent. Added and
' edited 1099 entries only change curVendor.Vendor1099s and mark the form Edited, while a 1099
' delete is saved immediately. Star colours are drawn as scaled polygons, and the chosen colour is
' kept in a 4-byte file under the user settings path.
Imports AlmeVo
Imports CommonClasses
Imports CommonObjects
Imports Common_Objects
Imports System.IO
Imports ControlsLib
Imports EventFactory

Partial Public Class ucVendorInfo
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Insurance"
    ''' <summary>
    ''' Rebuilds the insurance grid for curVendor and recomputes curVendor.VendorHasExpiredInsurance
    ''' from the same query, so the flag always matches the rows just shown.
    ''' </summary>
    Private Sub LoadInsurance()
        gcInsurance.DataSource = Nothing
        ' Clearing the grid before this return means that with no vendor the grid is empty and the
        ' expired flag is left as it was.
        If curVendor Is Nothing Then Return

        Dim strSQL = ""
        Dim InsDS As New DataSet
        Dim tblNames = ""
        Dim InsList As New List(Of Insurance)

        ' Calls the LoadInsurance procedure with the vendor object type and the vendor ID; its
        ' rows land in table "Ins" of InsDS.
        strSQL = "EXEC LoadInsurance " & xNullFunctions.iNull(Enums.ObjectTypes.Vendor, 0, True) & ", " & xNullFunctions.iNull(curVendor.VendorID, 1, True)
        DT.SelectFill(strSQL, "Ins", InsDS, tblNames)

        For Each row As DataRow In InsDS.Tables("Ins").Rows
            InsList.Add(New Insurance(row))
        Next
        gcInsurance.DataSource = InsList

        ' Only these five Insurance properties stay visible; every other column the grid builds
        ' from the class is hidden.
        Dim colsToShow As String() = {"InsuranceType", "InsuranceCompany", "PolicyNumber", "Expiration", "HoldPaymentsOnExpiration"}
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvInsurance.Columns
            col.Visible = colsToShow.Contains(col.FieldName)
        Next

        gcInsurance.SetProperties()

        ' ValidInsurance reads the raw DataTable rather than InsList, so it needs the procedure to
        ' return an ExpirationDate column.
        curVendor.VendorHasExpiredInsurance = Not ValidInsurance(curVendor, InsDS.Tables("Ins"))
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order. An exempt vendor is valid whatever its rows, a missing table is
    ''' invalid, and no rows is valid unless NoInsuranceIsExpired is set. Otherwise one row expiring
    ''' on or before today makes the vendor invalid, because the filter uses &lt;=, so a policy
    ''' expiring today already counts.
    ''' </summary>
    Private Function ValidInsurance(ByVal vendor As APClasses.Vendor, ByVal table As DataTable) As Boolean
        If vendor.InsuranceExempt = True Then
            Return True
        ElseIf table Is Nothing Then
            Return False
        ElseIf table.Rows.Count = 0 Then
            Return Not NoInsuranceIsExpired
        ElseIf table.Select("ExpirationDate <= '" & Date.Today & "'").Count > 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Reads the NoInsuranceIsExpired setting from the first row the MgmtCoSettings query returns.
    ''' </summary>
    Private Shared Function GetMgmtCoNoInsuranceIsExpired() As Boolean

        Dim strSQL As String = ""
        ' Starts as True, so True is the result unless the scalar call below overwrites it.
        Dim iRet As Boolean = True
        Dim strErr As String = ""

        strSQL = "SELECT TOP 1 NoInsuranceIsExpired " &
                      "FROM MgmtCoSettings"

        DT.SelectScalarObject(strSQL, iRet, "b", strErr)

        Return iRet

    End Function

    ''' <summary>
    ''' A new policy needs the vendor's ID as its RefID, so an unsaved vendor (either no curVendor
    ''' while Save is enabled, or VendorID 0) must be saved first. With no vendor and Save disabled
    ''' there is nothing to attach a policy to.
    ''' </summary>
    Private Sub tsbNewInsurance_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNewInsurance.ItemClick
        If curVendor Is Nothing And btnSave.Enabled Then
            If MsgBox("You must first save this vendor.  Do you want to save now?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Save Vendor") = MsgBoxResult.Yes Then
                btnSave.PerformClick()
            Else : Exit Sub
            End If
        ElseIf curVendor Is Nothing Then
            Exit Sub
        ElseIf curVendor.VendorID = 0 Then
            If MsgBox("You must first save this vendor.  Do you want to save now?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Save Vendor") = MsgBoxResult.Yes Then
                btnSave.PerformClick()
            Else : Exit Sub
            End If
        End If
        ' Checked again because the save may have been declined or may have failed, leaving the
        ' vendor missing or still at ID 0.
        If curVendor Is Nothing OrElse curVendor.VendorID = 0 Then Exit Sub
        ' The form opens empty for the vendor type; the owner fields are filled in only after OK.
        Dim iFrm As New frmInsuranceInfo(Enums.ObjectTypes.Vendor)

        Dim errstr As String = ""



        If iFrm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            Dim ins As Insurance = iFrm.Insurance()
            ins.RefID = curVendor.VendorID
            ins.RefType = Enums.ObjectTypes.Vendor

            If ins.Save(errstr) = True Then
                LoadInsurance()
                MsgBox("New Insurance Information has been saved.", vbInformation, "Item Saved")
            Else
                MsgBox("The new Insurance Information failed to save for the following reason:  " & errstr, vbExclamation, "Save Failed")
            End If
            ' Raised after the attempt whether the save succeeded or failed.
            EventFactory.Factory.RaiseVendorChangesSavedEvent()
        End If
    End Sub

    Private Sub tsbEditInsurance_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEditInsurance.ItemClick
        EditInsurance()
    End Sub

    ''' <summary>
    ''' Despite the name, this handles double-clicks on the grid control and shares the edit path
    ''' with the toolbar button.
    ''' </summary>
    Private Sub gcInsurance_Click(sender As Object, e As System.EventArgs) Handles gcInsurance.DoubleClick
        EditInsurance()
    End Sub

    ''' <summary>
    ''' Edits only the first selected row. The grid's own row object is handed to the form, and that
    ''' same object is saved on OK. In read-only mode the form still opens but nothing is saved,
    ''' even on OK.
    ''' </summary>
    Private Sub EditInsurance()
        Dim Index As Integer
        If gvInsurance.GetSelectedRows().Count > 0 Then
            Index = gvInsurance.GetSelectedRows()(0)
            Dim ins = CType(gvInsurance.GetRow(Index), Insurance)
            Dim iFrm As New frmInsuranceInfo(ins, bReadOnly)
            Dim errstr As String = ""

            If iFrm.ShowDialog = System.Windows.Forms.DialogResult.OK AndAlso Not bReadOnly Then
                If ins.Save(errstr) = True Then
                    LoadInsurance()
                    MsgBox("Insurance Information has been saved.", vbInformation, "Item Saved")
                Else
                    MsgBox("The Insurance Information failed to save for the following reason:  " & errstr, vbExclamation, "Save Failed")
                End If

                EventFactory.Factory.RaiseVendorChangesSavedEvent()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletion needs both a selected row and a Yes answer. The row is then removed from the grid
    ''' directly instead of reloading from the database, and any exception is shown to the user.
    ''' </summary>
    Private Sub tsbDeleteInsurance_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDeleteInsurance.ItemClick
        Try
            If gvInsurance.GetSelectedRows().Count > 0 AndAlso
            MsgBox("Are you sure you want to delete this insurance policy?", vbQuestion + vbYesNo, "Confirm Delete") = vbYes Then

                Dim ins = CType(gvInsurance.GetRow(gvInsurance.GetSelectedRows()(0)), Insurance)
                Dim errstr As String = ""

                ins.Delete(errstr)

                gvInsurance.DeleteRow(gvInsurance.GetSelectedRows()(0))

                EventFactory.Factory.RaiseVendorChangesSavedEvent()

            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking the view is routed to EditPolicyToolStripMenuItem's click handler, but only
    ''' when the form is editable.
    ''' </summary>
    Private Sub gvInsurance_DoubleClick(Sender As Object, e As System.EventArgs) Handles gvInsurance.DoubleClick

        If Not bReadOnly Then
            EditPolicyToolStripMenuItem.PerformClick()
        End If

    End Sub

#End Region

#Region " 1099s "
    ''' <summary>
    ''' The new 1099 entry is not saved here. It is only added to the vendor's list and the grid
    ''' reloaded. The form moves to Edited and Save is enabled only from Idle, so any other state is
    ''' kept.
    ''' </summary>
    Private Sub tsbNew1099Item_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNew1099Item.ItemClick
        Try
            If curVendor Is Nothing Then Return
            Dim frm As New frm1099Info(curVendor.VendorID)

            If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim v10 = frm.V10
                curVendor.Vendor1099s.Add(v10)

                Load1099s()
                If State = Enums.FormStates.Idle Then
                    State = Enums.FormStates.Edited
                    btnSave.Enabled = True
                End If
            End If
        Catch e2 As Exception
            MsgBox(e2.Message, vbExclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' FocusedRowHandle is used as the index into Vendor1099s, so grid row handles must line up
    ''' with list positions.
    ''' </summary>
    Private Sub tsbDelete1099Item_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete1099Item.ItemClick
        If bReadOnly Then Exit Sub
        If gv1099.GetSelectedRows.Count > 0 Then
            Dim v10 = curVendor.Vendor1099s(gv1099.FocusedRowHandle)
            Dim ErrString = ""


            If MsgBox("Are you sure that you wish to delete this 1099 entry?",
                      vbQuestion + vbYesNo, "Confirm") = vbYes Then

                ' Unlike add and edit, delete is written straight away. IsDeleted is reset on
                ' failure so the entry stays usable in the list, and it is removed from the list
                ' only after a successful save.
                v10.IsDeleted = True

                If Not v10.Save(ErrString) Then
                    v10.IsDeleted = False
                    MsgBox(ErrString, vbExclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                Else
                    curVendor.Vendor1099s.Remove(v10)
                    gv1099.RefreshData()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Edits the focused entry in place and marks the form Edited from Idle. Reassigning v10
    ''' changes only the local variable, so the list shows the edit only through the object the form
    ''' worked on.
    ''' </summary>
    Private Sub tsbEdit1099Item_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit1099Item.ItemClick
        If bReadOnly Then Exit Sub
        If gv1099.GetSelectedRows.Count > 0 Then
            Dim v10 = curVendor.Vendor1099s(gv1099.FocusedRowHandle)
            Dim frm As New frm1099Info(v10)

            If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                v10 = frm.V10
                gv1099.RefreshData()
                If State = Enums.FormStates.Idle Then
                    State = Enums.FormStates.Edited
                    btnSave.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Negative row handles are not data rows, so edit and delete are enabled only on a real row.
    ''' In read-only mode the buttons are left as they are.
    ''' </summary>
    Private Sub gv1099_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gv1099.FocusedRowChanged
        If bReadOnly Then Exit Sub
        tsbEdit1099Item.Enabled = e.FocusedRowHandle >= 0
        tsbDelete1099Item.Enabled = e.FocusedRowHandle >= 0
    End Sub

#End Region


#Region "Star Rating"

    Private Sub PaintStars(ByRef e As PaintEventArgs, ByVal line As Integer, ByVal rating As Decimal)
        Dim SzPerc As Integer = 16
        Dim Spacing As Integer = 3
        For i = 1 To 5
            If rating >= i Then
                PaintStar(e, 59 + ((i - 1) * (SzPerc + Spacing)), 22 + (line * 26), SzPerc, StarColor)
            ElseIf rating < i And rating > i - 1 Then
                PaintHalfStar(e, 59 + ((i - 1) * (SzPerc + Spacing)), 22 + (line * 26), SzPerc, StarColor)
            Else
                PaintStar(e, 59 + ((i - 1) * (SzPerc + Spacing)), 22 + (line * 26), SzPerc, Color.White)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The star outline is ten points on a 100 × 100 grid scaled by sz / 100. With sz 16, fact is
    ''' 0.16, so the right arm (100, 38) becomes (16, 6) before the X/Y offset. The star is filled
    ''' first and then outlined in black so the border stays on top.
    ''' </summary>
    Private Sub PaintStar(ByRef e As PaintEventArgs, ByVal X As Integer, ByVal Y As Integer, ByVal sz As Integer, ByVal clr As Color)

        Dim fact As Decimal = CDec(sz / 100)

        Dim starPoints() As Point = New Point() {
             New Point(CInt(50 * fact) + X, CInt(0 * fact) + Y),
             New Point(CInt(66 * fact) + X, CInt(32 * fact) + Y),
             New Point(CInt(100 * fact) + X, CInt(38 * fact) + Y),
             New Point(CInt(77 * fact) + X, CInt(63 * fact) + Y),
             New Point(CInt(80 * fact) + X, CInt(100 * fact) + Y),
             New Point(CInt(50 * fact) + X, CInt(84 * fact) + Y),
             New Point(CInt(20 * fact) + X, CInt(100 * fact) + Y),
             New Point(CInt(23 * fact) + X, CInt(63 * fact) + Y),
             New Point(CInt(0 * fact) + X, CInt(38 * fact) + Y),
             New Point(CInt(34 * fact) + X, CInt(32 * fact) + Y)
        }

        Using starBrush As New SolidBrush(clr)
            e.Graphics.FillPolygon(starBrush, starPoints)
        End Using
        e.Graphics.DrawPolygon(Pens.Black, starPoints)
    End Sub

    ''' <summary>
    ''' Paints the right half white, then the left half in colour, then the full border over both.
    ''' The coloured half runs from the top tip down the centre line to the bottom notch (84) and
    ''' round the left side, shifted 1 px right at the centre so it does not cover the border.
    ''' </summary>
    Private Sub PaintHalfStar(ByRef e As PaintEventArgs, ByVal X As Integer, ByVal Y As Integer, ByVal sz As Integer, ByVal clr As Color)
        Dim fact As Decimal = CDec(sz / 100)
        Dim starPointsBorder() As Point = New Point() {
             New Point(CInt(50 * fact) + X, CInt(0 * fact) + Y),
             New Point(CInt(66 * fact) + X, CInt(32 * fact) + Y),
             New Point(CInt(100 * fact) + X, CInt(38 * fact) + Y),
             New Point(CInt(77 * fact) + X, CInt(63 * fact) + Y),
             New Point(CInt(80 * fact) + X, CInt(100 * fact) + Y),
             New Point(CInt(50 * fact) + X, CInt(84 * fact) + Y),
             New Point(CInt(20 * fact) + X, CInt(100 * fact) + Y),
             New Point(CInt(23 * fact) + X, CInt(63 * fact) + Y),
             New Point(CInt(0 * fact) + X, CInt(38 * fact) + Y),
             New Point(CInt(34 * fact) + X, CInt(32 * fact) + Y)
           }
        Dim starPointsColor() As Point = New Point() {
             New Point(CInt(50 * fact) + X + 1, CInt(0 * fact) + Y),
             New Point(CInt(50 * fact) + X + 1, CInt(84 * fact) + Y),
             New Point(CInt(20 * fact) + X, CInt(100 * fact) + Y),
             New Point(CInt(23 * fact) + X, CInt(63 * fact) + Y),
             New Point(CInt(0 * fact) + X, CInt(38 * fact) + Y),
             New Point(CInt(34 * fact) + X, CInt(32 * fact) + Y)
           }
        Dim starPointsWhite() As Point = New Point() {
             New Point(CInt(50 * fact) + X, CInt(0 * fact) + Y),
             New Point(CInt(66 * fact) + X, CInt(32 * fact) + Y),
             New Point(CInt(100 * fact) + X, CInt(38 * fact) + Y),
             New Point(CInt(77 * fact) + X, CInt(63 * fact) + Y),
             New Point(CInt(80 * fact) + X, CInt(100 * fact) + Y),
             New Point(CInt(50 * fact) + X, CInt(84 * fact) + Y)
           }
        Using whiteBrush As New SolidBrush(Color.White)
            e.Graphics.FillPolygon(whiteBrush, starPointsWhite)
        End Using
        Using colorBrush As New SolidBrush(clr)
            e.Graphics.FillPolygon(colorBrush, starPointsColor)
        End Using
        e.Graphics.DrawPolygon(Pens.Black, starPointsBorder)
    End Sub

    ''' <summary>
    ''' Right-click opens the colour dialog preset to the current star colour. On OK the colour is
    ''' saved and the rating panel repainted with it.
    ''' </summary>
    Private Sub Label22_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Label22.MouseClick
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            cd1.Color = StarColor
            If cd1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                StarColor = cd1.Color
                SaveStarConfig()
                pnlRating.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Accepts the file only if it is exactly 4 bytes, the single ARGB Int32 that SaveStarConfig
    ''' writes. A missing file or any other length falls back to blue.
    ''' </summary>
    Private Sub LoadStarConfig()
        If IO.File.Exists(gUserSettingsPath & "starconfig.bin") Then
            Dim fStr As New FileStream(gUserSettingsPath & "starconfig.bin", FileMode.Open)
            Dim br As New BinaryReader(fStr)
            If fStr.Length = 4 Then
                StarColor = Color.FromArgb(br.ReadInt32())
            Else
                StarColor = Color.Blue
            End If
            fStr.Close()
        Else
            StarColor = Color.Blue
        End If
        Me.Refresh()
    End Sub

    Private Sub SaveStarConfig()
        ' FileMode.Create replaces any earlier file, so it always holds just the one 4-byte
        ' colour.
        Dim fStr As New FileStream(gUserSettingsPath & "starconfig.bin", FileMode.Create)
        Dim bw As New BinaryWriter(fStr)
        bw.Write(StarColor.ToArgb())
        bw.Flush()
        fStr.Close()
    End Sub
#End Region

    Private Sub cboInvoiceDateRange_EditValueChanged(sender As Object, e As System.EventArgs) Handles cboInvoiceDateRange.EditValueChanged
        ' Ignores range changes made while the control is loading, so only user changes trigger a
        ' reload.
        If bIsLoading Then Exit Sub
        LoadInvoices()
    End Sub

    Private Sub tsbReloadInvoices_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbReloadInvoices.ItemClick
        If curVendor IsNot Nothing Then
            ' Empties curVendor.Invoices first so LoadInvoices starts from an empty list.
            curVendor.Invoices.Clear()
            LoadInvoices()
        End If
    End Sub

    Private Sub tsbPrintInvoiceList_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPrintInvoiceList.ItemClick

        ' Title is the company name, plus " - Location" when a location is set.
        Dim frmPrintInvoiceList As New frmSelectInvoicesOptions(curVendor.VendorID, Enums.ObjectTypes.Vendor, curVendor.CompanyName & IIf(curVendor.Location <> "", " - " & curVendor.Location, ""))
        frmPrintInvoiceList.ShowDialog()

    End Sub

    Private Sub uDocs_DisplayNote(NoteID As Integer, srcType As Enums.NoteTypes) Handles uDocs.DisplayNote

        ' If the vendor has notes but the notes grid has not been filled yet, the notes are loaded
        ' first so the note can be selected.
        If curVendor.Notes.Count <> 0 And uNotes.RowCount = 0 Then LoadNotes(0)
        uNotes.SelectNote(NoteID)

    End Sub

    ''' <summary>
    ''' A document that needs saving triggers the full vendor save through the Save button.
    ''' </summary>
    Private Sub uDocs_ForceSave(ByRef doc As CommonClasses.Document) Handles uDocs.ForceSave
        btnSave.PerformClick()
    End Sub

    ''' <summary>
    ''' Adding and editing a document leave the form Modified (Edit, Edited), deleting one Deleted,
    ''' while all enable Save.
    ''' </summary>
    Private Sub uDocs_DocumentAdded(ByRef doc As Document) Handles uDocs.DocumentAdded
        btnSave.Enabled = True
        State = Enums.FormStates.Edit
    End Sub

    Private Sub uDocs_DocumentDeleted(ByRef doc As Document) Handles uDocs.DocumentDeleted
        btnSave.Enabled = True
        State = Enums.FormStates.Delete
    End Sub

    Private Sub uDocs_DocumentEdited(ByRef doc As Document) Handles uDocs.DocumentEdited
        btnSave.Enabled = True
        State = Enums.FormStates.Edited
    End Sub

    ''' <summary>
    ''' Sorts by the trimmed, lower-cased header text. If no comparison finishes, e.Handled stays
    ''' False and the grid falls back to its own comparison, including when the outer Catch sets
    ''' SortResult to 0.
    ''' </summary>
    Private Sub dgInvoices_SortCompare(sender As Object, e As System.Windows.Forms.DataGridViewSortCompareEventArgs)

        Try
            Select Case e.Column.HeaderText.Trim.ToLower
                Case "due"
                    e.SortResult = Date.Compare(CDate(e.CellValue1), CDate(e.CellValue2))
                    e.Handled = True
                    Exit Select
                Case "invoice date"
                    e.SortResult = Date.Compare(CDate(e.CellValue1), CDate(e.CellValue2))
                    e.Handled = True
                    Exit Select
                Case "paid date"
                    Try
                        ' Only the text before the first space is compared as a date, so anything
                        ' after the date is ignored. A parse failure is swallowed here, leaving
                        ' Handled unset.
                        Dim aryCell1 As String() = e.CellValue1.ToString.Split(" "c)
                        Dim aryCell2 As String() = e.CellValue2.ToString.Split(" "c)
                        e.SortResult = Date.Compare(CDate(aryCell1(0)), CDate(aryCell2(0)))
                        e.Handled = True
                        Exit Select
                    Catch ex As Exception
                        'do nothing
                    End Try

                Case "amount"
                    Dim Cell1 As Decimal = 0
                    Dim Cell2 As Decimal = 0
                    ' Accounting-style text is converted before parsing. For example,
                    ' "($1,250.00)" becomes "-1,250.00", which Decimal.Parse reads as -1250, so a
                    ' bracketed amount sorts below a positive one.
                    Cell1 = Decimal.Parse(e.CellValue1.replace("$", "").replace("(", "-").replace(")", ""))
                    Cell2 = Decimal.Parse(e.CellValue2.replace("$", "").replace("(", "-").replace(")", ""))
                    If Cell1 > Cell2 Then
                        e.SortResult = 1
                    ElseIf Cell1 < Cell2 Then
                        e.SortResult = -1
                    Else : e.SortResult = 0
                    End If

                    e.Handled = True
                    Exit Select
                Case Else
                    e.SortResult = String.Compare(e.CellValue1, e.CellValue2)
                    e.Handled = True
            End Select
        Catch ex As Exception
            e.SortResult = 0
        End Try

    End Sub


End Class
