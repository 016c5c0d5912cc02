Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Check printing: the amount in words that a check reads, for a payment as the data host keeps it (its money), on the
' local database (db/setup.sh sample).
Public Class CheckAmountWordsTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
    End Sub

    ' Check 2001 of Harbor View Rentals ($180.00), loaded and drawn as the payments window draws a check it doesn't print: its
    ' amount line reads ONE HUNDRED EIGHTY AND 00/100 (the cents of 180, not the four digits the data host keeps).
    <Fact>
    Public Sub CheckOf180Dollars_ReadsAnd00Cents()
        Dim words As String = Nothing
        Sta.Run(Sub()
                    ' A message the drawing shows (a bank detail the check lacks) is answered with OK, as a user does.
                    Dim answerer As New Timer With {.Interval = 300, .Enabled = True}
                    AddHandler answerer.Tick, Sub()
                                                  For Each m In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                                      m.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "OK")?.PerformClick()
                                                  Next
                                              End Sub
                    Dim d As CaliberData.Data = mDB.Data
                    Dim id = mDB.Read("SELECT PaymentID FROM Payments WHERE CheckNumber = ? AND ClientID = ?", "2001", 2).Rows(0)(0)
                    Dim p As New APClasses.Payment(mDB.Read("EXEC LoadPayment ?", id).Rows(0), d.ConnectionString, d.URL, d.ConnectionType, 1)
                    p.Invoices.Add(New APClasses.Invoice(mDB.Read("EXEC LoadInvoicesLinkedToPayment ?", p.PaymentID).Rows(0), d.ConnectionString, d.URL, d.ConnectionType, 1))
                    Dim client As New APClasses.ClientAccountCollection(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.ClientID = p.ClientID, .APBasis = p.APBasis}
                    Dim account As New APClasses.AccountPaymentCollection(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.ClientID = p.ClientID, .AccountID1 = p.PaymentGLAccountID1}
                    Dim printer As New APClasses.CheckPrinting(False, False, d.ConnectionString, d.URL, d.ConnectionType, 1)
                    Assert.True(printer.PrintCheck(p, account, client, True, "Invoice # BSE-1990", New PrintDialog()))
                    Using page As New Bitmap(850, 1100), g As Graphics = Graphics.FromImage(page)
                        words = CStr(GetType(APClasses.CheckPrinting).GetMethod("GetAmountText", Any).Invoke(printer, New Object() {p.Amount, g}))
                    End Using
                    answerer.Dispose()
                End Sub)
        Assert.StartsWith("ONE HUNDRED EIGHTY AND 00/100", words.ToUpperInvariant())
    End Sub
End Class
