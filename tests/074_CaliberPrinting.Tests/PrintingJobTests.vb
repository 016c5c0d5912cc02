Imports System.IO
Imports System.Reflection
Imports AlmeVo.Enums
Imports CaliberPrinting
Imports Xunit

' Printed documents through the print engine and its functions, on the local database: a report
' package's cover sheet, and the e-mail details of a letter.
Public Class PrintingJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        ' The print engine's own data object (its Globals module) and the shared objects', as the
        ' program's start sets them.
        GetType(PrintEngine).Assembly.GetType("CaliberPrinting.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, UserTypes.Employee, "manager", "")
    End Sub

    ' Report cover sheets: a saved cover sheet template printed for an association carries the
    ' association's legal name and its manager where the template names them.
    <Fact>
    Public Sub ACoverSheet_MergesTheAssociationsFields()
        Dim er As String = ""
        Dim t As New Common_Objects.Template(SharedObjects.Globals.gUsr) With {
            .Name = "Board packet cover", .FileName = "cover-" & Guid.NewGuid.ToString("N") & ".rtf", .IsRTF = True,
            .RTF = "{\rtf1\ansi Prepared for [ClientLegalName] by [ManagerName]\par}"}
        Assert.True(t.SaveRTFToTemplatesFolder(er), er)
        Assert.True(t.Save(er), er)

        Dim pe As New PrintEngine
        Dim job As New Common_Objects.PrintLetterJobItem With {.JobItemType = ObjectTypes.CoverSheet, .TemplateID = t.TemplateID, .ClientID = 1,
                                                               .StartDate = #1/1/2026#, .EndDate = #1/31/2026#}
        Assert.True(pe.GenerateDocuments(New List(Of Common_Objects.PrintLetterJobItem) From {job}, er, Nothing), er)
        Dim text As String = File.ReadAllText(pe.Documents.Single().FilePathRTF)
        Assert.Contains("Prepared for Willow Creek Homeowners Association by Maria Lopez", text)
    End Sub

    ' E-mailed letters: a letter to a homeowner goes to the contact's address, from the association's manager.
    <Fact>
    Public Sub ALettersEmailDetails_ComeFromTheRecipientAndTheAssociation()
        Dim recipientEmail As String = "", managerName As String = "", managerEmail As String = "", recipientName As String = "", clientName As String = ""
        Functions.GetEmailParameters(ObjectTypes.Contact, 1, 1, 0, recipientEmail, managerName, managerEmail, recipientName, clientName)
        Assert.Equal("james.carter@example.com", recipientEmail)
        Assert.Equal("James Carter", recipientName)
        Assert.Equal("Maria Lopez", managerName)
        Assert.Equal("maria.lopez@example.com", managerEmail)
        Assert.Equal("Willow Creek HOA", clientName)
    End Sub

    ' Letters to homeowners: a saved letter printed for a homeowner contact, as the send-letter form prepares
    ' and generates it, carries that homeowner's name, account and home address.
    <Fact>
    Public Sub AHomeownerLetter_MergesTheContactsFields()
        Dim er As String = ""
        Dim t As New Common_Objects.Template(SharedObjects.Globals.gUsr) With {
            .Name = "Homeowner letter", .FileName = "letter-" & Guid.NewGuid.ToString("N") & ".rtf", .IsRTF = True,
            .RTF = "{\rtf1\ansi Dear [OwnerName], account [AccountNumber] at [UnitAddress]\par}"}
        Assert.True(t.SaveRTFToTemplatesFolder(er), er)
        Assert.True(t.Save(er), er)

        Dim pe As New PrintEngine
        Dim r As New Common_Objects.PrintRecipient With {.RecipientType = ObjectTypes.Contact, .RecipientID = 1, .ClientID = 1, .TemplateID = t.TemplateID,
                                                        .ContextType = PrintContextTypes.PrintFromMiscellaneous, .DeliveryMethod = DeliveryMethods.Mail}
        Assert.True(pe.PreparePrintJob_Miscellaneous(New List(Of Common_Objects.PrintRecipient) From {r}, True, False, False))
        Assert.True(pe.GenerateMiscellaneousDocuments(Nothing))
        Dim text As String = File.ReadAllText(pe.Documents.Single().FilePathRTF)
        Assert.Contains("Dear James Carter, account WCH-0001 at 12 Willow Ln", text)
    End Sub

    ' SQL whose values are parameters: the i-th ? takes the i-th value.
    Private Sub Exec(sql As String, ParamArray values As Object())
        Using cn As New OleDb.OleDbConnection(mDB.Data.ConnectionString), cmd As New OleDb.OleDbCommand(sql, cn)
            For Each v As Object In values
                cmd.Parameters.AddWithValue("?", v)
            Next
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Function SavedTemplate(name As String, rtf As String) As Common_Objects.Template
        Dim er As String = ""
        Dim t As New Common_Objects.Template(SharedObjects.Globals.gUsr) With {
            .Name = name, .FileName = "letter-" & Guid.NewGuid.ToString("N") & ".rtf", .IsRTF = True, .RTF = rtf}
        Assert.True(t.SaveRTFToTemplatesFolder(er), er)
        Assert.True(t.Save(er), er)
        Return t
    End Function

    ' Letters to homeowners with two letters in one send: each homeowner's letter is merged from its
    ' own letter's fields.
    <Fact>
    Public Sub TwoLettersInOneSend_EachMergesItsOwnFields()
        Dim greeting = SavedTemplate("Greeting letter", "{\rtf1\ansi Dear [OwnerName]\par}")
        Dim account = SavedTemplate("Account letter", "{\rtf1\ansi Account [AccountNumber] at [UnitAddress]\par}")
        Dim recipients = {greeting, account}.Select(Function(t, i) New Common_Objects.PrintRecipient With {
            .RecipientType = ObjectTypes.Contact, .RecipientID = i + 1, .ClientID = 1, .TemplateID = t.TemplateID,
            .ContextType = PrintContextTypes.PrintFromMiscellaneous, .DeliveryMethod = DeliveryMethods.Mail}).ToList()

        Dim pe As New PrintEngine
        Assert.True(pe.PreparePrintJob_Miscellaneous(recipients, True, False, False))
        Assert.True(pe.GenerateMiscellaneousDocuments(Nothing))
        Assert.Contains("Dear James Carter", File.ReadAllText(pe.Documents(0).FilePathRTF))
        Assert.Contains("Account WCH-0002 at 14 Willow Ln", File.ReadAllText(pe.Documents(1).FilePathRTF))
    End Sub

    ' Escrow documents: for a home of an association with no regular assessments and no insurance on
    ' file, the document says so where the template lists them.
    <Fact>
    Public Sub AnEscrowDocument_SaysWhenNoAssessmentsOrInsuranceAreOnFile()
        Dim er As String = ""
        For Each code In {"[RegularAssmts]", "[Insurance]"}
            Exec("INSERT INTO FieldCodes (FieldCodeType, Code, Label, EscrowDocs) VALUES (0, ?, ?, true)", code, code.Trim("["c, "]"c))
        Next
        Dim t = SavedTemplate("Resale disclosure", "{\rtf1\ansi Assessments: [RegularAssmts]\par Insurance: [Insurance]\par}")

        Dim pe As New PrintEngine
        Dim harborViewHome As Integer = CInt(mDB.Read("SELECT UnitAccountID FROM UnitAccounts WHERE AccountNumber = ?", "HVR-0101").Rows(0)(0))
        Assert.True(pe.GenerateEscrowDocument(t.TemplateID, New ArrayList, harborViewHome, #2/1/2026#, "Maria Lopez", er), er)
        Dim text As String = File.ReadAllText(pe.Documents.Single().FilePathRTF)
        Assert.Contains("Assessments: [no regular assessments]", text)
        Assert.Contains("Insurance: [no insurance]", text)
    End Sub

    ' Letters to homeowners listing the account's passes, badges and keys: one item a line.
    <Fact>
    Public Sub AHomeownerLetter_ListsPassesBadgesAndKeysOneALine()
        Exec("INSERT INTO FieldCodes (FieldCodeType, Code, Label, Miscellaneous) VALUES (0, ?, ?, true)", "[PassesBadgesKeys]", "Passes, badges and keys")
        Exec("INSERT INTO PassBadgeKeyTypes (TypeID, PBKType) VALUES (?, ?), (?, ?)", 91, "Gate Key", 92, "Pool Pass")
        Exec("INSERT INTO PassBadgeKeys (UnitAccountID, Type, IssuedDate, IssuedTo, SerialNumber) VALUES (?, ?, ?, ?, ?), (?, ?, ?, ?, ?)",
             1, 91, #2/1/2026#, "James Carter", "K-17", 1, 92, #2/1/2026#, "James Carter", "P-3")
        Dim t = SavedTemplate("Passes letter", "{\rtf1\ansi Your items:[PassesBadgesKeys]\par}")
        Dim r As New Common_Objects.PrintRecipient With {.RecipientType = ObjectTypes.Contact, .RecipientID = 1, .ClientID = 1, .TemplateID = t.TemplateID,
                                                        .ContextType = PrintContextTypes.PrintFromMiscellaneous, .DeliveryMethod = DeliveryMethods.Mail}
        Dim pe As New PrintEngine
        Assert.True(pe.PreparePrintJob_Miscellaneous(New List(Of Common_Objects.PrintRecipient) From {r}, True, False, False))
        Assert.True(pe.GenerateMiscellaneousDocuments(Nothing))
        Dim text As String = File.ReadAllText(pe.Documents.Single().FilePathRTF)
        Assert.Contains("Your items: \par James Carter - Gate Key - K-17 - Issued: 02/01/2026 - Current \par James Carter - Pool Pass - P-3", text)
    End Sub
End Class
