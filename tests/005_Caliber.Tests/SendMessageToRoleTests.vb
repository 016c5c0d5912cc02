' Sends one message to a user role through the Send Message form and checks that each user of that
' role got an alert. The constructor sets the data access, login, management and core globals
' before the form is created.
Imports System.Windows.Forms
Imports Xunit

' Send Message to a user role (the recipients' role view), on the sample book.
Public Class SendMessageToRoleTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    ' Ticking the Community Manager role sends the message to both of its community managers (employees 3 and 4).
    <Fact>
    Public Sub AMessageToARole_ReachesEachOfItsUsers()
        Dim er As String = ""
        Sta.Run(Sub()
                    Using f As New Caliber.frmSendMessage()
                        f.Show()
                        CType(Member(f, "txtMessage"), Control).Text = "Office closed Friday"
                        Dim tree = CType(Member(Member(f, "ucRecipients"), "tvMain"), DevExpress.XtraTreeList.TreeList)
                        ' The role node is found by its caption rather than its ID; First throws
                        ' if no such role is listed.
                        tree.Nodes(0).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) CType(n.Tag, SharedObjects.ComboObj).Text = "Community Manager").Checked = True
                        Click(f, "btnSend")
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                    End Using
                End Sub)
        For Each userID In {3, 4}
            ' A new DataSet for each user keeps one user's rows from satisfying the next user's
            ' check.
            Dim ds As New DataSet
            Dim params = {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, userID, "@UserID", ParameterDirection.Input),
                          AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, New Date(2000, 1, 1), "@Since", ParameterDirection.Input)}
            Assert.True(mDB.Data.ExecuteSPFill("[GetNewUserAlerts]", params, "A", ds, er), er)
            ' Contains only needs one matching alert per user, so alerts from earlier runs do no
            ' harm.
            Assert.Contains(ds.Tables("A").Rows.Cast(Of DataRow)(), Function(r) CStr(r("AlertText")).EndsWith("Office closed Friday"))
        Next
    End Sub
End Class
