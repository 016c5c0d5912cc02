Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Owner Accounts > Send Letter, sent (issue 31, point 14): the letter goes through Word to PDF.
Public Class Issue31SendLetterTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    Public Sub New(db As LocalDatabase)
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
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, 1) With {.ClientID = 1, .Name = "Willow Creek HOA"})
        Caliber.Globals.gCore.CurrentUnit = New Common_Objects.Unit(2)
        Sta.Run(Sub()
                    ' Message boxes are answered as they come (with No); the status form closes itself.
                    Using closer As New Timer With {.Interval = 200, .Enabled = True}, f As New frmOwnerAccounts()
                        AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal AndAlso Not TypeOf d Is Common_Objects.frmStatus).ToList().ForEach(Sub(d) d.Close())
                        f.GetType().GetMethod("LoadUnitAccounts", Any).Invoke(f, {})
                        f.GetType().GetMethod("bbiSendLetter_ItemClick", Any).Invoke(f, {Nothing, Nothing})
                        Using letter = Application.OpenForms.OfType(Of frmSendLetter2)().Single()
                            letter.GetType().GetProperty("cboTemplates", Any).GetValue(letter).Text = "Welcome Letter"
                            letter.GetType().GetMethod("btnSend_Click", Any).Invoke(letter, {Nothing, EventArgs.Empty})
                            Dim doc As Object = CType(letter.GetType().GetProperty("cppe", Any).GetValue(letter).Documents, IEnumerable).Cast(Of Object)().Single()
                            Assert.Contains("(Dear Ana Silva,)", IO.File.ReadAllText(doc.FilePathPDF))
                        End Using
                    End Using
                End Sub)
    End Sub
End Class
