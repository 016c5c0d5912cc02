' Holds the receivable entry form's controls and state flags, a set of thread-marshalling helpers,
' and the constructor that binds the form to a unit account and a transaction account. Each
' _THREADSAFE member checks InvokeRequired on its target control. When called off the UI thread,
' it wraps itself in a matching delegate and re-enters through Control.Invoke, which blocks until
' the UI thread has run it, so the second pass takes the direct branch. The getters hand back the
' UI-thread result through Invoke's Object return value. SetPostingCode looks up an index and then
' selects through SetPostingCodeIndex, so the selection is applied on the UI thread.
Imports Common_Objects
Imports SharedObjects
Imports CommonClasses
Imports CaliberData
Imports BelteLin
Imports AlmeVo
Imports AlmeVo.Enums
Imports ControlsLib

Partial Public Class frmAREntry
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents dtpPostingDate As ControlsLib.BMDatePicker
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents cboPostingCodes As DevExpress.XtraEditors.ComboBoxEdit
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents txtAmount As DevExpress.XtraEditors.TextEdit
    Private WithEvents txtRefNumber As DevExpress.XtraEditors.TextEdit
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents txtDescription As ControlsLib.BMMultiLineTextBox
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents btnSaveExit As ControlsLib.DJButton
    Private WithEvents btnSaveNew As ControlsLib.DJButton
    Private WithEvents cboPaymentType As DevExpress.XtraEditors.ComboBoxEdit
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents rAuto As System.Windows.Forms.RadioButton
    Private WithEvents rManual As System.Windows.Forms.RadioButton
    Private WithEvents btnShowDetails As ControlsLib.DJButton
    Private WithEvents lblApplicationOfPayment As System.Windows.Forms.Label
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents lblBalance As System.Windows.Forms.Label
    Private WithEvents colPostingDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colPostingCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colBalanceDue As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colApply As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents chkACH As ControlsLib.TGCheckBox
    Private WithEvents cmbCostCenter As DevExpress.XtraEditors.ComboBoxEdit
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents chkPrintReceipt As ControlsLib.TGCheckBox
    Private WithEvents pd1 As System.Windows.Forms.PrintDialog
    Private WithEvents chkInDispute As ControlsLib.TGCheckBox
    Private WithEvents bwLoadTransactions As System.ComponentModel.BackgroundWorker
    Private WithEvents bwLoadOpenCharges As System.ComponentModel.BackgroundWorker
    Private WithEvents dgMain As ControlsLib.DJWindowsDataGridView
    Private WithEvents btnUnapplyAll As ControlsLib.DJButton
    Private WithEvents txtNotation As ControlsLib.BMMultiLineTextBox
    Private WithEvents lblNotation As System.Windows.Forms.Label

    ''' <summary>
    ''' Starts False and is changed only by members outside this declaration list.
    ''' </summary>
    Private TabRegistered As Boolean = False
    ''' <summary>
    ''' Untyped ArrayList, so every item read back must be cast by the caller.
    ''' </summary>
    Private mArAppliedAmounts As New ArrayList
    Private mbTransactionsAdded As Boolean = False
    Private mARAmounts As ArrayList = New ArrayList
    Private mCurACHDefID As Integer = 0
    ''' <summary>
    ''' Starts True, so the form counts as loading from construction until other code clears the
    ''' flag.
    ''' </summary>
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Starts False, so nothing treats the open charges as loaded until other code sets it.
    ''' </summary>
    Private mOpenChargesLoaded As Boolean = False
    ''' <summary>
    ''' Set only in the constructor, and only when the unit account's main module is ModuleRental;
    ''' for every other module it keeps its False initializer.
    ''' </summary>
    Private mRentalUnitAccount As Boolean = False
    Private mApplicationsChanged As Boolean = False
    Private mbLoadingCurrentTransaction As Boolean = False

    Private mCurPageNumber As Integer = 0
    Private mRowHeight As Integer = 20
    Private shortHeight As Integer = 220
    Private tallHeight As Integer = 370

    ''' <summary>
    ''' Read-only to callers, so only code inside the class can change mApplicationsChanged.
    ''' </summary>
    Public ReadOnly Property ApplicationsChanged As Boolean
        Get
            Return mApplicationsChanged
        End Get
    End Property

