' Converts abstract AP model objects into the APClasses and Common_Objects types, building each
' new object against the connection string, URL and connection type of Globals.DT.
' ConvertedPayment takes payee details from ConvertedPayee. The general overload also runs
' ConvertedInvoice for every invoice. ConvertedInvoice takes a client from ConvertedClient, so
' each invoice's AP account and name come from the client record. Nothing is saved, and the
' results are in-memory objects. DatasetXML stands apart and turns a DataSet, schema included,
' into an XmlDocument.
Imports System.Xml
Imports Common_Objects
Imports APClasses
Imports APBusiness.CheckBusiness
Imports Caliber.Models.AP
Imports Caliber.Models.General
Imports Abstracts.AP
Imports APFunctions
Imports APApplicationLayer
Imports Abstracts.General
Imports Caliber.Models
Imports Abstracts
Imports APBusiness.TransactorBusiness
Imports APBusiness

Public Class TypeConverter
    ''' <summary>
    ''' Private, so the class is used only through its shared functions.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Builds a central disbursing payment from payee details and the amount only; the payment type
    ''' is fixed to CentralDisbursing and no invoices are attached.
    ''' </summary>
    Public Shared Function ConvertedPayment(oPayment As APCentralDisbursementPaymentABS, iUserID As Integer, sPassword As String) As APClasses.Payment
        Dim oUserConnection As UserConnectionABS = New UserConnection(Globals.DT.ConnectionString, Globals.DT.URL, iUserID, sPassword)
        Dim oConvertedPayment As New Payment(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, iUserID, False, AlmeVo.Enums.PaymentTypes.CentralDisbursing)
        Dim oLFB As New LoadFunctionsBusiness(oUserConnection)
        Dim oHelper As ErrorHelperABS = New ErrorHelperABS

        Dim oPayee As Payee = ConvertedPayee(oPayment.Payee, iUserID)
        oConvertedPayment.PayeeAddress = oPayee.Address
        oConvertedPayment.ClientID = oPayee.ClientID
        oConvertedPayment.PayeeID = oPayee.PayeeID
        oConvertedPayment.PayeeName = oPayee.PayeeName
        oConvertedPayment.PayeeType = oPayee.PayeeType

        ' Amount
        oConvertedPayment.Amount = oPayment.Amount

        Return oConvertedPayment
    End Function

    ''' <summary>
    ''' Copies header fields, then the payee name and address from ConvertedPayee, then appends
    ''' converted invoices, regular ones first and central disbursing ones after, each group in its
    ''' source order.
    ''' </summary>
    Public Shared Function ConvertedPayment(oPayment As Abstracts.AP.Payments.PaymentABS, iUserID As Integer, sPassword As String) As APClasses.Payment

        Dim oUserConnection As UserConnectionABS = New UserConnection(Globals.DT.ConnectionString, Globals.DT.URL, iUserID, sPassword)
        Dim oReturn As New Payment(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, iUserID, False, oPayment.PaymentType)
        Dim oLFB As New LoadFunctionsBusiness(oUserConnection)
        Dim oHelper As ErrorHelperABS = New ErrorHelperABS

        With oPayment
            oReturn.AcceptedAPI = .AcceptedAPI
            oReturn.Amount = .Amount
            oReturn.APBasis = .APBasis
            oReturn.BatchID = .BatchID
            oReturn.CheckNumber = .CheckNumber
            oReturn.ClientID = .ClientID
            oReturn.FromAPI = .FromAPI
            oReturn.GLTransactionID = .GLTransactionID
            oReturn.Memo = .Memo
            oReturn.PayeeID = .Payee.PayeeID
            oReturn.PayeeType = Convert.ToInt32(.Payee.PayeeType)
            oReturn.PaymentDate = .PaymentDate
            oReturn.PaymentID = .PaymentID
            oReturn.PaymentType1 = .PaymentType
            oReturn.Printed = .Printed
            oReturn.Voided = .Voided
            ' Cost center and payment GL account are optional; when absent the converted payment
            ' keeps its defaults.
            If .PaymentCC IsNot Nothing Then
                oReturn.PaymentCCID = .PaymentCC.CostCenterID
            End If
            If .PaymentGLAccount IsNot Nothing Then
                oReturn.PaymentGLAccountID1 = .PaymentGLAccount.AccountID
            End If

            Dim oPayee As Payee = ConvertedPayee(oPayment.Payee, iUserID)
            oReturn.PayeeName = oPayee.PayeeName
            oReturn.PayeeAddress = oPayee.Address

            For Each oInvoice As Abstracts.AP.APInvoiceAbs In .Invoices
                ' ConvertedClient is called once per invoice, so each invoice triggers its own
                ' load of the payment's client.
                oReturn.Invoices.Add(ConvertedInvoice(oInvoice, ConvertedClient(oPayment.ClientID, iUserID), iUserID))
            Next
            For Each oInvoice As APCentralDisbursementInvoiceABS In .CDInvoices
                oReturn.Invoices.Add(ConvertedInvoice(oInvoice, ConvertedClient(oPayment.ClientID, iUserID), iUserID))
            Next
            ' The posted check number is the same check number copied above.
            oReturn.PostedCheckNumber = .CheckNumber
        End With

        Return oReturn
    End Function
    ''' <summary>
    ''' Wraps a central disbursing invoice in a single line item whose payment amount equals its
    ''' full amount, so the invoice is paid in full.
    ''' </summary>
    Public Shared Function ConvertedInvoice(oCDInvoice As APCentralDisbursementInvoiceABS, oClient As Common_Objects.Client, iUserID As Integer) As Invoice
        Dim oReturn As New Invoice(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, iUserID)
        Dim oLine As New InvoiceLineItem(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, iUserID)
        With oLine
            .Amount = oCDInvoice.Amount
            .ExpenseGLAccountID = oCDInvoice.ExpenseGLAccountID
            .ClientName = oCDInvoice.ClientName
            ' Fixed text, not the invoice's number; the number itself goes on the invoice header
            ' below.
            .VendorClientAccountNumber = "Invoice Number"
            .PaymentAmount = .Amount
        End With
        With oCDInvoice
            If .APAccount IsNot Nothing Then
                oReturn.APAccountID = .APAccount.AccountID
            End If
            oReturn.InvoiceNumber = oCDInvoice.InvoiceNumber
            oReturn.ClientID = .ClientID
            oReturn.Amount = .Amount
            oReturn.InvoiceID = .CDInvoiceID
            oReturn.LineItems = New ArrayList
            oReturn.LineItems.Add(oLine)


            ' Need to set these so valid account goes down in batch GL file
            oReturn.ClientName = oClient.CheckName
            ' Overrides the APAccount value set above: with APAccount 100 and a client AP account
            ' of 200 the invoice ends up with 200; a client with ID 0 was never loaded, so its
            ' defaults are used.
            oReturn.APAccountID = oClient.APGLAccountID
        End With

        Return oReturn
    End Function

    ''' <summary>
    ''' Requires InvoiceDetails, InvoiceDates and InvoiceDetails.PaymentGLAccount to be set; the
    ''' payee is optional and its fields are skipped when absent.
    ''' </summary>
    Public Shared Function ConvertedInvoice(oInvoice As APInvoiceAbs, oClient As Common_Objects.Client, iUserID As Integer) As Invoice
        Dim oReturn As New Invoice(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, iUserID)
        With oInvoice
            oReturn.InvoiceID = .InvoiceID
            oReturn.AcctTermID = .InvoiceDetails.AcctTermID
            oReturn.Amount = .InvoiceDetails.Amount
            oReturn.APBasis = .APBasis
            oReturn.ClientID = .ClientID
            oReturn.DueDate = .InvoiceDates.DueDate
            oReturn.InvoiceDate = .InvoiceDates.InvoiceDate
            oReturn.InvoiceNumber = .InvoiceDetails.InvoiceNumber
            oReturn.PONumber = .InvoiceDetails.PONumber
            oReturn.PaymentTypeID = .InvoiceDetails.PaymentType

            If .InvoiceDetails.Payee IsNot Nothing Then
                oReturn.PayeeID = .InvoiceDetails.Payee.PayeeID
                oReturn.PayeeType = .InvoiceDetails.Payee.PayeeType
                oReturn.PayeeName = .InvoiceDetails.Payee.DisplayName
            End If
            oReturn.PaymentCCID = .InvoiceDetails.PaymentCCID
            oReturn.PaymentGLAccountID1 = .InvoiceDetails.PaymentGLAccount.AccountID
            oReturn.CombinePayments = .InvoiceDetails.CombineWithOtherPayments

            ' Need to set these so valid account goes down in batch GL file
            oReturn.ClientName = oClient.CheckName
            ' Account and name come from the client, not from the invoice.
            oReturn.APAccountID = oClient.APGLAccountID

            If .LineItems IsNot Nothing Then
                For Each oLI As APInvoiceLineItemAbs In .LineItems
                    Dim oReturnLI As New InvoiceLineItem(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, iUserID)
                    oReturnLI.Adjustment = oLI.Adjustment
                    ' Line amounts are made positive, so -25.00 becomes 25.00; applied, payment
                    ' and remaining amounts start at zero, and each line needs ExpenseGLAccount
                    ' and RentalPostingCode set.
                    oReturnLI.Amount = Math.Abs(oLI.Amount)
                    oReturnLI.AmountApplied = 0
                    oReturnLI.ClientName = ""
                    oReturnLI.CostCenterID = oLI.CostCenterID
                    oReturnLI.Description = oLI.ShortDesc
                    oReturnLI.ExpenseGLAccountID = oLI.ExpenseGLAccount.AccountID
                    oReturnLI.InvoiceID = oLI.InvoiceID
                    oReturnLI.Is1099Item = oLI.Is1099Item
                    oReturnLI.IsBudgetedItem = oLI.IsBudgetedItem
                    oReturnLI.LineItemID = oLI.LineItemID
                    oReturnLI.LongDescription = oLI.LongDesc
                    oReturnLI.ManualVendorCredit = oLI.VendorCredit
                    oReturnLI.PaymentAmount = 0
                    oReturnLI.PostingCodeID = oLI.RentalPostingCode.PostingCodeID
                    oReturnLI.PostingDate = oLI.PostingDate
                    oReturnLI.Quantity = oLI.Quantity
                    oReturnLI.RecNextAmount = oLI.RecNextAmount
                    oReturnLI.RemainingBalance = 0.0
                    oReturn.LineItems.Add(oReturnLI)
                Next
            End If
        End With

        Return oReturn
    End Function

    ''' <summary>
    ''' The client is loaded in full only for a positive ID; for zero or a negative ID the object
    ''' keeps its defaults, and any load error text is discarded.
    ''' </summary>
    Public Shared Function ConvertedClient(iClientID As Integer, iUserID As Integer) As Common_Objects.Client
        Dim oReturn As New Common_Objects.Client(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, iUserID)

        If iClientID > 0 Then
            With oReturn
                .ClientID = iClientID
                Dim sError As String = String.Empty
                .LoadFull(sError)
            End With
        End If

        Return oReturn
    End Function

    ''' <summary>
    ''' Requires a payee with an Address; address fields are copied into a new Address object and
    ''' DisplayName becomes PayeeName.
    ''' </summary>
    Public Shared Function ConvertedPayee(oPayee As Abstracts.AP.APPayeeAbs, iUserID As Integer) As Payee
        Dim oReturn As New Payee(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, iUserID)

        oReturn.Address = New CommonClasses.Address
        With oReturn.Address
            .Address1 = oPayee.Address.Address1
            .Address2 = oPayee.Address.Address2
            .UnitNumber = oPayee.Address.UnitNumber
            .City = oPayee.Address.City
            .State = oPayee.Address.State
            .Zip = oPayee.Address.Zip
            .Country = oPayee.Address.Country
        End With

        oReturn.PayeeID = oPayee.PayeeID
        oReturn.PayeeName = oPayee.DisplayName
        oReturn.PayeeType = oPayee.PayeeType

        Return oReturn
    End Function

    ''' <summary>
    ''' Serializes the DataSet with its inline schema into a string, then parses that string into a
    ''' document.
    ''' </summary>
    Public Shared Function DatasetXML(ds As DataSet) As XmlDocument
        Dim x As New XmlDocument

        'convert the dataset into an xmlDocument
        Dim s As New System.IO.StringWriter
        Dim writer As New XmlTextWriter(s)

        'add 1099 namespace to dataset so you don't get 'it can't find the namespace' errs
        ds.Namespace = "www.obvalor.com/caliber"
        ds.WriteXml(writer, XmlWriteMode.WriteSchema)

        Dim myStr As String
        myStr = s.ToString
        x.LoadXml(myStr)

        Dim newDec As XmlDeclaration
        ' Inserted before the root element so the declaration heads the document.
        newDec = x.CreateXmlDeclaration("1.0", "utf-8", "")
        x.InsertBefore(newDec, x.DocumentElement)

        Return x
    End Function


End Class
