Imports AlmeVo.Enums
Imports Common_Objects
Imports Xunit

' Three jobs on the sample book, through the classes their forms use: a new budget from actuals
' (frmBudgetFromActuals: Budget, BudgetLine, BudgetItem), the billing preview of a square-foot
' billing record (BillingRecord.LoadTransactionItems, and the bulk BillingRecordTransactionLoader),
' and removing an ACH draft's payment plan (frmACH: the plan marked Deleted, then ACHDefinition.Save).
Public Class BudgetBillingAndDraftJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mData As CaliberData.Data

    Public Sub New(db As LocalDatabase)
        mDB = db
        mData = db.Data
        Globals.DT = mData
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, UserTypes.Employee, "manager", "")
    End Sub

    ' On a machine whose decimal separator is a comma, a month of 83.33 is stored as 83.33.
    <Fact>
    Public Sub NewBudget_OnACommaDecimalMachine_StoresItsMonthlyAmounts()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Dim er As String = ""
            Dim accountID As Integer = CInt(mDB.Read("SELECT min(AccountID) FROM Accounts WHERE ClientID = ?", 1).Rows(0)(0))
            Dim bud As New Budget With {.ClientID = 1, .Name = "Operating 2027", .Year = 2027}
            Assert.True(bud.Save(er), er)
            Dim line As New BudgetLine With {.AccountID = accountID, .BudgetID = bud.BudgetID}
            line.BudgetItems.Add(New BudgetItem With {.Month = 0, .Amount = 83.33D, .BudgetID = bud.BudgetID})
            bud.BudgetLines.Add(line)
            Assert.True(bud.Save(er), er)
            Assert.Equal(83.33D, CDec(mDB.Read("SELECT Amount FROM BudgetItems WHERE BudgetID = ?", bud.BudgetID).Rows(0)(0)))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    ' The sample homes have no billable square feet: a square-foot record previews each of Willow
    ' Creek's three homes at 0.00 instead of failing, whether its items load one record at a time or
    ' in bulk.
    <Fact>
    Public Sub SquareFootRecord_OnHomesWithNoSquareFeet_PreviewsEachHomeAtZero()
        Dim er As String = ""
        Assert.True(mData.ExecuteSQL("UPDATE BillingRecords SET CalcType = -2, Amount = 300 WHERE BillingRecordID = 1", er), er)
        Dim ds As New DataSet
        Assert.True(mData.SelectFill("SELECT * FROM BillingRecords WHERE BillingRecordID = 1", "BR", ds, er), er)
        Dim items = Function(br As BillingRecord) br.TransactionItems.Cast(Of BillingTransactionRecord)().Select(Function(t) t.Amount).ToArray()

        Dim one As New BillingRecord(ds.Tables("BR").Rows(0)) With {.NextPostingDate = #1/1/2027 12:00:00 PM#}
        one.LoadTransactionItems(True)
        Assert.Equal({0D, 0D, 0D}, items(one))

        Dim bulk As New BillingRecord(ds.Tables("BR").Rows(0)) With {.NextPostingDate = #1/1/2027 12:00:00 PM#}
        Call New BillingRecordTransactionLoader().LoadTransactions(New List(Of BillingRecord) From {bulk}, False)
        Assert.Equal({0D, 0D, 0D}, items(bulk))
    End Sub

    ' Ana Silva's draft loses its one plan: the definition saves and the plan is gone from its list.
    <Fact>
    Public Sub RemovingADraftsPaymentPlan_SavesTheDraft_AndDeletesThePlan()
        Dim er As String = ""
        Dim ds As New DataSet
        Dim unitAccount() As OleDb.OleDbParameter = {New OleDb.OleDbParameter("@UnitAccountID", 2)}
        Assert.True(mData.ExecuteSPFill("LoadACHDefinitions", unitAccount, "ACH", ds, er), er)
        Dim draft As New ACHDefinition(ds.Tables("ACH").Rows(0))
        Dim plan As ACHPaymentPlan = Assert.Single(draft.PaymentPlans.Cast(Of ACHPaymentPlan))
        plan.State = ObjectStates.Deleted
        draft.State = ObjectStates.Modified
        Assert.True(draft.Save(er), er)
        Assert.Equal(0L, CLng(mDB.Read("SELECT count(*) FROM ACHPaymentPlans WHERE ACHDefinitionID = ? AND NOT IsDeleted", draft.ID).Rows(0)(0)))
    End Sub
End Class
