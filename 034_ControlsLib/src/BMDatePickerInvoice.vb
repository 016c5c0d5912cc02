Imports System.Windows.Forms
Imports DevExpress.XtraEditors

Public Class BMDatePickerInvoice
    Inherits DateEdit
    Implements System.ComponentModel.ISupportInitialize

#Region "Control Props & Stuff"

#Region "Events To Emulate"

    Public Event DropDown(ByVal sender As Object, ByVal e As EventArgs)

#End Region


    Friend WithEvents fProperties As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Private WithEvents imgList As DevExpress.Utils.ImageCollection
    Private serializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject

#End Region

#Region "Local Variables"

    Private mChecked As Boolean = False
    Private mShowButton As Boolean = False
    Private mShowUpDown As Boolean = False
    Private mWindowsBorderStyle As System.Windows.Forms.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle ' this does nothing

    ' Key flag variable
    Private bUseKeys As Boolean = False

    ' Previous date time internal value
    Private mOldValue As Date = New Date(2000, 1, 1)

    ' This is an override for when disabled; we always display a very old date; 
    ' but maybe there are times we want to display a valid date even when disabled and makes no sense to enable it
    ' e.g. a default value.
    ' Usage: if you want this thing to display a valid date when disabled set the property DisplayWhenDisabled to true
    Private mDisplayWhenDisabled As Boolean = False

    ' Override the parent object being disabled check.  If this is true, then the control will display the date
    ' always regardless of parent's enabled property.
    Private bSafetyOverride As Boolean = False

#End Region

#Region "Constructor"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Properties.AllowDropDownWhenReadOnly = DevExpress.Utils.DefaultBoolean.False
        Properties.ShowClear = False
        Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.True
        ' This must be set before EditValue = Nothing, because the setter maps Nothing to
        ' NullDate.
        Properties.NullDate = New Date(2000, 1, 1)
        Properties.NullText = " "
        EditValue = Nothing
        Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        ' With Buffered firing, EditValueChanged, and so ValueChanged, is raised after a delay
        ' rather than on every change.
        Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered
    End Sub

#End Region

#Region "Properties Visible & Invisible"

    Public Property Value() As Date ' For compatibility with Win Forms
        Get
            Return EditValue
        End Get
        Set(ByVal Value As Date)
            ' Design-time sets are discarded, so the designer never stores a date.
            If Not (Me.DesignMode Or Me.IsDesignMode) Then
                EditValue = Value
            End If
        End Set
    End Property


    Public Property DisplayWhenDisabled() As Boolean
        Get
            Return mDisplayWhenDisabled
        End Get
        Set(ByVal Value As Boolean)
            mDisplayWhenDisabled = Value
        End Set
    End Property


    ' Replace main great grandad property with our new one
    Public Overrides Property EditValue() As Object
        Get
            Return MyBase.EditValue
        End Get
        Set(ByVal value As Object)

            ' If null set to our null default
            If value Is Nothing Then
                ' Nothing is mapped first so the date comparisons below always get a date. In
                ' design mode the whole set is discarded.
                value = Properties.NullDate
            End If

            ' this routine is executed in the designer as well as run time. 
            If Not (Me.DesignMode Or Me.IsDesignMode) Then

                ' Every runtime set clears ReadOnly.
                MyBase.ReadOnly = False

                ' boring ol readonly crap, for when normal people want to see date
                If Me.Enabled Then
                    ' entirely new way of showing invalid date
                    If mShowButton Then
                        ' With the toggle shown, any real date switches it on. Only 2000-01-01,
                        ' 1900-01-01 and the current NullDate leave it unchanged, and nothing here
                        ' switches it off.
                        If CDate(value) <> New Date(2000, 1, 1) And CDate(value) <> New Date(1900, 1, 1) And CDate(value) <> CDate(Properties.NullDate) Then
                            Me.SetChecked_THREADSAFE(True)
                        End If
                    Else
                        ' Without the toggle, 2000-01-01 is not replaced by today; it falls
                        ' through to the clamp below and stays the null date.
                        If CDate(value) = Date.MinValue Or CDate(value) = New Date(1900, 1, 1) Then
                            ' Say we show today's date when enabled (for the button stuff)
                            value = Date.Today
                        End If
                    End If
                Else
                    ' readonly crap 6, both disabled and enabled when it is not enabled

                    ' If we are readonly, let's display what's actually in the table, unless it is overrided or
                    ' if it is disabled
                    If Not bSafetyOverride Then
                        ' When disabled, the value is blanked only if a parent exists and is
                        ' enabled. With a disabled parent or no parent, the given date is kept.
                        If Not mDisplayWhenDisabled AndAlso Me.Parent IsNot Nothing AndAlso Me.Parent.Enabled Then
                            ' set value to nothing if setting disabled manually
                            value = CDate(Properties.NullDate)
                        End If
                    End If
                    ' Reset override to safety setting
                    bSafetyOverride = False
                End If

                ' CDate throws for a value that is not a date, and the empty Catch then passes
                ' that value to the base unclamped.
                Try
                    ' Never allow a date at our arbitrary start date or before (unless it is our null date)
                    If CDate(value) <= CDate(Properties.NullDate) Then
                        ' Anything at or before NullDate becomes NullDate, which shows as the
                        ' single-space NullText. With NullDate 2000-01-01, 1999-12-31 is stored as
                        ' 2000-01-01.
                        value = Properties.NullDate
                    End If
                Catch Ex As Exception
                End Try

                ' Finally set the parent property
                MyBase.EditValue = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' This writes the base value directly, bypassing the null mapping, clamping and toggle logic
    ''' of EditValue.
    ''' </summary>
    Protected Property EditValueDOB() As Object
        Get
            Return MyBase.EditValue
        End Get
        Set(ByVal value As Object)
            MyBase.EditValue = value
        End Set
    End Property

    Public Shadows Property BorderStyle() As System.Windows.Forms.BorderStyle
        Get
            Return Me.mWindowsBorderStyle
        End Get
        Set(ByVal Value As System.Windows.Forms.BorderStyle)
            Me.mWindowsBorderStyle = Value
        End Set
    End Property

