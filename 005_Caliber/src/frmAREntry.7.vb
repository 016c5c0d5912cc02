' Builds the accounts-receivable entry dialog's printed confirmation and handles its entry
' workflow: posting-code selection, the collapsible payment-application grid and the save and
' cancel buttons. PrintOutConfirmation draws one transaction onto a Graphics surface, and the
' print handlers copy the mDocBMP bitmap onto a single zero-margin page. Picking a posting code
' switches the form between charge and payment modes, fills in defaults and calls
' SetPaymentApplications. The amount box and the manual/auto radios also call
' SetPaymentApplications. The form height alternates between shortHeight and tallHeight, which the
' Load handler sets first. The Show/Hide Details button text acts as the flag that tells whether
' the grid is open.
Imports DevExpress.Utils.Paint
Imports System.Data.SqlClient
Imports Common_Objects
Imports System.Runtime.Remoting.Contexts
Imports DevExpress.XtraEditors
Imports CaliberData
Imports BelteLin
Imports System.Windows.Forms.AxHost
Imports DataCore
Imports SharedObjects
Imports System.ComponentModel
Imports System.Data.SqlTypes

Partial Public Class frmAREntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declares"

#End Region

    ''' <summary>
    ''' Draws the confirmation for art onto g in three parts: client, unit and owner details down
    ''' the left side; account number and posting date right-aligned at x = 2400; and a one-row
    ''' table of type, code, optional reference, description and amount below them. Returns False
    ''' with the exception text in erMsg if any step throws, and True otherwise; the fonts and brush
    ''' are disposed of in either case.
    ''' </summary>
    Private Function PrintOutConfirmation(ByVal art As Common_Objects.ARTransaction,
                                      ByRef g As Graphics,
                                      ByRef erMsg As String) As Boolean

        Dim cy As Integer
        Dim PrintFont As Font = Nothing
        Dim headerfont As Font = Nothing
        Dim blackBrush As SolidBrush = Nothing
        Try
            Dim lBottomMostLine As Integer = 0
            Dim rect As Rectangle
            Dim fColor As Color = Color.White 'color
            PrintFont = New Font("Arial", 10.25, FontStyle.Regular)
            headerfont = New Font("Arial", 10.25, FontStyle.Regular)

            Dim lCurrColumnX As Integer
            Dim lCurrColumnY As Integer
            Dim txtPostingDate As String = dtpPostingDate.Value.ToShortDateString
            rect = New Rectangle(10, 10, 730, 380)

            blackBrush = New SolidBrush(Color.Black)

            Dim PrimaryContactName As String = ""
            ' Loads the primary contact on demand. The name precedence that follows is
            ' DisplayName, then Entity, then first plus last name.
            If mCurUnitAccount.PrimaryContact Is Nothing Then
                mCurUnitAccount.LoadPrimaryContact(erMsg)
            End If
            PrimaryContactName = mCurUnitAccount.PrimaryContact.FirstName1 & " " & mCurUnitAccount.PrimaryContact.LastName1
            If (mCurUnitAccount.PrimaryContact.Entity <> "") Then
                PrimaryContactName = mCurUnitAccount.PrimaryContact.Entity
            End If

            Dim sLocationAddress As String = ""
            Dim sLocationAddress2 As String = ""
            Dim sLocationCityStateZip As String = ""

            Dim sAddress1 As String = ""
            Dim sAddress2 As String = ""
            Dim sCityStateZip As String = ""

            If mCurUnitAccount.Unit IsNot Nothing Then
                With mCurUnitAccount.Unit
                    If (.Address1 <> "") Then sLocationAddress = .Address1
                    If (.Address2 <> "") Then sLocationAddress2 = .Address2
                    If (.City <> "") Then sLocationCityStateZip = .City
                    ' The parts are joined only when non-empty, e.g. City "Springfield", State
                    ' "IL", Zip "62701" gives "Springfield, IL  62701", and a missing city gives
                    ' "IL  62701".
                    If (.State <> "") Then sLocationCityStateZip = sLocationCityStateZip & IIf(sLocationCityStateZip <> "", ", " & .State, .State)
                    If (.Zip <> "") Then sLocationCityStateZip = sLocationCityStateZip & IIf(sLocationCityStateZip <> "", "  " & .Zip, .Zip)
                End With
            End If

            If mCurUnitAccount.PrimaryContact IsNot Nothing Then
                With mCurUnitAccount.PrimaryContact
                    If (.DisplayName <> "") Then PrimaryContactName = .DisplayName
                    ' Appends the contact's unit number as " #12" to the first address line when
                    ' one is set.
                    If (.Address1 <> "") Then sAddress1 = .Address1 & IIf(.UnitNumber = "", "", " #" & .UnitNumber)
                    If (.Address2 <> "") Then sAddress2 = .Address2
                    If (.City <> "") Then sCityStateZip = .City
                    If (.State <> "") Then sCityStateZip = sCityStateZip & IIf(sCityStateZip <> "", ", " & .State, .State)
                    If (.ZipCode <> "") Then sCityStateZip = sCityStateZip & IIf(sCityStateZip <> "", "  " & .ZipCode, .ZipCode)
                End With
            End If

            Dim nLeftMargin As Integer = 75
            Dim nRightMargin As Integer = 2400
            cy = 14
            ' The line height comes from the form's own Font, not PrintFont, plus 2 units of
            ' spacing. Because cy is an Integer, each addition of this Single height is rounded.
            Dim charHeight As SizeF = g.MeasureString("XXOOYY", Font)
            charHeight.Height = charHeight.Height + 2

            Dim ClientName As String = ""


            ClientName = DirectCast(Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, mCurUnitAccount.ClientID), Common_Objects.Client).LegalName
            g.DrawString("Client: " & ClientName, headerfont, blackBrush, nLeftMargin, cy)
            cy = cy + charHeight.Height
            cy = cy + charHeight.Height

            ' Unit and Primary Contact Info
            g.DrawString("Unit Information:", headerfont, blackBrush,
                         nLeftMargin, cy)
            cy = cy + charHeight.Height
            g.DrawString("Lot Number: " & mCurUnitAccount.Unit.LotNumber, PrintFont, blackBrush, nLeftMargin, cy)
            cy = cy + charHeight.Height
            g.DrawString("Unit Number: " & mCurUnitAccount.Unit.UnitNumber, PrintFont, blackBrush, nLeftMargin, cy)
            cy = cy + charHeight.Height
            If (sLocationAddress <> "") Then
                g.DrawString(sLocationAddress, PrintFont, blackBrush, nLeftMargin, cy)
                cy = cy + charHeight.Height
            End If
            If (sLocationAddress2 <> "") Then
                g.DrawString(sLocationAddress2, PrintFont, blackBrush, nLeftMargin, cy)
                cy = cy + charHeight.Height
            End If
            If (sLocationCityStateZip <> "") Then
                g.DrawString(sLocationCityStateZip, PrintFont, blackBrush, nLeftMargin, cy)
                cy = cy + charHeight.Height
            End If
            ' Remembers how far down the left column went, so the transaction table can start
            ' below it.
            lBottomMostLine = Math.Max(cy, lBottomMostLine)
            cy = cy + charHeight.Height
            g.DrawString("Owner Information:", headerfont, blackBrush, nLeftMargin, cy)
            cy = cy + charHeight.Height
            If (PrimaryContactName <> "") Then
                g.DrawString(PrimaryContactName, PrintFont, blackBrush,
                             nLeftMargin, cy)
                cy = cy + charHeight.Height
            End If
            If (sAddress1 <> "") Then
                g.DrawString(sAddress1, PrintFont, blackBrush, nLeftMargin, cy)
                cy = cy + charHeight.Height
            End If
            If (sAddress2 <> "") Then
                g.DrawString(sAddress2, PrintFont, blackBrush, nLeftMargin, cy)
                cy = cy + charHeight.Height
            End If
            If (sCityStateZip <> "") Then
                g.DrawString(sCityStateZip, PrintFont, blackBrush, nLeftMargin, cy)
                cy = cy + charHeight.Height
            End If
            lBottomMostLine = Math.Max(cy, lBottomMostLine)

            ' Restarts at the top for the right-hand column. Two line advances put the account
            ' number level with the "Unit Information:" heading.
            cy = 14

            'Account Info
            cy = cy + charHeight.Height
            cy = cy + charHeight.Height
            Dim nColWidth As Integer = 0

            ' Each label/value pair needs label width minus 4 plus value width, and the pair is
            ' placed so that it ends 4 units before 2400. For example, a 120-wide label and an
            ' 80-wide value give 2400 - (116 + 80) - 4 = 2200. Taking the minimum over both pairs
            ' makes both labels start at the same x.
            nColWidth = g.MeasureString("Account Number:  ", headerfont).Width - 4
            nRightMargin = Math.Min(CInt(2400 - (nColWidth + g.MeasureString(mCurUnitAccount.AccountNumber, PrintFont).Width) - 4), nRightMargin)
            nColWidth = g.MeasureString("Posting Date: ", headerfont).Width - 4
            nRightMargin = Math.Min(CInt(2400 - (nColWidth + g.MeasureString(art.PostingDate.ToShortDateString, PrintFont).Width) - 4), nRightMargin)

            g.DrawString("Account Number:  ", headerfont, blackBrush, nRightMargin, cy)
            g.DrawString(mCurUnitAccount.AccountNumber, PrintFont, blackBrush,
                         2400 - g.MeasureString(mCurUnitAccount.AccountNumber, PrintFont).Width - 4, cy)
            cy = cy + charHeight.Height

            g.DrawString("Posting Date: ", headerfont, blackBrush, nRightMargin, cy)
            g.DrawString(art.PostingDate.ToShortDateString, PrintFont, blackBrush,
                         2400 - g.MeasureString(art.PostingDate.ToShortDateString, PrintFont).Width - 4, cy)
            cy = cy + charHeight.Height

            ' Posting-code types other than Charge or Payment leave the Type cell blank.
            Dim sType As String = ""
            If art.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Charge Then
                sType = "CHARGE"
            ElseIf art.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Payment Then
                sType = "PAYMENT"
            End If
            ' The table begins two lines below the bottom of the left column only. The right
            ' column's height is not considered.
            cy = lBottomMostLine + (charHeight.Height * 2)

            lCurrColumnX = nLeftMargin

            g.DrawString("Type", headerfont, blackBrush, lCurrColumnX, cy)
            ' The Type column advances by the width of the value text (e.g. "PAYMENT"), not the
            ' heading, plus 8 units of gap.
            lCurrColumnX = lCurrColumnX + (g.MeasureString(sType, headerfont).Width + 8)


            g.DrawString("Posting Code", headerfont, blackBrush, lCurrColumnX, cy)
            lCurrColumnX = lCurrColumnX +
                    Math.Max(g.MeasureString(art.PostingCode.PostingCode, headerfont).Width,
                                      g.MeasureString("Posting Code", headerfont).Width) + 8

            ' The Ref# column is emitted only when a reference exists. The same test and the same
            ' width formula are used for the data row, so the headings and values stay aligned.
            If art.RefNumber <> "" Then
                g.DrawString("Ref#", headerfont, blackBrush, lCurrColumnX, cy)
                lCurrColumnX = lCurrColumnX +
                               Math.Max(g.MeasureString(art.RefNumber, headerfont).Width,
                                                 g.MeasureString("Ref#", headerfont).Width) + 8
            End If


            g.DrawString("Description", headerfont, blackBrush, lCurrColumnX, cy)

            g.DrawString("Amount", headerfont, blackBrush,
                2400 - g.MeasureString("Amount", headerfont).Width - 4, cy)
            ' Draws the rule under the headings across the full width, from the left margin to
            ' 2400.
            cy = cy + (charHeight.Height + 2)
            g.DrawLine(Pens.Black, 75, cy, 2400, cy)
            cy = cy + 4
            lCurrColumnX = nLeftMargin

            g.DrawString(sType, PrintFont, blackBrush, lCurrColumnX, cy)
            lCurrColumnX = lCurrColumnX + g.MeasureString(sType, headerfont).Width + 8

            g.DrawString(art.PostingCode.PostingCode, PrintFont, blackBrush, lCurrColumnX, cy)
            lCurrColumnX = lCurrColumnX +
                    Math.Max(g.MeasureString(art.PostingCode.PostingCode, headerfont).Width,
                                      g.MeasureString("Posting Code", headerfont).Width) + 8

            If art.RefNumber <> "" Then
                g.DrawString(art.RefNumber, PrintFont, blackBrush, lCurrColumnX, cy)
                lCurrColumnX = lCurrColumnX +
                               Math.Max(g.MeasureString(art.RefNumber, headerfont).Width,
                                                 g.MeasureString("Ref#", headerfont).Width) + 8
            End If

            ' The description box spans from the current column to just left of the amount, which
            ' is measured in the header font with a further 24 units of clearance. It is eight
            ' lines tall, so DrawString wraps long descriptions inside it.
            Dim rF As New RectangleF(lCurrColumnX, cy, 2400 - g.MeasureString(Functions.FormatCurrency(art.Amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), headerfont).Width - 2 - lCurrColumnX - 22, charHeight.Height * 8)

            g.DrawString(art.Description, PrintFont, blackBrush, rF)


            ' The amount is right-aligned 2 units before 2400, using its width in the print font.
            g.DrawString(Functions.FormatCurrency(art.Amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), PrintFont, blackBrush,
                         2400 - g.MeasureString(Functions.FormatCurrency(art.Amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"), PrintFont).Width - 2, cy)

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        Finally
            If PrintFont IsNot Nothing Then PrintFont.Dispose()
            If headerfont IsNot Nothing Then headerfont.Dispose()
            If blackBrush IsNot Nothing Then blackBrush.Dispose()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Prints the prebuilt bitmap as a single page. HasMorePages is never set, so printing stops
    ''' after this page.
    ''' </summary>
    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        mCurPageNumber = 1
        e.Graphics.DrawImage(mDocBMP, 0, 0)
    End Sub

    ''' <summary>
    ''' Zero margins put the bitmap's origin at the page's corner.
    ''' </summary>
    Private Sub doc_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs)
        e.PageSettings.Margins = New Printing.Margins(0, 0, 0, 0)
    End Sub

    Private Sub EnableNotation(bVisible As Boolean)
        lblNotation.Visible = bVisible
        txtNotation.Visible = bVisible
    End Sub

    Private Sub bwLoadOpenCharges_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadOpenCharges.DoWork
        LoadOpenCharges_THREADED()
    End Sub

    Private Sub bwLoadTransactions_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoadTransactions.DoWork
        LoadCurrentTransaction_THREADED()
    End Sub

    ''' <summary>
    ''' Closes the status window once the transaction load has finished.
    ''' </summary>
    Private Sub bwLoadTransactions_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoadTransactions.RunWorkerCompleted
        fSTatus.Close()
    End Sub

    ''' <summary>
    ''' For an existing payment, opens the details grid at height 434 and remembers 265 as the
    ''' collapsed height. Otherwise it starts collapsed at 220 (new) or 265 (existing), with 390 or
    ''' 434 kept for expansion. btnShowDetails_Click switches between these two heights.
    ''' </summary>
    Private Sub frmAREntry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If mCurTrans IsNot Nothing Then
            mCurACHDefID = mCurTrans.ACHDefinitionID

            If mCurTrans.PostingCode IsNot Nothing Then

                If Not bIsNew And mCurTrans.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Payment Then
                    btnShowDetails.Text = " Hide Details"
                    lblApplicationOfPayment.Visible = True
                    dgMain.Visible = True
                    If bIsNew Then
                        Me.Height = 390
                        shortHeight = 220
                    Else
                        Me.Height = 434
                        shortHeight = 265
                    End If
                    tallHeight = Me.Height

                    ' The unapply-all button appears only on saved transactions, and only for
                    ' users whose role grants that property.
                    If Not bIsNew And SharedObjects.Globals.gUsr.CheckRoleProperty("Clear All Applications On a Transaction", True) Then
                        btnUnapplyAll.Visible = True
                    End If
                Else
                    btnShowDetails.Text = " Show Details"
                    lblApplicationOfPayment.Visible = False
                    dgMain.Visible = False
                    If bIsNew Then
                        Me.Height = 220
                        tallHeight = 390
                    Else
                        Me.Height = 265
                        tallHeight = 434
                    End If
                    shortHeight = Me.Height
                End If
            End If
        End If

        ' Date, posting code and amount stay fixed once a transaction exists.
        If Not bIsNew Then
            dtpPostingDate.Enabled = False
            cboPostingCodes.Enabled = False
            txtAmount.ReadOnly = True
        End If
        ' Right-aligns the headers of grid columns 3 to 5. The grid must already contain at least
        ' six columns.
        dgMain.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgMain.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        dgMain.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
    End Sub


    ''' <summary>
    ''' After a successful save the form is cleared for another entry. mbTransactionsAdded makes a
    ''' later Cancel still return OK. An empty failure reason shows no message.
    ''' </summary>
    Private Sub btnSaveNew_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveNew.Click
        Dim sReason As String = ""
        If SaveAfterClick(sReason) Then
            ClearForm()
            mCurTrans = New Common_Objects.ARTransaction
            mbTransactionsAdded = True
        Else
            If Not sReason = "" Then
                MsgBox(sReason, vbExclamation, AlmeVo.Globals.gBrandName)
            End If
        End If

    End Sub

    Private Sub btnSaveExit_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveExit.Click
        Dim sReason As String = ""
        If SaveAfterClick(sReason) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            If Not sReason = "" Then
                MsgBox(sReason, vbExclamation, AlmeVo.Globals.gBrandName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns OK if any entry was saved through Save &amp; New, even though the current entry is
    ''' abandoned.
    ''' </summary>
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        If mbTransactionsAdded Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub


    ''' <summary>
    ''' Runs only the Tab-specific part when the preceding key was a plain Tab, as flagged by
    ''' PreviewKeyDown. If the typed text matches a payment code in the list, it fills in payment
    ''' defaults. In both cases focus then goes to the reference box.
    ''' </summary>
    Private Sub cboPostingCodes_LostFocus(sender As Object, e As EventArgs) Handles cboPostingCodes.LostFocus
        ' This will "Tab" to the Reference text box if the user is in the posting code box. 
        If TabRegistered Then
            Dim bFoundSelectedCharge As Boolean = False
            For i As Integer = 0 To cboPostingCodes.Properties.Items.Count - 1
                ' Just in case they pick an actual payment charge code from the dropdown, default the payment type and put them in the Ref# box
                If cboPostingCodes.Text = CType(cboPostingCodes.Properties.Items(i), CaliberData.PostingCode).PostingCode And CType(cboPostingCodes.Properties.Items(i), CaliberData.PostingCode).Type = AlmeVo.Enums.PostingCodeTypes.Payment Then bFoundSelectedCharge = True : Exit For
            Next
            If bFoundSelectedCharge Then
                If cboPaymentType.SelectedItem Is Nothing Then
                    For Each lItm As Common_Objects.ListItem In cboPaymentType.Properties.Items
                        ' The payment type whose Value is 1 is the default. It is set only when
                        ' the user has chosen none.
                        If CInt(lItm.Value) = 1 Then
                            cboPaymentType.SelectedItem = lItm
                            Exit For
                        End If
                    Next
                End If
                If cmbCostCenter.Enabled Then
                    If cmbCostCenter.SelectedItem Is Nothing AndAlso cmbCostCenter.Properties.Items.Count > 0 Then cmbCostCenter.SelectedIndex = 0
                End If
                txtRefNumber.Focus()
            Else
                txtRefNumber.Focus()
            End If
        End If

        ' Applies the same payment defaults whenever the selected item is a payment code, whether
        ' or not Tab was used.
        If cboPostingCodes.SelectedItem IsNot Nothing Then
            If TypeOf cboPostingCodes.SelectedItem Is CaliberData.PostingCode Then
                If CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode).Type = AlmeVo.Enums.PostingCodeTypes.Payment Then

                    If cboPaymentType.SelectedItem Is Nothing Then
                        For Each lItm As Common_Objects.ListItem In cboPaymentType.Properties.Items
                            If CInt(lItm.Value) = 1 Then
                                cboPaymentType.SelectedItem = lItm
                                Exit For
                            End If
                        Next
                    End If
                    If cmbCostCenter.Enabled Then
                        If cmbCostCenter.SelectedItem Is Nothing AndAlso cmbCostCenter.Properties.Items.Count > 0 Then cmbCostCenter.SelectedIndex = 0
                    End If
                End If
            End If

        End If

        ' Clears the flag so that a later loss of focus by mouse does not redirect focus.
        TabRegistered = False
    End Sub

    Private Sub cboPostingCodes_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles cboPostingCodes.PreviewKeyDown
        ' KeyData includes the modifier keys, so Shift+Tab or Ctrl+Tab leave the flag False.
        TabRegistered = e.KeyData = Keys.Tab AndAlso e.Modifiers = Keys.None
    End Sub


    ''' <summary>
    ''' Switches the form between charge and payment modes for the newly chosen code.
    ''' </summary>
    Private Sub cboPostingCodes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPostingCodes.SelectedIndexChanged
        Try
            If cmbCostCenter.Properties.Items.Count > 0 Then
                ' Rental accounts are fixed to the first cost center. Other accounts can change
                ' the cost center only while the transaction is new.
                If mRentalUnitAccount Then
                    cmbCostCenter.SelectedIndex = 0
                    cmbCostCenter.Enabled = False
                Else
                    cmbCostCenter.Enabled = bIsNew
                End If
            End If
            If cboPostingCodes.SelectedItem IsNot Nothing Then
                Dim bPayment As Boolean = CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode).Type = AlmeVo.Enums.PostingCodeTypes.Payment
                cboPaymentType.Enabled = bPayment
                rAuto.Enabled = bPayment
                rManual.Enabled = bPayment
                btnShowDetails.Enabled = bPayment
                ' Choosing a charge while the grid is open collapses it. The current height is
                ' saved as tallHeight so that reopening restores it.
                If Not (bPayment) And btnShowDetails.Text = " Hide Details" Then
                    btnShowDetails.Text = " Show Details"
                    btnShowDetails.ImageIndex = 5
                    lblApplicationOfPayment.Visible = False
                    dgMain.Visible = False
                    tallHeight = Me.Height
                    Me.Height = 200
                    shortHeight = Me.Height
                End If
                ' Open charges are loaded in the background only the first time a payment code is
                ' chosen, while the grid is still empty.
                If bPayment And dgMain.Rows.Count = 0 Then
                    RunLoadOpenChargesThread()
                End If

                Dim bFound = False
                ' The description is replaced only when it is empty or still equals some code's
                ' default text (its line-item description, or the code itself when that is blank).
                ' Anything the user typed is kept.
                If txtDescription.Text = "" Then bFound = True
                For Each postingC As CaliberData.PostingCode In cboPostingCodes.Properties.Items
                    If postingC.LineItemDescription <> "" And postingC.LineItemDescription = txtDescription.Text Then
                        bFound = True
                    ElseIf postingC.LineItemDescription = "" And postingC.PostingCode = txtDescription.Text Then
                        bFound = True
                    End If
                Next

                If bFound Then
                    Dim postingCode As CaliberData.PostingCode = GetComboBoxSelectedItem_THREADSAFE(cboPostingCodes)
                    If postingCode IsNot Nothing Then SetTextBoxText_THREADSAFE(txtDescription, CStr(IIf(postingCode.LineItemDescription <> "", postingCode.LineItemDescription, postingCode.PostingCode)))
                End If
                ' If we only have one costcenterid used for this posting code, select it (and disable). Does not appply to Rentals always disabling the combo
                If Not mRentalUnitAccount Then

                    Dim postingCode As CaliberData.PostingCode = CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode)
                    ' Clears the cost center first. If the code defines a cost center above zero
                    ' for this account's group, that center is selected and locked; otherwise the
                    ' combo is left empty.
                    Me.cmbCostCenter.SelectedIndex = -1
                    If postingCode.CostCenterIDByGroup(mCurUnitAccount.GroupID) > 0 And cmbCostCenter.Properties.Items.Count > 0 Then
                        For Each itm As SharedObjects.ComboObj In cmbCostCenter.Properties.Items
                            If itm.ID = postingCode.CostCenterIDByGroup(mCurUnitAccount.GroupID) Then
                                cmbCostCenter.SelectedItem = itm
                                cmbCostCenter.Enabled = False
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
            ' Recalculates the payment applications after every code change, including when
            ' nothing is selected.
            SetPaymentApplications()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' The button's exact text, including its leading space, is the open/closed state. Other
    ''' handlers compare against the same strings.
    ''' </summary>
    Private Sub btnShowDetails_Click(sender As System.Object, e As System.EventArgs) Handles btnShowDetails.Click
        If btnShowDetails.Text = " Show Details" Then
            btnShowDetails.Text = " Hide Details"
            btnShowDetails.ImageIndex = 4
            lblApplicationOfPayment.Visible = True
            dgMain.Visible = True
            Me.Height = tallHeight
        Else
            btnShowDetails.Text = " Show Details"
            btnShowDetails.ImageIndex = 5
            lblApplicationOfPayment.Visible = False
            dgMain.Visible = False
            Me.Height = shortHeight
        End If
    End Sub

    Private Sub rManual_CheckedChanged(sender As Object, e As EventArgs) Handles rManual.CheckedChanged
        ' Applied amounts can be edited only in manual mode. Either radio changing state opens the
        ' grid if it is collapsed.
        Me.colApply.ReadOnly = Not rManual.Checked
        If btnShowDetails.Text = " Show Details" Then btnShowDetails.PerformClick()
        Me.SetPaymentApplications()
    End Sub

    ''' <summary>
    ''' Every keystroke in the amount recalculates how the payment is applied.
    ''' </summary>
    Private Sub txtAmount_TextChanged(sender As Object, e As EventArgs) Handles txtAmount.TextChanged
        Me.SetPaymentApplications()
    End Sub


End Class
