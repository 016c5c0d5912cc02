Imports System.IO

Partial Public Class PrintEngine

    ''' <summary>
    ''' Prints the good documents whose delivery is Mail or Both and e-mails those whose delivery is
    ''' Email or Both, recording one PrintResult per delivery on each document. The printer is chosen
    ''' in a print dialog when useWordPrintDialog is set, else the default printer is used; cancelling
    ''' the dialog prints nothing and returns False. With saveToOneDocument and a merged file, the merged
    ''' file is printed once in place of the mailed documents. Each insert (a PDF path) is printed after
    ''' each printed document and attached to each e-mail. Returns False when every delivery failed.
    ''' </summary>
    Public Function PrintAndTransmitDocuments(ByVal useWordPrintDialog As Boolean, ByVal emailOverride As AlertEmailOverride, ByVal inserts As List(Of String),
                                              ByVal saveToOneDocument As Boolean, ByVal uiControl As Control) As Boolean
        Dim printer As String = New Drawing.Printing.PrinterSettings().PrinterName
        If useWordPrintDialog Then
            pd = New PrintDialog With {.UseEXDialog = True}
            If pd.ShowDialog(If(uiControl IsNot Nothing, uiControl.FindForm(), Nothing)) <> DialogResult.OK Then Return False
            printer = pd.PrinterSettings.PrinterName
        End If

        Dim allResults As New List(Of PrintResult)
        Dim printMerged As Boolean = saveToOneDocument AndAlso Not String.IsNullOrEmpty(mMergedFilePath) AndAlso File.Exists(mMergedFilePath)
        If printMerged Then
            Dim eMsg As String = ""
            Dim ok As Boolean = PrintPDFDocument(mMergedFilePath, printer, eMsg) AndAlso PrintInserts(inserts, printer, eMsg)
            For Each doc As PrintDocument In mDocuments.FindAll(Function(d) d.IsGood AndAlso (d.DeliveryMethod And AlmeVo.Enums.DeliveryMethods.Mail) <> 0)
                doc.Results = New List(Of PrintResult) From {NewResult(doc, ok, AlmeVo.Enums.DeliveryMethods.Mail, printer, eMsg)}
                allResults.AddRange(doc.Results)
            Next
        End If

        Dim idx As Integer = 0
        For Each doc As PrintDocument In mDocuments
            idx += 1
            If Not doc.IsGood Then Continue For
            Dim mailed As Boolean = (doc.DeliveryMethod And AlmeVo.Enums.DeliveryMethods.Mail) <> 0
            If Not (printMerged AndAlso mailed) Then doc.Results = New List(Of PrintResult)
            If Not printMerged AndAlso mailed Then
                Dim eMsg As String = ""
                Dim ok As Boolean = (doc.IsPDF OrElse ConvertRTFToPDF(doc, eMsg)) AndAlso PrintPDFDocument(doc.FilePathPDF, printer, eMsg) AndAlso PrintInserts(inserts, printer, eMsg)
                doc.Results.Add(NewResult(doc, ok, AlmeVo.Enums.DeliveryMethods.Mail, printer, eMsg))
                allResults.Add(doc.Results.Last())
            End If
            If (doc.DeliveryMethod And AlmeVo.Enums.DeliveryMethods.Email) <> 0 Then
                doc.Results.Add(EmailDocument(doc, emailOverride, inserts))
                allResults.Add(doc.Results.Last())
            End If
            RaiseEvent PrintAndTransmitDocuments_StatusChanged(CDec(idx * 100 / mDocuments.Count), "Printing and transmitting document " & idx & " of " & mDocuments.Count)
        Next
        Return allResults.Count = 0 OrElse Not AllResultsAreFailure(allResults)
    End Function

    ''' <summary>
    ''' E-mails the good documents whose delivery is Email or Both (nothing is printed), the inserts
    ''' attached. Returns False when every e-mail failed.
    ''' </summary>
    Public Function TransmitDocuments(ByVal emailOverride As AlertEmailOverride, ByVal inserts As List(Of String)) As Boolean
        Dim allResults As New List(Of PrintResult)
        Dim idx As Integer = 0
        For Each doc As PrintDocument In mDocuments
            idx += 1
            If Not doc.IsGood OrElse (doc.DeliveryMethod And AlmeVo.Enums.DeliveryMethods.Email) = 0 Then Continue For
            doc.Results = New List(Of PrintResult) From {EmailDocument(doc, emailOverride, inserts)}
            allResults.AddRange(doc.Results)
            RaiseEvent TransmitDocuments_StatusChanged(CDec(idx * 100 / mDocuments.Count), "Transmitting document " & idx & " of " & mDocuments.Count)
        Next
        Return allResults.Count = 0 OrElse Not AllResultsAreFailure(allResults)
    End Function

    Private Shared Function PrintInserts(ByVal inserts As List(Of String), ByVal printer As String, ByRef eMsg As String) As Boolean
        If inserts Is Nothing Then Return True
        For Each f As String In inserts
            If File.Exists(f) AndAlso Not PrintPDFDocument(f, printer, eMsg) Then Return False
        Next
        Return True
    End Function

    ''' <summary>Sends the document (as PDF) and the inserts to the recipient's letter e-mail address.</summary>
    Private Function EmailDocument(ByVal doc As PrintDocument, ByVal emailOverride As AlertEmailOverride, ByVal inserts As List(Of String)) As PrintResult
        Dim eMsg As String = ""
        Dim recipientEmail As String = "", managerName As String = "", managerEmail As String = "", recipientName As String = "", clientName As String = ""
        Dim clientID As Integer = If(doc.Job IsNot Nothing, doc.Job.ClientID, 0)
        GetEmailParameters(doc.RefType, doc.RefID, clientID, If(doc.Job IsNot Nothing, doc.Job.GroupID, 0), recipientEmail, managerName, managerEmail, recipientName, clientName)
        Dim ok As Boolean = False
        If recipientEmail.Trim() = "" Then
            eMsg = "The recipient has no e-mail address."
        ElseIf doc.IsPDF OrElse ConvertRTFToPDF(doc, eMsg) Then
            Dim attachments As New List(Of String) From {doc.FilePathPDF}
            If inserts IsNot Nothing Then attachments.AddRange(inserts)
            ok = SendEmail(recipientEmail, "", "", New ArrayList, attachments, EmailFactory.Email.Setting.EmailSettingTypes.Letter, doc.ReferenceNumber, clientID, eMsg, emailOverride)
        End If
        Dim r As PrintResult = NewResult(doc, ok, AlmeVo.Enums.DeliveryMethods.Email, "", eMsg)
        r.Address = recipientEmail
        Return r
    End Function

    Private Shared Function NewResult(ByVal doc As PrintDocument, ByVal ok As Boolean, ByVal method As AlmeVo.Enums.DeliveryMethods, ByVal printer As String, ByVal eMsg As String) As PrintResult
        Return New PrintResult With {.Success = ok, .DeliveryMethod = method, .Recipient = doc.Recipient, .Address = doc.Address, .PrinterName = printer,
            .TemplateName = If(doc.Job IsNot Nothing, doc.Job.TemplateName, ""), .Used3rdPartyPrinter = False, .Message = If(ok, "", eMsg), .FailureReason = If(ok, "", eMsg)}
    End Function
End Class
