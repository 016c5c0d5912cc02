' Extends the DevExpress date editor with an optional check-style glyph button and value rules,
' and the list box with a kept sort flag. In the date editor, assignments to EditValue pass
' through the overridden setter. That setter maps Nothing to the NullDate sentinel, ticks the
' check when a real date arrives, puts Today in place of empty dates when no check button is
' shown, and blanks the value while the editor is disabled inside an enabled parent. Checked and
' ShowCheckBox go through the *_THREADSAFE methods, which move onto the UI thread, rebuild the
' buttons and swap the glyph image. Clicking the glyph toggles the state mirrored in Tag. The list
' box sorts when Sorted is set and again on validation.
Imports DevExpress.Data.Mask
Imports DevExpress.Utils
Imports DevExpress.Utils.Serialization
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Mask
Imports System.Drawing.Design
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraGrid
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Controls


Partial Public Class TGDatePickerDOB
    Inherits DateEdit
    Implements System.ComponentModel.ISupportInitialize

    ''' <summary>
    ''' Both delegates let the thread-safe methods re-invoke themselves through Control.Invoke when
    ''' called off the UI thread.
    ''' </summary>
    Private Delegate Sub ShowButtonDelegate(ByVal bShow As Boolean)
    Private Delegate Sub SetCheckedDelegate(ByVal bChecked As Boolean)
    ''' <summary>
    ''' Raised from the Popup handler, so listeners see the calendar opening under this name.
    ''' </summary>
    Public Event DropDown(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Passed to the glyph button each time ShowButton_THREADSAFE rebuilds the buttons.
    ''' </summary>
    Dim serializableAppearanceObject1 As New DevExpress.Utils.SerializableAppearanceObject
    Dim mChecked As Boolean = False
    ''' <summary>
    ''' Set only after the buttons are rebuilt, so ShowCheckBox reports the layout last applied.
    ''' </summary>
    Dim mShowButton As Boolean = False
    Dim mShowUpDown As Boolean = False
    Dim mWindowsBorderStyle As Windows.Forms.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
    Public Delegate Sub ValueChangedEventHandler(sender As Object, e As EventArgs)
    ''' <summary>
    ''' Armed by any KeyDown and consumed by the next DateTimeChanged.
    ''' </summary>
    Dim bUseKeys As Boolean = False
    Dim mDisplayWhenDisabled As Boolean = False
    Dim bSafetyOverride As Boolean = False

    ''' <summary>
    ''' The constructor sets up an empty editor whose null value is the NullDate sentinel, which
    ''' later code compares against to mean "no date".
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()

        Properties.DisplayFormat.FormatType = FormatType.DateTime
        Properties.AllowDropDownWhenReadOnly = DefaultBoolean.False
        Properties.ShowClear = False
        Properties.AllowNullInput = DefaultBoolean.True
        Properties.NullDate = New Date(1776, 7, 4)
        ' A single space makes the sentinel date show as a blank box.
        Properties.NullText = " "
        ' Writes the base value directly, so the rules in the EditValue setter do not run here.
        MyBase.EditValue = Nothing
        Properties.ShowClear = False
        Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered

    End Sub

    ''' <summary>
    ''' The getter converts the base value to Date, and the setter skips every rule of the EditValue
    ''' setter.
    ''' </summary>
    Public Shadows Property Value As Date
        Get
            Value = MyBase.EditValue
        End Get
        Set(ByVal Val As Date)
            If DesignMode Or IsDesignMode Then Exit Property
            MyBase.EditValue = Val
        End Set
    End Property
    Property DisplayWhenDisabled As Boolean
        Get
            DisplayWhenDisabled = mDisplayWhenDisabled
        End Get
        Set(ByVal Val As Boolean)
            mDisplayWhenDisabled = Val
        End Set
    End Property


    ''' <summary>
    ''' Example: enabled, ShowCheckBox true, value 5/1/2000 gives Checked = True. Value Nothing
    ''' becomes NullDate, and Checked is left as it was. With no check button, Date.MinValue becomes
    ''' Today.
    ''' </summary>
    Overrides Property EditValue As Object
        Get
            EditValue = MyBase.EditValue
        End Get

        Set(ByVal Value As Object)
            If Value Is Nothing Then
                Value = Properties.NullDate
            End If
            If DesignMode Or IsDesignMode Then Exit Property
            ' Every non-design-time assignment also clears ReadOnly.
            [ReadOnly] = False
            If Me.Enabled Then
                If ShowCheckBox Then
                    ' Only real dates tick the box, and assigning either sentinel never unticks
                    ' it.
                    If CType(Value, Date) <> #7/4/1776# And CType(Value, Date) <> #1/1/1900# Then
                        Checked = True
                    End If
                Else
                    If CType(Value, Date) = Date.MinValue Or CType(Value, Date) = #1/1/1900# Then
                        Value = Today
                    End If
                End If
            Else
                ' A disabled editor is blanked unless DisplayWhenDisabled is set, it has no
                ' parent, or the parent is itself disabled.
                If DisplayWhenDisabled = False AndAlso Parent IsNot Nothing Then
                    If Parent.Enabled Then
                        Value = CType(Properties.NullDate, Date)
                    End If
                End If
            End If
            EditValueDOB = Value
        End Set
    End Property

    ''' <summary>
    ''' Gives raw access to the base value without the EditValue setter's rules.
    ''' </summary>
    Protected Property EditValueDOB As Object
        Get
            EditValueDOB = MyBase.EditValue
        End Get

        Set(ByVal Value As Object)
            MyBase.EditValue = Value
        End Set
    End Property

    Public Property BorderStyle As Windows.Forms.BorderStyle
        Get
            BorderStyle = mWindowsBorderStyle
        End Get
        Set(ByVal bStyle As Windows.Forms.BorderStyle)
            mWindowsBorderStyle = bStyle
        End Set
    End Property
    ''' <summary>
    ''' The setter stores the flag first. SetChecked_THREADSAFE then changes the image and Tag only
    ''' when the glyph button exists.
    ''' </summary>
    Public Property Checked As Boolean
        Get
            Checked = mChecked
        End Get
        Set(ByVal Val As Boolean)
            mChecked = Val
            SetChecked_THREADSAFE(mChecked)
        End Set
    End Property

    Public Property ShowCheckBox As Boolean
        Get
            ShowCheckbox = mShowButton
        End Get
        Set(ByVal Val As Boolean)
            ShowButton_THREADSAFE(Val)
        End Set
    End Property

    Public Property CustomFormat As String
        Get
            CustomFormat = Properties.DisplayFormat.FormatString
        End Get
        Set(ByVal Val As String)
            Properties.DisplayFormat.FormatString = Val
        End Set
    End Property

    Public Property Format As Object
        Get
            Dim oFormat As Object
            Format = oFormat
        End Get
        Set(ByVal Val As Object)
        End Set
    End Property

    Public Property OverrideParentEnabledCheck As Boolean
        Get
            OverrideParentEnabledCheck = bSafetyOverride
        End Get
        Set(ByVal bVal As Boolean)
            If DesignMode Or IsDesignMode Then Exit Property
            bSafetyOverride = bVal
        End Set
    End Property

    ''' <summary>
    ''' Clears and refills both the editor and calendar button collections. When shown, the glyph
    ''' sits at index 1, which SetChecked_THREADSAFE and the click handler depend on.
    ''' </summary>
    Private Sub ShowButton_THREADSAFE(ByVal bShow As Boolean)
        If Me.InvokeRequired Then
            Dim d As New ShowButtonDelegate(AddressOf ShowButton_THREADSAFE)
            Me.Invoke(d, New Object() {bShow})
        Else
            Properties.Buttons.Clear()
            Properties.CalendarTimeProperties.Buttons.Clear()
            If bShow Then
                Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New EditorButton(ButtonPredefines.Glyph, "", -1, True, True, True, ImageLocation.BeforeText, Nothing, New KeyShortcut(Keys.None), serializableAppearanceObject1, "", Nothing, Nothing, True)})
                Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
            Else
                Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
                Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
            End If
            mShowButton = bShow
        End If
    End Sub
    ''' <summary>
    ''' The check state shows only through the glyph button, so with one button the call does
    ''' nothing further.
    ''' </summary>
    Private Sub SetChecked_THREADSAFE(ByVal bChecked As Boolean)
        If Me.InvokeRequired Then
            Dim d As New SetCheckedDelegate(AddressOf SetChecked_THREADSAFE)
            Me.Invoke(d, New Object() {bChecked})
        Else
            If Me.Properties.Buttons.Count > 1 Then
                mChecked = bChecked

                If bChecked Then
                    ' Image 1 marks checked and image 0 unchecked, and Tag mirrors the state for
                    ' the click handler.
                    Properties.Buttons(1).Image = imgList.Images(1)
                    Me.Tag = True
                Else
                    Properties.Buttons(1).Image = imgList.Images(0)
                    Me.Tag = False
                    ' Goes back through the EditValue setter, so an enabled editor ends up holding
                    ' NullDate and shows blank.
                    EditValue = Nothing
                End If
            End If
        End If
    End Sub
    Public Event ValueChanged As ValueChangedEventHandler
    ''' <summary>
    ''' After a keyboard-driven change, focus returns to the inner control once, then the flag
    ''' resets.
    ''' </summary>
    Private Sub BMDatePicker_DateTimeChanged(sender As Object, e As EventArgs) Handles Me.DateTimeChanged
        If bUseKeys Then
            bUseKeys = False
            Me.InnerControl.Focus()
        End If
    End Sub
    Private Sub BMDatePicker_EditValueChanged(sender As Object, e As EventArgs) Handles Me.EditValueChanged
        RaiseEvent ValueChanged(sender, e)
    End Sub
    ''' <summary>
    ''' Only the glyph button toggles. Unchecking clears the value, and checking fills in Today when
    ''' the value is empty, Date.MinValue or the NullDate sentinel.
    ''' </summary>
    Private Sub me_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles Me.ButtonClick
        If e.Button.Kind = ButtonPredefines.Glyph Then
            If Me.Tag = True Then
                SetChecked_THREADSAFE(False)
            Else
                SetChecked_THREADSAFE(True)
                If EditValue Is Nothing Or CType(EditValue, Date) = Date.MinValue Or CType(EditValue, Date) = #7/4/1776# Then EditValue = Today
            End If
        End If
    End Sub
    Private Sub BMDatePicker_Popup(sender As Object, e As EventArgs) Handles MyBase.Popup
        RaiseEvent DropDown(sender, e)
    End Sub
    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub
    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub
    Private Sub BMDatePicker_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        bUseKeys = True
    End Sub
    ''' <summary>
    ''' On enabling, any date on or before NullDate becomes Today. For example, a value blanked
    ''' while disabled shows today's date again.
    ''' </summary>
    Private Sub BMDatePicker_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        If Me.Enabled Then
            If EditValue <= Properties.NullDate Then
                EditValue = Today
            End If
        End If
    End Sub

End Class
Public Class TGListBox
    Inherits DevExpress.XtraEditors.ListBoxControl
    Dim mbSorted As Boolean
    Public Sub New()
        MyBase.New()
        ' Forces the control's internal setup during construction.
        ForceInitialize()
    End Sub
    Shadows Property FormattingEnabled As Boolean
        Get

        End Get
        Set(value As Boolean)

        End Set
    End Property
    ''' <summary>
    ''' Setting True sorts at once, and setting False leaves the current order in place.
    ''' </summary>
    Shadows Property Sorted As Boolean
        Get
            Sorted = mbSorted
        End Get
        Set(value As Boolean)
            mbSorted = value
            If mbSorted Then
                Sort()
            End If
        End Set
    End Property
    Public Overloads Sub Sort()
        MyBase.DoSort()
    End Sub

    ''' <summary>
    ''' Reapplies the ordering on validation while Sorted is set.
    ''' </summary>
    Private Sub TGListBox_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        If mbSorted Then
            ApplySort()
        End If
    End Sub
End Class
