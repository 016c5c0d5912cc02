' Dialog that lets a user choose, for one account, whether to send a statement, which letter
' templates to send and which delinquency fees to post, starting from the choices already held in
' a DelinquencyUnitItems object. The constructor copies the templates and fees into two in-memory
' DataTables bound to the grids, and tags each fee object with its row so later lookups can match
' by TempID. The add and change menu handlers keep the fee list and the fee table in step and mark
' the fees as manually set. After the dialog closes with OK, the caller reads the public
' properties, which take their answers from the checkboxes and grid rows at that moment.
Option Explicit On

Imports CaliberData
Imports AlmeVo.xNullFunctions


Public Class frmDelinquencyOptions
    ''' <summary>
    ''' Shared unit of delinquency data; the constructor reads its template IDs and fees, and the
    ''' fee handlers add to its fee list and set its ManuallySetFees flag.
    ''' </summary>
    Private mDUI As DelinquencyUnitItems
    ''' <summary>
    ''' Same list object as mDUI.PostableDelinquencyFees, so fees added through the menu also appear
    ''' here.
    ''' </summary>
    Private mPostableDelinquencyFees As ArrayList
    ''' <summary>
    ''' Backing table for the fee grid; TempID is the key that ties a row back to its
    ''' PostableDelinquencyFee.
    ''' </summary>
    Private mdtFees As DataTable
    Private mAccountNumber As String = ""
    Private mOwnerName As String = ""

    Private bChecked As Boolean = True

    ''' <summary>
    ''' Builds both grids' tables from the incoming data; dsTemplates must contain a "Templates"
    ''' table with TemplateID and Name columns.
    ''' </summary>
    Public Sub New(ByVal dui As DelinquencyUnitItems, ByVal dsTemplates As DataSet, ByVal sAccountNumber As String, ByVal sOwnerName As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon

        mDUI = dui
        mPostableDelinquencyFees = mDUI.PostableDelinquencyFees

        mAccountNumber = sAccountNumber
        mOwnerName = sOwnerName

        Dim dtTemplates As New DataTable()
        dtTemplates.Columns.Add("Include", GetType(Boolean))
        dtTemplates.Columns.Add("Template", GetType(String))
        dtTemplates.Columns.Add("TemplateID", GetType(Integer))

        Dim dr2 As DataRow
        ' Every template is listed, and Include starts True only for IDs already in
        ' mDUI.TemplateIDS; e.g. IDs {2,5} with templates 1,2,3 give rows False, True, False.
        For Each dr As DataRow In dsTemplates.Tables("Templates").Rows
            dr2 = dtTemplates.NewRow
            If mDUI.TemplateIDS.Contains(iNull(dr("TemplateID"))) Then
                dr2("Include") = True
            Else
                dr2("Include") = False
            End If

            dr2("Template") = sNull(dr("Name"))
            dr2("TemplateID") = iNull(dr("TemplateID"))

            dtTemplates.Rows.Add(dr2)
        Next

        ' in the case we have a default delinquency setup we need to set 
        ' sendLetter to True so that it can in turn be automatically set to true
        If (mDUI.TemplateIDS.Count > 0) Then
            mDUI.SendLetter = True
        End If

        ' bind data
        dgTemplates.DataSource = Nothing
        dgTemplates.DataSource = dtTemplates

        ' The fee table starts with each fee's current Selected state and amount, so
        ' PostableDelinquencyFees can later compare against them to detect edits.
        mdtFees = New DataTable()
        mdtFees.Columns.Add("Include", GetType(Boolean))
        mdtFees.Columns.Add("Description", GetType(String))
        mdtFees.Columns.Add("Amount", GetType(Decimal))
        mdtFees.Columns.Add("Type", GetType(String))
        mdtFees.Columns.Add("TempID", GetType(Integer))

        For Each dlf As PostableDelinquencyFee In dui.PostableDelinquencyFees
            Dim dr As DataRow = mdtFees.NewRow
            dr("Include") = dlf.Selected
            dr("Description") = dlf.Description
            dr("Amount") = dlf.FeeAmount
            dr("Type") = dlf.FeeTypeName
            dr("TempID") = dlf.TemporaryID
            ' The tag wraps the row so the change handler can find the fee from a selected grid
            ' row through its TempID.
            dlf.Tag = New AlmeVo.ObjectDataRow(dr)
            mdtFees.Rows.Add(dr)
        Next

        dgFees.DataSource = mdtFees

        chkSendStatement.Checked = mDUI.SendStatement
        chkSendLetter.Checked = mDUI.SendLetter
        ' Assess Fees starts checked whenever at least one postable fee exists, even if none of
        ' them is selected.
        chkAssessFees.Checked = (mDUI.PostableDelinquencyFees.Count > 0)
    End Sub

    Public ReadOnly Property SendStatement() As Boolean
        Get
            Return chkSendStatement.Checked
        End Get
    End Property

    Public ReadOnly Property SendLetter() As Boolean
        Get
            Return chkSendLetter.Checked
        End Get
    End Property

    ''' <summary>
    ''' Collects the TemplateID of each grid row whose Include is true, in grid row order; once Send
    ''' Letter is unchecked every Include is cleared, so the list comes back empty.
    ''' </summary>
    Public ReadOnly Property TemplateIDS() As ArrayList
        Get
            Dim templateid As ArrayList = New ArrayList
            For iRow As Integer = 0 To gvTemplates.RowCount - 1
                If bNull(gvTemplates.GetDataRow(iRow)("Include")) Then
                    templateid.Add(gvTemplates.GetDataRow(iRow)("TemplateID"))
                End If
            Next
            Return templateid
        End Get
    End Property

    Public ReadOnly Property AssessFees() As Boolean
        Get
            Return chkAssessFees.Checked
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the fee list from the grid and, as a side effect, copies each row's Include and
    ''' Amount into its matching fee object. A grid row whose TempID matches no fee is left out of
    ''' the result.
    ''' </summary>
    Public ReadOnly Property PostableDelinquencyFees() As ArrayList
        Get
            Dim postablefees As ArrayList = New ArrayList
            Dim idr As DataRow

            For iRow As Integer = 0 To gvFees.RowCount - 1
                idr = gvFees.GetDataRow(iRow)
                For Each dlf As PostableDelinquencyFee In mPostableDelinquencyFees
                    If dlf.TemporaryID = iNull(idr("TempID")) Then
                        ' Example: a fee of 25.00 edited to 30.00, or a selected fee that is
                        ' unticked, marks the unit as manually set before the new values are
                        ' copied in.
                        If dlf.Selected <> idr("Include") Or dlf.FeeAmount <> idr("Amount") Then
                            'manual adjust has changed a delinquency fee as important as changing the amount or just unselecting the fee
                            mDUI.ManuallySetFees = True
                        End If

                        dlf.Selected = CBool(idr("Include"))
                        dlf.FeeAmount = CDec(idr("Amount"))

                        postablefees.Add(dlf)

                        Exit For
                    End If
                Next
            Next
            Return postablefees
        End Get
    End Property

    ''' <summary>
    ''' Amounts are checked only when fees are being assessed; with Assess Fees off every Include
    ''' has been cleared, so there would be nothing to check.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If chkAssessFees.Checked Then
            'Cant set the fees to 0 and save
            Dim idr As DataRow
            ' Only included rows are checked; an amount of 0 or less stops the close, and the
            ' dialog stays open because DialogResult is not set.
            For k As Integer = 0 To gvFees.RowCount - 1
                idr = gvFees.GetDataRow(k)
                For Each dlf As PostableDelinquencyFee In mPostableDelinquencyFees
                    If bNull(idr("Include")) Then ' include
                        If decNull(idr("Amount")) <= 0 Then
                            MsgBox("Included Fees must be an amount greater than $0.00.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If
                    End If
                Next
            Next
        End If

        ' Setting DialogResult closes the modal dialog and returns OK to the caller.
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Column setup runs here, after the constructor bound the tables, so the grid columns
    ''' generated from the table columns already exist to be configured.
    ''' </summary>
    Private Sub frmDelinquencyOptions_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        dgTemplates.SetProperties(True, gvTemplates, False, False)
        gvTemplates.OptionsBehavior.ReadOnly = False
        gvTemplates.OptionsBehavior.Editable = True
        For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gvTemplates.Columns
            gc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False

            ' Only the Include checkbox can be edited in the template grid; TemplateID is hidden
            ' because it only serves TemplateIDS.
            If gc.Name = "colTemplate" Then
                gc.OptionsColumn.AllowEdit = False
                gc.Visible = True
            ElseIf gc.Name = "colInclude" Then
                gc.OptionsColumn.AllowEdit = True
                gc.Caption = ""
                gc.MaxWidth = 42
            Else
                gc.Visible = False
            End If

        Next

        dgFees.SetProperties(True, gvFees, False, False)
        gvFees.OptionsBehavior.ReadOnly = False
        gvFees.OptionsBehavior.Editable = True
        ' Description is read-only and TempID is hidden, since it is only the key back to the fee
        ' objects.
        For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gvFees.Columns
            gc.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False

            If gc.Name = "colDescription" Then
                gc.OptionsColumn.AllowEdit = False
                gc.Visible = True
            ElseIf gc.Name = "colInclude" Then
                gc.OptionsColumn.AllowEdit = True
                gc.Caption = ""
                gc.MaxWidth = 42
            ElseIf gc.Name = "colTempID" Then
                gc.Visible = False
            ElseIf gc.Name = "colType" Then
                gc.Visible = True
            ElseIf gc.Name = "colAmount" Then
                gc.Visible = True
                gc.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                ' The format string "c" shows the amount as currency in the current culture, e.g.
                ' 25 as $25.00 under a US culture.
                gc.DisplayFormat.FormatString = "c"
            Else
                gc.Visible = True
            End If
        Next

        Me.dgFees.SetProperties(gvFees)
        Me.dgTemplates.SetProperties(gvTemplates)

        ' Blanks the Include header text through the grid wrapper as well as through the column
        ' caption set above.
        dgTemplates.SetColumnHeaderText(CInt(gvTemplates.Columns.IndexOf(gvTemplates.Columns("Include"))), "")
        dgFees.SetColumnHeaderText(CInt(gvFees.Columns.IndexOf(gvFees.Columns("Include"))), "")


        ' all we are doing is initializing the editable property so the user is unable to change the checkbox
        ' if the opposing checkbox which works like a dependency is not checked
        If chkSendLetter.Checked = False Then
            gvTemplates.OptionsBehavior.Editable = False
        End If

        If chkAssessFees.Checked = False Then
            gvFees.OptionsBehavior.Editable = False
        End If
    End Sub

    Private Sub frmDelinquencyOptions_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e, ThemeTools.Functions.GradientTypes.DiagonalTopTL)

    End Sub

    Private Sub mniAddFee_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniAddFee.Click
        Try
            ' Passing Nothing makes the dialog create a new fee rather than edit one; Using
            ' disposes the dialog when done.
            Using dlgAdd As FrmManualDelinquencyFee = New FrmManualDelinquencyFee(Nothing, mDUI.ClientID, mDUI.PostingDate, mDUI.TAcctID)

            If dlgAdd.ShowDialog() = DialogResult.OK Then

                Dim dlf As PostableDelinquencyFee = dlgAdd.DelinquencyFee
                Dim iMaxTempID As Integer = 0

                ' The loop leaves iMaxTempID at the TemporaryID of the last fee in the list, and
                ' the new fee gets one more; e.g. last fee ID 3 gives the new fee 4, and an empty
                ' list gives 1.
                For Each dlf2 As PostableDelinquencyFee In mDUI.PostableDelinquencyFees
                    iMaxTempID = dlf2.TemporaryID
                Next

                iMaxTempID += 1
                dlf.TemporaryID = iMaxTempID

                ' Adding to mDUI's list also adds to mPostableDelinquencyFees, since both refer to
                ' the same list, so PostableDelinquencyFees sees the new fee.
                mDUI.PostableDelinquencyFees.Add(dlgAdd.DelinquencyFee)

                Dim dr As DataRow = mdtFees.NewRow

                dr("Include") = dlf.Selected
                dr("Description") = dlf.Description
                dr("Amount") = dlf.FeeAmount
                dr("Type") = dlf.FeeTypeName
                dr("TempID") = iMaxTempID

                dlf.Tag = New AlmeVo.ObjectDataRow(dr)
                mdtFees.Rows.Add(dr)

                ' Refreshing makes the grid show the row just added to its bound table.
                dgFees.RefreshDataSource()

                mDUI.ManuallySetFees = True

            End If
            End Using

        Catch ex As Exception
            ' Errors from the add dialog or the table update are reported in a message box rather
            ' than thrown.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    Private Sub mniChangeFee_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniChangeFee.Click
        Try
            If gvFees.SelectedRowsCount > 0 Then
                Dim dlf As PostableDelinquencyFee = Nothing
                ' Only the first selected row is edited, even when several rows are selected.
                Dim dr As DataRow = gvFees.GetDataRow(gvFees.GetSelectedRows()(0))

                For Each dlf2 As PostableDelinquencyFee In mDUI.PostableDelinquencyFees
                    ' The fee is found through the row held in its Tag, compared by TempID with
                    ' the selected grid row.
                    If dlf2.Tag("TempID") = dr("TempID") Then
                        dlf = dlf2
                        Exit For
                    End If
                Next

                If dlf IsNot Nothing Then
                    Dim dlgChange As FrmManualDelinquencyFee = New FrmManualDelinquencyFee(dlf, mDUI.ClientID, mDUI.PostingDate, mDUI.TAcctID)

                    If dlgChange.ShowDialog() = DialogResult.OK Then

                        dlf = dlgChange.DelinquencyFee

                        ' The edited fee's values go into the existing row; Include and TempID
                        ' keep their earlier values.
                        dr("Amount") = dlf.FeeAmount
                        dr("Type") = dlf.FeeTypeName
                        dr("Description") = dlf.Description

                        dgFees.RefreshDataSource()

                        mDUI.ManuallySetFees = True

                    End If
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Unchecking Send Letter locks the template grid and clears every Include, so TemplateIDS then
    ''' returns no templates; checking it again only unlocks the grid and does not restore the
    ''' earlier ticks.
    ''' </summary>
    Private Sub chkSendLetter_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSendLetter.CheckedChanged
        If chkSendLetter.Checked = True Then
            gvTemplates.OptionsBehavior.Editable = True
        Else
            gvTemplates.OptionsBehavior.Editable = False
            For x As Integer = 0 To gvTemplates.RowCount - 1
                Dim selected As Boolean = False

                gvTemplates.GetDataRow(x).Item("Include") = selected
            Next
            gvTemplates.RefreshData()
        End If
    End Sub

    ''' <summary>
    ''' Fees follow the same rule: unchecking clears every Include and locks the grid, so reading
    ''' PostableDelinquencyFees afterwards marks each previously selected fee unselected and sets
    ''' ManuallySetFees.
    ''' </summary>
    Private Sub chkAssessFees_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAssessFees.CheckedChanged
        If chkAssessFees.Checked = True Then
            gvFees.OptionsBehavior.Editable = True
        Else
            gvFees.OptionsBehavior.Editable = False
            For x As Integer = 0 To gvFees.RowCount - 1
                Dim selected As Boolean = False

                gvFees.GetDataRow(x).Item("Include") = selected
            Next
            gvFees.RefreshData()
        End If
    End Sub

    ''' <summary>
    ''' Draws the account number and owner name passed to the constructor as two bold lines, 20
    ''' pixels apart, at the panel's top left; the font is disposed after each paint.
    ''' </summary>
    Private Sub pnlAccountInfo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlAccountInfo.Paint
        Using f As Font = New Font("Tahoma", 8.75F, FontStyle.Bold)
            e.Graphics.DrawString("Account Number: " + mAccountNumber, f, Brushes.Black, 4, 4)
            e.Graphics.DrawString("Owner: " + mOwnerName, f, Brushes.Black, 4, 24)
        End Using

    End Sub

End Class
