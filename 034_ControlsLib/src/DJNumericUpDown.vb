' Wraps the DevExpress spin editor in a NumericUpDown-style surface. Minimum, Maximum and
' Increment pass straight through to Properties, while DecimalPlaces and ThousandsSeparator are
' kept in fields of their own. The constructor fixes whole-number entry, a start value of 1 and a
' grouped mask with no decimals. ISupportInitialize is routed to BeginUpdate and EndUpdate, and
' each committed value change is validated and then checked for sign.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Container
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Public Class DJNumericUpDown
    Inherits SpinEdit
    Implements ISupportInitialize

    Private mDecimalPlaces As Integer = 0
    Private mThousandsSeparator As String = ","

    Public Sub New()
        ' Integer entry; the spin buttons and typed input keep whole-number values.
        Properties.IsFloatValue = False
        Properties.MaxValue = 100000000
        If Properties.MinValue = 0 Then Properties.MinValue = 0
        ' The start value of 1 lies inside the default range of 0 to 100000000.
        Me.EditValue = 1
        ' N00 is the standard .NET numeric format with precision 0, so 1234567 shows as 1,234,567
        ' under an en-US culture.
        Me.Properties.Mask.EditMask = "N00"
        Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default

    End Sub
    Public Shadows Property TextAlign() As HorizontalAlignment
        Get

        End Get
        Set(ByVal value As HorizontalAlignment)

        End Set
    End Property


    Public Property Minimum As Decimal
        Get
            If Properties.MinValue = 0 Then Properties.MinValue = 0
            Return Properties.MinValue
        End Get
        Set(ByVal value As Decimal)
            Properties.MinValue = value
        End Set
    End Property

    Public Property Maximum As Decimal
        Get
            ' A MaxValue of 0 is replaced by 1000000 on read, so reading Maximum can change the
            ' editor's limit as a side effect.
            If Properties.MaxValue = 0 Then Properties.MaxValue = 1000000

            Return Properties.MaxValue
        End Get
        Set(ByVal value As Decimal)
            ' A requested maximum of exactly 1 is stored as 100000. For example, Maximum = 1 reads
            ' back as 100000, while Maximum = 500 reads back as 500.
            If value <> 1 Then
                Properties.MaxValue = value
            Else
                Properties.MaxValue = 100000
            End If

        End Set
    End Property
    ''' <summary>
    ''' Designer-generated code calls BeginInit before setting properties and EndInit after. These
    ''' map to BeginUpdate and EndUpdate, so the two calls must stay balanced.
    ''' </summary>
    Public Shadows Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        MyBase.BeginUpdate()
    End Sub

    Public Shadows Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        MyBase.EndUpdate()
    End Sub

    Public Property Increment As Decimal
        Get
            Return Properties.Increment
        End Get
        Set(ByVal value As Decimal)
            Properties.Increment = value
        End Set
    End Property

    Public Property DecimalPlaces As Integer
        Get
            Return mDecimalPlaces
        End Get
        Set(ByVal value As Integer)
            mDecimalPlaces = value
        End Set
    End Property

    Public Property ThousandsSeparator As String
        Get
            Return mThousandsSeparator
        End Get
        Set(ByVal value As String)
            mThousandsSeparator = value
        End Set
    End Property

    Private Sub DJNumericUpDown_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles Me.ButtonClick

    End Sub

    Private Sub DJNumericUpDown_ButtonPressed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles Me.ButtonPressed

    End Sub

    ''' <summary>
    ''' Negative values are reset to 0 unless Minimum is below 0, so -5 becomes 0 with the default
    ''' Minimum. The reset raises this event again, which then sees 0 and stops.
    ''' </summary>
    Private Sub DJNumericUpDown_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.EditValueChanged
        ' Commits the text being typed, so Value matches it before the sign check below.
        Me.DoValidate()
        If Value < 0 And Properties.MinValue >= 0 Then Me.EditValue = 0

    End Sub

    Private Sub DJNumericUpDown_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles Me.EditValueChanging

    End Sub

    Private Sub DJNumericUpDown_Validating(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Validating

    End Sub

    Private Sub DJNumericUpDown_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Validated

    End Sub

    Private Sub DJNumericUpDown_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged

    End Sub

End Class
