Imports System.Windows.Forms
Imports Xunit

' The entry fields of Accounting > Deposit Entry follow the field list of its settings (the gear's
' list): a field left out of the list is not shown.
Public Class DepositEntryFieldListTests
    Implements IClassFixture(Of LocalDatabase)

    Public Sub New(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        Caliber.Globals.gCore = New DataCore.Core(db.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    ' Description taken off the list: its box and its caption are hidden, while Amount still shows.
    <Fact>
    Public Sub FieldTakenOffTheList_IsHidden()
        Dim shown As String() = Nothing
        Sta.Run(Sub()
                    Using f As New Caliber.frmDepositEntry()
                        f.Show()
                        Invoke(f, "frmDepositEntry_Activated", f, EventArgs.Empty)
                        Dim settings = Field(Of Common_Objects.DepositEntrySettings)(f, "mDESettings")
                        settings.ControlsList.Remove("Description")
                        Try
                            Invoke(f, "ConfigureDataEntryArea")
                            shown = {"txtDescription", "lblDescription", "txtAmount", "lblAmount"}.Where(Function(n) Field(Of Control)(f, n).Visible).ToArray()
                        Finally
                            ' The list is saved when the form closes; it is left as it was.
                            settings.ControlsList.Add("Description")
                        End Try
                    End Using
                End Sub)
        Assert.Equal({"txtAmount", "lblAmount"}, shown)
    End Sub

End Class
