' Builds a checklist of payment types whose custom attribute value parses as an integer, and
' checks each one whose bits are all set in the management company's accepted mask. On OK it adds
' up the values of the checked items and passes the sum to the company's update. Load reads the
' mask once from gMgmtCO. The click handler closes the dialog only when the update reports
' success, so a failed update leaves the dialog open with the user's ticks intact.
Imports System.ComponentModel
Imports System.Reflection

''' <summary>
''' Picks the AP payment types the management company accepts. Each type with an AP value is one
''' bit of MgmtCo.AcceptedPaymentTypes; OK writes the sum through MgmtCo.UpdateAcceptedPaymentTypes.
''' </summary>
Public Class frmAcceptedAPPaymentTypes
    Inherits System.Windows.Forms.Form

    Friend WithEvents clbTypes As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True, .IntegralHeight = False}
    Friend WithEvents btnOK As New Button With {.Text = "OK"}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    ''' <summary>
    ''' Each list entry pairs an enum member with its parsed bit value. ToString supplies the text
    ''' the CheckedListBox shows: the member's Description attribute, or the member name when there
    ''' is none.
    ''' </summary>
    Private Class TypeItem
        Public PaymentType As AlmeVo.Enums.PaymentTypes
        Public Bit As Integer
        Public Overrides Function ToString() As String
            Dim fi As FieldInfo = GetType(AlmeVo.Enums.PaymentTypes).GetField(PaymentType.ToString)
            Dim da As DescriptionAttribute = If(fi Is Nothing, Nothing, CType(System.Attribute.GetCustomAttribute(fi, GetType(DescriptionAttribute)), DescriptionAttribute))
            Return If(da Is Nothing, PaymentType.ToString, da.Description)
        End Function
    End Class

    Public Sub New()
        Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
        pnl.Controls.AddRange(New Control() {btnCancel, btnOK})
        Controls.Add(clbTypes)
        Controls.Add(pnl)
        Text = "Accepted AP Payment Types"
        Size = New Size(320, 380)
        StartPosition = FormStartPosition.CenterParent
        AcceptButton = btnOK
        CancelButton = btnCancel
        Icon = SharedObjects.Globals.Favicon
    End Sub

    Private Sub frmAcceptedAPPaymentTypes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim accepted As Integer = gMgmtCO.AcceptedPaymentTypes
        For Each pt As AlmeVo.Enums.PaymentTypes In [Enum].GetValues(GetType(AlmeVo.Enums.PaymentTypes))
            Dim s As String = AlmeVo.EnumExtensions.GetValueFromCustomAttribute(pt, Nothing)
            Dim bit As Integer
            If s Is Nothing OrElse Not Integer.TryParse(s, bit) Then Continue For
            ' A later member with the same bit value is skipped, so that value can enter the sum
            ' only once. The first member in GetValues order keeps the entry.
            If clbTypes.Items.Cast(Of TypeItem).Any(Function(t) t.Bit = bit) Then Continue For
            ' An item is checked when every bit of its value is set in the mask. With accepted =
            ' 5, bit 4 gives 5 And 4 = 4 and is checked; bit 2 gives 0 and is not.
            clbTypes.Items.Add(New TypeItem With {.PaymentType = pt, .Bit = bit}, (accepted And bit) = bit)
        Next
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim total As Integer = 0
        ' Adding the values gives the same mask as combining them bit by bit as long as no two
        ' checked values share a bit. Checking 1 and 4 sends 5.
        For Each t As TypeItem In clbTypes.CheckedItems
            total += t.Bit
        Next
        If gMgmtCO.UpdateAcceptedPaymentTypes(total) Then
            DialogResult = DialogResult.OK
        End If
    End Sub
End Class
