' Holds part of a violation editor form: its two constructors, its user dictionary setup, its four
' context properties and its dispose and closing handlers. Both constructors run the designer
' setup, set the icon, make sure the user dictionary file exists and then keep either a new
' violation or the one passed in. Closing marks the form as disposing and, unless save was
' clicked, asks about saving notes. Each method here logs its entry, any fault and its elapsed
' time through MethodTimeLogger, and rethrows faults.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports APApplicationLayerService.Common.Abstracts
Imports AlmeVo
Imports LoggingService
Imports SharedObjects.Common
Imports SharedObjects.Grid
Imports SharedObjects.Interfaces
Imports Validation
Partial Public Class frmViolation
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Properties"
#Region "Controls"
    Private WithEvents tsHearings As DevExpress.XtraBars.Bar
    Private WithEvents tsNotesContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Private WithEvents spMain As DevExpress.XtraSpellChecker.SpellChecker
    Private WithEvents lblHPreferredLanguage As Label
    Private WithEvents lblPreferredLanguage As Label
    Private WithEvents bwPrepPrinting As System.ComponentModel.BackgroundWorker
    Private WithEvents fStatus As Common_Objects.frmStatus
    Private WithEvents cppe As CaliberPrinting.PrintEngine
    Private WithEvents bwPicturesUpload As System.ComponentModel.BackgroundWorker
    Private WithEvents fPicturesUploadStatus As Common_Objects.frmStatus
#End Region

#Region "Variables"
    ''' <summary>
    ''' Unit, UnitAccountID, Group and Client only read and write their backing fields, with no
    ''' checks or side effects.
    ''' </summary>
    Public Property Unit() As Common_Objects.Unit
        Get
            Return curUnit
        End Get
        Set(Value As Common_Objects.Unit)
            curUnit = Value
        End Set
    End Property
    Public Property UnitAccountID() As Integer
        Get
            Return curUnitAccountID
        End Get
        Set(Value As Integer)
            curUnitAccountID = Value
        End Set
    End Property
    Public Property Group() As Common_Objects.Group
        Get
            Return curGroup
        End Get
        Set(Value As Common_Objects.Group)
            curGroup = Value
        End Set
    End Property
    Public Property Client() As Common_Objects.Client
        Get
            Return curClient
        End Get
        Set(Value As Common_Objects.Client)
            curClient = Value
        End Set
    End Property
#End Region
#End Region

#Region "Methods"
#Region "Constructors"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        'Init violation
        InitializeTextBox()
        ' With no violation supplied, the form starts from a new empty one.
        curViolation = New Common_Objects.Violation
    End Sub
    ''' <summary>
    ''' Keeps the caller's violation instead of creating one; nothing here assigns to v, so ByRef
    ''' has no effect on the caller's variable.
    ''' </summary>
    Public Sub New(ByRef v As Common_Objects.Violation)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        'Init violation
        InitializeTextBox()
        curViolation = v
    End Sub
    Private Sub InitializeTextBox()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try


            ' The path is joined by plain concatenation, so gUserSettingsPath must already end
            ' with a separator. An existing dictionary is left untouched.
            If Not File.Exists(String.Concat(gUserSettingsPath, "dictionary.lex")) Then
                ' Creates a zero-length file and closes it at once, so no handle stays open on it.
                Dim l As New FileStream(String.Concat(gUserSettingsPath, "dictionary.lex"), FileMode.Create)
                l.Close()
            End If
            ' Sets the same icon the constructors set just before calling this method.
            Me.Icon = SharedObjects.Globals.Favicon
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            ' Rethrowing after logging makes the constructor fail, so no form is built.
            Throw
        Finally
            ' Runs on success and failure, so the timing is logged either way.
            sw.Stop
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    Private Sub frmViolation_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try


            ' The same flag is also set in FormClosing, so it is already true by the time a closed
            ' form is disposed.
            mbDisposing = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    Private Sub frmViolation_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            Dim msg As String

            ' Set before the save prompt, so the flag is true while the prompt is showing.
            mbDisposing = True
            ' When save was clicked, closing goes ahead with no prompt.
            If Not mClickedSave Then
                msg = ""
                ' AskToSaveNotes fills msg. If it returns False, msg is shown as a warning titled
                ' with gBrandName. The close is not cancelled here either way, because e.Cancel is
                ' never set.
                If Not AskToSaveNotes(msg) Then MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub


#End Region

#End Region

End Class