#End Region

#Region "Properties To Convert To XtraEdit"

    Public Property Checked() As Boolean
        Get
            Return mChecked
        End Get
        Set(ByVal Value As Boolean)
            mChecked = Value
            Me.SetChecked_THREADSAFE(mChecked)
        End Set
    End Property

    Public Property ShowCheckBox() As Boolean
        Get
            Return Me.mShowButton
        End Get
        Set(ByVal Value As Boolean)
            ShowButton_THREADSAFE(Value)
        End Set
    End Property


    Public Property CustomFormat() As String
        Get
            Return Properties.DisplayFormat.FormatString
        End Get
        Set(ByVal Value As String)
            Properties.DisplayFormat.FormatString = Value
        End Set
    End Property

    Public Property Format
        Get
        End Get
        Set(ByVal Value)
        End Set
    End Property


    ' Expose this to make it possible to display the value (NON-EditValue) when disabled
    Public Property OverrideParentEnabledCheck() As Boolean
        Get
            Return bSafetyOverride
        End Get
        Set(ByVal value As Boolean)
            If Not (Me.DesignMode Or Me.IsDesignMode) Then
                ' This is one-shot: the EditValue setter clears it after its next set while
                ' disabled. Sets while enabled leave it as is.
                bSafetyOverride = value
            End If
        End Set
    End Property


#End Region

#Region "Show Button Thread Safe"
    Private Delegate Sub ShowButtonDelegate(ByVal bShow As Boolean)
    Private Sub ShowButton_THREADSAFE(ByVal bShow As Boolean)
        ' Calls from another thread are marshalled onto the control's thread before the buttons
        ' are touched.
        If Me.InvokeRequired Then
            Dim del As New ShowButtonDelegate(AddressOf ShowButton_THREADSAFE)
            Me.Invoke(del, New Object() {bShow})
        Else
            ' The buttons are rebuilt from scratch. Index 0 is the drop-down and index 1 the
            ' toggle glyph that SetChecked_THREADSAFE reads.
            Me.Properties.Buttons.Clear()
            Properties.CalendarTimeProperties.Buttons.Clear()

            If bShow Then
                Me.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, True, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), Me.serializableAppearanceObject1, "", Nothing, Nothing, True)})
                Me.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
            Else
                Me.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
                Me.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
            End If
            Me.mShowButton = bShow
        End If
    End Sub
