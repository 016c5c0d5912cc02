' Shows a dialog that collects a date range and a set of posting codes for a receivables
' transaction report. On load, the checked list is filled from the LoadPostingCodes stored
' procedure for the client, and the date pickers are then set to the previous calendar month.
' Pressing OK copies the picker dates and the checked code IDs into the read-only properties, and
' returns DialogResult.OK only if every step succeeds. The second constructor hides the date
' controls and makes the caller's ArrayList the backing store, so the caller's own list object is
' pre-checked on load and refilled on OK.
Imports CDO
Imports DevExpress.XtraBars
Imports AlmeVo.xNullFunctions
Imports Microsoft.VisualBasic.FileIO.FileSystem

Public Class frmReportOptionsARTransaction

#Region "Variables"

    ''' <summary>
    ''' Client key passed to the stored procedure that lists posting codes; it is never changed
    ''' after construction.
    ''' </summary>
    Private mClientID As Integer = 0
    Private mStartDate As DateTime
    Private mEndDate As DateTime

    Private mPostingCodes As ArrayList = New ArrayList
    ''' <summary>
    ''' Set only by the second constructor; it makes the load step check the codes already in
    ''' mPostingCodes.
    ''' </summary>
    Private mCheckOnLoad As Boolean = False

#End Region

#Region "Properties"

    Public ReadOnly Property StartDate() As DateTime
        Get
            Return mStartDate
        End Get
    End Property

    Public ReadOnly Property EndDate() As DateTime
        Get
            Return mEndDate
        End Get
    End Property

    Public ReadOnly Property PostingCodes() As ArrayList
        Get
            Return mPostingCodes
        End Get
    End Property

#End Region

#Region "Initialize"

    Public Sub New(ByVal iClientID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        mClientID = iClientID
    End Sub

    Public Sub New(ByVal iClientID As Integer, ByRef ar As ArrayList)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        mClientID = iClientID

        dtpStart.Visible = False
        dtpEnd.Visible = False

        lblStartDate.Visible = False
        lblEndDate.Visible = False

        mCheckOnLoad = True
        ' ArrayList is a reference type, so this shares the caller's list object, and
        ' SavePostingCodes later clears and refills that same object.
        mPostingCodes = ar
        ' Moves the list into the space left by the hidden date labels and pickers.
        lblPostingCodes.Location = New System.Drawing.Point(12, 9)
        clbPostingCodes.Location = New System.Drawing.Point(12, 25)
        clbPostingCodes.Size = New System.Drawing.Size(232, 140)

    End Sub

#End Region

#Region "Form"

    Private Sub FrmReportARTransaction_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim erMsg As String = ""
        ' Dates are set only after the codes load, so a failed query shows one message and leaves
        ' the pickers untouched.
        If LoadPostingCodes(erMsg) = False Then
            MsgBox(erMsg)
        Else
            If SetDates(erMsg) = False Then
                MsgBox(erMsg)
            End If
        End If
    End Sub

    Private Sub FrmReportARTransaction_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

#End Region

#Region "Functions"

    Private Function LoadPostingCodes(ByRef erMsg As String) As Boolean
        Try
            Dim strSQL As String = ""
            clbPostingCodes.Items.Clear()

            Dim ds As New DataSet
            strSQL = "Exec [LoadPostingCodes] " & iNull(mClientID, 1, True)
            ' On a failed query, erMsg is left as the call set it and returned to the load
            ' handler.
            If Not Globals.DT.SelectFillDataset(strSQL, "PostingCodes", ds, erMsg) Then Return False
            Dim dr As DataRow
            For Each dr In ds.Tables("PostingCodes").Rows
                Dim o As SharedObjects.ComboObj = New SharedObjects.ComboObj(CInt(iNull(dr.Item("PostingCodeID"), 0, True)), sNull(dr.Item("PostingCode"), 0, True))
                clbPostingCodes.Items.Add(o)
            Next

            ' Matching relies on ArrayList.Contains, so the preset list must hold Integer IDs,
            ' because a boxed value of another numeric type does not compare equal to these IDs.
            If mCheckOnLoad AndAlso mPostingCodes IsNot Nothing AndAlso mPostingCodes.Count > 0 Then
                For i = clbPostingCodes.Items.Count - 1 To 0 Step -1
                    Dim o As SharedObjects.ComboObj = DirectCast(clbPostingCodes.Items(i), SharedObjects.ComboObj)
                    If Me.mPostingCodes.Contains(o.ID) Then clbPostingCodes.SetItemChecked(i, True)
                Next
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    Private Function SetDates(ByRef erMsg As String) As Boolean
        Try
            ' For example, run in January, dt falls in December of the prior year, so the range
            ' becomes December 1 00:00:00 through December 31 23:59:59.
            Dim dt As DateTime = Date.Now.AddMonths(-1)
            dtpStart.Value = New DateTime(dt.Year, dt.Month, 1)
            ' DaysInMonth gives the correct last day, including 29 for February in a leap year.
            dtpEnd.Value = New DateTime(dt.Year, dt.Month, Date.DaysInMonth(dt.Year, dt.Month), 23, 59, 59)
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    Private Function SaveDate(ByRef dDate As DateTime, ByVal dtp As ControlsLib.BMDatePicker, ByRef erMsg As String) As Boolean
        Try
            ' Only the year, month and day are kept, so the 23:59:59 set on the end picker is not
            ' carried into EndDate.
            Dim dt As DateTime = New DateTime(dtp.Value.Year, dtp.Value.Month, dtp.Value.Day)
            dDate = dt
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    Private Function SavePostingCodes(ByRef erMsg As String) As Boolean
        Try
            If mPostingCodes Is Nothing Then mPostingCodes = New ArrayList
            ' The list is cleared before refilling, so earlier selections, including a caller's
            ' preset codes, are replaced rather than merged.
            mPostingCodes.Clear()
            ' An empty selection is rejected, so PostingCodes is never left empty after OK.
            If clbPostingCodes.CheckedItems.Count > 0 Then
                For i = 0 To clbPostingCodes.CheckedItems.Count - 1
                    Dim o As SharedObjects.ComboObj = DirectCast(clbPostingCodes.CheckedItems(i), SharedObjects.ComboObj)
                    If Not Me.mPostingCodes.Contains(o.ID) Then mPostingCodes.Add(o.ID)
                Next
            Else
                erMsg = "Please select a posting code."
                Return False
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

#End Region

#Region "Evemt Handlers"

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim erMsg As String = ""

        ' Each step must succeed before the next one runs; a failure shows its message and keeps
        ' the dialog open without setting DialogResult.
        If SaveDate(mStartDate, dtpStart, erMsg) = False Then
            MsgBox(erMsg)
            Return
        End If

        If SaveDate(mEndDate, dtpEnd, erMsg) = False Then
            MsgBox(erMsg)
            Return
        End If

        If SavePostingCodes(erMsg) = False Then
            MsgBox(erMsg)
            Return
        End If

        ' Setting DialogResult closes a modally shown form, and the caller then reads StartDate,
        ' EndDate and PostingCodes.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        clbPostingCodes.CheckAll()
        chkCheckAll.Checked = True
    End Sub

    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        clbPostingCodes.UnCheckAll()
        chkUncheckAll.Checked = False
    End Sub

#End Region

End Class
