''' <summary>
''' A modal dialog that lets the user pick a start and end date, fetches the coupon schedule for one
''' unit account over that range, and shows each coupon's date and amount in an editable grid.
''' Picking either date rebuilds the grid through CalculatePayments and LoadRows. Cell edits update
''' the coupon object kept in each row's Tag. After the dialog closes, the caller reads the edited
''' coupons, the note and the queue flag through the read-only properties. The queue checkbox is
''' loaded from a per-user text file when the dialog opens and is saved back only when Process is
''' clicked.
''' </summary>
Public Class frmCouponOptions

#Region "Declarations"
    ''' <summary>
    ''' Holds the coupons currently shown. LoadRows and CalculatePayments replace or reload this
    ''' list.
    ''' </summary>
    Private mARCouponRows As ArrayList

    ''' <summary>
    ''' These start as out-of-range values so that the first coupon LoadRows sees replaces both; for
    ''' example, a single coupon on 3/15/2024 sets both to 3/15/2024.
    ''' </summary>
    Private mOriginDate As Date = New Date(2100, 1, 1)
    Private mTerminalDate As Date = New Date(2000, 1, 1)
    ''' <summary>
    ''' True while the constructor sets the calendar dates, so that the date-changed handlers do not
    ''' fetch coupons before the account and fiscal-year fields are assigned.
    ''' </summary>
    Private bLoading As Boolean = False

    Private mUnitAccountID As Integer = 0
    Private mTacctID As Integer = 0

    Private mFYEndDate As Date
    Private mFYStartDate As Date
    ''' <summary>
    ''' The coupon range passed to the fetch; CalculatePayments overwrites it from the calendars on
    ''' every recalculation.
    ''' </summary>
    Private mCoupStartDate As Date
    Private mCoupEndDate As Date

    ''' <summary>
    ''' Holds the one persisted option, which is written to and read from disk as the plain text of
    ''' the Boolean.
    ''' </summary>
    <Serializable()> Private Class CouponOutputSettings
        Private mOutputCouponQueue As Boolean = False

        Public Property OutputCouponQueue As Boolean
            Get
                Return mOutputCouponQueue
            End Get
            Set(ByVal value As Boolean)
                mOutputCouponQueue = value
            End Set
        End Property
    End Class

    Private mCouponOutputSettings As CouponOutputSettings

#End Region

#Region "Constructor"
    Sub New(ByVal StartDate As Date, ByVal EndDate As Date, ByVal arCouponRows As ArrayList, ByVal iUnitAccountID As Integer, ByVal iTAcctID As Integer,
            ByVal dFYEndDate As Date, ByVal dFYStartDate As Date, dCoupStartDate As Date, dCoupEndDate As Date)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon
        ' The account, fiscal-year and coupon fields must be set before bLoading is cleared,
        ' because the handlers use them.
        bLoading = True
        mUnitAccountID = iUnitAccountID
        mTacctID = iTAcctID
        mFYEndDate = dFYEndDate
        mFYStartDate = dFYStartDate
        mCoupStartDate = dCoupStartDate
        mCoupEndDate = dCoupEndDate
        calStartDate.SelectedDate = StartDate
        calEndDate.SelectedDate = EndDate
        bLoading = False
        ' The supplied rows are shown first, then replaced by a fresh fetch for the calendar range
        ' in the handler call below.
        mARCouponRows = arCouponRows
        LoadRows()
        LoadSettings()

        ' This explicit call runs the first recalculation, because the calendar assignments above
        ' happen while the handlers are suppressed.
        calStartDate_DateChanged(Me, New System.Windows.Forms.DateRangeEventArgs(calStartDate.SelectionStart, calEndDate.SelectionEnd))
    End Sub
#End Region

    ''' <summary>
    ''' If the settings file is missing, unreadable or holds anything other than text that
    ''' Boolean.TryParse accepts, the queue option falls back to False; any exception is swallowed.
    ''' </summary>
    Private Sub LoadSettings()
        Try

            Dim fs As System.IO.FileStream = Nothing
            mCouponOutputSettings = Nothing

            If System.IO.File.Exists(Globals.gUserSettingsPath & "coupoutsettings.ini") Then
                Try
                    fs = New System.IO.FileStream(Globals.gUserSettingsPath & "coupoutsettings.ini", IO.FileMode.Open)
                    Dim sr As New System.IO.StreamReader(fs)
                    Dim bQueue As Boolean
                    If Boolean.TryParse(sr.ReadToEnd().Trim(), bQueue) Then
                        mCouponOutputSettings = New CouponOutputSettings
                        mCouponOutputSettings.OutputCouponQueue = bQueue
                    End If
                    fs.Flush()
                    fs.Close()
                Catch ex As Exception
                    If fs IsNot Nothing Then
                        fs.Flush()
                        fs.Close()
                    End If
                End Try

            End If

            If mCouponOutputSettings Is Nothing Then
                mCouponOutputSettings = New CouponOutputSettings
                mCouponOutputSettings.OutputCouponQueue = False
            End If

            chkOutputToQueue.Checked = mCouponOutputSettings.OutputCouponQueue


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' SaveSettings runs only from the Process button, so Cancel discards checkbox changes.
    ''' FileMode.Create overwrites any earlier file, and the written "True"/"False" text is what
    ''' LoadSettings parses back.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            mCouponOutputSettings.OutputCouponQueue = chkOutputToQueue.Checked

            Dim fs As New System.IO.FileStream(Globals.gUserSettingsPath & "coupoutsettings.ini", IO.FileMode.Create)
            Dim sw As New System.IO.StreamWriter(fs)

            sw.Write(mCouponOutputSettings.OutputCouponQueue.ToString())
            sw.Close()
            fs.Close()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from mARCouponRows. Each row keeps its source coupon in Tag, so later
    ''' edits and GetCouponObjects can reach the coupon's other fields, such as Frequency.
    ''' </summary>
    Private Sub LoadRows()
        Dim drow As DataGridViewRow
        dgPayments.Rows.Clear()

        ' ArrayList.Sort relies on the coupon type's own comparison and throws if the elements
        ' cannot be compared.
        mARCouponRows.Sort()
        For Each mCoupon As BelteLin.CouponObject In mARCouponRows
            ' This only widens mOriginDate and mTerminalDate; after CalculatePayments every coupon
            ' is already inside the range, so they do not change.
            If mCoupon.CouponDate < mOriginDate Then
                mOriginDate = mCoupon.CouponDate
            End If
            If mCoupon.CouponDate > mTerminalDate Then
                mTerminalDate = mCoupon.CouponDate
            End If
            drow = New DataGridViewRow
            drow.CreateCells(dgPayments, mCoupon.CouponDate.ToShortDateString, FormatNumber(mCoupon.Amount, 2))
            drow.Tag = mCoupon
            dgPayments.Rows.Add(drow)

        Next
    End Sub

#Region "Properties"
    ''' <summary>
    ''' Builds new coupon objects from the text shown in the grid rather than returning the Tag
    ''' objects. Dates and amounts therefore reflect the displayed values, for example an amount
    ''' rounded to two decimals.
    ''' </summary>
    ReadOnly Property GetCouponObjects As Object
        Get
            Dim arRows As New ArrayList
            Dim coupon As BelteLin.CouponObject
            Dim dRow As DataGridViewRow

            For Each dRow In dgPayments.Rows
                coupon = New BelteLin.CouponObject
                ' If a cell is empty, the null helpers supply 0 as the fallback value.
                coupon.CouponDate = CDate(AlmeVo.xNullFunctions.dNull(dRow.Cells(0).Value, 0, True))
                coupon.Amount = CDec(AlmeVo.xNullFunctions.decNull(dRow.Cells(1).Value, 0, True, Nothing))
                If dRow.Tag IsNot Nothing AndAlso TypeOf dRow.Tag Is BelteLin.CouponObject Then
                    coupon.Frequency = CType(dRow.Tag, BelteLin.CouponObject).Frequency
                End If
                arRows.Add(coupon)

            Next
            ' Sorting again keeps the result in coupon order even if edited dates have put the
            ' rows out of order.
            arRows.Sort()
            Return arRows

        End Get
    End Property

    ReadOnly Property CouponNote As String
        Get
            Return txtNote.Text.Trim
        End Get
    End Property

    ReadOnly Property QueueCoupons As Boolean
        Get
            Return chkOutputToQueue.Checked
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Both handlers reread both calendars, so changing either date recalculates using the full
    ''' current range.
    ''' </summary>
    Private Sub calStartDate_DateChanged(sender As Object, e As EventArgs) Handles calStartDate.DateTimeChanged
        If bLoading = False Then
            mOriginDate = calStartDate.SelectionStart
            mTerminalDate = calEndDate.SelectionStart
            CalculatePayments()
        End If
    End Sub

    Private Sub calEndDate_DateChanged(sender As Object, e As EventArgs) Handles calEndDate.DateTimeChanged
        If bLoading = False Then
            mTerminalDate = calEndDate.SelectionStart
            mOriginDate = calStartDate.SelectionStart
            CalculatePayments()
        End If
    End Sub

    ''' <summary>
    ''' Fetches every coupon for the account and fiscal year, then keeps only those dated from
    ''' mOriginDate through mTerminalDate, both inclusive. For example, with a range of 1/1 to 3/31
    ''' and coupons on 12/15, 1/15, 2/15 and 4/15, only 1/15 and 2/15 remain.
    ''' </summary>
    Private Sub CalculatePayments()
        Dim mCoupPrinting As New BelteLin.CouponPrinting
        Dim arCouponRows As New ArrayList
        Dim sOutput As String = ""

        mCoupStartDate = mOriginDate
        mCoupEndDate = mTerminalDate

        ' The fetch fills the arCouponRows list passed in, which is then adopted as the working
        ' list.
        mCoupPrinting.GetCouponsObjectsForBook(mUnitAccountID, mTacctID, mFYStartDate, mFYEndDate, mCoupStartDate, mCoupEndDate, arCouponRows, sOutput)
        Me.mARCouponRows = arCouponRows

        'strip out extra coupon data
        Dim arTempCoupons As New ArrayList
        Dim dOriginDate As New Date(2100, 1, 1)
        Dim dTerminalDate As New Date(2000, 1, 1)

        For Each coup As BelteLin.CouponObject In mARCouponRows
            If coup.CouponDate >= mOriginDate And coup.CouponDate <= mTerminalDate Then
                Dim dAmt As Decimal = coup.Amount

                If coup.CouponDate < dOriginDate Then
                    dOriginDate = coup.CouponDate
                End If
                If coup.CouponDate > dTerminalDate Then
                    dTerminalDate = coup.CouponDate
                End If
                arTempCoupons.Add(coup)
            End If

        Next

        If dOriginDate < dTerminalDate Then
            dOriginDate = dOriginDate.AddMonths(-1)
            dTerminalDate = dTerminalDate.AddMonths(1)
        End If

        mARCouponRows = arTempCoupons
        LoadRows()
    End Sub

    ''' <summary>
    ''' A value that does not parse reverts to the coupon's previous value, and the cell is
    ''' rewritten in canonical form. For example, typing "abc" over 125.5 shows "125.50" again. Any
    ''' other failure, such as a row without a coupon in Tag, is swallowed.
    ''' </summary>
    Private Sub dgPayments_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgPayments.CellEndEdit
        Try

            If e.ColumnIndex = 0 Then
                Dim sVal As String = ""
                Dim dVal As Date
                sVal = dgPayments.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                Dim mCoupon As BelteLin.CouponObject
                mCoupon = dgPayments.Rows(e.RowIndex).Tag

                ' The old date is preloaded so that a failing CDate leaves it unchanged.
                dVal = mCoupon.CouponDate
                Try
                    dVal = CDate(sVal)
                Catch ex As Exception

                End Try

                mCoupon.CouponDate = dVal
                dgPayments.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = mCoupon.CouponDate.ToShortDateString

            ElseIf e.ColumnIndex = 1 Then
                Dim sVal As String = ""
                Dim dVal As Decimal
                sVal = dgPayments.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
                Dim mCoupon As BelteLin.CouponObject
                mCoupon = dgPayments.Rows(e.RowIndex).Tag

                dVal = mCoupon.Amount
                Try
                    ' IsNumeric filters out text such as "abc" before conversion, so the old
                    ' amount is kept.
                    If IsNumeric(sVal) = True Then
                        dVal = AlmeVo.xNullFunctions.decNull(sVal, 0, True, Nothing)
                    End If
                Catch ex As Exception

                End Try

                mCoupon.Amount = dVal
                dgPayments.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = FormatNumber(mCoupon.Amount, 2)

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles btnProcess.Click
        ' The settings are saved before DialogResult is set, because setting it closes the modal
        ' form.
        SaveSettings()

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub


    Private Sub txtNote_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNote.KeyPress
        ' Further keypresses other than Backspace are ignored once the text is longer than 40
        ' characters, in line with the on-screen limit.
        If txtNote.Text.Length > 40 AndAlso e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Repaints the gradient background over the whole client area on every paint.
    ''' </summary>
    Private Sub frmCouponOptions_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
