' Holds the state of a bank account reconciliation form and sets it up when the form is built. The
' constructor lays out the components and both transaction grids, and loads UI settings that set
' the hide checkbox. It records the account, bank and client identifiers in fields. It then looks
' up the client's accounts receivable basis and, when the client ID is -1, hides the bank fee and
' interest inputs. Balance, difference and total fields start at zero.
Imports System.Windows.Forms.VisualStyles
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports CaliberData.DTOs.ReconciliationTransaction
Imports CaliberData.Constants
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports System.ComponentModel
Imports CaliberData.DTOs.Document
Imports CaliberData.DTOs.ReconciliationSession
Imports Validation
Imports ReportGenUtility

Partial Public Class frmReconciliation
    Inherits System.Windows.Forms.Form

    Private WithEvents btnAutoRecPopup As ControlsLib.DJButton
    Private WithEvents btnImport As ControlsLib.DJButton
    Private WithEvents DataGridViewCheckBoxColumn1 As DataGridViewCheckBoxColumn
    Private WithEvents colDepositsPostingDate As DataGridViewTextBoxColumn
    Private WithEvents colDepositAmount As DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Private WithEvents colGLID As DataGridViewTextBoxColumn
    Private WithEvents btnViewBankStatement As ControlsLib.DJButton
    Private WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Private WithEvents btnRestoreSession As DevExpress.XtraEditors.SimpleButton
    Private WithEvents btnAttachDocument As ControlsLib.DJButton

    Private bCheckAllChecks As Boolean = True
    Private bCheckAllDeposits As Boolean = True

    Private _isPostingReconciliation As Boolean = False

    ''' <summary>
    ''' These IDs stay zero until the constructor copies its arguments into them.
    ''' </summary>
    Private mAccountID As Integer = 0
    Private mBankID As Integer = 0
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    Private mCurBalance As Decimal = 0
    Private mReconciledBalance As Decimal = 0
    Private mLastReconciledDateString As String = ""
    Private mLastInterestPostingCodeID As Integer = 0
    Private mLastBankFeePostingCodeID As Integer = 0
    Private mLastReconciliationID As Integer = 0
    Private mStatementBalance As Decimal = 0
    Private mCalculatedBalance As Decimal = 0
    Private mCurDifference As Decimal = 0
    Private mBankFees As Decimal = 0
    Private mInterest As Decimal = 0
    Private curOutstandingChecks As Decimal = 0
    Private curOutstandingDeposits As Decimal = 0
    Private curClearedChecks As Decimal = 0
    Private curClearedDeposits As Decimal = 0
    Private mBankSummaryLine As String = ""

    ''' <summary>
    ''' CashBased is only the starting value, held before the constructor's lookup against the
    ''' Clients table.
    ''' </summary>
    Private mARBasis As AlmeVo.Enums.AccountingBasis = AlmeVo.Enums.AccountingBasis.CashBased
    ''' <summary>
    ''' Starts True and is not cleared in the constructor.
    ''' </summary>
    Private bloading As Boolean = True

    'prevent negative interest prompt when moving to a crap statement
    Private _suppressInterestNegativePrompt As Boolean = False

    Private bEnableAutoRecItems As Boolean = True
    Private bUpdatingStatementDate As Boolean = False
    Private bSetStatementDateAlready As Boolean = False
    Private mTokenID As Integer = 0
    Private mBUpdatingRows As Boolean = False
    Private bTesting As Boolean = False
    Private mDocumentCount As Integer = 0
    ''' <summary>
    ''' Created with the form, so the list exists, empty, before any document is added.
    ''' </summary>
    Private mDocuments As List(Of CommonClasses.Document) = New List(Of CommonClasses.Document)
    Public Sub New(ByVal iAccountID As Integer, ByVal iBankID As Integer, ByVal iClientID As Integer, ByVal ClientName As String,
                   ByVal AccountNumber As String, ByVal BankName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Icon = SharedObjects.Globals.Favicon

        Dim sSQL As String = ""

        ' Custom drawing is switched on for both grids before the rest of the setup runs.
        dgChecks.CustomDraw = True
        dgDeposits.CustomDraw = True

        ' The settings object must exist first because the hide checkbox takes its initial state
        ' from it.
        mSettings = New UISettings(True)
        chkHide.Checked = mSettings.HideTransactions

        ' For example, bank "Bank A" and account "1234" give "Bank A - 1234".
        mBankSummaryLine = $"{BankName} - {AccountNumber}"

        ' Adding the flags works like Or because each AnchorStyles value is a separate bit, so
        ' both grids stretch with the form on all four sides.
        dgChecks.Anchor = AnchorStyles.Top + AnchorStyles.Left + AnchorStyles.Bottom + AnchorStyles.Right
        dgDeposits.Anchor = AnchorStyles.Top + AnchorStyles.Left + AnchorStyles.Bottom + AnchorStyles.Right


        ' The label joins client and account with a colon, unlike the summary line, which uses the
        ' bank name and a dash.
        lblAccountNumber.Text = $"{ClientName} : {AccountNumber}"
        mClientName = ClientName
        mAccountID = iAccountID
        mBankID = iBankID
        mClientID = iClientID

        'most clients? select  arbasis from clients
        sSQL = "SELECT ARBasis FROM Clients WHERE ClientID = " & AlmeVo.xNullFunctions.iNull(iClientID, 1, True)
        ' The client ID goes through iNull before being joined into the SQL text, and mARBasis is
        ' passed as the target for the scalar result.
        Globals.DT.SelectScalarInteger(sSQL, mARBasis, "")


        ' Both deposit slip colour fields are set to Nothing when the form is built.
        mARDepositSlipColors1 = Nothing
        mARDepositSlipContrastingColors = Nothing

        ' Only visibility changes here; the hidden fee and interest controls stay on the form.
        If iClientID = -1 Then
            'we have some stuff to modify when we are reconciling the master account
            Label1.Visible = False
            Label2.Visible = False
            txtBankFees.Visible = False
            txtInterestEarned.Visible = False
            btnCCSplit.Visible = False
            cmbBankFeeGLAccount.Visible = False
            cmbBankFeeCC.Visible = False
            cmbInterestGLAccount.Visible = False
        End If


    End Sub

End Class
