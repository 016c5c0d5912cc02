Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Veltalix payments: invoices paid through Veltalix and the Veltalix pay automation setting, on the sample book,
' behind the edition check.
Public Class VeltalixPaymentTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Reports.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    ' Pay Selected Invoices (the Invoice Viewer, filter Ready to Pay, GL-1002 ticked; Make Payments in Pending
    ' Invoice Payments) when GL-1002 is paid through Veltalix: the payment is saved as a Veltalix payment, not printed as a check.
    <Fact>
    Public Sub AVeltalixInvoicePayment_IsNotPrintedAsACheck()
        Caliber.Globals.gCore.LoadStubs()
        Sta.Run(Sub()
                    Caliber.Globals.gUserSettingsPath = IO.Path.GetTempPath()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), viewer As New Caliber.frmInvoiceViewer(),
                          answering As Timer = Closer(Sub()
                                                          For Each f In Application.OpenForms.OfType(Of Caliber.frmInvoicePayments)().Where(Function(d) d.Visible AndAlso d.Tag Is Nothing).ToArray()
                                                              f.Tag = "paying"
                                                              f.BeginInvoke(New Action(AddressOf f.btnMakePayments.PerformClick))
                                                          Next
                                                          AnswerModal()
                                                      End Sub)
                        tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                        host.Controls.Add(tv.uAdmin)
                        host.Show()
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        tv.LoadControl()
                        host.Controls.Add(viewer)
                        viewer.bbcboFilters.EditValue = "Ready to Pay"
                        viewer.bbRefresh.PerformClick()
                        Dim gl = viewer.dgMain.AllRows.Single(Function(r) CStr(CType(r.Tag, DataRow)("InvoiceNumber")) = "GL-1002")
                        CType(gl.Tag, DataRow)("PaymentTypeID") = CInt(AlmeVo.Enums.PaymentTypes.Veltalix) ' the invoice's payment type
                        viewer.dgMain.AllRows.ForEach(Sub(r) viewer.dgMain.SetCellValue(r, viewer.colCheck.Index, r Is gl))
                        viewer.bbPayInvoices.PerformClick()
                    End Using
                End Sub)
        Dim paid = mDB.Read("SELECT p.PaymentType, p.Printed, p.CheckNumber FROM Payments p JOIN AppliedPaymentsAP a ON a.PaymentID = p.PaymentID JOIN Invoices i ON i.InvoiceID = a.InvoiceID WHERE i.InvoiceNumber = ?", "GL-1002")
        Assert.Equal({"-9|False|0"}, paid.Rows.Cast(Of DataRow)().Select(Function(r) r(0) & "|" & r(1) & "|" & r(2)).ToArray())
    End Sub

    ' A dialog the payment run opens is answered as a user does: the date and print dialogs with their
    ' defaults, each message with OK.
    Private Shared Sub AnswerModal()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
            If TypeOf f Is SharedObjects.frmSelectDate Then
                CType(Member(f, "_btnSave"), Button).PerformClick()
            Else
                f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))?.PerformClick()
            End If
        Next
    End Sub

    ' Veltalix taken into the accepted AP payment types, then Veltalix pay automation
    ' switched on and off again in Management Company settings: the off switch takes Veltalix's type off.
    <Fact>
    Public Sub VeltalixAutomationSwitchedOff_TakesVeltalixOffTheAcceptedPaymentTypes()
        Sta.Run(Sub()
                    Using types As New Caliber.frmAcceptedAPPaymentTypes()
                        types.Show()
                        Dim list = CType(Member(types, "clbTypes"), CheckedListBox)
                        For i = 0 To list.Items.Count - 1
                            list.SetItemChecked(i, list.Items(i).ToString() = "Veltalix")
                        Next
                        Click(types, "btnOK")
                    End Using
                    Assert.Equal(512, Caliber.Globals.gMgmtCO.AcceptedPaymentTypes)
                    For Each allow In {True, False}
                        Using boxes = Closer(Sub() Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal).ToList().ForEach(Sub(d) d.Close())),
                              f As New Caliber.frmManagementCompanySettings()
                            f.Show()
                            Member(f, "chkEnableVeltalixPayAutomation").Checked = allow
                            Click(f, "btnSave")
                        End Using
                    Next
                    Assert.Equal(0, New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr).AcceptedPaymentTypes)
                End Sub)
    End Sub
End Class
