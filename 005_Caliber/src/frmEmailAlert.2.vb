Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml.Serialization
Imports CaliberData
Imports CaliberData.Classes
Imports CaliberData.Classes.eSignature
Imports CaliberPrinting
Imports CaliberPrinting.Classes
Imports CaliberPrinting.Objects
Imports Common_Objects
Imports CommonClasses
Imports ControlsLib
Imports CDAcha
Imports Common_Functions
Imports SharedObjects.Globals
Imports DataImport
Imports DataCore
Imports EmailLibrary.Classes
Imports EmailLibrary

Partial Public Class frmEmailAlert
	Inherits DevExpress.XtraEditors.XtraForm

	' Events

	' Variables
	Private arSuccess As New ArrayList()
	Private arFail As New ArrayList()
	Private bCancel As Boolean = False
	Private arAttachments As New ArrayList()

	Private arEmailAlertCategoryIDs As New ArrayList()

	Private bSelect As Boolean = False
	Private bHasContactRecipients As Boolean = False
	Private bIsFirst As Boolean = True
	Private WithEvents fStatus As frmStatus = Nothing

	Public Sub New(ByVal arR As List(Of EmailAlertRecipient))
		' This call is required by the Windows Form Designer.
		InitializeComponent()
		Me.Icon = SharedObjects.Globals.Favicon
		' The list is stored as passed in.
		arRecipients = arR

	End Sub

