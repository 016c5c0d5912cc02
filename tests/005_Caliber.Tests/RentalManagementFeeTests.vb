Imports System.Windows.Forms
Imports Xunit

' A rental unit's management fee (Unit Details > Rental Mgmt Fees > New), on the sample book.
Public Class RentalManagementFeeTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Common_Objects.Globals.DT = db.Data
        Caliber.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
    End Sub

    ' A Management fee of 10% of rents billed whose minimum box is ticked but left blank, saved after answering Yes to going on
    ' without a minimum, is stored with no minimum.
    <Fact>
    Public Sub AFeeWithABlankMinimum_IsSavedWithNoMinimum()
        Dim er As String = "", ds As New DataSet, fee As Common_Objects.RentalMgmtFee = Nothing
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO SystemRentalFeeTypes (RentalFeeType) VALUES ('Management')", er), er)
        Assert.True(mDB.Data.SelectFill("EXEC [LoadSystemRentalFeeTypes]", "RFT", ds, er), er)
        Sta.Run(Sub()
                    Using f As New Common_Objects.frmRentalMgmtFees(5, ds.Tables("RFT")), yes = Answer(Sub(d) Answer())
                        f.Show()
                        Member(f, "cmbSystemFeeTypes").SelectedIndex = 0
                        CType(Member(f, "rdoRentsBilled"), RadioButton).Checked = True
                        CType(Member(f, "txtRentBilled"), Control).Text = "10"
                        CType(Member(f, "rdoMinimum"), RadioButton).Checked = True
                        Click(f, "btnRentalPropertiesSave")
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                        fee = f.RentalMgmtFee
                    End Using
                End Sub)
        Assert.True(fee.Save(er), er)
        Dim row = mDB.Read("SELECT TOP 1 FeeType, Amount, MinimumAmount FROM RentalMgmtFees WHERE UnitID = ? ORDER BY RentalFeeID DESC", 5).Rows(0)
        Assert.Equal({1D, 10D, 0D}, {CDec(row(0)), CDec(row(1)), CDec(row(2))})
    End Sub
End Class
