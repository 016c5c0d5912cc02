Imports System.Windows.Forms
Imports Xunit

' A printed check: check 2001 of Harbor View Rentals printed for its invoice as Pay Invoices prints a check (CheckPrinting),
' to the default printer, the print queue of services.sh.
' With the stand-in services up (a printer among them), a run of its own (.ci/test: the trait Needs=services).
<Trait("Needs", "services")>
Public Class CheckPrintingPageTests
    Implements IClassFixture(Of LocalDatabase), IClassFixture(Of StandInServices)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mQueue As StandInServices

    Public Sub New(db As LocalDatabase, queue As StandInServices)
        mDB = db
        mQueue = queue
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
    End Sub

    ' The check and its two stubs land at their size: each picture at its own resolution, 304 dots an inch, so the
    ' whole check (2550 dots wide) lies on the letter page.
    <Fact>
    Public Sub Check_PrintsEachPictureAtItsResolution()
        Sta.Run(Sub()
                    Using answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub()
                                                      For Each m In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                                          m.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "OK")?.PerformClick()
                                                      Next
                                                  End Sub
                        Dim d As CaliberData.Data = mDB.Data
                        Dim p As New APClasses.Payment(mDB.Read("EXEC LoadPayment ?", mDB.Read("SELECT PaymentID FROM Payments WHERE CheckNumber = ? AND ClientID = ?", "2001", 2).Rows(0)(0)).Rows(0), d.ConnectionString, d.URL, d.ConnectionType, 1)
                        p.Invoices.Add(New APClasses.Invoice(mDB.Read("EXEC LoadInvoicesLinkedToPayment ?", p.PaymentID).Rows(0), d.ConnectionString, d.URL, d.ConnectionType, 1))
                        Dim client As New APClasses.ClientAccountCollection(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.ClientID = p.ClientID, .APBasis = p.APBasis}
                        Dim account As New APClasses.AccountPaymentCollection(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.ClientID = p.ClientID, .AccountID1 = p.PaymentGLAccountID1}
                        Assert.True(New APClasses.CheckPrinting(False, False, d.ConnectionString, d.URL, d.ConnectionType, 1).PrintCheck(p, account, client, False, "Invoice # BSE-1990", New PrintDialog()))
                    End Using
                End Sub)
        Dim pdf = Assert.Single(StandInServices.WaitFor(Function() mQueue.Printed, 1))
        Dim images = StandInServices.ImageList(pdf)
        ' Columns: page num type width height ... object ID x-ppi y-ppi.
        Assert.Equal({"304x304"}, images.Select(Function(i) i(12) & "x" & i(13)).Distinct().ToArray())
    End Sub
End Class
