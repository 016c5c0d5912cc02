''' <summary>
''' Modal dialog that lets the user pick a bank and a date. The constructor fills the bank combo
''' from the LoadBanks stored procedure and selects the first entry. The OK and Cancel buttons set
''' DialogResult. The caller then reads SelectedBankID, SelectedBankName and ReportDate. The form
''' background is painted as a gradient.
''' </summary>
Public Class frmReportsBankDateSelector
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        LoadBanks()
    End Sub
    Private Sub LoadBanks()
        Try
            Dim Sql As String = ""
            Sql = "EXEC LoadBanks"

            Dim ds As DataSet = New DataSet()
            Dim errMsg As String = ""

            ' On failure the message is shown and the combo stays empty, so SelectedBankID then
            ' returns 0.
            If Not Globals.DT.SelectFill(Sql, "Banks", ds, errMsg) Then
                MsgBox(errMsg, vbInformation, AlmeVo.Globals.gBrandName)
                Return
            End If

            For Each row As DataRow In ds.Tables("Banks").Rows
                ' The display text is Name plus " - Branch" only when Branch is non-empty, so
                ' "Central" with branch "North" shows "Central - North".
                Dim item As New SharedObjects.ComboObj(
                    CInt(AlmeVo.xNullFunctions.iNull(row("BankID"), 0, True)),
                    AlmeVo.xNullFunctions.sNull(row("Name"), 0, True) & IIf(AlmeVo.xNullFunctions.sNull(row("Branch"), 0, True) = "", "", " - " & AlmeVo.xNullFunctions.sNull(row("Branch"), 0, True)))
                cmbBanks.Items.Add(item)
            Next

            If cmbBanks.Items.Count > 0 Then
                cmbBanks.SelectedIndex = 0
            End If

        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
    Public ReadOnly Property SelectedBankID As Integer
        Get
            If cmbBanks.SelectedItem IsNot Nothing Then
                Return CType(cmbBanks.SelectedItem, SharedObjects.ComboObj).ID
            Else
                ' 0 signals that no bank is selected, for example when loading failed.
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property SelectedBankName As String
        Get
            If cmbBanks.SelectedItem IsNot Nothing Then
                Return CType(cmbBanks.SelectedItem, SharedObjects.ComboObj).ToString()
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property ReportDate As Date
        Get
            Return dtpFrom.Value
        End Get
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Setting DialogResult closes a form shown with ShowDialog and returns this value to the
        ' caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmReportsBankDateSelector_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
