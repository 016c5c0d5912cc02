' Extends the DevExpress DateEdit so that 1900-01-01 serves as the empty date and is shown blank.
' Every assignment to EditValue passes rules that depend on whether the control is enabled,
' whether its tick box is shown and whether its parent is enabled. The tick box is a glyph button
' built by ShowButton_THREADSAFE. SetChecked_THREADSAFE swaps that button's image, keeps the tick
' state in Tag and empties the value when unticked, and both methods marshal to the creating
' thread. Clicks, key presses, enabling and the editor's own events feed back into these methods
' and the setter. BMDatePickerDOB applies its own setter rules and stores through EditValueDOB,
' bypassing the base setter.
Imports System.ComponentModel

Public Class BMDatePicker
    Inherits DevExpress.XtraEditors.DateEdit
    Implements ISupportInitialize

    Public Shadows Event DropDown(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Appearance handed to the glyph button each time ShowButton_THREADSAFE rebuilds the buttons,
    ''' so every rebuild reuses the same object.
    ''' </summary>
    Private serializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
    Private mChecked As Boolean = False
    Private mShowButton As Boolean = False
	Private mShowUpDown As Boolean = False
    Private mWindowsBorderStyle As System.Windows.Forms.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
	Private bUseKeys As Boolean = False
    Private mOldValue As DateTime = New DateTime(2000, 1, 1)
    Private mDisplayWhenDisabled As Boolean = False
	''' <summary>
	''' One-shot flag set through OverrideParentEnabledCheck; the EditValue setter clears it after
	''' any assignment made while disabled, so it spares only one value from being cleared.
	''' </summary>
	Private bSafetyOverride As Boolean = False
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Properties.AllowDropDownWhenReadOnly = DevExpress.Utils.DefaultBoolean.True
        Properties.ShowClear = False
        Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.False
        ' 1900-01-01 stands for an empty date throughout this class; with NullText a single space,
        ' that date displays as blank.
        Properties.NullDate = New Date(1900, 1, 1)
        Properties.NullText = " "
        ' Goes through the overridden setter, so Nothing is stored as NullDate rather than as a
        ' null.
        EditValue = Nothing
        Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime

        Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered

    End Sub
    ''' <summary>
    ''' Reads EditValue converted to Date; writes are ignored at design time, as the EditValue
    ''' setter also ignores them.
    ''' </summary>
    Public Property Value() As Date
        Get
            Return EditValue
        End Get
        Set(ByVal Value As Date)
            If Not (DesignMode Or Me.IsDesignMode) Then
                EditValue = Value
            End If
        End Set
    End Property
    Public Property DisplayWhenDisabled() As Boolean
        Get
            Return mDisplayWhenDisabled
        End Get
        Set(ByVal value As Boolean)
            mDisplayWhenDisabled = value
        End Set
    End Property
    Public Overrides Property EditValue() As Object
        Get
            Return MyBase.EditValue
        End Get
        Set(ByVal Value As Object)

            ' Nothing and DBNull both become 1900-01-01 here, so the CDate calls below get a date
            ' for these inputs.
            If Value Is Nothing OrElse TypeOf Value Is DBNull Then
                Value = Properties.NullDate
            End If

            If Not (DesignMode Or Me.IsDesignMode) Then
                [ReadOnly] = False

                If Enabled Then
                    If mShowButton Then
                        ' With the tick box shown, any date other than 1900-01-01 ticks it;
                        ' SetChecked_THREADSAFE changes nothing unless the glyph button exists.
                        If (DateTime.Compare(CDate(Value), New DateTime(1900, 1, 1)) <> 0) Then
                            SetChecked_THREADSAFE(True)
                        End If
                    Else
                        ' Nothing and DBNull were already turned into NullDate above, so only an explicit
                        ' DateTime.MinValue becomes today.
                        If CDate(Value) = DateTime.MinValue Then
                            Value = Date.Today
                        End If
                    End If
                Else
					' Radio Button Group fix
					' Reason: By default, when this control is disabled, check to see if Parent is enabled and set Value

					If Not bSafetyOverride AndAlso Not mDisplayWhenDisabled AndAlso Not Parent Is Nothing AndAlso Parent.Enabled Then
						' The value is cleared only when no override is pending,
						' DisplayWhenDisabled is off and the parent is enabled; inside a disabled
						' parent the value is kept.
						Value = CDate(Properties.NullDate)
					End If
					' The override covers one disabled assignment only and is cleared here whether
					' or not it was needed.
					bSafetyOverride = False
				End If

				' Clamp: any date at or before 1900-01-01 is stored as exactly 1900-01-01, e.g.
				' 1850-03-01 with no tick box becomes the empty date. A value CDate cannot convert
				' raises, the exception is swallowed, and the value is stored unchanged.
				Try
                    If CDate(Value) <= CDate(Properties.NullDate) Then
                        Value = Properties.NullDate
                    End If
                Catch ex As Exception
                End Try

                MyBase.EditValue = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Writes straight to DateEdit, skipping every rule of the EditValue setter above;
    ''' BMDatePickerDOB uses it after applying its own rules.
    ''' </summary>
    Protected Property EditValueDOB() As Object
        Get
            Return MyBase.EditValue
        End Get
        Set(ByVal Value As Object)
            MyBase.EditValue = Value
        End Set
    End Property
    Public Shadows Property BorderStyle() As System.Windows.Forms.BorderStyle
        Get
            Return mWindowsBorderStyle
        End Get
        Set(ByVal value As System.Windows.Forms.BorderStyle)
            mWindowsBorderStyle = value
        End Set
    End Property
    ''' <summary>
    ''' The setter records the state even when no tick box is shown; image, Tag and clearing only
    ''' change when the glyph button exists.
    ''' </summary>
    Public Property Checked() As Boolean
        Get
            Return mChecked
        End Get
        Set(ByVal bChecked As Boolean)
            mChecked = bChecked
            SetChecked_THREADSAFE(bChecked)
        End Set
    End Property
    Public Property ShowCheckBox() As Boolean
        Get
            Return mShowButton
        End Get
        Set(ByVal bShow As Boolean)
            ShowButton_THREADSAFE(bShow)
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
	
    Public Property Format As Object
        Get

        End Get
        Set(ByVal value As Object)

        End Set
    End Property
    ''' <summary>
    ''' Ignored at design time; the flag is consumed by the next assignment made while the control
    ''' is disabled.
    ''' </summary>
    Public Property OverrideParentEnabledCheck() As Boolean
        Get
            Return bSafetyOverride
        End Get
        Set(ByVal value As Boolean)
            If Not (DesignMode Or Me.IsDesignMode) Then
                bSafetyOverride = value
            End If
        End Set

    End Property

    Private Delegate Sub ShowButtonDelegate(ByVal bShow As Boolean)
    ''' <summary>
    ''' Re-invokes itself on the creating thread when called from another. Both button lists are
    ''' cleared and rebuilt, so when shown the glyph always sits at index 1 after the Combo button;
    ''' mShowButton is updated only after the rebuild.
    ''' </summary>
    Private Sub ShowButton_THREADSAFE(ByVal bShow As Boolean)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.InvokeRequired Then
            Dim b As New ShowButtonDelegate(AddressOf ShowButton_THREADSAFE)
            Me.Invoke(b, New Object() {bShow})
        Else


            Properties.Buttons.Clear()
            Properties.CalendarTimeProperties.Buttons.Clear()

            If bShow Then

                Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, True, DevExpress.XtraEditors.ImageLocation.MiddleCenter, Nothing, New DevExpress.Utils.KeyShortcut(Windows.Forms.Keys.None), serializableAppearanceObject1, "", Nothing, Nothing, True)})
                Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
            Else

                    Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
                Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
            End If

            mShowButton = bShow

        End If
    End Sub
    Private Delegate Sub SetCheckedDelegate(ByVal bChecked As Boolean)
    Private Sub SetChecked_THREADSAFE(ByVal bChecked As Boolean)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.InvokeRequired Then
            Dim b As New SetCheckedDelegate(AddressOf SetChecked_THREADSAFE)
            Me.Invoke(b, New Object() {bChecked})
        Else
            ' Index 1 is the glyph, present only after ShowCheckBox was turned on. Tag keeps the
            ' tick state for me_ButtonClick; image 1 is shown when ticked, image 0 when not.
            If Properties.Buttons.Count > 1 Then
                mChecked = bChecked
                If bChecked Then
                    Properties.Buttons(1).Image = imgList.Images(1)
                    Tag = True
                Else
                    ' Unticking empties the value: Nothing becomes NullDate in the setter, and
                    ' because that equals 1900-01-01 the setter does not tick again, so the calls
                    ' do not loop.
                    Properties.Buttons(1).Image = imgList.Images(0)
                    Tag = False

                    ' Added to fix no null empty box in date edit control

                    EditValue = Nothing

                End If
            End If
        End If
    End Sub
    Public Shadows Event ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    'Check this because it may have been caused by double clicking on the control

    Private Sub BMDatePicker_DateTimeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DateTimeChanged
		' A key press flags the next date change, which then moves focus back to the inner editor;
		' the flag is used once and reset.
		If bUseKeys Then
			bUseKeys = False
            InnerControl?.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Relays EditValueChanged, which the constructor put in Buffered firing mode, under the
    ''' ValueChanged name.
    ''' </summary>
    Private Sub BMDatePicker_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EditValueChanged
        RaiseEvent ValueChanged(sender, e)
    End Sub
    Private Sub me_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles Me.ButtonClick
        ' Only the glyph toggles the tick, and not while ReadOnly. Tag starts as Nothing, which
        ' converts to False, so the first click ticks. Ticking while the value is empty, MinValue
        ' or 1900-01-01 fills in today.
        If e.Button.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph Then
            If Not [ReadOnly] Then
                If Me.Tag Then
                    SetChecked_THREADSAFE(False)
                Else
                    SetChecked_THREADSAFE(True)
                    If EditValue = Nothing Or CDate(EditValue) = DateTime.MinValue Or CDate(EditValue) = New DateTime(1900, 1, 1) Then
                        EditValue = Date.Today
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub BMDatePicker_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Popup
        RaiseEvent DropDown(sender, e)
    End Sub

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit

    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit

    End Sub

    Private Sub BMDatePicker_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        bUseKeys = True
    End Sub

    ''' <summary>
    ''' Enabling with an empty or earlier date sets today. This goes through EditValue, which ticks a
    ''' shown tick box; a shown tick box that is unticked is left so (Mono disables and enables the
    ''' form around every message box over it).
    ''' </summary>
    Private Sub BMDatePicker_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        ' set null date to today if control is enabled and is null
        If Enabled AndAlso Not (mShowButton AndAlso Not mChecked) AndAlso CDate(EditValue) <= CDate(Properties.NullDate) Then EditValue = Date.Today


    End Sub

End Class

''' <summary>
''' Date-of-birth variant that replaces the setter and stores through EditValueDOB, so the base
''' setter's DBNull handling, one-shot override and clamp never run.
''' </summary>
Public Class BMDatePickerDOB
    Inherits BMDatePicker

    Public Overrides Property EditValue() As Object
        Get
            Return MyBase.EditValue
        End Get
        Set(ByVal Value As Object)
            ' Only Nothing is replaced here; DBNull is not turned into NullDate.
            If Value Is Nothing Then
                Value = Properties.NullDate
            End If
            If Not (DesignMode Or Me.IsDesignMode) Then
                [ReadOnly] = False

                If Enabled Then
                    If ShowCheckBox Then
                        ' With a tick box, both 2000-01-01 and 1900-01-01 count as empty and leave
                        ' the tick alone; ticking goes through Checked, which also sets mChecked.
                        If CDate(Value) <> New DateTime(2000, 1, 1) And CDate(Value) <> New DateTime(1900, 1, 1) Then
                            Checked = True
                        End If
                    Else
                        ' Without a tick box an empty value becomes today, e.g. Nothing becomes
                        ' 1900-01-01, then today.
                        If CDate(Value) = DateTime.MinValue Or CDate(Value) = New DateTime(1900, 1, 1) Then
                            Value = Date.Today
                        End If
                    End If
                Else
                    ' Unlike the base setter, OverrideParentEnabledCheck is neither consulted nor
                    ' reset here.
                    If Not DisplayWhenDisabled AndAlso Not Parent Is Nothing AndAlso Parent.Enabled Then
                        Value = CDate(Properties.NullDate)
                    End If
                End If

                ' No clamp follows, so a date before 1900 is stored as given.
                Me.EditValueDOB = Value
            End If
        End Set
    End Property
End Class
