Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Deposit entry through frmDepositEntry as Accounting > Deposit Entry opens it,
' behind the edition check, on the sample book (Willow Creek HOA: Ana Silva's account 2, James
' Carter's account 1; its payment code PMT debits Operating Cash, account 1, and credits Homeowner
' Receivables, account 3).
Public Class DepositEntryTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    ' Two checks (50.00 from Ana Silva, 175.00 from James Carter), each found by the owner search (its
    ' grid showing the owner's name), entered with the payment code and posted: a payment on each
    ' home's account and one deposit in the ledger, Operating Cash against Homeowner Receivables, which Chart of accounts >
    ' View on Operating Cash lists as Dep Entry and whose View opens the deposit entry batch.
    <Fact>
    Public Sub DepositOfTwoChecks_PostsAPaymentOnEachHomesAccount()
        Dim source As Object = Nothing, batch As Boolean = False
        Sta.Run(Sub()
                    Using f As New Caliber.frmDepositEntry(), answering As New Timer With {.Interval = 300, .Enabled = True}
                        ' The batch description asked for at posting is taken as offered; the
                        ' report shown after it is closed.
                        AddHandler answering.Tick, Sub()
                                                       For Each d As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                                           If d.Visible AndAlso d.Text = "Batch Description" Then d.DialogResult = DialogResult.OK
                                                           If d.Visible AndAlso d.GetType().Name = "frmSuperReportViewer" Then d.Close()
                                                       Next
                                                   End Sub
                        f.Show()
                        ' Its first activation loads the owners (no window manager raises Activated under Xvfb).
                        Invoke(f, "frmDepositEntry_Activated", f, EventArgs.Empty)
                        Dim uSO As Caliber.ucSearchOwner = Field(Of Caliber.ucSearchOwner)(f, "uSO")
                        For Each check In {Tuple.Create("Silva", "1001", "50.00"), Tuple.Create("Carter", "2002", "175.00")}
                            Field(Of Control)(uSO, "txtLastName").Text = check.Item1
                            Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(uSO, "gvMain")
                            Assert.Equal(1, gv.RowCount)
                            Assert.Contains("DisplayName", gv.VisibleColumns.Cast(Of DevExpress.XtraGrid.Columns.GridColumn)().Select(Function(c) c.FieldName))
                            gv.FocusedRowHandle = 0
                            gv.SelectRow(0)
                            Invoke(uSO, "gvMain_DoubleClick", gv, EventArgs.Empty)
                            Dim codes = Field(Of ComboBox)(f, "cboPostingCode")
                            codes.SelectedItem = codes.Items.Cast(Of Object)().Single(Function(c) CStr(c.PostingCode) = "PMT")
                            Field(Of Control)(f, "txtRefNumber").Text = check.Item2
                            Field(Of Control)(f, "txtAmount").Text = check.Item3
                            Click(f, "btnEnter")
                        Next
                        Click(f, "btnPost")
                    End Using
                    Caliber.Globals.gUserSettingsPath = IO.Path.GetTempPath()
                    Using v As New Caliber.frmGLViewer()
                        v.LoadForm(Common_Objects.CommonFunctions.GetAccount(1, mDB.Data), New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1), True, Drawing.Point.Empty, New Drawing.Size(1000, 600))
                        Dim grid = Field(Of ControlsLib.DJDataGridView)(v, "_dgMainGL")
                        Dim row = grid.AllRows.First(Function(r) CType(r.Tag, DataRow)("Description").ToString().StartsWith("Deposit"))
                        grid.SelectRow(row)
                        source = grid.GetCellValue(row, 2)
                        Using closing = Closer(Sub() Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToList().ForEach(Sub(x) x.Close()))
                            v.bbiView.PerformClick()
                        End Using
                        batch = Application.OpenForms.OfType(Of Caliber.frmDepositEntryBatchViewer)().Any()
                    End Using
                End Sub)
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill("SELECT UnitAccountID, RefNumber, Amount, GLTransactionID FROM ARTransactions WHERE PostingDate = CURRENT_DATE ORDER BY UnitAccountID", "AR", ds, er), er)
        Dim ar = ds.Tables("AR").Rows.Cast(Of DataRow)()
        Assert.Equal({"1 2002 -175", "2 1001 -50"}, ar.Select(Function(r) $"{r(0)} {r(1)} {CDec(r(2)):0.##}").ToArray())
        Dim gl = mDB.Read("SELECT AccountID, Debit, Amount FROM GeneralLedger WHERE TransactionID = ? AND Description LIKE 'Deposit%' ORDER BY AccountID", CInt(ar.First()(3)))
        Assert.Equal({"1 True 225", "3 False 225"}, gl.Rows.Cast(Of DataRow)().Select(Function(r) $"{r(0)} {r(1)} {CDec(r(2)):0.##}").ToArray())
        Assert.Equal("Dep Entry", source)
        Assert.True(batch)
    End Sub

    ' The owner search's settings (gear): client selector on with Willow Creek HOA chosen, then off,
    ' then on again with the association still shown in the selector. The search lists that
    ' association's owners.
    <Fact>
    Public Sub OwnerSearch_ClientSelectorBackOn_ListsTheChosenAssociationsOwners()
        Dim settings As String = Common_Objects.Globals.gUserItemsPath & "frmDepositEntry_ownersearch.bin"
        Dim clients As New List(Of String)
        IO.File.Delete(settings)
        Try
            Sta.Run(Sub()
                        Dim selectorOn As Boolean
                        Using f As New Caliber.frmDepositEntry(), answerer = Answer(Sub(d)
                                                                                      If TypeOf d Is Caliber.frmConfigureOwnerSearch Then
                                                                                          Member(d, "chkShowClientSelector").Checked = selectorOn
                                                                                          Click(d, "btnSave")
                                                                                      End If
                                                                                  End Sub)
                            f.Show()
                            Invoke(f, "frmDepositEntry_Activated", f, EventArgs.Empty)
                            Dim uSO As Caliber.ucSearchOwner = Field(Of Caliber.ucSearchOwner)(f, "uSO")
                            selectorOn = True
                            Invoke(uSO, "pbGear_Click")
                            Member(uSO, "cboClients").EditValue = 1
                            selectorOn = False
                            Invoke(uSO, "pbGear_Click")
                            selectorOn = True
                            Invoke(uSO, "pbGear_Click")
                            Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(uSO, "gvMain")
                            clients.AddRange(Enumerable.Range(0, gv.RowCount).Select(Function(i) CStr(gv.GetRowCellValue(i, "ClientName"))).Distinct())
                        End Using
                    End Sub)
        Finally
            IO.File.Delete(settings)
        End Try
        Assert.Equal({"Willow Creek HOA"}, clients)
    End Sub

End Class
