''' <summary>
''' Modal dialog that asks for one text value and reports whether it was changed. The constructor
''' sets the label and title, prefills the box, and remembers that starting value. Save returns OK
''' only when the trimmed text differs from the starting value, and otherwise Cancel. Afterwards the
''' caller reads OutputText and Cancelled.
''' </summary>
Public Class frmNameInput
    Private mOrigVal As String = ""
    Private bCancelled As Boolean = False

	Public Sub New(ByVal slblText As String, ByVal stitleText As String, ByVal sInputValue As String)
		MyBase.New()

        'This call is required by the Windows Form Designer.
		InitializeComponent()

        'Add any initialization after the InitializeComponent() call
		Me.Icon = Favicon

        lblInput.Text = slblText
        Me.Text = stitleText

        txtInput.Text = sInputValue
        ' Kept untrimmed, so a starting value of "Bob " left unchanged trims to "Bob", differs,
        ' and still yields OK.
        mOrigVal = sInputValue

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        bCancelled = True
        ' Only this button sets Cancelled, so an unchanged Save closes with Cancel while Cancelled
        ' stays False.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub btnSAve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSAve.Click
        If txtInput.Text.Trim <> mOrigVal Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
    End Sub

	Private Sub frmNameInput_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
		ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
	End Sub

    Public ReadOnly Property OutputText() As String
        Get
            ' Returns the raw text, not the trimmed form compared in Save.
            Return txtInput.Text
        End Get
    End Property

    Public ReadOnly Property Cancelled() As Boolean
        Get
            Return bCancelled
        End Get
    End Property
End Class
