Imports Common_Objects.SettingsXML
Imports CommonObjects
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DOAL = CommonObjects.DepositObjects
Imports DoL = CommonObjects.Library
Imports UIS = CommonObjects.UISettings
Imports System.Windows
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Newtonsoft.Json

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDepositEntry
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when this runs from a finalizer, and other managed objects must not
        ' be touched then. The Nothing check covers a form whose designer added no non-visual
        ' components, which leaves the container unassigned.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs whether or not disposing is set, so the base form always releases its window
        ' handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pbGear As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents pbClear As DevExpress.XtraEditors.PictureEdit

#Region "Variables"

    ''' <summary>
    ''' These flags start False and each is set and cleared by the form's own handlers.
    ''' </summary>
    Private bToggling As Boolean = False
    Private bSuspendSearch As Boolean = False
    Dim bIsFirst As Boolean = True
    Dim prevClientID As Integer = 0
    Dim SelectedOwner As DataRow
    Dim SelectedGLAccount As DataRow
    Dim FirstControl As Control
    Dim mDESettings As Common_Objects.DepositEntrySettings
    Dim deTable As DataTable
    Private bOnePaymentPC As Boolean = False
    Private deFirstTextBox As DevExpress.XtraEditors.TextEdit = Nothing
    Private bDontUseEnterKey As Boolean = False
    Private LoadedAR As Boolean = False
    Private LoadedGL As Boolean = False
    Private bIsLoading As Boolean = True
#End Region
#Region ""
    'Variable to indicate the current Entry Mode, default New
    Dim curEntryMode As EntryModes = EntryModes.New
    Dim bIsEditing As Boolean = False
    Dim RowBeingEdited As DataRow
    Dim IndexOfRowBeingEdited As Integer
    'A list of DepositExceptions.
    Dim Exceptions As New List(Of DepositException)
    ''' <summary>
    ''' These lists are created with the form, so code can add to them without a Nothing check.
    ''' </summary>
    Dim Posted As New List(Of DataRow)
    Dim NotPosted As New List(Of DataRow)
    Dim ApplicationOfPaymentExceptions As New List(Of DepositException)
    Dim mh As String = "" 'Lock Token Hash Key     
    Private mTokenID As Integer
    'Dictionary Group of DepositRow grouped by Deposit Number and lists the bucket of Deposit rows
    Private DepositBuckets As New List(Of DepositBucket)
    'Dictionary Group of DepositRow grouped by ClientID and lists the bucket of Deposit rows
    Private ClientBuckets As New List(Of ClientBucket)
#End Region
#Region "From ORIGINAL CODE"
    Private BatchID As Integer
    Private BatchDescription As String
    Private bBatchFailed As Boolean = True
    Private BatchFailedMsg As String = ""
    Private pendingDeposits As PendingDepositsCollection
#End Region
    Private mViewSettingsFolder As String = "Caliber"

    ''' <summary>
    ''' InitializeComponent must run before anything else here. Until it does, every WithEvents
    ''' control field is Nothing and any access to one throws.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


End Class
