' A modal dialog that collects validation-file output options for a scheduled task-agent job. The
' constructor fills the lockbox combo and checkboxes from the validation file of the job's first
' configuration, hides controls that do not apply to the lockbox type, and then stacks the
' remaining controls. Save copies the control states into private fields and closes the dialog
' with OK. The caller then reads those fields through the read-only properties; after Cancel they
' keep their initializer values.
Imports Caliber.TaskAgent.Models

Public Class frmTaskAgentValidationFileOptions

    Private mHideTAcctExtension As Boolean = False
    Private mIncludeCurrent As Boolean = False
    Private mIncludePrior As Boolean = False
    Private mIncludeBothOwners As Boolean = False
    Private mInclude9Digit As Boolean = False
    Private mInclude10digit As Boolean = False
    Private mCustomFileID As Integer = 0
    Private mOuputType As AlmeVo.Enums.LockboxOutputTypes = 0
    Private mRunApplications As Boolean = True
    ''' <summary>
    ''' The order of this list is the top-to-bottom order in which RelocateControls stacks these
    ''' controls beneath chkIncludeCurrent.
    ''' </summary>
    Private mARControls As ArrayList

    Private Const SmartStreetProviderID As Integer = 4
    Private mIsSmartStreet As Boolean = False

    ''' <summary>
    ''' Job must have at least one configuration, because ElementAtOrDefault(0) yields Nothing on an
    ''' empty list and reading ValidationFile would then throw.
    ''' </summary>
    Public Sub New(bRemoveTAcctExtension As Boolean, lockboxType As AlmeVo.Enums.LockboxOutputTypes, iCustomFileID As Integer, HideType As Boolean, Job As TaskAgent.Models.ScheduledJob)
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        mARControls = New ArrayList
        mARControls.Add(pnlCab)
        mARControls.Add(chkIncludePrior)
        mARControls.Add(chkIncludeSecondOwner)
        mARControls.Add(chkRemoveTAcctExtension)

        Me.btnSave.Enabled = True
        Me.btnSave.Text = "Save"

        Call Common_Objects.Globals.LoadLockboxTypes(cmbLockbox)

        'Moved code up here to enable chkIncludeSecondOwner and it needs to be always available
        Dim valFile = Job.JobConfigurations.ElementAtOrDefault(0).ValidationFile

        chkNineDigit.Visible = True
        chk10Digit.Visible = True
        chkIncludeSecondOwner.Visible = True

        ' Hidden controls are skipped by RelocateControls, but Save still reads this box's Checked
        ' state.
        chkRemoveTAcctExtension.Visible = False

        pnlCab.Visible = True

        If lockboxType = 3 Then 'PPrev
            cmbLockbox.Visible = False
        End If

        ' A ValidationOutputId of 0 means no stored choice, so a default is picked: the entry with
        ' ID 14 for RealPageF1, otherwise the first item. Any other value selects the entry with
        ' that ID.
        If valFile.ValidationOutputId = 0 Then
            If lockboxType = AlmeVo.Enums.LockboxOutputTypes.RealPageF1 Then
                cmbLockbox.SelectedItem = cmbLockbox.Items.Cast(Of SharedObjects.ComboObj)().FirstOrDefault(Function(x) x.ID = 14)
            Else
                cmbLockbox.SelectedItem = cmbLockbox.Items.First
            End If
        Else
            cmbLockbox.SelectedItem = cmbLockbox.Items.Cast(Of SharedObjects.ComboObj).FirstOrDefault(Function(x) x.ID = valFile.ValidationOutputId)
        End If


        ' The read-only "CYRATIA" box replaces the combo, but the combo's selection is still what Save
        ' uses.
        If HideType Then
            cmbLockbox.Visible = False

            txtPaylease.Visible = True
            txtPaylease.Text = "CYRATIA"
        End If

        ' The flag is kept because both RelocateControls and Save branch on it after construction.
        mIsSmartStreet = (lockboxType = AlmeVo.Enums.LockboxOutputTypes.SmartStreet)

        If mIsSmartStreet Then
            Label27.Visible = False
            cmbLockbox.Visible = False
            chkIncludeCurrent.Visible = False
            pnlCab.Visible = False
            chkIncludeSecondOwner.Visible = False
        End If

        ' Checked states are loaded even into hidden boxes; Save gates the digit and owner options
        ' on Visible instead.
        chkIncludeCurrent.Checked = valFile.IncludeCurrentAccountNumbers
        chkIncludePrior.Checked = valFile.UsePriorAccountNumbers
        chk10Digit.Checked = valFile.Include10DigitAccountNumber
        chkNineDigit.Checked = valFile.Include9DigitAccountNumber

        chkIncludeSecondOwner.Checked = valFile.IncludeSecondOwner
        RelocateControls()
    End Sub

    ''' <summary>
    ''' For SmartStreet, chkIncludePrior takes Label27's slot and is stretched to the client width
    ''' less a 12 px margin, with a fixed 36 px height and no wrap. Otherwise each visible control
    ''' is placed 2 px below the previous one. For example, with chkIncludeCurrent.Bottom = 50 and a
    ''' 40 px pnlCab, pnlCab.Top becomes 52 and chkIncludePrior.Top becomes 94.
    ''' </summary>
    Private Sub RelocateControls()
        If mIsSmartStreet Then
            chkIncludePrior.Top = Label27.Top
            chkIncludePrior.Properties.Appearance.Options.UseTextOptions = True
            chkIncludePrior.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
            chkIncludePrior.Properties.AutoHeight = False
            chkIncludePrior.Width = Me.ClientSize.Width - chkIncludePrior.Left - 12
            chkIncludePrior.Height = 36
        Else
            If Not mARControls Is Nothing Then
                Dim loc = chkIncludeCurrent.Bottom + 2
                For Each ctl As Control In mARControls
                    If ctl.Visible Then
                        ctl.Top = loc
                        loc = ctl.Bottom + 2
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub cmbLockbox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLockbox.SelectedIndexChanged

    End Sub


    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click

        ' The selected item must be a ComboObj, since its ID is cast straight to the output type.
        mOuputType = CType(DirectCast(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID, AlmeVo.Enums.LockboxOutputTypes)
        ' SmartStreet hides chkIncludeCurrent, so current account numbers are forced on for it.
        mIncludeCurrent = mIsSmartStreet OrElse chkIncludeCurrent.Checked
        mIncludePrior = chkIncludePrior.Checked
        mHideTAcctExtension = chkRemoveTAcctExtension.Checked
        ' Each hidden box counts as unchecked; for SmartStreet, chkIncludeSecondOwner is hidden,
        ' so IncludeBothOwners becomes False.
        mInclude10digit = chk10Digit.Visible And chk10Digit.Checked
        mInclude9Digit = chkNineDigit.Visible And chkNineDigit.Checked
        mIncludeBothOwners = chkIncludeSecondOwner.Visible And chkIncludeSecondOwner.Checked

        ' On a modal form, setting DialogResult closes it and returns OK to ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Like the properties below, this is meaningful only after Save; until then it returns the
    ''' field initializer.
    ''' </summary>
    Public ReadOnly Property OutputType() As AlmeVo.Enums.LockboxOutputTypes
        Get
            Return mOuputType
        End Get
    End Property

    Public ReadOnly Property IncludeCurrent() As Boolean
        Get
            Return mIncludeCurrent
        End Get
    End Property
    Public ReadOnly Property IncludePrior() As Boolean
        Get
            Return mIncludePrior
        End Get
    End Property

    Public ReadOnly Property IncludeTenDigit() As Boolean
        Get
            Return mInclude10digit
        End Get
    End Property
    Public ReadOnly Property IncludeNineDigit() As Boolean
        Get
            Return mInclude9Digit
        End Get
    End Property

    Public ReadOnly Property IncludeBothOwners() As Boolean
        Get
            Return mIncludeBothOwners
        End Get
    End Property

    Public ReadOnly Property HideTAcct() As Boolean
        Get
            Return mHideTAcctExtension
        End Get
    End Property


    ''' <summary>
    ''' RunApplications and CustomFileID keep their initial values of True and 0, because nothing in
    ''' this class assigns them.
    ''' </summary>
    Public ReadOnly Property RunApplications() As Boolean
        Get
            Return mRunApplications
        End Get
    End Property

    Public ReadOnly Property CustomFileID() As Integer
        Get
            Return mCustomFileID
        End Get
    End Property

#Region " PAINT EVENT "
    Private Sub frmValidationOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Layout runs again on Load so the stacking and widths use the form's loaded size.
        RelocateControls()
    End Sub
    Private Sub frmValidationOptions_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
#End Region

End Class
