' Declares the controls and form-level state for a user-maintenance form built on a DevExpress
' XtraForm, and handles its construction and disposal. The form combines a DevExpress toolbar, a
' user grid, tab pages for a log grid and cost centers, and check boxes for user flags. Fields
' below the control list hold the selected and previous employee, the loaded user list and several
' flags. The constructor builds the controls, and Dispose releases the component container before
' the base form.
Imports DevExpress.XtraEditors
Imports AlmeVo.Enums
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList.Nodes
Imports Common_Objects

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmUsers
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control is declared WithEvents, so any handler with a Handles clause binds to whatever
    ''' instance is assigned to the field.
    ''' </summary>
    Friend WithEvents ofdSig As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cboCovers As ControlsLib.BMComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents chkIsManager As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pbPWD1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As ControlsLib.DJTextBox
    Friend WithEvents chkAuthCheckSigner As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents tpLog As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents dgLog As ControlsLib.DJDataGridView
    Friend WithEvents colDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAction As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDuration As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkActive As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents dgUsers As ControlsLib.DJDataGridView
    Friend WithEvents colEmployees As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnDivisionAssignments As ControlsLib.DJButton
    Friend WithEvents chkAssignedDivisions As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents tpCostCenters As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents rSelectedCostCenters As System.Windows.Forms.RadioButton
    Friend WithEvents rAllCostCenters As System.Windows.Forms.RadioButton
    Friend WithEvents tvCostCenters As ControlsLib.DJTreeView
    Friend WithEvents chkSupportAdmin As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSupportUser As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnResetSupportCredentials As ControlsLib.DJButton
    ''' <summary>
    ''' The toolbar is built from BarManager1, Bar1 and its button items, and the four
    ''' barDockControl containers that dock bars to the form edges.
    ''' </summary>
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbUsageReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbShowInactiveUsers As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbHelp As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents btnExport As ControlsLib.DJButton
    Friend WithEvents cboNotify As ControlsLib.BMComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkUseDefaultEmailClient As DevExpress.XtraEditors.CheckEdit

#Region "User Management Form"

#Region "Variables"

    ''' <summary>
    ''' Starts True, so the form counts as loading until other code sets this flag to False.
    ''' </summary>
    Private bIsLoading As Boolean = True
    Private bCancel As Boolean = False

    ''' <summary>
    ''' Starts at the zero value of FormStates, whichever member that is.
    ''' </summary>
    Private State As FormStates = 0
    ''' <summary>
    ''' prevEmployee and CurrentEmployee both start as Nothing, so code that reads them must allow
    ''' for no selection.
    ''' </summary>
    Private prevEmployee As Employee
    Private CurrentEmployee As Employee = Nothing
    Private bSigChanged As Boolean = False
    ''' <summary>
    ''' bInRect starts False and rectID starts as an empty Rectangle with zero location and size.
    ''' </summary>
    Private bInRect As Boolean = False
    Private rectID As Rectangle

    ''' <summary>
    ''' Used to force a login
    ''' </summary>
    ''' <remarks></remarks>
    Private ForceLogin As Boolean = False

    ''' <summary>
    ''' Created as an empty list when the form is constructed, so it is not Nothing before users are
    ''' loaded.
    ''' </summary>
    Private UserList As New List(Of Employee)

#End Region

#End Region

#Region "Table Management"

    ''' <summary>
    ''' Tracks if the parent node in the treeview has recently been checked
    ''' </summary>
    ''' <remarks></remarks>
    Private bParentNodeChecked As Boolean = False

    ''' <summary>
    ''' Tracks whether we want to show inactive users in the user mangement screen
    ''' </summary>
    ''' <remarks></remarks>
    Private bShowInactiveUsers As Boolean = False

#End Region

    ''' <summary>
    ''' Runs InitializeComponent, which creates and lays out the declared controls; the fields stay
    ''' Nothing until it has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing check limits this cleanup to an explicit Dispose call and skips it during
        ' finalization. components can be Nothing when no component was put in the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call comes last, after the container is released, and disposes the form itself
        ' along with its child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
