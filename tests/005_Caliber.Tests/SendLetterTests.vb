Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Owner Accounts > Send Letter, sent: the letter goes through Word to PDF.
Public Class SendLetterTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Reports.Globals.DT = db.Data
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        GetType(CaliberPrinting.PrintEngine).Assembly.GetType("CaliberPrinting.Globals").GetProperty("DT").SetValue(Nothing, db.Data)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gCore = New DataCore.Core(db.Data)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    ' The second home of Willow Creek HOA, template "Welcome Letter", Send (frmSendLetter2.btnSend_Click):
    ' the owner's letter is written as a PDF that holds her own text.
    <Fact>
    Public Sub SendLetter_WritesTheOwnersLetterAsPdf()
        Assert.Contains("(Dear Ana Silva,)", IO.File.ReadAllText(SendWelcomeLetter().FilePathPDF))
    End Sub

    ' Reports > Letters Report for the client, today (as frmReports_WinForms runs it): the letter sent lists under
    ' Miscellaneous for the owner's home.
    <Fact>
    Public Sub LettersReport_ListsTheLetterSentToTheOwner()
        SendWelcomeLetter()
        Dim cp As New CaliberData.ConnectionParameters(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr)
        Dim report As New Reports.LettersReport(cp, 1, "Willow Creek HOA", True, True, True, True, True, True, True, True, True, Today, Today)
        Dim er As String = ""
        Assert.True(report.RunReport(er), er)
        Assert.Matches("(?s)>Miscellaneous<.*>Welcome Letter<.*>Ana Silva<.*>WCH-0002<", report.mHTML)
    End Sub

    Private Function SendWelcomeLetter() As Object
        Dim doc As Object = Nothing
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, 1) With {.ClientID = 1, .Name = "Willow Creek HOA"})
        Caliber.Globals.gCore.CurrentUnit = New Common_Objects.Unit(2)
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    ' Message boxes are answered as they come (with No); the status form closes itself.
                    Using closer As New Timer With {.Interval = 200, .Enabled = True}, f As New frmOwnerAccounts()
                        AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal AndAlso Not TypeOf d Is Common_Objects.frmStatus).ToList().ForEach(Sub(d) d.Close())
                        f.GetType().GetMethod("LoadUnitAccounts", Any).Invoke(f, {})
                        Click(f, "bbiSendLetter")
                        Using letter = Application.OpenForms.OfType(Of frmSendLetter2)().Single()
                            letter.GetType().GetProperty("cboTemplates", Any).GetValue(letter).Text = "Welcome Letter"
                            Click(letter, "btnSend")
                            doc = CType(letter.GetType().GetProperty("cppe", Any).GetValue(letter).Documents, IEnumerable).Cast(Of Object)().Single()
                        End Using
                    End Using
                End Sub)
        Return doc
    End Function

    ' A misc letter's email settings take the association's manager (Functions.GetManagerName): Harbor View Rentals
    ' (association 2) managed by Daniel Kim.
    <Fact>
    Public Sub MiscLetterEmail_ManagerName_IsTheAssociationsManager()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO EmployeeAssignments (AssignmentType, RefType, RefID, EmployeeID) VALUES (0, 1, 2, 3)", er), er)
        Try
            Assert.Equal("Daniel Kim", CStr(GetType(Caliber.frmMain).Assembly.GetType("Caliber.Functions").GetMethod("GetManagerName").Invoke(Nothing, {2})))
        Finally
            Assert.True(mDB.Data.ExecuteSQL("DELETE FROM EmployeeAssignments WHERE RefType = 1 AND RefID = 2 AND EmployeeID = 3", er), er)
        End Try
    End Sub

    ' Send Letter's recipient list (frmSendLetter2.GetDGVRArray, the cells LoadRecipients gives each row) for a
    ' recipient made with no unit address: every column gets its cell, so the association and the account number
    ' stay under their own columns.
    <Fact>
    Public Sub SendLetter_RecipientWithNoUnitAddress_KeepsEachCellUnderItsColumn()
        Sta.Run(Sub()
                    Dim r As New Common_Objects.SendLetterRecipient With {.RefType = AlmeVo.Enums.ObjectTypes.Contact, .DisplayName = "Ana Silva", .ClientName = "Willow Creek HOA", .AccountNumber = "WCH-0002", .MailingAddress = New CommonClasses.Address}
                    Using f As New frmSendLetter2(New List(Of Common_Objects.SendLetterRecipient) From {r}, 1, Nothing)
                        Dim grid = CType(f.GetType().GetProperty("dgMain", Any).GetValue(f), DataGridView)
                        Dim cells = CType(f.GetType().GetMethod("GetDGVRArray", Any).Invoke(f, {r}), Object())
                        Assert.Equal(grid.Columns.Count, cells.Length)
                        Assert.Equal({"Willow Creek HOA", "WCH-0002"}, {cells(grid.Columns("colClient").Index), cells(grid.Columns("colAccountNumber").Index)})
                    End Using
                End Sub)
    End Sub

    ' Data Hierarchy > Send Letter on Willow Creek HOA, owners (frmDXMainTreeView.LoadSendLetterRecipients): each owner comes
    ' as a contact with the whole mailing address of her home, her account's number and its balance.
    <Fact>
    Public Sub TreeSendLetter_GivesEachOwnerAsAContactWithHerMailingAddress()
        Sta.Run(Sub()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1})
                    Using tv As New Caliber.frmDXMainTreeView()
                        Dim list = CType(GetType(Caliber.frmDXMainTreeView).GetMethod("LoadSendLetterRecipients", Any).Invoke(tv,
                            {New ArrayList, New ArrayList, True, False, False, False, False, 0, "", False, False, False, 30, AlmeVo.Enums.ACHFilterOptions.All, New DataSet, "", False}), List(Of Common_Objects.SendLetterRecipient))
                        Assert.Equal({"James Carter", "Ana Silva", "Tom Baker"}, list.Select(Function(r) r.DisplayName).ToArray())
                        Dim ana = list(1)
                        Assert.Equal(AlmeVo.Enums.ObjectTypes.Contact, ana.RefType)
                        Assert.Equal({"14 Willow Ln", "Springfield", "OR", "97477", "USA", "WCH-0002"}, {ana.MailingAddress.Address1, ana.MailingAddress.City, ana.MailingAddress.State, ana.MailingAddress.Zip, ana.MailingAddress.Country, ana.AccountNumber})
                        Assert.Equal(50D, ana.CurrentBalance)
                    End Using
                End Sub)
    End Sub
End Class
