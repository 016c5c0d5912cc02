' Part of a DevExpress form class that declares its toolbar bars, buttons and labels, plus fields
' for the current maintenance problem, its related records, plat bitmaps and rectangles, two
' background workers, a status form and a print engine.
Imports Common_Objects
Imports CaliberPrinting
Imports Common_Objects.Geometry
Imports System.IO.File
Imports DevExpress.XtraEditors
Imports ControlsLib
Imports APClasses
Imports AllianceAPI.DTO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmProblem
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These items are declared WithEvents, so any handler in the class with a Handles clause for
    ''' one of them attaches when the field is assigned and detaches from the old object when the
    ''' field is reassigned.
    ''' </summary>
    Friend WithEvents tsVoiceRecordings As DevExpress.XtraBars.Bar
    Friend WithEvents tsbNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsNotesContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tsNotes As DevExpress.XtraBars.Bar
    Friend WithEvents tsbNewNote As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbEditNote As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDeleteNote As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbViewNote As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbReloadNotes As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsMaintenanceCoContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents tsMaintenanceCo As DevExpress.XtraBars.Bar
    Friend WithEvents tsbTMNewTime As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbTMNewMaterials As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbTMEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbTMDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbTMCreateInvoice As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbViewInvoices As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pbHelp As System.Windows.Forms.PictureBox
    Friend WithEvents lblInsuranceExpired As DevExpress.XtraEditors.LabelControl

#Region "Member Variables"
    ''' <summary>
    ''' These record fields hold Nothing until they are assigned.
    ''' </summary>
    Private curProblem As MaintenanceProblem
    Private curCommonArea As CommonArea
    Private curUnit As Unit
    Private curUnitAccount As UnitAccount
    Private curVendor As Vendor
    Private curGroup As Group
    Private curClient As Client

    Private origPlat As Bitmap
    Private platBMP As Bitmap
    Private polyRect As Rectangle
    Private curPolyRect As Rectangle
    ''' <summary>
    ''' Date is a value type, so until it is set this holds Date.MinValue rather than Nothing.
    ''' </summary>
    Private DeadlineDate As Date
    Private mAdhocPoint As Point

    ''' <summary>
    ''' A BackgroundWorker started from the UI thread runs DoWork on a pool thread and
    ''' RunWorkerCompleted back on the UI thread, so only the completion handler should touch
    ''' controls.
    ''' </summary>
    Private WithEvents bwPrepPrinting As System.ComponentModel.BackgroundWorker

    Private WithEvents bwLoad As System.ComponentModel.BackgroundWorker
    Private WithEvents fLoadingStatus As frmStatus

    Private WithEvents cppe As PrintEngine

    ''' <summary>
    ''' This holds 0 until it is assigned.
    ''' </summary>
    Private curVendorID As Integer

#End Region

End Class
