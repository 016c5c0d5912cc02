Imports System.Reflection
Imports System.Windows.Forms
Imports Delinquency
Imports Xunit

' The delinquency dialogs on the local database (db/setup.sh sample), as the logged-in sample
' employee (1): the part's own data object (Delinquency.Globals.DT) is pointed at it.
Public Class DelinquencyDialogsJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        GetType(FrmManualDelinquencyFee).Assembly.GetType("Delinquency.Globals").GetField("_mDT", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, mDB.Data)
    End Sub

    Private Shared Function Field(Of T)(f As Form, name As String) As T
        Return CType(f.GetType().GetField("_" & name, Any).GetValue(f), T)
    End Function

    ' A fee added by hand (frmDelinquencyOptions' Add) posts on the run's date to the homeowner's account.
    <Fact>
    Public Sub ManualFee_AddedWithOK_KeepsThePostingDateAndAccount()
        Using f As New FrmManualDelinquencyFee(Nothing, 1, #5/1/2024#, 77)
            Field(Of ControlsLib.BMComboBox)(f, "cmbFeeType").SelectedIndex = 0
            Field(Of ControlsLib.DJTextBox)(f, "txtAmount").Text = "25"
            Field(Of ControlsLib.DJTextBox)(f, "txtDescription").Text = "Late fee"
            f.GetType().GetMethod("btnSave_Click", Any).Invoke(f, {Nothing, EventArgs.Empty})
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.Equal(#5/1/2024#, f.DelinquencyFee.PostingDate)
            Assert.Equal(77, f.DelinquencyFee.TAcctID)
        End Using
    End Sub

    ' A stage fee switched from "lowest of" to a plain percentage (frmDelinquencyStage's fee dialog) keeps no
    ' percent cap, which the delinquency run would otherwise apply to it.
    <Fact>
    Public Sub StageFee_ChangedFromLowestToPercentage_KeepsNoPercentCap()
        Using f As New frmDelinquencyFee(New Common_Objects.DelinquencyFee With {.Amount = 25, .PercentageAmount = 10})
            Field(Of ControlsLib.BMComboBox)(f, "cmbFeeType").SelectedIndex = 0
            Field(Of RadioButton)(f, "rdoPercentage").Checked = True
            Field(Of ControlsLib.DJTextBox)(f, "txtPercent").Text = "5"
            f.GetType().GetMethod("btnSave_Click", Any).Invoke(f, {Nothing, EventArgs.Empty})
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.True(f.DelinquencyFee.Percentage)
            Assert.Equal(0D, f.DelinquencyFee.PercentageAmount)
        End Using
    End Sub

    ' A new interest process (the association's Interest Processes, New) offers the association's own
    ' posting codes to charge interest on, all but payments, and its cost centers.
    <Fact>
    Public Sub InterestProcess_New_OffersThePostingCodesAndCostCenters()
        Using closer As New Timer With {.Interval = 200, .Enabled = True}
            AddHandler closer.Tick, Sub() Array.ForEach(Application.OpenForms.Cast(Of Form)().Where(Function(m) m.Modal).ToArray(), Sub(m) m.Close())
            Using f As New frmConfigureInterestProcess(1, 0, Nothing, False)
                Dim codes = Field(Of ControlsLib.BMComboBox)(f, "cmbInterestPostingCode").Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToList()
                Assert.Contains("ASMT", codes)
                Assert.Contains("LATE", codes)
                Assert.DoesNotContain("PMT", codes)
                Dim centers = Field(Of ControlsLib.BMComboBox)(f, "cmbCostCenters").Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToList()
                Assert.Equal({"1-Operating", "2-Reserve"}, centers)
            End Using
        End Using
    End Sub
End Class
