Imports System.Reflection
Imports Xunit

' Reporting > Cash Statement on the sample book, from the point behind the edition check: the
' report options (frmGLReportOptions in banks-only mode, as frmReports_WinForms opens them) offer
' the association's bank accounts.
Public Class BankAccountTypeTests
    Implements IClassFixture(Of LocalDatabase)

    Public Sub New(db As LocalDatabase)
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' Willow Creek HOA's cash statement offers its three accounts at a bank, and no other account.
    <Fact>
    Public Sub CashStatementOptions_OfferTheBankAccounts()
        Sta.Run(Sub()
                    Using f As New Common_Objects.frmGLReportOptions(1, False, False, Nothing, False, Nothing, False, False, False, True)
                        Dim list As Object = f.GetType().GetField("_clbGLAccounts", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                        Assert.Equal({"1000 - Operating Cash", "1010 - Reserve Cash", "1020 - Money Market"},
                                     CType(list.Items, IEnumerable).Cast(Of Object)().Select(Function(i) CStr(i.Text)).ToArray())
                    End Using
                End Sub)
    End Sub
End Class
