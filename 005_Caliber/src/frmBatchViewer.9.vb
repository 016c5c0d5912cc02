' Part of the batch viewer form: a checkbox drawing helper, a BatchDetail row model, a grid
' double-click handler, a corporate-batch test and a reset of the reversal fields. Each form
' method here wraps its body in the same timing pattern. It finds its own MethodInfo by
' reflection, calls Enter under the "Accounting.Batch Viewer" category and starts a stopwatch. On
' an exception it logs a Fault and rethrows. In Finally it logs the elapsed milliseconds.
' BatchDetail holds the row data, and its Tag can carry the underlying AR transaction or AP
' payment that decides whether the row shows as reversed.
Imports DevExpress.Utils.Drawing
Imports Common_Objects
Imports System.ComponentModel
Imports System.Reflection
Imports Caliber.Logging

Partial Public Class frmBatchViewer
	Inherits DevExpress.XtraEditors.XtraForm

	Private Delegate Sub DEL_Close()

	''' <summary>
	''' Paints a checked or unchecked box into r with the look of the form's edit control, by
	''' borrowing that control's view info and painter rather than drawing it by hand.
	''' </summary>
	Private Sub DrawCheckBox(ByVal g As Graphics, ByVal r As System.Drawing.Rectangle, ByVal [checked] As Boolean)
		' draw the standard editor's checked/unchecked state. 
		' We should  first obtain the edit view info from 
		' the control with the created owner. 
		Dim mi As MethodInfo = GetType(frmBatchViewer).GetMethod("DrawCheckBox", BindingFlags.NonPublic Or BindingFlags.Instance,
						   Nothing,
						   New Type() {GetType(Graphics), GetType(Rectangle), GetType(Boolean)},
						   Nothing)
		' The argument array lets the logger record what was drawn, and the Finally block logs
		' under the same category so entry and timing pair up.
		LoggingService.MethodTimeLogger.Enter(mi, "Accounting.Batch Viewer", New Object() {g, r, [checked]}, False)
		Dim stopWatch As Stopwatch = Stopwatch.StartNew

		Try
			Dim viewInfo As DevExpress.XtraEditors.ViewInfo.CheckEditViewInfo = CType(Me.edit.CreateViewInfo(), DevExpress.XtraEditors.ViewInfo.CheckEditViewInfo)
			Dim painter As DevExpress.XtraEditors.Drawing.CheckEditPainter = CType(Me.edit.CreatePainter(), DevExpress.XtraEditors.Drawing.CheckEditPainter)
			' EditValue and Bounds must be set before CalcViewInfo, which lays out the check glyph
			' from them against g.
			viewInfo.EditValue = [checked]
			viewInfo.Bounds = r
			viewInfo.CalcViewInfo(g)
			Dim info As New DevExpress.XtraEditors.Drawing.ControlGraphicsInfoArgs(viewInfo, New GraphicsCache(g), r)
			painter.Draw(info)
			' The GraphicsCache built around g is released once painting finishes.
			info.Cache.Dispose()
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(mi, ex)
			' A bare Throw rethrows the original exception with its stack trace after the fault is
			' logged, and the Finally block still records the time.
			Throw
		Finally
			stopWatch.Stop()
			LoggingService.MethodTimeLogger.Log(mi, stopWatch.ElapsedMilliseconds, "Accounting.Batch Viewer")
		End Try
	End Sub

	''' <summary>
	''' A property bag bound to grid rows, where Selected starts False and Reversed is the only
	''' member with logic.
	''' </summary>
	Public Class BatchDetail
		Private mID As String
		Public Property ID() As String
			Get
				Return mID
			End Get
			Set(ByVal Value As String)
				mID = Value
			End Set
		End Property

		Private mSelected As Boolean = False
		Public Property Selected() As Boolean
			Get
				Return mSelected
			End Get
			Set(ByVal Value As Boolean)
				mSelected = Value
			End Set
		End Property

		Private mClientName As String
		Public Property ClientName() As String
			Get
				Return mClientName
			End Get
			Set(ByVal Value As String)
				mClientName = Value
			End Set
		End Property

		Private mPostingDate As Date
		Public Property PostingDate() As Date
			Get
				Return mPostingDate
			End Get
			Set(ByVal Value As Date)
				mPostingDate = Value
			End Set
		End Property

		Private mAccountNumber As String
		Public Property AccountNumber() As String
			Get
				Return mAccountNumber
			End Get
			Set(ByVal Value As String)
				mAccountNumber = Value
			End Set
		End Property

		Private mRefNumber As String
		Public Property RefNumber() As String
			Get
				Return mRefNumber
			End Get
			Set(ByVal Value As String)
				mRefNumber = Value
			End Set
		End Property

		Private mDisplayName As String
		Public Property DisplayName() As String
			Get
				Return mDisplayName
			End Get
			Set(ByVal Value As String)
				mDisplayName = Value
			End Set
		End Property

		Private mDescription As String
		Public Property Description() As String
			Get
				Return mDescription
			End Get
			Set(ByVal Value As String)
				mDescription = Value
			End Set
		End Property

		Private mAmount As Decimal
		Public Property Amount() As Decimal
			Get
				Return mAmount
			End Get
			Set(ByVal Value As Decimal)
				mAmount = Value
			End Set
		End Property

		Private mLastName1 As String
		Public Property LastName1() As String
			Get
				Return mLastName1
			End Get
			Set(ByVal Value As String)
				mLastName1 = Value
			End Set
		End Property

		Private mTag As Object
		Public Property Tag() As Object
			Get
				Return mTag
			End Get
			Set(ByVal Value As Object)
				mTag = Value
			End Set
		End Property

		Private mReversed As Boolean
		Public Property Reversed() As Boolean
			Get
				' When Tag holds an ARTransaction or an APClasses.Payment, the getter refreshes
				' the stored flag from that object's Reversed or Voided value, so a value set
				' earlier is overwritten. With any other Tag, the last value set is returned,
				' False by default.
				If TypeOf mTag Is ARTransaction Then
					mReversed = CType(mTag, ARTransaction).Reversed
				ElseIf TypeOf mTag Is APClasses.Payment Then
					mReversed = CType(mTag, APClasses.Payment).Voided
				End If

				Return mReversed
			End Get
			Set(ByVal Value As Boolean)
				mReversed = Value
			End Set
		End Property

		Public Sub New()
		End Sub

		Public Sub New(_id As Integer, _clientName As String, _postingDate As Date, _accountNumber As String,
				 _refNumber As String, _displayName As String, _description As String, _amount As Decimal,
				 _lastName1 As String, _tag As Object)
			' ID is a String, so the Integer argument is converted implicitly: 42 becomes "42".
			' This constructor does not touch Selected, which stays False.
			Me.ID = _id
			Me.ClientName = _clientName
			Me.PostingDate = _postingDate
			Me.AccountNumber = _accountNumber
			Me.RefNumber = _refNumber
			Me.DisplayName = _displayName
			Me.Description = _description
			Me.Amount = _amount
			Me.LastName1 = _lastName1
			Me.Tag = _tag
		End Sub
	End Class

	Private Sub gcMain_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gcMain.MouseDoubleClick
		Dim mi As MethodInfo = GetType(frmBatchViewer).GetMethod("gcMain_MouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance,
		  Nothing,
		  New Type() {GetType(Object), GetType(MouseEventArgs)},
		  Nothing)
		LoggingService.MethodTimeLogger.Enter(mi, "Accounting.Batch Viewer", New Object() {sender, e}, False)
		Dim stopWatch As Stopwatch = Stopwatch.StartNew

		Try
			' CalcHitInfo maps the mouse point to a grid element, and InRow is True only over a
			' row, so double-clicks elsewhere do nothing.
			Dim hInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = gvMain.CalcHitInfo(e.Location)

			If hInfo.InRow = True Then
				' Going through the menu item's Click makes a double-click behave exactly like
				' that menu command.
				Me.OpenTransactionToolStripMenuItem.PerformClick() 'Open the double clicked row
			End If
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(mi, ex)
			Throw
		Finally
			stopWatch.Stop()
			LoggingService.MethodTimeLogger.Log(mi, stopWatch.ElapsedMilliseconds, "Accounting.Batch Viewer")
		End Try
	End Sub

	Private Function IsCorporateAccountingBatch() As Boolean
		Dim mi As MethodInfo = GetType(frmBatchViewer).GetMethod("IsCorporateAccountingBatch", BindingFlags.NonPublic Or BindingFlags.Instance,
		  Nothing,
		  New Type() {},
		  Nothing)
		LoggingService.MethodTimeLogger.Enter(mi, "Accounting.Batch Viewer", False)
		Dim stopWatch As Stopwatch = Stopwatch.StartNew

		Try
			' True only when the current batch's type ID equals the corporate constant. If
			' curBatch is Nothing, the access throws, and the exception is logged and rethrown.
			Return curBatch.BatchTypeID = CORPORATE_BATCH_TYPE_ID
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(mi, ex)
			Throw
		Finally
			stopWatch.Stop()
			LoggingService.MethodTimeLogger.Log(mi, stopWatch.ElapsedMilliseconds, "Accounting.Batch Viewer")
		End Try
	End Function


	Private Sub CleanReversalVariables()
		Dim mi As MethodInfo = GetType(frmBatchViewer).GetMethod("CleanReversalVariables", BindingFlags.NonPublic Or BindingFlags.Instance,
			 Nothing,
			 New Type() {},
			 Nothing)
		LoggingService.MethodTimeLogger.Enter(mi, "Accounting.Batch Viewer", False)
		Dim stopWatch As Stopwatch = Stopwatch.StartNew

		Try
			' Replaces every field the reversal work uses with a fresh instance: a new worker, an
			' empty reason, empty selection and AR lists, a new MCB handler, and today's date.
			' This keeps values from an earlier reversal out of the next one.
			bwReverseTransactions = New BackgroundWorker
			reason = String.Empty
			selRows = New List(Of BatchDetail)()
			aRTransactions = New List(Of ARTransaction)()
			mcbReversalHandler = New MCBClasses.Reversals.McbReversalHandler
			pd = Today()
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(mi, ex)
			Throw
		Finally
			stopWatch.Stop()
			LoggingService.MethodTimeLogger.Log(mi, stopWatch.ElapsedMilliseconds, "Accounting.Batch Viewer")
		End Try
	End Sub
End Class
