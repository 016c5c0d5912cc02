' Modal dialog that collects three report settings: whether to include the current year, how many
' prior years to show, and whether to split by cost center. The constructor loads the caller's
' values into the controls, the read-only properties read them back, and OK or Cancel set
' DialogResult, which closes a form shown with ShowDialog.
Imports System.Windows.Forms
Imports SharedObjects
Imports CommonClasses
Imports DateTimeUtil
Imports CoreUtil
Imports LoggingService
Imports ThemeTools.Functions
Imports System.Drawing.Drawing2D

Public Class frmAnnualBudgetOptions

	Public Sub New(ByVal bIncludeCurrentYear As Boolean, ByVal numPrior As Integer, bSplitByCC As Boolean)

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		'Assign the icon
		Me.Icon = Globals.Favicon

		'Store the data
		rdoCurrentYear.Checked = bIncludeCurrentYear
		' NumericUpDown throws ArgumentOutOfRangeException if numPrior lies outside the control's
		' Minimum to Maximum range.
		nudPriorYears.Value = numPrior
		chkCostCenter.Checked = bSplitByCC

	End Sub

	Private Sub frmReportOptionsAnnualBudget_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
		PaintGradient(Me.ClientRectangle, e)
	End Sub

	Public ReadOnly Property IncludeCurrentYear As Boolean
		Get
			Return rdoCurrentYear.Checked
		End Get

	End Property

	Public ReadOnly Property NumberOfYears() As Integer
		Get
			' Value is a Decimal, converted implicitly to Integer here.
			Return nudPriorYears.Value
		End Get
	End Property

	Public ReadOnly Property SortByCostCenter As Boolean
		Get
			' Reads the checkbox that the constructor set from bSplitByCC.
			Return chkCostCenter.Checked
		End Get
	End Property

	Private Sub frmAnnualBudgetOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load

	End Sub

	Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub

	Private Sub cboPreviousYears_SelectedIndexChanged(sender As Object, e As EventArgs)

	End Sub

	Private Sub lblNumberOfYears_Click(sender As Object, e As EventArgs) Handles lblNumberOfYears.Click

	End Sub
End Class
