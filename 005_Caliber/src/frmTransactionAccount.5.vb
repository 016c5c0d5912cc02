' Helper routines for the transaction-account form that query the database through Globals.DT by
' building EXEC or UPDATE text with values concatenated in. Two of them find or create a hidden
' mirror posting code that swaps the original's debit and credit GL accounts, labeled as a refund
' (AR) or a credit (AP). Another pair renders the form's current unit account and its
' ARTCollection, plus one pending posting, as an HTML statement wrapped in a Document. The last
' two read a client's AP settings and a unit account's primary contact into ByRef outputs.
Imports System.Drawing.Printing
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraLayout
Imports DevExpress.XtraSpellChecker.Forms
Imports System.IO
Imports System.Linq
Imports Serilog
Imports AlmeVo
Imports CaliberData
Imports Common_Objects
Imports CommonClasses
Imports Delinquency
Imports Telmevia.AP.BLL

Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements ITransactionAccountView

#Region " Member Variables "

#End Region

#Region " Utility Functions "

    ''' <summary>
    ''' Any exception gives False, and erMsg is never checked, so a query that fails without
    ''' throwing also leaves the initial False.
    ''' </summary>
    Private Function IsBankDocumentAvailable(ARTransactionID As Integer, DocType As Enums.LockboxDocumentTypes) As Boolean
        Dim SQL As String = ""
        Dim HasDocument As Boolean = False

        Try
            Dim erMsg As String = ""
            SQL = "EXEC HasBankDocument " & xNullFunctions.iNull(ARTransactionID, 1, True) & ", " & xNullFunctions.iNull(DocType, 1, True)
            ' The scalar result is written straight into HasDocument through the ByRef argument.
            Globals.DT.SelectScalarObject(SQL, HasDocument, "b", erMsg)
        Catch ex As Exception
            Return False
        End Try

        Return HasDocument
    End Function

    ''' <summary>
    ''' Returns True with newPC set to the mirror code for a payment code, creating and saving one
    ''' on first use. Returns False with erMsg set if the lookup, save or any step throws.
    ''' </summary>
    Private Function GetInversePostingCode(OrigPC As PostingCode, ByRef newPC As PostingCode, ByRef erMsg As String) As Boolean
        Try
            Dim ds As New DataSet
            Dim SQL As String = ""
            SQL = "EXEC [GetPostingCodeFromPaymentID] " & OrigPC.ID
            If Not Globals.DT.SelectFill(SQL, "ObversePostingCode", ds, erMsg) Then
                Return False
            End If

            ' No row means no reverse code is linked to this payment code yet, so one is built
            ' from the original.
            If ds.Tables("ObversePostingCode").Rows.Count = 0 Then
                newPC = New PostingCode
                newPC.AutoApplyPayment = True
                newPC.ClientID = OrigPC.ClientID
                newPC.CostCenterID = OrigPC.CostCenterID
                newPC.CostCenterName = OrigPC.CostCenterName
                ' The GL accounts are crossed so the new code posts the opposite entry: an
                ' original debiting account A and crediting B becomes debit B, credit A.
                newPC.CreditGLAcctID = OrigPC.DebitGLAcctID
                newPC.CreditGLAcctName = OrigPC.DebitGLAcctName
                newPC.DebitGLAcctID = OrigPC.CreditGLAcctID
                newPC.DebitGLAcctName = OrigPC.CreditGLAcctName
                ' A description of "Rent" becomes "[REFUND] - Rent", and an empty one becomes just
                ' "[REFUND]".
                newPC.DescriptionOfUse = "[REFUND]" & IIf(OrigPC.DescriptionOfUse = "", "", " - " & OrigPC.DescriptionOfUse)
                newPC.IsACH = False
                newPC.LineItemDescription = OrigPC.LineItemDescription
                newPC.LockboxEligible = False
                newPC.RentsReceivedType = OrigPC.RentsReceivedType
                newPC.RentalMgmtFeeCalculation = OrigPC.RentalMgmtFeeCalculation
                newPC.PostingCode = "[REFUND] - " & OrigPC.PostingCode
                newPC.Type = Enums.PostingCodeTypes.AR
                newPC.SystemHidden = True
                ' PaymentPostingCodeID ties the new code back to the original, and it is saved
                ' with the code in the same Save call.
                newPC.PaymentPostingCodeID = OrigPC.ID
                If Not newPC.Save(Globals.DT, erMsg) Then Return False
            Else
                ' If several rows come back, each replaces newPC, so the last row wins.
                For Each dr As DataRow In ds.Tables("ObversePostingCode").Rows
                    newPC = New PostingCode(dr)
                Next
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Same find-or-create pattern as GetInversePostingCode, but for charge codes. The created code
    ''' is AP type, does not auto-apply payments, and is labeled [CREDIT].
    ''' </summary>
    Private Function GetInversePostingCodeForCredit(OrigPC As PostingCode, ByRef newPC As PostingCode, ByRef erMsg As String) As Boolean
        Try
            Dim ds As New DataSet
            Dim SQL As String = ""
            SQL = "EXEC [GetPostingCodeFromChargeID] " & OrigPC.ID
            If Not Globals.DT.SelectFill(SQL, "ObversePostingCode", ds, erMsg) Then
                Return False
            End If

            If ds.Tables("ObversePostingCode").Rows.Count = 0 Then
                newPC = New PostingCode
                newPC.AutoApplyPayment = False
                newPC.ClientID = OrigPC.ClientID
                newPC.CostCenterID = OrigPC.CostCenterID
                newPC.CostCenterName = OrigPC.CostCenterName
                newPC.CreditGLAcctID = OrigPC.DebitGLAcctID
                newPC.CreditGLAcctName = OrigPC.DebitGLAcctName
                newPC.DebitGLAcctID = OrigPC.CreditGLAcctID
                newPC.DebitGLAcctName = OrigPC.CreditGLAcctName
                newPC.DescriptionOfUse = "[CREDIT]" & IIf(OrigPC.DescriptionOfUse = "", "", " - " & OrigPC.DescriptionOfUse)
                newPC.IsACH = False
                newPC.LineItemDescription = OrigPC.LineItemDescription
                newPC.LockboxEligible = False
                newPC.RentsReceivedType = OrigPC.RentsReceivedType
                newPC.RentalMgmtFeeCalculation = OrigPC.RentalMgmtFeeCalculation
                newPC.PostingCode = "[CREDIT] - " & OrigPC.PostingCode
                newPC.Type = Enums.PostingCodeTypes.AP
                newPC.SystemHidden = True
                If Not newPC.Save(Globals.DT, erMsg) Then Return False

                ' The link to the original charge is written by a separate UPDATE using the ID
                ' newPC holds after Save. If this UPDATE fails, the function returns False even
                ' though the new code is already saved.
                SQL = "UPDATE PostingCodes SET ChargePostingCodeID = " & OrigPC.ID & " WHERE PostingCodeID = " & xNullFunctions.iNull(newPC.ID, 1, True)
                If Not Globals.DT.ExecuteSQL(SQL, erMsg, Nothing) Then Return False
            Else
                For Each dr As DataRow In ds.Tables("ObversePostingCode").Rows
                    newPC = New PostingCode(dr)
                    ' An existing code is relabeled only in memory from the current original's
                    ' names. Nothing is saved back.
                    newPC.DescriptionOfUse = "[CREDIT]" & IIf(OrigPC.DescriptionOfUse = "", "", " - " & OrigPC.DescriptionOfUse)
                    newPC.PostingCode = "[CREDIT] - " & OrigPC.PostingCode
                Next
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Builds an unsaved Document attributed to the current user, whose content is the HTML
    ''' statement from CreateDocBin.
    ''' </summary>
    Private Function CreateAccountDocument(pc As PostingCode, desc As String, amt As Decimal) As Document
        Dim d As New Document
        d.AddedBy = SharedObjects.Globals.gUsr.Username
        d.CreatedBy = SharedObjects.Globals.gUsr.RefID
        d.DocTitle = "Owner Account Details"
        d.Extension = "htm"
        d.ItemType = Enums.ObjectTypes.Document
        d.State = Enums.ObjectStates.Active
        d.UploadDate = Now
        d.Bin = CreateDocBin(pc, desc, amt)
        Return d
    End Function

    ''' <summary>
    ''' Renders a header line, one table row per AR transaction with a running balance, and a final
    ''' row for the pending posting described by pc, desc and amt. It returns the HTML as bytes.
    ''' </summary>
    Private Function CreateDocBin(pc As PostingCode, desc As String, amt As Decimal) As Byte()
        Dim msDoc As New IO.MemoryStream
        Dim sw As New StreamWriter(msDoc)
        Dim HTML As String = ""
        Dim Bal As Decimal = 0

        ' HEADER
        HTML &= "<html><body style=""font-family: Arial, Helvetica, sans-serif; font-size: large;"">"
        ' User-entered text is HTML-encoded, but the account number and TAcctID are not. Only one
        ' of UnitNumber or Address2 is appended, and UnitNumber takes priority when it is not
        ' empty.
        HTML &= System.Net.WebUtility.HtmlEncode(mCurUnitAccount.PrimaryContact.DisplayName) & " (" & mCurUnitAccount.AccountNumber & "-" & mCurUnitTransactionAccount.TAcctID & ") " & System.Net.WebUtility.HtmlEncode(mCurUnitAccount.Unit.Address1) & IIf(mCurUnitAccount.Unit.UnitNumber <> "", ", " & System.Net.WebUtility.HtmlEncode(mCurUnitAccount.Unit.UnitNumber), IIf(mCurUnitAccount.Unit.Address2 <> "", ", " & System.Net.WebUtility.HtmlEncode(mCurUnitAccount.Unit.Address2), ""))

        ' BEGIN TABLE
        HTML &= "<table style=""width:100%; font-family: Arial, Helvetica, sans-serif; font-size: small; text-align: left;"" cellspacing=""0"">"
        HTML &= "<tr style=""background-color: #003399; color: #FFFFFF""><td>Posting Date</td><td>Posting Code</td><td>Description</td><td>Ref #</td><td style=""text-align: right"">Amount</td><td style=""text-align: right"">Balance</td></tr>"

        ' The balance accumulates in collection order. For amounts 100 and -40, the Balance column
        ' shows 100 then 60.
        For Each art As ARTransaction In ARTCollection
            Bal += art.Amount
            HTML &= "<tr><td>" & art.PostingDate.ToShortDateString & "</td><td>" & System.Net.WebUtility.HtmlEncode(art.PostingCode.PostingCode) & "</td><td>" & System.Net.WebUtility.HtmlEncode(art.Description) & "</td><td>" & System.Net.WebUtility.HtmlEncode(art.RefNumber) & "</td><td style=""text-align: right"">" & FormatCurrency(art.Amount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & "</td><td style=""text-align: right"">" & FormatCurrency(Bal, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & "</td></tr>"
        Next

        ' The pending row shows Today in its default string form and an empty Ref #. Its balance
        ' is Bal + amt, so with Bal 60 and amt -60 the last balance is 0.
        HTML &= "<tr><td>" & Today & "</td><td>" & System.Net.WebUtility.HtmlEncode(pc.PostingCode) & "</td><td>" & System.Net.WebUtility.HtmlEncode(desc) & "</td><td>" & "" & "</td><td style=""text-align: right"">" & FormatCurrency(amt, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & "</td><td style=""text-align: right"">" & FormatCurrency(Bal + amt, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & "</td></tr>"

        ' CLOSE DOC
        HTML &= "</table></body></html>"
        ' Flush must come before ToArray, or text still buffered in the StreamWriter would be
        ' missing from the bytes. The writer uses its default UTF-8 encoding.
        sw.Write(HTML)
        sw.Flush()
        Dim bin() As Byte = msDoc.ToArray
        msDoc.Close()
        msDoc.Dispose()
        Return bin
    End Function

    ''' <summary>
    ''' Only the first returned row is read. If the query returns nothing or fails, which is ignored
    ''' here, APAcctID and APBas keep whatever the caller passed in.
    ''' </summary>
    Private Sub GetAccountingInfo(cID As Integer, ByRef APAcctID As Integer, ByRef APBas As Enums.AccountingBasis)
        Dim ds As New DataSet
        Dim SQL As String = ""
        Dim erMsg As String = ""

        SQL = "EXEC GetClientAccountingSettings " & xNullFunctions.iNull(cID, 1, True)
        Globals.DT.SelectFill(SQL, "AS", ds, erMsg)

        For Each dr As DataRow In ds.Tables("AS").Rows
            APAcctID = xNullFunctions.iNull(dr("APGLAccountID"), 0, True)
            APBas = xNullFunctions.iNull(dr("APBasis"), 0, True)
            Exit For
        Next
    End Sub

    ''' <summary>
    ''' Reads the unit account's primary contact ID and display name from the first row only. With
    ''' no row or a failed query, pID and pName are left as the caller passed them.
    ''' </summary>
    Private Sub GetPayeeInfo(uaID As Integer, ByRef pID As Integer, ByRef pName As String)
        Dim ds As New DataSet
        Dim SQL As String = ""
        Dim erMsg As String = ""

        SQL = "EXEC LoadPrimaryContact " & xNullFunctions.iNull(uaID, 1, True)
        Globals.DT.SelectFill(SQL, "PC", ds, erMsg)

        For Each dr As DataRow In ds.Tables("PC").Rows
            pID = xNullFunctions.iNull(dr("ContactID"), 0, True)
            pName = xNullFunctions.sNull(dr("DisplayName"), 0, True)
            Exit For
        Next
    End Sub

#End Region

End Class
