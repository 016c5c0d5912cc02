' Declares part of a printer-settings form, holding a control list, a list of Assignment items,
' and six pairs of a Boolean flag starting False and an Integer ID starting 0; the constructor
' builds the designer controls, and Dispose releases the component container.
Imports DevExpress.XtraEditors.Controls
Imports ThirdPartyPrinting.PrintData
Imports ControlsLib
Imports CommonClasses

Partial Public Class frmThirdPartyPrinterSettings
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Data Members"
    Private cList As List(Of Control) = New List(Of Control)
    Private listAssigned As List(Of Assignment) = New List(Of Assignment)
    Private bPagePerPageLoaded As Boolean = False
    Private bOptimalOutsourceLoaded As Boolean = False
    Private bLetterStreamLoaded As Boolean = False
    Private bSouthDataLoaded As Boolean = False
    Private bHoaMailerLoaded As Boolean = False
    Private bBankACountLoaded As Boolean = False
    Private lsPrinterID As Integer = 0
    Private ooPrinterID As Integer = 0
    Private pppPrinterID As Integer = 0
    Private sdPrinterID As Integer = 0
    Private hmPrinterID As Integer = 0
    Private bacPrinterID As Integer = 0
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

	''' <summary> 
	''' Clean up any resources being used.
	''' </summary>
	''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overrides Sub Dispose(disposing As Boolean)
		' The component container is disposed only on explicit disposal and when it exists.
		Try
			If disposing AndAlso (components IsNot Nothing) Then

				components.Dispose()
			End If
		Finally
			' Placed in Finally so the base form is still disposed if disposing the components
			' throws.
			MyBase.Dispose(disposing)
		End Try
	End Sub

End Class
