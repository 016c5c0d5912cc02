' A modal dialog offers report types as radio buttons, and the caller reads the checked one as a
' code after OK. The parameterless constructor shows every option. The other constructor hides r1
' to r3, moves r4 into r1's place and relabels the form for other payees.
Imports CaliberData
Imports SharedObjects
Imports System.ComponentModel
Imports AlmeVo

Public Class frmSelectVendorReportType

    Public Sub New()
        InitializeComponent()
        Me.Icon = Favicon
    End Sub

    ''' <summary>
    ''' The otherpayee value is never read, so calling this overload is enough to switch the layout.
    ''' </summary>
    Public Sub New(ByVal otherpayee As Boolean)
        InitializeComponent()
        Me.Icon = Favicon
        Me.r1.Visible = False
        Me.r2.Visible = False
        Me.r3.Visible = False
        Me.r4.Location = Me.r1.Location
        Me.Text = "Select Other Payee Report Type"
        Me.r4.Text = "Other Payee Payment/Invoice Report"
    End Sub

    ''' <summary>
    ''' r0 maps to 0 and r4 to 1. Any other checked button, or none, gives -1.
    ''' </summary>
    Public ReadOnly Property ReportType() As Integer
        Get
            If Me.r0.Checked Then
                Return 0
            ElseIf Me.r4.Checked Then
                Return 1
            Else
                Return -1
            End If
        End Get
    End Property

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmSelectVendorReportType_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