#End Region

#Region "SetChecked Thread Safe"
    Private Delegate Sub SetCheckedDelegate(ByVal bChecked As Boolean)
    Private Sub SetChecked_THREADSAFE(ByVal bChecked As Boolean)
        If Me.InvokeRequired Then
            Dim del As New SetCheckedDelegate(AddressOf SetChecked_THREADSAFE)
            Me.Invoke(del, New Object() {bChecked})
        Else
            ' MUST HAVE A BUTTONS.ItemCount OF > 1 here, since the editor button can not return a value if disabled
            If Me.Properties.Buttons.Count > 1 Then
                mChecked = bChecked
                If bChecked Then
                    Me.Properties.Buttons(1).Image = imgList.Images(1)
                    ' Tag carries the checked state for the click handler. It starts as Nothing,
                    ' which that handler's If reads as False.
                    Me.Tag = True
                Else
                    Me.Properties.Buttons(1).Image = imgList.Images(0)
                    Me.Tag = False
                    ' Nothing goes through the EditValue setter and is stored as NullDate.
                    EditValue = Nothing
                End If
            End If
        End If
    End Sub
#End Region

#Region "EVENTS"

    ' For the editvalue changed
    Public Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private Sub BMDatePicker_CloseUp(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.CloseUpEventArgs) Handles Me.CloseUp
        ' Closing the popup replaces NullDate with 1776-07-04 for the rest of the control's life.
        ' From then on Nothing maps to that date, and only dates at or before it are clamped.
        Properties.NullDate = New Date(1776, 7, 4)
    End Sub


    Private Sub BMDatePicker_DateTimeChanged(sender As Object, e As EventArgs) Handles Me.DateTimeChanged

        If bUseKeys Then
            ' Always set back
            bUseKeys = False
            ' After a keyboard-driven date change, focus goes back to InnerControl.
            Me.InnerControl.Focus()
        End If

    End Sub


    Private Sub BMDatePicker_EditValueChanged(sender As Object, e As EventArgs) Handles Me.EditValueChanged
        ' ValueChanged mirrors EditValueChanged with the same sender and arguments.
        RaiseEvent ValueChanged(sender, e)
    End Sub

    Private Sub me_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles Me.ButtonClick
        ' Only the toggle glyph is handled here; the Combo button opens the drop-down.
        If e.Button.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph Then
            ' First let's make sure the enabled control is present above... 
            If Me.Tag Then ' means, if checked
                SetChecked_THREADSAFE(False)
            Else
                SetChecked_THREADSAFE(True)
                ' Default to Today if setting and no value
                If Me.EditValue Is Nothing Or CDate(Me.EditValue) = Date.MinValue Or CDate(Me.EditValue) = New Date(2000, 1, 1) Or CDate(Me.EditValue) = CDate(Properties.NullDate) Then
                    Me.EditValue = Date.Today
                End If
            End If
        End If
    End Sub

    Private Sub BMDatePicker_Popup(sender As Object, e As EventArgs) Handles Me.Popup
        RaiseEvent DropDown(sender, e)
    End Sub


    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub

    Private Sub BMDatePicker_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' use the keys to change month
        bUseKeys = True
        ' This replaces NullDate the same way CloseUp does, so any keystroke also lowers the clamp
        ' floor. The next DateTimeChanged clears the flag.
        Properties.NullDate = New Date(1776, 7, 4)

        ' the event datetimechanged will set bUseKeys to false
    End Sub

    Private Sub BMDatePicker_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        If Me.Enabled Then
            ' Enabling a blank picker shows today instead of the null date.
            If CDate(EditValue) <= CDate(Properties.NullDate) Then
                EditValue = Date.Today
            End If
        End If
    End Sub

#End Region


#Region " Component Designer generated code "

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BMDatePicker))
        Me.fProperties = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.imgList = New DevExpress.Utils.ImageCollection()
        CType(Me.fProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fProperties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fProperties
        '
        Me.fProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.fProperties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.fProperties.Name = "fProperties"
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imgList.Images.SetKeyName(0, "Untitled1.png")
        Me.imgList.Images.SetKeyName(1, "Untitled2.png")
        CType(Me.fProperties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
