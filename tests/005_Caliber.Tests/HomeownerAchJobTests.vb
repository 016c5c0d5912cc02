Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The homeowner ACH job on the sample book: Willow Creek HOA activated as a user does it (its dashboard's Change
' dialog, Active ticked), then the main window's Generate ACH File (First Community Bank; the picker's client ticked
' with Check All, which ticks its two drafting homes, WCH-0002 and WCH-0003; the file named in the save dialog).
Public Class HomeownerAchJobTests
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
    End Sub

    ' The NACHA file debits the two ticked homes, each from its own bank account (the numbers the ACH Definitions form
    ' stored), and no account of another association.
    <Fact>
    Public Sub GenerateAchFile_DebitsTheTwoTickedHomesOnly()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "homeowner-ach-" & Guid.NewGuid().ToString("N") & ".txt")
        Sta.Run(Sub()
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
                    Using main As New Caliber.frmMain(), uc As New Caliber.ucClient(), answer As New Timer With {.Interval = 200, .Enabled = True}
                        Caliber.Globals.fMain = main
                        AddHandler answer.Tick, Sub()
                                                    ' The innermost dialog only (the last shown): a message box of the worker's end may stand over the one before it.
                                                    For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).Reverse().Take(1).Where(Function(x) x.Tag Is Nothing).ToArray()
                                                        f.Tag = "answered"
                                                        If TypeOf f Is Caliber.frmChangeClientInfo Then
                                                            Field(Of CheckBox)(f, "chkActive").Checked = True
                                                            Field(Of Button)(f, "btnOK").PerformClick()
                                                        ElseIf TypeOf f Is Caliber.frmBankSelector Then
                                                            Dim banks = f.Controls.OfType(Of ListBox)().Single()
                                                            banks.SelectedItem = banks.Items.Cast(Of Common_Objects.Bank)().Single(Function(b) b.BankID = 1)
                                                            f.DialogResult = DialogResult.OK
                                                        ElseIf TypeOf f Is Caliber.frmACHTimeOptions Then
                                                            Field(Of Button)(f, "btnSave").PerformClick()
                                                        ElseIf TypeOf f Is Caliber.frmClientAndUnitAccountSelect Then
                                                            Dim tree = Field(Of DevExpress.XtraTreeList.TreeList)(f, "tvMain")
                                                            tree.Nodes(0).Expanded = True
                                                            Field(Of Button)(f, "btnCheckAll").PerformClick()
                                                            Field(Of Button)(f, "btnOK").PerformClick()
                                                        ElseIf f.GetType().Name = "DialogForm" Then
                                                            Dim dialog = f.GetType().GetField("owner", Any).GetValue(f)
                                                            CType(GetType(FileDialog).GetField("fileNameComboBox", Any).GetValue(dialog), Control).Text = file
                                                            GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Any).Invoke(dialog, {dialog, EventArgs.Empty})
                                                        Else
                                                            Dim ok = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "OK" OrElse b.Text = "&OK")
                                                            If ok IsNot Nothing Then ok.PerformClick() Else f.Tag = Nothing
                                                        End If
                                                    Next
                                                End Sub
                        Click(uc, "btnChange")
                        main.GenerateACHFileToolStripMenuItem1.PerformClick()
                        Sta.WaitFor(Function() IO.File.Exists(file) AndAlso Not Field(Of System.ComponentModel.BackgroundWorker)(main, "bwACH").IsBusy)
                    End Using
                End Sub)
        Dim debits = IO.File.ReadAllLines(file).Where(Function(l) l.StartsWith("627")).Select(Function(l) l.Substring(3, 26).Trim() & " " & l.Substring(29, 10) & " " & l.Substring(39, 15).Trim()).ToArray()
        IO.File.Delete(file)
        Assert.Equal({"123000848000111222 0000015000 WCH-0002", "123000848000333444 0000015000 WCH-0003"}, debits)
    End Sub
End Class
