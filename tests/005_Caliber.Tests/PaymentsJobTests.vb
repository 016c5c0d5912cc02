Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The payments jobs of the program (deposits, lockbox, application of payments, ACH, delinquency,
' interest) through its own forms and classes, on the local database (db/setup.sh sample),
' started behind the edition check as the other tests of this project are.
Public Class PaymentsJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    Private Sub Exec(sql As String)
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL(sql, er), er)
    End Sub

    Private Function Scalar(sql As String) As Object
        Dim er As String = "", o As Object = Nothing
        Assert.True(mDB.Data.SelectScalarObject(sql, o, "o", er), er)
        Return o
    End Function

    Private Shared Sub Invoke(target As Object, name As String)
        target.GetType().GetMethod(name, Any).Invoke(target, If(target.GetType().GetMethod(name, Any).GetParameters().Length = 0, Nothing, New Object() {Nothing, EventArgs.Empty}))
    End Sub

    ' Deposits: a new register opened from the register picker (New) is listed, open, by the
    ' picker of the same client and bank account, with the bank account's name.
    <Fact>
    Public Sub DepositRegister_OpenedFromThePicker_IsListedOpenForItsClientAndBankAccount()
        Exec("DELETE FROM DepositItems; DELETE FROM Deposits; DELETE FROM Accounts WHERE AccountID = 901; " &
             "INSERT INTO Accounts (AccountID, ClientID, AccountName) VALUES (901, 1, 'Operating Checking')")
        Dim newID As Integer = 0
        Sta.Run(Sub()
                    Using f As New Caliber.frmSelectOpenDepositRegister(1, 901, 0)
                        Invoke(f, "btnNew_Click")
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                        newID = f.DepositID
                    End Using
                    Using f As New Caliber.frmSelectOpenDepositRegister(1, 901, 0)
                        Invoke(f, "LoadOpenDeposits")
                        Dim grid = CType(GetType(Caliber.frmSelectOpenDepositRegister).GetField("_dgMain", Any).GetValue(f), ControlsLib.DJDataGridView)
                        Dim dep = Assert.IsType(Of Common_Objects.Deposit)(Assert.Single(grid.AllRows).Tag)
                        Assert.Equal(newID, dep.DepositID)
                        Assert.True(dep.IsOpen)
                        Assert.Equal("Willow Creek HOA|Operating Checking", dep.ClientName & "|" & dep.AccountName)
                    End Using
                End Sub)
        Assert.True(newID > 0)
    End Sub

End Class
