' Drives the Send Message form against the shared local database and then checks the alerts it
' stored. The constructor points each module's global data access at the fixture's connection,
' logs in, and builds the management, core and deposit-settings globals before any form is made.
' Each test works the form inside Sta.Run and queries the database only after that block returns.
Imports System.Windows.Forms
Imports Xunit

' Send Message, on the sample book, behind the edition check.
Public Class SendMessageTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Reports.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        ' Passing er as the assert message makes a failed login report the error text it returned.
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    ' A message sent with Send Message arrives as an alert whose subject is "Message".
    <Fact>
    Public Sub ASentMessage_ArrivesAsAMessageAlert()
        Dim er As String = ""
        Sta.Run(Sub()
                    Using f As New Caliber.frmSendMessage()
                        f.Show()
                        CType(Member(f, "txtMessage"), Control).Text = "Gate code changes Monday"
                        Dim tree = CType(Member(Member(f, "ucRecipients"), "tvMain"), DevExpress.XtraTreeList.TreeList)
                        ' This ticks the child of the first root whose ComboObj ID is 1, the user
                        ' whose alerts are read below; First throws and fails the test if no such
                        ' node exists.
                        tree.Nodes(0).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) CType(n.Tag, SharedObjects.ComboObj).ID = 1).Checked = True
                        Click(f, "btnSend")
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                    End Using
                End Sub)
        Dim ds As New DataSet
        ' The 2000-01-01 Since date is early enough that an alert made by this run is always
        ' returned.
        Dim params = {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@UserID", ParameterDirection.Input),
                      AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, New Date(2000, 1, 1), "@Since", ParameterDirection.Input)}
        Assert.True(mDB.Data.ExecuteSPFill("[GetNewUserAlerts]", params, "A", ds, er), er)
        ' Last is used because earlier runs on the same database can leave alerts with this text,
        ' and EndsWith matches only the end of the alert text.
        Dim alert As New Alerts.Alert(ds.Tables("A").Rows.Cast(Of DataRow).Last(Function(r) CStr(r("AlertText")).EndsWith("Gate code changes Monday")))
        Assert.Equal("Message", alert.MessageSubject)
    End Sub

    ' Send with no recipient ticked is refused: the form stays open and no message is saved.
    <Fact>
    Public Sub SendWithNoRecipientTicked_IsRefused()
        Sta.Run(Sub()
                    Using f As New Caliber.frmSendMessage(), t = Answer(Sub(d) d.Close())
                        f.Show()
                        CType(Member(f, "txtMessage"), Control).Text = "Pool opens in June"
                        Click(f, "btnSend")
                        ' Only the absence of an OK result is required, whatever else the dialog
                        ' result is.
                        Assert.NotEqual(DialogResult.OK, f.DialogResult)
                    End Using
                End Sub)
        ' The leading % matches any text before the message, mirroring the EndsWith check above.
        Assert.Equal(0, mDB.Read("SELECT AlertID FROM Alerts WHERE AlertText LIKE ?", "%Pool opens in June").Rows.Count)
    End Sub
End Class
