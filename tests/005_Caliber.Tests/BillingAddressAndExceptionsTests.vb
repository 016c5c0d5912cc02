' Checks three client jobs through the program's own forms: saving a billing address choice,
' adding account exceptions, and listing a printed statement among a delinquency's letters. The
' constructor points every global data object at the fixture's shared database, logs in, builds
' the core and makes client 1 current before any form opens. Each test then drives a form on an
' STA thread. Dialogs the forms raise are handled by an Answer callback. Results are read back
' from the forms' controls through Member.
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' A client's billing address choice, account exceptions and delinquency statements: each job through the program's own forms on the sample book, behind the
' edition check.
Public Class BillingAddressAndExceptionsTests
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
        ' The user is set before logging in. The assertion passes the error text as its failure
        ' message.
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        ' Stubs are loaded before the client lookup at the end of the constructor, which runs on
        ' this core.
        Caliber.Globals.gCore.LoadStubs()
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        ' The delinquency part keeps its own data object (Delinquency.Globals.DT).
        GetType(Delinquency.Delinquency).Assembly.GetType("Delinquency.Globals").GetField("_mDT", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, mDB.Data)
        ' Client 1 becomes current because the billing address form is built from
        ' CurrentClientFull.
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, 1))
    End Sub

    ' Client Info > Billing Address: "Same as Official Address" and "Same as Management Company
    ' Address", saved, are the choices the form shows when it opens again.
    <Fact>
    Public Sub ClientBillingAddress_ReopensWithTheChoiceSaved()
        Sta.Run(Sub()
                    ' Each choice is a radio group index. For example, choice 1 is saved, and the
                    ' reopened form must show SelectedIndex 1.
                    For Each choice In {0, 1}
                        Using f As New Caliber.frmChangeClientDetailsInfo(Caliber.Globals.gCore.CurrentClientFull)
                            f.Show()
                            CType(Member(f, "rdoAddressTypes"), DevExpress.XtraEditors.RadioGroup).SelectedIndex = choice
                            Click(f, "btnSave")
                        End Using
                        ' Client 1 is reloaded after the save, so the second form reads the client
                        ' as it stands after saving.
                        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, 1))
                        Using f As New Caliber.frmChangeClientDetailsInfo(Caliber.Globals.gCore.CurrentClientFull)
                            f.Show()
                            Assert.Equal(choice, CType(Member(f, "rdoAddressTypes"), DevExpress.XtraEditors.RadioGroup).SelectedIndex)
                        End Using
                    Next
                End Sub)
    End Sub

    ' Account > Exceptions: a delinquency exception and a billing exception added with New open
    ' again in their own forms with Edit.
    <Fact>
    Public Sub AccountExceptionsAdded_OpenWithEdit()
        Sta.Run(Sub()
                    ' Kind is the index picked in the selection drop-down: 0 for a delinquency
                    ' exception, 1 for a billing exception.
                    For Each kind In {0, 1}
                        Dim seen As New HashSet(Of Form), opened As New List(Of Type)
                        Using host As New Form(), uc As New Caliber.ucExceptions(),
                              dialogs = Answer(Sub(d)
                                                   ' A dialog the callback has already handled is
                                                   ' skipped, so each form is recorded and answered
                                                   ' only once.
                                                   If Not seen.Add(d) Then Return
                                                   opened.Add(d.GetType())
                                                   If TypeOf d Is SharedObjects.FrmSelectFromDropDown1 Then
                                                       Member(d, "cmbItems").SelectedIndex = kind
                                                       Click(d, "btnSelect")
                                                   ElseIf opened.Count = 2 AndAlso TypeOf d Is Caliber.frmLateFeeException Then
                                                       Member(d, "txtReason").Text = "Payment plan"
                                                       Member(d, "chkDelinquency").Checked = True
                                                       Click(d, "btnSave")
                                                   ElseIf opened.Count = 2 AndAlso TypeOf d Is Common_Objects.frmBillingException Then
                                                       Member(d, "txtReason").Text = "Billing on hold"
                                                       Member(d, "chkAll").Checked = True
                                                       Click(d, "btnSave")
                                                   Else
                                                       d.Close()
                                                   End If
                                               End Sub)
                            host.Controls.Add(uc)
                            host.Show()
                            ' The control starts with an empty exception list for account 1, so
                            ' one New leaves exactly one exception.
                            uc.LoadControl(New List(Of Common_Objects.AccountException), 1, False)
                            Click(uc, "tsbNew")
                            Assert.Equal(1, uc.Exceptions.Count)
                            ' The first row is focused so that Edit acts on the exception just
                            ' added.
                            CType(Member(uc, "gvMain"), DevExpress.XtraGrid.Views.Grid.GridView).FocusedRowHandle = 0
                            Click(uc, "tsbEdit")
                        End Using
                        ' Three dialogs are expected: selection, the New editor and the Edit
                        ' editor. The Edit editor must be the same type as the New one.
                        Assert.Equal(3, opened.Count)
                        Assert.Equal(opened(1), opened(2))
                    Next
                End Sub)
    End Sub

    ' Delinquency viewer > a delinquency's Letters tab: a printed account statement is listed there
    ' and its right-click menu offers Reprint.
    <Fact>
    Public Sub PrintedStatement_IsListedWithLetters_AndOffersReprint()
        Dim ds As New DataSet, er As String = ""
        ' If the client has no delinquency, MIN returns NULL and the CInt below throws.
        Assert.True(mDB.Data.SelectFill("SELECT MIN(DelinquencyID) AS ID FROM Delinquencies WHERE ClientID = 1", "D", ds, er), er)
        Dim id = CInt(ds.Tables("D").Rows(0)("ID"))
        ' The log entry the viewer's Print Statement writes once the statement is printed.
        Dim printed As New Common_Objects.DelinquencyAction(id, 0) With {.Action = "Printed 'Account Statement'.", .ActionDate = Date.Today,
                                                                         .ActionType = AlmeVo.Enums.DelinquencyActions.PrintedStatement}
        ' The action is stored before the viewer opens, so the viewer loads it with the
        ' delinquency.
        Assert.True(printed.Save(er, mDB.Data), er)
        Sta.Run(Sub()
                    Using f As New Caliber.frmDelinquency(id, 1)
                        f.Show()
                        ' The tab holding the letters grid is selected before the grid is read.
                        Member(f, "TabControl1").SelectedTabPage = Member(f, "tpActions")
                        Dim letters = CType(Member(f, "dgLetters"), ControlsLib.DJDataGridView)
                        ' Single fails if "Account Statement" appears in column 1 zero times or
                        ' more than once.
                        Dim row = letters.AllRows.Single(Function(r) CStr(letters.GetCellValue(r, 1)) = "Account Statement")
                        letters.SelectRow(row)
                        ' The menu is never actually opened, so its Opening handler is called
                        ' directly with no sender and a fresh CancelEventArgs. The Reprint item's
                        ' enabled state is then read.
                        Invoke(f, "cmnuLetters_Opening", Nothing, New System.ComponentModel.CancelEventArgs())
                        Assert.True(CType(Member(f, "ReprintToolStripMenuItem"), ToolStripMenuItem).Enabled)
                    End Using
                End Sub)
    End Sub

End Class