#Region " Thread Safe Functions "

	Private Delegate Sub SetBarStaticItemTextDelegate(ByVal bar As DevExpress.XtraBars.BarStaticItem, ByVal sCaption As String)
	Private Sub SetBarStaticItemText_THREADSAFE(ByVal bar As DevExpress.XtraBars.BarStaticItem, ByVal sCaption As String)
		Dim _method As MethodBase = MethodBase.GetCurrentMethod()
		LoggingService.MethodTimeLogger.Enter(_method, "Data Hierarchy.Email Alert", False)
		Dim _sw As Stopwatch = Stopwatch.StartNew()
		Try
			' InvokeRequired required compares the thread ID of the
			' calling thread to the thread ID of the creating thread.
			' If these threads are different, it returns true.
			If (Me.InvokeRequired) Then
				' The delegate points back at this same method, so the re-entered call runs on the
				' UI thread, sees InvokeRequired as False and takes the Else branch. A
				' cross-thread call is therefore entered, timed and logged twice, once per thread.
				Dim d As New SetBarStaticItemTextDelegate(AddressOf SetBarStaticItemText_THREADSAFE)
				' BarStaticItem is not a Control and has no Invoke of its own, so the form's
				' thread is used to marshal the caption change.
				Me.Invoke(d, New Object() {bar, sCaption})
			Else
				bar.Caption = sCaption
			End If
		Catch ex As Exception
			' Throw rather than Throw ex keeps the stack trace. An exception raised on the UI
			' thread inside Invoke surfaces here on the calling thread.
			LoggingService.MethodTimeLogger.Fault(_method, ex)
			Throw
		Finally
			' Runs on success and failure alike, so every call's elapsed time is logged.
			_sw.Stop()
			LoggingService.MethodTimeLogger.Log(_method, _sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
		End Try
	End Sub

	Private Delegate Function GetDGRowsDelegate(ByVal dg As DataGridView) As DataGridViewRowCollection
	Private Function GetDGRows_THREADSAFE(ByVal dg As DataGridView) As DataGridViewRowCollection
		Dim _method As MethodBase = MethodBase.GetCurrentMethod()
		LoggingService.MethodTimeLogger.Enter(_method, "Data Hierarchy.Email Alert", False)
		Dim _sw As Stopwatch = Stopwatch.StartNew()
		Try
			' InvokeRequired required compares the thread ID of the
			' calling thread to the thread ID of the creating thread.
			' If these threads are different, it returns true.
			If (dg.InvokeRequired) Then
				Dim d As New GetDGRowsDelegate(AddressOf GetDGRows_THREADSAFE)
				' Invoke blocks the worker until the UI thread has run the delegate, so the UI
				' thread must be pumping messages and not waiting on this worker.
				Return CType(dg.Invoke(d, New Object() {dg}), DataGridViewRowCollection)
			Else
				Return dg.Rows
			End If
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(_method, ex)
			Throw
		Finally
			_sw.Stop()
			LoggingService.MethodTimeLogger.Log(_method, _sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
		End Try
	End Function

	Private Delegate Function GetControlCheckedDelegate(ByVal ctrl As Control) As Boolean
	Private Function GetControlChecked_THREADSAFE(ByVal ctrl As Control) As Boolean
		Dim _method As MethodBase = MethodBase.GetCurrentMethod()
		LoggingService.MethodTimeLogger.Enter(_method, "Data Hierarchy.Email Alert", False)
		Dim _sw As Stopwatch = Stopwatch.StartNew()
		Try
			' InvokeRequired required compares the thread ID of the
			' calling thread to the thread ID of the creating thread.
			' If these threads are different, it returns true.
			If (ctrl.InvokeRequired) Then
				Dim d As New GetControlCheckedDelegate(AddressOf GetControlChecked_THREADSAFE)
				' The Invoke result comes back as Object, so it is unboxed with CBool. The same
				' applies to CStr and CInt in the sibling helpers.
				Return CBool(ctrl.Invoke(d, New Object() {ctrl}))
			Else
				' Only TGCheckBox and BMRadioButton are read. Any other control reports False
				' rather than raising an error.
				If TypeOf (ctrl) Is TGCheckBox Then
					Return CType(ctrl, TGCheckBox).Checked
				End If
				If TypeOf (ctrl) Is BMRadioButton Then
					Return CType(ctrl, BMRadioButton).Checked
				End If
				Return False
			End If
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(_method, ex)
			Throw
		Finally
			_sw.Stop()
			LoggingService.MethodTimeLogger.Log(_method, _sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
		End Try
	End Function

	Private Delegate Function GetTextBoxTextDelegate(ByVal ctrl As Control) As String
	Private Function GetTextBoxText_THREADSAFE(ByVal txt As Control) As String
		Dim _method As MethodBase = MethodBase.GetCurrentMethod()
		LoggingService.MethodTimeLogger.Enter(_method, "Data Hierarchy.Email Alert", False)
		Dim _sw As Stopwatch = Stopwatch.StartNew()
		Try
			' InvokeRequired required compares the thread ID of the
			' calling thread to the thread ID of the creating thread.
			' If these threads are different, it returns true.
			If (txt.InvokeRequired) Then
				Dim d As New GetTextBoxTextDelegate(AddressOf GetTextBoxText_THREADSAFE)
				Return CStr(txt.Invoke(d, New Object() {txt}))
			Else
				' Only DJTextBox and MemoEdit are read. Any other control yields an empty string,
				' never Nothing.
				If TypeOf (txt) Is DJTextBox Then
					Return CType(txt, DJTextBox).Text
				End If
				If TypeOf (txt) Is DevExpress.XtraEditors.MemoEdit Then
					Return CType(txt, DevExpress.XtraEditors.MemoEdit).Text
				End If
				Return ""
			End If
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(_method, ex)
			Throw
		Finally
			_sw.Stop()
			LoggingService.MethodTimeLogger.Log(_method, _sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
		End Try
	End Function

	Private Delegate Function GetCBOSelectedIndexDelegate(ByVal cbo As BMComboBox) As Integer
	Private Function GetCBOSelectedIndex_THREADSAFE(ByVal cbo As BMComboBox) As Integer
		Dim _method As MethodBase = MethodBase.GetCurrentMethod()
		LoggingService.MethodTimeLogger.Enter(_method, "Data Hierarchy.Email Alert", False)
		Dim _sw As Stopwatch = Stopwatch.StartNew()
		Try
			' InvokeRequired required compares the thread ID of the
			' calling thread to the thread ID of the creating thread.
			' If these threads are different, it returns true.
			If (cbo.InvokeRequired) Then
				Dim d As New GetCBOSelectedIndexDelegate(AddressOf GetCBOSelectedIndex_THREADSAFE)
				Return CInt(cbo.Invoke(d, New Object() {cbo}))
			Else
				Return cbo.SelectedIndex
			End If
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(_method, ex)
			Throw
		Finally
			_sw.Stop()
			LoggingService.MethodTimeLogger.Log(_method, _sw.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
		End Try
	End Function

#End Region

End Class
