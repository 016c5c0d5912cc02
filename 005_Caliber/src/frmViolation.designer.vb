Imports DevExpress

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmViolation
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private curViolation As Common_Objects.Violation
    Private curUnit As Common_Objects.Unit

    Private curUnitAccountID As Integer

    Private mCurUnitAccountPrimaryContact As Common_Objects.UnitAccountContact

    Private curGroup As Common_Objects.Group

    Private curClient As Common_Objects.Client

    Private PendingViolationAction As Common_Objects.ViolationAction

    Private bActionsLoaded As Boolean
    Private bHearingsLoaded As Boolean

    Private bPicturesLoaded As Boolean
    Private bVoiceRecordingsLoaded As Boolean
    Private bLocationLoaded As Boolean
    Private bNotesLoaded As Boolean
    Private bFinesLoaded As Boolean

    Private LastNotificationDate As Date
    Private bLastNotificationExists As Boolean

    Private bIsLoading As Boolean

    Private bIsPastDue As Boolean

    Private NextActionDate As Date

    Private origPlat As Bitmap
    Private platBMP As Bitmap
    Private polyRect As Rectangle
    Private curPolyRect As Rectangle
    Private BlipPT As Point

    Private bHasEscalatingFines As Boolean

    Private bReadOnly As Boolean

    Private pjItems As New List(Of Common_Objects.PrintLetterJobItem)
    Private bPrintPrepSuccess As Boolean

    Private mbDisposing As Boolean

    Private ReadOnly _logger As Serilog.ILogger = LoggingService.LogService.GetLogger(GetType(frmViolation), Nothing)

    Private mNotesChanged As Boolean
    Private mClickedSave As Boolean

    Private bUseNewProcess As Boolean

    Private uploadPicturesMessage As String = "Uploading pictures: (picture {0} of {1})."
    Private imageExtensions() As String = {"bmp", "jpg", "jpeg", "gif"}
    Private continueUploadPicture As Boolean
    Friend WithEvents dpViolationTime As ControlsLib.DJTimePicker
    Friend WithEvents tsHearingContainer As XtraBars.StandaloneBarDockControl
    Friend WithEvents bmMain As XtraBars.BarManager
    Friend WithEvents barDockControlBottom As XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As XtraBars.BarDockControl
    Friend WithEvents tsbNewHearing As XtraBars.BarButtonItem
    Friend WithEvents tsbEditHearing As XtraBars.BarButtonItem
    Friend WithEvents tsbDeleteHearing As XtraBars.BarButtonItem
    Friend WithEvents txtRequiredAction As XtraEditors.MemoEdit
    Friend WithEvents tsPicturesContainer As XtraBars.StandaloneBarDockControl
    Friend WithEvents tsPictures As XtraBars.Bar
    Friend WithEvents tsbAddPicture As XtraBars.BarButtonItem
    Friend WithEvents tsbEditPicture As XtraBars.BarButtonItem
    Friend WithEvents tsbDeletePicture As XtraBars.BarButtonItem
    Friend WithEvents tsbViewPicture As XtraBars.BarButtonItem
    Friend WithEvents tsbSavePicture As XtraBars.BarButtonItem
    Friend WithEvents tsVoiceRecordingsContainer As XtraBars.StandaloneBarDockControl
    Friend WithEvents tsVoiceRecordings As XtraBars.Bar
    Friend WithEvents tsbNew As XtraBars.BarButtonItem
    Friend WithEvents tsbEdit As XtraBars.BarButtonItem
    Friend WithEvents tsbDelete As XtraBars.BarButtonItem
    Friend WithEvents tsNotes As XtraBars.Bar
    Friend WithEvents tsbNewNote As XtraBars.BarButtonItem
    Friend WithEvents tsbEditNote As XtraBars.BarButtonItem
    Friend WithEvents tsbDeleteNote As XtraBars.BarButtonItem
    Friend WithEvents tsbViewNote As XtraBars.BarButtonItem
    Friend WithEvents tsbReloadNotes As XtraBars.BarButtonItem
    Friend WithEvents tsbPrint As XtraBars.BarButtonItem
    Friend WithEvents pmActionsDelete As XtraBars.BarButtonItem
    Friend WithEvents pbHelp As PictureBox
End Class
