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
End Class
