Imports AlmeVo.Enums

Public Class frmAccountingBasis

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub
    Public Sub New(ByVal isCorporate As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        If isCorporate Then
            ' Hiding only removes the choice from view; APBasis still reads the buttons, so it
            ' returns the designer default of Cash.
            pnlAP.Visible = False
            Label5.Visible = False
        End If

    End Sub
    Public Sub New(ByVal abARBasis As AccountingBasis, ByVal abAPBasis As AccountingBasis)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        ' Any basis other than Accrual, including unexpected values, falls back to Cash.
        If abARBasis = AccountingBasis.Accrual Then
            rARAccrual.Checked = True
        Else
            rARCash.Checked = True
        End If
        If abAPBasis = AccountingBasis.Accrual Then
            rAPAccrual.Checked = True
        Else
            rAPCash.Checked = True
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Setting DialogResult closes a form shown with ShowDialog, so callers read ARBasis and
        ' APBasis after it returns.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Public ReadOnly Property ARBasis As AccountingBasis
        Get
            Dim tmpBasis As AccountingBasis
            If rARAccrual.Checked Then
                tmpBasis = AccountingBasis.Accrual
            ElseIf rAPCash.Checked Then
                tmpBasis = AccountingBasis.Cash
            End If
            Return tmpBasis
        End Get
    End Property
    Public ReadOnly Property APBasis As AccountingBasis
        Get
            ' If neither button is checked, the default value of AccountingBasis is returned.
            Dim tmpBasis As AccountingBasis
            If rAPAccrual.Checked Then
                tmpBasis = AccountingBasis.Accrual
            ElseIf rAPCash.Checked Then
                tmpBasis = AccountingBasis.Cash
            End If

            Return tmpBasis
        End Get
    End Property

    Private Sub frmAccountingBasis_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub frmAccountingBasis_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
