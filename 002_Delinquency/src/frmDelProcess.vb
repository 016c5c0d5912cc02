''' <summary>
''' Collects the settings for a named process: a day count, a minimum and maximum balance, and three
''' option flags. The constructor stores the caller's values in private fields and shows them in the
''' controls. Save checks the name, copies the controls back into the fields and closes with OK,
''' while Close closes with Cancel. The caller then reads the results through the read-only
''' properties, which still hold the constructor's values unless Save was accepted.
''' </summary>
Public Class frmDelProcess

#Region " Constructors "
    Public Sub New(ByVal sName As String, ByVal iDays As Integer, ByVal GroupTransactions As Boolean, ByVal MinimumBal As Decimal, ByVal MaximumBal As Decimal, ByVal SingleStepProcess As Boolean, ByVal CombineFees As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Set the icon to our custom delinquency icon
        Me.Icon = SharedObjects.Globals.Favicon


        mName = sName
        ' The day count is clamped to at least 1, so 0 or -5 both become 1.
        mDays = Math.Max(1, iDays)
        mGroupTransactions = GroupTransactions
        mMinimumBalance = MinimumBal
        mMaximumBalance = MaximumBal
        mSingleStepProcess = SingleStepProcess
        mCombineFees = CombineFees

        ' NumericUpDown throws on a value outside its Minimum and Maximum, so an out-of-range
        ' count shows 10 instead. mDays keeps the clamped number until Save reads the control
        ' back.
        Try
            nudDays.Value = mDays
        Catch ex As Exception
            nudDays.Value = 10
        End Try

        txtProcessName.Text = mName
        chkGroupTransactions.Checked = mGroupTransactions
        txtMinimumBalance.Text = mMinimumBalance
        txtMaximumBalance.Text = mMaximumBalance
        chkSinglestepProcess.Checked = mSingleStepProcess
        chkCombineFees.Checked = mCombineFees

        Me.txtProcessName.Focus()
    End Sub
#End Region

#Region " btnSave_Click "
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' A blank or all-space name keeps the dialog open and stores nothing.
        If txtProcessName.Text.Trim = "" Then
            MsgBox("Please enter a name.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            txtProcessName.Focus()
            Exit Sub
        End If

        mName = txtProcessName.Text.Trim
        mDays = nudDays.Value
        ' If either balance conversion throws, the exception is swallowed. A minimum already
        ' converted stays, and any balance not yet converted keeps its earlier value.
        Try
            mMinimumBalance = AlmeVo.xNullFunctions.decNull(txtMinimumBalance.Text)
            mMaximumBalance = AlmeVo.xNullFunctions.decNull(txtMaximumBalance.Text)
        Catch ex As Exception

        End Try
        mGroupTransactions = chkGroupTransactions.Checked
        mSingleStepProcess = chkSinglestepProcess.Checked
        mCombineFees = chkCombineFees.Checked
        ' Setting DialogResult on a modal form closes it and hands this result to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
#End Region

#Region " btnClose_Click "
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
#End Region

#Region " Properties "
    Private mName As String = ""
    Public ReadOnly Property ProcessName() As String
        Get
            Return mName
        End Get
    End Property

    Private mDays As Integer = 1
    Public ReadOnly Property NumberOfDays() As Integer
        Get
            Return mDays
        End Get
    End Property

    Private mMinimumBalance As Decimal = 0
    Public ReadOnly Property MinimumBalance() As Decimal
        Get
            Return mMinimumBalance
        End Get
    End Property

    Private mMaximumBalance As Decimal = 0
    Public ReadOnly Property MaximumBalance() As Decimal
        Get
            Return mMaximumBalance
        End Get
    End Property

    Private mGroupTransactions As Boolean = False
    Public ReadOnly Property GroupTransactions() As Boolean
        Get
            Return mGroupTransactions
        End Get
    End Property


    Private mSingleStepProcess As Boolean = False
    Public ReadOnly Property SingleStepProcess() As Boolean
        Get
            Return mSingleStepProcess
        End Get
    End Property

    Private mCombineFees As Boolean = True
    Public ReadOnly Property CombineFees() As Boolean
        Get
            Return mCombineFees
        End Get
    End Property
#End Region


    ''' <summary>
    ''' The gradient is repainted over the whole client area on every paint.
    ''' </summary>
    Private Sub frmDelProcess_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