#Region "Delegate definitinos"
    Private Delegate Sub DEL_SetPostingDate(ByVal dPostingDate As DateTime)
    ''' <summary>
    ''' Off the UI thread this re-enters itself through Invoke with the same date, and the second
    ''' call takes the Else branch.
    ''' </summary>
    Private Sub SetPostingDate_THREADSAFE(ByVal dPostingDate As DateTime)
        If Me.dtpPostingDate.InvokeRequired Then
            Dim d As New DEL_SetPostingDate(AddressOf SetPostingDate_THREADSAFE)
            Me.dtpPostingDate.Invoke(d, New Object() {dPostingDate})
        Else
            Me.dtpPostingDate.Value = dPostingDate
            ' Writes both Value and Text; Text uses the current culture's short date format, so
            ' any time part of dPostingDate is not shown.
            Me.dtpPostingDate.Text = dPostingDate.ToShortDateString
        End If
    End Sub

    Private Delegate Sub DEL_SetPostingCode(ByVal iPostingCodeID As Integer)
    ''' <summary>
    ''' Scans the items in order and selects the first one whose ID matches. For example, with item
    ''' IDs 4, 7, 9 and iPostingCodeID 7, it calls SetPostingCodeIndex_THREADSAFE(1). With no match,
    ''' the current selection is left unchanged.
    ''' </summary>
    Private Sub SetPostingCode_THREADSAFE(ByVal iPostingCodeID As Integer)
        If Me.cboPostingCodes.InvokeRequired Then
            Dim d As New DEL_SetPostingCode(AddressOf SetPostingCode_THREADSAFE)
            Me.cboPostingCodes.Invoke(d, New Object() {iPostingCodeID})
        Else
            For i As Integer = 0 To Me.cboPostingCodes.Properties.Items.Count - 1
                ' CType throws InvalidCastException if any item before the match is not a
                ' PostingCode, so the list must hold only PostingCode objects.
                Dim oPC As PostingCode = CType(Me.cboPostingCodes.Properties.Items.Item(i), PostingCode)
                If oPC.ID = iPostingCodeID Then
                    ' Already on the UI thread here, so this call sets SelectedIndex directly; the
                    ' Return stops the scan so a later duplicate ID is never chosen.
                    SetPostingCodeIndex_THREADSAFE(i)
                    Return
                End If
            Next
        End If
    End Sub

    Private Delegate Sub DEL_SetPostingCodeIndex(ByVal index As Integer)
    ''' <summary>
    ''' The index is applied as given, so the caller must pass a position that exists in
    ''' cboPostingCodes' item list.
    ''' </summary>
    Private Sub SetPostingCodeIndex_THREADSAFE(ByVal index As Integer)
        If Me.cboPostingCodes.InvokeRequired Then
            Dim d As New DEL_SetPostingCodeIndex(AddressOf SetPostingCodeIndex_THREADSAFE)
            Me.cboPostingCodes.Invoke(d, New Object() {index})
        Else
            Me.cboPostingCodes.SelectedIndex = index
        End If
    End Sub

    Private Delegate Sub DEL_SetCostCenter(ByVal iCostCenterID As Integer)
    ''' <summary>
    ''' Same lookup as SetPostingCode, but it assigns the matching object to SelectedItem instead of
    ''' going through an index. With no matching ID, the selection stays as it was.
    ''' </summary>
    Private Sub SetCostCenter_THREADSAFE(ByVal iCostCenterID As Integer)
        If Me.cmbCostCenter.InvokeRequired Then
            Dim d As New DEL_SetCostCenter(AddressOf SetCostCenter_THREADSAFE)
            Me.cmbCostCenter.Invoke(d, New Object() {iCostCenterID})
        Else
            ' The typed loop variable casts each item to ComboObj, so an item of another type
            ' throws before the comparison.
            For Each oCC As ComboObj In Me.cmbCostCenter.Properties.Items
                If oCC.ID = iCostCenterID Then
                    Me.cmbCostCenter.SelectedItem = oCC
                    Return
                End If
            Next
        End If
    End Sub

    Private Delegate Sub DEL_SetControlEnabled(ByVal ctl As Windows.Forms.Control, ByVal Enabled As Boolean)
    ''' <summary>
    ''' Works for any control, because Invoke is called on the control passed in rather than on a
    ''' fixed field.
    ''' </summary>
    Private Sub SetControlEnabled_THREADSAFE(ByVal ctl As Windows.Forms.Control, ByVal Enabled As Boolean)
        If ctl.InvokeRequired Then
            Dim d As New DEL_SetControlEnabled(AddressOf SetControlEnabled_THREADSAFE)
            ctl.Invoke(d, New Object() {ctl, Enabled})
        Else
            ctl.Enabled = Enabled
        End If
    End Sub

    Private Delegate Sub DEL_SetTextBoxText(ByVal txt As DevExpress.XtraEditors.TextEdit, ByVal sText As String)
    ''' <summary>
    ''' Takes a DevExpress TextEdit. BMMultiLineTextBox values go through
    ''' SetMLTextBoxText_THREADSAFE instead, because each wrapper's delegate is typed to one control
    ''' class.
    ''' </summary>
    Private Sub SetTextBoxText_THREADSAFE(ByVal txt As DevExpress.XtraEditors.TextEdit, ByVal sText As String)
        If txt.InvokeRequired Then
            Dim d As New DEL_SetTextBoxText(AddressOf SetTextBoxText_THREADSAFE)
            txt.Invoke(d, New Object() {txt, sText})
        Else
            txt.Text = sText
        End If
    End Sub

    Private Delegate Sub DEL_SetMLTextBoxText(ByVal txt As ControlsLib.BMMultiLineTextBox, ByVal sText As String)
    Private Sub SetMLTextBoxText_THREADSAFE(ByVal txt As ControlsLib.BMMultiLineTextBox, ByVal sText As String)
        If txt.InvokeRequired Then
            Dim d As New DEL_SetMLTextBoxText(AddressOf SetMLTextBoxText_THREADSAFE)
            txt.Invoke(d, New Object() {txt, sText})
        Else
            txt.Text = sText
        End If
    End Sub

    Private Delegate Function DEL_GetTextBoxText(ByVal txt As ControlsLib.DJTextBox) As String
    ''' <summary>
    ''' Invoke returns Object, so the marshalled result is converted back with CStr.
    ''' </summary>
    Private Function GetTextBoxText_THREADSAFE(ByVal txt As ControlsLib.DJTextBox) As String
        If txt.InvokeRequired Then
            Dim d As New DEL_GetTextBoxText(AddressOf GetTextBoxText_THREADSAFE)
            Return CStr(txt.Invoke(d, New Object() {txt}))
        Else
            Return txt.Text
        End If
    End Function

    Private Delegate Function DEL_GetTextEditText(ByVal txt As DevExpress.XtraEditors.TextEdit) As String
    ''' <summary>
    ''' Same pattern as GetTextBoxText_THREADSAFE, but typed for DevExpress TextEdit controls such
    ''' as txtAmount and txtRefNumber.
    ''' </summary>
    Private Function GetTextEditText_THREADSAFE(ByVal txt As DevExpress.XtraEditors.TextEdit) As String
        If txt.InvokeRequired Then
            Dim d As New DEL_GetTextEditText(AddressOf GetTextEditText_THREADSAFE)
            Return CStr(txt.Invoke(d, New Object() {txt}))
        Else
            Return txt.Text
        End If
    End Function


    Private Delegate Function DEL_GetComboBoxSelectedItem(ByVal cbo As DevExpress.XtraEditors.ComboBoxEdit) As Object
    ''' <summary>
    ''' Returns Object, so the caller must cast it to the item type held by that combo.
    ''' </summary>
    Private Function GetComboBoxSelectedItem_THREADSAFE(ByVal cbo As DevExpress.XtraEditors.ComboBoxEdit) As Object
        If cbo.InvokeRequired Then
            Dim d As New DEL_GetComboBoxSelectedItem(AddressOf GetComboBoxSelectedItem_THREADSAFE)
            Return cbo.Invoke(d, New Object() {cbo})
        Else
            Return cbo.SelectedItem
        End If
    End Function

    Private Delegate Sub DEL_SetLabelText(ByVal lbl As Windows.Forms.Label, ByVal sText As String)
    ''' <summary>
    ''' Lets code on any thread update labels such as lblBalance without touching the control from
    ''' the wrong thread.
    ''' </summary>
    Private Sub SetLabelText_THREADSAFE(ByVal lbl As Windows.Forms.Label, ByVal sText As String)
        If lbl.InvokeRequired Then
            Dim d As New DEL_SetLabelText(AddressOf SetLabelText_THREADSAFE)
            lbl.Invoke(d, New Object() {lbl, sText})
        Else
            lbl.Text = sText
        End If
    End Sub

#End Region

    ''' <summary>
    ''' InitializeComponent must run first, because it creates the controls that the rest of the
    ''' class uses. The two accounts are stored in class fields for the form's later use.
    ''' </summary>
    Public Sub New(ByRef ua As UnitAccount, ByRef TAcct As TransactionAccount)
        InitializeComponent()
        Me.Icon = Globals.Favicon
        mCurUnitAccount = ua
        mCurTransAccount = TAcct
        ' Only ModuleRental is handled; every other module falls through and leaves
        ' mRentalUnitAccount False.
        Select Case mCurUnitAccount.MainModule
        Case CaliberMainModules.ModuleRental
            mRentalUnitAccount = True
        End Select
    End Sub

End Class
