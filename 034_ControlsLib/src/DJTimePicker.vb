' Adapts the DevExpress time editor to DateTimePicker-style members: Value reads and writes
' EditValue, and each EditValueChanged is raised again as ValueChanged. The display and edit
' formats are forced to the 12-hour "h:mm tt" pattern, both in the constructor and on every
' visibility change.
Imports DevExpress.Utils

Public Class DJTimePicker
    Inherits DevExpress.XtraEditors.TimeEdit

    Public Shadows Event ValueChanged(sender As Object, e As EventArgs)
    Public Shadows Property Value As Date
        Get
            Return CDate(Me.EditValue)
        End Get
        Set(ByVal value As Date)
            Me.EditValue = value
        End Set
    End Property
    Public Shadows Property CustomFormat() As String
        Get
            Return Properties.DisplayFormat.FormatString
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Public Property Format As System.Windows.Forms.DateTimePickerFormat = System.Windows.Forms.DateTimePickerFormat.Custom
    Public Property ShowUpDown As Boolean = False


    Public Sub New()
        MyBase.New
        Me.Properties.DisplayFormat.FormatString = "h:mm tt"
        Me.Properties.DisplayFormat.FormatType = FormatType.Custom
        Me.Properties.EditFormat.FormatString = "h:mm tt"
        Me.Properties.EditFormat.FormatType = FormatType.Custom
    End Sub
    Private Sub DJTimePicker_EditValueChanged(sender As Object, e As EventArgs) Handles Me.EditValueChanged
        RaiseEvent ValueChanged(sender, e)
    End Sub
    Private Sub Me_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' The same 12-hour pattern is applied again here, so any format set after construction is
        ' replaced when the control is shown or hidden; for example, 14:05 shows as 2:05 PM.
        Me.Properties.DisplayFormat.FormatString = "h:mm tt"
        Me.Properties.DisplayFormat.FormatType = FormatType.Custom
        Me.Properties.EditFormat.FormatString = "h:mm tt"
        Me.Properties.EditFormat.FormatType = FormatType.Custom
    End Sub
End Class
