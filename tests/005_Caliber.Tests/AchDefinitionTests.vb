Imports System.Windows.Forms
Imports Xunit

' Homeowner ACH: a home's bank account, entered on its ACH Definition form (ACH Definitions > Edit > Save),
' is stored as the program writes it (encrypted) and read back by the definitions' loader, which the NACHA file uses.
Public Class AchDefinitionTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    Private Function Definition(unitAccountID As Integer) As Common_Objects.ACHDefinition
        Return New Common_Objects.ACHDefinition(mDB.Read("EXEC LoadACHDefinitions ?", unitAccountID).Rows(0))
    End Function

    ' WCH-0003 (account 3): Tom Baker's checking account, routing 123000848, account 000333444.
    <Fact>
    Public Sub AchDefinitionForm_Save_KeepsTheHomesBankAccount()
        Sta.Run(Sub()
                    Using f As New Caliber.frmACH
                        f.LoadForm(Definition(3), 3, 1, "", 0D, True)
                        f.Show()
                        f.Controls.Find("txtRoutingNumber", True)(0).Text = "123000848"
                        f.Controls.Find("txtAccountingNumber", True)(0).Text = "000333444"
                        CType(f.Controls.Find("btnSave", True)(0), Button).PerformClick()
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                    End Using
                End Sub)
        Dim saved = Definition(3)
        Assert.Equal("123000848", saved.RoutingNumber)
        Assert.Equal("000333444", saved.AccountNumber)
    End Sub

    ' A rental group's dashboard (Harbor View, account HVR-0102), with no account dashboard opened: ACH Definitions > New >
    ' Recurring, then Save on the new definition reloads that dashboard's Contacts, Owen Reed's.
    <Fact>
    Public Sub NewDefinition_OnARentalGroupDashboard_ReloadsItsContacts()
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
                    Caliber.Globals.gCore.CurrentUnitAccount = New Common_Objects.UnitAccount() With {.ID = 5, .ClientID = 2, .GroupID = 2}
                    Using rg As New Caliber.ucRentalGrp(), answer As New Timer With {.Interval = 300, .Enabled = True}
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).SetValue(Caliber.Globals.fMain, New Caliber.ucAdmin() With {.uRentalGroup = rg})
                        AddHandler answer.Tick, Sub()
                                                    For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                                        If TypeOf d Is Caliber.frmNewACHOption Then Click(d, "btnRecurring")
                                                        If TypeOf d Is Caliber.frmACH Then
                                                            d.Controls.Find("txtRoutingNumber", True)(0).Text = "123000848"
                                                            d.Controls.Find("txtAccountingNumber", True)(0).Text = "000555666"
                                                            Click(d, "btnSave")
                                                        End If
                                                    Next
                                                End Sub
                        rg.fACH.SelectUnitAccount(True)
                        rg.fACH.tsbNew.PerformClick()
                        Assert.Equal("Owen Reed", CStr(rg.fC.dgMain.GetCellValue(rg.fC.dgMain.AllRows(0), 0)))
                    End Using
                End Sub)
    End Sub
End Class
