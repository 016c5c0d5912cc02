' Designer-generated part of the DevExpress form frmSendLetter2: it releases the designer's
' component container when the form is disposed and declares the grid column fields and private
' instance state the form works with. No field here has an initializer, so each starts at its type
' default until it is assigned.
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports EO.Pdf
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.ComponentModel
Imports Serilog
Imports Common_Objects

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSendLetter2
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form's cleanup still runs even if disposing the
        ' component container throws.
        Try
            ' Components are released only on explicit disposal (disposing True), not on the
            ' finalizer path; components stays Nothing when the designer added no components,
            ' hence the null check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the inherited XtraForm always gets its own Dispose call with the
            ' same disposing flag.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets the form's methods handle these columns' events with Handles clauses; the
    ''' fields are Nothing until assigned.
    ''' </summary>
    Friend WithEvents colType As DataGridViewTextBoxColumn
    Friend WithEvents colBalance As DataGridViewTextBoxColumn
    Friend WithEvents colUnitAddress As DataGridViewTextBoxColumn
    Friend WithEvents colLotNumber As DataGridViewTextBoxColumn
    Friend WithEvents colUnitNumber As DataGridViewTextBoxColumn
    Friend WithEvents colClient As DataGridViewTextBoxColumn
    Friend WithEvents colContactType As DataGridViewTextBoxColumn
    Friend WithEvents colAccountNumber As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As DataGridViewTextBoxColumn

    ''' <summary>
    ''' Booleans start False and the Integers start at 0, which is the value they keep until
    ''' assigned.
    ''' </summary>
    Private curClientID As Integer
    Private bSelect As Boolean
    ''' <summary>
    ''' The list fields start as Nothing, so calling Add on them before a New list is assigned would
    ''' throw NullReferenceException.
    ''' </summary>
    Private arRecipients As List(Of SendLetterRecipient)
    Private bHasContactRecipients As Boolean
    Private mColSett As ColumnSettings
    Private recipients As List(Of PrintRecipient)
    Private bPrintJobCancelled As Boolean
    Private masterDocumentPath As String
    Private listResults As List(Of SendLetterResult)
    Private rows As List(Of DataGridViewRow)
    Private bContacts As Boolean
    Private bClientContacts As Boolean
    Private bVendors As Boolean
    Private mDSEmails As DataSet
    ''' <summary>
    ''' ArrayList stores items as Object, so reading its entries needs a cast back to their real
    ''' type.
    ''' </summary>
    Private arAddressesForLabels As ArrayList
    Private bIsFirst As Boolean
    Private frmPOHelp As frmSendLetter2POHelp
    Private bExportCanceled As Boolean
    Private ColumnPrefixes As List(Of ColumnPrefix)
    Private mDisplayBatchOption As Boolean
    Private mMaxPrintJobItemCount As Integer
    Private mbUseSelectedRows As Boolean
    Private mbLoadingSettings As Boolean
    Private mbManualChecking As Boolean
End Class
