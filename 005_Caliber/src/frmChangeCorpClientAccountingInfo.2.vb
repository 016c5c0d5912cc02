' Declares the form's check boxes, labels, text boxes, buttons and activation panel, its mode and
' loading flags, and a constructor that builds the controls, sets the icon and passes the
' read-only choice to LoadForm.
Imports System.Data.SqlClient
Imports EO.Pdf
Imports APClasses
Imports APVendorManagement
Imports Newtonsoft.Json
Imports SharedObjects
Imports DevExpress.XtraEditors
Imports Integrations

Partial Public Class frmChangeCorpClientAccountingInfo
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls through Handles clauses.
    ''' </summary>
    Private WithEvents chkPostToGLComp As ControlsLib.TGCheckBox
    Private WithEvents chkValidatedComp As ControlsLib.TGCheckBox
    Private WithEvents Label20 As ControlsLib.DJLabel
    Private WithEvents chkRejected As ControlsLib.TGCheckBox
    Private WithEvents chkReadyToPay As ControlsLib.TGCheckBox
    Private WithEvents chkPostedToGL As ControlsLib.TGCheckBox
    Private WithEvents chkOnHold As ControlsLib.TGCheckBox
    Private WithEvents chkValidated As ControlsLib.TGCheckBox
    Private WithEvents chkReceived As ControlsLib.TGCheckBox
    Private WithEvents Label19 As ControlsLib.DJLabel
    Private WithEvents DjLabel1 As ControlsLib.DJLabel
    Private WithEvents txtEIN As ControlsLib.DJTextBox
    Private WithEvents btnEditEIN As ControlsLib.DJButton
    Private WithEvents txtStateTaxID As ControlsLib.DJTextBox
    Private WithEvents DjLabel2 As ControlsLib.DJLabel
    Private WithEvents btnEditStateTaxID As ControlsLib.DJButton
    Private WithEvents chkActive As ControlsLib.TGCheckBox
    Private WithEvents DjLabel3 As ControlsLib.DJLabel
    Private WithEvents DjLabel4 As ControlsLib.DJLabel
    Private WithEvents txtClientCode As ControlsLib.DJTextBox
    Private WithEvents txtClientName As ControlsLib.DJTextBox
    Private WithEvents pnlActivation As System.Windows.Forms.Panel
    Private WithEvents txtActivation As ControlsLib.DJTextBox
    Private WithEvents DjLabel5 As ControlsLib.DJLabel
    Private WithEvents Label10 As ControlsLib.DJLabel
    Private WithEvents Label5 As ControlsLib.DJLabel
    Private WithEvents Label2 As ControlsLib.DJLabel

    ''' <summary>
    ''' Starts at EnableNominalLength; nothing shown here changes it.
    ''' </summary>
    Dim ans As AlmeVo.Enums.AccountNumberSettings = AlmeVo.Enums.AccountNumberSettings.EnableNominalLength
    ''' <summary>
    ''' Untyped list that starts empty, so any reader must cast what it holds.
    ''' </summary>
    Dim arAPAccounts As ArrayList = New ArrayList
    Dim bReadOnly As Boolean = False
    ''' <summary>
    ''' Both flags start True, and no code shown here clears them.
    ''' </summary>
    Dim bIsFirst As Boolean = True, bIsLoading As Boolean = True


    ' 065838  Added bEditOnly flag to prevent insert of client when called from within frmChangeClient.
    ' Form not populated when TM opens thru IRS Performance when EditClientCorpAcctInfo task is active and DL is checked.
    ' Populated form with DataObject.dtRowToEdit. Dependent apps will need to modify.
    Dim bEditOnly As Boolean = False


    ''' <summary>
    ''' The order matters: InitializeComponent must create the controls before LoadForm touches
    ''' them, and the read-only choice reaches the form only through LoadForm.
    ''' </summary>
    Public Sub New(ByVal bIsReadOnly As Boolean)
        MyBase.New()

        InitializeComponent()

        ' Set after InitializeComponent, so it replaces any icon the designer assigned.
        Me.Icon = Globals.Favicon

        ' Initialize the controls on the form.
        LoadForm(bIsReadOnly)

    End Sub

End Class
