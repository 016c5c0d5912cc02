Imports System.Windows.Forms
Imports Xunit

' AP > Import Invoices (frmImportInvoices): a file whose invoices stand inside a <Caliber> root element with
' attributes (read as a table of its own, which the format check accepts) is imported invoice by invoice.
Public Class ImportInvoicesWrappedFileTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gUserSettingsPath = IO.Path.GetTempPath()
    End Sub

    ' One Greenway Landscaping invoice for Willow Creek HOA (paid from 1000 Operating Cash, one 5000 Landscaping line),
    ' imported at the Received stage.
    <Fact>
    Public Sub ImportInvoices_ImportsTheInvoicesOfAWrappedFile()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "invoices-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.WriteAllText(file,
            "<Caliber Version=""1"">" &
            "<Invoice><AssociationID>1</AssociationID><VendorID>1</VendorID><InvoiceNumber>IMP-7001</InvoiceNumber><PONumber></PONumber>" &
            "<Total>150.00</Total><PaymentAccountID>1000</PaymentAccountID><InvoiceDate>2026-12-01</InvoiceDate><DueDate>2026-12-31</DueDate>" &
            "<PostingDate>2026-12-01</PostingDate><ScannedInvoiceURL></ScannedInvoiceURL>" &
            "<LineItem><Description>Mowing</Description><ExpenseAccountID>5000</ExpenseAccountID><Amount>150.00</Amount><WorkOrderNumber></WorkOrderNumber><PostingDate>2026-12-01</PostingDate></LineItem>" &
            "</Invoice></Caliber>")
        Dim results As String = Nothing
        Sta.Run(Sub()
                    Using f As New Caliber.frmImportInvoices(), answering = Answer(Sub(d) If TypeOf d Is Caliber.frmSelectWorkFlowLevel Then Click(d, "_btnSelect"))
                        Member(f, "_lstFiles").Items.Add(file)
                        Invoke(f, "btnImport_Click")
                        results = CStr(Member(f, "_txtResults").Text)
                    End Using
                End Sub)
        Assert.Contains("Created invoice 1 of 1", results)
    End Sub
End Class
