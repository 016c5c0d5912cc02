' Handles events on the AR entry form and defines two holders for applied-payment rows. Editing a
' grid cell re-totals the applied column and shows the remaining balance. Ticking ACH loads the
' unit account's ACH definitions once into mACHDefinitions and settles mCurACHDefID, either on its
' own or through a selector dialog. Unapply All turns each entry of mOriginalAppliedPayments into
' a stored-procedure call, runs the batch in one go, then reloads the charges.
' AppliedPaymentDetail and AppliedPaymentObject copy one DataRow each into typed properties.
Imports Caliber.Base
Imports AlmeVo

Partial Public Class frmAREntry
  Inherits DevExpress.XtraEditors.XtraForm

  Private Sub dgMain_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellEndEdit
    ' Whichever cell was edited is reformatted as currency. The balance is then rebuilt from
    ' column 5 of every row, e.g. amount 500 with 200 and 150 applied shows 150.
    dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = FormatCurrency(xNullFunctions.decNull(dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value))
    Dim totalapplied As Decimal = 0
    For i As Integer = 0 To dgMain.Rows.Count - 1
      totalapplied += xNullFunctions.decNull(dgMain.Rows(i).Cells(5).Value)
    Next
    lblBalance.Text = FormatCurrency(xNullFunctions.decNull(txtAmount.Text) - totalapplied)
  End Sub

  Private Sub rAuto_CheckedChanged(sender As Object, e As System.EventArgs) Handles rAuto.CheckedChanged
    ' bIsLoading keeps the automatic re-application from running while the form is still filling
    ' its controls.
    If bIsLoading = False Then
      SetPaymentApplications()
    End If
  End Sub

  Private Sub chkACH_CheckedChanged(sender As Object, e As EventArgs) Handles chkACH.CheckedChanged
    Dim sSql As String = ""
    If chkACH.Checked = True Then
      ' A lookup only happens when no definition is held yet, so ticking the box again keeps an
      ' earlier choice.
      If mCurACHDefID <= 0 Then
        ' The list is cached for the form's lifetime. If the query fails, an empty list is still
        ' stored, so the count-zero branch below unticks the box.
        If mACHDefinitions Is Nothing Then
          sSql = "EXEC [GetUnitAccountACHDefinitions] " & xNullFunctions.iNull(mCurUnitAccount.ID)
          Dim dt As New DataTable
          Dim sError As String = ""
          If Globals.DT.SelectFillTable(sSql, dt, sError) = False Then
            MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
          End If
          mACHDefinitions = New ArrayList
          For Each dr As DataRow In dt.Rows
            Dim obj As New SharedObjects.ComboObj(xNullFunctions.iNull(dr("ACHDefinitionID"), 0, True), xNullFunctions.sNull(dr("Name"), 0, True))
            mACHDefinitions.Add(obj)
          Next
        End If
        If mACHDefinitions.Count = 0 Then
          mCurACHDefID = 0
          MsgBox("No ACH Definitions are available for this unit account, this transaction cannot be marked for ACH processing.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
          ' Unticking here fires this handler again, and its Else branch resets mCurACHDefID to 0.
          chkACH.Checked = False
        ElseIf mACHDefinitions.Count = 1 Then
          mCurACHDefID = DirectCast(mACHDefinitions(0), SharedObjects.ComboObj).ID
        Else
          ' The selector gets the whole list and the current ID. Cancel unticks the box, and any
          ' result other than OK leaves the ID unchanged.
          Using frm As New frmACHSelector(mACHDefinitions, mCurACHDefID)
          Dim dlgResult As DialogResult = frm.ShowDialog()
          If dlgResult = Windows.Forms.DialogResult.Cancel Then
            chkACH.Checked = False
          ElseIf dlgResult = Windows.Forms.DialogResult.OK Then
            mCurACHDefID = frm.SelectedItem.ID
          End If
          End Using
        End If
      End If
    Else
      ' Dropping the ID means the next tick looks up or asks for a definition again.
      mCurACHDefID = 0
    End If
  End Sub

  Private Sub dtpPostingDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpPostingDate.ValueChanged
  End Sub

  Private Sub frmAREntry_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    ' When the picker's text no longer matches its value, the value is set to Today and then back.
    ' The first assignment makes the second one a real change, so the displayed text is rebuilt.
    Dim pd As Date = dtpPostingDate.Value
    If pd.ToShortDateString <> dtpPostingDate.Text Then
      dtpPostingDate.Value = Date.Today
      dtpPostingDate.Value = pd
    End If
  End Sub

  Private Sub cboPostingCodes_SelectedValueChanged(sender As System.Object, e As EventArgs) Handles cboPostingCodes.SelectedValueChanged
  End Sub

  Private Sub btnUnapplyAll_Click(sender As System.Object, e As System.EventArgs) Handles btnUnapplyAll.Click
    Try
      ' Setting None keeps the form open after this button's click.
      Me.DialogResult = DialogResult.None
      Using f As New SharedObjects.frmApplicationReversalOptions(mCurTrans.ClientID)
      If f.ShowDialog() = DialogResult.OK Then
        Dim iOption As AlmeVo.Enums.MassApplicationReversalOptions = f.OptionSelected
        ' dReversalDate stays at its default unless the user picked ChooseDate.
        Dim dReversalDate As Date
        If iOption = AlmeVo.Enums.MassApplicationReversalOptions.ChooseDate Then
          dReversalDate = f.SelectedDate
        End If
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        Dim sSql As New ArrayList
        ' The books closing date is read once for the client and is used only by the ClosingDate
        ' option.
        Dim dLast As Date = SharedObjects.Globals.CCSettings.GetLastClosingDate(mCurTrans.ClientID, AlmeVo.Enums.ClosingTypes.Books)
        For Each app As AppliedPaymentDetail In mOriginalAppliedPayments
          Select Case iOption
            Case AlmeVo.Enums.MassApplicationReversalOptions.PostedDate
              ' PostedDate dates each reversal on the payment's own posting date.
              sSql.Add("EXEC [ClearAppliedPaymentByAppliedPaymentID] " & xNullFunctions.iNull(app.AppliedPaymentID) & "," & xNullFunctions.dNull(app.PostingDate, 1) & "," & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID))
            Case AlmeVo.Enums.MassApplicationReversalOptions.ClosingDate
              Dim dCPost As Date = app.PostingDate
              ' Reversals may not land in a closed period: a 3/15 posting with books closed
              ' through 3/31 is reversed on 4/1. A posting on the closing date itself is also
              ' moved, since the test compares whole days inclusively.
              If dCPost.Date <= dLast.Date Then
                dCPost = dLast.AddDays(1)
              End If
              sSql.Add("EXEC [ClearAppliedPaymentByAppliedPaymentID] " & xNullFunctions.iNull(app.AppliedPaymentID) & "," & xNullFunctions.dNull(dCPost, 1) & "," & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID))
            ' ChooseDate uses the chosen date but never one earlier than the posting, e.g. posting
            ' 5/10 with chosen 5/1 gives 5/10.
            Case AlmeVo.Enums.MassApplicationReversalOptions.ChooseDate
              Dim dCPost As Date = app.PostingDate
              If dReversalDate > dCPost Then
                dCPost = dReversalDate
              End If
              sSql.Add("EXEC [ClearAppliedPaymentByAppliedPaymentID] " & xNullFunctions.iNull(app.AppliedPaymentID) & "," & xNullFunctions.dNull(dCPost, 1) & "," & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID))
          End Select
        Next
        Dim sError As String = ""
        ' Every reversal goes through in one ExecuteMultiple call. The changed flag is set before
        ' running, so it is raised even when the batch reports an error.
        If sSql.Count > 0 Then
          mApplicationsChanged = True
          If Globals.DT.ExecuteMultiple(sSql, sError) = False Then
            MsgBox(sError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return
          End If
        End If
        ' Charges are reloaded so the grid shows the cleared applications.
        LoadCharges()

        Cursor.Current = Cursors.Default
        Application.DoEvents()
      End If
      End Using
    Catch ex As Exception
      ' Any exception restores the cursor and shows the message instead of letting it escape the
      ' click handler.
      Cursor.Current = Cursors.Default
      Application.DoEvents()
      MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
      Return
    End Try
    Cursor.Current = Cursors.Default
    Application.DoEvents()

  End Sub

End Class

''' <summary>
''' Holds one applied-payment row, read into mOriginalAppliedPayments and walked by the mass
''' unapply. Property names differ from the columns, e.g. Amount feeds AppliedAmount and
''' ARTransChargeID feeds ARChargeTransactionID.
''' </summary>
Public Class AppliedPaymentDetail
  Private mAppliedPaymentID As Integer = 0
  Private mARTransChargeID As Integer = 0
  Private mARTransPaymentID As Integer = 0
  Private mGLTransactionID As Integer = 0
  Private mAmount As Decimal = 0
  Private mPostingDate As Date
  Public Sub New(ByVal dr As DataRow)
    mAppliedPaymentID = xNullFunctions.iNull(dr("ID"))
    mARTransChargeID = xNullFunctions.iNull(dr("ARTransChargeID"))
    mARTransPaymentID = xNullFunctions.iNull(dr("ARTransPaymentID"))
    mAmount = xNullFunctions.decNull(dr("Amount"))
    mGLTransactionID = xNullFunctions.iNull(dr("GLTransactionID"))
    ' The posting date keeps any time of day, which is why the closing-date comparison above
    ' compares .Date values.
    mPostingDate = xNullFunctions.dNull(dr("PostingDate"))
  End Sub
  Public Property GLTransactionID() As Integer
    Get
      Return mGLTransactionID
    End Get
    Set(ByVal value As Integer)
      mGLTransactionID = value
    End Set
  End Property
  Public Property AppliedPaymentID() As Integer
    Get
      Return mAppliedPaymentID
    End Get
    Set(ByVal value As Integer)
      mAppliedPaymentID = value
    End Set
  End Property
  Public Property AppliedAmount() As Decimal
    Get
      Return mAmount
    End Get
    Set(ByVal value As Decimal)
      mAmount = value
    End Set
  End Property
  Public Property ARChargeTransactionID() As Integer
    Get
      Return mARTransChargeID
    End Get
    Set(ByVal value As Integer)
      mARTransChargeID = value
    End Set
  End Property
  Public Property ARPaymentTransactionID() As Integer
    Get
      Return mARTransPaymentID
    End Get
    Set(ByVal value As Integer)
      mARTransPaymentID = value
    End Set
  End Property
  Public Property PostingDate() As Date
    Get
      Return mPostingDate
    End Get
    Set(ByVal value As Date)
      mPostingDate = value
    End Set
  End Property
End Class

''' <summary>
''' Same row fields as AppliedPaymentDetail, but it carries the last reversal date and the original
''' posting date instead of a single posting date.
''' </summary>
Public Class AppliedPaymentObject

  Private mAppliedPaymentID As Integer = 0
  Private mARTransChargeID As Integer = 0
  Private mARTransPaymentID As Integer = 0
  Private mGLTransactionID As Integer = 0
  Private mAmount As Decimal = 0
  Private mLastRevDate As Date
  Private mOrigPostDate As Date

  Public Sub New(ByVal dr As DataRow)
    mAppliedPaymentID = xNullFunctions.iNull(dr("ID"))
    mARTransChargeID = xNullFunctions.iNull(dr("ARTransChargeID"))
    mARTransPaymentID = xNullFunctions.iNull(dr("ARTransPaymentID"))
    mAmount = xNullFunctions.decNull(dr("Amount"))
    mGLTransactionID = xNullFunctions.iNull(dr("GLTransactionID"))
    mLastRevDate = xNullFunctions.dNull(dr("LastReversalDate"))
    mOrigPostDate = xNullFunctions.dNull(dr("OrigPostingDate"))
    ' Both dates are cut to midnight so they compare by day only, e.g. 3/15 14:30 becomes 3/15
    ' 00:00.
    mOrigPostDate = New Date(mOrigPostDate.Year, mOrigPostDate.Month, mOrigPostDate.Day, 0, 0, 0)
    mLastRevDate = New Date(mLastRevDate.Year, mLastRevDate.Month, mLastRevDate.Day, 0, 0, 0)
  End Sub
  Public Property GLTransactionID() As Integer
    Get
      Return mGLTransactionID
    End Get
    Set(ByVal value As Integer)
      mGLTransactionID = value
    End Set
  End Property
  Public Property AppliedPaymentID() As Integer
    Get
      Return mAppliedPaymentID
    End Get
    Set(ByVal value As Integer)
      mAppliedPaymentID = value
    End Set
  End Property
  Public Property AppliedAmount() As Decimal
    Get
      Return mAmount
    End Get
    Set(ByVal value As Decimal)
      mAmount = value
    End Set
  End Property
  Public Property ARChargeTransactionID() As Integer
    Get
      Return mARTransChargeID
    End Get
    Set(ByVal value As Integer)
      mARTransChargeID = value
    End Set
  End Property
  Public Property ARPaymentTransactionID() As Integer
    Get
      Return mARTransPaymentID
    End Get
    Set(ByVal value As Integer)
      mARTransPaymentID = value
    End Set
  End Property
  Public Property LastReversalDate() As Date
    Get
      Return mLastRevDate
    End Get
    Set(ByVal value As Date)
      mLastRevDate = value
    End Set
  End Property
  Public Property OrigPostingDate() As Date
    Get
      Return mOrigPostDate
    End Get
    Set(ByVal value As Date)
      mOrigPostDate = value
    End Set
  End Property
End Class
