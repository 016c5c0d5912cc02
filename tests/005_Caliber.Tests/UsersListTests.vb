Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Admin > Users lists the sample's employees; the assistant (Daniel Kim) among them (the form leaves
' out EmployeeID 2, the program's own administrator, which the sample book keeps free).
Public Class UsersListTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    Public Sub New(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(db.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(db.Data)
    End Sub

    <Fact>
    Public Sub Users_ListsTheAssistant()
        Dim listed As String() = Nothing
        Sta.Run(Sub()
                    Using f As New Caliber.frmUsers()
                        f.Show()
                        f.LoadForm()
                        Dim grid = CType(GetType(Caliber.frmUsers).GetProperty("dgUsers", Any).GetValue(f), ControlsLib.DJDataGridView)
                        listed = grid.AllRows.Select(Function(r) CType(r.Tag, Common_Objects.Employee).FirstName & " " & CType(r.Tag, Common_Objects.Employee).LastName).ToArray()
                    End Using
                End Sub)
        Assert.Equal({"Grace Hill", "Daniel Kim", "Maria Lopez"}, listed)
    End Sub
End Class
