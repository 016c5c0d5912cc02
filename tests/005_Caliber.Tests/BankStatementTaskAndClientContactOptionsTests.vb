Imports System.Windows.Forms
Imports Xunit

' The bank statement download task (frmBankStatementSchedulerSettings, as the scheduler opens it for
' a new task) saved for an FTPS server whose port is left blank, on the sample book.
Public Class BankStatementDownloadTaskTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' With no encryption, the task keeps the FTP port 21, not the SSH port.
    <Fact>
    Public Sub FtpsServerWithBlankPort_SavesTheFtpPort()
        Dim si As New Common_Objects.ScheduleItem
        Sta.Run(Sub()
                    Using answerer = Answer(Sub(d) d.Close()), f As New Common_Objects.frmBankStatementSchedulerSettings(si)
                        f.Show()
                        Dim banks = CType(Member(f, "cmbBanks"), ControlsLib.BMComboBox)
                        banks.SelectedItem = banks.Items.Cast(Of Common_Objects.ListItem)().First(Function(li) CInt(li.Value) = AlmeVo.Enums.BankTypes.Not_Set)
                        Dim output = CType(Member(f, "cmbOutputType"), ControlsLib.BMComboBox)
                        output.SelectedItem = output.Items.Cast(Of SharedObjects.ComboObj)().First(Function(c) c.ID = AlmeVo.Enums.ScheduleItemOutputTypes.FTPoverSSL)
                        CType(Member(f, "txtHostName"), ControlsLib.DJTextBox).Text = "ftps.example.test"
                        CType(Member(f, "txtUsername"), ControlsLib.DJTextBox).Text = "statements"
                        CType(Member(f, "txtPassword"), ControlsLib.DJTextBox).Text = "secret"
                        Click(f, "btnSave")
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                    End Using
                End Sub)
        Dim port = mDB.Read("SELECT ParamValue FROM ScheduleItemParams WHERE ParentID = ? AND ParamType = ? AND NOT IsDeleted",
                            si.ItemID, CInt(AlmeVo.Enums.SchedulerParamTypes.Server_Port))
        Assert.Equal("21", CStr(port.Rows(0)(0)))
    End Sub
End Class

' Reporting > CTA Client Contact (frmCTAClientContactReportOptions, as frmReports_WinForms opens it):
' OK with "All Clients" unticked and no client ticked keeps the options open.
Public Class ClientContactReportOptionsTests
    Implements IClassFixture(Of LocalDatabase)

    Public Sub New(db As LocalDatabase)
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    <Fact>
    Public Sub OkWithNoClientChosen_KeepsTheOptionsOpen()
        Dim result As DialogResult = DialogResult.None
        Dim told As String = ""
        Sta.Run(Sub()
                    Using answerer = Answer(Sub(d)
                                                told &= CStr(Member(d, "msgbox_text"))
                                                d.Close()
                                            End Sub), f As New Common_Objects.frmCTAClientContactReportOptions()
                        f.Show()
                        Click(f, "btnOK")
                        result = f.DialogResult
                    End Using
                End Sub)
        Assert.NotEqual(DialogResult.OK, result)
        Assert.Contains("Please select at least one Client.", told)
    End Sub
End Class
