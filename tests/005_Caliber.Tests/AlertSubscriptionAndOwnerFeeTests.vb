Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Alert subscriptions with their parameters and a rental owner fee by its frequency, through the program's own
' forms and classes on the sample book.
Public Class AlertSubscriptionAndOwnerFeeTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
    End Sub

    ' A Client Contact term expiration alert made in Create Alert with 45 days lists its days in the
    ' alert subscriptions ("NumberOfDays : 45"): the days are stored as AlertParameterTypes.None, which
    ' the subscriptions list formats as an integer.
    <Fact>
    Public Sub ContactTermAlert_ListsItsDaysInTheSubscriptions()
        Dim params As String = Nothing, er As String = "", home As String = IO.Path.Combine(IO.Path.GetTempPath(), "alert-tests-" & Guid.NewGuid().ToString("N"))
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        IO.Directory.CreateDirectory(home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString, .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
        Sta.Run(Sub()
                    Using f As New Alerts.frmCreateAlert(New DataSet)
                        f.Show()
                        Dim types = CType(Member(f, "cmbAlertTypes"), ControlsLib.BMComboBox)
                        types.SelectedItem = types.Properties.Items.Cast(Of SharedObjects.ComboObj)().First(Function(c) c.ID = AlmeVo.Enums.AlertEventTypes.ClientContactTermExpiration)
                        CType(Member(f, "udDays"), ControlsLib.DJNumericUpDown).Value = 45
                        CType(Member(f, "txtDisplayName"), Control).Text = "Board terms"
                        CType(Member(f, "btnSave"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                    End Using
                    Using s As New Alerts.frmAlertSubscriptions(1, 1, "manager", "Welcome1")
                        Dim row = CType(Member(s, "mDTAlerts"), DataTable).Rows.Cast(Of DataRow)().First(Function(r) CStr(r("AlertText")).Contains("Board terms"))
                        params = CStr(row("Parameters"))
                    End Using
                End Sub)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
        IO.Directory.Delete(home, True)
        Assert.Equal("NumberOfDays : 45", params)
    End Sub

    ' Harbor View Rentals' owner dues record made a semi-annual rental owner record with a 10% of rents
    ' billed management fee on home 102: the billing preview's fee counts the rents of the six months
    ' before the 7/1/2026 posting (the $200.00 dues of 1/1/2026), not the $1,000.00 rent of 10/1/2025.
    <Fact>
    Public Sub SemiAnnualRentalOwnerFee_CountsTheRentsOfItsSixMonths()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("UPDATE BillingRecords SET BilledItemType = 4, CalcType = -100, Frequency = 2 WHERE BillingRecordID = 2;" &
                                        "INSERT INTO RentalMgmtFees (FeeType, Amount, MinimumAmount, UnitID, SystemRentalFeeTypeID) VALUES (1, 10, 0, 5, 1);" &
                                        "INSERT INTO ARTransactions (ClientID, UnitAccountID, TAcctID, PostingCodeID, PostingDate, Amount, Description, CreatedBy) " &
                                        "VALUES (2, 5, 3, 4, '2025-10-01', 1000, 'Rent', 1)", er), er)
        Dim ds As New DataSet
        Assert.True(mDB.Data.SelectFill("SELECT * FROM BillingRecords WHERE BillingRecordID = 2", "BR", ds, er), er)
        Dim record As New Common_Objects.BillingRecord(ds.Tables("BR").Rows(0)) With {.NextPostingDate = #7/1/2026#}

        Dim loader As New Common_Objects.BillingRecordTransactionLoader()
        loader.LoadTransactions(New List(Of Common_Objects.BillingRecord) From {record}, False)

        Assert.Equal({220D, 220D}, record.TransactionItems.Cast(Of Common_Objects.BillingTransactionRecord)().Select(Function(t) t.Amount).ToArray())
    End Sub
End Class
