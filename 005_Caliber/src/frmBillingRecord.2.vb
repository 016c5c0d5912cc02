' Sets up the billing-record form: the constructor applies the shared icon and turns off
' cross-thread control checks, and the Load handler lays out the header buttons. When no record is
' loaded, Load selects the first entry of each combo box and titles the window as a new entry. It
' then applies permissions and hides controls that do not apply to rental clients.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Drawing.Printing
Imports System.Windows.Forms.Form
Imports CaliberData.BillingRecords
Imports CaliberData.Owners
Imports CaliberData.Properties
Imports CaliberData.Units
Imports Common_Objects
Imports CommonObjects
Imports Delinquency
Imports Reports
Imports Utilities
Imports CaliberData
Imports CaliberCentralDispersing
Imports Caliber.Application

Partial Public Class frmBillingRecord
    Private mbIsReadOnly As Boolean = True
    Private bIsEligible As Boolean = False
    Private NotEligibleReason As String = ""
    Private mState As AlmeVo.Enums.ObjectStates = AlmeVo.Enums.ObjectStates.NoChange
    Private bIsLoading As Boolean = True
    Private arAddedCols As New ArrayList
    Private mManualDate As Boolean = False
    Private mbCopying As Boolean = False
    Private mbCopyingID As Integer = 0
    Private mRentalClient As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mState = 0
        ' Lets other threads touch this form's controls without the runtime raising
        ' InvalidOperationException in debug builds.
        Form.CheckForIllegalCrossThreadCalls = False

    End Sub
    Private Property State() As AlmeVo.Enums.ObjectStates
        Set(ByVal Value As AlmeVo.Enums.ObjectStates)
            mState = Value
        End Set
        Get
            Return mState
        End Get
    End Property
    Public ReadOnly Property BillingRecord() As Common_Objects.BillingRecord
        Get
            Return mCurBR
        End Get
    End Property
    Public WriteOnly Property IsOneTime As Boolean
        Set(value As Boolean)
            bIsOneTime = value
        End Set
    End Property
    Private Sub frmBillingRecord_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The Using block disposes the logger when Load ends, even if a step throws, so it spans
        ' the whole handler.
        Using New LoggingService.MethodTimeLogger(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Billing Entry")
            btnChangePostDate.Left = 180
            ' Places the help icon 3 pixels right of the button; e.g. a button 100 wide puts it at
            ' Left 283.
            pbHelpBillingRecord.Left = 180 + btnChangePostDate.Width + 3
            If mCurBR Is Nothing Then
                ' SelectedIndex 0 throws ArgumentOutOfRangeException if a combo box has no items
                ' yet.
                cboBilledItemTypes.SelectedIndex = 0
                cboPostingDays.SelectedIndex = 0
                cboFrequencies.SelectedIndex = 0
                cboCalcTypes.SelectedIndex = 0
            End If
            ' Copy needs an existing record to copy from.
            bbiCopy.Enabled = Not mCurBR Is Nothing
            If mCurBR Is Nothing Then
                Text = "Billing Record - New Entry"
            Else
                Text = "Billing Record - " & mCurBR.Name
            End If
            ' Cleared only after the combo defaults and title are set.
            bIsLoading = False
            LoadPermissions()

            If mRentalClient Then
                Label11.Visible = False
                cboCostCenters.Visible = False
                pnlBR2.Visible = False
                chkACH.Visible = False
                pnlAssessments.Visible = False
                chkAssessment.Visible = False
                ' The rental panel moves to Label11's old spot to fill the space left by the
                ' hidden controls.
                pnlRental.Location = Label11.Location
            End If

            bbiClearAll.Enabled = SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Billing Record Unit Assignments")
        End Using
    End Sub
End Class
